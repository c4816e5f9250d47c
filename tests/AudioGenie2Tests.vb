Imports System.IO
Imports Xunit

' One test a group of AudioGenie2's calls: each reads what TagLibSharp reads of a sample, and what a
' Set and a save wrote is read back after a new AUDIOAnalyzeFile.
Public Class AudioGenie2Tests

    ''' <summary>
    ''' Copies the named sample into a new temporary folder, so each test edits its own file and
    ''' never the shared sample, and returns the path through the ByRef track. The returned instance
    ''' has already analysed that copy, so its getters and setters act on it at once.
    ''' </summary>
    Private Shared Function Analyzed(ByVal sample As String, ByRef track As String) As AudioGenie2
        track = CopySample(NewFolder(), sample)
        Dim genie As New AudioGenie2("not a key")
        genie.AUDIOAnalyzeFile(track)
        Return genie
    End Function

    <Fact>
    Public Sub AudioCallsReadTheStreamAndWriteTheCombinedTag()
        Dim track As String = Nothing
        Dim genie As AudioGenie2 = Analyzed("sample.mp3", track)
        ' The hash is taken before any tag is written, so the later checks can show that saving
        ' tags leaves it unchanged.
        Dim md5 As String = genie.AUDIOGetMD5Value()
        ' TagLibSharp opens the same copy independently, and its stream properties are the
        ' expected values for each AUDIOGet call.
        Using expected As TagLib.File = TagLib.File.Create(track)
            Assert.True(genie.AUDIOFormatIsValid())
            Assert.Equal(track, genie.AUDIOGetLastFile())
            Assert.Equal(expected.Properties.AudioBitrate, genie.AUDIOGetBitrate())
            Assert.Equal(expected.Properties.AudioSampleRate, genie.AUDIOGetSampleRate())
            Assert.Equal(expected.Properties.AudioChannels, genie.AUDIOGetChannels())
            ' Duration is compared twice, as whole milliseconds through CInt and as seconds
            ' through CSng. Both getters must therefore round the same TagLib duration the same
            ' way.
            Assert.Equal(CInt(expected.Properties.Duration.TotalMilliseconds), genie.AUDIOGetDurationMillis())
            Assert.Equal(CSng(expected.Properties.Duration.TotalSeconds), genie.AUDIOGetDuration())
            Assert.Equal("SingleChannel", genie.AUDIOGetChannelMode())
        End Using
        ' An MD5 digest written as hexadecimal is always 32 characters long, whatever the file.
        Assert.Equal(32, md5.Length)

        ' These setters only hold the values in memory. Nothing reaches the disk until
        ' AUDIOSaveChanges writes them into the analysed file.
        genie.AUDIOTitle = "Title"
        genie.AUDIOArtist = "Artist"
        genie.AUDIOTrack = "7"
        genie.AUDIOYear = "1999"
        Assert.True(genie.AUDIOSaveChanges())
        ' The copy is taken from the untouched sample, not from the saved track, so it has no tags
        ' yet. Title can only appear in it through AUDIOSaveChangesToFile.
        Dim copy As String = CopySample(Path.GetDirectoryName(track), "sample.mp3", "copy.mp3")
        Assert.True(genie.AUDIOSaveChangesToFile(copy))
        ' Analysing the file again discards the in-memory values, so the four checks that follow
        ' read what the save put on disk.
        Assert.Equal(AudioFormatID.MPEG, genie.AUDIOAnalyzeFile(track))
        Assert.Equal("Title", genie.AUDIOTitle)
        Assert.Equal("Artist", genie.AUDIOArtist)
        Assert.Equal("7", genie.AUDIOTrack)
        Assert.Equal("1999", genie.AUDIOYear)
        ' The file has grown by the written tag, and AUDIOGetFileSize must report the new on-disk
        ' length.
        Assert.Equal(CInt(New FileInfo(track).Length), genie.AUDIOGetFileSize())
        ' The tags are left out of the MD5.
        Assert.Equal(md5, genie.AUDIOGetMD5Value())
        ' The copy carries the same tags as the track, and GetMD5ValueFromFile hashes it without
        ' analysing it, so its digest matches too.
        Assert.Equal(md5, genie.GetMD5ValueFromFile(copy))
        Using written As TagLib.File = TagLib.File.Create(copy)
            Assert.Equal("Title", written.Tag.Title)
        End Using

        ' A path that does not exist makes the analysis fail. It returns UNKNOWN and resets the
        ' state: the format is invalid, an error number and text are set, the title reads empty,
        ' and saving has no file to write.
        Assert.Equal(AudioFormatID.UNKNOWN, genie.AUDIOAnalyzeFile(track & ".gone"))
        Assert.False(genie.AUDIOFormatIsValid())
        Assert.NotEqual(0, genie.AUDIOGetLastErrorNumber())
        Assert.NotEqual("", genie.AUDIOGetLastErrorText())
        Assert.Equal("", genie.AUDIOTitle)
        Assert.False(genie.AUDIOSaveChanges())
    End Sub

    <Fact>
    Public Sub Id3v1CallsWriteOnlyTheId3v1Tag()
        Dim track As String = Nothing
        Dim genie As AudioGenie2 = Analyzed("sample.mp3", track)
        ' The sample mp3 starts with no ID3v1 tag.
        Assert.False(genie.ID3V1Exists())
        ' The genre list and its indexes follow TagLibSharp's Genres.Audio, so ID 17 names the
        ' same genre in both.
        Assert.Equal(TagLib.Genres.Audio.Length, CInt(genie.ID3V1GetGenres()))
        Assert.Equal(TagLib.Genres.Audio(17), genie.ID3V1GetGenreItem(17))
        genie.ID3V1Title = "Old"
        genie.ID3V1GenreID = 17
        genie.ID3V1Track = "3"
        ' An ID3v2 value is pending here, but ID3V1SaveChanges writes only the ID3v1 tag. The
        ' check after the reanalysis confirms no ID3v2 tag appears.
        genie.ID3V2Title = "Not saved"
        Assert.True(genie.ID3V1SaveChanges())

        genie.AUDIOAnalyzeFile(track)
        Assert.True(genie.ID3V1Exists())
        Assert.False(genie.ID3V2Exists())
        ' "1.1" is expected because a track number is stored. In the ID3v1 standard, the track
        ' byte is what marks version 1.1.
        Assert.Equal("1.1", genie.ID3V1GetVersion())
        Assert.Equal("Old", genie.ID3V1Title)
        Assert.Equal(TagLib.Genres.Audio(17), genie.ID3V1Genre)
        Assert.Equal(17S, genie.ID3V1GenreID)
        ' Removing the tag writes to disk at once, with no separate save.
        Assert.True(genie.ID3V1RemoveTag())
        genie.AUDIOAnalyzeFile(track)
        Assert.False(genie.ID3V1Exists())
    End Sub

    <Fact>
    Public Sub Id3v2CallsWriteTextAndUrlFrames()
        Dim track As String = Nothing
        Dim genie As AudioGenie2 = Analyzed("sample.mp3", track)
        genie.ID3V2Year = "2001"
        ' Year and Date are separate text values, and each one reads back exactly as it was set.
        genie.ID3V2Date = "0105"
        ' The BPM is kept as text, decimals included, not as a number.
        genie.ID3V2BeatsPerMinute = "132.30"
        genie.ID3V2ArtistURL = "http://artist.example/"
        genie.ID3V2PlayCounter = 12
        Assert.True(genie.ID3V2SaveChanges())

        genie.AUDIOAnalyzeFile(track)
        Assert.True(genie.ID3V2Exists())
        ' The tag is written as ID3v2.4.0.
        Assert.Equal("2.4.0", genie.ID3V2GetVersion())
        Assert.Equal("2001", genie.ID3V2Year)
        Assert.Equal("0105", genie.ID3V2Date)
        Assert.Equal("132.30", genie.ID3V2BeatsPerMinute)
        Assert.Equal("http://artist.example/", genie.ID3V2ArtistURL)
        Assert.Equal(12, genie.ID3V2PlayCounter)
        Using written As TagLib.File = TagLib.File.Create(track)
            Assert.Equal(2001UI, written.Tag.Year)
            ' ID3V2GetSize must equal the byte count of the tag as TagLibSharp renders it.
            Assert.Equal(DirectCast(written.GetTag(TagLib.TagTypes.Id3v2), TagLib.Id3v2.Tag).Render().Count, genie.ID3V2GetSize())
        End Using
        Assert.True(genie.ID3V2RemoveTag())
        genie.AUDIOAnalyzeFile(track)
        Assert.False(genie.ID3V2Exists())
        ' Once the tag is removed, its text values read back as empty strings.
        Assert.Equal("", genie.ID3V2Year)
    End Sub

    <Fact>
    Public Sub Id3v2CallsKeepIndexedFramesInOrder()
        Dim track As String = Nothing
        Dim genie As AudioGenie2 = Analyzed("sample.mp3", track)
        ' The APE sample's bytes serve only as arbitrary binary data for a picture.
        Dim picture() As Byte = File.ReadAllBytes(CopySample(Path.GetDirectoryName(track), "sample.ape", "cover.bin"))
        ' Comment indexes start at 1. Index 2 adds a second comment, index 4 is refused while only
        ' two exist, and index 1 again replaces the first. The count checked later stays 2.
        Assert.True(genie.ID3V2SetComment(1, "eng", "first", "One"))
        Assert.True(genie.ID3V2SetComment(2, "deu", "second", "Two"))
        Assert.False(genie.ID3V2SetComment(4, "eng", "", "Past the end"))
        Assert.True(genie.ID3V2SetComment(1, "eng", "first", "Replaced"))
        Assert.True(genie.ID3V2SetUserText(1, "MOOD", "calm"))
        Assert.True(genie.ID3V2SetUserURL(1, "shop", "http://shop.example/"))
        ' The play counter is passed as text ("5") but read back as a number.
        Assert.True(genie.ID3V2SetPopularimeter(1, "dj@example", 196, "5"))
        Assert.True(genie.ID3V2SetSyncLyric(1, "eng", "sung", "La la", SyncLyricContentTypes.SONGTEXTE, SyncLyricTimeFormat.MILLISEKUNDEN))
        Assert.True(genie.ID3V2SetPictureArray(picture, "front", 1, PictureType.COVER_FRONT))
        ' This picture is stored as a link to a file name rather than image bytes. Its MIME type
        ' reads back as "-->", the marker ID3v2 uses for linked pictures.
        Assert.True(genie.ID3V2SetPicture("/covers/back.jpg", "back", 2, PictureType.COVER_BACK, PictureLink.AS_FILENAME))
        Assert.True(genie.ID3V2SaveChanges())

        genie.AUDIOAnalyzeFile(track)
        Assert.Equal(2S, genie.ID3V2GetComments())
        Assert.Equal("Replaced", genie.ID3V2GetComment(1))
        Assert.Equal("deu", genie.ID3V2GetCommentLanguage(2))
        Assert.Equal("second", genie.ID3V2GetCommentDescription(2))
        ' An index past the last comment gives an empty string, not an error.
        Assert.Equal("", genie.ID3V2GetComment(3))
        Assert.Equal("calm", genie.ID3V2GetUserText(1))
        Assert.Equal("MOOD", genie.ID3V2GetUserTextDescription(1))
        Assert.Equal("shop", genie.ID3V2GetUserURLDescription(1))
        Assert.Equal("http://shop.example/", genie.ID3V2GetUserURL(1))
        Assert.Equal(196S, genie.ID3V2GetPopularimeterRating(1))
        Assert.Equal(5, genie.ID3V2GetPopularimeterCounter(1))
        Assert.Equal("La la", genie.ID3V2GetSyncLyric(1))
        Assert.Equal(CShort(SyncLyricTimeFormat.MILLISEKUNDEN), genie.ID3V2GetSyncLyricTimeFormat(1))
        Assert.Equal(2S, genie.ID3V2GetPictures())
        Assert.Equal(picture, genie.ID3V2GetPictureArray(1))
        Assert.Equal(CShort(PictureType.COVER_FRONT), genie.ID3V2GetPictureType(1))
        Assert.Equal("-->", genie.ID3V2GetPictureMime(2))
        Dim saved As String = Path.Combine(Path.GetDirectoryName(track), "saved.bin")
        ' ID3V2GetPicture writes the bytes of picture 1 to the given file.
        Assert.True(genie.ID3V2GetPicture(1, saved))
        Assert.Equal(picture, File.ReadAllBytes(saved))

        ' These deletions act on the in-memory frames without any save. After picture 1 is
        ' deleted, the back cover moves up to index 1.
        genie.ID3V2DeleteComments()
        Assert.True(genie.ID3V2DeletePicture(1))
        Assert.Equal(0S, genie.ID3V2GetComments())
        Assert.Equal("back", genie.ID3V2GetPictureDescription(1))
    End Sub

    <Fact>
    Public Sub ApeCallsWriteTheApeTagAndReadTheMonkeyStream()
        Dim track As String = Nothing
        Dim genie As AudioGenie2 = Analyzed("sample.ape", track)
        ' These stream values come from the APE sample before any tag exists. The compression
        ' ratio is 76 over 4800, and 76 is also the byte difference checked later against
        ' APEGetSize.
        Assert.Equal(16, genie.MONKEYGetBits())
        Assert.Equal("Normal", genie.MONKEYGetCompression())
        Assert.Equal(2400, genie.MONKEYGetSamples())
        Assert.Equal(76.0F / 4800, genie.MONKEYGetCompressionRatio(), 5)
        ' The APE sample starts without an APE tag.
        Assert.False(genie.APEExists())
        genie.APECopyright = "(c) Label"
        genie.APETrack = "4"
        ' User items take free-form keys. The same key reads back through APEGetUserItem and is
        ' listed by APEGetItemKeys.
        genie.APESetUserItem("Mood", "calm")
        Assert.True(genie.APESaveChanges())

        genie.AUDIOAnalyzeFile(track)
        Assert.True(genie.APEExists())
        Assert.Equal("(c) Label", genie.APECopyright)
        Assert.Equal("4", genie.APETrack)
        Assert.Equal("calm", genie.APEGetUserItem("Mood"))
        Assert.Contains("Mood", genie.APEGetItemKeys())
        ' The tag is written as APE version "2.000", and its size is the file length minus 76.
        Assert.Equal("2.000", genie.APEGetVersion())
        Assert.Equal(CInt(New FileInfo(track).Length) - 76, genie.APEGetSize())
        Assert.True(genie.APERemoveTag())
        genie.AUDIOAnalyzeFile(track)
        Assert.False(genie.APEExists())
    End Sub

    <Fact>
    Public Sub FlacCallsWriteTheVorbisCommentAndReadTheStream()
        Dim track As String = Nothing
        Dim genie As AudioGenie2 = Analyzed("sample.flac", track)
        Using expected As TagLib.File = TagLib.File.Create(track)
            ' FLACVendor reports the Xiph comment's vendor string as TagLibSharp reads it.
            Assert.Equal(DirectCast(expected.GetTag(TagLib.TagTypes.Xiph), TagLib.Ogg.XiphComment).VendorId, genie.FLACVendor)
        End Using
        Assert.Equal(16, genie.FLACGetBitsPerSample())
        Assert.Equal(2400, genie.FLACGetSamples())
        ' The ratio is the file length divided by 4800, the same divisor as in the APE test.
        Assert.Equal(CSng(New FileInfo(track).Length / 4800), genie.FLACGetCompressionRatio(), 5)
        genie.FLACContact = "label@example"
        genie.FLACTrack = "2"
        genie.FLACSetUserItem("MOOD", "calm")
        Assert.True(genie.FLACSaveChanges())

        genie.AUDIOAnalyzeFile(track)
        Assert.Equal("label@example", genie.FLACContact)
        Assert.Equal("2", genie.FLACTrack)
        Assert.Equal("calm", genie.FLACGetUserItem("MOOD"))
        ' FLACContact is stored as a Vorbis comment field named CONTACT, so that key appears among
        ' the item keys.
        Assert.Contains("CONTACT", genie.FLACGetItemKeys())
    End Sub

    <Fact>
    Public Sub Mp4CallsWriteTheAppleTagAndReadItsPictures()
        Dim track As String = Nothing
        Dim genie As AudioGenie2 = Analyzed("sample.m4a", track)
        Assert.Equal(0, genie.MP4GetPictureCount())
        genie.MP4Album = "Album"
        genie.MP4Date = "2001-05-01"
        genie.MP4BeatsPerMinute = "128"
        genie.MP4Compilation = "1"
        ' The generic AUDIOSaveChanges writes the pending MP4 values, with no MP4-specific save
        ' call.
        Assert.True(genie.AUDIOSaveChanges())
        Dim picture() As Byte = {1, 2, 3, 4}
        Using written As TagLib.File = TagLib.File.Create(track)
            Assert.Equal("Album", written.Tag.Album)
            ' The picture is added through TagLibSharp, because the test sets none through
            ' AudioGenie2, and then a new analysis reads it back.
            written.Tag.Pictures = {New TagLib.Picture(New TagLib.ByteVector(picture))}
            written.Save()
        End Using

        Assert.Equal(AudioFormatID.MP4M4A, genie.AUDIOAnalyzeFile(track))
        Assert.Equal("Album", genie.MP4Album)
        Assert.Equal("2001-05-01", genie.MP4Date)
        Assert.Equal("128", genie.MP4BeatsPerMinute)
        Assert.Equal("1", genie.MP4Compilation)
        Assert.Equal(1, genie.MP4GetPictureCount())
        ' MP4 picture indexes start at 1.
        Assert.Equal(picture, genie.MP4GetPictureArray(1))
        Dim saved As String = Path.Combine(Path.GetDirectoryName(track), "cover.bin")
        ' MP4LoadPicture writes the bytes of picture 1 to the named file.
        Assert.True(genie.MP4LoadPicture(saved, 1))
        Assert.Equal(picture, File.ReadAllBytes(saved))
    End Sub

    <Fact>
    Public Sub AacCallsReadTheAdtsStream()
        Dim track As String = Nothing
        Dim genie As AudioGenie2 = Analyzed("sample.aac", track)
        Assert.Equal(AudioFormatID.AAC, genie.AUDIOAnalyzeFile(track))
        ' The AAC sample is read as an ADTS stream.
        Assert.Equal("ADTS", genie.AACGetHeaderType())
        Using expected As TagLib.File = TagLib.File.Create(track)
            Assert.Equal(expected.Properties.AudioSampleRate, genie.AUDIOGetSampleRate())
        End Using
    End Sub

    <Fact>
    Public Sub LyricsCallsFindNoLyrics3Tag()
        Dim track As String = Nothing
        Dim genie As AudioGenie2 = Analyzed("sample.mp3", track)
        ' No Lyrics3 tag exists, so the title is not kept. A save then has nothing to write and
        ' fails.
        genie.LYRICSTitle = "Title"
        Assert.Equal("", genie.LYRICSTitle)
        Assert.False(genie.LYRICSExists())
        Assert.False(genie.LYRICSSaveChanges())
    End Sub
End Class
