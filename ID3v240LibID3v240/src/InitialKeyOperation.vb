''' <summary>
''' Text-frame operation for TKEY; Create installs a new InitialKey frame.
''' </summary>
Friend Class InitialKeyOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New InitialKey
    End Sub

End Class
