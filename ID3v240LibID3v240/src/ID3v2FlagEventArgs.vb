' Passes one Boolean to event handlers; it is set once in the constructor and exposed read-only.
Option Explicit On 
Option Strict On

Public Class ID3v2FlagEventArgs
    Inherits EventArgs

    Private _Value As Boolean

    Public Sub New(ByVal _ID3v2Flag As Boolean)
        _Value = _ID3v2Flag
    End Sub

    Public ReadOnly Property Value() As Boolean
        Get
            Value = _Value
        End Get
    End Property

End Class
