''' <summary>
''' Converts an ownership frame body between a stream and its frame object, in the order encoding
''' byte, price paid, date of purchase, seller. ReadField fills the frame Create stored, so Create
''' must run first. WriteField writes the same fields in the same order to a new memory stream.
''' </summary>
Friend Class OwnershipFrameOperation
    Inherits ID3v2FrameOperation

    Public Overrides Sub Create()
        Me.ID3v2Frame = New OwnershipFrame()
    End Sub

    Public Overrides Function ReadField(_Stream As IO.Stream) As ID3v2Frame
        Dim _BinaryReader As New IO.BinaryReader(_Stream)
        Dim _OwnershipFrame As OwnershipFrame = Me.ID3v2Frame
        With _OwnershipFrame
            ' The encoding is kept in a local because the seller, read last, is decoded with it.
            ' Price and date are read without it.
            Dim _TextEncoding = _BinaryReader.ReadTextEncoding()
            .TextEncoding = _TextEncoding
            .PricePaid = _BinaryReader.ReadPricePaid()
            .DateOfPurch_ = _BinaryReader.ReadDateOfPurch_()
            .Seller = _BinaryReader.ReadSeller(_TextEncoding)
        End With
        Return _OwnershipFrame
    End Function

    Protected Overrides Function WriteField(_ID3v2Frame As ID3v2Frame) As IO.MemoryStream
        Dim _OwnershipFrame As OwnershipFrame = _ID3v2Frame
        With _OwnershipFrame
            Dim _MemoryStream As New IO.MemoryStream
            Dim _BinaryWriter As New IO.BinaryWriter(_MemoryStream)
            Dim _TextEncoding = _OwnershipFrame.TextEncoding
            _BinaryWriter.WriteTextEncoding(_TextEncoding)
            _BinaryWriter.WritePricePaid(_OwnershipFrame.PricePaid)
            _BinaryWriter.WriteDateOfPurch_(_OwnershipFrame.DateOfPurch_)
            ' The seller is written with the same encoding value that went out as the first byte.
            _BinaryWriter.WriteSeller(_TextEncoding, _OwnershipFrame.Seller)
            Return _MemoryStream
        End With
    End Function

End Class
