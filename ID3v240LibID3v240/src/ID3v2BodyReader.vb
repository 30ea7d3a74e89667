''' <summary>
''' Reads the parts of a tag that follow its header, all from one byte array through one shared
''' reader. Each method continues from where the previous call left the reader, so calls must follow
''' the order of the parts in the data. ReadID3v2Frames reads frame after frame until a header fails
''' to parse as a frame ID. It then seeks back over that header, so the next call starts at those
''' bytes.
''' </summary>
Friend Class ID3v2BodyReader
    Dim _BinaryReader As IO.BinaryReader

    Public Sub New(ByVal _Byte As Byte())
        Dim _MemoryStream = New IO.MemoryStream(_Byte)
        _BinaryReader = New IO.BinaryReader(_MemoryStream)
    End Sub

    Public Function ReadExtendedHeader() As ExtendedHeader
        Dim _ExtendedHeader As New ExtendedHeader()
        _ExtendedHeader.ExtendedHeaderSize = _BinaryReader.ReadExtendedHeaderSize()
        _ExtendedHeader.NumberOfFlagBytes = _BinaryReader.ReadNumberOfFlagBytes
        _ExtendedHeader.ExtendedFlags = _BinaryReader.ReadExtendedFlags
        Return _ExtendedHeader
    End Function

    Public Function ReadID3v2Frames() As ID3v2Frames
        Dim _ID3v2Frames As New ID3v2Frames()
        ' A ReadFrameIDException is the only way out of this loop. Any other exception, for
        ' example from reading past the end, propagates to the caller.
        While True
            'Reader.
            Dim _MemoryStream = _BinaryReader.ReadFrameHeader()
            Dim _FrameHeaderReader = New FrameHeaderReader(_MemoryStream)

            'Variables.
            Dim _FrameHeader As FrameHeader
            Dim _ID3v2Frame As ID3v2Frame

            'Read header.
            Try
                _FrameHeader = _FrameHeaderReader.Read()
            Catch ex As ReadFrameIDException
                'If the string is not a FrameID, then the rest of the file is padding.
                'The would-be header is given back, so padding and footer start where it did.
                _BinaryReader.BaseStream.Seek(-_MemoryStream.Length, IO.SeekOrigin.Current)
                Exit While
            End Try

            'Create field reader.
            Dim _ID3v2FrameOperation As ID3v2FrameOperation = ID3v2FrameOperationFactory.Create(_FrameHeader.FrameID)
            _ID3v2FrameOperation.Create()
            _ID3v2FrameOperation.SetFrameHeader(_FrameHeader)

            'Create memory stream.
            Dim _FieldStream = _BinaryReader.ReadField(_FrameHeader.Size)

            'Read ID3v2Frame.
            _ID3v2Frame = _ID3v2FrameOperation.ReadField(_FieldStream)

            'Add to collection.
            _ID3v2Frames.Add(_ID3v2Frame)

        End While
        Return _ID3v2Frames
    End Function

    Public Function ReadID3v2Footer() As ID3v2Footer
        Dim _ID3v2Footer = New ID3v2Footer()
        _ID3v2Footer.ID3v2Identifier = _BinaryReader.ReadID3v2Identifier
        _ID3v2Footer.MajorVersion = _BinaryReader.ReadMajorVersion
        _ID3v2Footer.RevisionNumber = _BinaryReader.ReadRevisionNumber
        _ID3v2Footer.ID3v2Flags = _BinaryReader.ReadID3v2Flags
        _ID3v2Footer.ID3v2Size = _BinaryReader.ReadID3v2Size
        Return _ID3v2Footer
    End Function

    Public Function ReadPadding() As Integer
        Return _BinaryReader.ReadPadding
    End Function

End Class
