Imports System.Drawing

' Frame classes for the ID3v2.4.0 frames
' "Miscellaneous frames" section

#Region "Miscellaneous frames"

'4.9.4.   Reverb
'
'This is simply a "reverb" effect on the audio
   '
'Structure :
   '
   '=====================================================================
   '
   'Frame ID   = "RVRB"
   '
   'Reverb left (ms)                      $xx xx
   '
   'Reverb right (ms)                     $xx xx
   '
   'Reverb bounces, left                  $xx
   '
   'Reverb bounces, right                 $xx
   '
   'Reverb feedback, left to left         $xx
   '
   'Reverb feedback, left to right        $xx
   '
   'Reverb feedback, right to right       $xx
   '
   'Reverb feedback, right to left        $xx
   '
   'Premix left to right                  $xx
   '
   'Premix right to left                  $xx	
'
Public Class Reverb
	Inherits ID3v2Frame

       ''' <summary>
       ''' The ID passed to the base must stay exactly the four characters shown in the layout
       ''' above. Every frame class in this file follows the same pattern.
       ''' </summary>
       Sub New()
           MyBase.New("RVRB")
       End Sub

#Region "Properties"

	''' <summary>
	''' The value is two bytes of milliseconds in the frame, so at most 65,535 ms. Held as
	''' Object, it is returned exactly as set.
	''' </summary>
	Private _ReverbLeft As Object
	Public Property ReverbLeft() As Object
		Get
			Return CObj(_ReverbLeft)
		End Get
		Set(ByVal Value As Object)
			_ReverbLeft = Value
		End Set
	End Property
	Private _ReverbRight As Object
	Public Property ReverbRight() As Object
		Get
			Return CObj(_ReverbRight)
		End Get
		Set(ByVal Value As Object)
			_ReverbRight = Value
		End Set
	End Property
	''' <summary>
	''' Each one-byte reverb field maps onto Byte, so 0 to 255 is exactly the range the frame
	''' can carry.
	''' </summary>
	Private _ReverbBouncesLeft As Byte
	Public Property ReverbBouncesLeft() As Byte
		Get
			Return _ReverbBouncesLeft
		End Get
		Set(ByVal Value As Byte)
			_ReverbBouncesLeft = Value
		End Set
	End Property
	Private _ReverbBouncesRight As Byte
	Public Property ReverbBouncesRight() As Byte
		Get
			Return _ReverbBouncesRight
		End Get
		Set(ByVal Value As Byte)
			_ReverbBouncesRight = Value
		End Set
	End Property
	Private _ReverbFeedbackLeftToLeft As Byte
	Public Property ReverbFeedbackLeftToLeft() As Byte
		Get
			Return _ReverbFeedbackLeftToLeft
		End Get
		Set(ByVal Value As Byte)
			_ReverbFeedbackLeftToLeft = Value
		End Set
	End Property
	Private _ReverbFeedbackLeftToRight As Byte
	Public Property ReverbFeedbackLeftToRight() As Byte
		Get
			Return _ReverbFeedbackLeftToRight
		End Get
		Set(ByVal Value As Byte)
			_ReverbFeedbackLeftToRight = Value
		End Set
	End Property
	Private _ReverbFeedbackRightToRight As Byte
	Public Property ReverbFeedbackRightToRight() As Byte
		Get
			Return _ReverbFeedbackRightToRight
		End Get
		Set(ByVal Value As Byte)
			_ReverbFeedbackRightToRight = Value
		End Set
	End Property
	Private _ReverbFeedbackRightToLeft As Byte
	Public Property ReverbFeedbackRightToLeft() As Byte
		Get
			Return _ReverbFeedbackRightToLeft
		End Get
		Set(ByVal Value As Byte)
			_ReverbFeedbackRightToLeft = Value
		End Set
	End Property
	Private _PremixLeftToRight As Byte
	Public Property PremixLeftToRight() As Byte
		Get
			Return _PremixLeftToRight
		End Get
		Set(ByVal Value As Byte)
			_PremixLeftToRight = Value
		End Set
	End Property
	Private _PremixRightToLeft As Byte
	Public Property PremixRightToLeft() As Byte
		Get
			Return _PremixRightToLeft
		End Get
		Set(ByVal Value As Byte)
			_PremixRightToLeft = Value
		End Set
	End Property

#End Region

End Class

'4.4.    Attached picture
'
'This frame contains a picture directly related to the audio file.
'Image format is the MIME type [MIME] and subtype [MIMESUB]
'together with a terminating $00 .
'
'After the picture mime type there is one byte described which
'type of picture that is carried in the following data field.
'$00	Other
'$01	32x32 pixels 'file icon' (PNG only)
'$02	Other file icon
'$03	Cover (front)
'$04	Cover (back)
'$05	Leaflet page
'$06	Media (e.g. label side of CD)
'$07	Lead artist/lead performer/soloist
'$08	Artist/performer
'$09	Conductor
'$0A	Band/Orchestra
'$0B	Composer
'$0C	Lyricist/text writer
'$0D	Recording Location
'$0E	During recording
'$0F	During performance
'$10	Movie/video screen capture
'$11	A bright coloured fish
'$12	Illustration
'$13	Band/artist logotype
'$14	Publisher/Studio logotype
'Others may be added in the future
'
'Structure :
'
'<Header for 'Attached picture', ID: "APIC">
'Text encoding      $xx
'MIME type          <text string> $00
'Picture type       $xx
'Description        <text string according to encoding> $00 (00)
'Picture data       <binary data>
'
Public Class AttachedPicture
	Inherits ID3v2Frame

       Sub New()
           MyBase.New("APIC")
       End Sub

