''' <summary>
''' Keeps a frame body as raw bytes, under the frame ID that was given to the constructor. Create
''' passes that ID on to the new frame. ReadField copies the entire field into the frame's Field
''' stream, and WriteField writes that stream back out.
''' </summary>
Friend Class UndeclaredID3v2FrameOperation
    Inherits ID3v2FrameOperation

    ''' <summary>
    ''' This is held so that Create can build a frame carrying the same ID the frame was read with.
    ''' </summary>
    Dim _FrameID As String

    Public Sub New(_FrameID As String)

        Me._FrameID = _FrameID

    End Sub

    Public Overrides Sub Create()
        Me.ID3v2Frame = New UndeclaredID3v2Frame(_FrameID)
    End Sub

    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim _BinaryReader As New IO.BinaryReader(_Stream)
        Dim _UndeclaredID3v2Frame As UndeclaredID3v2Frame = Me.ID3v2Frame
        ' Create must run first, so that Field belongs to a frame that carries this operation's
        ' ID.
        Dim _Byte = _BinaryReader.ReadField()
        _UndeclaredID3v2Frame.Field.Write(_Byte, 0, _Byte.Length)
        Return _UndeclaredID3v2Frame
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As IO.MemoryStream
        Dim _UndeclaredID3v2Frame As UndeclaredID3v2Frame = _ID3v2Frame
        With _UndeclaredID3v2Frame
            Dim _MemoryStream As New IO.MemoryStream
            Dim _BinaryWriter As New IO.BinaryWriter(_MemoryStream)
            _BinaryWriter.WriteField(_UndeclaredID3v2Frame.Field)
            Return _MemoryStream
        End With
    End Function

End Class
