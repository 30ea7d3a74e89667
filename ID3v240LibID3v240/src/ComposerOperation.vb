''' <summary>
''' Handles TCOM as a text frame; Create installs a new Composer frame.
''' </summary>
Friend Class ComposerOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New Composer
    End Sub

End Class
