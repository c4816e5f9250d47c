' Gives one object whose public methods and properties pass each request to a matching member
' ending in W, then turn what comes back into ordinary .NET types. Every read takes the same path:
' call the W member, then apply ToString, CBool or CType, or return an Int32, Short or Single as
' it is. Writes pass their arguments straight through, except that enum arguments go through
' CShort first. The class declares no fields, so any tag data, current file or last error used by
' the parameterless members is held behind the W calls and not here. Option Strict On is what
' requires each of these explicit conversions.
Option Explicit On
Option Strict On
Imports System
Imports System.Security

Partial Public Class AudioGenie2

#Region "AudioGenie2"

    ''' <summary>
    ''' Does nothing beyond the base constructor, so no key is applied. Call DisablePopupKey
    ''' afterwards when one is needed.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Has the same effect as New() followed by DisablePopupKey(keyValue). The key goes to
    ''' DisablePopupKeyW as the last construction step, after the base constructor has run. It is
    ''' passed unchanged, so an empty string or Nothing reaches DisablePopupKeyW as given.
    ''' </summary>
    Sub New(ByVal keyValue As String)
        MyBase.New()
        DisablePopupKeyW(keyValue)
    End Sub

    ''' <summary>
    ''' Can be called at any time after construction. It forwards the key unchanged and returns
    ''' nothing, so this class gives no way to learn whether the key was accepted.
    ''' </summary>
    Public Sub DisablePopupKey(ByVal key As String)
        DisablePopupKeyW(key)
    End Sub


    ''' <summary>
    ''' Every String-returning member below uses this same ToString step. A W result that is already
    ''' a String comes back as that same string. Any other type is turned into its ToString text.
    ''' </summary>
    Public Function GetAudioGenieVersion() As String
        Return GetAudioGenieVersionW().ToString
    End Function
    ''' <summary>
    ''' Takes the path as an argument and hands it unchanged to GetMD5ValueFromFileW.
    ''' AUDIOGetMD5Value takes no path at all. Both return their W result as text.
    ''' </summary>
    Public Function GetMD5ValueFromFile(ByVal fileName As String) As String
        Return GetMD5ValueFromFileW(fileName).ToString
    End Function


#End Region

#Region "AACGet..."
    ''' <summary>
    ''' The three AAC getters report their values as text rather than as numbers or enums, so
    ''' callers compare strings. None of them takes a file argument.
    ''' </summary>
    Public Function AACGetBitRateType() As String
        Return AACGetBitRateTypeW().ToString
    End Function
    Public Function AACGetHeaderType() As String
        Return AACGetHeaderTypeW().ToString
    End Function
    Public Function AACGetProfile() As String
        Return AACGetProfileW().ToString
    End Function

#End Region

