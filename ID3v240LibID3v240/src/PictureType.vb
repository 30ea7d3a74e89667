''' <summary>
''' Picture kinds as bytes, numbered from 0 (Other) in declaration order. Inserting or reordering a
''' member shifts the value of every member after it.
''' </summary>
Public Enum PictureType As Byte
    Other
    FileIcon32SquarePixels
    OtherFileIcon
    CoverFront
    CoverBack
    LeafletPage
    Media
    LeadArtistOrLeadPerformerOrSoloist
    ArtistOrPerformer
    Conductor
    BandOrOrchestra
    Composer
    LyricistOrTextWriter
    RecordingLocation
    DuringRecording
    DuringPerformance
    MovieOrVideoScreenCapture
    ABrightColouredFish
    Illustration
    BandOrArtistLogotype
    PublisherOrStudioLogotype
End Enum
