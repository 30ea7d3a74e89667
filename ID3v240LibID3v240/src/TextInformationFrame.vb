' Frame classes for the ID3v2.4.0 text information frames

''' <summary>
''' The base of the text information frames: an encoding byte, then the text in that encoding.
''' </summary>
Public MustInherit Class TextInformationFrame
	Inherits ID3v2Frame

	''' <summary>The frame ID is passed by each text frame class.</summary>
	Protected Sub New(ByVal _FrameID As String)
		' The ID goes to the read-only FrameID of ID3v2Frame, so it is fixed for the object's
		' life. ID3v2Writer passes FrameID to ID3v2FrameOperationFactory.Create, so this string
		' decides how the frame is serialized.
		MyBase.New(_FrameID)
	End Sub

#Region "Properties"

	''' <summary>The encoding of Information.</summary>
	Private _TextEncoding As TextEncodingDescriptionByte
	''' <summary>The encoding of Information.</summary>
	Public Property TextEncoding() As TextEncodingDescriptionByte
		Get
			' A new frame holds the field's default value until TextEncoding is set; no encoding
			' is chosen here.
			Return _TextEncoding
		End Get
		Set(ByVal Value As TextEncodingDescriptionByte)
			' Any value is stored as given. Nothing here checks that the chosen encoding can
			' represent the characters in Information.
			_TextEncoding = Value
		End Set
	End Property
	''' <summary>The text, in the encoding TextEncoding names.</summary>
	Private _Information As String
	''' <summary>The text, in the encoding TextEncoding names.</summary>
	Public Property Information() As String
		Get
			' The field has no initializer, so this returns Nothing until Information is set; code
			' reading a frame it built itself should allow for that.
			Return _Information
		End Get
		Set(ByVal Value As String)
			' Kept as a .NET string. It is turned into bytes in the TextEncoding encoding only
			' when the frame is written, by the operation that FrameID selects.
			_Information = Value
		End Set
	End Property

#End Region

End Class

''' <summary>"TIT1"</summary>
Public Class ContentGroupDescription
	Inherits TextInformationFrame

	''' <summary>
	''' Each text frame class has a single parameterless constructor, so every instance of a class
	''' carries the same frame ID and callers cannot pick another.
	''' </summary>
	Sub New()
		MyBase.New("TIT1")
	End Sub

End Class

''' <summary>"TIT2"</summary>
Public Class TitleOrSongnameOrContentDescription
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TIT2")
	End Sub

End Class

''' <summary>"TIT3"</summary>
Public Class SubtitleOrDescriptionRefinement
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TIT3")
	End Sub

End Class

''' <summary>"TALB"</summary>
Public Class AlbumOrMovieOrShowTitle
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TALB")
	End Sub

End Class

''' <summary>"TOAL"</summary>
Public Class OriginalAlbumOrMovieOrShowTitle
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TOAL")
	End Sub

End Class

''' <summary>"TRCK"</summary>
Public Class TrackNumberOrPositionInSet
	Inherits TextInformationFrame

	Sub New()
		' The track position is kept as text; nothing here checks that it is numeric.
		MyBase.New("TRCK")
	End Sub

End Class

''' <summary>"TPOS"</summary>
Public Class PartOfASet
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TPOS")
	End Sub

End Class

''' <summary>"TSST"</summary>
Public Class SetSubtitle
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TSST")
	End Sub

End Class

''' <summary>"TSRC"</summary>
Public Class ISRC
	Inherits TextInformationFrame

	Sub New()
		' The code is kept in Information as text, with no length or format check in this class.
		MyBase.New("TSRC")
	End Sub

End Class

''' <summary>"TPE1"</summary>
Public Class LeadPerformersOrSoloists
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TPE1")
	End Sub

End Class

''' <summary>"TPE2"</summary>
Public Class BandOrOrchestraOrAccompaniment
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TPE2")
	End Sub

End Class

''' <summary>"TPE3"</summary>
Public Class ConductorOrPerformerRefinement
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TPE3")
	End Sub

End Class

''' <summary>"TPE4"</summary>
Public Class InterpretedRemixedOrOtherwiseModifiedBy
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TPE4")
	End Sub

End Class

''' <summary>"TOPE"</summary>
Public Class OriginalArtistsOrPerformers
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TOPE")
	End Sub

End Class

''' <summary>"TEXT"</summary>
Public Class LyricistOrTextWriter
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TEXT")
	End Sub

End Class

''' <summary>"TOLY"</summary>
Public Class OriginalLyricistsOrTextWriters
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TOLY")
	End Sub

