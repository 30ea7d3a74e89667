''' <summary>
''' Text-frame operation for TRSN; Create installs a new InternetRadioStationName frame.
''' </summary>
Friend Class InternetRadioStationNameOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New InternetRadioStationName
    End Sub

End Class
