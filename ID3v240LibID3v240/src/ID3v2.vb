''' <summary>An ID3v2 tagging container.</summary>
Public Class ID3v2
#Region "ID3v2 Header"
	''' <summary>A three byte string. Always "ID3" in this version of ID3v2.</summary>
	Private _ID3v2OrFileIdentifier As String
	''' <summary>A three byte string. Always "ID3" in this version of ID3v2.</summary>
	Public Property ID3v2OrFileIdentifier As String
		Get
			Return _ID3v2OrFileIdentifier
		End Get
		Friend Set(ByVal value As String)
			_ID3v2OrFileIdentifier = value
		End Set
	End Property

	''' <summary>A predefined value. Always 4 in this version of ID3v2.</summary>
	Private _MajorVersion As Byte
	''' <summary>A predefined value. Always 4 in this version of ID3v2.</summary>
	Public Property MajorVersion As Byte
		Get
			Return _MajorVersion
		End Get
		Friend Set(ByVal value As Byte)
			_MajorVersion = value
		End Set
	End Property

	''' <summary>A predefined value. Will always be 0 in this version of ID3v2.</summary>
	Private _RevisionNumber As Byte
	''' <summary>A predefined value. Will always be 0 in this version of ID3v2.</summary>
	Public Property RevisionNumber As Byte
		Get
			Return _RevisionNumber
		End Get
		Friend Set(ByVal value As Byte)
			_RevisionNumber = value
		End Set
	End Property

	''' <summary>Stores ID3v2 flags.</summary>
	Private _ID3v2Flags As BitArray
	''' <summary>Stores ID3v2 flags.</summary>
	Friend Property ID3v2Flags() As BitArray
		Get
			Return _ID3v2Flags
		End Get
		Set(ByVal _ID3v2Flags As BitArray)
			' Replacing the whole array raises no events, so ExtendedHeader and ID3v2Footer
			' keep their old state even when the new flags disagree.
			Me._ID3v2Flags = _ID3v2Flags
		End Set
	End Property
	''' <summary>
	''' <para><b>Raw naming (avoid):</b> Unsynchronisation.</para>
	''' <para>Forces all ID3v2-compliant applications to adopt the ID3v2 unsynchronisation scheme, in order to make the ID3v2 tag backward compatible to older versions of ID3v2.</para>
	''' </summary>
	Public Property IsUnsynchronisation() As Boolean
		Get
			' Bit 7 becomes the most significant bit of the flags byte when written, so this
			' flag is 0x80. The flags below at bits 6, 5 and 4 map to 0x40, 0x20 and 0x10, and
			' bits 0 to 3 stay clear.
			Return _ID3v2Flags(7)
		End Get
		Set(ByVal value As Boolean)
			_ID3v2Flags(7) = value
		End Set
	End Property

	''' <summary>Occurs when this property is set even if a value is the same as the previous one.</summary>
	Public Event IsExtendedHeaderChanged(ByVal sender As Object, ByVal e As ID3v2FlagEventArgs)
	''' <summary>
	''' <para><b>Raw naming (avoid):</b> Extended header.</para>
	''' <para>Indicates whether the ID3v2 tag has an extended header.</para>
	''' </summary>
	Public Property IsExtendedHeader() As Boolean
		Get
			Return _ID3v2Flags(6)
		End Get
		Set(ByVal value As Boolean)
			' The flag is stored before the event is raised, so the handler and any outside
			' listener read the new value. ExtendedHeader is created or dropped from this
			' event, so a change that skips this property leaves the flag and the object out
			' of step.
			_ID3v2Flags(6) = value
			Dim _ID3v2FlagEventArgs As New ID3v2FlagEventArgs(value)
			RaiseEvent IsExtendedHeaderChanged(Me, _ID3v2FlagEventArgs)
		End Set
	End Property

	''' <summary>
	''' <para><b>Raw naming (avoid):</b> Experimental indicator.</para>
	''' <para>Indicates whether the ID3v2 tag is in an experimental stage.</para>
	''' </summary>
	Public Property IsExperimentalIndicator() As Boolean
		Get
			Return _ID3v2Flags(5)
		End Get
		Set(ByVal value As Boolean)
			_ID3v2Flags(5) = value
		End Set
	End Property

	''' <summary>Occurs when this property is set even if a value is the same as the previous one.</summary>
	Public Event IsFooterPresentChanged(ByVal sender As Object, ByVal e As ID3v2FlagEventArgs)
	''' <summary>
	''' <para><b>Raw naming (avoid):</b> Footer present.</para>
	''' Indicates whether a footer is present.
	''' </summary>
	Public Property IsFooterPresent() As Boolean
		Get
			Return _ID3v2Flags(4)
		End Get
		Set(ByVal value As Boolean)
			_ID3v2Flags(4) = value
			Dim _ID3v2FlagEventArgs As New ID3v2FlagEventArgs(value)
			RaiseEvent IsFooterPresentChanged(Me, _ID3v2FlagEventArgs)
		End Set
	End Property

	''' <summary>Will be set automatically when serializing. There is no input required from the use of this library in normal operation.</summary>
	Private _ID3v2Size As Integer
	''' <summary>
	''' <para><b>Normally (will be set automatically when serializing): </b>ID3v2 size.</para>
	''' <para>The ID3v2 size is the sum of the byte length of the extended header, the padding, and the ID3v2 frames with their headers, i.e. all the data in the ID3v2 tag but the header and footer (if present).</para>
	''' </summary>
	Public Property ID3v2Size As Integer
		Get
			Return _ID3v2Size
		End Get
		Friend Set(ByVal value As Integer)
			' The size is written as a synchsafe integer, so it must stay below 268435456.
			_ID3v2Size = value
		End Set
	End Property

