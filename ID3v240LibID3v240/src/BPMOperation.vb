''' <summary>
''' Handles TBPM as a text frame; Create installs a new BPM frame.
''' </summary>
Friend Class BPMOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New BPM
    End Sub

End Class
