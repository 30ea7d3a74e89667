''' <summary>
''' Text-frame operation for TPE3; Create installs a new ConductorOrPerformerRefinement frame; field
''' handling is inherited.
''' </summary>
Friend Class ConductorOrPerformerRefinementOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New ConductorOrPerformerRefinement
    End Sub

End Class