#End Region

	''' <summary>Decides whether to initialize or set this to <b>Nothing</b>.</summary>
	Private Sub ID3v2_IsExtendedHeaderChanged(ByVal sender As Object, ByVal e As ID3v2FlagEventArgs) Handles Me.IsExtendedHeaderChanged
		' Setting True again keeps an existing extended header and its contents. Setting False
		' discards it, and a later True starts from a new, empty one.
		If e.Value = True Then
			If Me._ExtendedHeader Is Nothing Then
				Me._ExtendedHeader = New ExtendedHeader
			End If
		Else
			Me._ExtendedHeader = Nothing
		End If
	End Sub
	''' <summary>
	''' <para>Automatically initialized when IsExtendedHeader is set to <b>True</b>. See the property.</para>
	''' </summary>
	Private _ExtendedHeader As ExtendedHeader
	''' <summary>
	''' <para>Automatically initialized when IsExtendedHeader is set to <b>True</b>. See the property.</para>
	''' </summary>
	Public ReadOnly Property ExtendedHeader As ExtendedHeader
		Get
			Return _ExtendedHeader
		End Get
	End Property

	''' <summary>Initializes with 0 frames.</summary>
	Private _ID3v2Frames As ID3v2Frames
	''' <summary>A collection of all frames.</summary>
	Public ReadOnly Property ID3v2Frames As ID3v2Frames
		Get
			Return _ID3v2Frames
		End Get
	End Property

	''' <summary>Specifies the amount of padding bytes used to write before the first frame begin, in the audio data end or before the footer, if present.</summary>
	Private _Padding As Integer
	''' <summary>
	''' <para>Specifies the amount of padding bytes used to write before the first frame begin, in the audio data end or before the footer, if present.</para>
	''' </summary>
	Public Property Padding() As Integer
		Get
			Return _Padding
		End Get
		Set(ByVal _Padding As Integer)
			Me._Padding = _Padding
		End Set
	End Property

	''' <summary>
	''' Decides whether to initialize or set this to <b>Nothing</b>.
	''' </summary>
	Private Sub ID3v2_IsFooterPresentChanged(ByVal sender As Object, ByVal e As ID3v2FlagEventArgs) Handles Me.IsFooterPresentChanged
		' The footer follows the same rule: a repeated True keeps it and False drops it.
		If e.Value = True Then
			If Me._ID3v2Footer Is Nothing Then
				Me._ID3v2Footer = New ID3v2Footer
			End If
		Else
			Me._ID3v2Footer = Nothing
		End If
	End Sub
	''' <summary>
	''' <para>Automatically initialized when IsFooterPresent is set to <b>True</b>. See the property.</para>
	''' </summary>
	Private _ID3v2Footer As ID3v2Footer
	''' <summary>
	''' <para>Automatically initialized when IsFooterPresent is set to <b>True</b>. See the property.</para>
	''' </summary>
	Public ReadOnly Property ID3v2Footer As ID3v2Footer
		Get
			Return _ID3v2Footer
		End Get
	End Property

	''' <summary>The stream that is used to read the audio data that comes after the ID3v2 tag, if any.</summary>
	Private _AudioData As IO.Stream
	''' <summary>The stream that is used to read the audio data that comes after the ID3v2 tag, if any.</summary>
	Public ReadOnly Property AudioData As IO.Stream
		Get
			Return _AudioData
		End Get
	End Property

	''' <summary>
	''' An ID3v2 container constructor that will produce the equivalent object from a serialized byte array.
	''' </summary>
	''' <param name="_ID3v2Header">The <see cref="ID3v2Header">ID3v2 header</see> contained in the ID3v2 tag.</param>
	''' <param name="_ExtendedHeader">The <see cref="ExtendedHeader">ID3v2 extended header</see> contained in the ID3v2 tag, if any.</param>
	''' <param name="_ID3v2Frames">An ID3v2Frames collection containing all ID3v2 frames contained within the ID3v2 tag.</param>
	''' <param name="_ID3v2Footer">The <see cref="ID3v2Footer">ID3v2 footer</see> contained in the ID3v2 tag, if any.</param>
	''' <param name="_Padding">The amount of padding bytes used to write before the first frame begin, in the audio data end or before the footer, if present.</param>
	''' <param name="_AudioData">The serialized audio data after the ID3v2 data.</param>
	Friend Sub New(ByVal _ID3v2Header As ID3v2Header, ByVal _ExtendedHeader As ExtendedHeader, ByVal _ID3v2Frames As ID3v2Frames, ByVal _ID3v2Footer As ID3v2Footer, ByVal _Padding As Integer, ByVal _AudioData As IO.MemoryStream)
		Me._ID3v2OrFileIdentifier = _ID3v2Header.ID3v2OrFileIdentifier
		Me._MajorVersion = _ID3v2Header.MajorVersion
		Me._RevisionNumber = _ID3v2Header.RevisionNumber

		' The flags are taken as they are and not through the properties, so no change events
		' fire here. The extended header and footer are then accepted only when their flags
		' say so.
		Me._ID3v2Flags = _ID3v2Header.ID3v2Flags
		Me._ID3v2Size = _ID3v2Header.ID3v2Size

		If _ID3v2Header.IsExtendedHeader = True Then
			Me._ExtendedHeader = _ExtendedHeader
		End If

		Me._ID3v2Frames = _ID3v2Frames

		' Padding is kept only when there is no footer, so a tag built with a footer always
		' has Padding of 0.
		If _ID3v2Header.IsFooterPresent = True Then
			Me._ID3v2Footer = _ID3v2Footer
		Else
			Me._Padding = _Padding
		End If

		Me._AudioData = _AudioData
	End Sub
	''' <summary>
	''' An ID3v2 constructor.
	''' </summary>
	Public Sub New(ByVal _AudioData As IO.Stream)
		Me._ID3v2OrFileIdentifier = "ID3"
		Me._MajorVersion = 4
		Me._RevisionNumber = 0
		' Eight clear bits mean no unsynchronisation, no extended header, no experimental
		' stage and no footer, which matches ExtendedHeader and ID3v2Footer being Nothing.
		Me._ID3v2Flags = New BitArray(8)
		Me._ID3v2Size = 0
		Me._ExtendedHeader = Nothing
		Me._ID3v2Frames = New ID3v2Frames
		Me._Padding = 0
		Me._ID3v2Footer = Nothing
		' The stream is stored, not copied, so it is read only when the tag is written.
		Me._AudioData = _AudioData
	End Sub

End Class
