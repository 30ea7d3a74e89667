' Converts ID3v2 frames between their byte layout and typed frame objects, with one operation
' class per frame type. Create stores a new, empty frame of the right type in the inherited
' ID3v2Frame. ReadField casts that same object, fills its properties from the stream in layout
' order and returns it, so Create must run on an instance before ReadField. WriteField takes a
' frame of the matching type, writes its fields in the order ReadField reads them, and returns a
' new MemoryStream holding the body. Plain text and URL operations only choose the frame type and
' inherit the byte work from their base classes.
Imports ID3v240Lib
Imports System.IO

#Region "Text information frame"

''' <summary>
''' The text information operations in this region override only Create. Reading and writing are
''' inherited from TextInformationFrameOperation, so each class decides nothing but which frame type
''' gets filled.
''' </summary>
Friend Class PublisherOperation
    Inherits TextInformationFrameOperation


    ''' <summary>
    ''' Replaces the held frame with a fresh Publisher, so a later read fills a new object instead
    ''' of one that still holds values from an earlier read.
    ''' </summary>
    Public Overrides Sub Create()
        Me.ID3v2Frame = New Publisher()
    End Sub
End Class

Friend Class AlbumSortOrderOperation
    Inherits TextInformationFrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New AlbumSortOrder()
    End Sub
End Class

''' <summary>
''' Like its neighbours, this class keeps the time as text information. Any parsing of the value is
''' left to the frame type and to whatever reads the frame.
''' </summary>
Friend Class EncodingTimeOperation
    Inherits TextInformationFrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New EncodingTime()
    End Sub
End Class

Friend Class OriginalFilenameOperation
    Inherits TextInformationFrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New OriginalFilename()
    End Sub
End Class

Friend Class OriginalReleaseTimeOperation
    Inherits TextInformationFrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New OriginalReleaseTime()
    End Sub
End Class

Friend Class PerformerSortOrderOperation
    Inherits TextInformationFrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New PerformerSortOrder()
    End Sub
End Class

''' <summary>
''' Only the frame type differs from the other text operations. The delay value goes through the
''' same inherited text handling as the rest.
''' </summary>
Friend Class PlaylistDelayOperation
    Inherits TextInformationFrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New PlaylistDelay()
    End Sub
End Class

Friend Class RecordingTimeOperation
    Inherits TextInformationFrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New RecordingTime()
    End Sub
End Class

Friend Class ReleaseTimeOperation
    Inherits TextInformationFrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New ReleaseTime()
    End Sub
End Class

''' <summary>
''' Same pattern again: Create picks SoftwareOrHardwareAndSettingsUsedForEncoding, and the
''' encoding-aware reading and writing come from the base class.
''' </summary>
Friend Class SoftwareOrHardwareAndSettingsUsedForEncodingOperation
    Inherits TextInformationFrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New SoftwareOrHardwareAndSettingsUsedForEncoding()
    End Sub
End Class

Friend Class TaggingTimeOperation
    Inherits TextInformationFrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New TaggingTime()
    End Sub
End Class

Friend Class TitleSortOrderOperation
    Inherits TextInformationFrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New TitleSortOrder()
    End Sub
End Class

''' <summary>
''' Inherits ID3v2FrameOperation directly instead of TextInformationFrameOperation because a
''' description comes before the value. For that reason it supplies its own ReadField and
''' WriteField.
''' </summary>
Friend Class UserDefinedTextInformationFrameOperation
    Inherits ID3v2FrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New UserDefinedTextInformationFrame()
    End Sub

    ''' <summary>
    ''' Reads the encoding byte, description and value in that order into the frame that Create
    ''' stored, and returns that same object. If Create has not run, Me.ID3v2Frame is Nothing and
    ''' the first property assignment throws NullReferenceException.
    ''' </summary>
    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        ' The reader is not disposed, because disposing a BinaryReader also closes the stream it
        ' wraps, and that stream belongs to the caller.
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim UserDefinedTextInformationFrame As UserDefinedTextInformationFrame = Me.ID3v2Frame
        ' The encoding is held in a local so that both string reads below decode with the encoding
        ' this frame declares, not with a default.
        Dim TextEncoding As TextEncodingDescriptionByte = BinaryReader.ReadTextEncoding
        UserDefinedTextInformationFrame.TextEncoding = TextEncoding
        UserDefinedTextInformationFrame.Description = BinaryReader.ReadDescription(TextEncoding)
        UserDefinedTextInformationFrame.Value = BinaryReader.ReadValue(TextEncoding)
        Return UserDefinedTextInformationFrame
    End Function

    ''' <summary>
    ''' Writes the same three fields in ReadField's order, so a frame written here reads back field
    ''' for field. The encoding stored on the frame drives both string writes.
    ''' </summary>
    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As MemoryStream
        Dim UserDefinedTextInformationFrame As UserDefinedTextInformationFrame = _ID3v2Frame

        Dim MemoryStream As New MemoryStream
        ' The writer is left undisposed because disposing it would close the MemoryStream being
        ' returned. After the writes, the stream's Position is at its end, so a caller must rewind
        ' it or use ToArray to get the bytes.
        Dim BinaryWriter As New BinaryWriter(MemoryStream)

        BinaryWriter.WriteTextEncoding(UserDefinedTextInformationFrame.TextEncoding)
        BinaryWriter.WriteDescription(UserDefinedTextInformationFrame.TextEncoding, UserDefinedTextInformationFrame.Description)
        BinaryWriter.WriteValue(UserDefinedTextInformationFrame.TextEncoding, UserDefinedTextInformationFrame.Value)

        Return MemoryStream
    End Function
End Class
#End Region

#Region "URL link frame"
''' <summary>
''' Shared base for URL frames whose whole body is one URL. Subclasses supply only Create, and this
''' class reads and writes that single field for all of them.
''' </summary>
Friend MustInherit Class URLLinkFrameOperation
    Inherits ID3v2FrameOperation

    ''' <summary>
    ''' Redeclared MustOverride so that each concrete URL operation must pick its own frame type.
    ''' ReadField below relies on the stored frame being a URLLinkFrame.
    ''' </summary>
    Public MustOverride Overrides Sub Create()

    ''' <summary>
    ''' Casts the stored frame to URLLinkFrame. If a subclass's Create stored some other type, the
    ''' implicit conversion throws InvalidCastException here. There is no encoding byte in this
    ''' body, so ReadURL gets no encoding argument.
    ''' </summary>
    Public Overrides Function ReadField(_Stream As System.IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim URLLinkFrame As URLLinkFrame = Me.ID3v2Frame

        URLLinkFrame.URL = BinaryReader.ReadURL
        Return URLLinkFrame
    End Function

    ''' <summary>
    ''' Mirror of ReadField: the body is the URL alone, with no encoding byte or description in
    ''' front of it.
    ''' </summary>
    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim URLLinkFrame As URLLinkFrame = _ID3v2Frame

        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)

        BinaryWriter.WriteURL(URLLinkFrame.URL)

        Return MemoryStream
    End Function
