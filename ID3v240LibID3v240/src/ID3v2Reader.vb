Option Explicit On 
Option Strict On

Public Class ID3v2Reader

    Private _Stream As IO.Stream

    Public Sub New(ByVal input As IO.Stream)
        _Stream = input
    End Sub

    ''' <summary>
    ''' Reads from the stream's current position: a 10-byte header, then ID3v2Size bytes of tag
    ''' body, then the 10-byte footer if the flags say so, then everything after that as audio data.
    ''' </summary>
    Public Overridable Function Read() As ID3v2
        Dim binaryReader As New IO.BinaryReader(_Stream)

        Dim _ID3v2HeaderReader As New ID3v2HeaderReader(binaryReader.ReadBytes(10))
        Dim _Header As ID3v2Header = _ID3v2HeaderReader.Read()
        ' ReadBytes returns a shorter array rather than failing if the stream ends early.
        Dim body() As Byte = binaryReader.ReadBytes(_Header.ID3v2Size)
        Dim _ID3v2BodyReader As New ID3v2BodyReader(body)
        Dim ExtendedHeader As ExtendedHeader = Nothing
        If _Header.IsExtendedHeader = True Then ExtendedHeader = _ID3v2BodyReader.ReadExtendedHeader()
        Dim _ID3v2Frames As ID3v2Frames = _ID3v2BodyReader.ReadID3v2Frames()
        Dim Footer As ID3v2Footer = Nothing
        Dim PaddingSize As Integer
        ' A footer and padding are treated as exclusive. PaddingSize stays 0 when a footer is
        ' present.
        If _Header.IsFooterPresent = True Then
            ' The footer follows the body, outside ID3v2Size.
            Footer = New ID3v2BodyReader(binaryReader.ReadBytes(10)).ReadID3v2Footer()
        Else
            PaddingSize = _ID3v2BodyReader.ReadPadding()
        End If
        Dim _AudioData As IO.MemoryStream = binaryReader.ReadAudioData()
        Read = New ID3v2(_Header, ExtendedHeader, _ID3v2Frames, Footer, PaddingSize, _AudioData)
    End Function

End Class
