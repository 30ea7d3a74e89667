''' <summary>
''' Interpolation choices as bytes, with Band as 0 and Linear as 1.
''' </summary>
Public Enum InterpolationMethod As Byte
    Band
    Linear
End Enum
