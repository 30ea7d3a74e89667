''' <summary>
''' Converts a seek frame body, which holds only the minimum offset to the next tag, between a
''' stream and its frame object. ReadField fills the frame Create stored, so Create must run before
''' it.
''' </summary>
Friend Class SeekFrameOperation
    Inherits ID3v2FrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New SeekFrame()
    End Sub

    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim _BinaryReader As New IO.BinaryReader(_Stream)
        Dim _ReadSeekFrame As SeekFrame = Me.ID3v2Frame
        With _ReadSeekFrame
            .MinimumOffsetToNextTag = _BinaryReader.ReadMinimumOffsetToNextTag()
        End With
        Return _ReadSeekFrame
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As IO.MemoryStream
        Dim _SeekFrame As SeekFrame = _ID3v2Frame
        With _SeekFrame
            Dim _MemoryStream As New IO.MemoryStream
            Dim _BinaryWriter As New IO.BinaryWriter(_MemoryStream)
            _BinaryWriter.WriteMinimumOffsetToNextTag(.MinimumOffsetToNextTag)
            ' The stream comes back positioned after the offset that was just written.
            Return _MemoryStream
        End With
    End Function

End Class
