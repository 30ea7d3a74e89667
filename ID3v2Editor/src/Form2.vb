Imports System.Windows.Forms
Public Class Form2
    ''' <summary>
    ''' Backed by a Byte, so ID3v230 is 0 and ID3v240 is 1. A field of this type that was never
    ''' assigned therefore reads as ID3v230.
    ''' </summary>
    Public Enum DialogMode As Byte
        ID3v230
        ID3v240
    End Enum

    ''' <summary>
    ''' Current layout, read by the Mode getter and by TreeView1_AfterSelect to choose a factory. It
    ''' is still at its zero default, ID3v230, when the constructor runs, so a new form opens in the
    ''' v2.3.0 layout.
    ''' </summary>
    Private _Mode As DialogMode
    ''' <summary>
    ''' The result of the last selection: a cloned node with a frame in its Tag, or Nothing. It is
    ''' reset to Nothing by every Mode assignment and by every selection whose text matches no
    ''' frame, so it never mixes a node from one layout with the other layout's tree.
    ''' </summary>
    Private _TreeNode As TreeNode

    ''' <summary>
    ''' InitializeComponent must run before Mode is touched, because the Mode setter clears and
    ''' fills TreeView1, which the designer code creates. Assigning _Mode back to itself through the
    ''' property is not a no-op: it runs the setter, which builds the tree for the default ID3v230
    ''' layout.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        Me.InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.Mode = _Mode

    End Sub

    ''' <summary>
    ''' Appends the v2.3.0 layout to whatever TreeView1 already holds. Only the Mode setter calls
    ''' it, right after clearing the nodes; a call anywhere else would add a second copy of the
    ''' layout. Only "Text information frames" and "URL link frames" have children. Every other
    ''' top-level node is itself a frame kind, and each leaf text is the key CreateTreeNodeID3v230
    ''' matches on.
    ''' </summary>
    Private Sub InitID3v230()

        ' Each New TreeNode(text, children) uses the constructor that takes a child array, so the
        ' nesting of the array literals is the nesting shown in the tree. Node texts are the only
        ' data kept; no Tag or Name is set here.
        Me.TreeView1.Nodes.AddRange(
        {
            New TreeNode("Unique file identifier"),
            New TreeNode("Text information frames",
            {
                New TreeNode("Album/Movie/Show title"),
                New TreeNode("BPM (beats per minute)"),
                New TreeNode("Composer"),
                New TreeNode("Content type"),
                New TreeNode("Copyright message"),
                New TreeNode("Date"),
                New TreeNode("Playlist delay"),
                New TreeNode("Encoded by"),
                New TreeNode("Lyricist/Text writer"),
                New TreeNode("File type"),
                New TreeNode("Time"),
                New TreeNode("Content group description"),
                New TreeNode("Title/songname/content description"),
                New TreeNode("Subtitle/Description refinement"),
                New TreeNode("Initial key"),
                New TreeNode("Language(s)"),
                New TreeNode("Length"),
                New TreeNode("Media type"),
                New TreeNode("Original album/movie/show title"),
                New TreeNode("Original filename"),
                New TreeNode("Original lyricist(s)/text writer(s)"),
                New TreeNode("Original artist(s)/performer(s)"),
                New TreeNode("Original release year"),
                New TreeNode("File owner/licensee"),
                New TreeNode("Lead performer(s)/Soloist(s)"),
                New TreeNode("Band/orchestra/accompaniment"),
                New TreeNode("Conductor/performer refinement"),
                New TreeNode("Interpreted, remixed, or otherwise modified by"),
                New TreeNode("Part of a set"),
                New TreeNode("Publisher"),
                New TreeNode("Track number/Position in set"),
                New TreeNode("Recording dates"),
                New TreeNode("Internet radio station name"),
                New TreeNode("Internet radio station owner"),
                New TreeNode("Size"),
                New TreeNode("ISRC (international standard recording code)"),
                New TreeNode("Software/Hardware and settings used for encoding"),
                New TreeNode("Year")
            }),
            New TreeNode("User defined text information frame"),
            New TreeNode("URL link frames",
            {
                New TreeNode("Commercial information"),
                New TreeNode("Copyright/Legal information"),
                New TreeNode("Official audio file webpage"),
                New TreeNode("Official artist/performer webpage"),
                New TreeNode("Official audio source webpage"),
                New TreeNode("Official internet radio station homepage"),
                New TreeNode("Payment"),
                New TreeNode("Publishers official webpage")
            }),
            New TreeNode("User defined URL link frame"),
            New TreeNode("Involved people list"),
            New TreeNode("Music CD identifier"),
            New TreeNode("Event timing codes"),
            New TreeNode("MPEG location lookup table"),
            New TreeNode("Synchronized tempo codes"),
            New TreeNode("Unsychronized lyric/text transcription"),
            New TreeNode("Synchronized lyric/text"),
            New TreeNode("Comments"),
            New TreeNode("Relative volume adjustment"),
            New TreeNode("Equalization"),
            New TreeNode("Reverb"),
            New TreeNode("Attached picture"),
            New TreeNode("General encapsulated object"),
            New TreeNode("Play counter"),
            New TreeNode("Popularimeter"),
            New TreeNode("Recommended buffer size"),
            New TreeNode("Audio encryption"),
            New TreeNode("Linked information"),
            New TreeNode("Position synchronisation frame"),
            New TreeNode("Terms of use"),
            New TreeNode("Ownership frame"),
            New TreeNode("Commercial frame"),
            New TreeNode("Encryption method registration"),
            New TreeNode("Group identification registration"),
            New TreeNode("Private frame")
        })

    End Sub

    ''' <summary>
    ''' Appends the v2.4.0 layout, which groups text frames into six parents (identification,
    ''' involved persons, derived properties, rights, other text, URL links) instead of two. Several
    ''' labels differ from the v2.3.0 tree, for example "Synchronised" spelling, "Equalisation (2)"
    ''' and the time frames that replace Date, Time and Year. These labels must match
    ''' CreateTreeNodeID3v240 exactly, not the v2.3.0 factory. As with the v2.3.0 layout, only the
    ''' Mode setter calls it, after clearing.
    ''' </summary>
    Private Sub InitID3v240()

        ' Parent nodes such as "Identification frames" can be selected like any other node, but no
        ' factory case matches their text, so choosing one leaves the result at Nothing.
        Me.TreeView1.Nodes.AddRange(
        {
            New TreeNode("Unique file identifier"),
            New TreeNode("Identification frames",
            {
                New TreeNode("Content group description"),
                New TreeNode("Title/songname/content description"),
                New TreeNode("Subtitle/Description refinement"),
                New TreeNode("Album/Movie/Show title"),
                New TreeNode("Original album/movie/show title"),
                New TreeNode("Track number/Position in set"),
                New TreeNode("Part of a set"),
                New TreeNode("Set subtitle"),
                New TreeNode("ISRC (international standard recording code)")
            }),
            New TreeNode("Involved persons frames",
            {
                New TreeNode("Lead performer(s)/Soloist(s)"),
                New TreeNode("Band/orchestra/accompaniment"),
                New TreeNode("Conductor/performer refinement"),
                New TreeNode("Interpreted, remixed, or otherwise modified by"),
                New TreeNode("Original artist(s)/performer(s)"),
                New TreeNode("Lyricist/Text writer"),
                New TreeNode("Original lyricist(s)/text writer(s)"),
                New TreeNode("Composer"),
                New TreeNode("Musician credits list"),
                New TreeNode("Involved people list"),
                New TreeNode("Encoded by")
            }),
            New TreeNode("Derived and subjective properties frames",
            {
                New TreeNode("BPM (beats per minute)"),
                New TreeNode("Length"),
                New TreeNode("Initial key"),
                New TreeNode("Language(s)"),
                New TreeNode("Content type"),
                New TreeNode("File type"),
                New TreeNode("Media type"),
                New TreeNode("Mood")
            }),
            New TreeNode("Rights and license frames",
            {
                New TreeNode("Copyright message"),
                New TreeNode("Produced notice"),
                New TreeNode("Publisher"),
                New TreeNode("File owner/licensee"),
                New TreeNode("Internet radio station name"),
                New TreeNode("Internet radio station owner")
            }),
            New TreeNode("Other text frames",
            {
                New TreeNode("Original filename"),
                New TreeNode("Playlist delay"),
                New TreeNode("Encoding time"),
                New TreeNode("Original release time"),
                New TreeNode("Recording time"),
                New TreeNode("Release time"),
                New TreeNode("Tagging time"),
                New TreeNode("Software/Hardware and settings used for encoding"),
                New TreeNode("Album sort order"),
                New TreeNode("Performer sort order"),
                New TreeNode("Title sort order")
            }),
            New TreeNode("User defined text information frame"),
            New TreeNode("URL link frames",
            {
                New TreeNode("Commercial information"),
                New TreeNode("Copyright/Legal information"),
                New TreeNode("Official audio file webpage"),
                New TreeNode("Official artist/performer webpage"),
                New TreeNode("Official audio source webpage"),
                New TreeNode("Official Internet radio station homepage"),
                New TreeNode("Payment"),
                New TreeNode("Publishers official webpage")
            }),
            New TreeNode("User defined URL link frame"),
            New TreeNode("Music CD identifier"),
            New TreeNode("Event timing codes"),
            New TreeNode("MPEG location lookup table"),
            New TreeNode("Synchronised tempo codes"),
            New TreeNode("Unsynchronised lyric/text transcription"),
            New TreeNode("Synchronised lyric/text"),
            New TreeNode("Comments"),
            New TreeNode("Relative volume adjustment (2)"),
            New TreeNode("Equalisation (2)"),
            New TreeNode("Reverb"),
            New TreeNode("Attached picture"),
            New TreeNode("General encapsulated object"),
            New TreeNode("Play counter"),
            New TreeNode("Popularimeter"),
            New TreeNode("Recommended buffer size"),
            New TreeNode("Audio encryption"),
            New TreeNode("Linked information"),
            New TreeNode("Position synchronisation frame"),
            New TreeNode("Terms of use"),
            New TreeNode("Ownership frame"),
            New TreeNode("Commercial frame"),
            New TreeNode("Encryption method registration"),
            New TreeNode("Group identification registration"),
            New TreeNode("Private frame"),
            New TreeNode("Signature frame"),
            New TreeNode("Seek frame"),
            New TreeNode("Audio seek point index")
        })

    End Sub

    ''' <summary>
    ''' Selects the layout used when a selection is turned into a frame. Assigning it fills the
    ''' tree anew with that layout and drops the result of an earlier selection.
    ''' </summary>
    Public Property Mode() As DialogMode
        Get
            Return _Mode
        End Get
        Set(ByVal Value As DialogMode)
            ' Stored before the tree is rebuilt so that the Select Case below, and any later
            ' AfterSelect, dispatch on the new layout.
            _Mode = Value
            ' Without this Clear, the Init method would append its nodes after the old layout's
            ' nodes, and the tree would show both versions.
            Me.TreeView1.Nodes.Clear()
            ' Drops an earlier result, because its Tag holds a frame from the other library.
            ' Example: choose "Comments" in v2.3.0, then set Mode to ID3v240; TreeNode now reads
            ' Nothing rather than a node carrying an ID3v2_30.Comments.
            _TreeNode = Nothing
            ' A value outside the two enum members, possible through a cast from Byte, matches no
            ' case and leaves the tree empty with no result.
            Select Case _Mode
                Case DialogMode.ID3v230
                    Me.InitID3v230()
                Case DialogMode.ID3v240
                    Me.InitID3v240()
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Output of the dialog. After a leaf is chosen, it holds a clone of that node whose Text is
    ''' the label and whose Tag is a newly constructed frame. For example, selecting "Year" in
    ''' v2.3.0 gives a node with Text "Year" and Tag a new ID3v2Lib.ID3v2_30.Year. The setter lets
    ''' the caller replace or clear the value; it does not touch the tree.
    ''' </summary>
    Public Property TreeNode() As TreeNode
        Get
            Return _TreeNode
        End Get
        Set(ByVal Value As TreeNode)
            _TreeNode = Value
        End Set
    End Property

    ''' <summary>
    ''' Maps a v2.3.0 label to a new, default-constructed frame object and stores the result in
    ''' _TreeNode. The Select Case compares strings under the project's Option Compare setting,
    ''' which is Binary and so case-sensitive unless the project sets it otherwise. The labels come
    ''' from InitID3v230. Several labels do not share the class name, for example "Composer" gives
    ''' Composers and "Conductor/performer refinement" gives Conductor.
    ''' </summary>
    Private Sub CreateTreeNodeID3v230(ByVal _ID3v2FrameString As String)

        ' Typed as the v2.3.0 base frame class so each Case can assign any frame class of that
        ' library. Every branch, Case Else included, assigns it, so it is set before the test
        ' below.
        Dim id3v2Frame As ID3v2Lib.ID3v2_30.ID3v2Frame

        Select Case _ID3v2FrameString
            Case "Unique file identifier"
                id3v2Frame = New ID3v2Lib.ID3v2_30.UniqueFileIdentifier()
            Case "Album/Movie/Show title"
                id3v2Frame = New ID3v2Lib.ID3v2_30.AlbumOrMovieOrShowTitle()
            Case "BPM (beats per minute)"
                id3v2Frame = New ID3v2Lib.ID3v2_30.BPM()
            Case "Composer"
                id3v2Frame = New ID3v2Lib.ID3v2_30.Composers()
            Case "Content type"
                id3v2Frame = New ID3v2Lib.ID3v2_30.ContentTypeFrame()
            Case "Copyright message"
                id3v2Frame = New ID3v2Lib.ID3v2_30.CopyrightMessage()
            Case "Date"
                id3v2Frame = New ID3v2Lib.ID3v2_30.DateFrame()
            Case "Playlist delay"
                id3v2Frame = New ID3v2Lib.ID3v2_30.PlaylistDelay()
            Case "Encoded by"
                id3v2Frame = New ID3v2Lib.ID3v2_30.EncodedBy()
            Case "Lyricist/Text writer"
                id3v2Frame = New ID3v2Lib.ID3v2_30.LyricistsOrTextWriters()
            Case "File type"
                id3v2Frame = New ID3v2Lib.ID3v2_30.FileType()
            Case "Time"
                id3v2Frame = New ID3v2Lib.ID3v2_30.Time()
            Case "Content group description"
                id3v2Frame = New ID3v2Lib.ID3v2_30.ContentGroupDescription()
            Case "Title/songname/content description"
                id3v2Frame = New ID3v2Lib.ID3v2_30.TitleOrSongnameOrContentDescription()
            Case "Subtitle/Description refinement"
                id3v2Frame = New ID3v2Lib.ID3v2_30.SubtitleOrDescriptionRefinement()
            Case "Initial key"
                id3v2Frame = New ID3v2Lib.ID3v2_30.InitialKey()
            Case "Language(s)"
                id3v2Frame = New ID3v2Lib.ID3v2_30.Languages()
            Case "Length"
                id3v2Frame = New ID3v2Lib.ID3v2_30.Length()
            Case "Media type"
                id3v2Frame = New ID3v2Lib.ID3v2_30.MediaType()
            Case "Original album/movie/show title"
                id3v2Frame = New ID3v2Lib.ID3v2_30.OriginalAlbumOrMovieOrShowTitle()
            Case "Original filename"
                id3v2Frame = New ID3v2Lib.ID3v2_30.OriginalFilename()
            Case "Original lyricist(s)/text writer(s)"
                id3v2Frame = New ID3v2Lib.ID3v2_30.OriginalLyricistsOrTextWriters()
            Case "Original artist(s)/performer(s)"
                id3v2Frame = New ID3v2Lib.ID3v2_30.OriginalArtistsOrPerformers()
            Case "Original release year"
                id3v2Frame = New ID3v2Lib.ID3v2_30.OriginalReleaseYear()
            Case "File owner/licensee"
                id3v2Frame = New ID3v2Lib.ID3v2_30.FileOwnerOrLicensee()
            Case "Lead performer(s)/Soloist(s)"
                id3v2Frame = New ID3v2Lib.ID3v2_30.LeadArtistsOrLeadPerformersOrSoloistsOrPerformingGroup()
            Case "Band/orchestra/accompaniment"
                id3v2Frame = New ID3v2Lib.ID3v2_30.BandOrOrchestraOrAccompaniment()
            Case "Conductor/performer refinement"
                id3v2Frame = New ID3v2Lib.ID3v2_30.Conductor()
            Case "Interpreted, remixed, or otherwise modified by"
                id3v2Frame = New ID3v2Lib.ID3v2_30.InterpretedRemixedOrOtherwiseModifiedBy()
            Case "Part of a set"
                id3v2Frame = New ID3v2Lib.ID3v2_30.PartOfASet()
            Case "Publisher"
                id3v2Frame = New ID3v2Lib.ID3v2_30.Publisher()
            Case "Track number/Position in set"
                id3v2Frame = New ID3v2Lib.ID3v2_30.TrackNumberOrPositionInSet()
            Case "Recording dates"
                id3v2Frame = New ID3v2Lib.ID3v2_30.RecordingDates()
            Case "Internet radio station name"
                id3v2Frame = New ID3v2Lib.ID3v2_30.InternetRadioStationName()
            Case "Internet radio station owner"
                id3v2Frame = New ID3v2Lib.ID3v2_30.InternetRadioStationOwner()
            Case "Size"
                id3v2Frame = New ID3v2Lib.ID3v2_30.Size()
            Case "ISRC (international standard recording code)"
                id3v2Frame = New ID3v2Lib.ID3v2_30.ISRC()
            Case "Software/Hardware and settings used for encoding"
                id3v2Frame = New ID3v2Lib.ID3v2_30.SoftwareOrHardwareAndSettingsUsedForEncoding()
            Case "Year"
                id3v2Frame = New ID3v2Lib.ID3v2_30.Year()
            Case "User defined text information frame"
                id3v2Frame = New ID3v2Lib.ID3v2_30.UserDefinedTextInformationFrame()
            Case "Commercial information"
                id3v2Frame = New ID3v2Lib.ID3v2_30.CommercialInformation()
            Case "Copyright/Legal information"
                id3v2Frame = New ID3v2Lib.ID3v2_30.CopyrightOrLegalInformation()
            Case "Official audio file webpage"
                id3v2Frame = New ID3v2Lib.ID3v2_30.OfficialAudioFileWebpage()
            Case "Official artist/performer webpage"
                id3v2Frame = New ID3v2Lib.ID3v2_30.OfficialArtistOrPerformerWebpage()
            Case "Official audio source webpage"
                id3v2Frame = New ID3v2Lib.ID3v2_30.OfficialAudioSourceWebpage()
            Case "Official internet radio station homepage"
                id3v2Frame = New ID3v2Lib.ID3v2_30.OfficialInternetRadioStationHomepage()
            Case "Payment"
                id3v2Frame = New ID3v2Lib.ID3v2_30.Payment()
            Case "Publishers official webpage"
                id3v2Frame = New ID3v2Lib.ID3v2_30.PublishersOfficialWebpage()
            Case "User defined URL link frame"
                id3v2Frame = New ID3v2Lib.ID3v2_30.UserDefinedURLLinkFrame()
            Case "Involved people list"
                id3v2Frame = New ID3v2Lib.ID3v2_30.InvolvedPeopleList()
            Case "Music CD identifier"
                id3v2Frame = New ID3v2Lib.ID3v2_30.MusicCDIdentifier()
            Case "Event timing codes"
                id3v2Frame = New ID3v2Lib.ID3v2_30.EventTimingCodes()
            Case "MPEG location lookup table"
                id3v2Frame = New ID3v2Lib.ID3v2_30.MPEGLocationLookupTable()
            Case "Synchronized tempo codes"
                id3v2Frame = New ID3v2Lib.ID3v2_30.SynchronisedTempoCodes()
            Case "Unsychronized lyric/text transcription"
                id3v2Frame = New ID3v2Lib.ID3v2_30.UnsychronisedLyricsOrTextTranscription()
            Case "Synchronized lyric/text"
                id3v2Frame = New ID3v2Lib.ID3v2_30.SynchronisedLyricsOrText()
            Case "Comments"
                id3v2Frame = New ID3v2Lib.ID3v2_30.Comments()
            Case "Relative volume adjustment"
                id3v2Frame = New ID3v2Lib.ID3v2_30.RelativeVolumeAdjustment()
            Case "Equalization"
                id3v2Frame = New ID3v2Lib.ID3v2_30.Equalisation()
            Case "Reverb"
                id3v2Frame = New ID3v2Lib.ID3v2_30.Reverb()
            Case "Attached picture"
                id3v2Frame = New ID3v2Lib.ID3v2_30.AttachedPicture()
            Case "General encapsulated object"
                id3v2Frame = New ID3v2Lib.ID3v2_30.GeneralEncapsulatedObject()
            Case "Play counter"
                id3v2Frame = New ID3v2Lib.ID3v2_30.PlayCounter()
            Case "Popularimeter"
                id3v2Frame = New ID3v2Lib.ID3v2_30.Popularimeter()
            Case "Recommended buffer size"
                id3v2Frame = New ID3v2Lib.ID3v2_30.RecommendedBufferSize()
            Case "Audio encryption"
                id3v2Frame = New ID3v2Lib.ID3v2_30.AudioEncryption()
            Case "Linked information"
                id3v2Frame = New ID3v2Lib.ID3v2_30.LinkedInformation()
            Case "Position synchronisation frame"
                id3v2Frame = New ID3v2Lib.ID3v2_30.PositionSynchronisationFrame()
            Case "Terms of use"
                id3v2Frame = New ID3v2Lib.ID3v2_30.TermsOfUseFrame()
            Case "Ownership frame"
                id3v2Frame = New ID3v2Lib.ID3v2_30.OwnershipFrame()
            Case "Commercial frame"
                id3v2Frame = New ID3v2Lib.ID3v2_30.CommercialFrame()
            Case "Encryption method registration"
                id3v2Frame = New ID3v2Lib.ID3v2_30.EncryptionMethodRegistration()
            Case "Group identification registration"
                id3v2Frame = New ID3v2Lib.ID3v2_30.GroupIdentificationRegistration()
            Case "Private frame"
                id3v2Frame = New ID3v2Lib.ID3v2_30.PrivateFrame()
            ' Reached by the group headers "Text information frames" and "URL link frames", and by
            ' any label that has no matching Case here.
            Case Else
                id3v2Frame = Nothing
        End Select

        ' Clearing on a miss keeps TreeNode tied to the latest selection. Example: select "Year",
        ' then "URL link frames"; TreeNode goes from a Year node back to Nothing instead of
        ' keeping the Year node.
        If id3v2Frame Is Nothing Then
            _TreeNode = Nothing
        Else
            ' Clone gives a node that belongs to no TreeView, so the caller can insert it into its
            ' own tree; a node still inside TreeView1 could not be added to another tree. Clone
            ' returns Object, which is why DirectCast is needed. It reads SelectedNode rather than
            ' the text argument; when called from AfterSelect, this is the node just selected.
            _TreeNode = DirectCast(TreeView1.SelectedNode.Clone, TreeNode)
            ' Overwrites whatever Tag the clone copied with the fresh frame. Each selection builds
            ' a new instance, so two picks of the same label give two distinct frame objects.
            _TreeNode.Tag = id3v2Frame
        End If

    End Sub

    ''' <summary>
    ''' The v2.4.0 counterpart of CreateTreeNodeID3v230. It uses the ID3v240Lib.ID3v240 classes,
    ''' whose base type differs from the v2.3.0 one, so frames from the two factories are not
    ''' interchangeable. Its labels are the v2.4.0 tree texts, for example "Relative volume
    ''' adjustment (2)" gives RelativeVolumeAdjustment2 and "Lead performer(s)/Soloist(s)" gives
    ''' LeadPerformersOrSoloists.
    ''' </summary>
    Private Sub CreateTreeNodeID3v240(ByVal _ID3v2FrameString As String)

        ' As in the v2.3.0 factory, every branch assigns this, so it is always set before the
        ' Nothing test.
        Dim id3v2Frame As ID3v240Lib.ID3v240.ID3v2Frame

        Select Case _ID3v2FrameString
            Case "Unique file identifier"
                id3v2Frame = New ID3v240Lib.ID3v240.UniqueFileIdentifier()
            Case "Content group description"
                id3v2Frame = New ID3v240Lib.ID3v240.ContentGroupDescription()
            Case "Title/songname/content description"
                id3v2Frame = New ID3v240Lib.ID3v240.TitleOrSongnameOrContentDescription()
            Case "Subtitle/Description refinement"
                id3v2Frame = New ID3v240Lib.ID3v240.SubtitleOrDescriptionRefinement()
            Case "Album/Movie/Show title"
                id3v2Frame = New ID3v240Lib.ID3v240.AlbumOrMovieOrShowTitle()
            Case "Original album/movie/show title"
                id3v2Frame = New ID3v240Lib.ID3v240.OriginalAlbumOrMovieOrShowTitle()
            Case "Track number/Position in set"
                id3v2Frame = New ID3v240Lib.ID3v240.TrackNumberOrPositionInSet()
            Case "Part of a set"
                id3v2Frame = New ID3v240Lib.ID3v240.PartOfASet()
            Case "Set subtitle"
                id3v2Frame = New ID3v240Lib.ID3v240.SetSubtitle()
            Case "ISRC (international standard recording code)"
                id3v2Frame = New ID3v240Lib.ID3v240.ISRC()
            Case "Lead performer(s)/Soloist(s)"
                id3v2Frame = New ID3v240Lib.ID3v240.LeadPerformersOrSoloists()
            Case "Band/orchestra/accompaniment"
                id3v2Frame = New ID3v240Lib.ID3v240.BandOrOrchestraOrAccompaniment()
            Case "Conductor/performer refinement"
                id3v2Frame = New ID3v240Lib.ID3v240.ConductorOrPerformerRefinement()
            Case "Interpreted, remixed, or otherwise modified by"
                id3v2Frame = New ID3v240Lib.ID3v240.InterpretedRemixedOrOtherwiseModifiedBy()
            Case "Original artist(s)/performer(s)"
                id3v2Frame = New ID3v240Lib.ID3v240.OriginalArtistsOrPerformers()
            Case "Lyricist/Text writer"
                id3v2Frame = New ID3v240Lib.ID3v240.LyricistOrTextWriter()
            Case "Original lyricist(s)/text writer(s)"
                id3v2Frame = New ID3v240Lib.ID3v240.OriginalLyricistsOrTextWriters()
            Case "Composer"
                id3v2Frame = New ID3v240Lib.ID3v240.Composer()
            Case "Musician credits list"
                id3v2Frame = New ID3v240Lib.ID3v240.MusicianCreditsList()
            Case "Involved people list"
                id3v2Frame = New ID3v240Lib.ID3v240.InvolvedPeopleList()
            Case "Encoded by"
                id3v2Frame = New ID3v240Lib.ID3v240.EncodedBy()
            Case "BPM (beats per minute)"
                id3v2Frame = New ID3v240Lib.ID3v240.BPM()
            Case "Length"
                id3v2Frame = New ID3v240Lib.ID3v240.Length()
            Case "Initial key"
                id3v2Frame = New ID3v240Lib.ID3v240.InitialKey()
            Case "Language(s)"
                id3v2Frame = New ID3v240Lib.ID3v240.Languages()
            Case "Content type"
                id3v2Frame = New ID3v240Lib.ID3v240.ContentType()
            Case "File type"
                id3v2Frame = New ID3v240Lib.ID3v240.FileType()
            Case "Media type"
                id3v2Frame = New ID3v240Lib.ID3v240.MediaType()
            Case "Mood"
                id3v2Frame = New ID3v240Lib.ID3v240.Mood()
            Case "Copyright message"
                id3v2Frame = New ID3v240Lib.ID3v240.CopyrightMessage()
            Case "Produced notice"
                id3v2Frame = New ID3v240Lib.ID3v240.ProducedNotice()
            Case "Publisher"
                id3v2Frame = New ID3v240Lib.ID3v240.Publisher()
            Case "File owner/licensee"
                id3v2Frame = New ID3v240Lib.ID3v240.FileOwnerOrLicensee()
            Case "Internet radio station name"
                id3v2Frame = New ID3v240Lib.ID3v240.InternetRadioStationName()
            Case "Internet radio station owner"
                id3v2Frame = New ID3v240Lib.ID3v240.InternetRadioStationOwner()
            Case "Original filename"
                id3v2Frame = New ID3v240Lib.ID3v240.OriginalFilename()
            Case "Playlist delay"
                id3v2Frame = New ID3v240Lib.ID3v240.PlaylistDelay()
            Case "Encoding time"
                id3v2Frame = New ID3v240Lib.ID3v240.EncodingTime()
            Case "Original release time"
                id3v2Frame = New ID3v240Lib.ID3v240.OriginalReleaseTime()
            Case "Recording time"
                id3v2Frame = New ID3v240Lib.ID3v240.RecordingTime()
            Case "Release time"
                id3v2Frame = New ID3v240Lib.ID3v240.ReleaseTime()
            Case "Tagging time"
                id3v2Frame = New ID3v240Lib.ID3v240.TaggingTime()
            Case "Software/Hardware and settings used for encoding"
                id3v2Frame = New ID3v240Lib.ID3v240.SoftwareOrHardwareAndSettingsUsedForEncoding()
            Case "Album sort order"
                id3v2Frame = New ID3v240Lib.ID3v240.AlbumSortOrder()
            Case "Performer sort order"
                id3v2Frame = New ID3v240Lib.ID3v240.PerformerSortOrder()
            Case "Title sort order"
                id3v2Frame = New ID3v240Lib.ID3v240.TitleSortOrder()
            Case "User defined text information frame"
                id3v2Frame = New ID3v240Lib.ID3v240.UserDefinedTextInformationFrame()
            Case "Commercial information"
                id3v2Frame = New ID3v240Lib.ID3v240.CommercialInformation()
            Case "Copyright/Legal information"
                id3v2Frame = New ID3v240Lib.ID3v240.CopyrightOrLegalInformation()
            Case "Official audio file webpage"
                id3v2Frame = New ID3v240Lib.ID3v240.OfficialAudioFileWebpage()
            Case "Official artist/performer webpage"
                id3v2Frame = New ID3v240Lib.ID3v240.OfficialArtistOrPerformerWebpage()
            Case "Official audio source webpage"
                id3v2Frame = New ID3v240Lib.ID3v240.OfficialAudioSourceWebpage()
            Case "Official Internet radio station homepage"
                id3v2Frame = New ID3v240Lib.ID3v240.OfficialInternetRadioStationHomepage()
            Case "Payment"
                id3v2Frame = New ID3v240Lib.ID3v240.Payment()
            Case "Publishers official webpage"
                id3v2Frame = New ID3v240Lib.ID3v240.PublishersOfficialWebpage()
            Case "User defined URL link frame"
                id3v2Frame = New ID3v240Lib.ID3v240.UserDefinedUrlLinkFrame()
            Case "Music CD identifier"
                id3v2Frame = New ID3v240Lib.ID3v240.MusicCDIdentifier()
            Case "Event timing codes"
                id3v2Frame = New ID3v240Lib.ID3v240.EventTimingCodes()
            Case "MPEG location lookup table"
                id3v2Frame = New ID3v240Lib.ID3v240.MPEGLocationLookupTable()
            Case "Synchronised tempo codes"
                id3v2Frame = New ID3v240Lib.ID3v240.SynchronisedTempoCodes()
            Case "Unsynchronised lyric/text transcription"
                id3v2Frame = New ID3v240Lib.ID3v240.UnsynchronisedLyricsOrTextTranscription()
            Case "Synchronised lyric/text"
                id3v2Frame = New ID3v240Lib.ID3v240.SynchronisedLyricsOrText()
            Case "Comments"
                id3v2Frame = New ID3v240Lib.ID3v240.Comments()
            Case "Relative volume adjustment (2)"
                id3v2Frame = New ID3v240Lib.ID3v240.RelativeVolumeAdjustment2()
            Case "Equalisation (2)"
                id3v2Frame = New ID3v240Lib.ID3v240.Equalisation2()
            Case "Reverb"
                id3v2Frame = New ID3v240Lib.ID3v240.Reverb()
            Case "Attached picture"
                id3v2Frame = New ID3v240Lib.ID3v240.AttachedPicture()
            Case "General encapsulated object"
                id3v2Frame = New ID3v240Lib.ID3v240.GeneralEncapsulatedObject()
            Case "Play counter"
                id3v2Frame = New ID3v240Lib.ID3v240.PlayCounter()
            Case "Popularimeter"
                id3v2Frame = New ID3v240Lib.ID3v240.Popularimeter()
            Case "Recommended buffer size"
                id3v2Frame = New ID3v240Lib.ID3v240.RecommendedBufferSize()
            Case "Audio encryption"
                id3v2Frame = New ID3v240Lib.ID3v240.AudioEncryption()
            Case "Linked information"
                id3v2Frame = New ID3v240Lib.ID3v240.LinkedInformation()
            Case "Position synchronisation frame"
                id3v2Frame = New ID3v240Lib.ID3v240.PositionSynchronisationFrame()
            Case "Terms of use"
                id3v2Frame = New ID3v240Lib.ID3v240.TermsOfUseFrame()
            Case "Ownership frame"
                id3v2Frame = New ID3v240Lib.ID3v240.OwnershipFrame()
            Case "Commercial frame"
                id3v2Frame = New ID3v240Lib.ID3v240.CommercialFrame()
            Case "Encryption method registration"
                id3v2Frame = New ID3v240Lib.ID3v240.EncryptionMethodRegistration()
            Case "Group identification registration"
                id3v2Frame = New ID3v240Lib.ID3v240.GroupIdentificationRegistration()
            Case "Private frame"
                id3v2Frame = New ID3v240Lib.ID3v240.PrivateFrame()
            Case "Signature frame"
                id3v2Frame = New ID3v240Lib.ID3v240.SignatureFrame()
            Case "Seek frame"
                id3v2Frame = New ID3v240Lib.ID3v240.SeekFrame()
            Case "Audio seek point index"
                id3v2Frame = New ID3v240Lib.ID3v240.AudioSeekPointIndex()
            ' Reached by the six group headers of the v2.4.0 tree and by any text not listed
            ' above, including v2.3.0-only labels such as "Date" or "Year".
            Case Else
                id3v2Frame = Nothing
        End Select

        ' On a miss, a result left from an earlier leaf selection is discarded, so TreeNode stays
        ' Nothing until a frame label is chosen again.
        If id3v2Frame Is Nothing Then
            _TreeNode = Nothing
        Else
            ' Detached clone of the selected node, as in the v2.3.0 factory, so the caller can
            ' insert it into its own tree.
            _TreeNode = DirectCast(TreeView1.SelectedNode.Clone, TreeNode)
            ' The Tag carries a fresh ID3v240Lib frame; callers must treat it as a v2.4.0 frame,
            ' not a v2.3.0 one.
            _TreeNode.Tag = id3v2Frame
        End If

    End Sub

    ''' <summary>
    ''' Leaves e.Cancel unset, so any node, group headers included, can be selected.
    ''' </summary>
    Private Sub TreeView1_BeforeSelect(sender As System.Object, e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeSelect
    End Sub

    ''' <summary>
    ''' Runs after each selection change and dispatches on the current _Mode, passing the label
    ''' rather than the node itself. The chosen factory overwrites _TreeNode every time, so the
    ''' property always reflects only the most recent selection. Values of _Mode outside the enum
    ''' match no case and leave the result unchanged.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(sender As System.Object, e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Select Case _Mode
            Case DialogMode.ID3v230
                Me.CreateTreeNodeID3v230(e.Node.Text)
            Case DialogMode.ID3v240
                Me.CreateTreeNodeID3v240(e.Node.Text)
        End Select
    End Sub

    ''' <summary>
    ''' When the form is shown with ShowDialog, setting DialogResult closes it and returns OK.
    ''' Nothing here checks the selection, so after OK the caller still has to test TreeNode for
    ''' Nothing, which it is when a group header or no node was chosen.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Returns Cancel and leaves _TreeNode as it is. A caller that reads TreeNode after Cancel may
    ''' still find a node from the last selection, so it should decide by the returned DialogResult.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
