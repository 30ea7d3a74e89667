' A stand-in for the ID3v2.3.0 library ID3v2Lib.ID3v2_30 used by the editor: the reader.

''' <summary>Reads an ID3v2.3.0 tag and the audio after it from a stream's position.</summary>
Public Class ID3v2Reader

    ''' <summary>Each frame class by the frame ID it stands for.</summary>
    Private Shared ReadOnly FrameTypes As Dictionary(Of String, Type) =
        GetType(ID3v2Frame).Assembly.GetTypes().
        Where(Function(t) t.IsSubclassOf(GetType(ID3v2Frame)) AndAlso t.GetConstructor(Type.EmptyTypes) IsNot Nothing).
        ToDictionary(Function(t) DirectCast(Activator.CreateInstance(t), ID3v2Frame).FrameID)

    Private ReadOnly _Stream As Stream

    Public Sub New(ByVal input As Stream)
        _Stream = input
    End Sub

    Public Function Read() As ID3v2
        Dim reader As New BinaryReader(_Stream)
        Dim header = reader.ReadBytes(10)
        If header.Length < 10 OrElse Text.Encoding.ASCII.GetString(header, 0, 3) <> "ID3" OrElse header(3) <> 3 OrElse header(4) <> 0 Then
            Throw New ID3v2Exception("Not an ID3v2.3.0 tag.")
        End If
        Dim tag As New ID3v2 With {.Flags = header(5)}
        Dim size = header.Skip(6).Aggregate(0, Function(total, b) total * 128 + b)
        Dim bodyBytes = reader.ReadBytes(size)
        Dim body As New BinaryReader(New MemoryStream(bodyBytes))
        If tag.IsExtendedHeader Then
            tag.ID3v2ExtendedHeader = New ID3v2ExtendedHeader With {.Data = body.ReadBytes(BigEndian(body.ReadBytes(4)))}
        End If
        ' Frames run until fewer than ten bytes are left or a zero byte starts the padding.
        While body.BaseStream.Length - body.BaseStream.Position >= 10 AndAlso bodyBytes(CInt(body.BaseStream.Position)) <> 0
            Dim frameID = Text.Encoding.ASCII.GetString(body.ReadBytes(4))
            Dim frameSize = BigEndian(body.ReadBytes(4))
            Dim frame = If(FrameTypes.ContainsKey(frameID), DirectCast(Activator.CreateInstance(FrameTypes(frameID)), ID3v2Frame), New UnknownFrame(frameID))
            frame.Flags = body.ReadBytes(2)
            frame.Body = body.ReadBytes(frameSize)
            tag.ID3v2Frames.Add(frame)
        End While
        tag.Padding = CInt(body.BaseStream.Length - body.BaseStream.Position)
        tag.AudioData = New MemoryStream(reader.ReadBytes(CInt(_Stream.Length - _Stream.Position)))
        Return tag
    End Function

    Private Shared Function BigEndian(ByVal bytes As Byte()) As Integer
        Return bytes.Aggregate(0, Function(total, b) total * 256 + b)
    End Function

End Class
