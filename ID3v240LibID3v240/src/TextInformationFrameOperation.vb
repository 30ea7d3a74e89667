' Shared read and write for text-information frames: subclasses only choose the frame in Create,
' and the field is one text-encoding value followed by information encoded with it.
Option Explicit On 
Option Strict On

Friend MustInherit Class TextInformationFrameOperation
    Inherits ID3v2FrameOperation

    Public Overrides MustOverride Sub Create()

    ''' <summary>
    ''' Fills the frame installed by Create, so Create must come first; a held frame that is not a
    ''' TextInformationFrame makes DirectCast throw.
    ''' </summary>
    Public Overrides Function ReadField(ByVal _Stream As IO.Stream) As ID3v2Frame
        Dim _BinaryReader As New IO.BinaryReader(_Stream)
        Dim _TextInformationFrame As TextInformationFrame = DirectCast(ID3v2Frame, TextInformationFrame)
        ' The encoding is read first because it decides how the information bytes are decoded;
        ' WriteField keeps the same order.
        Dim _TextEncoding As TextEncodingDescriptionByte = _BinaryReader.ReadTextEncoding
        _TextInformationFrame.TextEncoding = _TextEncoding
        _TextInformationFrame.Information = _BinaryReader.ReadInformation(_TextEncoding)
        Return _TextInformationFrame
    End Function

    Protected Overrides Function WriteField(ByVal _ID3v2Frame As ID3v2Frame) As IO.MemoryStream
        Dim _TextInformationFrame As TextInformationFrame = DirectCast(_ID3v2Frame, TextInformationFrame)
        Dim _MemoryStream As New IO.MemoryStream
        Dim _BinaryWriter As New IO.BinaryWriter(_MemoryStream)
        Dim _TextEncoding As TextEncodingDescriptionByte = _TextInformationFrame.TextEncoding
        _BinaryWriter.WriteTextEncoding(_TextEncoding)
        _BinaryWriter.WriteInformation(_TextEncoding, _TextInformationFrame.Information)
        Return _MemoryStream
    End Function

End Class
