''' <summary>
''' Text-frame operation for TIT1; Create installs a new ContentGroupDescription frame.
''' </summary>
Friend Class ContentGroupDescriptionOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New ContentGroupDescription
    End Sub

End Class
