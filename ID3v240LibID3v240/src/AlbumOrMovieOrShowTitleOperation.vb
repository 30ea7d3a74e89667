''' <summary>
''' Text-frame operation for TALB; Create installs a new AlbumOrMovieOrShowTitle frame.
''' </summary>
Friend Class AlbumOrMovieOrShowTitleOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New AlbumOrMovieOrShowTitle
    End Sub

End Class