#Region "APEExists..."
    ''' <summary>
    ''' Existence checks and every Save or Remove wrapper use CBool. When the W result is numeric, 0
    ''' becomes False and any other value, such as 1 or -1, becomes True.
    ''' </summary>
    Public Function APEExists() As Boolean
        Return CBool(APEExistsW())
    End Function
    ''' <summary>
    ''' The item keys come back as a single string. This class does not split it, so any separator
    ''' between keys is whatever APEGetItemKeysW produces.
    ''' </summary>
    Public Function APEGetItemKeys() As String
        Return APEGetItemKeysW().ToString
    End Function
    ''' <summary>
    ''' Returned as Int32 with no conversion. Under Option Strict this means the W result already
    ''' widens implicitly to Int32.
    ''' </summary>
    Public Function APEGetSize() As Int32
        Return APEGetSizeW()
    End Function
    Public Function APEGetVersion() As String
        Return APEGetVersionW().ToString
    End Function
    ''' <summary>
    ''' The two removal calls differ only in whether a path is passed. RemoveTagFromFile forwards
    ''' fileName unchanged, while RemoveTag leaves the target to the W call. The same
    ''' FromFile/ToFile pairing repeats for ID3v1, ID3v2 and Lyrics.
    ''' </summary>
    Public Function APERemoveTagFromFile(ByVal fileName As String) As Boolean
        Return CBool(APERemoveTagFromFileW(fileName))
    End Function
    Public Function APERemoveTag() As Boolean
        Return CBool(APERemoveTagW())
    End Function
    ''' <summary>
    ''' Saving follows the same split: SaveChangesToFile names the destination and SaveChanges does
    ''' not. Both reduce the outcome to a Boolean, and this wrapper neither throws nor logs on
    ''' False, so the return value is the only failure signal here.
    ''' </summary>
    Public Function APESaveChangesToFile(ByVal fileName As String) As Boolean
        Return CBool(APESaveChangesToFileW(fileName))
    End Function
    Public Function APESaveChanges() As Boolean
        Return CBool(APESaveChangesW())
    End Function


    ''' <summary>
    ''' The key comes first and the value second. The W member puts Set before the format prefix
    ''' (SetAPEUserItemW), unlike the method-style calls above.
    ''' </summary>
    Public Sub APESetUserItem(ByVal itemKey As String, ByVal value As String)
        SetAPEUserItemW(itemKey, value)
    End Sub
    ''' <summary>
    ''' Reads one free-form item by its key. The key is forwarded exactly as given, including its
    ''' case and any surrounding spaces.
    ''' </summary>
    Public Function APEGetUserItem(ByVal itemKey As String) As String
        Return GetAPEUserItemW(itemKey).ToString
    End Function

    ''' <summary>
    ''' Each tag property is a thin pair. Get returns the W text, and Set forwards Value with no
    ''' validation, trimming or length check, so an empty string is sent as empty. The group's Save
    ''' calls are separate members, and setting a property here does not call them.
    ''' </summary>
    Public Property APEAlbum() As String
        Get
            Return GetAPEAlbumW().ToString
        End Get
        Set(ByVal Value As String)
            SetAPEAlbumW(Value)
        End Set
    End Property

    Public Property APEArtist() As String
        Get
            Return GetAPEArtistW().ToString
        End Get
        Set(ByVal Value As String)
            SetAPEArtistW(Value)
        End Set
    End Property

    Public Property APEComment() As String
        Get
            Return GetAPECommentW().ToString
        End Get
        Set(ByVal Value As String)
            SetAPECommentW(Value)
        End Set
    End Property

    Public Property APECopyright() As String
        Get
            Return GetAPECopyrightW().ToString
        End Get
        Set(ByVal Value As String)
            SetAPECopyrightW(Value)
        End Set
    End Property

    Public Property APEGenre() As String
        Get
            Return GetAPEGenreW().ToString
        End Get
        Set(ByVal Value As String)
            SetAPEGenreW(Value)
        End Set
    End Property


    Public Property APETitle() As String
        Get
            Return GetAPETitleW().ToString
        End Get
        Set(ByVal Value As String)
            SetAPETitleW(Value)
        End Set
    End Property

    ''' <summary>
    ''' Track is a String rather than a number, so track 3 is set as "3" and comes back as text.
    ''' </summary>
    Public Property APETrack() As String
        Get
            Return GetAPETrackW().ToString
        End Get
        Set(ByVal Value As String)
            SetAPETrackW(Value)
        End Set
    End Property


    ''' <summary>
    ''' Year is also a String, so any numeric check or formatting belongs to the caller.
    ''' </summary>
    Public Property APEYear() As String
        Get
            Return GetAPEYearW().ToString
        End Get
        Set(ByVal Value As String)
            SetAPEYearW(Value)
        End Set
    End Property

#End Region

#Region "AUDIO..."
    ''' <summary>
    ''' CType casts the W result to AudioFormatID. An enum cast does not check membership, so a
    ''' number that no AudioFormatID member names still comes back as an AudioFormatID holding that
    ''' number. Compare against members rather than assuming one always matches.
    ''' </summary>
    Public Function AUDIOAnalyzeFile(ByVal fileName As String) As AudioFormatID
        Return CType(AUDIOAnalyzeFileW(fileName), AudioFormatID)
    End Function
    Public Function AUDIOGetMD5Value() As String
        Return AUDIOGetMD5ValueW().ToString
    End Function
    ''' <summary>
    ''' Takes no file argument. Because the class has no fields, what it reports on is whatever the
    ''' W call currently holds.
    ''' </summary>
    Public Function AUDIOFormatIsValid() As Boolean
        Return CBool(AUDIOFormatIsValidW())
    End Function
    Public Function AUDIOGetBitrate() As Int32
        Return AUDIOGetBitrateW()
    End Function
    Public Function AUDIOGetChannelMode() As String
        Return AUDIOGetChannelModeW().ToString
    End Function
    Public Function AUDIOGetChannels() As Int32
        Return AUDIOGetChannelsW()
    End Function
    ''' <summary>
    ''' Duration is available in two forms: a Single from AUDIOGetDurationW and an Int32 from
    ''' AUDIOGetDurationMillisW. Neither is computed from the other in this class.
    ''' </summary>
    Public Function AUDIOGetDuration() As Single
        Return AUDIOGetDurationW()
    End Function
    Public Function AUDIOGetDurationMillis() As Int32
        Return AUDIOGetDurationMillisW()
    End Function
    ''' <summary>
    ''' File size is Int32, so the largest value it can carry is 2,147,483,647, which is just under
    ''' 2 GiB.
    ''' </summary>
    Public Function AUDIOGetFileSize() As Int32
        Return AUDIOGetFileSizeW()
    End Function
    ''' <summary>
    ''' Error number and error text come from two separate W calls, and nothing is cached here.
    ''' Reading both means two independent reads.
    ''' </summary>
    Public Function AUDIOGetLastErrorNumber() As Int32
        Return AUDIOGetLastErrorNumberW()
    End Function
    Public Function AUDIOGetLastErrorText() As String
        Return AUDIOGetLastErrorTextW().ToString
    End Function
    ''' <summary>
    ''' Returns text from AUDIOGetLastFileW. This class keeps no copy of any path itself.
    ''' </summary>
    Public Function AUDIOGetLastFile() As String
        Return AUDIOGetLastFileW().ToString
    End Function
    Public Function AUDIOGetSampleRate() As Int32
        Return AUDIOGetSampleRateW()
    End Function
    Public Function AUDIOGetVersion() As String
        Return AUDIOGetVersionW().ToString
    End Function

    ''' <summary>
    ''' Mirrors the APE save pair under the AUDIO prefix, and again reduces the W outcome to a
    ''' Boolean with CBool.
    ''' </summary>
    Public Function AUDIOSaveChangesToFile(ByVal fileName As String) As Boolean
        Return CBool(AUDIOSaveChangesToFileW(fileName))
    End Function
    Public Function AUDIOSaveChanges() As Boolean
        Return CBool(AUDIOSaveChangesW())
    End Function

    ''' <summary>
    ''' The AUDIO properties sit beside separate per-format properties for the same fields (for
    ''' example APEAlbum, FLACAlbum and ID3V2Album). This class does not copy values between any of
    ''' them.
    ''' </summary>
    Public Property AUDIOAlbum() As String
        Get
            Return GetAUDIOAlbumW().ToString
        End Get
        Set(ByVal Value As String)
            SetAUDIOAlbumW(Value)
        End Set
    End Property
    Public Property AUDIOArtist() As String
        Get
            Return GetAUDIOArtistW().ToString
        End Get
        Set(ByVal Value As String)
            SetAUDIOArtistW(Value)
        End Set
    End Property
    Public Property AUDIOComment() As String
        Get
            Return GetAUDIOCommentW().ToString
        End Get
        Set(ByVal Value As String)
            SetAUDIOCommentW(Value)
        End Set
    End Property
    Public Property AUDIOGenre() As String
        Get
            Return GetAUDIOGenreW().ToString
        End Get
        Set(ByVal Value As String)
            SetAUDIOGenreW(Value)
        End Set
    End Property
    Public Property AUDIOTitle() As String
        Get
            Return GetAUDIOTitleW().ToString
        End Get
        Set(ByVal Value As String)
            SetAUDIOTitleW(Value)
        End Set
    End Property
    Public Property AUDIOTrack() As String
        Get
            Return GetAUDIOTrackW().ToString
        End Get
        Set(ByVal Value As String)
            SetAUDIOTrackW(Value)
        End Set
    End Property

    ''' <summary>
    ''' Year is a String here as in the other groups, so a value like 1999 is set as "1999".
    ''' </summary>
    Public Property AUDIOYear() As String
        Get
            Return GetAUDIOYearW().ToString
        End Get
        Set(ByVal Value As String)
            SetAUDIOYearW(Value)
        End Set
    End Property

#End Region

#Region "FLACGet..."

    ''' <summary>
    ''' FLAC stream figures are returned without conversion: Int32 for bits, block sizes, frame
    ''' sizes and samples, and Single for the compression ratio.
    ''' </summary>
    Public Function FLACGetBitsPerSample() As Int32
        Return FLACGetBitsPerSampleW()
    End Function
    Public Function FLACGetCompressionRatio() As Single
        Return FLACGetCompressionRatioW()
    End Function
    ''' <summary>
    ''' As with APEGetItemKeys, the keys arrive as one string and are not split here.
    ''' </summary>
    Public Function FLACGetItemKeys() As String
        Return FLACGetItemKeysW().ToString
    End Function
    Public Function FLACGetMaxBlockSize() As Int32
        Return FLACGetMaxBlockSizeW()
    End Function
    Public Function FLACGetMaxFrameSize() As Int32
        Return FLACGetMaxFrameSizeW()
    End Function
    Public Function FLACGetMinBlockSize() As Int32
        Return FLACGetMinBlockSizeW()
    End Function
    Public Function FLACGetMinFrameSize() As Int32
        Return FLACGetMinFrameSizeW()
    End Function

    ''' <summary>
    ''' The sample count is Int32 and cannot exceed 2,147,483,647. For example, at 44,100 samples
    ''' per second that limit is about 48,696 seconds, roughly 13.5 hours.
    ''' </summary>
    Public Function FLACGetSamples() As Int32
        Return FLACGetSamplesW()
    End Function

    Public Function FLACSaveChangesToFile(ByVal fileName As String) As Boolean
        Return CBool(FLACSaveChangesToFileW(fileName))
    End Function
    Public Function FLACSaveChanges() As Boolean
        Return CBool(FLACSaveChangesW())
    End Function

    ''' <summary>
    ''' Uses the same key-based access as APE, with the getter listed first here. SetFLACUserItemW
    ''' receives the key first and the value second.
    ''' </summary>
    Public Function FLACGetUserItem(ByVal itemKey As String) As String
        Return GetFLACUserItemW(itemKey).ToString
    End Function
    Public Sub FLACSetUserItem(ByVal itemKey As String, ByVal value As String)
        SetFLACUserItemW(itemKey, value)
    End Sub

    ''' <summary>
    ''' Every FLAC field is a String, including FLACDate and FLACTrack, so date-like or numeric
    ''' values such as track 7 are passed as text.
    ''' </summary>
    Public Property FLACAlbum() As String
        Get
            Return GetFLACAlbumW().ToString
        End Get
        Set(ByVal Value As String)
            SetFLACAlbumW(Value)
        End Set
    End Property
    Public Property FLACArtist() As String
        Get
            Return GetFLACArtistW().ToString
        End Get
        Set(ByVal Value As String)
            SetFLACArtistW(Value)
        End Set
    End Property
    Public Property FLACComment() As String
        Get
            Return GetFLACCommentW().ToString
        End Get
        Set(ByVal Value As String)
            SetFLACCommentW(Value)
        End Set
    End Property
    Public Property FLACContact() As String
        Get
            Return GetFLACContactW().ToString
        End Get
        Set(ByVal Value As String)
            SetFLACContactW(Value)
        End Set
    End Property
    Public Property FLACCopyright() As String
        Get
            Return GetFLACCopyrightW().ToString
        End Get
        Set(ByVal Value As String)
            SetFLACCopyrightW(Value)
        End Set
    End Property
    Public Property FLACDate() As String
        Get
            Return GetFLACDateW().ToString
        End Get
        Set(ByVal Value As String)
            SetFLACDateW(Value)
        End Set
    End Property
    Public Property FLACDescription() As String
        Get
            Return GetFLACDescriptionW().ToString
        End Get
        Set(ByVal Value As String)
            SetFLACDescriptionW(Value)
        End Set
    End Property
    Public Property FLACGenre() As String
        Get
            Return GetFLACGenreW().ToString
        End Get
        Set(ByVal Value As String)
            SetFLACGenreW(Value)
        End Set
    End Property
    ''' <summary>
    ''' The ISRC value goes through without format checking, like every other setter in this class.
    ''' </summary>
    Public Property FLACISRC() As String
        Get
            Return GetFLACISRCW().ToString
        End Get
        Set(ByVal Value As String)
            SetFLACISRCW(Value)
        End Set
    End Property
    Public Property FLACLicense() As String
        Get
            Return GetFLACLicenseW().ToString
        End Get
        Set(ByVal Value As String)
            SetFLACLicenseW(Value)
        End Set
    End Property
    Public Property FLACLocation() As String
        Get
            Return GetFLACLocationW().ToString
        End Get
        Set(ByVal Value As String)
            SetFLACLocationW(Value)
        End Set
    End Property

    Public Property FLACOrganization() As String
        Get
            Return GetFLACOrganizationW().ToString
        End Get
        Set(ByVal Value As String)
            SetFLACOrganizationW(Value)
        End Set
    End Property

    Public Property FLACPerformer() As String
        Get
            Return GetFLACPerformerW().ToString
        End Get
        Set(ByVal Value As String)
            SetFLACPerformerW(Value)
        End Set
    End Property

    Public Property FLACTitle() As String
        Get
            Return GetFLACTitleW().ToString
        End Get
        Set(ByVal Value As String)
            SetFLACTitleW(Value)
        End Set
    End Property

    Public Property FLACTrack() As String
        Get
            Return GetFLACTrackW().ToString
        End Get
        Set(ByVal Value As String)
            SetFLACTrackW(Value)
        End Set
    End Property

    Public Property FLACVendor() As String
        Get
            Return GetFLACVendorW().ToString
        End Get
        Set(ByVal Value As String)
            SetFLACVendorW(Value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the read-only Get...Version functions of other groups, FLACVersion is a read-write
    ''' property, so assigning it calls SetFLACVersionW.
    ''' </summary>
    Public Property FLACVersion() As String
        Get
            Return GetFLACVersionW().ToString
        End Get
        Set(ByVal Value As String)
            SetFLACVersionW(Value)
        End Set
    End Property


#End Region

#Region "ID3V1..."

    ''' <summary>
    ''' Returns CBool of ID3V1ExistsW. A numeric 0 gives False and any other number gives True.
    ''' </summary>
    Public Function ID3V1Exists() As Boolean
        Return CBool(ID3V1ExistsW())
    End Function


    ''' <summary>
    ''' Nothing checks itemNumber here. Any Short, including a negative one, goes to
    ''' ID3V1GetGenreItemW unchanged.
    ''' </summary>
    Public Function ID3V1GetGenreItem(ByVal itemNumber As Short) As String
        Return ID3V1GetGenreItemW(itemNumber).ToString
    End Function


    ''' <summary>
    ''' The genre count is a Short, so it cannot report more than 32,767.
    ''' </summary>
    Public Function ID3V1GetGenres() As Short
        Return ID3V1GetGenresW()
    End Function


    Public Function ID3V1GetVersion() As String
        Return ID3V1GetVersionW().ToString
    End Function

    Public Function ID3V1RemoveTagFromFile(ByVal fileName As String) As Boolean
        Return CBool(ID3V1RemoveTagFromFileW(fileName))
    End Function
    Public Function ID3V1RemoveTag() As Boolean
        Return CBool(ID3V1RemoveTagW())
    End Function

    Public Function ID3V1SaveChangesToFile(ByVal fileName As String) As Boolean
        Return CBool(ID3V1SaveChangesToFileW(fileName))
    End Function
    Public Function ID3V1SaveChanges() As Boolean
        Return CBool(ID3V1SaveChangesW())
    End Function

    Public Property ID3V1Album() As String
        Get
            Return GetID3V1AlbumW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V1AlbumW(Value)
        End Set
    End Property

    Public Property ID3V1Artist() As String
        Get
            Return GetID3V1ArtistW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V1ArtistW(Value)
        End Set
    End Property

    Public Property ID3V1Comment() As String
        Get
            Return GetID3V1CommentW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V1CommentW(Value)
        End Set
    End Property

    Public Property ID3V1Genre() As String
        Get
            Return GetID3V1GenreW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V1GenreW(Value)
        End Set
    End Property

    ''' <summary>
    ''' This is the only ID3v1 property typed Short. The string ID3V1Genre has its own separate W
    ''' pair, and this class does not keep the two in step.
    ''' </summary>
    Public Property ID3V1GenreID() As Short
        Get
            Return GetID3V1GenreIDW()
        End Get
        Set(ByVal Value As Short)
            SetID3V1GenreIDW(Value)
        End Set
    End Property

    Public Property ID3V1Title() As String
        Get
            Return GetID3V1TitleW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V1TitleW(Value)
        End Set
    End Property
    Public Property ID3V1Track() As String
        Get
            Return GetID3V1TrackW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V1TrackW(Value)
        End Set
    End Property
    Public Property ID3V1Year() As String
        Get
            Return GetID3V1YearW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V1YearW(Value)
        End Set
    End Property

#End Region

#Region "ID3V2..."

    ''' <summary>
    ''' These Delete subs take no index and return no result, so nothing here confirms their effect.
    ''' ID3V2DeletePicture is the only delete that takes an index and reports a Boolean.
    ''' </summary>
    Public Sub ID3V2DeleteComments()
        ID3V2DeleteCommentsW()
    End Sub
    Public Sub ID3V2DeleteLyrics()
        ID3V2DeleteLyricsW()
    End Sub
    Public Function ID3V2DeletePicture(ByVal index As Short) As Boolean
        Return CBool(ID3V2DeletePictureW(index))
    End Function
    Public Sub ID3V2DeletePictures()
        ID3V2DeletePicturesW()
    End Sub

    Public Sub ID3V2DeletePopularimeters()
        ID3V2DeletePopularimetersW()
    End Sub

    Public Sub ID3V2DeleteSyncLyrics()
        ID3V2DeleteSyncLyricsW()
    End Sub
    Public Sub ID3V2DeleteUserFrames()
        ID3V2DeleteUserFramesW()
    End Sub
    Public Sub ID3V2DeleteUserTexts()
        ID3V2DeleteUserTextsW()
    End Sub
    Public Sub ID3V2DeleteUserURLs()
        ID3V2DeleteUserURLsW()
    End Sub


    Public Function ID3V2Exists() As Boolean
        Return CBool(ID3V2ExistsW())
    End Function

    ''' <summary>
    ''' ID3v2 list data follows one scheme: count functions return a Short, and per-item getters
    ''' take a Short index. Indexes pass through unchanged with no bounds check, so whether
    ''' numbering starts at 0 or 1 is left to the W calls.
    ''' </summary>
    Public Function ID3V2GetComment(ByVal index As Short) As String
        Return ID3V2GetCommentW(index).ToString
    End Function

    Public Function ID3V2GetCommentDescription(ByVal index As Short) As String
        Return ID3V2GetCommentDescriptionW(index).ToString
    End Function
    Public Function ID3V2GetCommentLanguage(ByVal index As Short) As String
        Return ID3V2GetCommentLanguageW(index).ToString
    End Function
    ''' <summary>
    ''' The count is a Short, so at most 32,767 can be reported. The same cap applies to every ID3v2
    ''' count function below.
    ''' </summary>
    Public Function ID3V2GetComments() As Short
        Return ID3V2GetCommentsW()
    End Function
    Public Function ID3V2GetLyric(ByVal index As Short) As String
        Return ID3V2GetLyricW(index).ToString
    End Function
    Public Function ID3V2GetLyricDescription(ByVal index As Short) As String
        Return ID3V2GetLyricDescriptionW(index).ToString
    End Function
    Public Function ID3V2GetLyricLanguage(ByVal index As Short) As String
        Return ID3V2GetLyricLanguageW(index).ToString
    End Function
    Public Function ID3V2GetLyrics() As Short
        Return ID3V2GetLyricsW()
    End Function
    ''' <summary>
    ''' Hands the picture index and a target file name to ID3V2GetPictureW and reports the outcome
    ''' through CBool. ID3V2GetPictureArray is the variant that returns bytes instead of taking a
    ''' file name.
    ''' </summary>
    Public Function ID3V2GetPicture(ByVal index As Short, ByVal fileName As String) As Boolean
        Return CBool(ID3V2GetPictureW(index, fileName))
    End Function
    Public Function ID3V2GetPictureArray(ByVal index As Short) As Byte()
        ' Upper bound 0 creates a one-element array, not an empty one, so the W call never
        ' receives Nothing.
        Dim pictureArray(0) As Byte
        ' Any return value of this call is discarded. Only the array variable is used afterwards.
        ID3V2GetPictureArrayW(index, pictureArray)
        ' Returns whatever array pictureArray refers to once the call completes. If the call did
        ' not replace the reference, the caller gets the original one-byte array. Check the length
        ' before treating the result as image data.
        Return pictureArray
    End Function
    Public Function ID3V2GetPictureDescription(ByVal index As Short) As String
        Return ID3V2GetPictureDescriptionW(index).ToString
    End Function
    Public Function ID3V2GetPictureMime(ByVal index As Short) As String
        Return ID3V2GetPictureMimeW(index).ToString
    End Function
    ''' <summary>
    ''' Picture type comes back as a raw Short, not the PictureType enum that ID3V2SetPicture
    ''' accepts. Use CType to compare it with PictureType members.
    ''' </summary>
    Public Function ID3V2GetPictureType(ByVal index As Short) As Short
        Return ID3V2GetPictureTypeW(index)
    End Function
    Public Function ID3V2GetPictures() As Short
        Return ID3V2GetPicturesW()
    End Function
    ''' <summary>
    ''' The counter is read as Int32, while the rating below is a Short.
    ''' </summary>
    Public Function ID3V2GetPopularimeterCounter(ByVal index As Short) As Int32
        Return ID3V2GetPopularimeterCounterW(index)
    End Function

    Public Function ID3V2GetPopularimeterEmail(ByVal index As Short) As String
        Return ID3V2GetPopularimeterEmailW(index).ToString
    End Function
    Public Function ID3V2GetPopularimeterRating(ByVal index As Short) As Short
        Return ID3V2GetPopularimeterRatingW(index)
    End Function
    Public Function ID3V2GetPopularimeters() As Short
        Return ID3V2GetPopularimetersW()
    End Function
    Public Function ID3V2GetSize() As Int32
        Return ID3V2GetSizeW()
    End Function
    Public Function ID3V2GetSyncLyric(ByVal index As Short) As String
        Return ID3V2GetSyncLyricW(index).ToString
    End Function
    ''' <summary>
    ''' Content type comes back as a raw Short. That is the same type ID3V2SetSyncLyric takes for
    ''' contentType, so a value read here can be passed back unchanged.
    ''' </summary>
    Public Function ID3V2GetSyncLyricContentType(ByVal index As Short) As Short
        Return ID3V2GetSyncLyricContentTypeW(index)
    End Function
    Public Function ID3V2GetSyncLyricDescription(ByVal index As Short) As String
        Return ID3V2GetSyncLyricDescriptionW(index).ToString
    End Function
    Public Function ID3V2GetSyncLyricLanguage(ByVal index As Short) As String
        Return ID3V2GetSyncLyricLanguageW(index).ToString
    End Function
    ''' <summary>
    ''' Time format is likewise a raw Short and matches the timeStampFormat parameter of
    ''' ID3V2SetSyncLyric.
    ''' </summary>
    Public Function ID3V2GetSyncLyricTimeFormat(ByVal index As Short) As Short
        Return ID3V2GetSyncLyricTimeFormatW(index)
    End Function
    Public Function ID3V2GetSyncLyrics() As Short
        Return ID3V2GetSyncLyricsW()
    End Function
    ''' <summary>
    ''' User frames carry a language but no description. User texts and URLs carry a description but
    ''' no language, and their setters below follow the same split.
    ''' </summary>
    Public Function ID3V2GetUserFrame(ByVal index As Short) As String
        Return ID3V2GetUserFrameW(index).ToString
    End Function
    Public Function ID3V2GetUserFrameLanguage(ByVal index As Short) As String
        Return ID3V2GetUserFrameLanguageW(index).ToString
    End Function
    Public Function ID3V2GetUserFrames() As Short
        Return ID3V2GetUserFramesW()
    End Function
    Public Function ID3V2GetUserText(ByVal index As Short) As String
        Return ID3V2GetUserTextW(index).ToString
    End Function
    Public Function ID3V2GetUserTextDescription(ByVal index As Short) As String
        Return ID3V2GetUserTextDescriptionW(index).ToString
    End Function
    Public Function ID3V2GetUserTexts() As Short
        Return ID3V2GetUserTextsW()
    End Function
    Public Function ID3V2GetUserURL(ByVal index As Short) As String
        Return ID3V2GetUserURLW(index).ToString
    End Function
    Public Function ID3V2GetUserURLDescription(ByVal index As Short) As String
        Return ID3V2GetUserURLDescriptionW(index).ToString
    End Function
    Public Function ID3V2GetUserURLs() As Short
        Return ID3V2GetUserURLsW()
    End Function

    ''' <summary>
    ''' ID3v2 version text comes through ToString, like the version getters of the other groups.
    ''' </summary>
    Public Function ID3V2GetVersion() As String
        Return ID3V2GetVersionW().ToString
    End Function
    Public Function ID3V2RemoveTagFromFile(ByVal fileName As String) As Boolean
        Return CBool(ID3V2RemoveTagFromFileW(fileName))
    End Function
    Public Function ID3V2RemoveTag() As Boolean
        Return CBool(ID3V2RemoveTagW())
    End Function
    Public Function ID3V2SaveChangesToFile(ByVal fileName As String) As Boolean
        Return CBool(ID3V2SaveChangesToFileW(fileName))
    End Function
    Public Function ID3V2SaveChanges() As Boolean
        Return CBool(ID3V2SaveChangesW())
    End Function

    ''' <summary>
    ''' Indexed ID3v2 setters take the index first and report success through CBool. Language,
    ''' description and text pass through untouched, so a language code is sent exactly as given,
    ''' whatever its length.
    ''' </summary>
    Public Function ID3V2SetComment(ByVal index As Short, ByVal language As String, ByVal description As String, ByVal text As String) As Boolean
        Return CBool(ID3V2SetCommentW(index, language, description, text))
    End Function
    Public Function ID3V2SetLyric(ByVal index As Short, ByVal language As String, ByVal description As String, ByVal text As String) As Boolean
        Return CBool(ID3V2SetLyricW(index, language, description, text))
    End Function
    ''' <summary>
    ''' The argument order differs from the other setters: file name and description come before the
    ''' index. pictureType and asLink are enums that are converted to Short before the call.
    ''' </summary>
    Public Function ID3V2SetPicture(ByVal fileName As String, ByVal description As String, ByVal index As Short, ByVal pictureType As PictureType, ByVal asLink As PictureLink) As Boolean
        ' CShort uses each enum's underlying value. An underlying value outside -32,768 to 32,767
        ' raises OverflowException here, before the W call runs.
        Return CBool(ID3V2SetPictureW(fileName, description, index, CShort(pictureType), CShort(asLink)))
    End Function
    ''' <summary>
    ''' This in-memory variant takes the image bytes directly and has no asLink argument; only
    ''' pictureType goes through CShort. No length or Nothing check is made on byteArray here.
    ''' </summary>
    Public Function ID3V2SetPictureArray(ByVal byteArray() As Byte, ByVal description As String, ByVal index As Short, ByVal pictureType As PictureType) As Boolean
        Return CBool(ID3V2SetPictureArrayW(byteArray, description, index, CShort(pictureType)))
    End Function
    ''' <summary>
    ''' rating is a Short, but counter is a String even though ID3V2GetPopularimeterCounter returns
    ''' Int32. A value of 42 read back must be passed here as "42", for example via CStr.
    ''' </summary>
    Public Function ID3V2SetPopularimeter(ByVal index As Short, ByVal email As String, ByVal rating As Short, ByVal counter As String) As Boolean
        Return CBool(ID3V2SetPopularimeterW(index, email, rating, counter))
    End Function
    ''' <summary>
    ''' Six arguments in a fixed order: index, language, description, text, then the two Short
    ''' codes. The codes are forwarded without any range check.
    ''' </summary>
    Public Function ID3V2SetSyncLyric(ByVal index As Short, ByVal language As String, ByVal description As String, ByVal text As String, ByVal contentType As Short, ByVal timeStampFormat As Short) As Boolean
        Return CBool(ID3V2SetSyncLyricW(index, language, description, text, contentType, timeStampFormat))
    End Function
    ''' <summary>
    ''' language comes before text, matching ID3V2GetUserFrameLanguage and ID3V2GetUserFrame.
    ''' </summary>
    Public Function ID3V2SetUserFrame(ByVal index As Short, ByVal language As String, ByVal text As String) As Boolean
        Return CBool(ID3V2SetUserFrameW(index, language, text))
    End Function
    ''' <summary>
    ''' description comes before text, matching the user text getters.
    ''' </summary>
    Public Function ID3V2SetUserText(ByVal index As Short, ByVal description As String, ByVal text As String) As Boolean
        Return CBool(ID3V2SetUserTextW(index, description, text))
    End Function
    ''' <summary>
    ''' Same argument shape as ID3V2SetUserText: index, description, then the URL text.
    ''' </summary>
    Public Function ID3V2SetUserURL(ByVal index As Short, ByVal description As String, ByVal text As String) As Boolean
        Return CBool(ID3V2SetUserURLW(index, description, text))
    End Function
    ''' <summary>
    ''' Neither text-format sub takes arguments or returns a value. This class has no getter for the
    ''' setting, so the current choice cannot be read back here.
    ''' </summary>
    Public Sub ID3V2SetTextFormatToAnsi()
        ID3V2SetTextFormatToAnsiW()
    End Sub
    Public Sub ID3V2SetTextFormatToUnicode()
        ID3V2SetTextFormatToUnicodeW()
    End Sub
    ''' <summary>
    ''' The ID3v2 properties that follow use the same get/set forwarding. All are Strings except
    ''' ID3V2PlayCounter.
    ''' </summary>
    Public Property ID3V2Album() As String
        Get
            Return GetID3V2AlbumW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2AlbumW(Value)
        End Set
    End Property
    Public Property ID3V2Artist() As String
        Get
            Return GetID3V2ArtistW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2ArtistW(Value)
        End Set
    End Property
    Public Property ID3V2ArtistURL() As String
        Get
            Return GetID3V2ArtistURLW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2ArtistURLW(Value)
        End Set
    End Property
    Public Property ID3V2AudiofileURL() As String
        Get
            Return GetID3V2AudiofileURLW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2AudiofileURLW(Value)
        End Set
    End Property
    Public Property ID3V2AudiosourceURL() As String
        Get
            Return GetID3V2AudiosourceURLW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2AudiosourceURLW(Value)
        End Set
    End Property
    Public Property ID3V2BeatsPerMinute() As String
        Get
            Return GetID3V2BeatsPerMinuteW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2BeatsPerMinuteW(Value)
        End Set
    End Property
    Public Property ID3V2Category() As String
        Get
            Return GetID3V2CategoryW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2CategoryW(Value)
        End Set
    End Property

    Public Property ID3V2CommercialURL() As String
        Get
            Return GetID3V2CommercialURLW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2CommercialURLW(Value)
        End Set
    End Property
    Public Property ID3V2Composer() As String
        Get
            Return GetID3V2ComposerW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2ComposerW(Value)
        End Set
    End Property
    Public Property ID3V2Conductor() As String
        Get
            Return GetID3V2ConductorW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2ConductorW(Value)
        End Set
    End Property
    Public Property ID3V2Copyright() As String
        Get
            Return GetID3V2CopyrightW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2CopyrightW(Value)
        End Set
    End Property

    Public Property ID3V2CopyrightURL() As String
        Get
            Return GetID3V2CopyrightURLW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2CopyrightURLW(Value)
        End Set
    End Property

    Public Property ID3V2Date() As String
        Get
            Return GetID3V2DateW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2DateW(Value)
        End Set
    End Property
    Public Property ID3V2Encoder() As String
        Get
            Return GetID3V2EncoderW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2EncoderW(Value)
        End Set
    End Property
    Public Property ID3V2EncodingSettings() As String
        Get
            Return GetID3V2EncodingSettingsW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2EncodingSettingsW(Value)
        End Set
    End Property

    Public Property ID3V2FileOwner() As String
        Get
            Return GetID3V2FileOwnerW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2FileOwnerW(Value)
        End Set
    End Property

    Public Property ID3V2FileType() As String
        Get
            Return GetID3V2FileTypeW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2FileTypeW(Value)
        End Set
    End Property

    Public Property ID3V2Genre() As String
        Get
            Return GetID3V2GenreW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2GenreW(Value)
        End Set
    End Property

    Public Property ID3V2ISRC() As String
        Get
            Return GetID3V2ISRCW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2ISRCW(Value)
        End Set
    End Property

    Public Property ID3V2InetRadioName() As String
        Get
            Return GetID3V2InetRadioNameW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2InetRadioNameW(Value)
        End Set
    End Property
    Public Property ID3V2InetRadioOwner() As String
        Get
            Return GetID3V2InetRadioOwnerW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2InetRadioOwnerW(Value)
        End Set
    End Property
    Public Property ID3V2InitialKey() As String
        Get
            Return GetID3V2InitialKeyW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2InitialKeyW(Value)
        End Set
    End Property
    Public Property ID3V2Interpreted() As String
        Get
            Return GetID3V2InterpretedW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2InterpretedW(Value)
        End Set
    End Property
    Public Property ID3V2Language() As String
        Get
            Return GetID3V2LanguageW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2LanguageW(Value)
        End Set
    End Property
    ''' <summary>
    ''' Length is a String, not a number, so the caller must format a length as text before setting
    ''' it.
    ''' </summary>
    Public Property ID3V2Length() As String
        Get
            Return GetID3V2LengthW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2LengthW(Value)
        End Set
    End Property
    Public Property ID3V2MediaType() As String
        Get
            Return GetID3V2MediaTypeW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2MediaTypeW(Value)
        End Set
    End Property
    Public Property ID3V2Orchestra() As String
        Get
            Return GetID3V2OrchestraW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2OrchestraW(Value)
        End Set
    End Property
    Public Property ID3V2OriginalAlbum() As String
        Get
            Return GetID3V2OriginalAlbumW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2OriginalAlbumW(Value)
        End Set
    End Property
    Public Property ID3V2OriginalArtist() As String
        Get
            Return GetID3V2OriginalArtistW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2OriginalArtistW(Value)
        End Set
    End Property
    Public Property ID3V2OriginalFilename() As String
        Get
            Return GetID3V2OriginalFilenameW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2OriginalFilenameW(Value)
        End Set
    End Property

    Public Property ID3V2OriginalReleaseYear() As String
        Get
            Return GetID3V2OriginalReleaseYearW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2OriginalReleaseYearW(Value)
        End Set
    End Property
    Public Property ID3V2OriginalTextwriter() As String
        Get
            Return GetID3V2OriginalTextwriterW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2OriginalTextwriterW(Value)
        End Set
    End Property
    Public Property ID3V2PartofSet() As String
        Get
            Return GetID3V2PartofSetW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2PartofSetW(Value)
        End Set
    End Property

    Public Property ID3V2PaymentURL() As String
        Get
            Return GetID3V2PaymentURLW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2PaymentURLW(Value)
        End Set
    End Property
    ''' <summary>
    ''' This is the only ID3v2 property typed Int32. Values above 2,147,483,647 cannot be set or
    ''' returned through it.
    ''' </summary>
    Public Property ID3V2PlayCounter() As Int32
        Get
            Return GetID3V2PlayCounterW()
        End Get
        Set(ByVal Value As Int32)
            SetID3V2PlayCounterW(Value)
        End Set
    End Property
    Public Property ID3V2PlaylistDelay() As String
        Get
            Return GetID3V2PlaylistDelayW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2PlaylistDelayW(Value)
        End Set
    End Property

    Public Property ID3V2Publisher() As String
        Get
            Return GetID3V2PublisherW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2PublisherW(Value)
        End Set
    End Property
    Public Property ID3V2PublisherURL() As String
        Get
            Return GetID3V2PublisherURLW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2PublisherURLW(Value)
        End Set
    End Property
    Public Property ID3V2RadiostationURL() As String
        Get
            Return GetID3V2RadiostationURLW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2RadiostationURLW(Value)
        End Set
    End Property
    Public Property ID3V2RecordingDate() As String
        Get
            Return GetID3V2RecordingDateW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2RecordingDateW(Value)
        End Set
    End Property
    Public Property ID3V2RecordingTime() As String
        Get
            Return GetID3V2RecordingTimeW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2RecordingTimeW(Value)
        End Set
    End Property
    Public Property ID3V2Subtitle() As String
        Get
            Return GetID3V2SubtitleW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2SubtitleW(Value)
        End Set
    End Property

    Public Property ID3V2TextWriter() As String
        Get
            Return GetID3V2TextWriterW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2TextWriterW(Value)
        End Set
    End Property

    Public Property ID3V2Time() As String
        Get
            Return GetID3V2TimeW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2TimeW(Value)
        End Set
    End Property

    Public Property ID3V2Title() As String
        Get
            Return GetID3V2TitleW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2TitleW(Value)
        End Set
    End Property

    Public Property ID3V2Track() As String
        Get
            Return GetID3V2TrackW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2TrackW(Value)
        End Set
    End Property
    Public Property ID3V2Year() As String
        Get
            Return GetID3V2YearW().ToString
        End Get
        Set(ByVal Value As String)
            SetID3V2YearW(Value)
        End Set
    End Property
#End Region

#Region "LYRICS..."

    ''' <summary>
    ''' The Lyrics group combines Exists, size, start-position and version reads with the same
    ''' Remove and Save pairs as the other tag groups.
    ''' </summary>
    Public Function LYRICSExists() As Boolean
        Return CBool(LYRICSExistsW())
    End Function

    Public Function LYRICSGetSize() As Int32
        Return LYRICSGetSizeW()
    End Function

    ''' <summary>
    ''' The start position is an Int32 returned unchanged, as is the size from LYRICSGetSize.
    ''' </summary>
    Public Function LYRICSGetStartPosition() As Int32
        Return LYRICSGetStartPositionW()
    End Function

    Public Function LYRICSGetVersion() As String
        Return LYRICSGetVersionW().ToString
    End Function

    Public Function LYRICSRemoveTagFromFile(ByVal fileName As String) As Boolean
        Return CBool(LYRICSRemoveTagFromFileW(fileName))
    End Function

    Public Function LYRICSRemoveTag() As Boolean
        Return CBool(LYRICSRemoveTagW())
    End Function

    Public Function LYRICSSaveChangesToFile(ByVal fileName As String) As Boolean
        Return CBool(LYRICSSaveChangesToFileW(fileName))
    End Function
    Public Function LYRICSSaveChanges() As Boolean
        Return CBool(LYRICSSaveChangesW())
    End Function

    Public Property LYRICSAlbum() As String
        Get
            Return GetLYRICSAlbumW().ToString
        End Get
        Set(ByVal Value As String)
            SetLYRICSAlbumW(Value)
        End Set
    End Property
    Public Property LYRICSArtist() As String
        Get
            Return GetLYRICSArtistW().ToString
        End Get
        Set(ByVal Value As String)
            SetLYRICSArtistW(Value)
        End Set
    End Property
    Public Property LYRICSAuthor() As String
        Get
            Return GetLYRICSAuthorW().ToString
        End Get
        Set(ByVal Value As String)
            SetLYRICSAuthorW(Value)
        End Set
    End Property
    Public Property LYRICSGenre() As String
        Get
            Return GetLYRICSGenreW().ToString
        End Get
        Set(ByVal Value As String)
            SetLYRICSGenreW(Value)
        End Set
    End Property
    ''' <summary>
    ''' The image link is plain text and is forwarded with no format check.
    ''' </summary>
    Public Property LYRICSImageLink() As String
        Get
            Return GetLYRICSImageLinkW().ToString
        End Get
        Set(ByVal Value As String)
            SetLYRICSImageLinkW(Value)
        End Set
    End Property

    Public Property LYRICSIndication() As String
        Get
            Return GetLYRICSIndicationW().ToString
        End Get
        Set(ByVal Value As String)
            SetLYRICSIndicationW(Value)
        End Set
    End Property

    Public Property LYRICSInformation() As String
        Get
            Return GetLYRICSInformationW().ToString
        End Get
        Set(ByVal Value As String)
            SetLYRICSInformationW(Value)
        End Set
    End Property

    ''' <summary>
    ''' The whole lyric body goes through one String property. This class sets no length limit.
    ''' </summary>
    Public Property LYRICSLyrics() As String
        Get
            Return GetLYRICSLyricsW().ToString
        End Get
        Set(ByVal Value As String)
            SetLYRICSLyricsW(Value)
        End Set
    End Property
    Public Property LYRICSTitle() As String
        Get
            Return GetLYRICSTitleW().ToString
        End Get
        Set(ByVal Value As String)
            SetLYRICSTitleW(Value)
        End Set
    End Property

