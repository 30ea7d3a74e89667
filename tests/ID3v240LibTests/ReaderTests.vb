''' <summary>
''' Feeds hand-built ID3v2.4.0 tag bytes from TagBytes to the reader and checks what comes back.
''' SampleTag builds the tag that two of the tests share. It holds five frames in ISO-8859-1, UTF-8
''' and UTF-16, with byte-order marks in both orders, and one of them has an unknown ID. Padding and
''' seven audio bytes follow the frames. The other test checks that a version-3 header is refused.
''' </summary>
Public Class ReaderTests

    Private ReadOnly Audio As Byte() = {&HFF, &HFB, &H90, &H64, 1, 2, 3}

    Private Function SampleTag() As Byte()
        ' New Byte(19) adds 20 zero bytes of padding. The frame count of 5 asserted below means
        ' the reader must stop there and not read a sixth frame.
        Dim body = Join(
            Frame("TIT2", Join({3}, Text.Encoding.UTF8.GetBytes("Tïtle"), {0})),
            Frame("COMM", Join({0}, Latin1("eng"), Latin1("short"), {0}, Latin1("the text"), {0})),
            Frame("TXXX", Join({1, &HFF, &HFE}, Text.Encoding.Unicode.GetBytes("kĀy"), {0, 0, &HFE, &HFF}, Text.Encoding.BigEndianUnicode.GetBytes("value"), {0, 0})),
            Frame("APIC", Join({0}, Latin1("image/png"), {0, 3}, Latin1("cover"), {0}, SmallPng())),
            Frame("XYZ1", {9, 8, 7, 0, 6}),
            New Byte(19) {})
        Return Tag(4, 0, body, Audio)
    End Function

    <Fact>
    Public Sub ReadGivesEachFrameAsItsClassWithItsValuesAndTheAudio()
        Dim tag = Read(SampleTag())

        Assert.Equal(5, tag.ID3v2Frames.Count)
        Dim title = Assert.IsType(Of TitleOrSongnameOrContentDescription)(tag.ID3v2Frames(0))
        Assert.Equal(TextEncodingDescriptionByte.UTF_8, title.TextEncoding)
        Assert.Equal("Tïtle", title.Information)
        Dim comment = Assert.IsType(Of Comments)(tag.ID3v2Frames(1))
        Assert.Equal({"eng", "short", "the text"}, {comment.Language, comment.ShortContentDescrip_, comment.TheActualText})
        Dim userText = Assert.IsType(Of UserDefinedTextInformationFrame)(tag.ID3v2Frames(2))
        Assert.Equal({"kĀy", "value"}, {userText.Description, userText.Value})
        Dim picture = Assert.IsType(Of AttachedPicture)(tag.ID3v2Frames(3))
        Assert.Equal({"image/png", "cover"}, {picture.MimeType, picture.Description})
        ' The byte 3 after the MIME type's zero terminator is the picture type, and it is expected
        ' back as CoverFront.
        Assert.Equal(PictureType.CoverFront, picture.PictureType)
        Assert.Equal(New Size(2, 2), picture.PictureData.Size)
        Dim unknown = tag.ID3v2Frames(4)
        Assert.Equal("XYZ1", unknown.FrameID)
        Assert.Equal(New Byte() {9, 8, 7, 0, 6}, DirectCast(unknown, UndeclaredID3v2Frame).Field.ToArray())
        Assert.Equal(Audio, DirectCast(tag.AudioData, MemoryStream).ToArray())
    End Sub

    <Fact>
    Public Sub ReadRejectsAVersion230Header()
        ' This header differs from SampleTag's only in its major version byte, 3 instead of 4.
        Assert.Throws(Of ID3v2NotSupportedException)(Function() Read(Tag(3, 0, Frame("TIT2", {0, 65, 0}), Audio)))
    End Sub

    <Fact>
    Public Sub RemoveTakesAReadFrameOutOfItsTag()
        Dim tag = Read(SampleTag())
        Dim comment = tag.ID3v2Frames(1)

        comment.Remove()

        Assert.Equal(4, tag.ID3v2Frames.Count)
        Assert.DoesNotContain(comment, tag.ID3v2Frames)
    End Sub

End Class
