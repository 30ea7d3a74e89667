''' <summary>
''' Handles TCON as a text frame; Create installs a new ContentType frame.
''' </summary>
Friend Class ContentTypeOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New ContentType
    End Sub

End Class
