' A stand-in for the ID3v2.3.0 library ID3v2Lib.ID3v2_30 used by the editor: the tag, its
' extended header, its frames and the exception. Own code, written from the editor's calls.

''' <summary>An ID3v2.3.0 tag, as ID3v2Reader reads it and ID3v2Writer writes it.</summary>
Public Class ID3v2

    ''' <summary>The header's flags byte.</summary>
    Friend Flags As Byte

    ''' <summary>The number of zero bytes after the last frame.</summary>
    Friend Padding As Integer

    ''' <summary>Flag $40 of the header.</summary>
    Public ReadOnly Property IsExtendedHeader As Boolean
        Get
            Return (Flags And &H40) <> 0
        End Get
    End Property

    Public Property ID3v2ExtendedHeader As ID3v2ExtendedHeader

    Public ReadOnly Property ID3v2Frames As New ID3v2Frames

    ''' <summary>All that follows the tag.</summary>
    Public Property AudioData As Stream

End Class

''' <summary>The extended header, kept as read: the bytes after its four-byte size.</summary>
Public Class ID3v2ExtendedHeader

    Public Property Data As Byte()

End Class

''' <summary>The frames of a tag, in file order. Each frame added knows this collection.</summary>
Public Class ID3v2Frames
    Inherits ObjectModel.Collection(Of ID3v2Frame)

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As ID3v2Frame)
        MyBase.InsertItem(index, item)
        item.Owner = Me
    End Sub

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        Me(index).Owner = Nothing
        MyBase.RemoveItem(index)
    End Sub

End Class

''' <summary>A frame: its ID, its two flag bytes and its body as bytes.</summary>
Public MustInherit Class ID3v2Frame

    Protected Sub New(ByVal frameID As String)
        Me.FrameID = frameID
    End Sub

    Friend Owner As ID3v2Frames

    Public ReadOnly Property FrameID As String

    Public Property Flags As Byte() = {0, 0}

    Public Property Body As Byte() = {}

    ''' <summary>Takes the frame out of the ID3v2Frames that holds it, if any.</summary>
    Public Sub Remove()
        If Owner IsNot Nothing Then Owner.Remove(Me)
    End Sub

End Class

''' <summary>A frame whose ID has no class of its own.</summary>
Public Class UnknownFrame
    Inherits ID3v2Frame

    Friend Sub New(ByVal frameID As String)
        MyBase.New(frameID)
    End Sub

End Class

''' <summary>Thrown for anything that is not an ID3v2.3.0 tag.</summary>
Public Class ID3v2Exception
    Inherits Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

End Class
