''' <summary>
''' Reads and writes the body of a commercial frame as one fixed sequence of fields, with text
''' encoding first and seller logo bytes last. ReadField does not make a frame of its own: it fills
''' the one that Create stored, so Create must be called before it. WriteField writes the same
''' fields in the same order into a new memory stream. Any change to the order in one method must
''' therefore be made in the other as well, or a frame that is written will not read back the same.
''' </summary>
Friend Class CommercialFrameOperation
    Inherits ID3v2FrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New CommercialFrame
    End Sub

    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim _BinaryReader As New IO.BinaryReader(_Stream)
        Dim _CommercialFrame As CommercialFrame = Me.ID3v2Frame
        With _CommercialFrame
            ' The encoding byte is read first and kept in a local, because the seller name and the
            ' description further on are decoded with it.
            Dim _TextEncoding = _BinaryReader.ReadTextEncoding()
            .TextEncoding = _TextEncoding
            .PriceString = _BinaryReader.ReadPriceString()
            .ValidUntil = _BinaryReader.ReadValidUntil()
            .ContactURL = _BinaryReader.ReadContactURL()
            .ReceivedAs = _BinaryReader.ReadReceivedAs()
            .NameOfSeller = _BinaryReader.ReadNameOfSeller(_TextEncoding)
            .Description = _BinaryReader.ReadDescription(_TextEncoding)
            .PictureMIMEType = _BinaryReader.ReadPictureMIMEType()
            ' The logo is the last field. It is added to the frame's existing list rather than
            ' assigned.
            .SellerLogo.AddRange(_BinaryReader.ReadSellerLogo)
        End With
        Return _CommercialFrame
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As IO.MemoryStream
        Dim _CommercialFrame As CommercialFrame = _ID3v2Frame
        With _CommercialFrame
            Dim _MemoryStream As New IO.MemoryStream
            Dim _BinaryWriter As New IO.BinaryWriter(_MemoryStream)
            Dim _TextEncoding = _CommercialFrame.TextEncoding
            _BinaryWriter.WriteTextEncoding(_TextEncoding)
            _BinaryWriter.WritePriceString(_CommercialFrame.PriceString)
            _BinaryWriter.WriteValidUntil(_CommercialFrame.ValidUntil)
            _BinaryWriter.WriteContactURL(_CommercialFrame.ContactURL)
            _BinaryWriter.WriteReceivedAs(_CommercialFrame.ReceivedAs)
            ' The same encoding value that was written as the first byte is used for both text
            ' fields, so a reader can decode them from that byte.
            _BinaryWriter.WriteNameOfSeller(_TextEncoding, _CommercialFrame.NameOfSeller)
            _BinaryWriter.WriteDescription(_TextEncoding, _CommercialFrame.Description)
            _BinaryWriter.WritePictureMIMEType(_CommercialFrame.PictureMIMEType)
            _BinaryWriter.WriteSellerLogo(_CommercialFrame.SellerLogo.ToArray())
            ' The stream comes back positioned after the last byte written, so a caller must
            ' rewind it or take its array to get the bytes.
            Return _MemoryStream
        End With
    End Function

End Class
