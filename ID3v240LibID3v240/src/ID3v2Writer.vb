Option Explicit On 
Option Strict On

Public Class ID3v2Writer

    Private _Stream As IO.Stream

    ''' <summary>
    ''' Initializes a new instance of the ID3v2Writer class.
    ''' </summary>
    Public Sub New(ByVal output As IO.Stream)
        _Stream = output
    End Sub

    ''' <summary>
    ''' This is the basic method to call.  It takes an ID3v2 object and
    ''' writes it to the output stream.
    ''' </summary>
    Public Overridable Sub Write(ByVal _ID3v2 As ID3v2)
        Dim binaryWriter As New IO.BinaryWriter(_Stream)

        ' Frames are serialized into memory first, so the whole body exists before the header is
        ' written.
        Dim memoryStream As New IO.MemoryStream()
        Dim memoryBinaryWriter As New IO.BinaryWriter(memoryStream)
        ' The extended header leads the body: synchsafe size, number of flag bytes, flags.
        If _ID3v2.IsExtendedHeader = True Then
            memoryBinaryWriter.WriteSize(_ID3v2.ExtendedHeader.ExtendedHeaderSize)
            memoryBinaryWriter.Write(_ID3v2.ExtendedHeader.NumberOfFlagBytes)
            memoryBinaryWriter.Write(_ID3v2.ExtendedHeader.ExtendedFlags)
        End If
        For Each _ID3v2Frame In _ID3v2.ID3v2Frames
            ' Each frame gets a new operation chosen by its FrameID. Unknown IDs still get one
            ' from the factory.
            Dim _ID3v2FrameOperation As ID3v2FrameOperation = ID3v2FrameOperationFactory.Create(_ID3v2Frame.FrameID)
            Dim _MemoryStream As IO.MemoryStream = _ID3v2FrameOperation.WriteID3v2Frame(_ID3v2Frame)
            memoryBinaryWriter.WriteID3v2Frame(_MemoryStream)
        Next
        ' A tag with a footer has no padding; the footer follows the body.
        If _ID3v2.IsFooterPresent = False Then
            memoryBinaryWriter.WritePadding(_ID3v2.Padding)
        End If
        ' The size counts the extended header, the frames and the padding, not the footer.
        _ID3v2.ID3v2Size = CInt(memoryStream.Length)

        ' Truncates the output before writing, so the stream must be writable and seekable.
        ' Earlier content is lost unless it is carried in AudioData.
        binaryWriter.BaseStream.SetLength(0)
        binaryWriter.WriteID3v2OrFileIdentifier(_ID3v2.ID3v2OrFileIdentifier)
        binaryWriter.WriteMajorVersion(_ID3v2.MajorVersion)
        binaryWriter.WriteRevisionNumber(_ID3v2.RevisionNumber)
        binaryWriter.WriteID3v2Flags(_ID3v2.ID3v2Flags)
        binaryWriter.WriteID3v2Size(_ID3v2.ID3v2Size)
        binaryWriter.WriteID3v2Body(memoryStream)
        ' The footer is the header again, with the identifier "3DI".
        If _ID3v2.IsFooterPresent = True Then
            binaryWriter.WriteID3v2OrFileIdentifier("3DI")
            binaryWriter.WriteMajorVersion(_ID3v2.MajorVersion)
            binaryWriter.WriteRevisionNumber(_ID3v2.RevisionNumber)
            binaryWriter.WriteID3v2Flags(_ID3v2.ID3v2Flags)
            binaryWriter.WriteID3v2Size(_ID3v2.ID3v2Size)
        End If
        binaryWriter.WriteAudioData(_ID3v2.AudioData)
    End Sub

End Class