End Class

Friend Class CommercialInformationOperation
    Inherits URLLinkFrameOperation


    ''' <summary>
    ''' Only the frame type differs from its sibling URL operations. The URL is read and written by
    ''' URLLinkFrameOperation.
    ''' </summary>
    Public Overrides Sub Create()
        Me.ID3v2Frame = New CommercialInformation()
    End Sub
End Class

Friend Class CopyrightOrLegalInformationOperation
    Inherits URLLinkFrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New CopyrightOrLegalInformation()
    End Sub
End Class

Friend Class OfficialArtistOrPerformerWebpageOperation
    Inherits URLLinkFrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New OfficialArtistOrPerformerWebpage()
    End Sub
End Class

Friend Class OfficialAudioFileWebpageOperation
    Inherits URLLinkFrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New OfficialAudioFileWebpage()
    End Sub
End Class

Friend Class OfficialAudioSourceWebpageOperation
    Inherits URLLinkFrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New OfficialAudioSourceWebpage()
    End Sub
End Class

Friend Class OfficialInternetRadioStationHomepageOperation
    Inherits URLLinkFrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New OfficialInternetRadioStationHomepage()
    End Sub
End Class

Friend Class PaymentOperation
    Inherits URLLinkFrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New Payment()
    End Sub
End Class

Friend Class PublishersOfficialWebpageOperation
    Inherits URLLinkFrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New PublishersOfficialWebpage()
    End Sub
End Class

