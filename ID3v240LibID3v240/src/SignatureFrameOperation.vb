''' <summary>
''' Converts a signature frame body between a stream and its frame object, as a group symbol
''' followed by signature bytes. ReadField fills the frame Create stored, so Create must run first.
''' WriteField writes both fields in the same order.
''' </summary>
Friend Class SignatureFrameOperation
    Inherits ID3v2FrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New SignatureFrame()
    End Sub

    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim _BinaryReader As New IO.BinaryReader(_Stream)
        Dim _SignatureFrame As SignatureFrame = Me.ID3v2Frame
        With _SignatureFrame
            .GroupSymbol = _BinaryReader.ReadGroupSymbol()
            ' The signature comes last and is added to the frame's list, not assigned.
            .Signature.AddRange(_BinaryReader.ReadSignature())
        End With
        Return _SignatureFrame
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As IO.MemoryStream
        Dim _SignatureFrame As SignatureFrame = _ID3v2Frame
        With _SignatureFrame
            Dim _MemoryStream As New IO.MemoryStream
            Dim _BinaryWriter As New IO.BinaryWriter(_MemoryStream)
            _BinaryWriter.WriteGroupSymbol(.GroupSymbol)
            _BinaryWriter.WriteSignature(.Signature.ToArray())
            Return _MemoryStream
        End With
    End Function

End Class
