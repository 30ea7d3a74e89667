''' <summary>
''' Text-frame operation for TRSO; Create installs a new InternetRadioStationOwner frame; field
''' handling is inherited.
''' </summary>
Friend Class InternetRadioStationOwnerOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New InternetRadioStationOwner
    End Sub

End Class
