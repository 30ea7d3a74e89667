''' <summary>
''' Handles TENC as a text frame; Create installs a new EncodedBy frame.
''' </summary>
Friend Class EncodedByOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New EncodedBy
    End Sub

End Class