#End Region

#Region "MONKEY..."

    ''' <summary>
    ''' The MONKEY members are read-only. This class offers no setters or Save call for them.
    ''' </summary>
    Public Function MONKEYGetBits() As Int32
        Return MONKEYGetBitsW()
    End Function
    Public Function MONKEYGetCompression() As String
        Return MONKEYGetCompressionW().ToString
    End Function
    ''' <summary>
    ''' Ratio and peak are returned as Single, while bits, frames, samples and samples per frame are
    ''' Int32.
    ''' </summary>
    Public Function MONKEYGetCompressionRatio() As Single
        Return MONKEYGetCompressionRatioW()
    End Function
    Public Function MONKEYGetFrames() As Int32
        Return MONKEYGetFramesW()
    End Function
    Public Function MONKEYGetPeak() As Single
        Return MONKEYGetPeakW()
    End Function
    Public Function MONKEYGetSamples() As Int32
        Return MONKEYGetSamplesW()
    End Function

    Public Function MONKEYGetSamplesPerFrame() As Int32
        Return MONKEYGetSamplesPerFrameW()
    End Function

#End Region

#Region "MP4.."

    ''' <summary>
    ''' The count is an Int32, but MP4LoadPicture and MP4GetPictureArray take a Short index. Only
    ''' positions up to 32,767 can be addressed through them.
    ''' </summary>
    Public Function MP4GetPictureCount() As Int32
        Return MP4GetPictureCountW()
    End Function
    ''' <summary>
    ''' Takes the file name first and the index second, the reverse of ID3V2GetPicture. The outcome
    ''' is reduced with CBool.
    ''' </summary>
    Public Function MP4LoadPicture(ByVal fileName As String, ByVal index As Short) As Boolean
        Return CBool(MP4LoadPictureW(fileName, index))
    End Function
    ''' <summary>
    ''' Uses the same one-element-array pattern as ID3V2GetPictureArray. A returned length of 1 has
    ''' the same two possible meanings.
    ''' </summary>
    Public Function MP4GetPictureArray(ByVal index As Short) As Byte()
        Dim pictureArray(0) As Byte
        MP4GetPictureArrayW(index, pictureArray)
        Return pictureArray
    End Function

    ''' <summary>
    ''' MP4 fields are all Strings, including MP4Compilation, MP4CDSetNumber and MP4BeatsPerMinute,
    ''' so flags and numbers are passed as text.
    ''' </summary>
    Public Property MP4Album() As String
        Get
            Return GetMP4AlbumW().ToString
        End Get
        Set(ByVal Value As String)
            SetMP4AlbumW(Value)
        End Set
    End Property


    Public Property MP4Artist() As String
        Get
            Return GetMP4ArtistW().ToString
        End Get
        Set(ByVal Value As String)
            SetMP4ArtistW(Value)
        End Set
    End Property

    Public Property MP4Author() As String
        Get
            Return GetMP4AuthorW().ToString
        End Get
        Set(ByVal Value As String)
            SetMP4AuthorW(Value)
        End Set
    End Property

    Public Property MP4BeatsPerMinute() As String
        Get
            Return GetMP4BeatsPerMinuteW().ToString
        End Get
        Set(ByVal Value As String)
            SetMP4BeatsPerMinuteW(Value)
        End Set
    End Property

    Public Property MP4CDSetNumber() As String
        Get
            Return GetMP4CDSetNumberW().ToString
        End Get
        Set(ByVal Value As String)
            SetMP4CDSetNumberW(Value)
        End Set
    End Property

    Public Property MP4Comment() As String
        Get
            Return GetMP4CommentW().ToString
        End Get
        Set(ByVal Value As String)
            SetMP4CommentW(Value)
        End Set
    End Property

    Public Property MP4Compilation() As String
        Get
            Return GetMP4CompilationW().ToString
        End Get
        Set(ByVal Value As String)
            SetMP4CompilationW(Value)
        End Set
    End Property

    Public Property MP4Composer() As String
        Get
            Return GetMP4ComposerW().ToString
        End Get
        Set(ByVal Value As String)
            SetMP4ComposerW(Value)
        End Set
    End Property

    Public Property MP4Copyright() As String
        Get
            Return GetMP4CopyrightW().ToString
        End Get
        Set(ByVal Value As String)
            SetMP4CopyrightW(Value)
        End Set
    End Property

    Public Property MP4Date() As String
        Get
            Return GetMP4DateW().ToString
        End Get
        Set(ByVal Value As String)
            SetMP4DateW(Value)
        End Set
    End Property
    Public Property MP4Description() As String
        Get
            Return GetMP4DescriptionW().ToString
        End Get
        Set(ByVal Value As String)
            SetMP4DescriptionW(Value)
        End Set
    End Property

#End Region

#Region "OGG..."

    ''' <summary>
    ''' OGG has only a parameterless save: there is no ToFile variant, Exists or Remove call in this
    ''' class.
    ''' </summary>
    Public Function OGGSaveChanges() As Boolean
        Return CBool(OGGSaveChangesW())
    End Function

    ''' <summary>
    ''' The OGG properties forward text both ways with no checks, like the other groups.
    ''' </summary>
    Public Property OGGAlbum() As String
        Get
            Return GetOGGAlbumW().ToString
        End Get
        Set(ByVal Value As String)
            SetOGGAlbumW(Value)
        End Set
    End Property
    Public Property OGGArtist() As String
        Get
            Return GetOGGArtistW().ToString
        End Get
        Set(ByVal Value As String)
            SetOGGArtistW(Value)
        End Set
    End Property
    Public Property OGGComment() As String
        Get
            Return GetOGGCommentW().ToString
        End Get
        Set(ByVal Value As String)
            SetOGGCommentW(Value)
        End Set
    End Property
    Public Property OGGDate() As String
        Get
            Return GetOGGDateW().ToString
        End Get
        Set(ByVal Value As String)
            SetOGGDateW(Value)
        End Set
    End Property
    Public Property OGGGenre() As String
        Get
            Return GetOGGGenreW().ToString
        End Get
        Set(ByVal Value As String)
            SetOGGGenreW(Value)
        End Set
    End Property
    Public Property OGGTitle() As String
        Get
            Return GetOGGTitleW().ToString
        End Get
        Set(ByVal Value As String)
            SetOGGTitleW(Value)
        End Set
    End Property

