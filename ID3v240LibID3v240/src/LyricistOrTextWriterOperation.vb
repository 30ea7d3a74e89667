''' <summary>
''' Text-frame operation for TEXT; Create installs a new LyricistOrTextWriter frame.
''' </summary>
Friend Class LyricistOrTextWriterOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New LyricistOrTextWriter
    End Sub

End Class
