' Frame classes for the other ID3v2.4.0 frames that have an operation

''' <summary>
''' User defined text information frame. ID "TXXX".
''' </summary>
Public Class UserDefinedTextInformationFrame
	Inherits ID3v2Frame

	Sub New()
		MyBase.New("TXXX")
	End Sub

#Region "Properties"

	''' <summary>The encoding of Description and Value.</summary>
	Private _TextEncoding As TextEncodingDescriptionByte
	''' <summary>The encoding of Description and Value.</summary>
	Public Property TextEncoding() As TextEncodingDescriptionByte
		Get
			Return _TextEncoding
		End Get
		Set(ByVal Value As TextEncodingDescriptionByte)
			_TextEncoding = Value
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
	Private _Value As String
	Public Property Value() As String
		Get
			Return _Value
		End Get
		Set(ByVal Value As String)
			_Value = Value
		End Set
	End Property

#End Region

End Class

''' <summary>
''' User defined URL link frame. ID "WXXX".
''' </summary>
Public Class UserDefinedUrlLinkFrame
	Inherits ID3v2Frame

	Sub New()
		MyBase.New("WXXX")
	End Sub

#Region "Properties"

	''' <summary>The encoding of Description; URL is always ISO-8859-1.</summary>
	Private _TextEncoding As TextEncodingDescriptionByte
	''' <summary>The encoding of Description; URL is always ISO-8859-1.</summary>
	Public Property TextEncoding() As TextEncodingDescriptionByte
		Get
			Return _TextEncoding
		End Get
		Set(ByVal Value As TextEncodingDescriptionByte)
			_TextEncoding = Value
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
	Private _URL As String
	Public Property URL() As String
		Get
			Return _URL
		End Get
		Set(ByVal Value As String)
			_URL = Value
		End Set
	End Property

#End Region

End Class

''' <summary>
''' Unique file identifier. ID "UFID".
''' </summary>
Public Class UniqueFileIdentifier
	Inherits ID3v2Frame

	Sub New()
		MyBase.New("UFID")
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
	''' <summary>Up to 64 bytes of binary data.</summary>
	Private _Identifier As Byte()
	''' <summary>Up to 64 bytes of binary data.</summary>
	Public Property Identifier() As Byte()
		Get
			Return _Identifier
		End Get
		Set(ByVal Value As Byte())
			_Identifier = Value
		End Set
	End Property

#End Region

End Class

''' <summary>
''' Music CD identifier. ID "MCDI".
''' </summary>
Public Class MusicCDIdentifier
	Inherits ID3v2Frame

	Sub New()
		MyBase.New("MCDI")
	End Sub

#Region "Properties"

	''' <summary>The table of contents of the CD.</summary>
	Private _CDTOC As Byte()
	''' <summary>The table of contents of the CD.</summary>
	Public Property CDTOC() As Byte()
		Get
			Return _CDTOC
		End Get
		Set(ByVal Value As Byte())
			_CDTOC = Value
		End Set
	End Property

#End Region

End Class

''' <summary>
''' Synchronised tempo codes. ID "SYTC".
''' </summary>
Public Class SynchronisedTempoCodes
	Inherits ID3v2Frame

	Sub New()
		MyBase.New("SYTC")
	End Sub

#Region "Properties"

	Private _TimeStampFormat As TimeStampFormat
	Public Property TimeStampFormat() As TimeStampFormat
		Get
			Return _TimeStampFormat
		End Get
		Set(ByVal Value As TimeStampFormat)
			_TimeStampFormat = Value
		End Set
	End Property
	Private _TempoData As Byte()
	Public Property TempoData() As Byte()
		Get
			Return _TempoData
		End Get
		Set(ByVal Value As Byte())
			_TempoData = Value
		End Set
	End Property

#End Region

End Class

''' <summary>
''' Unsynchronised lyrics/text transcription. ID "USLT".
''' </summary>
Public Class UnsynchronisedLyricsOrTextTranscription
	Inherits ID3v2Frame

	Sub New()
		MyBase.New("USLT")
	End Sub