#Region "Properties"

	''' <summary>
	''' This applies to Description only. MimeType is always ISO-8859-1 with a single $00
	''' terminator, while Description ends in $00 or $00 00 depending on this value.
	''' </summary>
	Private _TextEncoding As TextEncodingDescriptionByte
	Public Property TextEncoding() As TextEncodingDescriptionByte
		Get
			Return _TextEncoding
		End Get
		Set(ByVal Value As TextEncodingDescriptionByte)
			_TextEncoding = Value
		End Set
	End Property
	Private _MimeType As String
	Public Property MimeType() As String
		Get
			Return _MimeType
		End Get
		Set(ByVal Value As String)
			_MimeType = Value
		End Set
	End Property
	''' <summary>
	''' $01 is restricted to a 32x32 pixel PNG file icon. The other listed values carry no size
	''' or format limit.
	''' </summary>
	Private _PictureType As PictureType
	Public Property PictureType() As PictureType
		Get
			Return _PictureType
		End Get
		Set(ByVal Value As PictureType)
			_PictureType = Value
		End Set
	End Property
	Private _Description As String
	Public Property Description() As String
		Get
			Return _Description
		End Get
		Set(ByVal Value As String)
			_Description = Value
		End Set
	End Property
	''' <summary>
	''' The setter keeps the reference it is given. Image is IDisposable, so disposing the image
	''' elsewhere leaves this frame holding a disposed object.
	''' </summary>
	Private _PictureData As Image
	Public Property PictureData() As Image
		Get
			Return _PictureData
		End Get
		Set(value As Image)
			_PictureData = value
		End Set
	End Property

#End Region

End Class

'4.15.   General encapsulated object
'
'In this frame any type of file can be encapsulated. After the
'header, 'Frame size' and 'Encoding' follows 'MIME type'
'[MIME] represented as as a terminated string encoded with
'ISO-8859-1. The filename is case sensitive and is encoded as
''Encoding'. Then follows a terminated
'content description as represented as a terminated string encoded
'as 'Encoding', and finally the 'encapsulated object' follows.
' 
'There may be more than one "GEOB" frame in each tag,
'but only one with the same content descriptor.
'
'Structure :
'
'=====================================================================
'
'Frame ID   = "GEOB"
'Text encoding                $xx
'MIME type                    <text string> $00
'Filename                     <text string according to encoding> $00 (00)
'Content description          <text string according to  $00 (00)
'                              encoding>
'Encapsulated object          <binary data>	
'
Public Class GeneralEncapsulatedObject
	Inherits ID3v2Frame

       Sub New()
           MyBase.New("GEOB")
       End Sub

#Region "Properties"

	''' <summary>
	''' This governs Filename and ContentDescription. MimeType stays ISO-8859-1 with a single
	''' $00 terminator whatever is chosen here.
	''' </summary>
	Private _TextEncoding As TextEncodingDescriptionByte
	Public Property TextEncoding() As TextEncodingDescriptionByte
		Get
			Return _TextEncoding
		End Get
		Set(ByVal Value As TextEncodingDescriptionByte)
			_TextEncoding = Value
		End Set
	End Property
	Private _MimeType As String
	Public Property MimeType() As String
		Get
			Return _MimeType
		End Get
		Set(ByVal Value As String)
			_MimeType = Value
		End Set
	End Property
	Private _Filename As String
	Public Property Filename() As String
		Get
			Return _Filename
		End Get
		Set(ByVal Value As String)
			_Filename = Value
		End Set
	End Property
	''' <summary>
	''' A tag may carry several GEOB frames but only one per content description, so this string
	''' acts as the frame's key.
	''' </summary>
	Private _ContentDescription As String
	Public Property ContentDescription() As String
		Get
			Return _ContentDescription
		End Get
		Set(ByVal Value As String)
			_ContentDescription = Value
		End Set
	End Property
	''' <summary>
	''' The field is not initialised, so it is Nothing until set. In the frame it takes whatever
	''' bytes remain after the three strings.
	''' </summary>
	Private _EncapsulatedObject() As Byte
	Public Property EncapsulatedObject() As Byte()
		Get
               Return _EncapsulatedObject
		End Get
		Set(ByVal Value As Byte())
               _EncapsulatedObject = Value
		End Set
	End Property

#End Region

End Class

