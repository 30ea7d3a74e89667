''' <summary>
''' Codes for a commercial frame's ReceivedAs field, numbered 0 to 8 in declaration order.
''' </summary>
Public Enum ReceivedAs As Byte
    Other
    StandardCDAlbumWithOtherSongs
    CompressedAudioOnCD
    FileOverTheInternet
    StreamOverTheInternet
    AsNoteSheets
    AsNoteSheetsInaBookWithOtherSheets
    MusicOnOtherMedia
    NonmusicalMerchandise
End Enum
