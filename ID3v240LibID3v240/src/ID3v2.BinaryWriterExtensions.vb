' Turns the values of an ID3v2 tag into file bytes, using extension methods on BinaryWriter that
' each write one field at the writer's current position. The order of the calls fixes the layout
' of the tag, so callers must make them in the order the fields appear. Nothing here checks that
' order, and the module keeps no state between calls. Most methods write a single byte, an enum
' cast to a byte, or a byte array as given. Text goes through WriteTextStringAccordingToEncoding,
' which adds a terminator, and numbers go through the private big-endian and synchsafe helpers at
' the end. Fixed-width identifiers get no terminator or padding, so their length must already be
' right.
Option Strict On

Imports System.Runtime.CompilerServices
Imports System.IO
Imports System.Text
Imports System.Drawing.Imaging

''' <summary>Shared methods for writing components and element of the ID3v2 tag.</summary>
Friend Module BinaryWriterExtensions
	''' <summary>Writes the ID3v2 or file identifier of the ID3v2 tag.</summary>
	<Extension()> Public Sub WriteID3v2OrFileIdentifier(ByVal _BinaryWriter As BinaryWriter, ByVal _ID3v2OrFileIdentifier As String)
		' The identifier is written as plain ASCII with no length prefix and no terminator, so a
		' reader can only find it by its position. For example, "ID3" becomes the three bytes 49
		' 44 33. Characters that have no ASCII form are replaced during the conversion rather than
		' written as they are.
		Dim _ID3v2OrFileIdentifierNoEncodingBytes As Byte() = System.Text.Encoding.Default.GetBytes(_ID3v2OrFileIdentifier)
		Dim _ID3v2OrFileIdentifierBytes() As Byte = System.Text.Encoding.Convert(Encoding.Default, Encoding.ASCII, _ID3v2OrFileIdentifierNoEncodingBytes)
		_BinaryWriter.Write(_ID3v2OrFileIdentifierBytes)
	End Sub
	''' <summary>
	''' Writes the major version of the ID3v2 tag.
	''' </summary>
	<Extension()> Public Sub WriteMajorVersion(ByVal _BinaryWriter As BinaryWriter, ByVal _MajorVersion As Byte)
		' This is one raw byte that directly follows the identifier. The public ID3v2 constructor
		' sets it to 4.
		_BinaryWriter.Write(_MajorVersion)
	End Sub
	''' <summary>Writes the revision number of the ID3v2 tag.</summary>
	<Extension()> Public Sub WriteRevisionNumber(ByVal _BinaryWriter As BinaryWriter, ByVal _RevisionNumber As Byte)
		_BinaryWriter.Write(_RevisionNumber)
	End Sub
	''' <summary>Writes the header flags of the ID3v2 tag.</summary>
	<Extension()> Public Sub WriteID3v2Flags(ByVal _BinaryWriter As BinaryWriter, ByVal _ID3v2Flags As BitArray)
		' The flags take exactly one byte. BitArray.CopyTo packs bit i into bit position i of that
		' byte, counting from the lowest bit. So index 7 (IsUnsynchronisation) becomes 0x80, index
		' 6 (IsExtendedHeader) becomes 0x40 and index 4 (IsFooterPresent) becomes 0x10. A BitArray
		' longer than 8 bits does not fit the one-byte array.
		Dim _ID3v2FlagsBytes(0) As Byte
		_ID3v2Flags.CopyTo(_ID3v2FlagsBytes, 0)
		_BinaryWriter.Write(_ID3v2FlagsBytes)
	End Sub
	''' <summary>Writes the ID3v2 size of the ID3v2 tag.</summary>
	<Extension()> Public Sub WriteID3v2Size(ByVal _BinaryWriter As BinaryWriter, ByVal _ID3v2Size As Integer)
		' The size goes through the synchsafe encoder, so it must be below 268435456, or the
		' exception is thrown before any byte is written. For example, a size of 300 is written as
		' 00 00 02 2C.
		Dim _ID3v2SizeBytes() As Byte = WriteSynchsafeIntegers(CUInt(_ID3v2Size))
		_BinaryWriter.Write(_ID3v2SizeBytes)
	End Sub
	''' <summary>Writes the ID3v2 body of the ID3v2 tag.</summary>
	<Extension()> Public Sub WriteID3v2Body(ByVal _BinaryWriter As BinaryWriter, ByVal _ID3v2Body As MemoryStream)
		' MemoryStream.ToArray returns the whole content of the stream whatever its Position is. A
		' body that was just written can therefore be passed in without rewinding it first.
		_BinaryWriter.Write(_ID3v2Body.ToArray)
	End Sub
	''' <summary>Writes the complete ID3v2 frame of the ID3v2 tag.</summary>
	<Extension()> Public Sub WriteID3v2Frame(ByVal _BinaryWriter As BinaryWriter, ByVal _ID3v2Frame As MemoryStream)
		' As with the body, the entire frame stream is copied out, so the frame's header and
		' content must already be assembled in it.
		_BinaryWriter.Write(_ID3v2Frame.ToArray)
	End Sub

	''' <summary>Writes the frame ID of a frame.</summary>
	<Extension()> Public Sub WriteFrameID(ByVal _BinaryWriter As BinaryWriter, ByVal _FrameID As String)
		' The frame ID is written in ASCII with no terminator. Nothing pads or cuts the string, so
		' the caller must pass exactly four characters to keep the frame header at its fixed
		' width.
		Dim _FrameIDNoEncodingBytes As Byte() = System.Text.Encoding.Default.GetBytes(_FrameID)
		Dim _FrameIDBytes() As Byte = System.Text.Encoding.Convert(Encoding.Default, Encoding.ASCII, _FrameIDNoEncodingBytes)
		_BinaryWriter.Write(_FrameIDBytes)
	End Sub
	''' <summary>Writes the size of a frame.</summary>
	<Extension()> Public Sub WriteSize(ByVal _BinaryWriter As BinaryWriter, ByVal _Size As Integer)
		' The frame size uses the same four-byte synchsafe form as the tag size, with seven bits
		' per byte and the same upper limit.
		Dim _SizeBytes() As Byte = WriteSynchsafeIntegers(CUInt(_Size))
		_BinaryWriter.Write(_SizeBytes)
	End Sub
	''' <summary>Writes the flags of a frame.</summary>
	<Extension()> Public Sub WriteFlags(ByVal _BinaryWriter As BinaryWriter, ByVal _Flags As BitArray)
		' Frame flags take two bytes. Bit i of the BitArray lands in byte i \ 8 at bit position i
		' Mod 8. So indices 0 to 7 fill the first byte written and indices 8 to 15 fill the
		' second. A BitArray longer than 16 bits does not fit the array.
		Dim _FlagsBytes(1) As Byte
		_Flags.CopyTo(_FlagsBytes, 0)
		_BinaryWriter.Write(_FlagsBytes)
	End Sub

	''' <summary>
	''' The owner identifier is always ISO-8859-1 followed by one zero byte, whatever encoding byte
	''' the frame carries.
	''' </summary>
	<Extension()> Public Sub WriteOwnerIdentifier(ByVal _BinaryWriter As BinaryWriter, ByVal _TextString As String)
		WriteTextString(_BinaryWriter, _TextString)
	End Sub
	''' <summary>
	''' The bytes go out as given, with no length and no terminator, so only the surrounding frame
	''' size marks where they end.
	''' </summary>
	<Extension()> Public Sub WriteIdentifier(ByVal _BinaryWriter As BinaryWriter, ByVal _Identifier() As Byte)
		_BinaryWriter.Write(_Identifier)
	End Sub
	''' <summary>
	''' The numeric value of the enum is the byte that appears in the file. It must match the
	''' encoding passed to the text writers that follow it in the same frame, so that their bytes
	''' and this marker agree.
	''' </summary>
	<Extension()> Public Sub WriteTextEncoding(ByVal _BinaryWriter As BinaryWriter, ByVal _TextEncoding As TextEncodingDescriptionByte)
		_BinaryWriter.Write(CType(_TextEncoding, Byte))
	End Sub
	''' <summary>
	''' The text is encoded according to _TextEncoding and then terminated. The terminator is one
	''' zero byte for ISO-8859-1 and UTF-8, and two zero bytes for UTF-16.
	''' </summary>
	<Extension()> Public Sub WriteInformation(ByVal _BinaryWriter As BinaryWriter, ByVal _TextEncoding As TextEncodingDescriptionByte, ByVal _Information As String)
		WriteTextStringAccordingToEncoding(_BinaryWriter, _Information, _TextEncoding)
	End Sub
	<Extension()> Public Sub WriteDescription(ByVal _BinaryWriter As BinaryWriter, ByVal _TextEncoding As TextEncodingDescriptionByte, ByVal _Description As String)
		WriteTextStringAccordingToEncoding(_BinaryWriter, _Description, _TextEncoding)
	End Sub
	<Extension()> Public Sub WriteValue(ByVal _BinaryWriter As BinaryWriter, ByVal _TextEncoding As TextEncodingDescriptionByte, ByVal _Value As String)
		WriteTextStringAccordingToEncoding(_BinaryWriter, _Value, _TextEncoding)
	End Sub
	''' <summary>
	''' A URL ignores any encoding byte of its frame and is always written as ISO-8859-1 with a
	''' single zero terminator.
	''' </summary>
	<Extension()> Public Sub WriteURL(ByVal _BinaryWriter As BinaryWriter, ByVal _URL As String)
		WriteTextString(_BinaryWriter, _URL)
	End Sub

	''' <summary>
	''' The table of contents is passed through unchanged.
	''' </summary>
	<Extension()> Public Sub WriteCDTOC(ByVal _BinaryWriter As BinaryWriter, ByVal _CDTOC As Byte())
		_BinaryWriter.Write(_CDTOC)
	End Sub

	''' <summary>
	''' The enum's numeric value is written as a single byte.
	''' </summary>
	<Extension()> Public Sub WriteTimeStampFormat(ByVal _BinaryWriter As BinaryWriter, ByVal _TimeStampFormat As TimeStampFormat)
		_BinaryWriter.Write(CType(_TimeStampFormat, Byte))
	End Sub
	<Extension()> Public Sub WriteTypeOfEvent(ByVal _BinaryWriter As BinaryWriter, ByVal _TypeOfEvent As TypeOfEvent)
		_BinaryWriter.Write(CType(_TypeOfEvent, Byte))
	End Sub
	<Extension()> Public Sub WriteTimeStamp(ByVal _BinaryWriter As BinaryWriter)

	End Sub
	''' <summary>
	''' BitConverter returns bytes in machine order, which is little-endian on common platforms, and
	''' the reversal makes them big-endian. For example, 1000 (0x03E8) comes out as E8 03 and is
	''' written as 03 E8. The value must fit an unsigned 16-bit number for the conversion.
	''' </summary>
	<Extension()> Public Sub WriteMPEGFramesBetweenReference(ByVal _BinaryWriter As BinaryWriter, ByVal _MPEGFramesBetweenReference As Integer)
		Dim _MPEGFramesBetweenReferenceUInt16 As UInt16 = CType(_MPEGFramesBetweenReference, UInt16)
		Dim _MPEGFramesBetweenReferenceBytes(1) As Byte : _MPEGFramesBetweenReferenceBytes = BitConverter.GetBytes(_MPEGFramesBetweenReferenceUInt16)
		Array.Reverse(_MPEGFramesBetweenReferenceBytes)
		_BinaryWriter.Write(_MPEGFramesBetweenReferenceBytes)
	End Sub
	''' <summary>
	''' This produces three bytes, big-endian. On a little-endian machine the four bytes of 70000
	''' (0x011170) are 70 11 01 00. RemoveAt(3) drops the top byte, and the reversal writes 01 11
	''' 70. Only the low 24 bits survive, so values of 16777216 and above lose their top byte.
	''' </summary>
	<Extension()> Public Sub WriteBytesBetweenReference(ByVal _BinaryWriter As BinaryWriter, ByVal _BytesBetweenReference As Integer)
		Dim _BytesBetweenReferenceUInt32 As UInt32 = CType(_BytesBetweenReference, UInt32)
		Dim _BytesBetweenReferenceBytes(3) As Byte : _BytesBetweenReferenceBytes = BitConverter.GetBytes(_BytesBetweenReferenceUInt32)
		Dim _BytesBetweenReferenceBytes24bit As New List(Of Byte)
		_BytesBetweenReferenceBytes24bit.AddRange(_BytesBetweenReferenceBytes)
		_BytesBetweenReferenceBytes24bit.RemoveAt(3)
		_BytesBetweenReferenceBytes24bit.Reverse()
		_BinaryWriter.Write(_BytesBetweenReferenceBytes24bit.ToArray)
	End Sub
	''' <summary>
	''' This uses the same three-byte big-endian layout as WriteBytesBetweenReference, with the same
	''' 24-bit limit.
	''' </summary>
	<Extension()> Public Sub WriteMillisecondsBetweenReference(ByVal _BinaryWriter As BinaryWriter, ByVal _MillisecondsBetweenReference As Integer)
		Dim _MillisecondsBetweenReferenceUInt32 As UInt32 = CType(_MillisecondsBetweenReference, UInt32)
		Dim _MillisecondsBetweenReferenceBytes(3) As Byte : _MillisecondsBetweenReferenceBytes = BitConverter.GetBytes(_MillisecondsBetweenReferenceUInt32)
		Dim _MillisecondsBetweenReferenceBytes24bit As New List(Of Byte)
		_MillisecondsBetweenReferenceBytes24bit.AddRange(_MillisecondsBetweenReferenceBytes)
		_MillisecondsBetweenReferenceBytes24bit.RemoveAt(3)
		_MillisecondsBetweenReferenceBytes24bit.Reverse()
		_BinaryWriter.Write(_MillisecondsBetweenReferenceBytes24bit.ToArray)

	End Sub
	<Extension()> Public Sub WriteBitsForBytesDeviation(ByVal _BinaryWriter As BinaryWriter, ByVal _BitsForBytesDeviation As Byte)
		_BinaryWriter.Write(_BitsForBytesDeviation)
	End Sub
	<Extension()> Public Sub WriteBitsForMillisecondsDeviation(ByVal _BinaryWriter As BinaryWriter, ByVal _BitsForMillisecondsDeviation As Byte)
		_BinaryWriter.Write(_BitsForMillisecondsDeviation)
	End Sub

	<Extension()> Public Sub WriteDeviationInBytes(ByVal _BinaryWriter As BinaryWriter)

	End Sub
	<Extension()> Public Sub WriteDeviationInMilliseconds(ByVal _BinaryWriter As BinaryWriter)

	End Sub
	<Extension()> Public Sub WriteTempoData(ByVal _BinaryWriter As BinaryWriter, _TempoData As Byte())
		_BinaryWriter.Write(_TempoData)
	End Sub
	''' <summary>
	''' The language code is written as ASCII with no terminator and no padding. The caller must
	''' pass exactly three characters for the field to keep its fixed width.
	''' </summary>
	<Extension()> Public Sub WriteLanguage(ByVal _BinaryWriter As BinaryWriter, ByVal _Language As String)
		Dim _LanguageWithoutEncoding As Byte() = System.Text.Encoding.Default.GetBytes(_Language)
		Dim _Language8859_1 As Byte() = System.Text.Encoding.Convert(Encoding.Default, Encoding.ASCII, _LanguageWithoutEncoding)
		_BinaryWriter.Write(_Language8859_1)
	End Sub
	<Extension()> Public Sub WriteContentDescriptor(ByVal _BinaryWriter As BinaryWriter, ByVal _TextEncoding As TextEncodingDescriptionByte, ByVal _ContentDescriptor As String)
		WriteTextStringAccordingToEncoding(_BinaryWriter, _ContentDescriptor, _TextEncoding)
	End Sub
	<Extension()> Public Sub WriteLyricsOrText(ByVal _BinaryWriter As BinaryWriter, ByVal _TextEncoding As TextEncodingDescriptionByte, ByVal _LyricsOrText As String)
		WriteTextStringAccordingToEncoding(_BinaryWriter, _LyricsOrText, _TextEncoding)
	End Sub
	''' <summary>
	''' The enum is cast to its numeric byte value.
	''' </summary>
	<Extension()> Public Sub WriteContentType(ByVal _BinaryWriter As BinaryWriter, ByVal _ContentType As ContentTypeEnum)
		_BinaryWriter.Write(CType(_ContentType, Byte))
	End Sub
	<Extension()> Public Sub WriteShortContentDescrip_(ByVal _BinaryWriter As BinaryWriter, ByVal _TextEncoding As TextEncodingDescriptionByte, ByVal _ShortContentDescrip_ As String)
		WriteTextStringAccordingToEncoding(_BinaryWriter, _ShortContentDescrip_, _TextEncoding)
	End Sub
	<Extension()> Public Sub WriteTheActualText(ByVal _BinaryWriter As BinaryWriter, ByVal _TextEncoding As TextEncodingDescriptionByte, ByVal _TheActualText As String)
		WriteTextStringAccordingToEncoding(_BinaryWriter, _TheActualText, _TextEncoding)
	End Sub
	<Extension()> Public Sub WriteIdentification(ByVal _BinaryWriter As BinaryWriter, ByVal _TextString As String)
		WriteTextString(_BinaryWriter, _TextString)
	End Sub
	<Extension()> Public Sub WriteTypeOfChannel(ByVal _BinaryWriter As BinaryWriter, ByVal _TypeOfChannel As TypeOfChannel)
		_BinaryWriter.Write(CType(_TypeOfChannel, Byte))
	End Sub
	<Extension()> Public Sub WriteVolumeAdjustment(ByVal _BinaryWriter As BinaryWriter)

	End Sub
	<Extension()> Public Sub WriteBitsRepresentingPeak(ByVal _BinaryWriter As BinaryWriter, ByVal _BitsRepresentingPeak As Byte)
		_BinaryWriter.Write(_BitsRepresentingPeak)
	End Sub
	<Extension()> Public Sub WritePeakVolume(ByVal _BinaryWriter As BinaryWriter)

	End Sub
	<Extension()> Public Sub WriteInterpolationMethod(ByVal _BinaryWriter As BinaryWriter, ByVal _InterpolationMethod As Byte)
		_BinaryWriter.Write(_InterpolationMethod)
	End Sub

	''' <summary>
	''' This writes two bytes, big-endian, by the same reversal as WriteMPEGFramesBetweenReference.
	''' For example, 440 (0x01B8) is written as 01 B8.
	''' </summary>
	<Extension()> Public Sub WriteFrequency(ByVal _BinaryWriter As BinaryWriter, ByVal _Frequency As Integer)
		Dim _FrequencyUInt16 As UInt16 = CType(_Frequency, UInt16)
		Dim _FrequencyBytes(1) As Byte : _FrequencyBytes = BitConverter.GetBytes(_FrequencyUInt16)
		Array.Reverse(_FrequencyBytes)
		_BinaryWriter.Write(_FrequencyBytes)
	End Sub
	''' <summary>
	''' Each reverb time is an unsigned 16-bit big-endian value. WriteReverbRight follows the same
	''' steps.
	''' </summary>
	<Extension()> Public Sub WriteReverbLeft(ByVal _BinaryWriter As BinaryWriter, ByVal _ReverbLeft As Integer)
		Dim _ReverbLeftUInt16 As UInt16 = CType(_ReverbLeft, UInt16)
		Dim _ReverbLeftBytes(1) As Byte : _ReverbLeftBytes = BitConverter.GetBytes(_ReverbLeftUInt16)
		Array.Reverse(_ReverbLeftBytes)
		_BinaryWriter.Write(_ReverbLeftBytes)
	End Sub
	<Extension()> Public Sub WriteReverbRight(ByVal _BinaryWriter As BinaryWriter, ByVal _ReverbRight As Integer)
		Dim _ReverbRightUInt16 As UInt16 = CType(_ReverbRight, UInt16)
		Dim _ReverbRightBytes(1) As Byte : _ReverbRightBytes = BitConverter.GetBytes(_ReverbRightUInt16)
		Array.Reverse(_ReverbRightBytes)
		_BinaryWriter.Write(_ReverbRightBytes)
	End Sub
	<Extension()> Public Sub WriteReverbBouncesLeft(ByVal _BinaryWriter As BinaryWriter, ByVal _ReverbBouncesLeft As Byte)
		_BinaryWriter.Write(_ReverbBouncesLeft)
	End Sub
	<Extension()> Public Sub WriteReverbBouncesRight(ByVal _BinaryWriter As BinaryWriter, ByVal _ReverbBouncesRight As Byte)
		_BinaryWriter.Write(_ReverbBouncesRight)
	End Sub
	<Extension()> Public Sub WriteReverbFeedbackLeftToLeft(ByVal _BinaryWriter As BinaryWriter, ByVal _ReverbFeedbackLeftToLeft As Byte)
		_BinaryWriter.Write(_ReverbFeedbackLeftToLeft)
	End Sub
	<Extension()> Public Sub WriteReverbFeedbackLeftToRight(ByVal _BinaryWriter As BinaryWriter, ByVal _ReverbFeedbackLeftToRight As Byte)
		_BinaryWriter.Write(_ReverbFeedbackLeftToRight)
	End Sub
	<Extension()> Public Sub WriteReverbFeedbackRightToRight(ByVal _BinaryWriter As BinaryWriter, ByVal _ReverbFeedbackRightToRight As Byte)
		_BinaryWriter.Write(_ReverbFeedbackRightToRight)
	End Sub
	<Extension()> Public Sub WriteReverbFeedbackRightToLeft(ByVal _BinaryWriter As BinaryWriter, ByVal _ReverbFeedbackRightToLeft As Byte)
		_BinaryWriter.Write(_ReverbFeedbackRightToLeft)
	End Sub
	<Extension()> Public Sub WritePremixLeftToRight(ByVal _BinaryWriter As BinaryWriter, ByVal _PremixLeftToRight As Byte)
		_BinaryWriter.Write(_PremixLeftToRight)
	End Sub
	<Extension()> Public Sub WritePremixRightToLeft(ByVal _BinaryWriter As BinaryWriter, ByVal _PremixRightToLeft As Byte)
		_BinaryWriter.Write(_PremixRightToLeft)
	End Sub

	''' <summary>
	''' The MIME type is written as ISO-8859-1 with a zero terminator. It has to name the format
	''' that WritePictureData actually saves, which is the image's RawFormat, or PNG for an
	''' in-memory bitmap.
	''' </summary>
	<Extension()> Public Sub WriteMIMEType(ByVal _BinaryWriter As BinaryWriter, ByVal _MIMEType As String)
		WriteTextString(_BinaryWriter, _MIMEType)
	End Sub

	''' <summary>
	''' The picture type is a single byte taken from the enum's numeric value.
	''' </summary>
	<Extension()> Public Sub WritePictureType(ByVal _BinaryWriter As BinaryWriter, ByVal _PictureType As PictureType)
		_BinaryWriter.Write(CType(_PictureType, Byte))
	End Sub

	<Extension()> Public Sub WritePictureData(ByVal _BinaryWriter As BinaryWriter, ByVal _PictureData As Image)
		Dim _PictureDataStream As New MemoryStream
		' The image is saved in its own RawFormat, so the MIME type written before it must
		' name that same format. A bitmap made in memory has no encoder for its RawFormat and
		' is saved as PNG.
		Dim _ImageFormat As ImageFormat = _PictureData.RawFormat
		If _ImageFormat.Guid = ImageFormat.MemoryBmp.Guid Then _ImageFormat = ImageFormat.Png
		_PictureData.Save(_PictureDataStream, _ImageFormat)
		' No length and no terminator follow the image bytes.
		_BinaryWriter.Write(_PictureDataStream.ToArray)
	End Sub

	<Extension()> Public Sub WriteFilename(ByVal _BinaryWriter As BinaryWriter, ByVal _TextEncoding As TextEncodingDescriptionByte, ByVal _Filename As String)
		WriteTextStringAccordingToEncoding(_BinaryWriter, _Filename, _TextEncoding)
	End Sub

	<Extension()> Public Sub WriteContentDescription(ByVal _BinaryWriter As BinaryWriter, ByVal _TextEncoding As TextEncodingDescriptionByte, ByVal _ContentDescription As String)
		WriteTextStringAccordingToEncoding(_BinaryWriter, _ContentDescription, _TextEncoding)
	End Sub

	<Extension()> Public Sub WriteEncapsulatedObject(ByVal _BinaryWriter As BinaryWriter, ByVal _EncapsulatedObject As Byte())
		_BinaryWriter.Write(_EncapsulatedObject)
	End Sub

	<Extension()> Public Sub WriteCounter(ByVal _BinaryWriter As BinaryWriter, ByVal _Counter As Long)
		' Big-endian, without leading zero bytes but at least four bytes long.
		Dim _CounterBytes As New List(Of Byte)(BitConverter.GetBytes(_Counter))
		_CounterBytes.Reverse()
		' The bytes are already big-endian here. Leading zero bytes are dropped, but never below
		' four bytes. So 5 is written as 00 00 00 05. 2^32 starts as 00 00 00 01 00 00 00 00 and
		' loses three zero bytes, becoming the five bytes 01 00 00 00 00.
		While _CounterBytes.Count > 4 AndAlso _CounterBytes(0) = 0
			_CounterBytes.RemoveAt(0)
		End While
		_BinaryWriter.Write(_CounterBytes.ToArray)
	End Sub

	<Extension()> Public Sub WriteEmailToUser(ByVal _BinaryWriter As BinaryWriter, ByVal _EmailToUser As String)
		WriteTextString(_BinaryWriter, _EmailToUser)
	End Sub
	<Extension()> Public Sub WriteRating(ByVal _BinaryWriter As BinaryWriter, ByVal _Rating As Byte)
		_BinaryWriter.Write(_Rating)
	End Sub
	''' <summary>
	''' The buffer size is written as three bytes, big-endian, through WriteInteger24, so only its
	''' low 24 bits are kept.
	''' </summary>
	<Extension()> Public Sub WriteBufferSize(ByVal _BinaryWriter As BinaryWriter, ByVal _BufferSize As Integer)
		WriteInteger24(_BinaryWriter, _BufferSize)
	End Sub
	<Extension()> Public Sub WriteEmbeddedInfoFlag(ByVal _BinaryWriter As BinaryWriter, ByVal _EmbeddedInfoFlag As Byte)
		_BinaryWriter.Write(_EmbeddedInfoFlag)
	End Sub
	''' <summary>
	''' The offset is written as four bytes, big-endian, through WriteLong, so it must fit an
	''' unsigned 32-bit value even though the parameter is a Long.
	''' </summary>
	<Extension()> Public Sub WriteOffsetToNextTag(ByVal _BinaryWriter As BinaryWriter, ByVal _OffsetToNextTag As Long)
		WriteLong(_BinaryWriter, _OffsetToNextTag)
	End Sub
	''' <summary>
	''' The preview start and length are each written as two bytes, big-endian, through
	''' WriteInteger, which limits them to 0 through 65535.
	''' </summary>
	<Extension()> Public Sub WritePreviewStart(ByVal _BinaryWriter As BinaryWriter, ByVal _PreviewStart As Integer)
		WriteInteger(_BinaryWriter, _PreviewStart)
	End Sub
	<Extension()> Public Sub WritePreviewLength(ByVal _BinaryWriter As BinaryWriter, ByVal _PreviewLength As Integer)
		WriteInteger(_BinaryWriter, _PreviewLength)
	End Sub

	<Extension()> Public Sub WriteEncryptionInfo(ByVal _BinaryWriter As BinaryWriter, ByVal _EncryptionInfo As Byte())
		_BinaryWriter.Write(_EncryptionInfo)
	End Sub

	<Extension()> Public Sub WriteFrameIdentifier(ByVal _BinaryWriter As BinaryWriter, ByVal _FrameIdentifier As String)
		' Four ASCII characters, as a frame ID.
		WriteFrameID(_BinaryWriter, _FrameIdentifier)
	End Sub
	<Extension()> Public Sub WriteIDAndAdditionalData(ByVal _BinaryWriter As BinaryWriter, ByVal _IDAndAdditionalData As String)
		WriteTextString(_BinaryWriter, _IDAndAdditionalData)
	End Sub

	''' <summary>
	''' Any object other than a Byte array makes this CType cast throw InvalidCastException.
	''' </summary>
	<Extension()> Public Sub WritePosition(ByVal _BinaryWriter As BinaryWriter, ByVal _Position As Object)
		' The position is written as the bytes it holds, big-endian.
		_BinaryWriter.Write(CType(_Position, Byte()))
	End Sub


	''' <summary>
	''' The price is written as ISO-8859-1 with a zero terminator. WritePriceString and
	''' WriteContactURL do the same.
	''' </summary>
	<Extension()> Public Sub WritePricePaid(ByVal _BinaryWriter As BinaryWriter, ByVal _PricePaid As String)
		WriteTextString(_BinaryWriter, _PricePaid)
	End Sub

	<Extension()> Public Sub WriteDateOfPurch_(ByVal _BinaryWriter As BinaryWriter, ByVal _DateOfPurch_ As String)
		' The date is eight ISO-8859-1 characters, YYYYMMDD, with no terminator.
		_BinaryWriter.Write(Encoding.GetEncoding("iso-8859-1").GetBytes(If(_DateOfPurch_, String.Empty)))
	End Sub
	<Extension()> Public Sub WriteSeller(ByVal _BinaryWriter As BinaryWriter, ByVal _TextEncoding As TextEncodingDescriptionByte, ByVal _Seller As String)
		WriteTextStringAccordingToEncoding(_BinaryWriter, _Seller, _TextEncoding)
	End Sub
	<Extension()> Public Sub WritePriceString(ByVal _BinaryWriter As BinaryWriter, ByVal _PriceString As String)
		WriteTextString(_BinaryWriter, _PriceString)
	End Sub

	<Extension()> Public Sub WriteValidUntil(ByVal _BinaryWriter As BinaryWriter, ByVal _ValidUntil As String)
		' The date is eight ISO-8859-1 characters, YYYYMMDD, with no terminator.
		_BinaryWriter.Write(Encoding.GetEncoding("iso-8859-1").GetBytes(If(_ValidUntil, String.Empty)))
	End Sub

	<Extension()> Public Sub WriteContactURL(ByVal _BinaryWriter As BinaryWriter, ByVal _ContactURL As String)
		WriteTextString(_BinaryWriter, _ContactURL)
	End Sub

	''' <summary>
	''' The enum's numeric value is written as a single byte.
	''' </summary>
	<Extension()> Public Sub WriteReceivedAs(ByVal _BinaryWriter As BinaryWriter, ByVal _ReceivedAs As ReceivedAs)
		_BinaryWriter.Write(CType(_ReceivedAs, Byte))
	End Sub
	<Extension()> Public Sub WriteNameOfSeller(ByVal _BinaryWriter As BinaryWriter, ByVal _TextEncoding As TextEncodingDescriptionByte, ByVal _NameOfSeller As String)
		WriteTextStringAccordingToEncoding(_BinaryWriter, _NameOfSeller, _TextEncoding)
	End Sub
	<Extension()> Public Sub WritePictureMIMEType(ByVal _BinaryWriter As BinaryWriter, ByVal _PictureMIMEType As String)
		WriteTextString(_BinaryWriter, _PictureMIMEType)
	End Sub
	<Extension()> Public Sub WriteSellerLogo(ByVal _BinaryWriter As BinaryWriter, ByVal _SellerLogo As Byte())
		_BinaryWriter.Write(_SellerLogo)
	End Sub

	<Extension()> Public Sub WriteMethodSymbol(ByVal _BinaryWriter As BinaryWriter, ByVal _MethodSymbol As Byte)
		_BinaryWriter.Write(_MethodSymbol)
	End Sub
	<Extension()> Public Sub WriteEncryptionData(ByVal _BinaryWriter As BinaryWriter, ByVal _EncryptionData As Byte())
		_BinaryWriter.Write(_EncryptionData)
	End Sub

	<Extension()> Public Sub WriteGroupSymbol(ByVal _BinaryWriter As BinaryWriter, ByVal _GroupSymbol As Byte)
		_BinaryWriter.Write(_GroupSymbol)
	End Sub
	<Extension()> Public Sub WriteGroupDependentData(ByVal _BinaryWriter As BinaryWriter, ByVal _GroupDependentData As Byte())
		_BinaryWriter.Write(_GroupDependentData)
	End Sub

	<Extension()> Public Sub WriteThePrivateData(ByVal _BinaryWriter As BinaryWriter, ByVal _ThePrivateData As Byte())
		_BinaryWriter.Write(_ThePrivateData)
	End Sub

	<Extension()> Public Sub WriteSignature(ByVal _BinaryWriter As BinaryWriter, ByVal _Signature As Byte())
		_BinaryWriter.Write(_Signature)
	End Sub

	''' <summary>
	''' This is a four-byte big-endian value through WriteLong. The indexed data start and length
	''' below use the same layout.
	''' </summary>
	<Extension()> Public Sub WriteMinimumOffsetToNextTag(ByVal _BinaryWriter As BinaryWriter, ByVal _MinimumOffsetToNextTag As Long)
		WriteLong(_BinaryWriter, _MinimumOffsetToNextTag)
	End Sub

	<Extension()> Public Sub WriteIndexedDataStart(ByVal _BinaryWriter As BinaryWriter, ByVal _IndexedDataStart As Long)
		WriteLong(_BinaryWriter, _IndexedDataStart)
	End Sub

	<Extension()> Public Sub WriteIndexedDataLength(ByVal _BinaryWriter As BinaryWriter, ByVal _IndexedDataLength As Long)
		WriteLong(_BinaryWriter, _IndexedDataLength)
	End Sub

	''' <summary>
	''' The count is written as two bytes, big-endian, so it has to fit the UInt16 conversion inside
	''' WriteInteger.
	''' </summary>
	<Extension()> Public Sub WriteNumberOfIndexPoints(ByVal _BinaryWriter As BinaryWriter, ByVal _NumberOfIndexPoints As Integer)
		WriteInteger(_BinaryWriter, _NumberOfIndexPoints)
	End Sub
	<Extension()> Public Sub WriteBitsPerIndexPoint(ByVal _BinaryWriter As BinaryWriter, ByVal _BitsPerIndexPoint As Byte)
		_BinaryWriter.Write(_BitsPerIndexPoint)
	End Sub
	<Extension()> Public Sub WriteFractionAtIndex(ByVal _BinaryWriter As BinaryWriter)

	End Sub
	<Extension()> Public Sub WriteField(ByVal _BinaryWriter As BinaryWriter, ByVal _Size As Integer)

	End Sub
	''' <summary>
	''' This overload copies the whole MemoryStream, whatever its Position is.
	''' </summary>
	<Extension()> Public Sub WriteField(ByVal _BinaryWriter As BinaryWriter, ByVal _Field As MemoryStream)
		_BinaryWriter.Write(_Field.ToArray)
	End Sub

	<Extension()> Public Sub WritePadding(ByVal _BinaryWriter As BinaryWriter, ByVal _PaddingSize As Integer)
		' A padding size of 0 gives an upper bound of -1, which is an empty array, so nothing is
		' written. Any positive size writes that many zero bytes.
		Dim _PaddingArray(_PaddingSize - 1) As Byte : Dim _Index As Integer = 0
		For _Index = 0 To _PaddingSize - 1
			_PaddingArray(_Index) = 0
		Next
		_BinaryWriter.Write(_PaddingArray)
	End Sub
	<Extension()> Public Sub WriteAudioData(ByVal _BinaryWriter As BinaryWriter, ByVal _AudioData As Stream)
		' The whole stream is written from its start, wherever an earlier write left it. An
		' empty stream gives a zero-length buffer and writes nothing.
		_AudioData.Position = 0
		' Setting Position and reading Length both need a seekable stream. The length must also
		' fit an Integer for CInt.
		Dim _AudioDataBytes(CInt(_AudioData.Length - 1)) As Byte
		' A stream may return fewer bytes than asked, so reading goes on until the buffer is
		' full or the stream gives nothing more.
		Dim _Offset As Integer = 0 : Dim _Count As Integer
		Do
			_Count = _AudioData.Read(_AudioDataBytes, _Offset, _AudioDataBytes.Length - _Offset)
			_Offset += _Count
		Loop While _Count > 0 AndAlso _Offset < _AudioDataBytes.Length
		' If the stream stops early, the rest of the buffer keeps its zeros and is written as it
		' is. So the output is always Length bytes long.
		_BinaryWriter.Write(_AudioDataBytes)
	End Sub