'4.17    Play counter
'
'This is simply a counter of the number of times a file has been
'played. The value is increased by one every time the file begins
'to play. There may only be one "PCNT" frame in each tag.
'If the counter is incremented beyond its capacity, a new byte
'must be added in the beginning of the counter. A way to
'accomplish this is to add a $00 byte at the beginning.
'When the counter reaches all one's, one byte is inserted in
'front of the counter thus forming a data structure of arbitrary
'length. The data in the counter must be handles as a big-endian
'[PRIV] number, meaning that the least significant byte is the
'last byte of the counter.
'
'Structure :
'
'=====================================================================
'
'Frame ID   = "PCNT"
'Count                        $xx xx xx xx (xx ...)
'	
Public Class PlayCounter
	Inherits ID3v2Frame

       Sub New()
           MyBase.New("PCNT")
       End Sub

#Region "Properties"

	''' <summary>
	''' The standard stores this count big-endian in at least four bytes, adding one leading
	''' byte whenever all bytes reach $FF. For example, 300 is $00 00 01 2C, and $FF FF FF FF
	''' plus one becomes $01 00 00 00 00. The property keeps whatever value is set and applies
	''' no width or range rule of its own.
	''' </summary>
	Private _Counter As Object
	Public Property Counter() As Object
		Get
			Return CObj(_Counter)
		End Get
		Set(ByVal Value As Object)
			_Counter = Value
		End Set
	End Property

#End Region

End Class

'4.18    Popularimeter
'
'The purpose of this frame is to specify how good a file is. Many
'interesting uses of this field has been thought of, please use the
''User defined text information' if you want to use it for
'something way cool.
' 
'Structure:
' 
'=====================================================================
'
'Frame ID   = "POPM"
'Email to user                <text string> $00
'Rating                       $xx
'Counter                      $xx xx xx xx (xx ...)
'
'The rating is 1-255 where 1 is worst and 255 is best. 0 is
'unknown. If no personal counter is wanted it may be omitted.
'When the counter reaches all one's, one byte is inserted in
'front of the counter thus forming a data structure of arbitrary
'length. The data is stored exactly as the 'played counter' but
'without the possibility to make the counter longer than 32 bits.
'The 32 bit should never be reached, the client should divide all
'ratings with two (or something else), when the first rating is
'about to reach this point.
'There may be more than one "POPM" frame in each tag,
'but only one with the same email address.
'
Public Class Popularimeter
	Inherits ID3v2Frame

	Sub New()
		MyBase.New("POPM")
	End Sub

