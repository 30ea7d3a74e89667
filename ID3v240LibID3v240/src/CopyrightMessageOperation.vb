''' <summary>
''' Handles TCOP frames; TextInformationFrameOperation supplies all reading and writing.
''' </summary>
Friend Class CopyrightMessageOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New CopyrightMessage
    End Sub

End Class