''' <summary>
''' Unlike the plain URL operations, this one inherits ID3v2FrameOperation because an encoding byte
''' and a description come before the URL.
''' </summary>
Friend Class UserDefinedURLLinkFrameOperation
    Inherits ID3v2FrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New UserDefinedUrlLinkFrame()
    End Sub

    ''' <summary>
    ''' The encoding decides how the description is read, but ReadURL is called without it. The URL
    ''' is therefore read the same way whatever encoding the frame declares, and the description
    ''' must be fully consumed before it.
    ''' </summary>
    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim UserDefinedUrlLinkFrame As UserDefinedUrlLinkFrame = Me.ID3v2Frame

        Dim TextEncoding As TextEncodingDescriptionByte = BinaryReader.ReadTextEncoding()
        UserDefinedUrlLinkFrame.TextEncoding = TextEncoding
        UserDefinedUrlLinkFrame.Description = BinaryReader.ReadDescription(TextEncoding)
        UserDefinedUrlLinkFrame.URL = BinaryReader.ReadURL()

        Return UserDefinedUrlLinkFrame
    End Function

    ''' <summary>
    ''' Writes encoding, description and URL in the read order. The frame's encoding is passed to
    ''' the description write only, matching the asymmetry in ReadField.
    ''' </summary>
    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim UserDefinedUrlLinkFrame As UserDefinedUrlLinkFrame = _ID3v2Frame

        Dim MemoryStream As New IO.MemoryStream
        Dim BinaryWriter As New IO.BinaryWriter(MemoryStream)
        Dim TextEncodingDescriptionByte As TextEncodingDescriptionByte = UserDefinedUrlLinkFrame.TextEncoding

        BinaryWriter.WriteTextEncoding(TextEncodingDescriptionByte)
        BinaryWriter.WriteDescription(TextEncodingDescriptionByte, UserDefinedUrlLinkFrame.Description)
        BinaryWriter.WriteURL(UserDefinedUrlLinkFrame.URL)

        Return MemoryStream
    End Function
End Class
#End Region

#Region "Miscellaneous"
''' <summary>
''' The body is one CD table of contents field with no encoding byte, so reading and writing each
''' handle just that single value.
''' </summary>
Friend Class MusicCDIdentifierOperation
    Inherits ID3v2FrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New MusicCDIdentifier()
    End Sub

    ''' <summary>
    ''' Fills CDTOC on the frame that Create stored and returns that same object. No other property
    ''' is touched.
    ''' </summary>
    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim MusicCDIdentifier As MusicCDIdentifier = Me.ID3v2Frame
        MusicCDIdentifier.CDTOC = BinaryReader.ReadCDTOC

        Return MusicCDIdentifier
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim MusicCDIdentifier As MusicCDIdentifier = _ID3v2Frame

        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)

        BinaryWriter.WriteCDTOC(MusicCDIdentifier.CDTOC)

        Return MemoryStream
    End Function
End Class
#End Region

#Region "Frames for synchronisation"
''' <summary>
''' Carries a time stamp format followed by tempo data. Neither field is text, so no encoding is
''' read or passed.
''' </summary>
Friend Class SynchronisedTempoCodesOperation
    Inherits ID3v2FrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New SynchronisedTempoCodes()
    End Sub

    ''' <summary>
    ''' The format is read before the tempo data, and WriteField keeps that order. Swapping the two
    ''' would make the format byte get read as tempo data.
    ''' </summary>
    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim SynchronisedTempoCodes As SynchronisedTempoCodes = Me.ID3v2Frame


        SynchronisedTempoCodes.TimeStampFormat = BinaryReader.ReadTimeStampFormat
        SynchronisedTempoCodes.TempoData = BinaryReader.ReadTempoData

        Return SynchronisedTempoCodes
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim SynchronisedTempoCodes As SynchronisedTempoCodes = _ID3v2Frame

        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)

        BinaryWriter.WriteTimeStampFormat(SynchronisedTempoCodes.TimeStampFormat)
        BinaryWriter.WriteTempoData(SynchronisedTempoCodes.TempoData)

        Return MemoryStream
    End Function
End Class
#End Region


#Region "Unsychronised lyrics/text transcription"
''' <summary>
''' Body layout handled here: encoding byte, language, content descriptor, then the lyrics text,
''' with both strings in the declared encoding.
''' </summary>
Friend Class UnsynchronisedLyricsOrTextTranscriptionOperation
    Inherits ID3v2FrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New UnsynchronisedLyricsOrTextTranscription()
    End Sub

    ''' <summary>
    ''' Language sits between the encoding and the descriptor and takes no encoding. The saved
    ''' encoding is passed to both the descriptor read and the lyrics read, so those two must stay
    ''' after it and in this order.
    ''' </summary>
    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim UnsynchronisedLyricsOrTextTranscription As UnsynchronisedLyricsOrTextTranscription = Me.ID3v2Frame

        Dim TextEncoding As TextEncodingDescriptionByte = BinaryReader.ReadTextEncoding
        UnsynchronisedLyricsOrTextTranscription.TextEncoding = TextEncoding
        UnsynchronisedLyricsOrTextTranscription.Language = BinaryReader.ReadLanguage()
        UnsynchronisedLyricsOrTextTranscription.ContentDescriptor = BinaryReader.ReadContentDescriptor(TextEncoding)
        UnsynchronisedLyricsOrTextTranscription.LyricsOrText = BinaryReader.ReadLyricsOrText(TextEncoding)

        Return UnsynchronisedLyricsOrTextTranscription
    End Function

    ''' <summary>
    ''' Writes the four fields in read order, taking the encoding from the frame so that both
    ''' strings are written in the encoding the first byte declares.
    ''' </summary>
    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim UnsynchronisedLyricsOrTextTranscription As UnsynchronisedLyricsOrTextTranscription = _ID3v2Frame

        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)
        Dim TextEncodingDescriptionByte As TextEncodingDescriptionByte = UnsynchronisedLyricsOrTextTranscription.TextEncoding

        BinaryWriter.WriteTextEncoding(TextEncodingDescriptionByte)
        BinaryWriter.WriteLanguage(UnsynchronisedLyricsOrTextTranscription.Language)
        BinaryWriter.WriteContentDescriptor(TextEncodingDescriptionByte, UnsynchronisedLyricsOrTextTranscription.ContentDescriptor)
        BinaryWriter.WriteLyricsOrText(TextEncodingDescriptionByte, UnsynchronisedLyricsOrTextTranscription.LyricsOrText)

        Return MemoryStream
    End Function
End Class
#End Region

#Region "Synchronised lyrics/text"
''' <summary>
''' Handles the header fields of a synchronised lyrics frame: encoding, language, time stamp format,
''' content type and content descriptor.
''' </summary>
Friend Class SynchronisedLyricsOrTextOperation
    Inherits ID3v2FrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New SynchronisedLyricsOrText()
    End Sub

    ''' <summary>
    ''' The encoding is read first but used only at the descriptor, three fields later. It is held
    ''' in a local across the language, format and content type reads, which take no encoding.
    ''' </summary>
    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim SynchronisedLyricsOrText As SynchronisedLyricsOrText = Me.ID3v2Frame

        ' The layout is encoding, language, time stamp format, content type, then the content
        ' descriptor in that encoding.
        Dim TextEncoding As TextEncodingDescriptionByte = BinaryReader.ReadTextEncoding()

        SynchronisedLyricsOrText.TextEncoding = TextEncoding
        SynchronisedLyricsOrText.Language = BinaryReader.ReadLanguage()
        SynchronisedLyricsOrText.TimeStampFormat = BinaryReader.ReadTimeStampFormat()
        SynchronisedLyricsOrText.ContentType = BinaryReader.ReadContentType()
        SynchronisedLyricsOrText.ContentDescriptor = BinaryReader.ReadContentDescriptor(TextEncoding)

        Return SynchronisedLyricsOrText
    End Function

    ''' <summary>
    ''' Writes the five fields in exactly ReadField's order. Swapping the language and the time
    ''' stamp format, for example, would shift every later byte when read back.
    ''' </summary>
    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim SynchronisedLyricsOrText As SynchronisedLyricsOrText = _ID3v2Frame

        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)

        Dim TextEncodingDescriptionByte As TextEncodingDescriptionByte = SynchronisedLyricsOrText.TextEncoding
        BinaryWriter.WriteTextEncoding(TextEncodingDescriptionByte)
        BinaryWriter.WriteLanguage(SynchronisedLyricsOrText.Language)
        BinaryWriter.WriteTimeStampFormat(SynchronisedLyricsOrText.TimeStampFormat)
        BinaryWriter.WriteContentType(SynchronisedLyricsOrText.ContentType)
        BinaryWriter.WriteContentDescriptor(TextEncodingDescriptionByte, SynchronisedLyricsOrText.ContentDescriptor)

        Return MemoryStream
    End Function