#Region "Properties"

	''' <summary>
	''' This acts as the key for the frame: a tag may hold several POPM frames but only one per
	''' email address.
	''' </summary>
	Private _EmailToUser As String
	Public Property EmailToUser() As String
		Get
			Return _EmailToUser
		End Get
		Set(ByVal Value As String)
			_EmailToUser = Value
		End Set
	End Property
	''' <summary>
	''' 1 is worst, 255 is best and 0 means unknown, so Byte covers the whole range with no
	''' unused values.
	''' </summary>
	Private _Rating As Byte
	Public Property Rating() As Byte
		Get
			Return _Rating
		End Get
		Set(ByVal Value As Byte)
			_Rating = Value
		End Set
	End Property
	''' <summary>
	''' This uses the same big-endian layout as the play counter, but it is capped at 32 bits,
	''' so the largest count is 4,294,967,295. The standard asks clients to halve all ratings
	''' before that point. The counter may also be left out of the frame entirely.
	''' </summary>
	Private _Counter As Object
	Public Property Counter() As Object
		Get
			Return CObj(_Counter)
		End Get
		Set(ByVal Value As Object)
			_Counter = Value
		End Set
	End Property

#End Region

End Class

'4.19.   Recommended buffer size
'
'Sometimes the server from which a audio/video stream originates
'is able to determine the most suitable buffer size for a certain
'transmission. If the file is to be transmitted on a network, then
'this information could enhance the audio/video quality by
'minimizing buffer under- and overruns and still provide the
'desired low latency. To achieve this optimal size clients can
'use a recommended buffer size in the audio/video file. The
'buffer size indicates the minimum size the client should expect
'as a buffer. There is also an option to include a flag in the
'stream to allow the client to automatically tear down and
'reopen a connection with the media server in the event of a
'buffer overrun or underrun. If a client can't determine the
'size of its audio/video buffer, this information should be
'ignored.
'
'Structure:
'
'=====================================================================
'
'Frame ID   = "RBUF"
'Buffer size                  $xx xx xx
'Embedded info flag           %0000000x
'Offset to next tag           $xx xx xx xx
'
'There may only be one "RBUF" frame in each tag.
'
Public Class RecommendedBufferSize
	Inherits ID3v2Frame

	Sub New()
		MyBase.New("RBUF")
	End Sub

#Region "Properties"

	''' <summary>
	''' The field is three bytes in the frame, so values above 16,777,215 cannot be written to
	''' it.
	''' </summary>
	Private _BufferSize As Object
	Public Property BufferSize() As Object
		Get
			Return CObj(_BufferSize)
		End Get
		Set(ByVal Value As Object)
			_BufferSize = Value
		End Set
	End Property
	''' <summary>
	''' Only the lowest bit is meaningful (%0000000x). It marks whether the client may tear down
	''' and reopen the connection on a buffer overrun or underrun.
	''' </summary>
	Private _EmbeddedInfoFlag As Object
	Public Property EmbeddedInfoFlag() As Object
		Get
			Return CObj(_EmbeddedInfoFlag)
		End Get
		Set(ByVal Value As Object)
			_EmbeddedInfoFlag = Value
		End Set
	End Property
	''' <summary>
	''' Four unsigned bytes reach 4,294,967,295, which is beyond Integer, so a Long holds the
	''' full range. The getter returns the stored value unchanged.
	''' </summary>
	Private _OffsetToNextTag As Long
	Public Property OffsetToNextTag() As Long
		Get
			Return CLng(_OffsetToNextTag)
		End Get
		Set(ByVal Value As Long)
			_OffsetToNextTag = Value
		End Set
	End Property

#End Region

End Class

'4.12    Audio encryption
'
'This frame indicates if the actual audio stream is encrypted, and
'by whom. Since standardisation of such encrypion scheme is
'beyond this document, all "AENC" frames begin with a
'terminated string with a identifier which is unique and
'registered at the ID3 home page. If no such scheme exists, the
'owner identifier should consist of a email address (or URL)
'where the owner can be reached. If a $01 .. $7F byte or $00
'00 45 50 appears in the data, all the "AENC" shall be
'encrypted.
'If the audio file is encrypted a "AENC" frame MUST
'be present in the tag.
'
'Structure :
'
'=====================================================================
'
'Frame ID   "AENC"
'Owner identifier     <text string> $00
'Preview start        $xx xx
'Preview length       $xx xx
'Encryption info      <binary data>
'
'Possible replacement byte in block body in order to prevent
'false synchronisation:
'
'$00 00    ->   $00 00 00
'$FF       ->   $FF 00
'
'Preview start and Preview length are described in frames or in an
'external file in a way not defined by this document. If no
'Preview start and Preview length is desired, they should be set
'to $00 00. The 'Encryption info' field could contain
'information about how the file was encrypted, which may or may
'not help crack the encryption. The information could also hold
'the session key encrypted with the standard key. If such
'information is stored it MUST be encrypted by the same standard
'that encrypted the audio file itself.
'There may be more than one "AENC"  frames in a tag, but
'only one with the same 'Owner identifier'.
'
Public Class AudioEncryption
	Inherits ID3v2Frame

	Sub New()
		MyBase.New("AENC")
	End Sub

#Region "Properties"

	''' <summary>
	''' The owner identifier must be unique among AENC frames in one tag and is terminated by
	''' $00.
	''' </summary>
	Private _OwnerIdentifier As String
	Public Property OwnerIdentifier() As String
		Get
			Return _OwnerIdentifier
		End Get
		Set(ByVal Value As String)
			_OwnerIdentifier = Value
		End Set
	End Property
	''' <summary>
	''' Preview start and preview length are two bytes each. Setting both to $00 00 means no
	''' preview is wanted.
	''' </summary>
	Private _PreviewStart As Object
	Public Property PreviewStart() As Object
		Get
			Return CObj(_PreviewStart)
		End Get
		Set(ByVal Value As Object)
			_PreviewStart = Value
		End Set
	End Property
	Private _PreviewLength As Object
	Public Property PreviewLength() As Object
		Get
			Return CObj(_PreviewLength)
		End Get
		Set(ByVal Value As Object)
			_PreviewLength = Value
		End Set
	End Property
	''' <summary>
	''' The list is created empty with the frame and the property is read-only, so it is never
	''' Nothing. Callers fill it in place, and an empty list means a zero-length encryption info
	''' field.
	''' </summary>
	Private _EncryptionInfo As New List(Of Byte)()
	Public ReadOnly Property EncryptionInfo() As List(Of Byte)
		Get
			Return _EncryptionInfo
		End Get
	End Property

#End Region

End Class

'4.21.   Linked information
'
'To keep space waste as low as possible this frame may be used
'to link information from another ID3v2 tag that might reside in
'another audio file or alone in a binary file. It is RECOMMENDED
'that this method is only used when the files are stored on a
'CD-ROM or other circumstances when the risk of file
'separation is low. Data should be included from the other tags
'by including those frames in this tag. They must not be linked
'This may and should not be recursive.
'Frame identifier        $xx xx xx xx (four characters)
'URL                     <text string> $00
'ID and additional data  <text string(s)>
'
Public Class LinkedInformation
	Inherits ID3v2Frame

       Sub New()
           MyBase.New("LINK")
       End Sub

