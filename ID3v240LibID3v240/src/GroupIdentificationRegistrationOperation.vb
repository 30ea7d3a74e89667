''' <summary>
''' Converts a group identification registration frame body between a stream and its frame object,
''' as owner identifier, group symbol and then group-dependent data. ReadField fills the frame that
''' Create stored, so Create must run first. WriteField writes the same three fields in the same
''' order to a fresh memory stream.
''' </summary>
Friend Class GroupIdentificationRegistrationOperation
    Inherits ID3v2FrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New GroupIdentificationRegistration()
    End Sub

    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim _BinaryReader As New IO.BinaryReader(_Stream)
        Dim _GroupIdentificationRegistration As GroupIdentificationRegistration = Me.ID3v2Frame
        With _GroupIdentificationRegistration
            .OwnerIdentifier = _BinaryReader.ReadOwnerIdentifier()
            .GroupSymbol = _BinaryReader.ReadGroupSymbol()
            ' The group-dependent data comes last and is added to the frame's list, not assigned.
            .GroupDependentData.AddRange(_BinaryReader.ReadGroupDependentData())
        End With
        Return _GroupIdentificationRegistration
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As IO.MemoryStream
        Dim _GroupIdentificationRegistration As GroupIdentificationRegistration = _ID3v2Frame
        With _GroupIdentificationRegistration
            Dim _MemoryStream As New IO.MemoryStream
            Dim _BinaryWriter As New IO.BinaryWriter(_MemoryStream)
            _BinaryWriter.WriteOwnerIdentifier(.OwnerIdentifier)
            _BinaryWriter.WriteGroupSymbol(.GroupSymbol)
            _BinaryWriter.WriteGroupDependentData(.GroupDependentData.ToArray)
            ' The returned stream is positioned at its end, after the written bytes.
            Return _MemoryStream
        End With
    End Function

End Class
