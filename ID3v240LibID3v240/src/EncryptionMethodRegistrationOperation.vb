''' <summary>
''' Converts an encryption method registration frame body between a stream and its frame object, as
''' owner identifier, method symbol and then encryption data. ReadField fills the frame that Create
''' stored, so Create must run first. WriteField writes the same three fields in the same order to a
''' fresh memory stream.
''' </summary>
Friend Class EncryptionMethodRegistrationOperation
    Inherits ID3v2FrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New EncryptionMethodRegistration()
    End Sub

    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim _BinaryReader As IO.BinaryReader = New IO.BinaryReader(_Stream)
        Dim _EncryptionMethodRegistration As EncryptionMethodRegistration = Me.ID3v2Frame
        With _EncryptionMethodRegistration
            .OwnerIdentifier = _BinaryReader.ReadOwnerIdentifier()
            .MethodSymbol = _BinaryReader.ReadMethodSymbol()
            ' Encryption data is the last field, and it is added to the frame's list rather than
            ' replacing it.
            .EncryptionData.AddRange(_BinaryReader.ReadEncryptionData())
        End With
        Return _EncryptionMethodRegistration
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As IO.MemoryStream
        Dim _EncryptionMethodRegistration As EncryptionMethodRegistration = _ID3v2Frame
        With _EncryptionMethodRegistration
            Dim _MemoryStream As New IO.MemoryStream
            Dim _BinaryWriter As New IO.BinaryWriter(_MemoryStream)
            _BinaryWriter.WriteOwnerIdentifier(.OwnerIdentifier)
            _BinaryWriter.WriteMethodSymbol(.MethodSymbol)
            _BinaryWriter.WriteEncryptionData(.EncryptionData.ToArray)
            ' The stream is left positioned after the data written.
            Return _MemoryStream
        End With
    End Function

End Class