End Class
#End Region

#Region "Comment"
''' <summary>
''' Comment frames share the lyrics layout: encoding, language, then two strings in that encoding.
''' </summary>
Friend Class CommentsOperation
    Inherits ID3v2FrameOperation
    Public Overrides Sub Create()
        Me.ID3v2Frame = New Comments()
    End Sub

    ''' <summary>
    ''' The short content descriptor is read before the actual text, and both use the encoding read
    ''' first. Language is read between them without an encoding.
    ''' </summary>
    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim Comments As Comments = Me.ID3v2Frame

        Dim TextEncoding As TextEncodingDescriptionByte = BinaryReader.ReadTextEncoding
        Comments.TextEncoding = TextEncoding
        Comments.Language = BinaryReader.ReadLanguage()
        Comments.ShortContentDescrip_ = BinaryReader.ReadShortContentDescrip_(TextEncoding)
        Comments.TheActualText = BinaryReader.ReadTheActualText(TextEncoding)

        Return Comments
    End Function

    ''' <summary>
    ''' The encoding from the frame is written first and reused for both strings. The language is
    ''' written between them, unencoded, just as ReadField expects.
    ''' </summary>
    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim Comments As Comments = _ID3v2Frame

        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)
        Dim TextEncodingDescriptionByte As TextEncodingDescriptionByte = Comments.TextEncoding
        BinaryWriter.WriteTextEncoding(TextEncodingDescriptionByte)

        BinaryWriter.WriteLanguage(Comments.Language)
        BinaryWriter.WriteShortContentDescrip_(TextEncodingDescriptionByte, Comments.ShortContentDescrip_)
        BinaryWriter.WriteTheActualText(TextEncodingDescriptionByte, Comments.TheActualText)

        Return MemoryStream
    End Function
End Class
#End Region

#Region "Reverb"
''' <summary>
''' The body is ten non-text fields handled in one fixed order: reverb times, bounces, four feedback
''' values, then two premix values. At each step the left-side value comes first.
''' </summary>
Friend Class ReverbOperation
    Inherits ID3v2FrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New Reverb()
    End Sub

    ''' <summary>
    ''' Each value goes straight into its property. Any change to this order must be repeated in
    ''' WriteField, since the fields have no tags and are told apart only by position.
    ''' </summary>
    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim Reverb As Reverb = Me.ID3v2Frame

        Reverb.ReverbLeft = BinaryReader.ReadReverbLeft
        Reverb.ReverbRight = BinaryReader.ReadReverbRight
        Reverb.ReverbBouncesLeft = BinaryReader.ReadReverbBouncesLeft
        Reverb.ReverbBouncesRight = BinaryReader.ReadReverbBouncesRight
        Reverb.ReverbFeedbackLeftToLeft = BinaryReader.ReadReverbFeedbackLeftToLeft
        Reverb.ReverbFeedbackLeftToRight = BinaryReader.ReadReverbFeedbackLeftToRight
        Reverb.ReverbFeedbackRightToRight = BinaryReader.ReadReverbFeedbackRightToRight
        Reverb.ReverbFeedbackRightToLeft = BinaryReader.ReadReverbFeedbackRightToLeft
        Reverb.PremixLeftToRight = BinaryReader.ReadPremixLeftToRight
        Reverb.PremixRightToLeft = BinaryReader.ReadPremixRightToLeft

        Return Reverb
    End Function

    ''' <summary>
    ''' Writes the same ten fields in the same order as ReadField, with no encoding byte and nothing
    ''' between the values.
    ''' </summary>
    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim Reverb As Reverb = _ID3v2Frame

        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)

        BinaryWriter.WriteReverbLeft(Reverb.ReverbLeft)
        BinaryWriter.WriteReverbRight(Reverb.ReverbRight)
        BinaryWriter.WriteReverbBouncesLeft(Reverb.ReverbBouncesLeft)
        BinaryWriter.WriteReverbBouncesRight(Reverb.ReverbBouncesRight)
        BinaryWriter.WriteReverbFeedbackLeftToLeft(Reverb.ReverbFeedbackLeftToLeft)
        BinaryWriter.WriteReverbFeedbackLeftToRight(Reverb.ReverbFeedbackLeftToRight)
        BinaryWriter.WriteReverbFeedbackRightToRight(Reverb.ReverbFeedbackRightToRight)
        BinaryWriter.WriteReverbFeedbackRightToLeft(Reverb.ReverbFeedbackRightToLeft)
        BinaryWriter.WritePremixLeftToRight(Reverb.PremixLeftToRight)
        BinaryWriter.WritePremixRightToLeft(Reverb.PremixRightToLeft)

        Return MemoryStream
    End Function
End Class
#End Region

#Region "Attached picture"
''' <summary>
''' Attached picture body: encoding byte, MIME type, picture type, description, then the picture
''' bytes.
''' </summary>
Friend Class AttachedPictureOperation
    Inherits ID3v2FrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New AttachedPicture()
    End Sub

    ''' <summary>
    ''' The MIME type and picture type are read without the encoding; only the description uses it.
    ''' The picture data is read last, after all the text fields before it have been consumed.
    ''' </summary>
    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim AttachedPicture As AttachedPicture = Me.ID3v2Frame

        Dim TextEncoding As TextEncodingDescriptionByte = BinaryReader.ReadTextEncoding
        AttachedPicture.TextEncoding = TextEncoding
        AttachedPicture.MimeType = BinaryReader.ReadMIMEType
        AttachedPicture.PictureType = BinaryReader.ReadPictureType
        AttachedPicture.Description = BinaryReader.ReadDescription(TextEncoding)
        AttachedPicture.PictureData = BinaryReader.ReadPictureData

        Return AttachedPicture
    End Function

    ''' <summary>
    ''' Writes in the read order. The frame's encoding byte goes first and is reused only for the
    ''' description, while the MIME type and the picture data are written without it.
    ''' </summary>
    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim AttachedPicture As AttachedPicture = _ID3v2Frame

        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)
        Dim TextEncodingDescriptionByte As TextEncodingDescriptionByte = AttachedPicture.TextEncoding
        BinaryWriter.WriteTextEncoding(TextEncodingDescriptionByte)
        BinaryWriter.WriteMIMEType(AttachedPicture.MimeType)
        BinaryWriter.WritePictureType(AttachedPicture.PictureType)
        BinaryWriter.WriteDescription(TextEncodingDescriptionByte, AttachedPicture.Description)
        BinaryWriter.WritePictureData(AttachedPicture.PictureData)

        Return MemoryStream
    End Function
End Class
#End Region

#Region "General encapsulatedObject"
''' <summary>
''' Encapsulated object body: encoding, MIME type, filename, content description, then the object
''' bytes.
''' </summary>
Friend Class GeneralEncapsulatedObjectOperation
    Inherits ID3v2FrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New GeneralEncapsulatedObject()
    End Sub

    ''' <summary>
    ''' As with pictures, the MIME type is read without the encoding. The filename and content
    ''' description both get the encoding read first, and the object bytes come last.
    ''' </summary>
    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim GeneralEncapsulatedObject As GeneralEncapsulatedObject = Me.ID3v2Frame

        Dim TextEncodingDescriptionByte As TextEncodingDescriptionByte = BinaryReader.ReadTextEncoding
        GeneralEncapsulatedObject.TextEncoding = TextEncodingDescriptionByte
        GeneralEncapsulatedObject.MimeType = BinaryReader.ReadMIMEType
        GeneralEncapsulatedObject.Filename = BinaryReader.ReadFilename(TextEncodingDescriptionByte)
        GeneralEncapsulatedObject.ContentDescription = BinaryReader.ReadContentDescription(TextEncodingDescriptionByte)
        GeneralEncapsulatedObject.EncapsulatedObject = BinaryReader.ReadEncapsulatedObject

        Return GeneralEncapsulatedObject
    End Function

    ''' <summary>
    ''' Mirror of ReadField. The encoding byte is written first and passed to the filename and
    ''' description writes, which must keep their order.
    ''' </summary>
    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim GeneralEncapsulatedObject As GeneralEncapsulatedObject = _ID3v2Frame

        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)
        Dim TextEncodingDescriptionByte As TextEncodingDescriptionByte = GeneralEncapsulatedObject.TextEncoding
        BinaryWriter.WriteTextEncoding(TextEncodingDescriptionByte)

        BinaryWriter.WriteMIMEType(GeneralEncapsulatedObject.MimeType)
        BinaryWriter.WriteFilename(TextEncodingDescriptionByte, GeneralEncapsulatedObject.Filename)
        BinaryWriter.WriteContentDescription(TextEncodingDescriptionByte, GeneralEncapsulatedObject.ContentDescription)
        BinaryWriter.WriteEncapsulatedObject(GeneralEncapsulatedObject.EncapsulatedObject)

        Return MemoryStream
    End Function
End Class
#End Region

#Region "Play counter"
''' <summary>
''' The body is only the play counter, with no encoding byte or other field around it.
''' </summary>
Friend Class PlayCounterOperation
    Inherits ID3v2FrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New PlayCounter()
    End Sub

    ''' <summary>
    ''' Sets Counter on the stored frame and returns it. The stream should hold just this frame's
    ''' body, because nothing else is read.
    ''' </summary>
    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim PlayCounter As PlayCounter = Me.ID3v2Frame

        PlayCounter.Counter = BinaryReader.ReadCounter

        Return PlayCounter
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim PlayCounter As PlayCounter = _ID3v2Frame

        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)

        BinaryWriter.WriteCounter(PlayCounter.Counter)

        Return MemoryStream
    End Function
