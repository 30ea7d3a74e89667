''' <summary>
''' Channel codes as bytes, numbered 0 (Other) to 8 (Subwoofer) in declaration order.
''' </summary>
Public Enum TypeOfChannel As Byte
    Other
    MasterVolume
    FrontRight
    FrontLeft
    BackRight
    BackLeft
    FrontCentre
    BackCentre
    Subwoofer
End Enum
