''' <summary>
''' The 10-byte frame header as FrameHeaderReader reads it.
''' </summary>
Friend Class FrameHeader

#Region "Properties"

	''' <summary>Four characters, A to Z and 0 to 9.</summary>
	Private _FrameID As String
	''' <summary>Four characters, A to Z and 0 to 9.</summary>
	Public Property FrameID() As String
		Get
			Return _FrameID
		End Get
		Set(ByVal Value As String)
			_FrameID = Value
		End Set
	End Property
	''' <summary>The size of the frame body, a synchsafe integer.</summary>
	Private _Size As Integer
	''' <summary>The size of the frame body, a synchsafe integer.</summary>
	Public Property Size() As Integer
		Get
			Return _Size
		End Get
		Set(ByVal Value As Integer)
			_Size = Value
		End Set
	End Property
	''' <summary>The status and format flag bytes.</summary>
	Private _Flags As BitArray
	''' <summary>The status and format flag bytes.</summary>
	Public Property Flags() As BitArray
		Get
			Return _Flags
		End Get
		Set(ByVal Value As BitArray)
			_Flags = Value
		End Set
	End Property

#End Region

End Class
