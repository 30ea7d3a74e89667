''' <summary>
''' The footer of an ID3v2.4.0 tag, a copy of the header with the identifier "3DI".
''' </summary>
Public Class ID3v2Footer

#Region "Properties"

	''' <summary>Always "3DI".</summary>
	Private _ID3v2Identifier As String
	''' <summary>Always "3DI".</summary>
	Public Property ID3v2Identifier() As String
		Get
			Return _ID3v2Identifier
		End Get
		Set(ByVal Value As String)
			_ID3v2Identifier = Value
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
	''' <summary>The flags byte, as in the header.</summary>
	Private _ID3v2Flags As BitArray
	''' <summary>The flags byte, as in the header.</summary>
	Public Property ID3v2Flags() As BitArray
		Get
			Return _ID3v2Flags
		End Get
		Set(ByVal Value As BitArray)
			_ID3v2Flags = Value
		End Set
	End Property
	''' <summary>The size, as in the header.</summary>
	Private _ID3v2Size As Integer
	''' <summary>The size, as in the header.</summary>
	Public Property ID3v2Size() As Integer
		Get
			Return _ID3v2Size
		End Get
		Set(ByVal Value As Integer)
			_ID3v2Size = Value
		End Set
	End Property

#End Region

End Class
