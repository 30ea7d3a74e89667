''' <summary>
''' Handles TFLT as a text frame; Create installs a new FileType frame.
''' </summary>
Friend Class FileTypeOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New FileType
    End Sub

End Class
