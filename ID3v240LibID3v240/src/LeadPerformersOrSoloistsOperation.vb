''' <summary>
''' Text-frame operation for TPE1; Create installs a new LeadPerformersOrSoloists frame.
''' </summary>
Friend Class LeadPerformersOrSoloistsOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New LeadPerformersOrSoloists
    End Sub

End Class
