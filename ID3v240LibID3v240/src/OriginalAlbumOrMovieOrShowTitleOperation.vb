''' <summary>
''' Text-frame operation for TOAL; Create installs a new OriginalAlbumOrMovieOrShowTitle frame;
''' field handling is inherited.
''' </summary>
Friend Class OriginalAlbumOrMovieOrShowTitleOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New OriginalAlbumOrMovieOrShowTitle
    End Sub

End Class