End Class
#End Region

#Region "Popularimeter"
''' <summary>
''' Popularimeter body: email, rating, and an optional counter whose presence is decided by the
''' stream length when reading and by Nothing when writing.
''' </summary>
Friend Class PopularimeterOperation
    Inherits ID3v2FrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New Popularimeter()
    End Sub

    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim Popularimeter As Popularimeter = Me.ID3v2Frame

        ' This frame has no encoding byte. The email field is read with no encoding argument,
        ' then the rating follows, and the counter if the frame holds one.
        Popularimeter.EmailToUser = BinaryReader.ReadEmailToUser
        Popularimeter.Rating = BinaryReader.ReadRating
        ' The counter is read only while bytes remain. Example: if the email and rating use 10
        ' bytes of a 14-byte stream, Position 10 is below Length 14 and the counter is read; if
        ' they use all 14, Counter keeps whatever value the new Popularimeter had. Stream.Length
        ' needs a seekable stream that ends where this body ends.
        If _Stream.Position < _Stream.Length Then Popularimeter.Counter = BinaryReader.ReadCounter

        Return Popularimeter
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim Popularimeter As Popularimeter = _ID3v2Frame
        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)

        ' The write order mirrors ReadField: email first, then rating, then the counter if set.
        BinaryWriter.WriteEmailToUser(Popularimeter.EmailToUser)
        BinaryWriter.WriteRating(Popularimeter.Rating)
        ' A Counter of Nothing writes no bytes after the rating, and ReadField then finds Position
        ' equal to Length and skips the counter. Any other value is written and read back.
        If Popularimeter.Counter IsNot Nothing Then BinaryWriter.WriteCounter(Popularimeter.Counter)

        Return MemoryStream
    End Function
