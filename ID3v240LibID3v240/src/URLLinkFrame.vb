' Frame classes for the ID3v2.4.0 URL link frames

''' <summary>
''' The base of the URL link frames: a URL, always ISO-8859-1.
''' </summary>
Public MustInherit Class URLLinkFrame
	Inherits ID3v2Frame

	''' <summary>The frame ID is passed by each URL link frame class.</summary>
	Protected Sub New(ByVal _FrameID As String)
		MyBase.New(_FrameID)
	End Sub

#Region "Properties"

	''' <summary>The URL.</summary>
	Private _URL As String
	''' <summary>The URL.</summary>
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

''' <summary>"WCOM"</summary>
Public Class CommercialInformation
	Inherits URLLinkFrame

	Sub New()
		MyBase.New("WCOM")
	End Sub

End Class

''' <summary>"WCOP"</summary>
Public Class CopyrightOrLegalInformation
	Inherits URLLinkFrame

	Sub New()
		MyBase.New("WCOP")
	End Sub

End Class

''' <summary>"WOAF"</summary>
Public Class OfficialAudioFileWebpage
	Inherits URLLinkFrame

	Sub New()
		MyBase.New("WOAF")
	End Sub

End Class

''' <summary>"WOAR"</summary>
Public Class OfficialArtistOrPerformerWebpage
	Inherits URLLinkFrame

	Sub New()
		MyBase.New("WOAR")
	End Sub

End Class

''' <summary>"WOAS"</summary>
Public Class OfficialAudioSourceWebpage
	Inherits URLLinkFrame

	Sub New()
		MyBase.New("WOAS")
	End Sub

End Class

''' <summary>"WORS"</summary>
Public Class OfficialInternetRadioStationHomepage
	Inherits URLLinkFrame

	Sub New()
		MyBase.New("WORS")
	End Sub

End Class

''' <summary>"WPAY"</summary>
Public Class Payment
	Inherits URLLinkFrame

	Sub New()
		MyBase.New("WPAY")
	End Sub

End Class

''' <summary>"WPUB"</summary>
Public Class PublishersOfficialWebpage
	Inherits URLLinkFrame

	Sub New()
		MyBase.New("WPUB")
	End Sub

End Class
