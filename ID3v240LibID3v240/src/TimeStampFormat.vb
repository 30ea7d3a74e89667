''' <summary>
''' Time stamp unit codes. Numbering starts at 1, so a byte of 0 matches no member.
''' </summary>
Public Enum TimeStampFormat As Byte
    AbsoluteTime32BitSizedUsingMPEGFramesAsUnit = 1
    AbsoluteTime32BitSizedUsingMillisecondsAsUnit = 2
End Enum
