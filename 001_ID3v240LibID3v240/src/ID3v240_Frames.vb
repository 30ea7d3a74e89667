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
