' Reads and writes the UFID field, an owner identifier followed by an identifier, on the held
' frame that Create sets up.
Option Explicit On 
Option Strict On

Friend Class UniqueFileIdentifierOperation
    Inherits ID3v2FrameOperation

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub Create()
        ID3v2Frame = New UniqueFileIdentifier
    End Sub

    Public Overrides Function ReadField(ByVal _Stream As IO.Stream) As ID3v2Frame
        Dim _BinaryReader As New IO.BinaryReader(_Stream)
        ' Works on the frame Create installed, so Create must run first; any other frame type
        ' there makes CType throw.
        Dim _UniqueFileIdentifier As UniqueFileIdentifier = CType(ID3v2Frame, UniqueFileIdentifier)

        _UniqueFileIdentifier.OwnerIdentifier = _BinaryReader.ReadOwnerIdentifier
        _UniqueFileIdentifier.Identifier = _BinaryReader.ReadIdentifier
        Return _UniqueFileIdentifier
    End Function

    Protected Overrides Function WriteField(ByVal _ID3v2Frame As ID3v2Frame) As IO.MemoryStream
        Dim _UniqueFileIdentifier As UniqueFileIdentifier = CType(_ID3v2Frame, UniqueFileIdentifier)

        Dim _MemoryStream As New IO.MemoryStream
        Dim _BinaryWriter As New IO.BinaryWriter(_MemoryStream)
        ' Writes in the same order ReadField reads, so the two fields round-trip in place.
        _BinaryWriter.WriteOwnerIdentifier(_UniqueFileIdentifier.OwnerIdentifier)
        _BinaryWriter.WriteIdentifier(_UniqueFileIdentifier.Identifier)
        Return _MemoryStream
    End Function

End Class