#Region "Properties"

	''' <summary>
	''' This holds the four characters of the linked frame's ID.
	''' </summary>
	Private _FrameIdentifier As Object
	Public Property FrameIdentifier() As Object
		Get
			Return CObj(_FrameIdentifier)
		End Get
		Set(ByVal Value As Object)
			_FrameIdentifier = Value
		End Set
	End Property
	Private _URL As String
	Public Property URL() As String
		Get
			Return _URL
		End Get
		Set(ByVal Value As String)
			_URL = Value
		End Set
	End Property
	''' <summary>
	''' This may hold more than one string, placed after the $00 that ends the URL.
	''' </summary>
	Private _IDAndAdditionalData As String
	Public Property IDAndAdditionalData() As String
		Get
			Return _IDAndAdditionalData
		End Get
		Set(ByVal Value As String)
			_IDAndAdditionalData = Value
		End Set
	End Property

#End Region

End Class

'4.22.   Terms of use frame
'
'This frame contains a brief description of the terms of use and
'ownership of the file.
'The 'Text encoding' can be either Unicode (with BOM) or
'ISO-8859-1. The 'Language' field should hold an ISO-639-2
'[ISO-639-2] language code.
'
'Structure :
'
'Frame ID      "USER"
'Text encoding             $xx
'Language                  $xx xx xx
'The actual text           <text string according to encoding>
'
'There may be more than one "USER" frame in a tag, but only
'one with the same language.
'
Public Class TermsOfUseFrame
	Inherits ID3v2Frame

       Sub New()
           MyBase.New("USER")
       End Sub

