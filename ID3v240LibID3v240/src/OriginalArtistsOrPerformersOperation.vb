''' <summary>
''' Text-frame operation for TOPE; Create installs a new OriginalArtistsOrPerformers frame; field
''' handling is inherited.
''' </summary>
Friend Class OriginalArtistsOrPerformersOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New OriginalArtistsOrPerformers
    End Sub

End Class
