''' <summary>
''' Handles TMOO as a text frame; Create installs a new Mood frame.
''' </summary>
Friend Class MoodOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New Mood
    End Sub

End Class
