''' <summary>
''' Text-frame operation for TPRO; Create installs a new ProducedNotice frame.
''' </summary>
Friend Class ProducedNoticeOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New ProducedNotice
    End Sub

End Class
