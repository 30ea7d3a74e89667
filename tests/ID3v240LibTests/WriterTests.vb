''' <summary>
''' Builds tags in memory, writes them with TagBytes.Write, reads the bytes back and compares the
''' two. EveryFrame makes one frame of each exported frame class and fills its properties from
''' SampleValue. Values turns a frame into name=value strings, so comparing two frame lists means
''' comparing those strings. Other tests cover each text encoding, with the audio coming from a
''' stream that gives one byte per read. The last tests build flags, counters, big-endian text and
''' dates byte by byte, and the last one must also write back the same bytes.
''' </summary>
Public Class WriterTests

    Private ReadOnly Audio As Byte() = {&HFF, &HFB, &H90, &H64, 0, 1, 2}

    ''' <summary>One frame of every public frame class, each property set to a value of its own.</summary>
    Private Function EveryFrame() As List(Of ID3v2Frame)
        Dim frames As New List(Of ID3v2Frame)
        ' Only public types are scanned. The check below also skips abstract bases such as
        ' URLLinkFrame and classes with no parameterless constructor.
        For Each frameType In GetType(ID3v2Frame).Assembly.GetExportedTypes()
            If frameType.IsAbstract OrElse Not frameType.IsSubclassOf(GetType(ID3v2Frame)) OrElse frameType.GetConstructor(Type.EmptyTypes) Is Nothing Then Continue For
            Dim frame = DirectCast(Activator.CreateInstance(frameType), ID3v2Frame)
            ' Properties declared on ID3v2Frame itself keep their defaults. Inherited ones
            ' declared lower down, such as URLLinkFrame.URL on the W-frames, are still filled.
            For Each [property] In frameType.GetProperties().Where(Function(p) p.DeclaringType IsNot GetType(ID3v2Frame))
                Dim value As Object = SampleValue(frame, [property])
                If value Is Nothing Then Continue For
                ' A List(Of Byte) property is filled in place through its getter, so the frame
                ' must already hold a list after construction.
                If [property].PropertyType Is GetType(List(Of Byte)) Then
                    DirectCast([property].GetValue(frame), List(Of Byte)).AddRange(DirectCast(value, Byte()))
                Else
                    [property].SetValue(frame, value)
                End If
            Next
            frames.Add(frame)
        Next
        Return frames
    End Function

    Private Function SampleValue(ByVal frame As ID3v2Frame, ByVal [property] As PropertyInfo) As Object
        Select Case [property].Name
            Case "Language" : Return "deu"
            Case "FrameIdentifier" : Return "TIT2"
            Case "MimeType" : Return "image/png"
            ' Several fixed values have distinct bytes: 258 is &H0102, 513 is &H0201, 772 is
            ' &H0304 and 66051 is &H010203. 70000 needs more than 16 bits, and 3000000000 and
            ' 4000000000 exceed Int32.MaxValue, so they are Long.
            Case "ReverbLeft", "PreviewStart" : Return 258
            Case "ReverbRight", "PreviewLength" : Return 513
            Case "BufferSize" : Return 70000
            Case "EmbeddedInfoFlag" : Return 1
            Case "DateOfPurch_", "ValidUntil" : Return "20261216"
            Case "OffsetToNextTag", "IndexedDataStart" : Return 3000000000L
            Case "MPEGFramesBetweenReference", "NumberOfIndexPoints" : Return 772
            Case "BytesBetweenReference", "MillisecondsBetweenReference" : Return 66051
            Case "MinimumOffsetToNextTag" : Return 4000000000L
            ' Only PlayCounter gets a counter, and 5000000000 needs more than 32 bits. Any other
            ' class with a Counter gets Nothing, which leaves the property unset.
            Case "Counter" : Return If(TypeOf frame Is PlayCounter, CObj(5000000000L), Nothing)
        End Select
        Dim propertyType = [property].PropertyType
        ' Each string carries its property's own name, so values that land in the wrong field do
        ' not compare equal.
        If propertyType Is GetType(String) Then Return [property].Name & " v"
        ' A byte property gets its name's length; for example, Rating gets 6.
        If propertyType Is GetType(Byte) Then Return CByte([property].Name.Length)
        If propertyType Is GetType(Byte()) OrElse propertyType Is GetType(List(Of Byte)) Then Return New Byte() {1, 0, 2, 0, 0}
        If propertyType Is GetType(Image) Then Return Image.FromStream(New MemoryStream(SmallPng()))
        If propertyType Is GetType(TextEncodingDescriptionByte) Then Return TextEncodingDescriptionByte.UTF_16
        If propertyType Is GetType(PictureType) Then Return PictureType.CoverBack
        If propertyType Is GetType(ReceivedAs) Then Return ReceivedAs.FileOverTheInternet
        If propertyType Is GetType(TimeStampFormat) Then Return TimeStampFormat.AbsoluteTime32BitSizedUsingMillisecondsAsUnit
        If propertyType Is GetType(ContentTypeEnum) Then Return ContentTypeEnum.IsLyrics
        If propertyType Is GetType(InterpolationMethod) Then Return InterpolationMethod.Linear
        ' Any other property type gets Nothing, and EveryFrame skips it.
        Return Nothing
    End Function

    ''' <summary>Each public property as text, arrays and lists as their bytes, images as their size.</summary>
    Private Function Values(ByVal frame As ID3v2Frame) As String()
        Return frame.GetType().GetProperties().Select(
            Function(p)
                Dim value = p.GetValue(frame)
                ' IEnumerable(Of Byte) covers both Byte() and List(Of Byte), so the same bytes
                ' give the same text either way. MemoryStream.ToArray ignores Position, and an
                ' Image is compared only by its size.
                If TypeOf value Is IEnumerable(Of Byte) Then value = String.Join(" ", DirectCast(value, IEnumerable(Of Byte)))
                If TypeOf value Is MemoryStream Then value = String.Join(" ", DirectCast(value, MemoryStream).ToArray())
                If TypeOf value Is Image Then value = DirectCast(value, Image).Size
                Return p.Name & "=" & Convert.ToString(value)
            End Function).ToArray()
    End Function

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub EveryFrameWithExtendedHeaderAndPaddingOrFooterReadsBackEqualAndWritesTheSameTwice(ByVal footer As Boolean)
        ' The only way to an unknown frame is to read one.
        Dim original = Read(Tag(4, 0, Frame("XYZ1", {9, 0, 8}), Audio))
        For Each added In EveryFrame()
            original.ID3v2Frames.Add(added)
        Next
        ' This count is the one unknown frame that was read plus 83 frames from EveryFrame.
        Assert.Equal(84, original.ID3v2Frames.Count)
        original.IsExtendedHeader = True
        original.IsFooterPresent = footer
        original.Padding = 33

        Dim bytes = Write(original)
        Dim again = Read(bytes)

        ' The second Write uses the same tag object. Equal bytes mean the first write left the
        ' tag, including its audio stream, able to be written again.
        Assert.Equal(bytes, Write(original))
        ' The six bytes right after the 10-byte header are the extended header: a size of 6, one
        ' flag byte, and that flag byte set to zero.
        Assert.Equal(New Byte() {0, 0, 0, 6, 1, 0}, bytes.Skip(10).Take(6).ToArray())
        ' A footer starts with "3DI" at ID3v2Size bytes past the header. Without a footer the
        ' audio begins there with &HFF, so the check gives False.
        Assert.Equal(footer, Latin1("3DI").SequenceEqual(bytes.Skip(10 + again.ID3v2Size).Take(3)))
        ' ID3v2Size leaves out the 10-byte header and any 10-byte footer. With a footer it is the
        ' total length minus 7 audio bytes minus 20.
        Assert.Equal(bytes.Length - Audio.Length - If(footer, 20, 10), again.ID3v2Size)
        Assert.Equal(original.ID3v2Frames.Select(AddressOf Values), again.ID3v2Frames.Select(AddressOf Values))
        Assert.Equal({6, 1, 0}, {again.ExtendedHeader.ExtendedHeaderSize, again.ExtendedHeader.NumberOfFlagBytes, again.ExtendedHeader.ExtendedFlags})
        Assert.Equal(footer, again.ID3v2Footer IsNot Nothing)
        ' With a footer the padding is expected to read back as 0 even though 33 was set; without
        ' one, 33 comes back.
        Assert.Equal(If(footer, 0, 33), again.Padding)
        Assert.Equal(Audio, DirectCast(again.AudioData, MemoryStream).ToArray())
    End Sub

    <Theory>
    <InlineData(TextEncodingDescriptionByte.ISO_8859_1)>
    <InlineData(TextEncodingDescriptionByte.UTF_16)>
    <InlineData(TextEncodingDescriptionByte.UTF_8)>
    <InlineData(TextEncodingDescriptionByte.UTF_16BE)>
    Public Sub TextWrittenInEachEncodingAndAudioGivenAByteAReadReadBackEqual(ByVal encoding As TextEncodingDescriptionByte)
        ' Audio that arrives one byte per read means a copy that takes a single Read as the whole
        ' stream would keep only one byte.
        Dim original As New ID3v2(New OneByteAReadStream(Audio))
        ' é, À and ô all exist in ISO-8859-1, so each of the four encodings can hold these
        ' strings.
        Dim comment As New Comments With {.TextEncoding = encoding, .Language = "fra", .ShortContentDescrip_ = "Café", .TheActualText = "À bientôt"}
        original.ID3v2Frames.Add(comment)

        Dim parsed = Read(Write(original))

        Dim again = DirectCast(parsed.ID3v2Frames.Single(), Comments)
        Assert.Equal({"fra", "Café", "À bientôt"}, {again.Language, again.ShortContentDescrip_, again.TheActualText})
        Assert.Equal(Audio, DirectCast(parsed.AudioData, MemoryStream).ToArray())
    End Sub

    ''' <summary>Audio data in a stream that gives at most one byte a read, as a stream may.</summary>
    Private Class OneByteAReadStream
        Inherits MemoryStream

        Public Sub New(ByVal bytes As Byte())
            MyBase.New(bytes)
        End Sub

        ''' <summary>
        ''' Math.Min caps each read at one byte, but the read still returns 0 only at the end of the
        ''' data.
        ''' </summary>
        Public Overrides Function Read(ByVal buffer As Byte(), ByVal offset As Integer, ByVal count As Integer) As Integer
            Return MyBase.Read(buffer, offset, Math.Min(count, 1))
        End Function
    End Class

    <Fact>
    Public Sub SynchronisedLyricsAndPlayCounterBuiltByteByByteReadRight()
        Dim body = Join(
            Frame("SYLT", Join({3}, Latin1("eng"), {2, 1}, Text.Encoding.UTF8.GetBytes("Verse"), {0})),
            Frame("PCNT", {1, 0, 0, 0, 1}))

        Dim frames = Read(Tag(4, 0, body, Audio)).ID3v2Frames

        Dim lyrics = DirectCast(frames(0), SynchronisedLyricsOrText)
        Assert.Equal(TextEncodingDescriptionByte.UTF_8, lyrics.TextEncoding)
        Assert.Equal("eng", lyrics.Language)
        Assert.Equal(TimeStampFormat.AbsoluteTime32BitSizedUsingMillisecondsAsUnit, lyrics.TimeStampFormat)
        Assert.Equal(ContentTypeEnum.IsLyrics, lyrics.ContentType)
        Assert.Equal("Verse", lyrics.ContentDescriptor)
        ' The counter bytes 1,0,0,0,1 read big-endian give 2^32 + 1 = 4294967297, which does not
        ' fit in 32 bits.
        Assert.Equal(4294967297L, DirectCast(frames(1), PlayCounter).Counter)
    End Sub

    <Fact>
    Public Sub FrameFlagsPopularimeterCountersBigEndianTextAndEightCharacterDatesBuiltByteByByteReadRightAndWriteBackTheSameBytes()
        ' The flag bytes are set as follows: TIT2 has status &H40 for tag alter preservation, and
        ' TPE1 has status &H10 for read-only and format &H02 for unsynchronisation. The first POPM
        ' ends with a four-byte counter and the second ends right after its rating. The COMR bytes
        ' 0,1 end the URL and give the received-as byte.
        Dim original = Tag(4, 0, Join(
            FlaggedFrame("TIT2", {&H40, 0}, Join({0}, Latin1("Kept"), {0})),
            FlaggedFrame("TPE1", {&H10, &H2}, Join({0}, Latin1("Fixed"), {0})),
            Frame("POPM", Join(Latin1("a@b.c"), {0, 200, 0, 0, 0, 7})),
            Frame("POPM", Join(Latin1("d@e.f"), {0, 100})),
            Frame("TIT3", Join({2}, Text.Encoding.BigEndianUnicode.GetBytes("Big end"), {0, 0})),
            Frame("OWNE", Join({0}, Latin1("USD9.99"), {0}, Latin1("20261216Shop"), {0})),
            Frame("COMR", Join({0}, Latin1("USD1.00"), {0}, Latin1("20271231http://x.test"), {0, 1}, Latin1("Seller"), {0}, Latin1("Desc"), {0}, Latin1("image/png"), {0}))), Audio)

        Dim parsed = Read(original)

        Dim frames = parsed.ID3v2Frames
        Assert.Equal({True, False, False, False}, {frames(0).IsTagAlterPreservation, frames(0).IsFileAlterPreservation, frames(0).IsReadOnly, frames(0).IsGroupingIdentity})
        Assert.Equal({True, True, False, False}, {frames(1).IsReadOnly, frames(1).IsUnsynchronisation, frames(1).IsEncryption, frames(1).IsTagAlterPreservation})
        Assert.Equal({CObj(CByte(200)), 7L}, {DirectCast(frames(2), Popularimeter).Rating, DirectCast(frames(2), Popularimeter).Counter})
        ' The second POPM ends after its rating, so Counter is Nothing rather than 0.
        Assert.Null(DirectCast(frames(3), Popularimeter).Counter)
        Assert.Equal("Big end", DirectCast(frames(4), SubtitleOrDescriptionRefinement).Information)
        Dim ownership = DirectCast(frames(5), OwnershipFrame)
        ' The date takes exactly eight characters and the seller is the rest, so "20261216Shop"
        ' splits into "20261216" and "Shop".
        Assert.Equal({"USD9.99", "20261216", "Shop"}, {ownership.PricePaid, ownership.DateOfPurch_, ownership.Seller})
        Dim commercial = DirectCast(frames(6), CommercialFrame)
        Assert.Equal({"20271231", "http://x.test", "Seller"}, {commercial.ValidUntil, commercial.ContactURL, commercial.NameOfSeller})
        ' Byte-for-byte equality needs the writer to keep the frame flags, encodings, missing
        ' counter and frame order exactly as read. This tag has no padding.
        Assert.Equal(original, Write(parsed))
    End Sub

End Class
