''' <summary>
''' Handles TLAN as a text frame; Create installs a new Languages frame.
''' </summary>
Friend Class LanguagesOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New Languages
    End Sub

End Class
