''' <summary>
''' Event type bytes. The first run counts up from 0 (Padding) to 22 (ProfanityEnd), and the last
''' three members are pinned to the top of the byte range.
''' </summary>
Public Enum TypeOfEvent As Byte
    Padding
    EndOfInitialSilence
    IntroStart
    MainPartStart
    OutroStart
    OutroEnd
    VerseStart
    RefrainStart
    InterludeStart
    ThemeStart
    VariationStart
    KeyChange
    TimeChange
    MomentaryUnwantedNoise
    SustainedNoise
    SustainedNoiseEnd
    IntroEnd
    MainPartEnd
    VerseEnd
    RefrainEnd
    ThemeEnd
    Profanity
    ProfanityEnd
    ''' <summary>
    ''' Because of these explicit values, 23 through 252 have no name. Such a byte still converts to
    ''' this type but equals no member.
    ''' </summary>
    AudioEnd = &HFD
    AudioFileEnds = &HFE
    OneMoreByteOfEventsFollows = &HFF
End Enum