#Region "Properties"

	''' <summary>The encoding of ContentDescriptor and LyricsOrText.</summary>
	Private _TextEncoding As TextEncodingDescriptionByte
	''' <summary>The encoding of ContentDescriptor and LyricsOrText.</summary>
	Public Property TextEncoding() As TextEncodingDescriptionByte
		Get
			Return _TextEncoding
		End Get
		Set(ByVal Value As TextEncodingDescriptionByte)
			_TextEncoding = Value
		End Set
	End Property
	''' <summary>Three characters, ISO-639-2.</summary>
	Private _Language As String
	''' <summary>Three characters, ISO-639-2.</summary>
	Public Property Language() As String
		Get
			Return _Language
		End Get
		Set(ByVal Value As String)
			_Language = Value
		End Set
	End Property
	Private _ContentDescriptor As String
	Public Property ContentDescriptor() As String
		Get
			Return _ContentDescriptor
		End Get
		Set(ByVal Value As String)
			_ContentDescriptor = Value
		End Set
	End Property
	Private _LyricsOrText As String
	Public Property LyricsOrText() As String
		Get
			Return _LyricsOrText
		End Get
		Set(ByVal Value As String)
			_LyricsOrText = Value
		End Set
	End Property

#End Region

End Class

''' <summary>
''' Synchronised lyrics/text. ID "SYLT".
''' </summary>
Public Class SynchronisedLyricsOrText
	Inherits ID3v2Frame

	Sub New()
		MyBase.New("SYLT")
	End Sub

#Region "Properties"

	''' <summary>The encoding of ContentDescriptor.</summary>
	Private _TextEncoding As TextEncodingDescriptionByte
	''' <summary>The encoding of ContentDescriptor.</summary>
	Public Property TextEncoding() As TextEncodingDescriptionByte
		Get
			Return _TextEncoding
		End Get
		Set(ByVal Value As TextEncodingDescriptionByte)
			_TextEncoding = Value
		End Set
	End Property
	''' <summary>Three characters, ISO-639-2.</summary>
	Private _Language As String
	''' <summary>Three characters, ISO-639-2.</summary>
	Public Property Language() As String
		Get
			Return _Language
		End Get
		Set(ByVal Value As String)
			_Language = Value
		End Set
	End Property
	Private _TimeStampFormat As TimeStampFormat
	Public Property TimeStampFormat() As TimeStampFormat
		Get
			Return _TimeStampFormat
		End Get
		Set(ByVal Value As TimeStampFormat)
			_TimeStampFormat = Value
		End Set
	End Property
	Private _ContentType As ContentTypeEnum
	Public Property ContentType() As ContentTypeEnum
		Get
			Return _ContentType
		End Get
		Set(ByVal Value As ContentTypeEnum)
			_ContentType = Value
		End Set
	End Property
	Private _ContentDescriptor As String
	Public Property ContentDescriptor() As String
		Get
			Return _ContentDescriptor
		End Get
		Set(ByVal Value As String)
			_ContentDescriptor = Value
		End Set
	End Property

#End Region

End Class

''' <summary>
''' Comments. ID "COMM".
''' </summary>
Public Class Comments
	Inherits ID3v2Frame

	Sub New()
		MyBase.New("COMM")
	End Sub

#Region "Properties"

	''' <summary>The encoding of ShortContentDescrip_ and TheActualText.</summary>
	Private _TextEncoding As TextEncodingDescriptionByte
	''' <summary>The encoding of ShortContentDescrip_ and TheActualText.</summary>
	Public Property TextEncoding() As TextEncodingDescriptionByte
		Get
			Return _TextEncoding
		End Get
		Set(ByVal Value As TextEncodingDescriptionByte)
			_TextEncoding = Value
		End Set
	End Property
	''' <summary>Three characters, ISO-639-2.</summary>
	Private _Language As String
	''' <summary>Three characters, ISO-639-2.</summary>
	Public Property Language() As String
		Get
			Return _Language
		End Get
		Set(ByVal Value As String)
			_Language = Value
		End Set
	End Property
	Private _ShortContentDescrip_ As String
	Public Property ShortContentDescrip_() As String
		Get
			Return _ShortContentDescrip_
		End Get
		Set(ByVal Value As String)
			_ShortContentDescrip_ = Value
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

