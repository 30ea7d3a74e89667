''' <summary>
''' Maps a frame ID string to a fresh operation that can create, read and write that frame type.
''' Create is the only entry point and is Shared; each call builds a new operation, so callers never
''' share one operation's held frame. The operation comes back without a frame: its Create must run
''' before ReadField or SetFrameHeader, while WriteID3v2Frame takes its frame as an argument and
''' works without Create. IDs not listed fall to a generic operation that is handed the ID.
''' </summary>
Friend Class ID3v2FrameOperationFactory

    ''' <summary>
    ''' The constructor does nothing; Create is Shared, so no instance is needed to use the factory.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Returns an operation for any input: every listed ID builds its own class and anything else
    ''' reaches Case Else. For example "TIT2" yields a TitleOrSongnameOrContentDescriptionOperation,
    ''' whose Create installs a TitleOrSongnameOrContentDescription frame.
    ''' </summary>
    Public Shared Function Create(ByVal _FrameID As String) As ID3v2FrameOperation
        Dim _ID3v2FrameOperation As ID3v2FrameOperation
        ' Matching is by whole-string equality, so an ID with padding such as "TIT2 " finds no
        ' case; a Nothing ID compares as an empty string and also falls to Case Else.
        Select Case _FrameID
            ' UFID maps to an operation that derives directly from ID3v2FrameOperation with its
            ' own field layout: owner identifier, then identifier.
            Case "UFID"
                _ID3v2FrameOperation = New UniqueFileIdentifierOperation
            ' The operations shown for this run of T IDs derive from
            ' TextInformationFrameOperation, so their fields share one layout, an encoding value
            ' then the information text; they differ only in which frame Create installs.
            Case "TIT1"
                _ID3v2FrameOperation = New ContentGroupDescriptionOperation
            Case "TIT2"
                _ID3v2FrameOperation = New TitleOrSongnameOrContentDescriptionOperation
            Case "TIT3"
                _ID3v2FrameOperation = New SubtitleOrDescriptionRefinementOperation
            Case "TALB"
                _ID3v2FrameOperation = New AlbumOrMovieOrShowTitleOperation
            Case "TOAL"
                _ID3v2FrameOperation = New OriginalAlbumOrMovieOrShowTitleOperation
            Case "TRCK"
                _ID3v2FrameOperation = New TrackNumberOrPositionInSetOperation
            Case "TPOS"
                _ID3v2FrameOperation = New PartOfASetOperation
            Case "TSST"
                _ID3v2FrameOperation = New SetSubtitleOperation
            Case "TSRC"
                _ID3v2FrameOperation = New ISRCOperation
            ' TPE1 through TPE4 each get a distinct class; the method keeps one Case per ID, with
            ' no grouping by prefix.
            Case "TPE1"
                _ID3v2FrameOperation = New LeadPerformersOrSoloistsOperation
            Case "TPE2"
                _ID3v2FrameOperation = New BandOrOrchestraOrAccompanimentOperation
            Case "TPE3"
                _ID3v2FrameOperation = New ConductorOrPerformerRefinementOperation
            Case "TPE4"
                _ID3v2FrameOperation = New InterpretedRemixedOrOtherwiseModifiedByOperation
            Case "TOPE"
                _ID3v2FrameOperation = New OriginalArtistsOrPerformersOperation
            Case "TEXT"
                _ID3v2FrameOperation = New LyricistOrTextWriterOperation
            Case "TOLY"
                _ID3v2FrameOperation = New OriginalLyricistsOrTextWritersOperation
            Case "TCOM"
                _ID3v2FrameOperation = New ComposerOperation
            Case "TMCL"
                _ID3v2FrameOperation = New MusicianCreditsListOperation
            Case "TIPL"
                _ID3v2FrameOperation = New InvolvedPeopleListOperation
            Case "TENC"
                _ID3v2FrameOperation = New EncodedByOperation
            Case "TBPM"
                _ID3v2FrameOperation = New BPMOperation
            Case "TLEN"
                _ID3v2FrameOperation = New LengthOperation
            Case "TKEY"
                _ID3v2FrameOperation = New InitialKeyOperation
            Case "TLAN"
                _ID3v2FrameOperation = New LanguagesOperation
            Case "TCON"
                _ID3v2FrameOperation = New ContentTypeOperation
            Case "TFLT"
                _ID3v2FrameOperation = New FileTypeOperation
            Case "TMED"
                _ID3v2FrameOperation = New MediaTypeOperation
            Case "TMOO"
                _ID3v2FrameOperation = New MoodOperation
            Case "TCOP"
                _ID3v2FrameOperation = New CopyrightMessageOperation
            Case "TPRO"
                _ID3v2FrameOperation = New ProducedNoticeOperation
            Case "TPUB"
                _ID3v2FrameOperation = New PublisherOperation
            Case "TOWN"
                _ID3v2FrameOperation = New FileOwnerOrLicenseeOperation
            Case "TRSN"
                _ID3v2FrameOperation = New InternetRadioStationNameOperation
            Case "TRSO"
                _ID3v2FrameOperation = New InternetRadioStationOwnerOperation
            Case "TOFN"
                _ID3v2FrameOperation = New OriginalFilenameOperation
            Case "TDLY"
                _ID3v2FrameOperation = New PlaylistDelayOperation
            Case "TDEN"
                _ID3v2FrameOperation = New EncodingTimeOperation
            Case "TDOR"
                _ID3v2FrameOperation = New OriginalReleaseTimeOperation
            Case "TDRC"
                _ID3v2FrameOperation = New RecordingTimeOperation
            Case "TDRL"
                _ID3v2FrameOperation = New ReleaseTimeOperation
            Case "TDTG"
                _ID3v2FrameOperation = New TaggingTimeOperation
            Case "TSSE"
                _ID3v2FrameOperation = New SoftwareOrHardwareAndSettingsUsedForEncodingOperation
            Case "TSOA"
                _ID3v2FrameOperation = New AlbumSortOrderOperation
            Case "TSOP"
                _ID3v2FrameOperation = New PerformerSortOrderOperation
            Case "TSOT"
                _ID3v2FrameOperation = New TitleSortOrderOperation
            Case "TXXX"
                _ID3v2FrameOperation = New UserDefinedTextInformationFrameOperation
            ' Adding a frame type means adding a Case here, because the writer gets every frame's
            ' operation from this method by its FrameID.
            Case "WCOM"
                _ID3v2FrameOperation = New CommercialInformationOperation
            Case "WCOP"
                _ID3v2FrameOperation = New CopyrightOrLegalInformationOperation
            Case "WOAF"
                _ID3v2FrameOperation = New OfficialAudioFileWebpageOperation
            Case "WOAR"
                _ID3v2FrameOperation = New OfficialArtistOrPerformerWebpageOperation
            Case "WOAS"
                _ID3v2FrameOperation = New OfficialAudioSourceWebpageOperation
            Case "WORS"
                _ID3v2FrameOperation = New OfficialInternetRadioStationHomepageOperation
            Case "WPAY"
                _ID3v2FrameOperation = New PaymentOperation
            Case "WPUB"
                _ID3v2FrameOperation = New PublishersOfficialWebpageOperation
            Case "WXXX"
                _ID3v2FrameOperation = New UserDefinedURLLinkFrameOperation
            ' From MCDI to ASPI each listed ID maps to a single dedicated operation; how each
            ' field is laid out lives in that class, not here.
            Case "MCDI"
                _ID3v2FrameOperation = New MusicCDIdentifierOperation
            Case "ETCO"
                _ID3v2FrameOperation = New EventTimingCodesOperation
            Case "MLLT"
                _ID3v2FrameOperation = New MPEGLocationLookupTableOperation
            Case "SYTC"
                _ID3v2FrameOperation = New SynchronisedTempoCodesOperation
            Case "USLT"
                _ID3v2FrameOperation = New UnsynchronisedLyricsOrTextTranscriptionOperation
            Case "SYLT"
                _ID3v2FrameOperation = New SynchronisedLyricsOrTextOperation
            Case "COMM"
                _ID3v2FrameOperation = New CommentsOperation
            Case "RVA2"
                _ID3v2FrameOperation = New RelativeVolumeAdjustment2Operation
            Case "EQU2"
                _ID3v2FrameOperation = New Equalisation2Operation
            Case "RVRB"
                _ID3v2FrameOperation = New ReverbOperation
            Case "APIC"
                _ID3v2FrameOperation = New AttachedPictureOperation
            Case "GEOB"
                _ID3v2FrameOperation = New GeneralEncapsulatedObjectOperation
            Case "PCNT"
                _ID3v2FrameOperation = New PlayCounterOperation
            Case "POPM"
                _ID3v2FrameOperation = New PopularimeterOperation
            Case "RBUF"
                _ID3v2FrameOperation = New RecommendedBufferSizeOperation
            Case "AENC"
                _ID3v2FrameOperation = New AudioEncryptionOperation
            Case "LINK"
                _ID3v2FrameOperation = New LinkedInformationOperation
            Case "POSS"
                _ID3v2FrameOperation = New PositionSynchronisationFrameOperation
            Case "USER"
                _ID3v2FrameOperation = New TermsOfUseOperation
            Case "OWNE"
                _ID3v2FrameOperation = New OwnershipFrameOperation
            Case "COMR"
                _ID3v2FrameOperation = New CommercialFrameOperation
            Case "ENCR"
                _ID3v2FrameOperation = New EncryptionMethodRegistrationOperation
            Case "GRID"
                _ID3v2FrameOperation = New GroupIdentificationRegistrationOperation
            Case "PRIV"
                _ID3v2FrameOperation = New PrivateFrameOperation
            Case "SIGN"
                _ID3v2FrameOperation = New SignatureFrameOperation
            Case "SEEK"
                _ID3v2FrameOperation = New SeekFrameOperation
            Case "ASPI"
                _ID3v2FrameOperation = New AudioSeekPointIndexOperation
            ' An unknown ID still gets an operation, and unlike every listed case it is handed the
            ' ID itself, so the writer can call WriteID3v2Frame on any frame whatever its FrameID.
            Case Else
                _ID3v2FrameOperation = New UndeclaredID3v2FrameOperation(_FrameID)
        End Select
        ' Every branch assigns the variable, so Nothing is never returned.
        Return _ID3v2FrameOperation
    End Function

End Class
