''' <summary>
''' Handles TMED as a text frame; Create installs a new MediaType frame.
''' </summary>
Friend Class MediaTypeOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New MediaType
    End Sub

End Class
