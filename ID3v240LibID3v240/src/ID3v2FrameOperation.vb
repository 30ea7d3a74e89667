''' <summary>
''' Base for one frame type's operation. A subclass's Create installs an empty frame of its type,
''' ReadField fills that held frame from a field stream, and WriteField serialises the field of a
''' frame it is given. SetFrameHeader copies parsed size and flags onto the held frame, so Create
''' must run before it and before ReadField. WriteID3v2Frame builds the full frame bytes, field
''' first and then header.
''' </summary>
Friend MustInherit Class ID3v2FrameOperation

    ''' <summary>
    ''' Stays Nothing until a subclass's Create sets it through the protected setter.
    ''' </summary>
    Private _ID3v2Frame As ID3v2Frame

    Public MustOverride Sub Create()

    Public MustOverride Function ReadField(ByVal _Stream As IO.Stream) As ID3v2Frame

    Protected MustOverride Function WriteField(ByVal _ID3v2Frame As ID3v2Frame) As IO.MemoryStream

    Public Property ID3v2Frame() As ID3v2Frame
        Get
            Return _ID3v2Frame
        End Get
        Protected Set(ByVal value As ID3v2Frame)
            _ID3v2Frame = value
        End Set
    End Property

    ''' <summary>
    ''' Copies the size and flag bits from a parsed header into the held frame. The bit indexes are
    ''' those ReadFlags gives (status byte 0 to 7, format byte 8 to 15) and must match WriteFrameHeader.
    ''' </summary>
    Public Sub SetFrameHeader(ByVal _FrameHeader As FrameHeader)
        ' Size is taken as parsed here; WriteID3v2Frame later replaces it with the actual field
        ' length when the frame is written.
        _ID3v2Frame.Size = _FrameHeader.Size
        _ID3v2Frame.IsTagAlterPreservation = _FrameHeader.Flags(6)
        _ID3v2Frame.IsFileAlterPreservation = _FrameHeader.Flags(5)
        _ID3v2Frame.IsReadOnly = _FrameHeader.Flags(4)
        _ID3v2Frame.IsGroupingIdentity = _FrameHeader.Flags(14)
        _ID3v2Frame.IsCompression = _FrameHeader.Flags(11)
        _ID3v2Frame.IsEncryption = _FrameHeader.Flags(10)
        _ID3v2Frame.IsUnsynchronisation = _FrameHeader.Flags(9)
        _ID3v2Frame.IsDataLengthIndicator = _FrameHeader.Flags(8)
    End Sub

    Private Function WriteFrameHeader(ByVal _ID3v2Frame As ID3v2Frame) As IO.MemoryStream
        Dim _MemoryStream As New IO.MemoryStream
        Dim _BinaryWriter As New IO.BinaryWriter(_MemoryStream)
        _BinaryWriter.WriteFrameID(_ID3v2Frame.FrameID)
        _BinaryWriter.WriteSize(_ID3v2Frame.Size)
        ' A new 16-bit BitArray starts all False, so only the eight flags set below can be True in
        ' the written header; other header bits are not carried on the frame.
        Dim _Flags As New BitArray(16)
        _Flags(6) = _ID3v2Frame.IsTagAlterPreservation
        _Flags(5) = _ID3v2Frame.IsFileAlterPreservation
        _Flags(4) = _ID3v2Frame.IsReadOnly
        _Flags(14) = _ID3v2Frame.IsGroupingIdentity
        _Flags(11) = _ID3v2Frame.IsCompression
        _Flags(10) = _ID3v2Frame.IsEncryption
        _Flags(9) = _ID3v2Frame.IsUnsynchronisation
        _Flags(8) = _ID3v2Frame.IsDataLengthIndicator
        _BinaryWriter.WriteFlags(_Flags)
        Return _MemoryStream
    End Function

    ''' <summary>
    ''' The field is written before the header because the header carries the size; this overwrites
    ''' the passed frame's Size, so a 6-byte field makes Size 6.
    ''' </summary>
    Public Function WriteID3v2Frame(ByVal _ID3v2Frame As ID3v2Frame) As IO.MemoryStream
        Dim _FieldStream As IO.MemoryStream = WriteField(_ID3v2Frame)
        _ID3v2Frame.Size = CInt(_FieldStream.Length)
        Dim _HeaderStream As IO.MemoryStream = WriteFrameHeader(_ID3v2Frame)
        Dim _MemoryStream As New IO.MemoryStream
        ' WriteTo copies each buffer from its start whatever its Position, so neither stream needs
        ' rewinding first.
        _HeaderStream.WriteTo(_MemoryStream)
        _FieldStream.WriteTo(_MemoryStream)
        Return _MemoryStream
    End Function

End Class
