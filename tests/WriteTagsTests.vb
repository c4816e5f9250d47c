Imports System.IO
Imports Xunit

Public Class WriteTagsTests

    <Fact>
    Public Sub WriteTagsWritesEveryTrackIntoItsFile()
        Dim folder As String = NewFolder()
        ' One sample of each of these five formats gets the same set of fields written.
        Dim kinds() As String = {"mp3", "wma", "flac", "ogg", "ape"}
        ' Two tracks must be left alone: one names a file that is absent, and one is an mp3 copy
        ' with a .txt name.
        Dim songs As String = SongXml(Path.Combine(folder, "missing.mp3"), "Title=""Gone""") &
            SongXml(CopySample(folder, "sample.mp3", "notes.txt"), "Title=""Text""")
        For Each kind As String In kinds
            ' Each Song carries the Bpm attribute 20000.5. The mp3 and wma checks below expect it
            ' written as "132.30".
            songs &= SongXml(CopySample(folder, "sample." & kind), "Author=""Artist " & kind & """ Title=""Title " & kind & """ Genre=""House"" Album=""Album " & kind & """ Year=""2001""", "Comment " & kind, "20000.5")
        Next
        ' The BPM keeps its decimal point in a locale that writes a decimal comma.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' de-DE writes a decimal comma, so the BPM check shows the formatting ignores the thread's
        ' culture. The Finally block restores the culture even when the run throws.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            WriteTags(WriteDatabase(folder, songs))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try

        ' Every format must return through TagLibSharp the same artist, title, genre, album, year
        ' and comment that the database gave.
        For Each kind As String In kinds
            Using file As TagLib.File = TagLib.File.Create(Path.Combine(folder, "sample." & kind))
                Assert.Equal("Artist " & kind, file.Tag.FirstPerformer)
                Assert.Equal("Title " & kind, file.Tag.Title)
                Assert.Equal("House", file.Tag.FirstGenre)
                Assert.Equal("Album " & kind, file.Tag.Album)
                Assert.Equal(2001UI, file.Tag.Year)
                Assert.Equal("Comment " & kind, file.Tag.Comment)
            End Using
        Next
        Using mp3 As TagLib.File = TagLib.File.Create(Path.Combine(folder, "sample.mp3"))
            Assert.Equal("132.30", DirectCast(mp3.GetTag(TagLib.TagTypes.Id3v2), TagLib.Id3v2.Tag).GetTextAsString("TBPM"))
        End Using
        Using wma As TagLib.File = TagLib.File.Create(Path.Combine(folder, "sample.wma"))
            Dim asf As TagLib.Asf.Tag = DirectCast(wma.GetTag(TagLib.TagTypes.Asf), TagLib.Asf.Tag)
            Assert.Equal("132.30", asf.GetDescriptorString("WM/BeatsPerMinute"))
            ' The wma gets exactly one WM/Text descriptor.
            Assert.Single(asf.GetDescriptors("WM/Text"))
        End Using
        ' A track whose file is absent is skipped, not created.
        Assert.False(File.Exists(Path.Combine(folder, "missing.mp3")))
        ' A file with a .txt name is not written: its bytes still equal a fresh copy of the
        ' sample.
        Assert.Equal(File.ReadAllBytes(CopySample(folder, "sample.mp3", "unchanged.mp3")), File.ReadAllBytes(Path.Combine(folder, "notes.txt")))
    End Sub

    ' A Song inside a VirtualFolder names no file to write; a field that a track lacks is not
    ' taken from the track before it; &amp; and &apos; are decoded once.
    <Fact>
    Public Sub WriteTagsSkipsVirtualFoldersClearsFieldsAndDecodesEntities()
        ' All three files start as untagged copies of the same mp3.
        Dim folder As String = NewFolder()
        Dim first As String = CopySample(folder, "sample.mp3", "first.mp3")
        Dim second As String = CopySample(folder, "sample.mp3", "second.mp3")
        Dim listed As String = CopySample(folder, "sample.mp3", "listed.mp3")
        WriteTags(WriteDatabase(folder,
            SongXml(first, "Author=""Tom &amp; Jerry"" Title=""Don&apos;t"" Genre=""Pop""", "&amp;apos;") &
            SongXml(second, "Title=""Second""") &
            "<VirtualFolder Name=""Party"">" & vbCrLf & SongXml(listed, "Title=""Listed""") & "</VirtualFolder>" & vbCrLf))

        Using file As TagLib.File = TagLib.File.Create(first)
            Assert.Equal("Tom & Jerry", file.Tag.FirstPerformer)
            Assert.Equal("Don't", file.Tag.Title)
            Assert.Equal("&apos;", file.Tag.Comment)
        End Using
        ' The second Song gives only a title, and the other fields come out empty rather than
        ' carried over from the first Song.
        Using file As TagLib.File = TagLib.File.Create(second)
            Assert.Equal("Second", file.Tag.Title)
            Assert.Null(file.Tag.FirstPerformer)
            Assert.Null(file.Tag.FirstGenre)
            Assert.Null(file.Tag.Comment)
        End Using
        ' The Song inside the VirtualFolder is not written, so the file keeps no title.
        Using file As TagLib.File = TagLib.File.Create(listed)
            Assert.Null(file.Tag.Title)
        End Using

        ' A Song line without a closing quote throws, and its run leaves no file open for the next.
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() WriteTags(WriteDatabase(folder, "<Song FilePath=broken.mp3>" & vbCrLf, "broken.xml")))
        ' This run writes the same file again after the failed run, showing the file was not left
        ' open.
        WriteTags(WriteDatabase(folder, SongXml(second, "Title=""Again"""), "again.xml"))
        Using file As TagLib.File = TagLib.File.Create(second)
            Assert.Equal("Again", file.Tag.Title)
        End Using
    End Sub
End Class
