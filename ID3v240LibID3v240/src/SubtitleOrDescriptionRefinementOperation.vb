' Text-frame operation for TIT3; Create installs a new SubtitleOrDescriptionRefinement frame,
' which the inherited ReadField and WriteField then handle.
Option Explicit On 
Option Strict On

Friend Class SubtitleOrDescriptionRefinementOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New SubtitleOrDescriptionRefinement
    End Sub

End Class
