' A stand-in for the ID3v2.3.0 library ID3v2Lib.ID3v2_30 used by the editor: the writer.

''' <summary>Writes an ID3v2.3.0 tag, sizes computed from what is written, then the audio.</summary>
Public Class ID3v2Writer

    Private ReadOnly _Stream As Stream

    Public Sub New(ByVal output As Stream)
        _Stream = output
    End Sub

    Public Sub Write(ByVal tag As ID3v2)
        Dim body As New MemoryStream
        Dim bodyWriter As New BinaryWriter(body)
        If tag.IsExtendedHeader Then
            bodyWriter.Write(BigEndian(tag.ID3v2ExtendedHeader.Data.Length, 8))
            bodyWriter.Write(tag.ID3v2ExtendedHeader.Data)
        End If
        For Each frame In tag.ID3v2Frames
            bodyWriter.Write(Text.Encoding.ASCII.GetBytes(frame.FrameID))
            bodyWriter.Write(BigEndian(frame.Body.Length, 8))
            bodyWriter.Write(frame.Flags)
            bodyWriter.Write(frame.Body)
        Next
        bodyWriter.Write(New Byte(tag.Padding - 1) {})
        Dim writer As New BinaryWriter(_Stream)
        writer.Write(Text.Encoding.ASCII.GetBytes("ID3"))
        writer.Write({3, 0, tag.Flags})
        ' The tag size is synchsafe: seven bits a byte.
        writer.Write(BigEndian(CInt(body.Length), 7))
        writer.Write(body.ToArray())
        tag.AudioData.Position = 0
        tag.AudioData.CopyTo(_Stream)
        writer.Flush()
    End Sub

    ''' <summary>Four bytes, most significant first, of the given number of bits each.</summary>
    Private Shared Function BigEndian(ByVal value As Integer, ByVal bits As Integer) As Byte()
        Return {3, 2, 1, 0}.Select(Function(i) CByte((value >> (i * bits)) And ((1 << bits) - 1))).ToArray()
    End Function

End Class
