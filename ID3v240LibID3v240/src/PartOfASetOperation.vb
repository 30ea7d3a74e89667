''' <summary>
''' Handles TPOS as a text frame; Create installs a new PartOfASet frame.
''' </summary>
Friend Class PartOfASetOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New PartOfASet
    End Sub

End Class
