''' <summary>
''' The 10-byte tag header as ID3v2HeaderReader reads it.
''' </summary>
Friend Class ID3v2Header

#Region "Properties"

	''' <summary>Always "ID3".</summary>
	Private _ID3v2OrFileIdentifier As String
	''' <summary>Always "ID3".</summary>
	Public Property ID3v2OrFileIdentifier() As String
		Get
			Return _ID3v2OrFileIdentifier
		End Get
		Set(ByVal Value As String)
			_ID3v2OrFileIdentifier = Value
		End Set
	End Property
	''' <summary>Always 4 in this version of ID3v2.</summary>
	Private _MajorVersion As Byte
	''' <summary>Always 4 in this version of ID3v2.</summary>
	Public Property MajorVersion() As Byte
		Get
			Return _MajorVersion
		End Get
		Set(ByVal Value As Byte)
			_MajorVersion = Value
		End Set
	End Property
	''' <summary>Always 0 in this version of ID3v2.</summary>
	Private _RevisionNumber As Byte
	''' <summary>Always 0 in this version of ID3v2.</summary>
	Public Property RevisionNumber() As Byte
		Get
			Return _RevisionNumber
		End Get
		Set(ByVal Value As Byte)
			_RevisionNumber = Value
		End Set
	End Property
	''' <summary>The flags byte; index 7 is its most significant bit.</summary>
	Private _ID3v2Flags As BitArray
	''' <summary>The flags byte; index 7 is its most significant bit.</summary>
	Public Property ID3v2Flags() As BitArray
		Get
			Return _ID3v2Flags
		End Get
		Set(ByVal Value As BitArray)
			_ID3v2Flags = Value
		End Set
	End Property
	''' <summary>The size of the tag after the header, not counting the footer.</summary>
	Private _ID3v2Size As Integer
	''' <summary>The size of the tag after the header, not counting the footer.</summary>
	Public Property ID3v2Size() As Integer
		Get
			Return _ID3v2Size
		End Get
		Set(ByVal Value As Integer)
			_ID3v2Size = Value
		End Set
	End Property

	''' <summary>Bit 6 of the flags, as ID3v2.IsExtendedHeader.</summary>
	Public ReadOnly Property IsExtendedHeader() As Boolean
		Get
			Return _ID3v2Flags(6)
		End Get
	End Property
	''' <summary>Bit 4 of the flags, as ID3v2.IsFooterPresent.</summary>
	Public ReadOnly Property IsFooterPresent() As Boolean
		Get
			Return _ID3v2Flags(4)
		End Get
	End Property

#End Region

End Class
