' A stand-in for the ID3v2.3.0 library ID3v2Lib.ID3v2_30 used by the editor: one class for each
' frame that the editor's Add dialog offers, with the ID3v2.3.0 frame ID it stands for.

Public Class UniqueFileIdentifier
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("UFID")
    End Sub

End Class

Public Class AlbumOrMovieOrShowTitle
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TALB")
    End Sub

End Class

Public Class BPM
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TBPM")
    End Sub

End Class

Public Class Composers
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TCOM")
    End Sub

End Class

Public Class ContentTypeFrame
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TCON")
    End Sub

End Class

Public Class CopyrightMessage
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TCOP")
    End Sub

End Class

Public Class DateFrame
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TDAT")
    End Sub

End Class

Public Class PlaylistDelay
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TDLY")
    End Sub

End Class

Public Class EncodedBy
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TENC")
    End Sub

End Class

Public Class LyricistsOrTextWriters
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TEXT")
    End Sub

End Class

Public Class FileType
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TFLT")
    End Sub

End Class

Public Class Time
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TIME")
    End Sub

End Class

Public Class ContentGroupDescription
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TIT1")
    End Sub

End Class

Public Class TitleOrSongnameOrContentDescription
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TIT2")
    End Sub

End Class

Public Class SubtitleOrDescriptionRefinement
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TIT3")
    End Sub

End Class

Public Class InitialKey
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TKEY")
    End Sub

End Class

Public Class Languages
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TLAN")
    End Sub

End Class

Public Class Length
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TLEN")
    End Sub

End Class

Public Class MediaType
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TMED")
    End Sub

End Class

Public Class OriginalAlbumOrMovieOrShowTitle
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TOAL")
    End Sub

End Class

Public Class OriginalFilename
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TOFN")
    End Sub

End Class

Public Class OriginalLyricistsOrTextWriters
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TOLY")
    End Sub

End Class

Public Class OriginalArtistsOrPerformers
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TOPE")
    End Sub

End Class

Public Class OriginalReleaseYear
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TORY")
    End Sub

End Class

Public Class FileOwnerOrLicensee
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TOWN")
    End Sub

End Class

Public Class LeadArtistsOrLeadPerformersOrSoloistsOrPerformingGroup
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TPE1")
    End Sub

End Class

Public Class BandOrOrchestraOrAccompaniment
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TPE2")
    End Sub

End Class

Public Class Conductor
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TPE3")
    End Sub

End Class

Public Class InterpretedRemixedOrOtherwiseModifiedBy
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TPE4")
    End Sub

End Class

Public Class PartOfASet
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TPOS")
    End Sub

End Class

Public Class Publisher
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TPUB")
    End Sub

End Class

Public Class TrackNumberOrPositionInSet
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TRCK")
    End Sub

End Class

Public Class RecordingDates
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TRDA")
    End Sub

End Class

Public Class InternetRadioStationName
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TRSN")
    End Sub

End Class

Public Class InternetRadioStationOwner
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TRSO")
    End Sub

End Class

Public Class Size
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TSIZ")
    End Sub

End Class

Public Class ISRC
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TSRC")
    End Sub

End Class

Public Class SoftwareOrHardwareAndSettingsUsedForEncoding
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TSSE")
    End Sub

End Class

Public Class Year
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TYER")
    End Sub

End Class

Public Class UserDefinedTextInformationFrame
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("TXXX")
    End Sub

End Class

Public Class CommercialInformation
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("WCOM")
    End Sub

End Class

Public Class CopyrightOrLegalInformation
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("WCOP")
    End Sub

End Class

Public Class OfficialAudioFileWebpage
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("WOAF")
    End Sub

End Class

Public Class OfficialArtistOrPerformerWebpage
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("WOAR")
    End Sub

End Class

Public Class OfficialAudioSourceWebpage
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("WOAS")
    End Sub

End Class

Public Class OfficialInternetRadioStationHomepage
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("WORS")
    End Sub

End Class

Public Class Payment
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("WPAY")
    End Sub

End Class

Public Class PublishersOfficialWebpage
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("WPUB")
    End Sub

End Class

Public Class UserDefinedURLLinkFrame
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("WXXX")
    End Sub

End Class

Public Class InvolvedPeopleList
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("IPLS")
    End Sub

End Class

Public Class MusicCDIdentifier
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("MCDI")
    End Sub

End Class

Public Class EventTimingCodes
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("ETCO")
    End Sub

End Class

Public Class MPEGLocationLookupTable
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("MLLT")
    End Sub

End Class

Public Class SynchronisedTempoCodes
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("SYTC")
    End Sub

End Class

Public Class UnsychronisedLyricsOrTextTranscription
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("USLT")
    End Sub

End Class

Public Class SynchronisedLyricsOrText
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("SYLT")
    End Sub

End Class

Public Class Comments
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("COMM")
    End Sub

End Class

Public Class RelativeVolumeAdjustment
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("RVAD")
    End Sub

End Class

Public Class Equalisation
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("EQUA")
    End Sub

End Class

Public Class Reverb
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("RVRB")
    End Sub

End Class

Public Class AttachedPicture
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("APIC")
    End Sub

End Class

Public Class GeneralEncapsulatedObject
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("GEOB")
    End Sub

End Class

Public Class PlayCounter
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("PCNT")
    End Sub

End Class

Public Class Popularimeter
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("POPM")
    End Sub

End Class

Public Class RecommendedBufferSize
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("RBUF")
    End Sub

End Class

Public Class AudioEncryption
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("AENC")
    End Sub

End Class

Public Class LinkedInformation
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("LINK")
    End Sub

End Class

Public Class PositionSynchronisationFrame
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("POSS")
    End Sub

End Class

Public Class TermsOfUseFrame
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("USER")
    End Sub

End Class

Public Class OwnershipFrame
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("OWNE")
    End Sub

End Class

Public Class CommercialFrame
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("COMR")
    End Sub

End Class

Public Class EncryptionMethodRegistration
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("ENCR")
    End Sub

End Class

Public Class GroupIdentificationRegistration
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("GRID")
    End Sub

End Class

Public Class PrivateFrame
    Inherits ID3v2Frame

    Public Sub New()
        MyBase.New("PRIV")
    End Sub

End Class