End Class
#End Region

#Region "Recommended buffer size"
''' <summary>
''' Recommended buffer size body: buffer size, embedded-info flag and offset to the next tag, none
''' of them text.
''' </summary>
Friend Class RecommendedBufferSizeOperation
    Inherits ID3v2FrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New RecommendedBufferSize()
    End Sub

    ''' <summary>
    ''' Reads the three fields in order into the stored frame. WriteField must emit them in the same
    ''' sequence.
    ''' </summary>
    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim RecommendedBufferSize As RecommendedBufferSize = Me.ID3v2Frame

        RecommendedBufferSize.BufferSize = BinaryReader.ReadBufferSize
        RecommendedBufferSize.EmbeddedInfoFlag = BinaryReader.ReadEmbeddedInfoFlag
        RecommendedBufferSize.OffsetToNextTag = BinaryReader.ReadOffsetToNextTag

        Return RecommendedBufferSize
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim RecommendedBufferSize As RecommendedBufferSize = _ID3v2Frame
        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)

        BinaryWriter.WriteBufferSize(RecommendedBufferSize.BufferSize)
        BinaryWriter.WriteEmbeddedInfoFlag(RecommendedBufferSize.EmbeddedInfoFlag)
        BinaryWriter.WriteOffsetToNextTag(RecommendedBufferSize.OffsetToNextTag)

        Return MemoryStream
    End Function
End Class
#End Region

#Region "Audio encryption"
''' <summary>
''' Audio encryption body: owner identifier, preview start, preview length, then the encryption info
''' held in a list on the frame.
''' </summary>
Friend Class AudioEncryptionOperation
    Inherits ID3v2FrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New AudioEncryption()
    End Sub

    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim AudioEncryption As AudioEncryption = Me.ID3v2Frame

        AudioEncryption.OwnerIdentifier = BinaryReader.ReadOwnerIdentifier
        AudioEncryption.PreviewStart = BinaryReader.ReadPreviewStart
        AudioEncryption.PreviewLength = BinaryReader.ReadPreviewLength
        ' AddRange appends to the frame's existing list. Reading twice into the same frame without
        ' a new Create would leave the first read's entries ahead of the second's.
        AudioEncryption.EncryptionInfo.AddRange(BinaryReader.ReadEncryptionInfo)

        Return AudioEncryption
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim AudioEncryption As AudioEncryption = _ID3v2Frame
        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)

        BinaryWriter.WriteOwnerIdentifier(AudioEncryption.OwnerIdentifier)
        BinaryWriter.WritePreviewStart(AudioEncryption.PreviewStart)
        BinaryWriter.WritePreviewLength(AudioEncryption.PreviewLength)
        ' ToArray gives the writer the list's entries in their current order, after the owner
        ' identifier and the two preview values.
        BinaryWriter.WriteEncryptionInfo(AudioEncryption.EncryptionInfo.ToArray)

        Return MemoryStream
    End Function
End Class
#End Region

