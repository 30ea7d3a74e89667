''' <summary>
''' The base of every frame class. It holds the frame ID, the size and the flags of the frame
''' header, and the ID3v2Frames that holds the frame.
''' </summary>
Public MustInherit Class ID3v2Frame

	''' <summary>The frame ID passed by the frame class, for example "RVRB".</summary>
	Protected Sub New(ByVal _FrameID As String)
		Me._FrameID = _FrameID
	End Sub

#Region "Frame header"

	''' <summary>Four characters, A to Z and 0 to 9.</summary>
	Private _FrameID As String
	''' <summary>Four characters, A to Z and 0 to 9.</summary>
	Public ReadOnly Property FrameID As String
		Get
			Return _FrameID
		End Get
	End Property

	''' <summary>Will be set automatically when serializing: the byte length of the frame body.</summary>
	Private _Size As Integer
	''' <summary>Will be set automatically when serializing: the byte length of the frame body.</summary>
	Public Property Size As Integer
		Get
			Return _Size
		End Get
		Friend Set(ByVal value As Integer)
			_Size = value
		End Set
	End Property

	''' <summary>Tag alter preservation.</summary>
	Private _IsTagAlterPreservation As Boolean
	''' <summary>Tag alter preservation.</summary>
	Public Property IsTagAlterPreservation As Boolean
		Get
			Return _IsTagAlterPreservation
		End Get
		Set(ByVal value As Boolean)
			_IsTagAlterPreservation = value
		End Set
	End Property

	''' <summary>File alter preservation.</summary>
	Private _IsFileAlterPreservation As Boolean
	''' <summary>File alter preservation.</summary>
	Public Property IsFileAlterPreservation As Boolean
		Get
			Return _IsFileAlterPreservation
		End Get
		Set(ByVal value As Boolean)
			_IsFileAlterPreservation = value
		End Set
	End Property

	''' <summary>Read only.</summary>
	Private _IsReadOnly As Boolean
	''' <summary>Read only.</summary>
	Public Property IsReadOnly As Boolean
		Get
			Return _IsReadOnly
		End Get
		Set(ByVal value As Boolean)
			_IsReadOnly = value
		End Set
	End Property

	''' <summary>Grouping identity.</summary>
	Private _IsGroupingIdentity As Boolean
	''' <summary>Grouping identity.</summary>
	Public Property IsGroupingIdentity As Boolean
		Get
			Return _IsGroupingIdentity
		End Get
		Set(ByVal value As Boolean)
			_IsGroupingIdentity = value
		End Set
	End Property

	''' <summary>Compression.</summary>
	Private _IsCompression As Boolean
	''' <summary>Compression.</summary>
	Public Property IsCompression As Boolean
		Get
			Return _IsCompression
		End Get
		Set(ByVal value As Boolean)
			_IsCompression = value
		End Set
	End Property

	''' <summary>Encryption.</summary>
	Private _IsEncryption As Boolean
	''' <summary>Encryption.</summary>
	Public Property IsEncryption As Boolean
		Get
			Return _IsEncryption
		End Get
		Set(ByVal value As Boolean)
			_IsEncryption = value
		End Set
	End Property

	''' <summary>Unsynchronisation.</summary>
	Private _IsUnsynchronisation As Boolean
	''' <summary>Unsynchronisation.</summary>
	Public Property IsUnsynchronisation As Boolean
		Get
			Return _IsUnsynchronisation
		End Get
		Set(ByVal value As Boolean)
			_IsUnsynchronisation = value
		End Set
	End Property

	''' <summary>Data length indicator.</summary>
	Private _IsDataLengthIndicator As Boolean
	''' <summary>Data length indicator.</summary>
	Public Property IsDataLengthIndicator As Boolean
		Get
			Return _IsDataLengthIndicator
		End Get
		Set(ByVal value As Boolean)
			_IsDataLengthIndicator = value
		End Set
	End Property

#End Region

	''' <summary>Set by ID3v2Frames when the frame is added to it, and cleared when it is taken out.</summary>
	Friend _ID3v2Frames As ID3v2Frames

	''' <summary>Takes the frame out of the ID3v2Frames that holds it, if any.</summary>
	Public Sub Remove()
		If _ID3v2Frames IsNot Nothing Then _ID3v2Frames.Remove(Me)
	End Sub

End Class
