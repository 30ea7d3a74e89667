' Text-frame operation for TIT2; Create installs a new TitleOrSongnameOrContentDescription frame,
' which the inherited ReadField and WriteField then handle.
Option Explicit On 
Option Strict On

Friend Class TitleOrSongnameOrContentDescriptionOperation
    Inherits TextInformationFrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New TitleOrSongnameOrContentDescription
    End Sub

End Class