#Region "Linked information"
''' <summary>
''' Linked information body: frame identifier, URL, then the remaining ID data.
''' </summary>
Friend Class LinkedInformationOperation
    Inherits ID3v2FrameOperation


    Public Overrides Sub Create()
        Me.ID3v2Frame = New LinkedInformation()
    End Sub

    ''' <summary>
    ''' The URL is read with no encoding argument, as in the URL frames, and the trailing data is
    ''' read after it.
    ''' </summary>
    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim LinkedInformation As LinkedInformation = Me.ID3v2Frame

        LinkedInformation.FrameIdentifier = BinaryReader.ReadFrameIdentifier
        LinkedInformation.URL = BinaryReader.ReadURL
        LinkedInformation.IDAndAdditionalData = BinaryReader.ReadIDAndAdditionalData

        Return LinkedInformation
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim LinkedInformation As LinkedInformation = _ID3v2Frame

        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)

        BinaryWriter.WriteFrameIdentifier(LinkedInformation.FrameIdentifier)
        BinaryWriter.WriteURL(LinkedInformation.URL)
        BinaryWriter.WriteIDAndAdditionalData(LinkedInformation.IDAndAdditionalData)

        Return MemoryStream
    End Function
End Class
#End Region

#Region "Terms of use"
''' <summary>
''' Terms-of-use body: encoding, language, then the text in that encoding.
''' </summary>
Friend Class TermsOfUseOperation
    Inherits ID3v2FrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New TermsOfUseFrame()
    End Sub

    ''' <summary>
    ''' Only the text read takes the encoding. The language between them is read without it, so the
    ''' encoding is kept in a local across that read.
    ''' </summary>
    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim TermsOfUseFrame As TermsOfUseFrame = Me.ID3v2Frame

        Dim TextEncoding As TextEncodingDescriptionByte = BinaryReader.ReadTextEncoding
        TermsOfUseFrame.TextEncoding = TextEncoding
        TermsOfUseFrame.Language = BinaryReader.ReadLanguage
        TermsOfUseFrame.TheActualText = BinaryReader.ReadTheActualText(TextEncoding)

        Return TermsOfUseFrame
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim TermsOfUseFrame As TermsOfUseFrame = _ID3v2Frame
        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)

        Dim TextEncodingDescriptionByte As TextEncodingDescriptionByte = TermsOfUseFrame.TextEncoding
        BinaryWriter.WriteTextEncoding(TextEncodingDescriptionByte)
        BinaryWriter.WriteLanguage(TermsOfUseFrame.Language)
        BinaryWriter.WriteTheActualText(TextEncodingDescriptionByte, TermsOfUseFrame.TheActualText)

        Return MemoryStream
    End Function
End Class
#End Region


#Region "Event timing codes"
''' <summary>
''' Event timing body: a time stamp format followed by the event data.
''' </summary>
Friend Class EventTimingCodesOperation
    Inherits ID3v2FrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New EventTimingCodes()
    End Sub

    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim EventTimingCodes As EventTimingCodes = Me.ID3v2Frame

        ' The time stamp format comes before the events, both here and in WriteField.
        EventTimingCodes.TimeStampFormat = BinaryReader.ReadTimeStampFormat
        ' Everything the general ReadField helper returns after the format becomes EventData as
        ' one value. WriteField hands that value back to the writer's Write after the format.
        EventTimingCodes.EventData = BinaryReader.ReadField()

        Return EventTimingCodes
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim EventTimingCodes As EventTimingCodes = _ID3v2Frame

        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)

        BinaryWriter.WriteTimeStampFormat(EventTimingCodes.TimeStampFormat)
        BinaryWriter.Write(EventTimingCodes.EventData)

        Return MemoryStream
    End Function
End Class
#End Region


#Region "MPEG location lookup table"
''' <summary>
''' MPEG location lookup table body: five fixed fields, then the deviations.
''' </summary>
Friend Class MPEGLocationLookupTableOperation
    Inherits ID3v2FrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New MPEGLocationLookupTable()
    End Sub

    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim MPEGLocationLookupTable As MPEGLocationLookupTable = Me.ID3v2Frame

        ' The five fixed fields come first, then the deviations to the end of the frame.
        MPEGLocationLookupTable.MPEGFramesBetweenReference = BinaryReader.ReadMPEGFramesBetweenReference
        MPEGLocationLookupTable.BytesBetweenReference = BinaryReader.ReadBytesBetweenReference
        MPEGLocationLookupTable.MillisecondsBetweenReference = BinaryReader.ReadMillisecondsBetweenReference
        MPEGLocationLookupTable.BitsForBytesDeviation = BinaryReader.ReadBitsForBytesDeviation
        MPEGLocationLookupTable.BitsForMillisecondsDeviation = BinaryReader.ReadBitsForMillisecondsDeviation
        ' The deviations are taken as one value after the five fixed fields. On the write side,
        ' BinaryWriter.Write emits them last, so the fixed fields must come first on both sides.
        MPEGLocationLookupTable.Deviations = BinaryReader.ReadField()

        Return MPEGLocationLookupTable
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim MPEGLocationLookupTable As MPEGLocationLookupTable = _ID3v2Frame

        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)

        BinaryWriter.WriteMPEGFramesBetweenReference(MPEGLocationLookupTable.MPEGFramesBetweenReference)
        BinaryWriter.WriteBytesBetweenReference(MPEGLocationLookupTable.BytesBetweenReference)
        BinaryWriter.WriteMillisecondsBetweenReference(MPEGLocationLookupTable.MillisecondsBetweenReference)
        BinaryWriter.WriteBitsForBytesDeviation(MPEGLocationLookupTable.BitsForBytesDeviation)
        BinaryWriter.WriteBitsForMillisecondsDeviation(MPEGLocationLookupTable.BitsForMillisecondsDeviation)
        BinaryWriter.Write(MPEGLocationLookupTable.Deviations)

        Return MemoryStream
    End Function
End Class
#End Region