''' <summary>
''' Event timing codes. ID "ETCO".
''' </summary>
Public Class EventTimingCodes
	Inherits ID3v2Frame

	Sub New()
		MyBase.New("ETCO")
	End Sub

#Region "Properties"

	Private _TimeStampFormat As TimeStampFormat
	Public Property TimeStampFormat() As TimeStampFormat
		Get
			Return _TimeStampFormat
		End Get
		Set(ByVal Value As TimeStampFormat)
			_TimeStampFormat = Value
		End Set
	End Property
	''' <summary>The events: each a type of event byte and a four-byte time stamp.</summary>
	Private _EventData As Byte() = {}
	''' <summary>The events: each a type of event byte and a four-byte time stamp.</summary>
	Public Property EventData() As Byte()
		Get
			Return _EventData
		End Get
		Set(ByVal Value As Byte())
			_EventData = Value
		End Set
	End Property

#End Region

End Class

''' <summary>
''' MPEG location lookup table. ID "MLLT".
''' </summary>
Public Class MPEGLocationLookupTable
	Inherits ID3v2Frame

	Sub New()
		MyBase.New("MLLT")
	End Sub

#Region "Properties"

	''' <summary>Two bytes.</summary>
	Private _MPEGFramesBetweenReference As Integer
	''' <summary>Two bytes.</summary>
	Public Property MPEGFramesBetweenReference() As Integer
		Get
			Return _MPEGFramesBetweenReference
		End Get
		Set(ByVal Value As Integer)
			_MPEGFramesBetweenReference = Value
		End Set
	End Property
	''' <summary>Three bytes.</summary>
	Private _BytesBetweenReference As Integer
	''' <summary>Three bytes.</summary>
	Public Property BytesBetweenReference() As Integer
		Get
			Return _BytesBetweenReference
		End Get
		Set(ByVal Value As Integer)
			_BytesBetweenReference = Value
		End Set
	End Property
	''' <summary>Three bytes.</summary>
	Private _MillisecondsBetweenReference As Integer
	''' <summary>Three bytes.</summary>
	Public Property MillisecondsBetweenReference() As Integer
		Get
			Return _MillisecondsBetweenReference
		End Get
		Set(ByVal Value As Integer)
			_MillisecondsBetweenReference = Value
		End Set
	End Property
	Private _BitsForBytesDeviation As Byte
	Public Property BitsForBytesDeviation() As Byte
		Get
			Return _BitsForBytesDeviation
		End Get
		Set(ByVal Value As Byte)
			_BitsForBytesDeviation = Value
		End Set
	End Property
	Private _BitsForMillisecondsDeviation As Byte
	Public Property BitsForMillisecondsDeviation() As Byte
		Get
			Return _BitsForMillisecondsDeviation
		End Get
		Set(ByVal Value As Byte)
			_BitsForMillisecondsDeviation = Value
		End Set
	End Property
	''' <summary>The deviations in bytes and in milliseconds, packed in the bits given above.</summary>
	Private _Deviations As Byte() = {}
	''' <summary>The deviations in bytes and in milliseconds, packed in the bits given above.</summary>
	Public Property Deviations() As Byte()
		Get
			Return _Deviations
		End Get
		Set(ByVal Value As Byte())
			_Deviations = Value
		End Set
	End Property

#End Region

End Class

''' <summary>
''' Relative volume adjustment (2). ID "RVA2".
''' </summary>
Public Class RelativeVolumeAdjustment2
	Inherits ID3v2Frame

	Sub New()
		MyBase.New("RVA2")
	End Sub

#Region "Properties"

	Private _Identification As String
	Public Property Identification() As String
		Get
			Return _Identification
		End Get
		Set(ByVal Value As String)
			_Identification = Value
		End Set
	End Property
	''' <summary>Each channel: type of channel, volume adjustment, bits representing peak and peak volume.</summary>
	Private _ChannelData As Byte() = {}
	''' <summary>Each channel: type of channel, volume adjustment, bits representing peak and peak volume.</summary>
	Public Property ChannelData() As Byte()
		Get
			Return _ChannelData
		End Get
		Set(ByVal Value As Byte())
			_ChannelData = Value
		End Set
	End Property

#End Region

End Class

''' <summary>
''' Equalisation (2). ID "EQU2".
''' </summary>
Public Class Equalisation2
	Inherits ID3v2Frame

	Sub New()
		MyBase.New("EQU2")
	End Sub

