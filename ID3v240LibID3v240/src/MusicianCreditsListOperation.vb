''' <summary>
''' Text-frame operation for TMCL; Create installs a new MusicianCreditsList frame.
''' </summary>
Friend Class MusicianCreditsListOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New MusicianCreditsList
    End Sub

End Class
