''' <summary>
''' Text-frame operation for TIPL; Create installs a new InvolvedPeopleList frame.
''' </summary>
Friend Class InvolvedPeopleListOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New InvolvedPeopleList
    End Sub

End Class
