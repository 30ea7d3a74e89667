''' <summary>
''' Text-frame operation for TPE2; Create installs a new BandOrOrchestraOrAccompaniment frame;
''' reading and writing are inherited.
''' </summary>
Friend Class BandOrOrchestraOrAccompanimentOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New BandOrOrchestraOrAccompaniment
    End Sub

End Class
