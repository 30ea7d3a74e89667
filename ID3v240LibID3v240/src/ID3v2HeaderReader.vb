''' <summary>
''' Parses the tag header from a byte array as identifier, major version, revision, flags and size.
''' It refuses any tag whose version is not exactly 4.0 before the flags are read.
''' </summary>
Friend Class ID3v2HeaderReader
    Dim _BinaryReader As IO.BinaryReader

    Public Sub New(_Byte As Byte())
        Dim _MemoryStream = New IO.MemoryStream(_Byte)
        _BinaryReader = New IO.BinaryReader(_MemoryStream)
    End Sub

    Public Function Read() As ID3v2Header
        Dim _ID3v2Header = New ID3v2Header()
        _ID3v2Header.ID3v2OrFileIdentifier = _BinaryReader.ReadID3v2OrFileIdentifier
        _ID3v2Header.MajorVersion = _BinaryReader.ReadMajorVersion
        _ID3v2Header.RevisionNumber = _BinaryReader.ReadRevisionNumber

        'Assert Version.
        If 4 <> _ID3v2Header.MajorVersion Or 0 <> _ID3v2Header.RevisionNumber Then
            Throw New ID3v2NotSupportedException()
        End If

        _ID3v2Header.ID3v2Flags = _BinaryReader.ReadID3v2Flags
        _ID3v2Header.ID3v2Size = _BinaryReader.ReadID3v2Size
        Return _ID3v2Header
    End Function

End Class
