''' <summary>
''' Text-frame operation for TPE4; Create installs a new InterpretedRemixedOrOtherwiseModifiedBy
''' frame; reading and writing are inherited.
''' </summary>
Friend Class InterpretedRemixedOrOtherwiseModifiedByOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New InterpretedRemixedOrOtherwiseModifiedBy
    End Sub

End Class