#Region "General Purpose Code"
	''' <summary>Converts a 32-bit unsigned integer to a 4-byte synchsafe integer (7 bits per byte, most significant byte first).</summary>
	Private Function WriteSynchsafeIntegers(ByVal _Value As UInt32) As Byte()
		' Four bytes that each carry seven bits hold 28 bits, so any set bit above bit 27 cannot
		' be represented, and the method throws instead of writing a truncated size.
		If _Value >> 28 <> 0 Then
			Throw New ArgumentOutOfRangeException("value", "value must be less than 268435456.")
		Else
			Dim _4Bytes(3) As Byte : Dim _Index As Integer = 0
			Do
				' Byte _Index takes the seven bits starting at (3 - _Index) * 7, most significant
				' first. For 300 the shifts 21, 14, 7 and 0 give 0, 0, 2 and 44, so the result is
				' 00 00 02 2C, because 2 * 128 + 44 = 300.
				_4Bytes(_Index) = CType((_Value >> ((3 - _Index) * 7)) And 127UL, Byte)
				_Index += 1
			Loop While _Index <= 3
			Return _4Bytes
		End If
	End Function
	''' <summary>Converts a System.String to a byte() corresponding to <paramref name="_TextEncoding"/> according to the ID3v2 specification and writes it to the given stream.</summary>
	Private Sub WriteTextStringAccordingToEncoding(ByVal _BinaryWriter As BinaryWriter, ByVal _String As String, ByVal _TextEncoding As TextEncodingDescriptionByte)
		Dim _StringBytes() As Byte
		' Every branch first takes the string's bytes in UTF-8, which holds every character, and
		' then converts those bytes to the target encoding.
		Dim _Source As Encoding = Encoding.UTF8
		' A text field that was never set is written as empty text.
		If _String Is Nothing Then _String = String.Empty
		Select Case _TextEncoding
			Case TextEncodingDescriptionByte.ISO_8859_1
				Dim _Destination As Encoding = System.Text.Encoding.GetEncoding("iso-8859-1")
				Dim _StringBytesWithTerminationList As New List(Of Byte)
				' ISO-8859-1 uses one byte per character, and characters outside it are replaced
				' during the conversion. For example, "Hi" becomes 48 69 00.
				_StringBytesWithTerminationList.AddRange(System.Text.Encoding.Convert(_Source, _Destination, _Source.GetBytes(_String)))
				_StringBytesWithTerminationList.Add(0)
				_StringBytes = _StringBytesWithTerminationList.ToArray
			Case TextEncodingDescriptionByte.UTF_16, TextEncodingDescriptionByte.UTF_16BE
				' UTF_16 uses Encoding.Unicode, which is little-endian, and UTF_16BE uses
				' BigEndianUnicode. This choice has to agree with the byte order mark decided just
				' below.
				Dim _Destination As Encoding = If(_TextEncoding = TextEncodingDescriptionByte.UTF_16, System.Text.Encoding.Unicode, System.Text.Encoding.BigEndianUnicode)
				Dim _StringBytesWithTerminationList As New List(Of Byte)
				' FF FE is the byte order mark for little-endian UTF-16, which is the order
				' Encoding.Unicode produces. UTF-16BE is written big-endian with no byte order mark.
				If _TextEncoding = TextEncodingDescriptionByte.UTF_16 Then
					_StringBytesWithTerminationList.Add(255)
					_StringBytesWithTerminationList.Add(254)
				End If
				' For example, "Hi" in UTF_16 becomes FF FE 48 00 69 00 00 00, and in UTF_16BE it
				' becomes 00 48 00 69 00 00.
				_StringBytesWithTerminationList.AddRange(System.Text.Encoding.Convert(_Source, _Destination, _Source.GetBytes(_String)))
				' The terminator is two zero bytes because each UTF-16 code unit is two bytes
				' wide. A single zero byte could not be told apart from half of a character.
				_StringBytesWithTerminationList.Add(0)
				_StringBytesWithTerminationList.Add(0)
				_StringBytes = _StringBytesWithTerminationList.ToArray
			Case TextEncodingDescriptionByte.UTF_8
				Dim _Destination As Encoding = System.Text.Encoding.UTF8
				Dim _StringBytesWithTerminationList As New List(Of Byte)
				' Converting UTF-8 to UTF-8 keeps the bytes as they are. For example, "é" becomes
				' C3 A9 00.
				_StringBytesWithTerminationList.AddRange(System.Text.Encoding.Convert(_Source, _Destination, _Source.GetBytes(_String)))
				_StringBytesWithTerminationList.Add(0)
				_StringBytes = _StringBytesWithTerminationList.ToArray
			Case Else
				_StringBytes = Nothing
		End Select
		_BinaryWriter.Write(_StringBytes)
	End Sub

	''' <summary>
	''' This is used for the fields that have no encoding byte of their own, such as URLs, MIME
	''' types, prices and owner identifiers. Those fields are always ISO-8859-1 with a single zero
	''' terminator.
	''' </summary>
	Private Sub WriteTextString(ByVal _BinaryWriter As BinaryWriter, ByVal _TextString As String)
		WriteTextStringAccordingToEncoding(_BinaryWriter, _TextString, TextEncodingDescriptionByte.ISO_8859_1)
	End Sub

	''' <summary>
	''' Writes the low 16 bits in big-endian order. For example, 300 becomes 01 2C. The value must
	''' lie between 0 and 65535 for the UInt16 conversion.
	''' </summary>
	Private Sub WriteInteger(ByVal _BinaryWriter As BinaryWriter, ByVal _Integer As Integer)
		Dim _UInt16 As UInt16 = CType(_Integer, UInt16)
		Dim _UInt16Bytes(1) As Byte : _UInt16Bytes = BitConverter.GetBytes(_UInt16)
		Array.Reverse(_UInt16Bytes)
		_BinaryWriter.Write(_UInt16Bytes)
	End Sub

	''' <summary>
	''' Writes three bytes, big-endian, by dropping the top byte of the little-endian UInt32 and
	''' reversing the rest. For example, 70000 becomes 01 11 70.
	''' </summary>
	Private Sub WriteInteger24(ByVal _BinaryWriter As BinaryWriter, ByVal _Integer As Integer)
		Dim _UInt32 As UInt32 = CType(_Integer, UInt32)
		Dim _UInt32Bytes(3) As Byte : _UInt32Bytes = BitConverter.GetBytes(_UInt32)
		Dim _UInt24Bytes As New List(Of Byte)
		_UInt24Bytes.AddRange(_UInt32Bytes)
		_UInt24Bytes.RemoveAt(3)
		_UInt24Bytes.Reverse()
		_BinaryWriter.Write(_UInt24Bytes.ToArray)
	End Sub

	''' <summary>
	''' Writes four bytes, big-endian, after narrowing the Long to a UInt32. For example, 1000
	''' becomes 00 00 03 E8.
	''' </summary>
	Private Sub WriteLong(ByVal _BinaryWriter As BinaryWriter, ByVal _Long As Long)
		Dim _UInt32 As UInt32 = CType(_Long, UInt32)
		Dim _UInt32Bytes(3) As Byte : _UInt32Bytes = BitConverter.GetBytes(_UInt32)
		Array.Reverse(_UInt32Bytes)
		_BinaryWriter.Write(_UInt32Bytes)
	End Sub

#End Region
End Module
