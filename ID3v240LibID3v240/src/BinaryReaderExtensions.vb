Imports System.IO
Imports System.Text
Imports System.Drawing



''' <summary>
''' BinaryReader extension methods used when reading the ID3v2.4.0 tag.
''' </summary>
''' <remarks></remarks>
Module BinaryReaderExtensions

#Region "Code Using BinaryReader"

    ''' <summary>
    ''' Reads the 10 first bytes of the ID3v2.4.0 tag byte array.
    ''' </summary>
    <Extension()> Public Function ReadID3v2Header(ByVal _BinaryReader As BinaryReader) As MemoryStream

        ' This array is replaced by the one ReadBytes returns. That array has 10 bytes only
        ' when 10 remain, and is shorter near the end of the stream. The same holds for every
        ' preallocated array below.
        Dim bytes(9) As Byte 'Make an array to hold the 10 bytes.

        'Read them.
        bytes = _BinaryReader.ReadBytes(10)

        'Convert the byte array to a memory stream.
        Return New MemoryStream(bytes)

    End Function

    ''' <summary>
    ''' Reads and converts the data in the 3 first bytes of an array.
    ''' Stream position is at 3 after the function executed.
    ''' </summary>
    <Extension()> Public Function ReadID3v2OrFileIdentifier(ByVal _BinaryReader As BinaryReader) As String

        Dim bytes(2) As Byte

        bytes = _BinaryReader.ReadBytes(3)

        ' Encoding.ASCII decodes bytes above 127 as "?". A non-ASCII identifier therefore
        ' comes back altered instead of throwing.
        Return EncodingConvert(Encoding.ASCII, Encoding.Default, bytes)

    End Function

    ''' <summary>
    ''' Reads the first byte in the given array. It contains the major version number.
    ''' </summary>
    <Extension()> Public Function ReadMajorVersion(ByVal _BinaryReader As BinaryReader) As Byte

        ' Unlike ReadBytes, ReadByte throws EndOfStreamException when no byte remains.
        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Read the second byte in the given array. It contains the revision number.
    ''' </summary>
    <Extension()> Public Function ReadRevisionNumber(ByVal _BinaryReader As BinaryReader) As Byte

        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Reads the 1 flag byte in the given array. "It contains flags that
    ''' describes how the complete tag is affected."
    ''' </summary>
    <Extension()> Public Function ReadID3v2Flags(ByVal _BinaryReader As BinaryReader) As BitArray

        Dim bytes(0) As Byte
        bytes = _BinaryReader.ReadBytes(1)
        ' BitArray index 0 is the least significant bit of the byte. The flag in bit 7, the
        ' most significant, is therefore flags(7).
        Return New BitArray(bytes)

    End Function

    ''' <summary>
    ''' Reads the size in the given array. It is a 4 byte 32 bit unsigned integer.
    ''' Remember that six bits are wasted on every such byte (missing bit no 8).
    ''' </summary>
    <Extension()> Public Function ReadID3v2Size(ByVal _BinaryReader As BinaryReader) As Integer

        Dim sizeBytes(3) As Byte
        sizeBytes = _BinaryReader.ReadBytes(4)

        'Converting the byte array to true nonsynchsafe.
        ReadID3v2Size = ReadSynchsafeIntegers(sizeBytes)

    End Function

    ''' <summary>
    ''' Reads everything in the ID3v2.4.0 tag after the header.
    ''' It is converted to a stream and returned.
    ''' </summary>
    <Extension()> Public Function ReadID3v2Body(ByVal _BinaryReader As BinaryReader, ByVal _ID3v2Size As Integer) As MemoryStream

        ' When the stream ends first, ReadBytes returns fewer bytes than asked without
        ' throwing. The stream can then be shorter than the size given in the header. A
        ' negative size throws.
        Return New MemoryStream(_BinaryReader.ReadBytes(_ID3v2Size))

    End Function


    ''' <summary>
    ''' Reads the value of the extended flags field in the ID3v2.4.0 tag.
    ''' </summary>
    <Extension()> Public Function ReadExtendedHeaderSize(ByVal _BinaryReader As BinaryReader) As Integer

        Dim sizeBytes(3) As Byte
        sizeBytes = _BinaryReader.ReadBytes(4)
        'Converting the byte array to true nonsynchsafe.
        ReadExtendedHeaderSize = ReadSynchsafeIntegers(sizeBytes)

    End Function

    ''' <summary>
    ''' Reads the value for the number of bytes of flags following.
    ''' Always 1 in ID3 v2.4.0 so it is obsolete.
    ''' </summary>
    <Extension()> Public Function ReadNumberOfFlagBytes(ByVal _BinaryReader As BinaryReader)

        ' No return type is declared, so the byte is returned boxed as Object.
        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Reads the extended flag field in the ID3v2.4.0 tag.
    ''' </summary>
    <Extension()> Public Function ReadExtendedFlags(ByVal _BinaryReader As BinaryReader)

        ' The byte is returned boxed as Object, as in ReadNumberOfFlagBytes.
        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Reads the Frame ID of the frame header in the ID3v2.4.0 tag.
    ''' </summary>
    <Extension()> Public Function ReadID3v2Identifier(ByVal _BinaryReader As BinaryReader) As String

        Dim bytes(2) As Byte
        bytes = _BinaryReader.ReadBytes(3)

        Return EncodingConvert(Encoding.ASCII, Encoding.Default, bytes)

    End Function

    ''' <summary>
    ''' Takes the rest of the frame header after the FrameID
    ''' and returns a stream containing it.
    ''' </summary>
    <Extension()> Public Function ReadFrameHeader(ByVal _BinaryReader As BinaryReader) As MemoryStream

        Dim headerBytes(9) As Byte
        headerBytes = _BinaryReader.ReadBytes(10)
        Return New MemoryStream(headerBytes)

    End Function

    ''' <summary>
    ''' Reads the next four bytes as a string using ASCII.
    ''' Throws ReadFrameIDException if reading or checking fails.
    ''' </summary>
    <Extension()> Public Function ReadFrameID(ByVal _BinaryReader As BinaryReader) As String

        Dim idBytes(3) As Byte
        idBytes = _BinaryReader.ReadBytes(4)
        Dim idString As String = EncodingConvert(Encoding.ASCII, Encoding.Default, idBytes)

        'Use assert to check read value.
        Dim regExpValidator As New System.Configuration.RegexStringValidator("[0-9A-Z]{4}")

        Try
            ' Validate throws ArgumentException when the pattern does not match. Four zero
            ' bytes as found in padding, lowercase letters, or fewer than four bytes left all
            ' fail. Each raises a ReadFrameIDException with the text read stored under
            ' "FrameID".
            regExpValidator.Validate(idString)
        Catch ex As ArgumentException
            Dim frameIDException As New ReadFrameIDException()
            frameIDException.Data.Add("FrameID", idString)
            Throw frameIDException
        End Try

        Return idString

    End Function

    ''' <summary>
    ''' Reads the size of the frame as given in the frame header.
    ''' Returns an integer value.
    ''' </summary>
    <Extension()> Public Function ReadSize(ByVal _BinaryReader As BinaryReader) As Integer

        Dim sizeBytes(3) As Byte
        sizeBytes = _BinaryReader.ReadBytes(4)

        'Converting the byte array to true nonsynchsafetext.
        ReadSize = ReadSynchsafeIntegers(sizeBytes)

    End Function

    ''' <summary>
    ''' Reads the two flag bytes of a tag frame: status and format flags.
    ''' Returns a BitArray combining the to bytes.
    ''' </summary>
    <Extension()> Public Function ReadFlags(ByVal _BinaryReader As BinaryReader) As BitArray

        'Format of status and format flags relies on the byte order being 
        'high first. Byte flag1 is the first byte in order. The MSB in flag1
        ' is bit number 7 not bit number 0. All instructions relies on this 
        'these instructions and can not be changed.

        'Creating an array for the flags.
        Dim flagBytes(1) As Byte
        'Assigning the array bytes from the parent array.
        flagBytes = _BinaryReader.ReadBytes(2)
        'Creating a new bit array od two bytes.
        ' Indices 0 to 7 hold the status byte and 8 to 15 the format byte, each starting from
        ' its least significant bit. Example: a status byte of 40 hex sets flags(6), and a
        ' format byte of 01 sets flags(8).
        Return New BitArray(flagBytes)

    End Function

    ''' <summary>
    ''' Reads the field data as a byte array of given size.
    ''' </summary>
    <Extension()> Public Function ReadField(ByVal _BinaryReader As BinaryReader, ByVal _Size As Integer) As MemoryStream

        ' As in ReadID3v2Body, the stream is shorter than _Size if the data ends early.
        Return New MemoryStream(_BinaryReader.ReadBytes(_Size))

    End Function

    ''' <summary>
    ''' Reads an Owner Identifier string, terminated with
    ''' a null character. a "(null)"-character.
    ''' </summary>
    <Extension()> Public Function ReadOwnerIdentifier(ByVal _BinaryReader As BinaryReader) As String

        Return ReadTextString(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads an Identifier byte array to the end of the stream.
    ''' Returns a byte array.
    ''' </summary>
    <Extension()> Public Function ReadIdentifier(ByVal _BinaryReader As BinaryReader) As Byte()

        ' The result holds all remaining bytes, however many there are.
        Return ReadToEnd(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads a text encoding descriptor byte and returns
    ''' the corresponding TextEncodingDescriptionByte class element.
    ''' </summary>
    <Extension()> Public Function ReadTextEncoding(ByVal _BinaryReader As BinaryReader) As TextEncodingDescriptionByte

        ' The cast does not check that the byte is a defined member, so any value from 0 to
        ' 255 is returned as it is. The same holds for the other enum reads below.
        Return CType(_BinaryReader.ReadByte(), TextEncodingDescriptionByte)

    End Function

    ''' <summary>
    ''' Reads an information string (text).
    ''' "Character string according to encoding, terminated
    ''' with $00 (00) or $00 00 (00 00)."
    ''' </summary>
    <Extension()> Public Function ReadInformation(ByVal _BinaryReader As BinaryReader, ByVal _TextEncoding As TextEncodingDescriptionByte) As String

        Return ReadTextStringAccordingToEncoding(_BinaryReader, _TextEncoding)

    End Function

    ''' <summary>
    ''' Reads a description string (text).
    ''' "Character string according to encoding, terminated
    ''' with $00 (00) or $00 00 (00 00)."
    ''' </summary>
    <Extension()> Public Function ReadDescription(ByVal _BinaryReader As BinaryReader, ByVal _TextEncoding As TextEncodingDescriptionByte) As String

        Return ReadTextStringAccordingToEncoding(_BinaryReader, _TextEncoding)

    End Function

    ''' <summary>
    ''' Reads a value string (text).
    ''' "Character string according to encoding, terminated
    ''' with $00 (00) or $00 00 (00 00)."
    ''' </summary>
    <Extension()> Public Function ReadValue(ByVal _BinaryReader As BinaryReader, ByVal _TextEncoding As TextEncodingDescriptionByte) As String

        Return ReadTextStringAccordingToEncoding(_BinaryReader, _TextEncoding)

    End Function

    ''' <summary>
    ''' Reads a URL text string terminated by the "(null)"-symbol.
    ''' (Of ISO-8859-1 characters.)
    ''' </summary>
    <Extension()> Public Function ReadURL(ByVal _BinaryReader As BinaryReader) As String

        Return ReadTextString(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the CD TOC binary data.
    ''' </summary>
    <Extension()> Public Function ReadCDTOC(ByVal _BinaryReader As BinaryReader) As Byte()

        Return ReadToEnd(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the time stamp format converting it to the corresponding TimeStampFormat.
    ''' </summary>
    <Extension()> Public Function ReadTimeStampFormat(ByVal _BinaryReader As BinaryReader) As TimeStampFormat

        Return CType(_BinaryReader.ReadByte(), TimeStampFormat)

    End Function

    ''' <summary>
    ''' Reads the type of event, converting it to TypeOfEvent.
    ''' </summary>
    <Extension()> Public Function ReadTypeOfEvent(ByVal _BinaryReader As BinaryReader) As TypeOfEvent

        Return CType(_BinaryReader.ReadByte(), TypeOfEvent)

    End Function

    ''' <summary>
    ''' Reads the number of MPEG frames between reference.
    ''' </summary>
    <Extension()> Public Function ReadMPEGFramesBetweenReference(ByVal _BinaryReader As BinaryReader) As Integer

        Return ReadInt16(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads number of bytes between reference.
    ''' </summary>
    <Extension()> Public Function ReadBytesBetweenReference(ByVal _BinaryReader As BinaryReader) As Integer

        Return ReadInt24(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the number of milliseconds between reference.
    ''' </summary>
    <Extension()> Public Function ReadMillisecondsBetweenReference(ByVal _BinaryReader As BinaryReader) As Integer

        Return ReadInt24(_BinaryReader)

    End Function

    ''' <summary>
    ''' Read the number of bits for the BytesBetweenReference field.
    ''' </summary>
    <Extension()> Public Function ReadBitsForBytesDeviation(ByVal _BinaryReader As BinaryReader) As Byte

        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Read the number of bits for the MillisecondsBetweenReference field.
    ''' </summary>
    <Extension()> Public Function ReadBitsForMillisecondsDeviation(ByVal _BinaryReader As BinaryReader) As Byte

        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Read unsynchronized bytes corresponding to one or two bytes each, with value 255 or above.
    ''' </summary>
    <Extension()> Public Function ReadTempoData(ByVal _BinaryReader As BinaryReader) As Byte()

        Return ReadToEnd(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads three bytes according to ISO-639-2.
    ''' </summary>
    <Extension()> Public Function ReadLanguage(ByVal _BinaryReader As BinaryReader) As String

        Dim bytes(2) As Byte
        bytes = _BinaryReader.ReadBytes(3)
        Return Encoding.Default.GetString(Encoding.Convert(Encoding.ASCII, Encoding.Default, bytes))

    End Function

    ''' <summary>
    ''' Reads the text content descriptor according to encoding, terminated with null character.
    ''' </summary>
    <Extension()> Public Function ReadContentDescriptor(ByVal _BinaryReader As BinaryReader, ByVal _TextEncoding As TextEncodingDescriptionByte) As String

        Return ReadTextStringAccordingToEncoding(_BinaryReader, _TextEncoding)

    End Function

    ''' <summary>
    ''' Reads the actual lyrics or text according to encoding, terminated with a null character.
    ''' </summary>
    <Extension()> Public Function ReadLyricsOrText(ByVal _BinaryReader As BinaryReader, ByVal _TextEncoding As TextEncodingDescriptionByte) As String

        Return ReadTextStringAccordingToEncoding(_BinaryReader, _TextEncoding)

    End Function

    ''' <summary>
    ''' Reads the content type.
    ''' </summary>
    <Extension()> Public Function ReadContentType(ByVal _BinaryReader As BinaryReader) As ContentTypeEnum

        Return CType(_BinaryReader.ReadByte(), ContentTypeEnum)

    End Function

    ''' <summary>
    ''' Reads a short content description ending with a zero in the accepted numbers of
    ''' zeros corresponding to the text byte and terminated with the
    ''' same number of "(null)"-symbols.
    ''' Used for a ShortContentDescrip and the LyreText or comment field.
    ''' </summary>
    <Extension()> Public Function ReadShortContentDescrip_(ByVal _BinaryReader As BinaryReader, ByVal _TextEncoding As TextEncodingDescriptionByte) As String

        Return ReadTextStringAccordingToEncoding(_BinaryReader, _TextEncoding)

    End Function

    ''' <summary>
    ''' Reads the actual text up to the end of the array.
    ''' </summary>
    <Extension()> Public Function ReadTheActualText(ByVal _BinaryReader As BinaryReader, ByVal _TextEncoding As TextEncodingDescriptionByte) As String

        Return ReadTextStringAccordingToEncoding(_BinaryReader, _TextEncoding)

    End Function

    ''' <summary>
    ''' Reads the identification text.
    ''' </summary>
    <Extension()> Public Function ReadIdentification(ByVal _BinaryReader As BinaryReader) As String

        Return ReadTextString(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the the type of channel converting it to TypeOfChannel.
    ''' </summary>
    <Extension()> Public Function ReadTypeOfChannel(ByVal _BinaryReader As BinaryReader) As TypeOfChannel

        Return CType(_BinaryReader.ReadByte(), TypeOfChannel)

    End Function

    ''' <summary>
    ''' Reads the volume adjustment.
    ''' </summary>
    <Extension()> Public Function ReadVolumeAdjustment(ByVal _BinaryReader As BinaryReader) As Integer

        Return ReadInt16(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the value of the field represzenting the bits in the peak volume byte.
    ''' </summary>
    <Extension()> Public Function ReadBitsRepresentingPeak(ByVal _BinaryReader As BinaryReader) As Byte

        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Reads the interpolation method.
    ''' </summary>
    <Extension()> Public Function ReadInterpolationMethod(ByVal _BinaryReader As BinaryReader) As Byte

        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Reads the frequency in this band.
    ''' </summary>
    <Extension()> Public Function ReadFrequency(ByVal _BinaryReader As BinaryReader) As Integer

        Return ReadInt16(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the reverb left value.
    ''' </summary>
    <Extension()> Public Function ReadReverbLeft(ByVal _BinaryReader As BinaryReader) As Integer

        Return ReadInt16(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the reverb right value.
    ''' </summary>
    <Extension()> Public Function ReadReverbRight(ByVal _BinaryReader As BinaryReader) As Integer

        Return ReadInt16(_BinaryReader)

    End Function

    ''' <summary>
    ''' Read the reverb bounces left value.
    ''' </summary>
    <Extension()> Public Function ReadReverbBouncesLeft(ByVal _BinaryReader As BinaryReader) As Byte

        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Reads the reverb bounces right value.
    ''' </summary>
    <Extension()> Public Function ReadReverbBouncesRight(ByVal _BinaryReader As BinaryReader) As Byte

        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Reads the reverb feedback left to left value.
    ''' </summary>
    <Extension()> Public Function ReadReverbFeedbackLeftToLeft(ByVal _BinaryReader As BinaryReader) As Byte

        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Reads the reverb feedback left to right value.
    ''' </summary>
    <Extension()> Public Function ReadReverbFeedbackLeftToRight(ByVal _BinaryReader As BinaryReader) As Byte

        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Reads the reverb feedback right to right value.
    ''' </summary>
    <Extension()> Public Function ReadReverbFeedbackRightToRight(ByVal _BinaryReader As BinaryReader) As Byte

        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Reads the reverb feedback right to left value.
    ''' </summary>
    <Extension()> Public Function ReadReverbFeedbackRightToLeft(ByVal _BinaryReader As BinaryReader) As Byte

        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Reads the premix left to right value.
    ''' </summary>
    <Extension()> Public Function ReadPremixLeftToRight(ByVal _BinaryReader As BinaryReader) As Byte

        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Reads the premix right to left value.
    ''' </summary>
    <Extension()> Public Function ReadPremixRightToLeft(ByVal _BinaryReader As BinaryReader) As Byte

        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Reads the mimetype used, termianted with a null character.
    ''' </summary>
    <Extension()> Public Function ReadMIMEType(ByVal _BinaryReader As BinaryReader) As String

        Return ReadTextString(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads one byte as a PictureType. Undefined values pass through unchecked.
    ''' </summary>
    <Extension()> Public Function ReadPictureType(ByVal _BinaryReader As BinaryReader) As PictureType

        Return CType(_BinaryReader.ReadByte(), PictureType)

    End Function

    ''' <summary>
    ''' Reads the actual image data.
    ''' </summary>
    ''' <param name="_BinaryReader">BinaryReader to use.</param>
    ''' <returns>The images as an Image-object.</returns>
    ''' <remarks></remarks>
    <Extension()> Public Function ReadPictureData(ByVal _BinaryReader As BinaryReader) As Image

        'Getting all the remaining bytes as the image data.
        Dim _BytesOfImage = ReadToEnd(_BinaryReader)
        'Converting the image as bytes to a MemoryStream.
        Dim _ImageStream As New MemoryStream(_BytesOfImage)
        'Getting the stream as and image and returning it.
        Return Image.FromStream(_ImageStream)

    End Function

    ''' <summary>
    ''' Reads the filename.
    ''' </summary>
    <Extension()> Public Function ReadFilename(ByVal _BinaryReader As BinaryReader, ByVal _TextEncoding As TextEncodingDescriptionByte) As String

        Return ReadTextStringAccordingToEncoding(_BinaryReader, _TextEncoding)

    End Function

    ''' <summary>
    ''' Reads the content description which is a byte array terminated
    ''' by a "(null)"-symbol.
    ''' </summary>
    <Extension()> Public Function ReadContentDescription(ByVal _BinaryReader As BinaryReader, ByVal _TextEncoding As TextEncodingDescriptionByte) As String

        Return ReadTextStringAccordingToEncoding(_BinaryReader, _TextEncoding)

    End Function

    ''' <summary>
    ''' Reads the encapsulated object.
    ''' </summary>
    <Extension()> Public Function ReadEncapsulatedObject(ByVal _BinaryReader As BinaryReader) As Byte()

        Return ReadToEnd(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the email to user.
    ''' </summary>
    <Extension()> Public Function ReadEmailToUser(ByVal _BinaryReader As BinaryReader) As String

        ' No encoding byte is taken. The text is always read as ISO-8859-1, up to a single
        ' zero byte.
        Return ReadTextStringAccordingToEncoding(_BinaryReader, TextEncodingDescriptionByte.ISO_8859_1)

    End Function

    ''' <summary>
    ''' Reads the counter: big-endian, to the end of the array, at least four bytes.
    ''' </summary>
    <Extension()> Public Function ReadCounter(ByVal _BinaryReader As BinaryReader) As Long

        Dim counter As Long = 0
        For Each counterByte In ReadToEnd(_BinaryReader)
            counter = counter * 256 + counterByte
        Next
        Return counter

    End Function

    ''' <summary>
    ''' Reads the rating.
    ''' </summary>
    <Extension()> Public Function ReadRating(ByVal _BinaryReader As BinaryReader) As Byte

        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Reads the buffer size.
    ''' </summary>
    ''' <param name="_BinaryReader">BinaryReader to use.</param>
    ''' <returns>The BufferSize converted from 24 bit to a 32 bit integer.</returns>
    ''' <remarks></remarks>
    <Extension()> Public Function ReadBufferSize(ByVal _BinaryReader As BinaryReader) As Integer

        Return ReadInt24(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the embedded info flag.
    ''' </summary>
    ''' <param name="_BinaryReader">BinaryReader to use.</param>
    ''' <returns>A Byte containig the value of the embedded info flag.</returns>
    ''' <remarks>Using a byte to be architecture independent.</remarks>
    <Extension()> Public Function ReadEmbeddedInfoFlag(ByVal _BinaryReader As BinaryReader) As Byte

        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Reads the offset to the next ID3 tag, given relative to
    ''' the end of the current ID3v2 tag.
    ''' </summary>
    ''' <param name="_BinaryReader">BinaryReader to use.</param>
    ''' <returns>The offset to the next ID3 tag.</returns>
    ''' <remarks></remarks>
    <Extension()> Public Function ReadOffsetToNextTag(ByVal _BinaryReader As BinaryReader) As Long

        ' This is an unsigned 32-bit value, so it is never negative.
        Return ReadInt32(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the preview start.
    ''' </summary>
    <Extension()> Public Function ReadPreviewStart(ByVal _BinaryReader As BinaryReader) As Integer

        Return ReadInt16(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the preview length.
    ''' </summary>
    <Extension()> Public Function ReadPreviewLength(ByVal _BinaryReader As BinaryReader) As Integer

        Return ReadInt16(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the Encryption Info byte array to end of stream.
    ''' </summary>
    <Extension()> Public Function ReadEncryptionInfo(ByVal _BinaryReader As BinaryReader) As Byte()

        Return ReadToEnd(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the four byte to be used as the Frame Identifier in the
    ''' Relative Volume Adjustment Frame.
    ''' Converts them using ASCII.
    ''' </summary>
    <Extension()> Public Function ReadFrameIdentifier(ByVal _BinaryReader As BinaryReader) As String

        Dim bytes(3) As Byte
        bytes = _BinaryReader.ReadBytes(4)
        Return EncodingConvert(Encoding.ASCII, Encoding.Default, bytes)

    End Function

    ''' <summary>
    ''' Reads the identifier and the additional data.
    ''' </summary>
    <Extension()> Public Function ReadIDAndAdditionalData(ByVal _BinaryReader As BinaryReader) As String

        Return ReadTextStringAccordingToEncoding(_BinaryReader, TextEncodingDescriptionByte.ISO_8859_1)

    End Function

    ''' <summary>
    ''' Reads the Price Paid string.
    ''' </summary>
    <Extension()> Public Function ReadPricePaid(ByVal _BinaryReader As BinaryReader) As String

        Return ReadTextStringAccordingToEncoding(_BinaryReader, TextEncodingDescriptionByte.ISO_8859_1)

    End Function

    ''' <summary>
    ''' Reads the date of purchase in the format YYYYMMDD.
    ''' </summary>
    <Extension()> Public Function ReadDateOfPurch_(ByVal _BinaryReader As BinaryReader) As String

        ' The date is eight ISO-8859-1 characters, YYYYMMDD, with no terminator.
        Return Encoding.GetEncoding("iso-8859-1").GetString(_BinaryReader.ReadBytes(8))

    End Function

    ''' <summary>
    ''' Reads the seller string according to encoding and terminating with a "(null)"-symbol.
    ''' </summary>
    <Extension()> Public Function ReadSeller(ByVal _BinaryReader As BinaryReader, ByVal _TextEncoding As TextEncodingDescriptionByte) As String

        Return ReadTextStringAccordingToEncoding(_BinaryReader, _TextEncoding)

    End Function

    ''' <summary>
    ''' Reads the price string as ISO-8859-1 characters and terminated with
    ''' the nullcharachter.
    ''' </summary>
    <Extension()> Public Function ReadPriceString(ByVal _BinaryReader As BinaryReader) As String

        Return ReadTextStringAccordingToEncoding(_BinaryReader, TextEncodingDescriptionByte.ISO_8859_1)

    End Function

    ''' <summary>
    ''' Reads the valid until string as ISO-8859-1 characters.
    ''' </summary>
    <Extension()> Public Function ReadValidUntil(ByVal _BinaryReader As BinaryReader) As String

        ' The date is eight ISO-8859-1 characters, YYYYMMDD, with no terminator.
        Return Encoding.GetEncoding("iso-8859-1").GetString(_BinaryReader.ReadBytes(8))

    End Function

    ''' <summary>
    ''' Reads the contact URL byte array.
    ''' </summary>
    <Extension()> Public Function ReadContactURL(ByVal _BinaryReader As BinaryReader) As String

        Return ReadTextStringAccordingToEncoding(_BinaryReader, TextEncodingDescriptionByte.ISO_8859_1)

    End Function

    ''' <summary>
    ''' Reads the received as and converts it to a ReceiveAs.
    ''' </summary>
    <Extension()> Public Function ReadReceivedAs(ByVal _BinaryReader As BinaryReader) As ReceivedAs

        Return CType(_BinaryReader.ReadByte(), ReceivedAs)

    End Function

    ''' <summary>
    ''' Reads the name of seller string.
    ''' </summary>
    <Extension()> Public Function ReadNameOfSeller(ByVal _BinaryReader As BinaryReader, ByVal _TextEncoding As TextEncodingDescriptionByte) As String

        Return ReadTextStringAccordingToEncoding(_BinaryReader, _TextEncoding)

    End Function

    ''' <summary>
    ''' Reads the picture MIME type terminated with "(null)"-character.
    ''' </summary>
    <Extension()> Public Function ReadPictureMIMEType(ByVal _BinaryReader As BinaryReader) As String

        Return ReadTextString(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the SellerLogo byte array of the ID3v2.4.0 tag.
    ''' </summary>
    <Extension()> Public Function ReadSellerLogo(ByVal _BinaryReader As BinaryReader) As Byte()

        Return ReadToEnd(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the Method symbol byte (one byte).
    ''' </summary>
    <Extension()> Public Function ReadMethodSymbol(ByVal _BinaryReader As BinaryReader) As Byte

        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Reads the Encryption data byte array.
    ''' </summary>
    <Extension()> Public Function ReadEncryptionData(ByVal _BinaryReader As BinaryReader) As Byte()

        Return ReadToEnd(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the Group Symbol byte of the ID3v2.4.0 tag Group symbol field.
    ''' </summary>
    <Extension()> Public Function ReadGroupSymbol(ByVal _BinaryReader As BinaryReader) As Byte

        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Reads the group-dependent byte array.
    ''' </summary>
    <Extension()> Public Function ReadGroupDependentData(ByVal _BinaryReader As BinaryReader) As Byte()

        Return ReadToEnd(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the Private Data array.
    ''' </summary>
    <Extension()> Public Function ReadThePrivateData(ByVal _BinaryReader As BinaryReader) As Byte()

        Return ReadToEnd(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the Signature byte array to end of stream.
    ''' </summary>
    <Extension()> Public Function ReadSignature(ByVal _BinaryReader As BinaryReader) As Byte()

        Return ReadToEnd(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the offset, in bytes, to next tag.
    ''' </summary>
    ''' <param name="_BinaryReader">BinaryReader to use.</param>
    ''' <returns>The offset to next ID3 tag in bytes.</returns>
    ''' <remarks></remarks>
    <Extension()> Public Function ReadMinimumOffsetToNextTag(ByVal _BinaryReader As BinaryReader) As Long

        Dim bytes(3) As Byte
        bytes = _BinaryReader.ReadBytes(4)

        ' The value is big-endian on disk and is reversed for BitConverter, as in ReadInt32.
        Array.Reverse(bytes)

        Return BitConverter.ToUInt32(bytes, 0)

    End Function

    ''' <summary>
    ''' Reads the indexed data start bytes.
    ''' </summary>
    ''' <param name="_BinaryReader">BinaryReader to use.</param>
    ''' <returns>The indexed start converted from 4 byts (32 bits) to a 64 bit integer.</returns>
    ''' <remarks></remarks>
    <Extension()> Public Function ReadIndexedDataStart(ByVal _BinaryReader As BinaryReader) As Long

        Return ReadInt32(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the indexed data length bytes converting them to a long (64 bit signed).
    ''' </summary>
    ''' <param name="_BinaryReader">BinaryReader to use.</param>
    ''' <returns>The indexed data length as Long.</returns>
    ''' <remarks></remarks>
    <Extension()> Public Function ReadIndexedDataLength(ByVal _BinaryReader As BinaryReader) As Long

        Return ReadInt32(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the two bytes representing the number of index points.
    ''' </summary>
    ''' <param name="_BinaryReader">BinaryReader to use.</param>
    ''' <returns>The number of index points represented by the two bytes.</returns>
    ''' <remarks></remarks>
    <Extension()> Public Function ReadNumberOfIndexPoints(ByVal _BinaryReader As BinaryReader) As Integer

        Return ReadInt16(_BinaryReader)

    End Function

    ''' <summary>
    ''' Reads the next byte, which represents the number of bytes of each index point 
    ''' in the Index point data field.
    ''' </summary>
    ''' <param name="_BinaryReader">BinaryReader to use.</param>
    ''' <returns>Byte containing the value of the bits per index point field.</returns>
    ''' <remarks></remarks>
    <Extension()> Public Function ReadBitsPerIndexPoint(ByVal _BinaryReader As BinaryReader) As Byte

        Return _BinaryReader.ReadByte()

    End Function

    ''' <summary>
    ''' Reads the next field of the ID3v2.4.0 tag, eaiser said, reads the rest of the array.
    ''' </summary>
    ''' <param name="_BinaryReader">BinaryReader() to use.</param>
    ''' <returns>The next tag field.</returns>
    ''' <remarks></remarks>
    <Extension()> Public Function ReadField(ByVal _BinaryReader As BinaryReader) As Byte()

        ' Unlike the overload that takes a size, this one reads everything left.
        Return ReadToEnd(_BinaryReader)

    End Function

    ''' <summary>
    ''' Returns the number of bytes from current position to the end of the base stream.
    ''' </summary>
    ''' <param name="_BinaryReader">BinaryReader() to use.</param>
    ''' <returns>The number of bytes to the end of the stream.</returns>
    ''' <remarks></remarks>
    <Extension()> Public Function ReadPadding(ByVal _BinaryReader As BinaryReader) As Integer

        Dim stream = _BinaryReader.BaseStream
        ' This only measures. The stream position does not move, so the padding bytes are
        ' still unread afterwards. The Long difference is narrowed to Integer on return.
        Return stream.Length - stream.Position

    End Function

    ''' <summary>
    ''' Reads the audio data to the end of the stream as a memory stream.
    ''' </summary>
    ''' <param name="_BinaryReader">BinaryRader to use.</param>
    ''' <returns>A MemoryStream containing the remaining bytes of the _BinaryReader.</returns>
    ''' <remarks></remarks>
    <Extension()> Public Function ReadAudioData(ByVal _BinaryReader As BinaryReader) As MemoryStream

        'Getting the data as a byte array.
        Dim bytes() As Byte
        ' Everything left is loaded into memory at once. As in ReadToEnd, CInt overflows past
        ' Integer.MaxValue bytes.
        bytes = _BinaryReader.ReadBytes(CInt(_BinaryReader.BaseStream.Length - _BinaryReader.BaseStream.Position))
        'Converting the byte array to a Stream and returning it.
        Return New MemoryStream(bytes)

    End Function

#End Region

#Region "General Purpose Code"

    ''' <summary>
    ''' Converts the passed bytes from one encoding to the other,
    ''' and returns them as a string.
    ''' </summary>
    Private Function EncodingConvert(ByVal _SourceEncoding As Encoding, ByVal _DestinationEncoding As Encoding, _
                           ByVal _Bytes As Byte()) As String

        'Encoding the byte array.
        Dim encodedIdentifier() As Byte = Encoding.Convert(_SourceEncoding, _DestinationEncoding, _Bytes)
        'Encoding converting the byte array to a string and returning it.
        Return _DestinationEncoding.GetString(encodedIdentifier)

    End Function

    ''' <summary>
    ''' Reads a string using ISO-8859-1 encoding terminated by a "(null)"-symbol.
    ''' </summary>
    ''' <param name="_BinaryReader">BinaryReader to use.</param>
    ''' <returns>A string containing the string.</returns>
    ''' <remarks></remarks>
    Private Function ReadTextString(ByVal _BinaryReader As BinaryReader) As String

        Return ReadTextStringAccordingToEncoding(_BinaryReader, TextEncodingDescriptionByte.ISO_8859_1)

    End Function

    ''' <summary>
    ''' Reads a string according to the given encoding.
    ''' </summary>
    ''' <param name="_BinaryReader">BinaryReader to use.</param>
    ''' <param name="_TextEncoding">Encoding to use for reading the string.</param>
    ''' <returns>A string according to the encoding.</returns>
    ''' <remarks>Returns Nothing for unknown encodings.</remarks>
    Private Function ReadTextStringAccordingToEncoding(ByVal _BinaryReader As BinaryReader, _
                                                            ByVal _TextEncoding As TextEncodingDescriptionByte) As String

        Dim bytes As New List(Of Byte)() 'New list to hold the bytes when reading.

        Select Case _TextEncoding
            Case TextEncodingDescriptionByte.ISO_8859_1
                Try
                    ' ReadByte throws EndOfStreamException at the end of the stream. The catch
                    ' turns a missing terminator into the text read so far, and a stream
                    ' already at its end into an empty string.
                    Dim tempByte As Byte = _BinaryReader.ReadByte() 'Temporary Byte().
                    While tempByte <> 0
                        bytes.Add(tempByte)
                        tempByte = _BinaryReader.ReadByte()
                    End While
                Catch ex As EndOfStreamException
                    'Catch if the array has been read and a terminating char is missing!
                End Try
                ' ISO-8859-1 maps each byte to the character with the same code, so no byte is
                ' lost or replaced. The zero terminator is consumed but is not part of the
                ' result.
                Return Encoding.GetEncoding("iso-8859-1").GetString(bytes.ToArray())
            Case TextEncodingDescriptionByte.UTF_16, TextEncodingDescriptionByte.UTF_16BE
                ' For UTF-16 these two bytes are the byte order mark: $FE FF gives big-endian text,
                ' anything else little-endian. UTF-16BE has no byte order mark and is decoded
                ' big-endian.
                Dim byteOrderMark As Byte() = {}
                If _TextEncoding = TextEncodingDescriptionByte.UTF_16 Then byteOrderMark = _BinaryReader.ReadBytes(2)
                ' The text is read two bytes, one code unit, at a time, and ends at the first
                ' code unit $00 00 or at the end of the stream. A zero byte inside a code unit,
                ' as in "A" = $41 00, is part of the text. The terminator is not kept.
                Dim codeUnit As Byte() = _BinaryReader.ReadBytes(2)
                While codeUnit.Length = 2 AndAlso Not (codeUnit(0) = 0 And codeUnit(1) = 0)
                    bytes.AddRange(codeUnit)
                    codeUnit = _BinaryReader.ReadBytes(2)
                End While

                If _TextEncoding = TextEncodingDescriptionByte.UTF_16BE OrElse byteOrderMark.SequenceEqual({&HFE, &HFF}) Then Return Encoding.BigEndianUnicode.GetString(bytes.ToArray())
                Return System.Text.Encoding.Unicode.GetString(bytes.ToArray())
            Case TextEncodingDescriptionByte.UTF_8
                Try
                    Dim tempByte As Byte = _BinaryReader.ReadByte() 'Temporary Byte().
                    While tempByte <> 0
                        bytes.Add(tempByte)
                        tempByte = _BinaryReader.ReadByte()
                    End While
                Catch ex As EndOfStreamException
                    'Catch if the array has been read and a terminating char is missing!
                End Try
                ' UTF-8 never uses a zero byte inside a multibyte sequence, so a single zero
                ' is enough as the terminator.
                Return Encoding.UTF8.GetString(bytes.ToArray())
            Case Else
                ' An encoding byte outside the known values reads nothing and gives Nothing. Such
                ' bytes can arrive here because ReadTextEncoding casts without checking.
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Takes the integer situated in the first 4 bytes in the array given as an argument.
    ''' The given array must therefore be 4 bytes long. The "Synchsafe Integer" is
    ''' nonsynchsafe or unsynchsafe when returned.
    ''' Synchsafe integers are integers that keep its most significant bit (MSB) zero (0), 
    ''' making seven bits out of eight available. Thus, a 32 bit
    ''' synchsafe integer can store 28 bits of information.
    ''' Read more on the section "Hidden Treasures: Working Efficiently with Bytes and Bits 
    ''' - An Introduction" on:
    ''' http://msdn.microsoft.com/en-us/library/ms971322.aspx
    ''' </summary>
    ''' <param name="_Data">Array to use to get the value for the create of the integer.</param>
    ''' <returns>A 32 bit unsigned integer.</returns>
    ''' <remarks>Leaves bit number 7 (the most significant bit) in all bytes left as zero (0), but in
    ''' the absolute most significant byte. That byte must contain bit 7 in the value zero (0).</remarks>
    Private Function ReadSynchsafeIntegers(ByVal _Data As Byte()) As UInteger
        ' The algorith this functions uses incooperates an extra byte in all calculations employed.
        ' That must keeps bit number 7 as zero (0), thus making a byte containing seven data bites.

        If _Data Is Nothing Then Throw New ArgumentNullException("data")

        'Assume the maximum of (3+1 = ) 4 bytes.
        Dim max As Integer
        ' More than four bytes are cut to the first four. With fewer, the shifts shrink so the
        ' last byte read is always the least significant one. Example: three bytes get shifts
        ' of 14, 7 and 0. An empty array makes max -1, so the loop does not run and 0 is
        ' returned.
        If _Data.Count() > 4 Then
            max = 3
        Else
            max = _Data.Count() - 1
        End If

        'Create new variable to hold the integer during conversion.
        Dim output As UInteger = 0
        For i = 0 To max
            ' Each byte adds only its low seven bits. The mask drops bit 7, and the shift puts
            ' byte i above the bytes after it. Example: 00 00 02 01 gives (2 << 7) Or 1 = 257.
            ' The largest input, 7F 7F 7F 7F, gives 268435455, which still fits in a signed
            ' Integer.
            output = output Or (CUInt(_Data(i)) And &H7F) << (max - i) * 7
        Next

        ' Callers turn this UInteger into an Integer. The 28-bit maximum keeps that conversion
        ' from overflowing.
        Return output

    End Function

    ''' <summary>
    ''' Reads 16 bits of an huge-endian array as a 16 bit little-endian unsigned integer.
    ''' </summary>
    ''' <param name="_BinaryReader">Ths BinaryReader to read with.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadInt16(ByVal _BinaryReader As BinaryReader) As Int32

        Dim sizeBytes(1) As Byte
        sizeBytes = _BinaryReader.ReadBytes(2)
        ' Tag numbers are big-endian, while BitConverter uses machine order, so the reverse
        ' assumes a little-endian machine. Example: 01 00 gives 256. The result is 0 to 65535
        ' and is never negative in the Int32.
        Array.Reverse(sizeBytes)
        Return BitConverter.ToUInt16(sizeBytes, 0)

    End Function

    ''' <summary>
    ''' Reads 24 bits of an huge-endian array as a 32 bit little-endian unsigned integer.
    ''' </summary>
    ''' <param name="_BinaryReader">Ths BinaryReader to read with.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadInt24(ByVal _BinaryReader As BinaryReader) As Int32

        Dim sizeBytes(2) As Byte
        sizeBytes = _BinaryReader.ReadBytes(3)

        'Getting an integer (32 bit) from a byte-array (24 bit (3 bytes)).
        'This should not pose a problems as the sizeBytes Is just to big, and array without
        'an explicit conversion can not be done!

        'Create a new list (array) to do a little magic on, filling it with the bytes only
        Dim bytesList As New List(Of Byte)
        bytesList.AddRange(sizeBytes)
        bytesList.Reverse()
        bytesList.Add(0)

        ' The three big-endian bytes are reversed and a zero high byte is added, giving four
        ' little-endian bytes for ToUInt32. Example: 01 02 03 becomes 03 02 01 00, which is
        ' 66051. The result lies between 0 and 16777215. With fewer than three bytes left in
        ' the stream the list is too short and ToUInt32 throws.
        Return BitConverter.ToUInt32(bytesList.ToArray(), 0)

    End Function

    ''' <summary>
    ''' Takes the next four bytes from a stream and converts them to an integer.
    ''' Useful when the 32 bit integers are unsignes and the padding used is huge-endian.
    ''' BitConverter is needed to get it to work.
    ''' </summary>
    ''' <param name="_BinaryReader">The BinaryReader() to use.</param>
    ''' <returns>The integer as read.</returns>
    ''' <remarks></remarks>
    Private Function ReadInt32(ByVal _BinaryReader As BinaryReader) As Int64

        Dim bytes(3) As Byte
        bytes = _BinaryReader.ReadBytes(4)

        Array.Reverse(bytes)

        ' This uses the same reversal as ReadInt16. The value is returned as Int64 so the full
        ' unsigned range, 0 to 4294967295, stays positive. Example: 00 00 01 00 gives 256.
        Return BitConverter.ToUInt32(bytes, 0)

    End Function

    ''' <summary>
    ''' Reads from current position to the end of the base stream of the BinaryReader
    ''' given as the argument.
    ''' </summary>
    ''' <param name="_BinaryReader">BinaryReader to use.</param>
    ''' <returns>A byte() conatainign the values.</returns>
    ''' <remarks></remarks>
    Private Function ReadToEnd(ByVal _BinaryReader As BinaryReader) As Byte()

        'Creating a new array and assigning it all bytes from current to end stream.
        Dim stream = _BinaryReader.BaseStream
        ' CInt throws OverflowException if more than Integer.MaxValue bytes remain. At the end
        ' of the stream this returns an empty array.
        Return _BinaryReader.ReadBytes(CInt(stream.Length - stream.Position))

    End Function


#End Region

End Module
