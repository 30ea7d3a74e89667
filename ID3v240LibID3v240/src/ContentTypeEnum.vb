''' <summary>
''' Content type codes as bytes, numbered 0 (IsOther) to 8 in declaration order.
''' </summary>
Public Enum ContentTypeEnum As Byte
    IsOther
    IsLyrics
    IsTextTranscription
    IsMovementOrPartName
    IsEvents
    IsChord
    IsTriviaOrPopUpInformation
    IsURLsToWebpages
    IsURLsToImages
End Enum
