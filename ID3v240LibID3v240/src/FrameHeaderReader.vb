''' <summary>
''' Parses a frame header from the stream given at construction, reading frame ID, then size, then
''' flags. ID3v2BodyReader hands it a stream that holds only the header bytes.
''' </summary>
Friend Class FrameHeaderReader
    Dim _Stream As IO.Stream

    Public Sub New(input As IO.Stream)

        Me._Stream = input

    End Sub

    Public Overridable Function Read() As FrameHeader
        Dim _BinaryReader As New IO.BinaryReader(_Stream)
        Dim _FrameHeader As New FrameHeader()
        _FrameHeader.FrameID = _BinaryReader.ReadFrameID()
        _FrameHeader.Size = _BinaryReader.ReadSize
        _FrameHeader.Flags = _BinaryReader.ReadFlags
        Return _FrameHeader
    End Function

End Class
