''' <summary>
''' Builds ID3v2.4.0 tags byte by byte, as the ID3v2.4.0 layout gives them.
''' </summary>
Public Module TagBytes

    Public Function Synchsafe(ByVal value As Integer) As Byte()
        Return {CByte((value >> 21) And &H7F), CByte((value >> 14) And &H7F), CByte((value >> 7) And &H7F), CByte(value And &H7F)}
    End Function

    Public Function Join(ByVal ParamArray parts As Byte()()) As Byte()
        Return parts.SelectMany(Function(part) part).ToArray()
    End Function

    Public Function Latin1(ByVal value As String) As Byte()
        Return Text.Encoding.GetEncoding("iso-8859-1").GetBytes(value)
    End Function

    ''' <summary>A frame: ID, synchsafe size, two clear flag bytes, body.</summary>
    Public Function Frame(ByVal frameID As String, ByVal body As Byte()) As Byte()
        Return FlaggedFrame(frameID, {0, 0}, body)
    End Function

    ''' <summary>A frame with its status and format flag bytes.</summary>
    Public Function FlaggedFrame(ByVal frameID As String, ByVal flags As Byte(), ByVal body As Byte()) As Byte()
        Return Join(Latin1(frameID), Synchsafe(body.Length), flags, body)
    End Function

    ''' <summary>A tag: the 10-byte header with the body's size, the body, then the audio.</summary>
    Public Function Tag(ByVal majorVersion As Byte, ByVal flags As Byte, ByVal body As Byte(), ByVal audio As Byte()) As Byte()
        Return Join(Latin1("ID3"), {majorVersion, 0, flags}, Synchsafe(body.Length), body, audio)
    End Function

    Public Function Read(ByVal bytes As Byte()) As ID3v2
        Return New ID3v2Reader(New MemoryStream(bytes)).Read()
    End Function

    Public Function Write(ByVal tag As ID3v2) As Byte()
        Dim stream As New MemoryStream
        Call New ID3v2Writer(stream).Write(tag)
        Return stream.ToArray()
    End Function

    Public Function SmallPng() As Byte()
        Using bitmap As New Bitmap(2, 2), stream As New MemoryStream
            bitmap.SetPixel(0, 0, Color.Red)
            bitmap.Save(stream, Imaging.ImageFormat.Png)
            Return stream.ToArray()
        End Using
    End Function

End Module
