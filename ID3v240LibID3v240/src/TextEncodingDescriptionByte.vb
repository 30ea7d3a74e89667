''' <summary>
''' Text encoding byte values 0 to 3: ISO-8859-1, UTF-16, UTF-16BE and UTF-8.
''' </summary>
Public Enum TextEncodingDescriptionByte As Byte
    ISO_8859_1
    UTF_16
    UTF_16BE
    UTF_8
End Enum
