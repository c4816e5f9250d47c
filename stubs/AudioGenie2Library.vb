' Stand-in for the native AudioGenie2 library, a Windows DLL that can't be had or loaded here. It
' holds one member for each ...W call in src/AudioGenie2.vb and does the work through TagLibSharp on
' the current file, the one that the last AUDIOAnalyzeFileW opened. A Set changes that file's tag
' in memory, making the tag where the file has none; only a save writes it. Index arguments are
' 1-based. Where TagLibSharp gives no such value, the member gives a plain answer and says so.
Option Strict On
Option Explicit On

Module AudioGenie2Library

    ''' <summary>
    ''' Both version getters return this fixed text, whereas the AudioGenie2 library reports the
    ''' version of the DLL that is loaded.
    ''' </summary>
    Private Const StandInVersion As String = "2.0 (stand-in over TagLibSharp)"
    ' The tag families that the save and remove members write, one at a time or together.
    Private ReadOnly TagFamilies() As TagLib.TagTypes = {TagLib.TagTypes.Id3v1, TagLib.TagTypes.Id3v2, TagLib.TagTypes.Ape, TagLib.TagTypes.Xiph, TagLib.TagTypes.Asf, TagLib.TagTypes.Apple}
    Private current As TagLib.File
    Private currentFormat As AudioFormatID
    Private lastFile As String = ""
    Private lastErrorNumber As Int32
    Private lastErrorText As String = ""

