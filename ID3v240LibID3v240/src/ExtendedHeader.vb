''' <summary>
''' The extended header of an ID3v2.4.0 tag. A new one is the plainest valid extended header: size 6, one flag byte, no flags set.
''' </summary>
Public Class ExtendedHeader

#Region "Properties"

	''' <summary>The whole extended header's size, a synchsafe integer.</summary>
	Private _ExtendedHeaderSize As Integer = 6
	''' <summary>The whole extended header's size, a synchsafe integer.</summary>
	Public Property ExtendedHeaderSize() As Integer
		Get
			Return _ExtendedHeaderSize
		End Get
		Set(ByVal Value As Integer)
			_ExtendedHeaderSize = Value
		End Set
	End Property
	''' <summary>Always 1 in ID3v2.4.0.</summary>
	Private _NumberOfFlagBytes As Byte = 1
	''' <summary>Always 1 in ID3v2.4.0.</summary>
	Public Property NumberOfFlagBytes() As Byte
		Get
			Return _NumberOfFlagBytes
		End Get
		Set(ByVal Value As Byte)
			_NumberOfFlagBytes = Value
		End Set
	End Property
	''' <summary>The extended flags byte.</summary>
	Private _ExtendedFlags As Byte
	''' <summary>The extended flags byte.</summary>
	Public Property ExtendedFlags() As Byte
		Get
			Return _ExtendedFlags
		End Get
		Set(ByVal Value As Byte)
			_ExtendedFlags = Value
		End Set
	End Property

#End Region

End Class
