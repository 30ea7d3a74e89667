' Text-frame operation for TSST; Create installs a new SetSubtitle frame; reading and writing are
' inherited.
Option Explicit On 
Option Strict On

Friend Class SetSubtitleOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub
 
    Public Overrides Sub Create()
        ID3v2Frame = New SetSubtitle
    End Sub

End Class