#Region "Properties"

	''' <summary>
	''' The standard allows only Unicode with BOM or ISO-8859-1 in this frame.
	''' </summary>
	Private _TextEncoding As TextEncodingDescriptionByte
	Public Property TextEncoding() As TextEncodingDescriptionByte
		Get
			Return _TextEncoding
		End Get
		Set(ByVal Value As TextEncodingDescriptionByte)
			_TextEncoding = Value
		End Set
	End Property
	''' <summary>
	''' This holds a three-letter ISO-639-2 code such as "eng". Only one USER frame per language
	''' is allowed in a tag.
	''' </summary>
	Private _Language As String
	Public Property Language() As String
		Get
			Return _Language
		End Get
		Set(ByVal Value As String)
			_Language = Value
		End Set
	End Property
	Private _TheActualText As String
	Public Property TheActualText() As String
		Get
			Return _TheActualText
		End Get
		Set(ByVal Value As String)
			_TheActualText = Value
		End Set
	End Property

#End Region

End Class

'4.23.   Ownership frame
'
'The ownership frame might be used as a reminder of a
'purchase or as a proof of purchase for a file in the same way
'as the 'Commercial frame' except it also indicates the owner
'of the file. There may only be one "OWNE" frame in a tag.
'
'Structure:
'
'=====================================================================
'
'Frame ID   =          "OWNE"
'Text encoding              $xx
'Price paid                 <text string> $00
'Date of purch.             <text string>
   'Seller                     <text string according to encoding>
'
Public Class OwnershipFrame
	Inherits ID3v2Frame

       Sub New()
           MyBase.New("OWNE")
       End Sub

#Region "Properties"

	''' <summary>
	''' This applies to Seller only. PricePaid is a plain $00-terminated string whatever is
	''' chosen here.
	''' </summary>
	Private _TextEncoding As TextEncodingDescriptionByte
	Public Property TextEncoding() As TextEncodingDescriptionByte
		Get
			Return _TextEncoding
		End Get
		Set(ByVal Value As TextEncodingDescriptionByte)
			_TextEncoding = Value
		End Set
	End Property
	Private _PricePaid As String
	Public Property PricePaid() As String
		Get
			Return _PricePaid
		End Get
		Set(ByVal Value As String)
			_PricePaid = Value
		End Set
	End Property
	Private _DateOfPurch_ As String
	Public Property DateOfPurch_() As String
		Get
			Return _DateOfPurch_
		End Get
		Set(ByVal Value As String)
			_DateOfPurch_ = Value
		End Set
	End Property
	Private _Seller As String
	Public Property Seller() As String
		Get
			Return _Seller
		End Get
		Set(ByVal Value As String)
			_Seller = Value
		End Set
	End Property

#End Region

End Class

'4.25.   Commercial frame
'
'This frame enables several competing offers in the same tag by
'bundling all needed information. That makes this frame rather
'complex but it's an easier solution than if one tries to achieve
'the same result with only one frame per offer.
'
'The frame begins, after frame ID, size and encoding, with a
'price string." is formatted as : <3 letter currency code><value>.
'For Euro <currency code>" is "EUR". The "value" can be
'separated by a decimal '.' or a ',', but the symbol should not
'be included. If multiple prices are listed these should be
'separated with a "/" symbol. Next is a date string in the format
'"YYYYMMDD" giving the last valid date. After that follows
'a contact URL with information where the file can be purchased.
'When the URL field ends there is one byte to describing how
'the file is received after a purchase:
'
'$00	Other
'$01	Standard CD album with other songs
'$02	Compressed audio on CD
'$03	File over the Internet
'$04	Stream over the Internet
'$05	As note sheets
'$06	As note sheets in a book with other sheets
'$07	Music on other media
'$08	Non-musical merchandise
'
'That is followed by null-terminated strings with tag for the
'seller name and a short description. After this follows the
'MIME type and subtype [MIME] of the "Seller
'logotype", which is represented by as many bytes as left in
'the frame. When used with a ID3v2 tag version less than
'4.0.0, Seller Logo is only valid in group tags ("GRP1") as
'specified by this document.
'
'Structure :
'
'=====================================================================
'
'Frame ID   =          "COMR"
'Text encoding                 $xx
'Price string                  <text string> $00
'Valid until                   <text string>
'Contact URL                   <text string> $00
'Received as                   $xx
'Name of seller                <text string according to encoding> $00 (00)
'Description                   <text string according to encoding> $00 (00)
'Picture MIME type             <string> $00
'Seller logo                   <binary data>
'
'There may be more than one "COMR" frame in a tag, but the
'same "GRP1" Price string, Seller name and Descriptionshould
'only appear once. Seller logo is only valid in group tags, as
'specified in this document, when used with a ID3v2 tag version
'less than 4.0.0.
'
Public Class CommercialFrame
	Inherits ID3v2Frame

       Sub New()
           MyBase.New("COMR")
       End Sub

#Region "Properties"

	Private _TextEncoding As TextEncodingDescriptionByte
	Public Property TextEncoding() As TextEncodingDescriptionByte
		Get
			Return _TextEncoding
		End Get
		Set(ByVal Value As TextEncodingDescriptionByte)
			_TextEncoding = Value
		End Set
	End Property
	''' <summary>
	''' The format is a three-letter currency code followed by the value, with several prices
	''' separated by "/", for example "EUR12.50/USD14.00". The currency symbol itself is not
	''' included.
	''' </summary>
	Private _PriceString As String
	Public Property PriceString() As String
		Get
			Return _PriceString
		End Get
		Set(ByVal Value As String)
			_PriceString = Value
		End Set
	End Property
	''' <summary>
	''' This is a date string in the form YYYYMMDD giving the last valid day. Unlike the strings
	''' around it, it has no $00 terminator in the layout above.
	''' </summary>
	Private _ValidUntil As String
	Public Property ValidUntil() As String
		Get
			Return _ValidUntil
		End Get
		Set(ByVal Value As String)
			_ValidUntil = Value
		End Set
	End Property
	Private _ContactURL As String
	Public Property ContactURL() As String
		Get
			Return _ContactURL
		End Get
		Set(ByVal Value As String)
			_ContactURL = Value
		End Set
	End Property
	''' <summary>
	''' This is one byte in the frame, and $00 to $08 are the values listed above.
	''' </summary>
	Private _ReceivedAs As ReceivedAs
	Public Property ReceivedAs() As ReceivedAs
		Get
			Return _ReceivedAs
		End Get
		Set(ByVal Value As ReceivedAs)
			_ReceivedAs = Value
		End Set
	End Property
	Private _NameOfSeller As String
	Public Property NameOfSeller() As String
		Get
			Return _NameOfSeller
		End Get
		Set(ByVal Value As String)
			_NameOfSeller = Value
		End Set
	End Property
	Private _Description As String
       Public Property Description() As String
           Get
               Return _Description
           End Get
           Set(ByVal Value As String)
               _Description = Value
           End Set
       End Property

       Private _PictureMIMEType As String
       ''' <summary>MIME type and subtype of the seller logo</summary>
       Public Property PictureMIMEType() As String
           Get
               Return _PictureMIMEType
           End Get
           Set(ByVal Value As String)
               _PictureMIMEType = Value
           End Set
       End Property

	''' <summary>
	''' The logo fills the rest of the frame after the MIME type, so it has no terminator and
	''' must come last. PictureMIMEType says how to read it. The list is never Nothing, and
	''' empty means no logo bytes.
	''' </summary>
	Private _SellerLogo As New List(Of Byte)()
	Public ReadOnly Property SellerLogo() As List(Of Byte)
		Get
			Return _SellerLogo
		End Get
	End Property

#End Region

End Class

'4.26.   Encryption method registration
'
'In order to ensure that all settings are readable to an application
'that meets the minimal requirements the encryption is
'registered. Only one method of each symbol is allowed in an
'ID3v2 tag.
'
'The 'Owner identifier' is a null-terminated string with a URL
'containing an email address, or a link to a location where an
'email address can be found, that belongs to the organisation
'responsible for this specific encryption method. Questions
'regarding the encryption method should be sent to that email
'address. The 'Owner identifier' may contain a binary data with
'$00 values in which case a text string must be present to
'describe the content for human readers. All character
'values < $20 is reserved identifiers.
'
'Encryption method registrations should if possible be
'registered in both the enclosing file and in the tag. Compression
'should be used on the registration, but it must never be
'encrypted, since an encrypted registration is pointless.
'
'The first byte in the frame is also a symbol that is used in
'other frames to point out what encryption method that has been
'used. All URL link frames may not be encrypted and therefore
'no symbol is needed. The frame is then followed by the
'encryption specific data. That data could be the complete
'decryption key or a certificate. The length of the field could be
'found by extending the field until the end of the frame, [Frame
'Structure]. The symbol values must be between $80 and $F0.
'
'Binary data is encoded in the same way as in the ' frame.
'
'Structure :
'
'=====================================================================
'
'Frame ID   =          "ENCR"
'Owner identifier     <text string> $00
'Method symbol        $xx
'Encryption data      <binary data>	
'
'There may be more than one "ENCR" frames in a tag, but
'only one containing the same symbol and only one containing the
'same owner identifier.
'
Public Class EncryptionMethodRegistration
	Inherits ID3v2Frame

       Sub New()
           MyBase.New("ENCR")
       End Sub

#Region "Properties"

	Private _OwnerIdentifier As String
	Public Property OwnerIdentifier() As String
		Get
			Return _OwnerIdentifier
		End Get
		Set(ByVal Value As String)
			_OwnerIdentifier = Value
		End Set
	End Property
	''' <summary>
	''' Other frames refer to this encryption method by this symbol. The standard limits it to
	''' $80 through $F0 and allows each symbol only once among ENCR frames in a tag.
	''' </summary>
	Private _MethodSymbol As Byte
	Public Property MethodSymbol() As Byte
		Get
			Return _MethodSymbol
		End Get
		Set(ByVal Value As Byte)
			_MethodSymbol = Value
		End Set
	End Property
	''' <summary>
	''' The data fills the rest of the frame after the symbol and may hold a complete decryption
	''' key or a certificate. The list is never Nothing.
	''' </summary>
	Private _EncryptionData As New List(Of Byte)()
	Public ReadOnly Property EncryptionData() As List(Of Byte)
		Get
			Return _EncryptionData
		End Get
	End Property

#End Region

End Class

'4.27.   Group identification registration
'
'This frame enables grouping of otherwise unrelated files. The
'usage can be to tie together all tags for a certain album, thus
'enabling a client program to process the whole album in the way
'the user wants it.
'The 'Owner identifier' is a null-terminated string with a URL
'containing an email address, or a link to a location where an
'email address can be found, that belongs to the organisation
'responsible for this grouping. Questions regarding the grouping
'should be sent to the indicated email address. The 'Owner
'identifier' may contain a binary data with $00 values in which
'case a text string must be present to describe the content for
'human readers. All character values < $20 is reserved
'identifiers.
'If a group is to be identified it is necessary to use some
'connected criterias that group together files. This may be an
'album or an event or something completely different. This ID
'makes it possible to divide on criterias. This value may also be
'symbolised to make the tag smaller. This is done in the same
'way as an Encryption method symbol in the ' frame and
'therefore the same rules apply. Also in this case there is a need
'for registration of the symbol in a tag, or a file belonging to the
'tag, using this frame. One symbol feature, not found in the
'' frame, is the extension of the ID with group dependant
'data including any $00 bytes.
'
'Structure :
'
'=====================================================================
'
'Frame ID   =          "GRID"
'Owner identifier     <text string> $00
'Group symbol         $xx
'Group dependent data <binary data>
'
'There may be more than one "GRID" frames in a tag, but
'only one containing the same symbol and only one containing the
'same owner identifier.
'
Public Class GroupIdentificationRegistration
	Inherits ID3v2Frame

       Sub New()
           MyBase.New("GRID")
       End Sub

#Region "Properties"

	Private _OwnerIdentifier As String
	Public Property OwnerIdentifier() As String
		Get
			Return _OwnerIdentifier
		End Get
		Set(ByVal Value As String)
			_OwnerIdentifier = Value
		End Set
	End Property
	''' <summary>
	''' The same $80 through $F0 rule as the encryption method symbol applies. Each symbol may
	''' appear in only one GRID frame per tag.
	''' </summary>
	Private _GroupSymbol As Byte
	Public Property GroupSymbol() As Byte
		Get
			Return _GroupSymbol
		End Get
		Set(ByVal Value As Byte)
			_GroupSymbol = Value
		End Set
	End Property
	''' <summary>
	''' Unlike the owner identifier, this data may contain $00 bytes, since it runs to the end
	''' of the frame. The list is never Nothing.
	''' </summary>
	Private _GroupDependentData As New List(Of Byte)()
	Public ReadOnly Property GroupDependentData() As List(Of Byte)
		Get
			Return _GroupDependentData
		End Get
	End Property

#End Region

End Class

'4.28.   Private frame
'
'This frame is used to contain information from a software
'producer that its program uses and does not fit into the other
'frames. The frame consists of an 'Owner identifier' string and
'the binary data. The 'Owner identifier' is a null-terminated
'string with a URL containing an email address, or a link to a
'location where an email address can be found, that belongs to
'the organisation responsible for this frame. Questions regarding
'the frame should be sent to the indicated email address. The
''Owner identifier' may contain a binary data with $00 values
'in which case a text string must be present to describe the
'content for human readers. All character values < $20 is
'reserved identifiers.
'
'Structure :
'
'=====================================================================
'
'Frame ID      =          "PRIV"
'Owner identifier        <text string> $00
'The private data        <binary data>
'
'There may be more than one "PRIV" frame in a tag, but
'only with differing contents.
'
Public Class [PrivateFrame]
	Inherits ID3v2Frame

       Sub New()
           MyBase.New("PRIV")
       End Sub

#Region "Properties"

	''' <summary>
	''' The identifier is $00-terminated in the frame. Character values below $20 are reserved.
	''' </summary>
	Private _OwnerIdentifier As String
	Public Property OwnerIdentifier() As String
		Get
			Return _OwnerIdentifier
		End Get
		Set(ByVal Value As String)
			_OwnerIdentifier = Value
		End Set
	End Property
	''' <summary>
	''' The data runs to the end of the frame, so no terminator applies and $00 bytes are
	''' allowed. Several PRIV frames may share an owner only if their contents differ. The list
	''' is never Nothing.
	''' </summary>
	Private _ThePrivateData As New List(Of Byte)()
	Public ReadOnly Property ThePrivateData() As List(Of Byte)
		Get
			Return _ThePrivateData
		End Get
	End Property

#End Region

End Class

'4.29.   Signature frame
'
'This frame enables a group of tags, which is not nec. already
'grouped in a "GRID", to form a group of tags with a
'"GRID" without modifying the tags. One possible
'application could be to sign tags with a key and using the
'verifiers to determine what tags that can be used together and by
'whom. This kind of grouping supersedes the "GRID"
'and should be used on a group of tags that aren't grouped with
'the "GRID".
'Structure :
'
'Frame ID      = "SIGN"
'Group symbol          $xx
'Signature             <binary data>
'
'There may be more than one "SIGN" frames in a tag, but
'only one containing the same symbol.
'
Public Class SignatureFrame
	Inherits ID3v2Frame

       Sub New()
           MyBase.New("SIGN")
       End Sub

#Region "Properties"

	''' <summary>
	''' This refers to a group symbol, and a tag may hold only one SIGN frame per symbol.
	''' </summary>
	Private _GroupSymbol As Byte
	Public Property GroupSymbol() As Byte
		Get
			Return _GroupSymbol
		End Get
		Set(ByVal Value As Byte)
			_GroupSymbol = Value
		End Set
	End Property
	''' <summary>
	''' The signature runs to the end of the frame after the one-byte group symbol. The list is
	''' never Nothing.
	''' </summary>
	Private _Signature As New List(Of Byte)()
	Public ReadOnly Property Signature() As List(Of Byte)
		Get
			Return _Signature
		End Get
	End Property

