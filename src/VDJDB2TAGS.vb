' Reads an XML song database line by line and copies each song's artist, title, genre, album,
' year, comment and BPM into the tags of the audio file it names. Read_XML_5_T recognizes each
' line by its leading tag and cuts values out of it at fixed offsets. It keeps those values in the
' module's public XML_* fields until a line starting with "</Song" arrives, then calls Write_Tag
' and clears them. Write_Tag picks a tag family from the file extension, sets only the non-empty
' fields, converts the stored BPM and saves. XMLFileToProcess must be set before a run, and log
' file 200 must be open whenever CreateLog is set.
Imports System.IO
Module VDJDB2TAGS

    ''' <summary>
    ''' Holds the current input line after entity decoding and TrimStart, so the prefix tests below
    ''' match indented lines too.
    ''' </summary>
    Public LineFeed As String
    Public LineSize As Integer
    ''' <summary>
    ''' Chosen afresh for each line: 1 song path line, 2 display line, 3 comment line, 4 BPM line, 5
    ''' end of song, 0 anything else.
    ''' </summary>
    Public ProcessFlag As Integer
    ''' <summary>
    ''' Persists across lines. It is 1 between a "&lt;VirtualFolder" line and its
    ''' "&lt;/VirtualFolder" line, and while it is set song path lines are not taken.
    ''' </summary>
    Public TakeOverFlag As Integer
    '==================
    Public XMLFileToProcess As String
    ''' <summary>
    ''' Cleared after every song. If no path was taken for a song, it stays "" and Write_Tag finds
    ''' no extension.
    ''' </summary>
    Public XML_Filepath As String
    Public TAG_Filepath As String
    Public XML_Author As String
    Public TAG_Author As String
    Public XML_Title As String
    Public TAG_Title As String
    Public XML_Genre As String
    Public TAG_Genre As String
    Public XML_Album As String
    Public TAG_Album As String
    Public XML_Year As String
    Public TAG_Year As String
    Public XML_Comment As String
    Public TAG_Comment As String
    Public XML_BPM As String
    Public TAG_BPM As String
    ''' <summary>
    ''' Shared scratch value. It first holds the 1-based position of the last dot in TAG_BPM, then
    ''' the number of digits after that dot.
    ''' </summary>
    Public DecimalPos As Integer

    ''' <summary>
    ''' Writes the current XML_* values into the file at XML_Filepath, using the tag family that
    ''' matches its extension. A missing file or an unknown extension is logged and skipped without
    ''' an exception.
    ''' </summary>
    Public Sub Write_Tag()
        Dim audioFile As New AudioGenie2
        ' InStrRev gives the 1-based position of the last dot, which is also the 0-based index of
        ' the character after it. For "C:\m\song.MP3" (length 13) the dot is at 10, so
        ' Substring(10, 3) gives "MP3" and then "mp3". With no dot the position is 0 and the whole
        ' path is compared.
        Dim XML_FileType As String = XML_Filepath.Substring(InStrRev(XML_Filepath, ".", -1), XML_Filepath.Length - InStrRev(XML_Filepath, ".", -1)).ToLower
        If My.Settings.CreateLog = True Then Print(200, "Track FileType: " & XML_FileType & vbCrLf)

        ' The comparison uses the lowercased extension, so ".MP3" and ".mp3" take the same branch.
        Select Case XML_FileType
            Case Is = "mp3"
                If My.Computer.FileSystem.FileExists(XML_Filepath) Then
                    If My.Settings.CreateLog = True Then Print(200, "File exists: Ok!" & vbCrLf)
                    audioFile.AUDIOAnalyzeFile(XML_Filepath) 'open file for modification
                    If My.Settings.CreateLog = True Then Print(200, "File analyzed by AudioGenie: Ok!" & vbCrLf)
                    With audioFile
                        ' An empty value counts as absent, so the field already in the tag keeps
                        ' its value.
                        If XML_Author <> "" Then .ID3V2Artist = XML_Author
                        If XML_Title <> "" Then .ID3V2Title = XML_Title
                        If XML_Genre <> "" Then .ID3V2Genre = XML_Genre
                        If XML_Album <> "" Then .ID3V2Album = XML_Album
                        If XML_Year <> "" Then .ID3V2Year = XML_Year
                        If XML_BPM <> "" Then
                            Dim dbBpm As Double = Double.Parse(XML_BPM, Globalization.CultureInfo.InvariantCulture)
                            ' The stored value is divided into 44100 * 60, so it is read as a
                            ' count of 44100-per-second units per beat. For example, 20000 gives
                            ' 44100 / 20000 * 60 = 132.3 BPM. The value is read and written with
                            ' a dot as its decimal point, whatever the locale. A value that
                            ' cannot be parsed throws here.
                            dbBpm = (44100 / dbBpm) * 60
                            dbBpm = System.Math.Round(dbBpm, 2)
                            TAG_BPM = dbBpm.ToString(Globalization.CultureInfo.InvariantCulture)
                            ' Pads the rounded value to two decimals. For example, "132.3" has
                            ' length 5 with the dot at 4, so 5 - 4 = 1 digit and it becomes
                            ' "132.30". A value with two digits is left as it is.
                            DecimalPos = InStrRev(TAG_BPM, ".", -1)
                            If DecimalPos <> 0 Then
                                DecimalPos = Len(TAG_BPM) - DecimalPos
                                If DecimalPos = 1 Then
                                    TAG_BPM &= "0"
                                End If
                            Else
                                ' A whole number has no dot. For example, 21000 gives 44100 /
                                ' 21000 * 60 = 126, written as "126.00".
                                TAG_BPM &= ".00"
                            End If
                            .ID3V2BeatsPerMinute = TAG_BPM
                        End If
                        If XML_Comment <> "" Then
                            ' Existing comments are removed first, so the database comment
                            ' replaces them instead of being added beside them.
                            .ID3V2DeleteComments()
                            ' "ENG" fills the three-letter language code that ID3v2 comment frames
                            ' carry.
                            .ID3V2SetComment(1, "ENG", "", XML_Comment)
                        End If
                        .ID3V2SaveChanges()
                        If My.Settings.CreateLog = True Then Print(200, "ID3 Tag Updated: Ok!" & vbCrLf & vbCrLf & "Proceeding to next track..." & vbCrLf & vbCrLf)
                    End With
                Else
                    If My.Settings.CreateLog = True Then Print(200, "File exists: Failed!" & vbCrLf & vbCrLf & "Proceeding to next track..." & vbCrLf & vbCrLf)
                End If
            Case Is = "wma"
                If My.Computer.FileSystem.FileExists(XML_Filepath) Then
                    If My.Settings.CreateLog = True Then Print(200, "File exists: Ok!" & vbCrLf)
                    audioFile.AUDIOAnalyzeFile(XML_Filepath) 'open file for modification
                    If My.Settings.CreateLog = True Then Print(200, "File analyzed by AudioGenie: Ok!" & vbCrLf)
                    With audioFile
                        If XML_Author <> "" Then .WMAArtist = XML_Author
                        If XML_Title <> "" Then .WMATitle = XML_Title
                        If XML_Genre <> "" Then .WMAGenre = XML_Genre
                        If XML_Album <> "" Then .WMAAlbum = XML_Album
                        If XML_Year <> "" Then .WMAYear = XML_Year
                        If XML_BPM <> "" Then
                            Dim dbBpm As Double = Double.Parse(XML_BPM, Globalization.CultureInfo.InvariantCulture)
                            ' Same conversion and two-decimal padding as the mp3 branch, written
                            ' to the WMA BPM property.
                            dbBpm = (44100 / dbBpm) * 60
                            dbBpm = System.Math.Round(dbBpm, 2)
                            TAG_BPM = dbBpm.ToString(Globalization.CultureInfo.InvariantCulture)
                            DecimalPos = InStrRev(TAG_BPM, ".", -1)
                            If DecimalPos <> 0 Then
                                DecimalPos = Len(TAG_BPM) - DecimalPos
                                If DecimalPos = 1 Then
                                    TAG_BPM &= "0"
                                End If
                            Else
                                TAG_BPM &= ".00"
                            End If
                            .WMABeatsPerMinute = TAG_BPM
                        End If
                        If XML_Comment <> "" Then .WMAComment = XML_Comment
                        .WMASaveChanges()
                        If My.Settings.CreateLog = True Then Print(200, "WMA Tag Updated: Ok!" & vbCrLf & vbCrLf & "Proceeding to next track..." & vbCrLf & vbCrLf)
                    End With
                Else
                    If My.Settings.CreateLog = True Then Print(200, "File exists: Failed!" & vbCrLf & vbCrLf & "Proceeding to next track..." & vbCrLf & vbCrLf)
                End If
            Case Is = "flac"
                If My.Computer.FileSystem.FileExists(XML_Filepath) Then
                    If My.Settings.CreateLog = True Then Print(200, "File exists: Ok!" & vbCrLf)
                    audioFile.AUDIOAnalyzeFile(XML_Filepath) 'open file for modification
                    If My.Settings.CreateLog = True Then Print(200, "File analyzed by AudioGenie: Ok!" & vbCrLf)
                    With audioFile
                        If XML_Author <> "" Then .FLACArtist = XML_Author
                        If XML_Title <> "" Then .FLACTitle = XML_Title
                        If XML_Genre <> "" Then .FLACGenre = XML_Genre
                        If XML_Album <> "" Then .FLACAlbum = XML_Album
                        ' FLAC and Ogg receive the year in their Date field.
                        If XML_Year <> "" Then .FLACDate = XML_Year
                        If XML_BPM <> "" Then
                            Dim dbBpm As Double = Double.Parse(XML_BPM, Globalization.CultureInfo.InvariantCulture)
                            dbBpm = (44100 / dbBpm) * 60
                            dbBpm = System.Math.Round(dbBpm, 2)
                            TAG_BPM = dbBpm.ToString(Globalization.CultureInfo.InvariantCulture)
                            DecimalPos = InStrRev(TAG_BPM, ".", -1)
                            If DecimalPos <> 0 Then
                                DecimalPos = Len(TAG_BPM) - DecimalPos
                                If DecimalPos = 1 Then
                                    TAG_BPM &= "0"
                                End If
                            Else
                                TAG_BPM &= ".00"
                            End If
                            ' FLAC stores the padded BPM as a user item keyed "BPM"; the APE
                            ' branch does the same.
                            .FLACSetUserItem("BPM", TAG_BPM)
                        End If
                        If XML_Comment <> "" Then .FLACComment = XML_Comment
                        .FLACSaveChanges()
                        If My.Settings.CreateLog = True Then Print(200, "Flac Tag Updated: Ok!" & vbCrLf & vbCrLf & "Proceeding to next track..." & vbCrLf & vbCrLf)
                    End With
                Else
                    If My.Settings.CreateLog = True Then Print(200, "File exists: Failed!" & vbCrLf & vbCrLf & "Proceeding to next track..." & vbCrLf & vbCrLf)
                End If
            Case Is = "ogg"
                If My.Computer.FileSystem.FileExists(XML_Filepath) Then
                    If My.Settings.CreateLog = True Then Print(200, "File exists: Ok!" & vbCrLf)
                    audioFile.AUDIOAnalyzeFile(XML_Filepath) 'open file for modification
                    If My.Settings.CreateLog = True Then Print(200, "File analyzed by AudioGenie: Ok!" & vbCrLf)
                    With audioFile
                        If XML_Author <> "" Then .OGGArtist = XML_Author
                        If XML_Title <> "" Then .OGGTitle = XML_Title
                        If XML_Genre <> "" Then .OGGGenre = XML_Genre
                        If XML_Album <> "" Then .OGGAlbum = XML_Album
                        If XML_Year <> "" Then .OGGDate = XML_Year
                        If XML_BPM <> "" Then
                            Dim dbBpm As Double = Double.Parse(XML_BPM, Globalization.CultureInfo.InvariantCulture)
                            dbBpm = (44100 / dbBpm) * 60
                            dbBpm = System.Math.Round(dbBpm, 2)
                            TAG_BPM = dbBpm.ToString(Globalization.CultureInfo.InvariantCulture)
                            DecimalPos = InStrRev(TAG_BPM, ".", -1)
                            If DecimalPos <> 0 Then
                                DecimalPos = Len(TAG_BPM) - DecimalPos
                                If DecimalPos = 1 Then
                                    TAG_BPM &= "0"
                                End If
                            Else
                                TAG_BPM &= ".00"
                            End If
                        End If
                        If XML_Comment <> "" Then .OGGComment = XML_Comment
                        .OGGSaveChanges()
                        If My.Settings.CreateLog = True Then Print(200, "Ogg Tag Updated: Ok!" & vbCrLf & vbCrLf & "Proceeding to next track..." & vbCrLf & vbCrLf)
                    End With
                Else
                    If My.Settings.CreateLog = True Then Print(200, "File exists: Failed!" & vbCrLf & vbCrLf & "Proceeding to next track..." & vbCrLf & vbCrLf)
                End If
            Case Is = "ape"
                If My.Computer.FileSystem.FileExists(XML_Filepath) Then
                    If My.Settings.CreateLog = True Then Print(200, "File exists: Ok!" & vbCrLf)
                    audioFile.AUDIOAnalyzeFile(XML_Filepath) 'open file for modification
                    If My.Settings.CreateLog = True Then Print(200, "File analyzed by AudioGenie: Ok!" & vbCrLf)
                    With audioFile
                        If XML_Author <> "" Then .APEArtist = XML_Author
                        If XML_Title <> "" Then .APETitle = XML_Title
                        If XML_Genre <> "" Then .APEGenre = XML_Genre
                        If XML_Album <> "" Then .APEAlbum = XML_Album
                        If XML_Year <> "" Then .APEYear = XML_Year
                        If XML_BPM <> "" Then
                            Dim dbBpm As Double = Double.Parse(XML_BPM, Globalization.CultureInfo.InvariantCulture)
                            dbBpm = (44100 / dbBpm) * 60
                            dbBpm = System.Math.Round(dbBpm, 2)
                            TAG_BPM = dbBpm.ToString(Globalization.CultureInfo.InvariantCulture)
                            DecimalPos = InStrRev(TAG_BPM, ".", -1)
                            If DecimalPos <> 0 Then
                                DecimalPos = Len(TAG_BPM) - DecimalPos
                                If DecimalPos = 1 Then
                                    TAG_BPM &= "0"
                                End If
                            Else
                                TAG_BPM &= ".00"
                            End If
                            .APESetUserItem("BPM", TAG_BPM)
                        End If
                        If XML_Comment <> "" Then .APEComment = XML_Comment
                        .APESaveChanges()
                        If My.Settings.CreateLog = True Then Print(200, "Ape Tag Updated: Ok!" & vbCrLf & vbCrLf & "Proceeding to next track..." & vbCrLf & vbCrLf)
                    End With
                Else
                    If My.Settings.CreateLog = True Then Print(200, "File exists: Failed!" & vbCrLf & vbCrLf & "Proceeding to next track..." & vbCrLf & vbCrLf)
                End If
            ' Also reached for songs whose path is "". InStrRev on an empty string returns 0,
            ' Substring(0, 0) gives "", and no case matches.
            Case Else
                If My.Settings.CreateLog = True Then Print(200, "Track FileType Unsupported!" & vbCrLf & vbCrLf & "Proceeding to next track..." & vbCrLf & vbCrLf)
        End Select
    End Sub

    ''' <summary>
    ''' Drives a whole run: reads every line and gathers one song's values. Each time a song closes,
    ''' it tags that song's file through Write_Tag.
    ''' </summary>
    Public Sub Read_XML_5_T()

        ' Input uses file number 100. Log output goes to file number 200, which the Write Tags
        ' button opens before each run whenever CreateLog is set. This routine closes it at the end,
        ' or when a line throws.
        FileOpen(100, XMLFileToProcess, OpenMode.Input)

        If My.Settings.CreateLog = True Then Print(200, "VirtualDj DB XML File Opened Successfully!" & vbCrLf & vbCrLf)

        Try
            'Process the XML file line by line
            Do Until EOF(100)

                ProcessFlag = 0
                ' Entities are decoded before any offset is measured, so each offset below counts
                ' decoded characters.
                LineFeed = ClearXML(LineInput(100))  'Read one Line from XML Input file
                LineFeed = LineFeed.TrimStart

                LineSize = LineFeed.Length
                ' Each length check runs before its Substring so that a short line cannot throw.
                ' The check is strict, so a line exactly equal to a prefix does not match. The
                ' prefixes do not overlap, so at most one of these tests sets the flag.
                If LineSize > 5 Then If LineFeed.Substring(0, 5) = "<?xml" Then ProcessFlag = 0
                If LineSize > 10 Then If LineFeed.Substring(0, 10) = "<VirtualDJ" Then ProcessFlag = 0
                If LineSize > 5 Then If LineFeed.Substring(0, 5) = "<Song" Then ProcessFlag = 1
                If LineSize > 8 Then If LineFeed.Substring(0, 8) = "<Display" Then ProcessFlag = 2
                If LineSize > 6 Then If LineFeed.Substring(0, 6) = "<Infos" Then ProcessFlag = 0
                If LineSize > 8 Then If LineFeed.Substring(0, 8) = "<Comment" Then ProcessFlag = 3
                If LineSize > 4 Then If LineFeed.Substring(0, 4) = "<BPM" Then ProcessFlag = 4
                If LineSize > 6 Then If LineFeed.Substring(0, 6) = "</Song" Then ProcessFlag = 5

                If LineSize > 15 Then If LineFeed.Substring(0, 15) = "<FavoriteFolder" Then ProcessFlag = 0

                ' These two tests change only TakeOverFlag, so a folder line still falls to Case
                ' Else.
                If LineSize > 14 Then If LineFeed.Substring(0, 14) = "<VirtualFolder" Then TakeOverFlag = 1
                If LineSize > 15 Then If LineFeed.Substring(0, 15) = "</VirtualFolder" Then TakeOverFlag = 0
                Select Case ProcessFlag

                    Case 1
                        If TakeOverFlag = 0 Then
                            XML_Filepath = LineFeed
                            ' Drops the first 16 characters and then keeps text up to, but not
                            ' including, the next double quote. A line with no quote after that
                            ' point makes InStr return 0, and Substring(0, -1) throws.
                            XML_Filepath = XML_Filepath.Substring(16, XML_Filepath.Length - 16)
                            XML_Filepath = XML_Filepath.Substring(0, InStr(XML_Filepath, """") - 1)
                        End If


                    Case 2

                        ' InStr finds the first occurrence of each name anywhere on the line. A
                        ' display line may carry any subset of the five; a name that is not found
                        ' leaves its field unchanged.
                        Dim XML_APos As Integer = InStr(LineFeed, "Author")
                        Dim XML_TPos As Integer = InStr(LineFeed, "Title")
                        Dim XML_GPos As Integer = InStr(LineFeed, "Genre")
                        Dim XML_LPos As Integer = InStr(LineFeed, "Album")
                        Dim XML_YPos As Integer = InStr(LineFeed, "Year")

                        If XML_APos > 0 Then
                            XML_Author = LineFeed
                            ' XML_APos is 1-based, so index XML_APos + 7 skips "Author", the
                            ' equals sign and the opening quote. For example, with Author at
                            ' position 10, index 17 is the first character of the value.
                            XML_Author = XML_Author.Substring(XML_APos + 7, XML_Author.Length - XML_APos - 7)
                            XML_Author = XML_Author.Substring(0, InStr(XML_Author, """") - 1)
                        End If
                        If XML_TPos > 0 Then
                            XML_Title = LineFeed
                            ' Title, Genre and Album are five letters long, so they skip six
                            ' characters past their 1-based position.
                            XML_Title = XML_Title.Substring(XML_TPos + 6, XML_Title.Length - XML_TPos - 6)
                            XML_Title = XML_Title.Substring(0, InStr(XML_Title, """") - 1)
                        End If
                        If XML_GPos > 0 Then
                            XML_Genre = LineFeed
                            XML_Genre = XML_Genre.Substring(XML_GPos + 6, XML_Genre.Length - XML_GPos - 6)
                            XML_Genre = XML_Genre.Substring(0, InStr(XML_Genre, """") - 1)
                        End If
                        If XML_LPos > 0 Then
                            XML_Album = LineFeed
                            XML_Album = XML_Album.Substring(XML_LPos + 6, XML_Album.Length - XML_LPos - 6)
                            XML_Album = XML_Album.Substring(0, InStr(XML_Album, """") - 1)
                        End If
                        If XML_YPos > 0 Then
                            XML_Year = LineFeed
                            ' Year is four letters long, so the skip is five past its 1-based
                            ' position.
                            XML_Year = XML_Year.Substring(XML_YPos + 5, XML_Year.Length - XML_YPos - 5)
                            XML_Year = XML_Year.Substring(0, InStr(XML_Year, """") - 1)
                        End If

                    Case 3

                        XML_Comment = LineFeed
                        ' Keeps what lies between the first 9 and the last 10 characters, the
                        ' lengths of "<Comment>" and "</Comment>". A line shorter than 19
                        ' characters throws here and ends the run through the Catch.
                        XML_Comment = XML_Comment.Substring(9, XML_Comment.Length - 19)

                    Case 4
                        XML_BPM = LineFeed
                        ' Drops the first 10 characters, and the next line cuts at the closing
                        ' quote. The result is the raw number that Write_Tag converts to beats per
                        ' minute.
                        XML_BPM = XML_BPM.Substring(10, XML_BPM.Length - 10)
                        XML_BPM = XML_BPM.Substring(0, InStr(XML_BPM, """") - 1)

                    Case 5
                        If My.Settings.CreateLog = True Then Print(200, "Track analyzed successfully: " & XML_Filepath & vbCrLf)
                        ' Every song end triggers a write, even when no path or value was
                        ' gathered. In that case Write_Tag logs the unsupported type.
                        Write_Tag()

                        ' Clearing here keeps a song that lacks an element from inheriting the
                        ' previous song's value.
                        XML_Album = ""
                        XML_Author = ""
                        XML_BPM = ""
                        XML_Comment = ""
                        XML_Filepath = ""
                        XML_Genre = ""
                        XML_Title = ""
                        XML_Year = ""

                    Case Else
                        'skip line
                End Select
            Loop
        Catch
            ' A line that throws ends the run. Both files are closed first, so that the next run can
            ' open them again.
            FileClose(100, 200)
            Throw
        End Try

        ' On the normal path the log file stays open for the closing message and is closed only
        ' when logging is on.
        FileClose(100)

        If My.Settings.CreateLog = True Then Print(200, "End Of File detected!" & vbCrLf & "Closing files..." & vbCrLf & "VirtualDj DB XML File Processed and Closed Successfully!")
        If My.Settings.CreateLog = True Then
            FileClose(200)
        End If

    End Sub

    ''' <summary>
    ''' Decodes only these two entities. Others, such as "&amp;quot;" and "&amp;lt;", pass through
    ''' unchanged into the extracted values.
    ''' </summary>
    Public Function ClearXML(ByVal TextIn As String)
        'Clear unwanted chars. "&apos;" and "&amp;"
        Dim TextOUT As String = TextIn.Replace("&apos;", "'")
        ' &apos; is decoded before &amp;. If the order were swapped, "&amp;apos;" would decode
        ' twice and end up as "'" instead of "&apos;".
        TextOUT = TextOUT.Replace("&amp;", "&")
        Return TextOUT
    End Function

    ''' <summary>
    ''' Copies the two option checkboxes into the application settings and persists them. CreateLog
    ''' governs every log Print in this module.
    ''' </summary>
    Public Sub SavePrefs()
        'Here we save the preferences
        If PrefForm.CreateLogCheck.Checked = True Then
            My.Settings.CreateLog = True
        Else
            My.Settings.CreateLog = False
        End If

        If PrefForm.ConfirmModCheck.Checked = True Then
            My.Settings.ConfirmTagMod = True
        Else
            My.Settings.ConfirmTagMod = False
        End If

        ' Without Save the new values would last only for the current session.
        My.Settings.Save()
    End Sub


End Module

Public Enum AudioFormatID As Short
    [UNKNOWN] = 0
    [MPEG] = 1
    [WMA] = 2
    [MONKEY] = 3
    [FLAC] = 4
    [WAV] = 5
    [OGGVORBIS] = 6
    [MPEGPLUS] = 7
    [AAC] = 8
    [MP4M4A] = 9
End Enum

Public Enum PictureLink As Short
    AS_FILENAME = -1
    AS_PICTURE = 0
End Enum

''' <summary>
''' Numbered like the ID3v2 attached-picture types, from 0 to 20.
''' </summary>
Public Enum PictureType As Short
    OTHER = 0
    FILE_ICON = 1
    OTHER_FILE_ICON = 2
    COVER_FRONT = 3
    COVER_BACK = 4
    LEAFLET_PAGE = 5
    MEDIA_LABEL = 6
    LEAD_ARTIST = 7
    ARTIST_PERFORMER = 8
    CONDUCTOR = 9
    BAND_ORCHESTRA = 10
    COMPOSER = 11
    LYRICIST = 12
    RECORDING_LOCATION = 13
    DURING_RECORDING = 14
    DURING_PERFORMANCE = 15
    MOVIE_VIDEO_SCREEN_CAPTURE = 16
    A_BRIGHT_COLOURED_FISH = 17
    ILLUSTRATION = 18
    BAND_ARTIST_LOGOTYPE = 19
    PUBLISHER_STUDIO_LOGOTYPE = 20
End Enum
''' <summary>
''' Values 0 to 8 follow the content-type numbering of ID3v2 synchronised lyrics frames, and -1 lies
''' outside that range.
''' </summary>
Public Enum SyncLyricContentTypes As Short
    UNGUELTIG = -1
    SONSTIGES = 0
    SONGTEXTE = 1
    TEXTUMSCHREIBUNGEN = 2
    BEWEGUNGEN = 3
    EREIGNISSE = 4
    AKKORDE = 5
    BELANGLOSES = 6
    URLS_ZU_WEBSEITEN = 7
    URLS_ZU_BILDERN = 8
End Enum

''' <summary>
''' Values 1 and 2 follow the time-stamp formats of ID3v2 synchronised frames, and -1 lies outside
''' them.
''' </summary>
Public Enum SyncLyricTimeFormat As Short
    UNGUELTIG = -1
    MPEGFRAMES = 1
    MILLISEKUNDEN = 2
End Enum
