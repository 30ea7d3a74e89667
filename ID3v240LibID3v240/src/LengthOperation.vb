''' <summary>
''' Handles TLEN as a text frame; Create installs a new Length frame.
''' </summary>
Friend Class LengthOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New Length
    End Sub

End Class
