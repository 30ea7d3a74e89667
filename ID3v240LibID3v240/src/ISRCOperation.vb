''' <summary>
''' Handles TSRC as a text frame; Create installs a new ISRC frame.
''' </summary>
Friend Class ISRCOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New ISRC
    End Sub

End Class