#End Region

#Region "WMA..."

    ''' <summary>
    ''' WMA also has only a parameterless save, with no ToFile, Exists or Remove counterpart in this
    ''' class.
    ''' </summary>
    Public Function WMASaveChanges() As Boolean
        Return CBool(WMASaveChangesW())
    End Function

    Public Property WMAAlbum() As String
        Get
            Return GetWMAAlbumW().ToString
        End Get
        Set(ByVal Value As String)
            SetWMAAlbumW(Value)
        End Set
    End Property
    Public Property WMAArtist() As String
        Get
            Return GetWMAArtistW().ToString
        End Get
        Set(ByVal Value As String)
            SetWMAArtistW(Value)
        End Set
    End Property
    ''' <summary>
    ''' Beats per minute is a String here, as in the ID3v2 and MP4 groups, so a tempo of 120 is set
    ''' as "120".
    ''' </summary>
    Public Property WMABeatsPerMinute() As String
        Get
            Return GetWMABeatsPerMinuteW().ToString
        End Get
        Set(ByVal Value As String)
            SetWMABeatsPerMinuteW(Value)
        End Set
    End Property
    Public Property WMAComment() As String
        Get
            Return GetWMACommentW().ToString
        End Get
        Set(ByVal Value As String)
            SetWMACommentW(Value)
        End Set
    End Property
    Public Property WMAGenre() As String
        Get
            Return GetWMAGenreW().ToString
        End Get
        Set(ByVal Value As String)
            SetWMAGenreW(Value)
        End Set
    End Property
    Public Property WMATitle() As String
        Get
            Return GetWMATitleW().ToString
        End Get
        Set(ByVal Value As String)
            SetWMATitleW(Value)
        End Set
    End Property
    ''' <summary>
    ''' Year is a String, so a value like 2001 travels as the text "2001".
    ''' </summary>
    Public Property WMAYear() As String
        Get
            Return GetWMAYearW().ToString
        End Get
        Set(ByVal Value As String)
            SetWMAYearW(Value)
        End Set
    End Property

#End Region

End Class