#Region "Relative volume adjustment (2)"
''' <summary>
''' Relative volume adjustment body: identification, then the channel data as one value.
''' </summary>
Friend Class RelativeVolumeAdjustment2Operation
    Inherits ID3v2FrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New RelativeVolumeAdjustment2()
    End Sub

    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim RelativeVolumeAdjustment2 As RelativeVolumeAdjustment2 = Me.ID3v2Frame

        ' The identification ends with $00, then the channels run to the end of the frame.
        RelativeVolumeAdjustment2.Identification = BinaryReader.ReadIdentification
        ' The channel data is read only after the identification has been consumed, and WriteField
        ' writes it after the identification in the same way.
        RelativeVolumeAdjustment2.ChannelData = BinaryReader.ReadField()

        Return RelativeVolumeAdjustment2
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim RelativeVolumeAdjustment2 As RelativeVolumeAdjustment2 = _ID3v2Frame

        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)

        BinaryWriter.WriteIdentification(RelativeVolumeAdjustment2.Identification)
        BinaryWriter.Write(RelativeVolumeAdjustment2.ChannelData)

        Return MemoryStream
    End Function
End Class
#End Region


#Region "Equalisation (2)"
''' <summary>
''' Equalisation body: interpolation method, identification, then the adjustment points.
''' </summary>
Friend Class Equalisation2Operation
    Inherits ID3v2FrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New Equalisation2()
    End Sub

    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim Equalisation2 As Equalisation2 = Me.ID3v2Frame

        ' The interpolation method and the identification come first, then the adjustment points to the end of the frame.
        Equalisation2.InterpolationMethod = CType(BinaryReader.ReadInterpolationMethod, InterpolationMethod)
        ' The identification follows the method value and comes before the adjustment points,
        ' which are read as one value.
        Equalisation2.Identification = BinaryReader.ReadIdentification
        Equalisation2.AdjustmentPoints = BinaryReader.ReadField()

        Return Equalisation2
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim Equalisation2 As Equalisation2 = _ID3v2Frame

        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)

        ' CByte throws OverflowException when the enum's numeric value lies outside 0 to 255; a
        ' value of 256, for example, would fail here before anything is written. On the read side,
        ' CType turns the value back into InterpolationMethod.
        BinaryWriter.WriteInterpolationMethod(CByte(Equalisation2.InterpolationMethod))
        BinaryWriter.WriteIdentification(Equalisation2.Identification)
        BinaryWriter.Write(Equalisation2.AdjustmentPoints)

        Return MemoryStream
    End Function
End Class
#End Region


#Region "Position synchronisation frame"
''' <summary>
''' Position synchronisation body: a time stamp format, then the position.
''' </summary>
Friend Class PositionSynchronisationFrameOperation
    Inherits ID3v2FrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New PositionSynchronisationFrame()
    End Sub

    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim PositionSynchronisationFrame As PositionSynchronisationFrame = Me.ID3v2Frame

        ' The time stamp format comes before the position, both here and in WriteField.
        PositionSynchronisationFrame.TimeStampFormat = BinaryReader.ReadTimeStampFormat
        ' The position is read with the general ReadField helper after the format, and WriteField
        ' writes it with WritePosition after the format.
        PositionSynchronisationFrame.Position = BinaryReader.ReadField()

        Return PositionSynchronisationFrame
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim PositionSynchronisationFrame As PositionSynchronisationFrame = _ID3v2Frame

        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)

        BinaryWriter.WriteTimeStampFormat(PositionSynchronisationFrame.TimeStampFormat)
        BinaryWriter.WritePosition(PositionSynchronisationFrame.Position)

        Return MemoryStream
    End Function
End Class
#End Region


#Region "Audio seek point index"
''' <summary>
''' Audio seek point index body: four fixed fields, then the fractions as one value.
''' </summary>
Friend Class AudioSeekPointIndexOperation
    Inherits ID3v2FrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New AudioSeekPointIndex()
    End Sub

    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim BinaryReader As New IO.BinaryReader(_Stream)
        Dim AudioSeekPointIndex As AudioSeekPointIndex = Me.ID3v2Frame

        ' The four fixed fields come first, then the fractions to the end of the frame.
        AudioSeekPointIndex.IndexedDataStart = BinaryReader.ReadIndexedDataStart
        AudioSeekPointIndex.IndexedDataLength = BinaryReader.ReadIndexedDataLength
        AudioSeekPointIndex.NumberOfIndexPoints = BinaryReader.ReadNumberOfIndexPoints
        AudioSeekPointIndex.BitsPerIndexPoint = BinaryReader.ReadBitsPerIndexPoint
        ' The fractions are read only after the four fixed fields have been consumed. WriteField
        ' writes them last with BinaryWriter.Write, after the same four fields.
        AudioSeekPointIndex.FractionsAtIndex = BinaryReader.ReadField()

        Return AudioSeekPointIndex
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As System.IO.MemoryStream
        Dim AudioSeekPointIndex As AudioSeekPointIndex = _ID3v2Frame

        Dim MemoryStream As New MemoryStream
        Dim BinaryWriter As New BinaryWriter(MemoryStream)

        ' The fixed fields are written in ReadField's order: start, length, number of points, bits
        ' per point.
        BinaryWriter.WriteIndexedDataStart(AudioSeekPointIndex.IndexedDataStart)
        BinaryWriter.WriteIndexedDataLength(AudioSeekPointIndex.IndexedDataLength)
        BinaryWriter.WriteNumberOfIndexPoints(AudioSeekPointIndex.NumberOfIndexPoints)
        BinaryWriter.WriteBitsPerIndexPoint(AudioSeekPointIndex.BitsPerIndexPoint)
        BinaryWriter.Write(AudioSeekPointIndex.FractionsAtIndex)

        Return MemoryStream
    End Function
End Class
#End Region
