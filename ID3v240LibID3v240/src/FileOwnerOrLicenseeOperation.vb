''' <summary>
''' Text-frame operation for TOWN; Create installs a new FileOwnerOrLicensee frame.
''' </summary>
Friend Class FileOwnerOrLicenseeOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New FileOwnerOrLicensee
    End Sub

End Class
