' Text-frame operation for TRCK; Create installs a new TrackNumberOrPositionInSet frame; reading
' and writing are inherited.
Option Explicit On 
Option Strict On

Friend Class TrackNumberOrPositionInSetOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New TrackNumberOrPositionInSet
    End Sub

End Class