#End Region

End Class

'4.30.   Seek frame
'
'To make the search for "MP3Header"s more exact this
'frame can be used. It indicates the minimum amount of bytes to
'search to find a "MP3Header" and still being left with a
''. By cutting out any "MP3Header" that comes
'within the indicated amount of bytes you will be left with a tag
' what is guaranteed to end with a . The searching should be
'done "backwards".
'
'Structure:
'
'=====================================================================
'
'Frame ID      =       "SEEK"
'Minimum offset to next tag       $xx xx xx xx
'
'There may only be one "SEEK" frame in a tag.
'
Public Class SeekFrame
	Inherits ID3v2Frame

       Sub New()
           MyBase.New("SEEK")
       End Sub

#Region "Properties"

	''' <summary>
	''' Four unsigned bytes reach 4,294,967,295, which a Long holds and an Integer would not.
	''' There may be only one SEEK frame in a tag.
	''' </summary>
	Private _MinimumOffsetToNextTag As Long
	Public Property MinimumOffsetToNextTag() As Long
		Get
			Return _MinimumOffsetToNextTag
		End Get
		Set(ByVal Value As Long)
			_MinimumOffsetToNextTag = Value
		End Set
	End Property

#End Region

End Class

#End Region

#Region "Unknown frames"

''' <summary>
''' This class holds a frame whose ID has no class of its own and keeps the frame body as raw
''' bytes.
''' </summary>
Public Class UndeclaredID3v2Frame
	Inherits ID3v2Frame

	''' <summary>
	''' The constructor is Friend, so only this library creates these frames. The ID is passed
	''' to the base unchanged, so the frame keeps whatever ID it was given.
	''' </summary>
	Friend Sub New(ByVal _FrameID As String)
		MyBase.New(_FrameID)
	End Sub

#Region "Properties"

	''' <summary>
	''' The stream is created with the frame and the property is read-only, so it is never
	''' Nothing. After writing, Position sits at the end of the data, so set it back to 0 before
	''' reading.
	''' </summary>
	Private _Field As New System.IO.MemoryStream
	'unknown frame
	Public ReadOnly Property Field() As System.IO.MemoryStream
		Get
			Return _Field
		End Get
	End Property

#End Region

End Class

#End Region
