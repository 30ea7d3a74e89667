''' <summary>
''' Text-frame operation for TOLY; Create installs a new OriginalLyricistsOrTextWriters frame; field
''' handling is inherited.
''' </summary>
Friend Class OriginalLyricistsOrTextWritersOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New OriginalLyricistsOrTextWriters
    End Sub

End Class