End Class

''' <summary>"TCOM"</summary>
Public Class Composer
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TCOM")
	End Sub

End Class

''' <summary>"TMCL"</summary>
Public Class MusicianCreditsList
	Inherits TextInformationFrame

	Sub New()
		' The whole list sits in one string in Information; this class has no members that split
		' it into entries.
		MyBase.New("TMCL")
	End Sub

End Class

''' <summary>"TIPL"</summary>
Public Class InvolvedPeopleList
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TIPL")
	End Sub

End Class

''' <summary>"TENC"</summary>
Public Class EncodedBy
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TENC")
	End Sub

End Class

''' <summary>"TBPM"</summary>
Public Class BPM
	Inherits TextInformationFrame

	Sub New()
		' The tempo stays text; nothing here converts it to a number.
		MyBase.New("TBPM")
	End Sub

End Class

''' <summary>"TLEN"</summary>
Public Class Length
	Inherits TextInformationFrame

	Sub New()
		' The length is stored as text, and this class does no conversion to a numeric duration.
		MyBase.New("TLEN")
	End Sub

End Class

''' <summary>"TKEY"</summary>
Public Class InitialKey
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TKEY")
	End Sub

End Class

''' <summary>"TLAN"</summary>
Public Class Languages
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TLAN")
	End Sub

End Class

''' <summary>"TCON"</summary>
Public Class ContentType
	Inherits TextInformationFrame

	Sub New()
		' The content type stays as the caller's text; this class does no lookup or conversion.
		MyBase.New("TCON")
	End Sub

End Class

''' <summary>"TFLT"</summary>
Public Class FileType
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TFLT")
	End Sub

End Class

''' <summary>"TMED"</summary>
Public Class MediaType
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TMED")
	End Sub

End Class

''' <summary>"TMOO"</summary>
Public Class Mood
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TMOO")
	End Sub

End Class

''' <summary>"TCOP"</summary>
Public Class CopyrightMessage
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TCOP")
	End Sub

End Class

''' <summary>"TPRO"</summary>
Public Class ProducedNotice
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TPRO")
	End Sub

End Class

''' <summary>"TPUB"</summary>
Public Class Publisher
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TPUB")
	End Sub

End Class

''' <summary>"TOWN"</summary>
Public Class FileOwnerOrLicensee
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TOWN")
	End Sub

End Class

''' <summary>"TRSN"</summary>
Public Class InternetRadioStationName
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TRSN")
	End Sub

End Class

''' <summary>"TRSO"</summary>
Public Class InternetRadioStationOwner
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TRSO")
	End Sub

End Class

''' <summary>"TOFN"</summary>
Public Class OriginalFilename
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TOFN")
	End Sub

End Class

''' <summary>"TDLY"</summary>
Public Class PlaylistDelay
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TDLY")
	End Sub

End Class

''' <summary>"TDEN"</summary>
Public Class EncodingTime
	Inherits TextInformationFrame

	Sub New()
		' The time is plain text in Information; nothing here parses it or checks its form.
		MyBase.New("TDEN")
	End Sub

End Class

''' <summary>"TDOR"</summary>
Public Class OriginalReleaseTime
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TDOR")
	End Sub

End Class

''' <summary>"TDRC"</summary>
Public Class RecordingTime
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TDRC")
	End Sub

End Class

''' <summary>"TDRL"</summary>
Public Class ReleaseTime
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TDRL")
	End Sub

End Class

''' <summary>"TDTG"</summary>
Public Class TaggingTime
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TDTG")
	End Sub

End Class

''' <summary>"TSSE"</summary>
Public Class SoftwareOrHardwareAndSettingsUsedForEncoding
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TSSE")
	End Sub

End Class

''' <summary>"TSOA"</summary>
Public Class AlbumSortOrder
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TSOA")
	End Sub

End Class

''' <summary>"TSOP"</summary>
Public Class PerformerSortOrder
	Inherits TextInformationFrame

	Sub New()
		MyBase.New("TSOP")
	End Sub

End Class

''' <summary>"TSOT"</summary>
Public Class TitleSortOrder
	Inherits TextInformationFrame

	Sub New()
		' This class adds nothing beyond its ID. As with every class in this file, all of its
		' state lives in TextInformationFrame and ID3v2Frame.
		MyBase.New("TSOT")
	End Sub

End Class
