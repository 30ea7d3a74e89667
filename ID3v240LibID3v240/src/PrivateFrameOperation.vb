''' <summary>
''' Converts a private frame body between a stream and its frame object, as an owner identifier
''' followed by private data. ReadField fills the frame that Create stored, so Create must run
''' first. WriteField writes the same two fields in the same order.
''' </summary>
Friend Class PrivateFrameOperation
    Inherits ID3v2FrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New PrivateFrame()
    End Sub

    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim _BinaryReader As New IO.BinaryReader(_Stream)
        Dim _PrivateFrame As PrivateFrame = Me.ID3v2Frame
        With _PrivateFrame
            .OwnerIdentifier = _BinaryReader.ReadOwnerIdentifier()
            ' The private data is the final field and is added to the frame's existing list.
            .ThePrivateData.AddRange(_BinaryReader.ReadThePrivateData())
        End With
        Return _PrivateFrame
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As IO.MemoryStream
        Dim _PrivateFrame As PrivateFrame = _ID3v2Frame
        With _PrivateFrame
            Dim _MemoryStream = New IO.MemoryStream
            Dim _BinaryWriter As New IO.BinaryWriter(_MemoryStream)
            _BinaryWriter.WriteOwnerIdentifier(.OwnerIdentifier)
            _BinaryWriter.WriteThePrivateData(.ThePrivateData.ToArray)
            Return _MemoryStream
        End With
    End Function

End Class