#Region "Properties"

	Private _InterpolationMethod As InterpolationMethod
	Public Property InterpolationMethod() As InterpolationMethod
		Get
			Return _InterpolationMethod
		End Get
		Set(ByVal Value As InterpolationMethod)
			_InterpolationMethod = Value
		End Set
	End Property
	Private _Identification As String
	Public Property Identification() As String
		Get
			Return _Identification
		End Get
		Set(ByVal Value As String)
			_Identification = Value
		End Set
	End Property
	''' <summary>Each point: a two-byte frequency and a two-byte volume adjustment.</summary>
	Private _AdjustmentPoints As Byte() = {}
	''' <summary>Each point: a two-byte frequency and a two-byte volume adjustment.</summary>
	Public Property AdjustmentPoints() As Byte()
		Get
			Return _AdjustmentPoints
		End Get
		Set(ByVal Value As Byte())
			_AdjustmentPoints = Value
		End Set
	End Property

#End Region

End Class

''' <summary>
''' Position synchronisation frame. ID "POSS".
''' </summary>
Public Class PositionSynchronisationFrame
	Inherits ID3v2Frame

	Sub New()
		MyBase.New("POSS")
	End Sub

#Region "Properties"

	Private _TimeStampFormat As TimeStampFormat
	Public Property TimeStampFormat() As TimeStampFormat
		Get
			Return _TimeStampFormat
		End Get
		Set(ByVal Value As TimeStampFormat)
			_TimeStampFormat = Value
		End Set
	End Property
	''' <summary>The position, big-endian.</summary>
	Private _Position As Byte() = {}
	''' <summary>The position, big-endian.</summary>
	Public Property Position() As Byte()
		Get
			Return _Position
		End Get
		Set(ByVal Value As Byte())
			_Position = Value
		End Set
	End Property

#End Region

End Class

''' <summary>
''' Audio seek point index. ID "ASPI".
''' </summary>
Public Class AudioSeekPointIndex
	Inherits ID3v2Frame

	Sub New()
		MyBase.New("ASPI")
	End Sub

#Region "Properties"

	''' <summary>Four bytes.</summary>
	Private _IndexedDataStart As Long
	''' <summary>Four bytes.</summary>
	Public Property IndexedDataStart() As Long
		Get
			Return _IndexedDataStart
		End Get
		Set(ByVal Value As Long)
			_IndexedDataStart = Value
		End Set
	End Property
	''' <summary>Four bytes.</summary>
	Private _IndexedDataLength As Long
	''' <summary>Four bytes.</summary>
	Public Property IndexedDataLength() As Long
		Get
			Return _IndexedDataLength
		End Get
		Set(ByVal Value As Long)
			_IndexedDataLength = Value
		End Set
	End Property
	''' <summary>Two bytes.</summary>
	Private _NumberOfIndexPoints As Integer
	''' <summary>Two bytes.</summary>
	Public Property NumberOfIndexPoints() As Integer
		Get
			Return _NumberOfIndexPoints
		End Get
		Set(ByVal Value As Integer)
			_NumberOfIndexPoints = Value
		End Set
	End Property
	Private _BitsPerIndexPoint As Byte
	Public Property BitsPerIndexPoint() As Byte
		Get
			Return _BitsPerIndexPoint
		End Get
		Set(ByVal Value As Byte)
			_BitsPerIndexPoint = Value
		End Set
	End Property
	''' <summary>One fraction for each index point, in the bits per index point.</summary>
	Private _FractionsAtIndex As Byte() = {}
	''' <summary>One fraction for each index point, in the bits per index point.</summary>
	Public Property FractionsAtIndex() As Byte()
		Get
			Return _FractionsAtIndex
		End Get
		Set(ByVal Value As Byte())
			_FractionsAtIndex = Value
		End Set
	End Property

#End Region

End Class