#Region "Current file, saves and errors"

    ' ID3v2.4 keeps each text frame as it is set; TagLibSharp folds a 2.3 tag's TYER, TDAT and TIME
    ' into TDRC when it reads one. A user URL frame is read as its raw fields (see the ID3V2 region).
    Sub New()
        TagLib.Id3v2.Tag.DefaultVersion = 4
        TagLib.Id3v2.Tag.ForceDefaultVersion = True
        TagLib.Id3v2.FrameFactory.AddFrameCreator(AddressOf RawUserUrlFrame)
    End Sub

    Public Function AUDIOAnalyzeFileW(ByVal fileName As String) As Short
        current = Nothing
        currentFormat = AudioFormatID.UNKNOWN
        lastFile = fileName
        lastErrorNumber = 0
        lastErrorText = ""
        Try
            current = TagLib.File.Create(fileName)
        Catch ex As Exception
            KeepError(ex)
            Return currentFormat
        End Try
        If TypeOf current Is TagLib.Mpeg.AudioFile Then
            currentFormat = AudioFormatID.MPEG
        ElseIf TypeOf current Is TagLib.Asf.File Then
            currentFormat = AudioFormatID.WMA
        ElseIf TypeOf current Is TagLib.Ape.File Then
            currentFormat = AudioFormatID.MONKEY
        ElseIf TypeOf current Is TagLib.Flac.File Then
            currentFormat = AudioFormatID.FLAC
        ElseIf TypeOf current Is TagLib.Riff.File Then
            currentFormat = AudioFormatID.WAV
        ElseIf TypeOf current Is TagLib.Ogg.File Then
            currentFormat = AudioFormatID.OGGVORBIS
        ElseIf TypeOf current Is TagLib.MusePack.File Then
            currentFormat = AudioFormatID.MPEGPLUS
        ElseIf TypeOf current Is TagLib.Aac.File Then
            currentFormat = AudioFormatID.AAC
        ElseIf TypeOf current Is TagLib.Mpeg4.File Then
            currentFormat = AudioFormatID.MP4M4A
        End If
        Return currentFormat
    End Function

    Private Sub KeepError(ByVal ex As Exception)
        lastErrorNumber = 1
        lastErrorText = ex.Message
    End Sub

    Public Function AUDIOGetLastErrorNumberW() As Int32
        Return lastErrorNumber
    End Function
    Public Function AUDIOGetLastErrorTextW() As String
        Return lastErrorText
    End Function
    Public Function AUDIOGetLastFileW() As String
        Return lastFile
    End Function
    Public Function AUDIOFormatIsValidW() As Int32
        Return If(currentFormat = AudioFormatID.UNKNOWN, 0, 1)
    End Function
    Public Function AUDIOGetVersionW() As String
        Return StandInVersion
    End Function
    Public Function GetAudioGenieVersionW() As String
        Return StandInVersion
    End Function

    Public Sub DisablePopupKeyW(ByVal key As String)
        ' The stand-in accepts no licence key: nothing is made or kept.
    End Sub

    ' The current file's tag of one family, made where create is set and the file has none.
    Private Function FamilyTag(ByVal family As TagLib.TagTypes, Optional ByVal create As Boolean = False) As TagLib.Tag
        If current Is Nothing Then Return Nothing
        Return current.GetTag(family, create)
    End Function
    Private Function Id3v1Tag(Optional ByVal create As Boolean = False) As TagLib.Id3v1.Tag
        Return TryCast(FamilyTag(TagLib.TagTypes.Id3v1, create), TagLib.Id3v1.Tag)
    End Function
    Private Function Id3v2Tag(Optional ByVal create As Boolean = False) As TagLib.Id3v2.Tag
        Return TryCast(FamilyTag(TagLib.TagTypes.Id3v2, create), TagLib.Id3v2.Tag)
    End Function
    Private Function ApeTag(Optional ByVal create As Boolean = False) As TagLib.Ape.Tag
        Return TryCast(FamilyTag(TagLib.TagTypes.Ape, create), TagLib.Ape.Tag)
    End Function
    Private Function XiphTag(Optional ByVal create As Boolean = False) As TagLib.Ogg.XiphComment
        Return TryCast(FamilyTag(TagLib.TagTypes.Xiph, create), TagLib.Ogg.XiphComment)
    End Function
    Private Function AsfTag(Optional ByVal create As Boolean = False) As TagLib.Asf.Tag
        Return TryCast(FamilyTag(TagLib.TagTypes.Asf, create), TagLib.Asf.Tag)
    End Function
    Private Function AppleTag(Optional ByVal create As Boolean = False) As TagLib.Mpeg4.AppleTag
        Return TryCast(FamilyTag(TagLib.TagTypes.Apple, create), TagLib.Mpeg4.AppleTag)
    End Function

    Private Function OnDisk(ByVal family As TagLib.TagTypes) As Int32
        If current Is Nothing OrElse (current.TagTypesOnDisk And family) = TagLib.TagTypes.None Then Return 0
        Return 1
    End Function

    ' Writes the current file's tags of the given families into fileName (the current file where
    ' it is Nothing), or removes them there, and saves it. Where that is the current file, it is
    ' read again, keeping the other families' unsaved changes.
    Private Function WriteTags(ByVal families As TagLib.TagTypes, ByVal fileName As String, Optional ByVal remove As Boolean = False) As Int32
        If fileName Is Nothing Then
            If current Is Nothing Then Return 0
            fileName = current.Name
        End If
        Try
            Dim target As TagLib.File = TagLib.File.Create(fileName)
            Dim sameFile As Boolean = current IsNot Nothing AndAlso System.IO.Path.GetFullPath(fileName) = System.IO.Path.GetFullPath(current.Name)
            For Each family As TagLib.TagTypes In TagFamilies
                If (families And family) = TagLib.TagTypes.None Then Continue For
                Dim source As TagLib.Tag = If(remove, Nothing, FamilyTag(family))
                If source Is Nothing OrElse source.IsEmpty Then
                    target.RemoveTags(family)
                Else
                    CopyTag(source, target.GetTag(family, True))
                End If
            Next
            DropMadeTags(target, families)
            target.Save()
            If sameFile Then
                For Each family As TagLib.TagTypes In TagFamilies
                    Dim source As TagLib.Tag = FamilyTag(family)
                    If (families And family) = TagLib.TagTypes.None AndAlso source IsNot Nothing Then CopyTag(source, target.GetTag(family, True))
                Next
                current = target
            End If
            Return 1
        Catch ex As Exception
            KeepError(ex)
            Return 0
        End Try
    End Function

    Private Function AllFamilies() As TagLib.TagTypes
        Dim families As TagLib.TagTypes = TagLib.TagTypes.None
        For Each family As TagLib.TagTypes In TagFamilies
            families = families Or family
        Next
        Return families
    End Function

    ' ID3v2 and APE tags copy every frame or item, ID3v1 and MP4 tags their fields; a Vorbis
    ' comment copies its fields and an ASF tag its descriptors, which TagLibSharp's CopyTo leaves.
    Private Sub CopyTag(ByVal source As TagLib.Tag, ByVal target As TagLib.Tag)
        target.Clear()
        Dim xiph As TagLib.Ogg.XiphComment = TryCast(source, TagLib.Ogg.XiphComment)
        Dim asf As TagLib.Asf.Tag = TryCast(source, TagLib.Asf.Tag)
        If xiph IsNot Nothing Then
            For Each key As String In xiph
                DirectCast(target, TagLib.Ogg.XiphComment).SetField(key, xiph.GetField(key))
            Next
        ElseIf asf IsNot Nothing Then
            Dim into As TagLib.Asf.Tag = DirectCast(target, TagLib.Asf.Tag)
            into.Title = asf.Title
            into.Performers = asf.Performers
            into.Copyright = asf.Copyright
            For Each descriptor As TagLib.Asf.ContentDescriptor In asf
                into.AddDescriptor(descriptor)
            Next
        Else
            source.CopyTo(target, True)
        End If
    End Sub

    ' TagLibSharp gives an MPEG file the ID3v1 or ID3v2 tag it lacks, a copy of the other; such a
    ' tag stays off the disk unless its family is written.
    Private Sub DropMadeTags(ByVal file As TagLib.File, ByVal families As TagLib.TagTypes)
        file.RemoveTags(file.TagTypes And Not (file.TagTypesOnDisk Or families))
    End Sub

    Public Function AUDIOSaveChangesW() As Int32
        If current Is Nothing Then Return 0
        Try
            current.Save()
            Return 1
        Catch ex As Exception
            KeepError(ex)
            Return 0
        End Try
    End Function
    Public Function AUDIOSaveChangesToFileW(ByVal fileName As String) As Int32
        Return WriteTags(AllFamilies(), fileName)
    End Function

    Public Function APESaveChangesW() As Int32
        Return WriteTags(TagLib.TagTypes.Ape, Nothing)
    End Function
    Public Function APESaveChangesToFileW(ByVal fileName As String) As Int32
        Return WriteTags(TagLib.TagTypes.Ape, fileName)
    End Function
    Public Function APERemoveTagW() As Int32
        Return WriteTags(TagLib.TagTypes.Ape, Nothing, True)
    End Function
    Public Function APERemoveTagFromFileW(ByVal fileName As String) As Int32
        Return WriteTags(TagLib.TagTypes.Ape, fileName, True)
    End Function
    Public Function FLACSaveChangesW() As Int32
        Return WriteTags(TagLib.TagTypes.Xiph, Nothing)
    End Function
    Public Function FLACSaveChangesToFileW(ByVal fileName As String) As Int32
        Return WriteTags(TagLib.TagTypes.Xiph, fileName)
    End Function
    Public Function OGGSaveChangesW() As Int32
        Return WriteTags(TagLib.TagTypes.Xiph, Nothing)
    End Function
    Public Function WMASaveChangesW() As Int32
        Return WriteTags(TagLib.TagTypes.Asf, Nothing)
    End Function
    Public Function ID3V1SaveChangesW() As Int32
        Return WriteTags(TagLib.TagTypes.Id3v1, Nothing)
    End Function
    Public Function ID3V1SaveChangesToFileW(ByVal fileName As String) As Int32
        Return WriteTags(TagLib.TagTypes.Id3v1, fileName)
    End Function
    Public Function ID3V1RemoveTagW() As Int32
        Return WriteTags(TagLib.TagTypes.Id3v1, Nothing, True)
    End Function
    Public Function ID3V1RemoveTagFromFileW(ByVal fileName As String) As Int32
        Return WriteTags(TagLib.TagTypes.Id3v1, fileName, True)
    End Function
    Public Function ID3V2SaveChangesW() As Int32
        Return WriteTags(TagLib.TagTypes.Id3v2, Nothing)
    End Function
    Public Function ID3V2SaveChangesToFileW(ByVal fileName As String) As Int32
        Return WriteTags(TagLib.TagTypes.Id3v2, fileName)
    End Function
    Public Function ID3V2RemoveTagW() As Int32
        Return WriteTags(TagLib.TagTypes.Id3v2, Nothing, True)
    End Function
    Public Function ID3V2RemoveTagFromFileW(ByVal fileName As String) As Int32
        Return WriteTags(TagLib.TagTypes.Id3v2, fileName, True)
    End Function

#End Region

#Region "AUDIO: the combined tag and the stream"

    Private Function Number(ByVal text As String) As UInteger
        Dim value As UInteger
        UInteger.TryParse(text, value)
        Return value
    End Function
    Private Function NumberText(ByVal value As UInteger) As String
        Return If(value = 0, "", value.ToString())
    End Function

    Public Function GetAUDIOAlbumW() As String
        Return If(current?.Tag.Album, "")
    End Function
    Public Sub SetAUDIOAlbumW(ByVal value As String)
        If current IsNot Nothing Then current.Tag.Album = value
    End Sub
    Public Function GetAUDIOArtistW() As String
        Return If(current?.Tag.FirstPerformer, "")
    End Function
    Public Sub SetAUDIOArtistW(ByVal value As String)
        If current IsNot Nothing Then current.Tag.Performers = {value}
    End Sub
    Public Function GetAUDIOCommentW() As String
        Return If(current?.Tag.Comment, "")
    End Function
    Public Sub SetAUDIOCommentW(ByVal value As String)
        If current IsNot Nothing Then current.Tag.Comment = value
    End Sub
    Public Function GetAUDIOGenreW() As String
        Return If(current?.Tag.FirstGenre, "")
    End Function
    Public Sub SetAUDIOGenreW(ByVal value As String)
        If current IsNot Nothing Then current.Tag.Genres = {value}
    End Sub
    Public Function GetAUDIOTitleW() As String
        Return If(current?.Tag.Title, "")
    End Function
    Public Sub SetAUDIOTitleW(ByVal value As String)
        If current IsNot Nothing Then current.Tag.Title = value
    End Sub
    Public Function GetAUDIOTrackW() As String
        Return If(current Is Nothing, "", NumberText(current.Tag.Track))
    End Function
    Public Sub SetAUDIOTrackW(ByVal value As String)
        If current IsNot Nothing Then current.Tag.Track = Number(value)
    End Sub
    Public Function GetAUDIOYearW() As String
        Return If(current Is Nothing, "", NumberText(current.Tag.Year))
    End Function
    Public Sub SetAUDIOYearW(ByVal value As String)
        If current IsNot Nothing Then current.Tag.Year = Number(value)
    End Sub

    Private Function FindCodec(ByVal type As System.Type) As TagLib.ICodec
        If current Is Nothing OrElse current.Properties Is Nothing Then Return Nothing
        For Each codec As TagLib.ICodec In current.Properties.Codecs
            If codec IsNot Nothing AndAlso codec.GetType() Is type Then Return codec
        Next
        Return Nothing
    End Function

    Public Function AUDIOGetBitrateW() As Int32
        Return If(current?.Properties?.AudioBitrate, 0)
    End Function
    Public Function AUDIOGetChannelsW() As Int32
        Return If(current?.Properties?.AudioChannels, 0)
    End Function
    Public Function AUDIOGetSampleRateW() As Int32
        Return If(current?.Properties?.AudioSampleRate, 0)
    End Function
    Public Function AUDIOGetDurationW() As Single
        Return CSng(If(current?.Properties?.Duration.TotalSeconds, 0))
    End Function
    Public Function AUDIOGetDurationMillisW() As Int32
        Return CInt(If(current?.Properties?.Duration.TotalMilliseconds, 0))
    End Function
    Public Function AUDIOGetFileSizeW() As Int32
        Return If(current Is Nothing, 0, CInt(New System.IO.FileInfo(current.Name).Length))
    End Function
    Public Function AUDIOGetChannelModeW() As String
        Dim header As TagLib.ICodec = FindCodec(GetType(TagLib.Mpeg.AudioHeader))
        Return If(header Is Nothing, "", DirectCast(header, TagLib.Mpeg.AudioHeader).ChannelMode.ToString())
    End Function

    ' The MD5 of the audio data without its tags, from TagLibSharp's invariant start to end.
    Private Function AudioMD5(ByVal file As TagLib.File) As String
        file.Mode = TagLib.File.AccessMode.Read
        file.Seek(file.InvariantStartPosition)
        Dim data As TagLib.ByteVector = file.ReadBlock(CInt(file.InvariantEndPosition - file.InvariantStartPosition))
        file.Mode = TagLib.File.AccessMode.Closed
        Using md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
            Return BitConverter.ToString(md5.ComputeHash(data.Data)).Replace("-", "")
        End Using
    End Function
    Public Function AUDIOGetMD5ValueW() As String
        Return If(current Is Nothing, "", AudioMD5(current))
    End Function
    Public Function GetMD5ValueFromFileW(ByVal fileName As String) As String
        Try
            Return AudioMD5(TagLib.File.Create(fileName))
        Catch ex As Exception
            KeepError(ex)
            Return ""
        End Try
    End Function

    ' The number of samples and the size they would take as PCM, from the duration, the rate and
    ' the channels that TagLibSharp reads.
    Private Function SampleCount() As Int32
        If current Is Nothing Then Return 0
        Return CInt(Math.Round(current.Properties.Duration.TotalSeconds * current.Properties.AudioSampleRate))
    End Function
    Private Function CompressionRatio(ByVal bitsPerSample As Int32) As Single
        Dim pcmSize As Double = CDbl(SampleCount()) * current.Properties.AudioChannels * bitsPerSample / 8
        If pcmSize = 0 Then Return 0
        Return CSng(AUDIOGetFileSizeW() / pcmSize)
    End Function

#End Region

#Region "AAC"

    ' TagLibSharp reads an AAC stream only from its ADTS headers, and reads neither the profile nor
    ' the kind of bitrate: those two are "".
    Public Function AACGetHeaderTypeW() As String
        Return If(FindCodec(GetType(TagLib.Aac.AudioHeader)) Is Nothing, "", "ADTS")
    End Function
    Public Function AACGetProfileW() As String
        Return ""
    End Function
    Public Function AACGetBitRateTypeW() As String
        Return ""
    End Function

#End Region

#Region "APE"

    Private Function GetApeText(ByVal key As String) As String
        Dim item As TagLib.Ape.Item = ApeTag()?.GetItem(key)
        Return If(item Is Nothing, "", item.ToString())
    End Function
    Private Sub SetApeText(ByVal key As String, ByVal value As String)
        ApeTag(True)?.SetValue(key, value)
    End Sub

    Public Function GetAPEUserItemW(ByVal itemKey As String) As String
        Return GetApeText(itemKey)
    End Function
    Public Sub SetAPEUserItemW(ByVal itemKey As String, ByVal value As String)
        SetApeText(itemKey, value)
    End Sub
    Public Function APEExistsW() As Int32
        Return OnDisk(TagLib.TagTypes.Ape)
    End Function
    Public Function APEGetItemKeysW() As String
        Dim tag As TagLib.Ape.Tag = ApeTag()
        Return If(tag Is Nothing, "", String.Join(";", tag))
    End Function
    Public Function APEGetSizeW() As Int32
        Dim tag As TagLib.Ape.Tag = ApeTag()
        Return If(tag Is Nothing, 0, tag.Render().Count)
    End Function
    Public Function APEGetVersionW() As String
        Dim tag As TagLib.Ape.Tag = ApeTag()
        If tag Is Nothing Then Return ""
        Dim data As TagLib.ByteVector = tag.Render()
        Dim footer As New TagLib.Ape.Footer(data.Mid(data.Count - CInt(TagLib.Ape.Footer.Size)))
        Return (footer.Version / 1000).ToString("0.000", System.Globalization.CultureInfo.InvariantCulture)
    End Function

#End Region

#Region "FLAC and MONKEY streams, Vorbis comment items"

    Private Function GetXiphText(ByVal key As String) As String
        Return If(XiphTag()?.GetFirstField(key), "")
    End Function
    Private Sub SetXiphText(ByVal key As String, ByVal value As String)
        XiphTag(True)?.SetField(key, value)
    End Sub

    Public Function GetFLACUserItemW(ByVal itemKey As String) As String
        Return GetXiphText(itemKey)
    End Function
    Public Sub SetFLACUserItemW(ByVal itemKey As String, ByVal value As String)
        SetXiphText(itemKey, value)
    End Sub
    Public Function FLACGetItemKeysW() As String
        Dim tag As TagLib.Ogg.XiphComment = XiphTag()
        Return If(tag Is Nothing, "", String.Join(";", tag))
    End Function
    Public Function GetFLACVendorW() As String
        Return If(XiphTag()?.VendorId, "")
    End Function
    Public Sub SetFLACVendorW(ByVal value As String)
        ' TagLibSharp keeps the vendor of the encoder that wrote the file: nothing is set.
    End Sub

    Private Function FlacHeader() As TagLib.ICodec
        Return FindCodec(GetType(TagLib.Flac.StreamHeader))
    End Function
    Public Function FLACGetBitsPerSampleW() As Int32
        Dim header As TagLib.ICodec = FlacHeader()
        Return If(header Is Nothing, 0, DirectCast(header, TagLib.Flac.StreamHeader).BitsPerSample)
    End Function
    Public Function FLACGetSamplesW() As Int32
        Return If(FlacHeader() Is Nothing, 0, SampleCount())
    End Function
    Public Function FLACGetCompressionRatioW() As Single
        Return If(FlacHeader() Is Nothing, 0, CompressionRatio(FLACGetBitsPerSampleW()))
    End Function
    ' TagLibSharp reads no block or frame sizes from the stream info: these are 0.
    Public Function FLACGetMinBlockSizeW() As Int32
        Return 0
    End Function
    Public Function FLACGetMaxBlockSizeW() As Int32
        Return 0
    End Function
    Public Function FLACGetMinFrameSizeW() As Int32
        Return 0
    End Function
    Public Function FLACGetMaxFrameSizeW() As Int32
        Return 0
    End Function

    Private Function MonkeyHeader() As TagLib.ICodec
        Return FindCodec(GetType(TagLib.Ape.StreamHeader))
    End Function
    Public Function MONKEYGetBitsW() As Int32
        Dim header As TagLib.ICodec = MonkeyHeader()
        Return If(header Is Nothing, 0, DirectCast(header, TagLib.Ape.StreamHeader).BitsPerSample)
    End Function
    Public Function MONKEYGetCompressionW() As String
        Dim header As TagLib.ICodec = MonkeyHeader()
        Return If(header Is Nothing, "", DirectCast(header, TagLib.Ape.StreamHeader).Compression.ToString())
    End Function
    Public Function MONKEYGetSamplesW() As Int32
        Return If(MonkeyHeader() Is Nothing, 0, SampleCount())
    End Function
    Public Function MONKEYGetCompressionRatioW() As Single
        Return If(MonkeyHeader() Is Nothing, 0, CompressionRatio(MONKEYGetBitsW()))
    End Function
    ' TagLibSharp keeps the frame counts of the stream to itself and reads no peak: these are 0.
    Public Function MONKEYGetFramesW() As Int32
        Return 0
    End Function
    Public Function MONKEYGetSamplesPerFrameW() As Int32
        Return 0
    End Function
    Public Function MONKEYGetPeakW() As Single
        Return 0
    End Function

#End Region

#Region "ID3V1"

    Public Function ID3V1ExistsW() As Int32
        Return OnDisk(TagLib.TagTypes.Id3v1)
    End Function
    ' ID3v1.1 is the form that holds a track number.
    Public Function ID3V1GetVersionW() As String
        If OnDisk(TagLib.TagTypes.Id3v1) = 0 Then Return ""
        Return If(Id3v1Tag().Track = 0, "1.0", "1.1")
    End Function
    Public Function ID3V1GetGenresW() As Short
        Return CShort(TagLib.Genres.Audio.Length)
    End Function
    ' The number is the genre's ID3v1 code, its 0-based place in TagLibSharp's list, as GenreID.
    Public Function ID3V1GetGenreItemW(ByVal itemNumber As Short) As String
        If itemNumber < 0 OrElse itemNumber >= TagLib.Genres.Audio.Length Then Return ""
        Return TagLib.Genres.Audio(itemNumber)
    End Function
    Public Function GetID3V1GenreIDW() As Short
        Dim tag As TagLib.Id3v1.Tag = Id3v1Tag()
        Return If(tag Is Nothing, 0S, CShort(TagLib.Genres.AudioToIndex(If(tag.FirstGenre, ""))))
    End Function
    Public Sub SetID3V1GenreIDW(ByVal value As Short)
        SetID3V1GenreW(ID3V1GetGenreItemW(value))
    End Sub
    Public Function GetID3V1AlbumW() As String
        Return If(Id3v1Tag()?.Album, "")
    End Function
    Public Sub SetID3V1AlbumW(ByVal value As String)
        Dim tag As TagLib.Id3v1.Tag = Id3v1Tag(True)
        If tag IsNot Nothing Then tag.Album = value
    End Sub
    Public Function GetID3V1ArtistW() As String
        Return If(Id3v1Tag()?.FirstPerformer, "")
    End Function
    Public Sub SetID3V1ArtistW(ByVal value As String)
        Dim tag As TagLib.Id3v1.Tag = Id3v1Tag(True)
        If tag IsNot Nothing Then tag.Performers = {value}
    End Sub
    Public Function GetID3V1CommentW() As String
        Return If(Id3v1Tag()?.Comment, "")
    End Function
    Public Sub SetID3V1CommentW(ByVal value As String)
        Dim tag As TagLib.Id3v1.Tag = Id3v1Tag(True)
        If tag IsNot Nothing Then tag.Comment = value
    End Sub
    Public Function GetID3V1GenreW() As String
        Return If(Id3v1Tag()?.FirstGenre, "")
    End Function
    Public Sub SetID3V1GenreW(ByVal value As String)
        Dim tag As TagLib.Id3v1.Tag = Id3v1Tag(True)
        If tag IsNot Nothing Then tag.Genres = {value}
    End Sub
    Public Function GetID3V1TitleW() As String
        Return If(Id3v1Tag()?.Title, "")
    End Function
    Public Sub SetID3V1TitleW(ByVal value As String)
        Dim tag As TagLib.Id3v1.Tag = Id3v1Tag(True)
        If tag IsNot Nothing Then tag.Title = value
    End Sub
    Public Function GetID3V1TrackW() As String
        Dim tag As TagLib.Id3v1.Tag = Id3v1Tag()
        Return If(tag Is Nothing, "", NumberText(tag.Track))
    End Function
    Public Sub SetID3V1TrackW(ByVal value As String)
        Dim tag As TagLib.Id3v1.Tag = Id3v1Tag(True)
        If tag IsNot Nothing Then tag.Track = Number(value)
    End Sub
    Public Function GetID3V1YearW() As String
        Dim tag As TagLib.Id3v1.Tag = Id3v1Tag()
        Return If(tag Is Nothing, "", NumberText(tag.Year))
    End Function
    Public Sub SetID3V1YearW(ByVal value As String)
        Dim tag As TagLib.Id3v1.Tag = Id3v1Tag(True)
        If tag IsNot Nothing Then tag.Year = Number(value)
    End Sub

#End Region

#Region "ID3V2"

    Private Function GetId3Text(ByVal frameId As String) As String
        Dim tag As TagLib.Id3v2.Tag = Id3v2Tag()
        If tag Is Nothing Then Return ""
        If frameId.StartsWith("W") Then
            Dim link As TagLib.Id3v2.UrlLinkFrame = TagLib.Id3v2.UrlLinkFrame.Get(tag, frameId, False)
            Return If(link Is Nothing, "", link.ToString())
        End If
        Return If(tag.GetTextAsString(frameId), "")
    End Function
    Private Sub SetId3Text(ByVal frameId As String, ByVal value As String)
        Dim tag As TagLib.Id3v2.Tag = Id3v2Tag(True)
        If tag Is Nothing Then Return
        If Not frameId.StartsWith("W") Then
            tag.SetTextFrame(frameId, value)
        ElseIf value = "" Then
            tag.RemoveFrames(frameId)
        Else
            TagLib.Id3v2.UrlLinkFrame.Get(tag, frameId, True).Text = {value}
        End If
    End Sub

    Public Function ID3V2ExistsW() As Int32
        Return OnDisk(TagLib.TagTypes.Id3v2)
    End Function
    Public Function ID3V2GetSizeW() As Int32
        Dim tag As TagLib.Id3v2.Tag = Id3v2Tag()
        Return If(tag Is Nothing, 0, tag.Render().Count)
    End Function
    Public Function ID3V2GetVersionW() As String
        Dim tag As TagLib.Id3v2.Tag = Id3v2Tag()
        Return If(tag Is Nothing, "", "2." & tag.Version & ".0")
    End Function
    Public Sub ID3V2SetTextFormatToAnsiW()
        TagLib.Id3v2.Tag.DefaultEncoding = TagLib.StringType.Latin1
        TagLib.Id3v2.Tag.ForceDefaultEncoding = True
    End Sub
    Public Sub ID3V2SetTextFormatToUnicodeW()
        TagLib.Id3v2.Tag.DefaultEncoding = TagLib.StringType.UTF16
        TagLib.Id3v2.Tag.ForceDefaultEncoding = True
    End Sub
    Public Function GetID3V2PlayCounterW() As Int32
        Dim tag As TagLib.Id3v2.Tag = Id3v2Tag()
        Dim frame As TagLib.Id3v2.PlayCountFrame = If(tag Is Nothing, Nothing, TagLib.Id3v2.PlayCountFrame.Get(tag, False))
        Return If(frame Is Nothing, 0, CInt(frame.PlayCount))
    End Function
    Public Sub SetID3V2PlayCounterW(ByVal value As Int32)
        Dim tag As TagLib.Id3v2.Tag = Id3v2Tag(True)
        If tag IsNot Nothing Then TagLib.Id3v2.PlayCountFrame.Get(tag, True).PlayCount = CULng(value)
    End Sub

    ' The frames of one kind, in the tag's order.
    Private Function Id3Frames(Of T As TagLib.Id3v2.Frame)(ByVal frameId As String) As System.Collections.Generic.List(Of T)
        Dim tag As TagLib.Id3v2.Tag = Id3v2Tag()
        If tag Is Nothing Then Return New System.Collections.Generic.List(Of T)
        Return New System.Collections.Generic.List(Of T)(tag.GetFrames(Of T)(frameId))
    End Function
    Private Function Id3Frame(Of T As TagLib.Id3v2.Frame)(ByVal frameId As String, ByVal index As Short) As T
        Dim frames As System.Collections.Generic.List(Of T) = Id3Frames(Of T)(frameId)
        If index < 1 OrElse index > frames.Count Then Return Nothing
        Return frames(index - 1)
    End Function
    Private Function FrameText(Of T As TagLib.Id3v2.Frame)(ByVal frameId As String, ByVal index As Short, ByVal read As Func(Of T, String)) As String
        Dim frame As T = Id3Frame(Of T)(frameId, index)
        Return If(frame Is Nothing, "", If(read(frame), ""))
    End Function
    ' Replaces the frame at the index, or adds it where the index is one past the count.
    Private Function PutId3Frame(Of T As TagLib.Id3v2.Frame)(ByVal frameId As String, ByVal index As Short, ByVal frame As T) As Int32
        Dim tag As TagLib.Id3v2.Tag = Id3v2Tag(True)
        Dim frames As System.Collections.Generic.List(Of T) = Id3Frames(Of T)(frameId)
        If tag Is Nothing OrElse index < 1 OrElse index > frames.Count + 1 Then Return 0
        If index > frames.Count Then
            tag.AddFrame(frame)
        Else
            tag.ReplaceFrame(frames(index - 1), frame)
        End If
        Return 1
    End Function
    Private Sub DeleteId3Frames(ByVal frameId As String)
        Id3v2Tag()?.RemoveFrames(frameId)
    End Sub

    Public Function ID3V2GetCommentsW() As Short
        Return CShort(Id3Frames(Of TagLib.Id3v2.CommentsFrame)("COMM").Count)
    End Function
    Public Function ID3V2GetCommentW(ByVal index As Short) As String
        Return FrameText(Of TagLib.Id3v2.CommentsFrame)("COMM", index, Function(f) f.Text)
    End Function
    Public Function ID3V2GetCommentDescriptionW(ByVal index As Short) As String
        Return FrameText(Of TagLib.Id3v2.CommentsFrame)("COMM", index, Function(f) f.Description)
    End Function
    Public Function ID3V2GetCommentLanguageW(ByVal index As Short) As String
        Return FrameText(Of TagLib.Id3v2.CommentsFrame)("COMM", index, Function(f) f.Language)
    End Function
    Public Function ID3V2SetCommentW(ByVal index As Short, ByVal language As String, ByVal description As String, ByVal text As String) As Int32
        Return PutId3Frame("COMM", index, New TagLib.Id3v2.CommentsFrame(description, language) With {.Text = text})
    End Function
    Public Sub ID3V2DeleteCommentsW()
        DeleteId3Frames("COMM")
    End Sub

    Public Function ID3V2GetLyricsW() As Short
        Return CShort(Id3Frames(Of TagLib.Id3v2.UnsynchronisedLyricsFrame)("USLT").Count)
    End Function
    Public Function ID3V2GetLyricW(ByVal index As Short) As String
        Return FrameText(Of TagLib.Id3v2.UnsynchronisedLyricsFrame)("USLT", index, Function(f) f.Text)
    End Function
    Public Function ID3V2GetLyricDescriptionW(ByVal index As Short) As String
        Return FrameText(Of TagLib.Id3v2.UnsynchronisedLyricsFrame)("USLT", index, Function(f) f.Description)
    End Function
    Public Function ID3V2GetLyricLanguageW(ByVal index As Short) As String
        Return FrameText(Of TagLib.Id3v2.UnsynchronisedLyricsFrame)("USLT", index, Function(f) f.Language)
    End Function
    Public Function ID3V2SetLyricW(ByVal index As Short, ByVal language As String, ByVal description As String, ByVal text As String) As Int32
        Return PutId3Frame("USLT", index, New TagLib.Id3v2.UnsynchronisedLyricsFrame(description, language) With {.Text = text})
    End Function
    Public Sub ID3V2DeleteLyricsW()
        DeleteId3Frames("USLT")
    End Sub

    Public Function ID3V2GetUserFramesW() As Short
        Return CShort(Id3Frames(Of TagLib.Id3v2.TermsOfUseFrame)("USER").Count)
    End Function
    Public Function ID3V2GetUserFrameW(ByVal index As Short) As String
        Return FrameText(Of TagLib.Id3v2.TermsOfUseFrame)("USER", index, Function(f) f.Text)
    End Function
    Public Function ID3V2GetUserFrameLanguageW(ByVal index As Short) As String
        Return FrameText(Of TagLib.Id3v2.TermsOfUseFrame)("USER", index, Function(f) f.Language)
    End Function
    Public Function ID3V2SetUserFrameW(ByVal index As Short, ByVal language As String, ByVal text As String) As Int32
        Return PutId3Frame("USER", index, New TagLib.Id3v2.TermsOfUseFrame(language) With {.Text = text})
    End Function
    Public Sub ID3V2DeleteUserFramesW()
        DeleteId3Frames("USER")
    End Sub

    Public Function ID3V2GetUserTextsW() As Short
        Return CShort(Id3Frames(Of TagLib.Id3v2.UserTextInformationFrame)("TXXX").Count)
    End Function
    Public Function ID3V2GetUserTextW(ByVal index As Short) As String
        Return FrameText(Of TagLib.Id3v2.UserTextInformationFrame)("TXXX", index, Function(f) String.Join(";", f.Text))
    End Function
    Public Function ID3V2GetUserTextDescriptionW(ByVal index As Short) As String
        Return FrameText(Of TagLib.Id3v2.UserTextInformationFrame)("TXXX", index, Function(f) f.Description)
    End Function
    Public Function ID3V2SetUserTextW(ByVal index As Short, ByVal description As String, ByVal text As String) As Int32
        Return PutId3Frame("TXXX", index, New TagLib.Id3v2.UserTextInformationFrame(description) With {.Text = {text}})
    End Function
    Public Sub ID3V2DeleteUserTextsW()
        DeleteId3Frames("TXXX")
    End Sub

    ' TagLibSharp renders WXXX as one joined text field, so the user URL frames are kept as their raw
    ' fields, laid out as ID3v2 defines them: the text encoding byte, the description in that
    ' encoding and its terminator, then the URL in Latin-1.
    Private Function RawUserUrlFrame(ByVal data As TagLib.ByteVector, ByVal offset As Integer, ByVal header As TagLib.Id3v2.FrameHeader, ByVal version As Byte) As TagLib.Id3v2.Frame
        If header.FrameId.ToString() <> "WXXX" Then Return Nothing
        Return New TagLib.Id3v2.UnknownFrame(data.Mid(offset), version)
    End Function
    ' The description, or the URL, which some tools end with a terminator too.
    Private Function UserUrlField(ByVal data As TagLib.ByteVector, ByVal url As Boolean) As String
        If data.Count = 0 Then Return ""
        Dim encoding As TagLib.StringType = CType(data(0), TagLib.StringType)
        Dim starts As Integer = 1
        If url Then
            starts = FieldEnd(data, 1, encoding) + TagLib.ByteVector.TextDelimiter(encoding).Count
            encoding = TagLib.StringType.Latin1
        End If
        starts = Math.Min(starts, data.Count)
        Return data.ToString(encoding, starts, FieldEnd(data, starts, encoding) - starts)
    End Function
    Private Function FieldEnd(ByVal data As TagLib.ByteVector, ByVal starts As Integer, ByVal encoding As TagLib.StringType) As Integer
        Dim delimiter As TagLib.ByteVector = TagLib.ByteVector.TextDelimiter(encoding)
        Dim ends As Integer = data.Find(delimiter, starts, delimiter.Count)
        Return If(ends < 0, data.Count, ends)
    End Function

    Public Function ID3V2GetUserURLsW() As Short
        Return CShort(Id3Frames(Of TagLib.Id3v2.UnknownFrame)("WXXX").Count)
    End Function
    Public Function ID3V2GetUserURLW(ByVal index As Short) As String
        Return FrameText(Of TagLib.Id3v2.UnknownFrame)("WXXX", index, Function(f) UserUrlField(f.Data, True))
    End Function
    Public Function ID3V2GetUserURLDescriptionW(ByVal index As Short) As String
        Return FrameText(Of TagLib.Id3v2.UnknownFrame)("WXXX", index, Function(f) UserUrlField(f.Data, False))
    End Function
    Public Function ID3V2SetUserURLW(ByVal index As Short, ByVal description As String, ByVal text As String) As Int32
        Dim encoding As TagLib.StringType = TagLib.Id3v2.Tag.DefaultEncoding
        Dim data As New TagLib.ByteVector(New Byte() {CByte(encoding)})
        data.Add(TagLib.ByteVector.FromString(description, encoding))
        data.Add(TagLib.ByteVector.TextDelimiter(encoding))
        data.Add(TagLib.ByteVector.FromString(text, TagLib.StringType.Latin1))
        Return PutId3Frame("WXXX", index, New TagLib.Id3v2.UnknownFrame("WXXX", data))
    End Function
    Public Sub ID3V2DeleteUserURLsW()
        DeleteId3Frames("WXXX")
    End Sub

    Public Function ID3V2GetPopularimetersW() As Short
        Return CShort(Id3Frames(Of TagLib.Id3v2.PopularimeterFrame)("POPM").Count)
    End Function
    Public Function ID3V2GetPopularimeterEmailW(ByVal index As Short) As String
        Return FrameText(Of TagLib.Id3v2.PopularimeterFrame)("POPM", index, Function(f) f.User)
    End Function
    Public Function ID3V2GetPopularimeterRatingW(ByVal index As Short) As Short
        Dim frame As TagLib.Id3v2.PopularimeterFrame = Id3Frame(Of TagLib.Id3v2.PopularimeterFrame)("POPM", index)
        Return If(frame Is Nothing, 0S, CShort(frame.Rating))
    End Function
    Public Function ID3V2GetPopularimeterCounterW(ByVal index As Short) As Int32
        Dim frame As TagLib.Id3v2.PopularimeterFrame = Id3Frame(Of TagLib.Id3v2.PopularimeterFrame)("POPM", index)
        Return If(frame Is Nothing, 0, CInt(frame.PlayCount))
    End Function
    Public Function ID3V2SetPopularimeterW(ByVal index As Short, ByVal email As String, ByVal rating As Short, ByVal counter As String) As Int32
        Return PutId3Frame("POPM", index, New TagLib.Id3v2.PopularimeterFrame(email) With {.Rating = CByte(rating), .PlayCount = Number(counter)})
    End Function
    Public Sub ID3V2DeletePopularimetersW()
        DeleteId3Frames("POPM")
    End Sub

    ' A synchronised lyric's text is kept as one entry at time 0, so it comes back as it was set.
    Public Function ID3V2GetSyncLyricsW() As Short
        Return CShort(Id3Frames(Of TagLib.Id3v2.SynchronisedLyricsFrame)("SYLT").Count)
    End Function
    Public Function ID3V2GetSyncLyricW(ByVal index As Short) As String
        Return FrameText(Of TagLib.Id3v2.SynchronisedLyricsFrame)("SYLT", index, Function(f) String.Join(vbCrLf, Array.ConvertAll(f.Text, Function(entry) entry.Text)))
    End Function
    Public Function ID3V2GetSyncLyricDescriptionW(ByVal index As Short) As String
        Return FrameText(Of TagLib.Id3v2.SynchronisedLyricsFrame)("SYLT", index, Function(f) f.Description)
    End Function
    Public Function ID3V2GetSyncLyricLanguageW(ByVal index As Short) As String
        Return FrameText(Of TagLib.Id3v2.SynchronisedLyricsFrame)("SYLT", index, Function(f) f.Language)
    End Function
    Public Function ID3V2GetSyncLyricContentTypeW(ByVal index As Short) As Short
        Dim frame As TagLib.Id3v2.SynchronisedLyricsFrame = Id3Frame(Of TagLib.Id3v2.SynchronisedLyricsFrame)("SYLT", index)
        Return If(frame Is Nothing, 0S, CShort(frame.Type))
    End Function
    Public Function ID3V2GetSyncLyricTimeFormatW(ByVal index As Short) As Short
        Dim frame As TagLib.Id3v2.SynchronisedLyricsFrame = Id3Frame(Of TagLib.Id3v2.SynchronisedLyricsFrame)("SYLT", index)
        Return If(frame Is Nothing, 0S, CShort(frame.Format))
    End Function
    Public Function ID3V2SetSyncLyricW(ByVal index As Short, ByVal language As String, ByVal description As String, ByVal text As String, ByVal contentType As Short, ByVal timeStampFormat As Short) As Int32
        Dim frame As New TagLib.Id3v2.SynchronisedLyricsFrame(description, language, CType(contentType, TagLib.Id3v2.SynchedTextType))
        frame.Format = CType(timeStampFormat, TagLib.Id3v2.TimestampFormat)
        frame.Text = {New TagLib.Id3v2.SynchedText(0, text)}
        Return PutId3Frame("SYLT", index, frame)
    End Function
    Public Sub ID3V2DeleteSyncLyricsW()
        DeleteId3Frames("SYLT")
    End Sub

    Public Function ID3V2GetPicturesW() As Short
        Return CShort(Id3Frames(Of TagLib.Id3v2.AttachmentFrame)("APIC").Count)
    End Function
    Public Function ID3V2GetPictureDescriptionW(ByVal index As Short) As String
        Return FrameText(Of TagLib.Id3v2.AttachmentFrame)("APIC", index, Function(f) f.Description)
    End Function
    Public Function ID3V2GetPictureMimeW(ByVal index As Short) As String
        Return FrameText(Of TagLib.Id3v2.AttachmentFrame)("APIC", index, Function(f) f.MimeType)
    End Function
    Public Function ID3V2GetPictureTypeW(ByVal index As Short) As Short
        Dim frame As TagLib.Id3v2.AttachmentFrame = Id3Frame(Of TagLib.Id3v2.AttachmentFrame)("APIC", index)
        Return If(frame Is Nothing, 0S, CShort(frame.Type))
    End Function
    Public Function ID3V2GetPictureW(ByVal index As Short, ByVal fileName As String) As Int32
        Dim frame As TagLib.Id3v2.AttachmentFrame = Id3Frame(Of TagLib.Id3v2.AttachmentFrame)("APIC", index)
        If frame Is Nothing Then Return 0
        System.IO.File.WriteAllBytes(fileName, frame.Data.Data)
        Return 1
    End Function
    Public Sub ID3V2GetPictureArrayW(ByVal index As Short, ByRef pictureArray As Byte())
        Dim frame As TagLib.Id3v2.AttachmentFrame = Id3Frame(Of TagLib.Id3v2.AttachmentFrame)("APIC", index)
        If frame IsNot Nothing Then pictureArray = frame.Data.Data
    End Sub
    ' With asLink AS_FILENAME the frame links to the file: its MIME type is "-->" and its data the
    ' file's name.
    Public Function ID3V2SetPictureW(ByVal fileName As String, ByVal description As String, ByVal index As Short, ByVal pictureType As Short, ByVal asLink As Short) As Int32
        Dim frame As TagLib.Id3v2.AttachmentFrame
        Try
            If asLink = PictureLink.AS_FILENAME Then
                frame = New TagLib.Id3v2.AttachmentFrame() With {.MimeType = "-->", .Data = TagLib.ByteVector.FromString(fileName, TagLib.StringType.Latin1)}
            Else
                frame = New TagLib.Id3v2.AttachmentFrame(New TagLib.Picture(fileName))
            End If
        Catch ex As Exception
            KeepError(ex)
            Return 0
        End Try
        Return PutPicture(frame, description, index, pictureType)
    End Function
    Public Function ID3V2SetPictureArrayW(ByVal byteArray As Byte(), ByVal description As String, ByVal index As Short, ByVal pictureType As Short) As Int32
        Return PutPicture(New TagLib.Id3v2.AttachmentFrame(New TagLib.Picture(New TagLib.ByteVector(byteArray))), description, index, pictureType)
    End Function
    Private Function PutPicture(ByVal frame As TagLib.Id3v2.AttachmentFrame, ByVal description As String, ByVal index As Short, ByVal pictureType As Short) As Int32
        frame.Type = CType(pictureType, TagLib.PictureType)
        frame.Description = description
        Return PutId3Frame("APIC", index, frame)
    End Function
    Public Function ID3V2DeletePictureW(ByVal index As Short) As Int32
        Dim frame As TagLib.Id3v2.AttachmentFrame = Id3Frame(Of TagLib.Id3v2.AttachmentFrame)("APIC", index)
        If frame Is Nothing Then Return 0
        Id3v2Tag().RemoveFrame(frame)
        Return 1
    End Function
    Public Sub ID3V2DeletePicturesW()
        DeleteId3Frames("APIC")
    End Sub

#End Region

#Region "LYRICS"

    ' No served package reads or writes a Lyrics3 tag: none is found, and saves and removes fail.
    Public Function LYRICSExistsW() As Int32
        Return 0
    End Function
    Public Function LYRICSGetSizeW() As Int32
        Return 0
    End Function
    Public Function LYRICSGetStartPositionW() As Int32
        Return 0
    End Function
    Public Function LYRICSGetVersionW() As String
        Return ""
    End Function
    Public Function LYRICSSaveChangesW() As Int32
        Return 0
    End Function
    Public Function LYRICSSaveChangesToFileW(ByVal fileName As String) As Int32
        Return 0
    End Function
    Public Function LYRICSRemoveTagW() As Int32
        Return 0
    End Function
    Public Function LYRICSRemoveTagFromFileW(ByVal fileName As String) As Int32
        Return 0
    End Function

#End Region

#Region "MP4"

    ' A box by its four-character name; Apple's text boxes begin with the byte A9, ChrW(&HA9).
    Private Function GetMp4Text(ByVal box As String) As String
        Dim tag As TagLib.Mpeg4.AppleTag = AppleTag()
        Return If(tag Is Nothing, "", String.Join("; ", tag.GetText(TagLib.ByteVector.FromString(box, TagLib.StringType.Latin1))))
    End Function
    Private Sub SetMp4Text(ByVal box As String, ByVal value As String)
        AppleTag(True)?.SetText(TagLib.ByteVector.FromString(box, TagLib.StringType.Latin1), value)
    End Sub

    Public Function GetMP4BeatsPerMinuteW() As String
        Dim tag As TagLib.Mpeg4.AppleTag = AppleTag()
        Return If(tag Is Nothing, "", NumberText(tag.BeatsPerMinute))
    End Function
    Public Sub SetMP4BeatsPerMinuteW(ByVal value As String)
        Dim tag As TagLib.Mpeg4.AppleTag = AppleTag(True)
        If tag IsNot Nothing Then tag.BeatsPerMinute = Number(value)
    End Sub
    Public Function GetMP4CDSetNumberW() As String
        Dim tag As TagLib.Mpeg4.AppleTag = AppleTag()
        Return If(tag Is Nothing, "", NumberText(tag.Disc))
    End Function
    Public Sub SetMP4CDSetNumberW(ByVal value As String)
        Dim tag As TagLib.Mpeg4.AppleTag = AppleTag(True)
        If tag IsNot Nothing Then tag.Disc = Number(value)
    End Sub
    ' A compilation is "1", any other track "0".
    Public Function GetMP4CompilationW() As String
        Dim tag As TagLib.Mpeg4.AppleTag = AppleTag()
        Return If(tag Is Nothing, "", If(tag.IsCompilation, "1", "0"))
    End Function
    Public Sub SetMP4CompilationW(ByVal value As String)
        Dim tag As TagLib.Mpeg4.AppleTag = AppleTag(True)
        If tag IsNot Nothing Then tag.IsCompilation = (value = "1")
    End Sub

    Public Function MP4GetPictureCountW() As Int32
        Dim tag As TagLib.Mpeg4.AppleTag = AppleTag()
        Return If(tag Is Nothing, 0, tag.Pictures.Length)
    End Function
    Private Function Mp4Picture(ByVal index As Short) As TagLib.IPicture
        If index < 1 OrElse index > MP4GetPictureCountW() Then Return Nothing
        Return AppleTag().Pictures(index - 1)
    End Function
    Public Function MP4LoadPictureW(ByVal fileName As String, ByVal index As Short) As Int32
        Dim picture As TagLib.IPicture = Mp4Picture(index)
        If picture Is Nothing Then Return 0
        System.IO.File.WriteAllBytes(fileName, picture.Data.Data)
        Return 1
    End Function
    Public Sub MP4GetPictureArrayW(ByVal index As Short, ByRef pictureArray As Byte())
        Dim picture As TagLib.IPicture = Mp4Picture(index)
        If picture IsNot Nothing Then pictureArray = picture.Data.Data
    End Sub

#End Region

#Region "WMA"

    Private Function GetWmaText(ByVal name As String) As String
        Return If(AsfTag()?.GetDescriptorString(name), "")
    End Function
    Private Sub SetWmaText(ByVal name As String, ByVal value As String)
        AsfTag(True)?.SetDescriptorString(value, name)
    End Sub

    ' Artist, title and comment stand in the ASF content description, the rest in descriptors.
    Public Function GetWMAArtistW() As String
        Return If(AsfTag()?.JoinedPerformers, "")
    End Function
    Public Sub SetWMAArtistW(ByVal value As String)
        Dim tag As TagLib.Asf.Tag = AsfTag(True)
        If tag IsNot Nothing Then tag.Performers = {value}
    End Sub
    Public Function GetWMATitleW() As String
        Return If(AsfTag()?.Title, "")
    End Function
    Public Sub SetWMATitleW(ByVal value As String)
        Dim tag As TagLib.Asf.Tag = AsfTag(True)
        If tag IsNot Nothing Then tag.Title = value
    End Sub
    Public Function GetWMACommentW() As String
        Return If(AsfTag()?.Comment, "")
    End Function
    Public Sub SetWMACommentW(ByVal value As String)
        Dim tag As TagLib.Asf.Tag = AsfTag(True)
        If tag IsNot Nothing Then tag.Comment = value
    End Sub

#End Region

#Region "ID3V2 text and URL frames"

    ' Year and RecordingTime are both TDRC, the frame that ID3v2.4 and TagLibSharp take a year from.
    Public Function GetID3V2AlbumW() As String
        Return GetId3Text("TALB")
    End Function
    Public Sub SetID3V2AlbumW(ByVal value As String)
        SetId3Text("TALB", value)
    End Sub
    Public Function GetID3V2ArtistW() As String
        Return GetId3Text("TPE1")
    End Function
    Public Sub SetID3V2ArtistW(ByVal value As String)
        SetId3Text("TPE1", value)
    End Sub
    Public Function GetID3V2ArtistURLW() As String
        Return GetId3Text("WOAR")
    End Function
    Public Sub SetID3V2ArtistURLW(ByVal value As String)
        SetId3Text("WOAR", value)
    End Sub
    Public Function GetID3V2AudiofileURLW() As String
        Return GetId3Text("WOAF")
    End Function
    Public Sub SetID3V2AudiofileURLW(ByVal value As String)
        SetId3Text("WOAF", value)
    End Sub
    Public Function GetID3V2AudiosourceURLW() As String
        Return GetId3Text("WOAS")
    End Function
    Public Sub SetID3V2AudiosourceURLW(ByVal value As String)
        SetId3Text("WOAS", value)
    End Sub
    Public Function GetID3V2BeatsPerMinuteW() As String
        Return GetId3Text("TBPM")
    End Function
    Public Sub SetID3V2BeatsPerMinuteW(ByVal value As String)
        SetId3Text("TBPM", value)
    End Sub
    Public Function GetID3V2CategoryW() As String
        Return GetId3Text("TIT1")
    End Function
    Public Sub SetID3V2CategoryW(ByVal value As String)
        SetId3Text("TIT1", value)
    End Sub
    Public Function GetID3V2CommercialURLW() As String
        Return GetId3Text("WCOM")
    End Function
    Public Sub SetID3V2CommercialURLW(ByVal value As String)
        SetId3Text("WCOM", value)
    End Sub
    Public Function GetID3V2ComposerW() As String
        Return GetId3Text("TCOM")
    End Function
    Public Sub SetID3V2ComposerW(ByVal value As String)
        SetId3Text("TCOM", value)
    End Sub
    Public Function GetID3V2ConductorW() As String
        Return GetId3Text("TPE3")
    End Function
    Public Sub SetID3V2ConductorW(ByVal value As String)
        SetId3Text("TPE3", value)
    End Sub
    Public Function GetID3V2CopyrightW() As String
        Return GetId3Text("TCOP")
    End Function
    Public Sub SetID3V2CopyrightW(ByVal value As String)
        SetId3Text("TCOP", value)
    End Sub
    Public Function GetID3V2CopyrightURLW() As String
        Return GetId3Text("WCOP")
    End Function
    Public Sub SetID3V2CopyrightURLW(ByVal value As String)
        SetId3Text("WCOP", value)
    End Sub
    Public Function GetID3V2DateW() As String
        Return GetId3Text("TDAT")
    End Function
    Public Sub SetID3V2DateW(ByVal value As String)
        SetId3Text("TDAT", value)
    End Sub
    Public Function GetID3V2EncoderW() As String
        Return GetId3Text("TENC")
    End Function
    Public Sub SetID3V2EncoderW(ByVal value As String)
        SetId3Text("TENC", value)
    End Sub
    Public Function GetID3V2EncodingSettingsW() As String
        Return GetId3Text("TSSE")
    End Function
    Public Sub SetID3V2EncodingSettingsW(ByVal value As String)
        SetId3Text("TSSE", value)
    End Sub
    Public Function GetID3V2FileOwnerW() As String
        Return GetId3Text("TOWN")
    End Function
    Public Sub SetID3V2FileOwnerW(ByVal value As String)
        SetId3Text("TOWN", value)
    End Sub
    Public Function GetID3V2FileTypeW() As String
        Return GetId3Text("TFLT")
    End Function
    Public Sub SetID3V2FileTypeW(ByVal value As String)
        SetId3Text("TFLT", value)
    End Sub
    Public Function GetID3V2GenreW() As String
        Return GetId3Text("TCON")
    End Function
    Public Sub SetID3V2GenreW(ByVal value As String)
        SetId3Text("TCON", value)
    End Sub
    Public Function GetID3V2ISRCW() As String
        Return GetId3Text("TSRC")
    End Function
    Public Sub SetID3V2ISRCW(ByVal value As String)
        SetId3Text("TSRC", value)
    End Sub
    Public Function GetID3V2InetRadioNameW() As String
        Return GetId3Text("TRSN")
    End Function
    Public Sub SetID3V2InetRadioNameW(ByVal value As String)
        SetId3Text("TRSN", value)
    End Sub
    Public Function GetID3V2InetRadioOwnerW() As String
        Return GetId3Text("TRSO")
    End Function
    Public Sub SetID3V2InetRadioOwnerW(ByVal value As String)
        SetId3Text("TRSO", value)
    End Sub
    Public Function GetID3V2InitialKeyW() As String
        Return GetId3Text("TKEY")
    End Function
    Public Sub SetID3V2InitialKeyW(ByVal value As String)
        SetId3Text("TKEY", value)
    End Sub
    Public Function GetID3V2InterpretedW() As String
        Return GetId3Text("TPE4")
    End Function
    Public Sub SetID3V2InterpretedW(ByVal value As String)
        SetId3Text("TPE4", value)
    End Sub
    Public Function GetID3V2LanguageW() As String
        Return GetId3Text("TLAN")
    End Function
    Public Sub SetID3V2LanguageW(ByVal value As String)
        SetId3Text("TLAN", value)
    End Sub
    Public Function GetID3V2LengthW() As String
        Return GetId3Text("TLEN")
    End Function
    Public Sub SetID3V2LengthW(ByVal value As String)
        SetId3Text("TLEN", value)
    End Sub
    Public Function GetID3V2MediaTypeW() As String
        Return GetId3Text("TMED")
    End Function
    Public Sub SetID3V2MediaTypeW(ByVal value As String)
        SetId3Text("TMED", value)
    End Sub
    Public Function GetID3V2OrchestraW() As String
        Return GetId3Text("TPE2")
    End Function
    Public Sub SetID3V2OrchestraW(ByVal value As String)
        SetId3Text("TPE2", value)
    End Sub
    Public Function GetID3V2OriginalAlbumW() As String
        Return GetId3Text("TOAL")
    End Function
    Public Sub SetID3V2OriginalAlbumW(ByVal value As String)
        SetId3Text("TOAL", value)
    End Sub
    Public Function GetID3V2OriginalArtistW() As String
        Return GetId3Text("TOPE")
    End Function
    Public Sub SetID3V2OriginalArtistW(ByVal value As String)
        SetId3Text("TOPE", value)
    End Sub
    Public Function GetID3V2OriginalFilenameW() As String
        Return GetId3Text("TOFN")
    End Function
    Public Sub SetID3V2OriginalFilenameW(ByVal value As String)
        SetId3Text("TOFN", value)
    End Sub
    Public Function GetID3V2OriginalReleaseYearW() As String
        Return GetId3Text("TORY")
    End Function
    Public Sub SetID3V2OriginalReleaseYearW(ByVal value As String)
        SetId3Text("TORY", value)
    End Sub
    Public Function GetID3V2OriginalTextwriterW() As String
        Return GetId3Text("TOLY")
    End Function
    Public Sub SetID3V2OriginalTextwriterW(ByVal value As String)
        SetId3Text("TOLY", value)
    End Sub
    Public Function GetID3V2PartofSetW() As String
        Return GetId3Text("TPOS")
    End Function
    Public Sub SetID3V2PartofSetW(ByVal value As String)
        SetId3Text("TPOS", value)
    End Sub
    Public Function GetID3V2PaymentURLW() As String
        Return GetId3Text("WPAY")
    End Function
    Public Sub SetID3V2PaymentURLW(ByVal value As String)
        SetId3Text("WPAY", value)
    End Sub
    Public Function GetID3V2PlaylistDelayW() As String
        Return GetId3Text("TDLY")
    End Function
    Public Sub SetID3V2PlaylistDelayW(ByVal value As String)
        SetId3Text("TDLY", value)
    End Sub
    Public Function GetID3V2PublisherW() As String
        Return GetId3Text("TPUB")
    End Function
    Public Sub SetID3V2PublisherW(ByVal value As String)
        SetId3Text("TPUB", value)
    End Sub
    Public Function GetID3V2PublisherURLW() As String
        Return GetId3Text("WPUB")
    End Function
    Public Sub SetID3V2PublisherURLW(ByVal value As String)
        SetId3Text("WPUB", value)
    End Sub
    Public Function GetID3V2RadiostationURLW() As String
        Return GetId3Text("WORS")
    End Function
    Public Sub SetID3V2RadiostationURLW(ByVal value As String)
        SetId3Text("WORS", value)
    End Sub
    Public Function GetID3V2RecordingDateW() As String
        Return GetId3Text("TRDA")
    End Function
    Public Sub SetID3V2RecordingDateW(ByVal value As String)
        SetId3Text("TRDA", value)
    End Sub
    Public Function GetID3V2RecordingTimeW() As String
        Return GetId3Text("TDRC")
    End Function
    Public Sub SetID3V2RecordingTimeW(ByVal value As String)
        SetId3Text("TDRC", value)
    End Sub
    Public Function GetID3V2SubtitleW() As String
        Return GetId3Text("TIT3")
    End Function
    Public Sub SetID3V2SubtitleW(ByVal value As String)
        SetId3Text("TIT3", value)
    End Sub
    Public Function GetID3V2TextWriterW() As String
        Return GetId3Text("TEXT")
    End Function
    Public Sub SetID3V2TextWriterW(ByVal value As String)
        SetId3Text("TEXT", value)
    End Sub
    Public Function GetID3V2TimeW() As String
        Return GetId3Text("TIME")
    End Function
    Public Sub SetID3V2TimeW(ByVal value As String)
        SetId3Text("TIME", value)
    End Sub
    Public Function GetID3V2TitleW() As String
        Return GetId3Text("TIT2")
    End Function
    Public Sub SetID3V2TitleW(ByVal value As String)
        SetId3Text("TIT2", value)
    End Sub
    Public Function GetID3V2TrackW() As String
        Return GetId3Text("TRCK")
    End Function
    Public Sub SetID3V2TrackW(ByVal value As String)
        SetId3Text("TRCK", value)
    End Sub
    Public Function GetID3V2YearW() As String
        Return GetId3Text("TDRC")
    End Function
    Public Sub SetID3V2YearW(ByVal value As String)
        SetId3Text("TDRC", value)
    End Sub

#End Region

#Region "APE items"

    Public Function GetAPEAlbumW() As String
        Return GetApeText("Album")
    End Function
    Public Sub SetAPEAlbumW(ByVal value As String)
        SetApeText("Album", value)
    End Sub
    Public Function GetAPEArtistW() As String
        Return GetApeText("Artist")
    End Function
    Public Sub SetAPEArtistW(ByVal value As String)
        SetApeText("Artist", value)
    End Sub
    Public Function GetAPECommentW() As String
        Return GetApeText("Comment")
    End Function
    Public Sub SetAPECommentW(ByVal value As String)
        SetApeText("Comment", value)
    End Sub
    Public Function GetAPECopyrightW() As String
        Return GetApeText("Copyright")
    End Function
    Public Sub SetAPECopyrightW(ByVal value As String)
        SetApeText("Copyright", value)
    End Sub
    Public Function GetAPEGenreW() As String
        Return GetApeText("Genre")
    End Function
    Public Sub SetAPEGenreW(ByVal value As String)
        SetApeText("Genre", value)
    End Sub
    Public Function GetAPETitleW() As String
        Return GetApeText("Title")
    End Function
    Public Sub SetAPETitleW(ByVal value As String)
        SetApeText("Title", value)
    End Sub
    Public Function GetAPETrackW() As String
        Return GetApeText("Track")
    End Function
    Public Sub SetAPETrackW(ByVal value As String)
        SetApeText("Track", value)
    End Sub
    Public Function GetAPEYearW() As String
        Return GetApeText("Year")
    End Function
    Public Sub SetAPEYearW(ByVal value As String)
        SetApeText("Year", value)
    End Sub

#End Region

#Region "FLAC and OGG Vorbis fields"

    Public Function GetFLACAlbumW() As String
        Return GetXiphText("ALBUM")
    End Function
    Public Sub SetFLACAlbumW(ByVal value As String)
        SetXiphText("ALBUM", value)
    End Sub
    Public Function GetFLACArtistW() As String
        Return GetXiphText("ARTIST")
    End Function
    Public Sub SetFLACArtistW(ByVal value As String)
        SetXiphText("ARTIST", value)
    End Sub
    Public Function GetFLACCommentW() As String
        Return GetXiphText("COMMENT")
    End Function
    Public Sub SetFLACCommentW(ByVal value As String)
        SetXiphText("COMMENT", value)
    End Sub
    Public Function GetFLACContactW() As String
        Return GetXiphText("CONTACT")
    End Function
    Public Sub SetFLACContactW(ByVal value As String)
        SetXiphText("CONTACT", value)
    End Sub
    Public Function GetFLACCopyrightW() As String
        Return GetXiphText("COPYRIGHT")
    End Function
    Public Sub SetFLACCopyrightW(ByVal value As String)
        SetXiphText("COPYRIGHT", value)
    End Sub
    Public Function GetFLACDateW() As String
        Return GetXiphText("DATE")
    End Function
    Public Sub SetFLACDateW(ByVal value As String)
        SetXiphText("DATE", value)
    End Sub
    Public Function GetFLACDescriptionW() As String
        Return GetXiphText("DESCRIPTION")
    End Function
    Public Sub SetFLACDescriptionW(ByVal value As String)
        SetXiphText("DESCRIPTION", value)
    End Sub
    Public Function GetFLACGenreW() As String
        Return GetXiphText("GENRE")
    End Function
    Public Sub SetFLACGenreW(ByVal value As String)
        SetXiphText("GENRE", value)
    End Sub
    Public Function GetFLACISRCW() As String
        Return GetXiphText("ISRC")
    End Function
    Public Sub SetFLACISRCW(ByVal value As String)
        SetXiphText("ISRC", value)
    End Sub
    Public Function GetFLACLicenseW() As String
        Return GetXiphText("LICENSE")
    End Function
    Public Sub SetFLACLicenseW(ByVal value As String)
        SetXiphText("LICENSE", value)
    End Sub
    Public Function GetFLACLocationW() As String
        Return GetXiphText("LOCATION")
    End Function
    Public Sub SetFLACLocationW(ByVal value As String)
        SetXiphText("LOCATION", value)
    End Sub
    Public Function GetFLACOrganizationW() As String
        Return GetXiphText("ORGANIZATION")
    End Function
    Public Sub SetFLACOrganizationW(ByVal value As String)
        SetXiphText("ORGANIZATION", value)
    End Sub
    Public Function GetFLACPerformerW() As String
        Return GetXiphText("PERFORMER")
    End Function
    Public Sub SetFLACPerformerW(ByVal value As String)
        SetXiphText("PERFORMER", value)
    End Sub
    Public Function GetFLACTitleW() As String
        Return GetXiphText("TITLE")
    End Function
    Public Sub SetFLACTitleW(ByVal value As String)
        SetXiphText("TITLE", value)
    End Sub
    Public Function GetFLACTrackW() As String
        Return GetXiphText("TRACKNUMBER")
    End Function
    Public Sub SetFLACTrackW(ByVal value As String)
        SetXiphText("TRACKNUMBER", value)
    End Sub
    Public Function GetFLACVersionW() As String
        Return GetXiphText("VERSION")
    End Function
    Public Sub SetFLACVersionW(ByVal value As String)
        SetXiphText("VERSION", value)
    End Sub
    Public Function GetOGGAlbumW() As String
        Return GetXiphText("ALBUM")
    End Function
    Public Sub SetOGGAlbumW(ByVal value As String)
        SetXiphText("ALBUM", value)
    End Sub
    Public Function GetOGGArtistW() As String
        Return GetXiphText("ARTIST")
    End Function
    Public Sub SetOGGArtistW(ByVal value As String)
        SetXiphText("ARTIST", value)
    End Sub
    Public Function GetOGGCommentW() As String
        Return GetXiphText("COMMENT")
    End Function
    Public Sub SetOGGCommentW(ByVal value As String)
        SetXiphText("COMMENT", value)
    End Sub
    Public Function GetOGGDateW() As String
        Return GetXiphText("DATE")
    End Function
    Public Sub SetOGGDateW(ByVal value As String)
        SetXiphText("DATE", value)
    End Sub
    Public Function GetOGGGenreW() As String
        Return GetXiphText("GENRE")
    End Function
    Public Sub SetOGGGenreW(ByVal value As String)
        SetXiphText("GENRE", value)
    End Sub
    Public Function GetOGGTitleW() As String
        Return GetXiphText("TITLE")
    End Function
    Public Sub SetOGGTitleW(ByVal value As String)
        SetXiphText("TITLE", value)
    End Sub

#End Region

#Region "WMA descriptors"

    Public Function GetWMAAlbumW() As String
        Return GetWmaText("WM/AlbumTitle")
    End Function
    Public Sub SetWMAAlbumW(ByVal value As String)
        SetWmaText("WM/AlbumTitle", value)
    End Sub
    Public Function GetWMABeatsPerMinuteW() As String
        Return GetWmaText("WM/BeatsPerMinute")
    End Function
    Public Sub SetWMABeatsPerMinuteW(ByVal value As String)
        SetWmaText("WM/BeatsPerMinute", value)
    End Sub
    Public Function GetWMAGenreW() As String
        Return GetWmaText("WM/Genre")
    End Function
    Public Sub SetWMAGenreW(ByVal value As String)
        SetWmaText("WM/Genre", value)
    End Sub
    Public Function GetWMAYearW() As String
        Return GetWmaText("WM/Year")
    End Function
    Public Sub SetWMAYearW(ByVal value As String)
        SetWmaText("WM/Year", value)
    End Sub

#End Region

#Region "MP4 text boxes (MP4Author is the album artist, aART)"

    Public Function GetMP4AlbumW() As String
        Return GetMp4Text(ChrW(&HA9) & "alb")
    End Function
    Public Sub SetMP4AlbumW(ByVal value As String)
        SetMp4Text(ChrW(&HA9) & "alb", value)
    End Sub
    Public Function GetMP4ArtistW() As String
        Return GetMp4Text(ChrW(&HA9) & "ART")
    End Function
    Public Sub SetMP4ArtistW(ByVal value As String)
        SetMp4Text(ChrW(&HA9) & "ART", value)
    End Sub
    Public Function GetMP4AuthorW() As String
        Return GetMp4Text("aART")
    End Function
    Public Sub SetMP4AuthorW(ByVal value As String)
        SetMp4Text("aART", value)
    End Sub
    Public Function GetMP4CommentW() As String
        Return GetMp4Text(ChrW(&HA9) & "cmt")
    End Function
    Public Sub SetMP4CommentW(ByVal value As String)
        SetMp4Text(ChrW(&HA9) & "cmt", value)
    End Sub
    Public Function GetMP4ComposerW() As String
        Return GetMp4Text(ChrW(&HA9) & "wrt")
    End Function
    Public Sub SetMP4ComposerW(ByVal value As String)
        SetMp4Text(ChrW(&HA9) & "wrt", value)
    End Sub
    Public Function GetMP4CopyrightW() As String
        Return GetMp4Text("cprt")
    End Function
    Public Sub SetMP4CopyrightW(ByVal value As String)
        SetMp4Text("cprt", value)
    End Sub
    Public Function GetMP4DateW() As String
        Return GetMp4Text(ChrW(&HA9) & "day")
    End Function
    Public Sub SetMP4DateW(ByVal value As String)
        SetMp4Text(ChrW(&HA9) & "day", value)
    End Sub
    Public Function GetMP4DescriptionW() As String
        Return GetMp4Text("desc")
    End Function
    Public Sub SetMP4DescriptionW(ByVal value As String)
        SetMp4Text("desc", value)
    End Sub

#End Region

#Region "LYRICS fields"

    Public Function GetLYRICSAlbumW() As String
        Return ""
    End Function
    Public Sub SetLYRICSAlbumW(ByVal value As String)
        ' A Lyrics3 tag keeps nothing here (see the LYRICS region).
    End Sub
    Public Function GetLYRICSArtistW() As String
        Return ""
    End Function
    Public Sub SetLYRICSArtistW(ByVal value As String)
        ' A Lyrics3 tag keeps nothing here (see the LYRICS region).
    End Sub
    Public Function GetLYRICSAuthorW() As String
        Return ""
    End Function
    Public Sub SetLYRICSAuthorW(ByVal value As String)
        ' A Lyrics3 tag keeps nothing here (see the LYRICS region).
    End Sub
    Public Function GetLYRICSGenreW() As String
        Return ""
    End Function
    Public Sub SetLYRICSGenreW(ByVal value As String)
        ' A Lyrics3 tag keeps nothing here (see the LYRICS region).
    End Sub
    Public Function GetLYRICSImageLinkW() As String
        Return ""
    End Function
    Public Sub SetLYRICSImageLinkW(ByVal value As String)
        ' A Lyrics3 tag keeps nothing here (see the LYRICS region).
    End Sub
    Public Function GetLYRICSIndicationW() As String
        Return ""
    End Function
    Public Sub SetLYRICSIndicationW(ByVal value As String)
        ' A Lyrics3 tag keeps nothing here (see the LYRICS region).
    End Sub
    Public Function GetLYRICSInformationW() As String
        Return ""
    End Function
    Public Sub SetLYRICSInformationW(ByVal value As String)
        ' A Lyrics3 tag keeps nothing here (see the LYRICS region).
    End Sub
    Public Function GetLYRICSLyricsW() As String
        Return ""
    End Function
    Public Sub SetLYRICSLyricsW(ByVal value As String)
        ' A Lyrics3 tag keeps nothing here (see the LYRICS region).
    End Sub
    Public Function GetLYRICSTitleW() As String
        Return ""
    End Function
    Public Sub SetLYRICSTitleW(ByVal value As String)
        ' A Lyrics3 tag keeps nothing here (see the LYRICS region).
    End Sub

#End Region

End Module
