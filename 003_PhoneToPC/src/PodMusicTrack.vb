' Holds the metadata of one media item read from a device, along with its transfer state, and
' derives from it the values a list view shows. The media category comes from a rule picked by
' databaseOrigin. That result is cached in _cachedMediaType, which hasVideo and hasAudioOnly read,
' and through them imageIndexForListItem and StatusImage. For file access, getLocalFilePath either
' pulls an iPhone file into a temp copy kept in _cachedLocalFilePath or builds a path on the
' mounted drive, and copyFileToPath reuses that temp copy when one exists. Option Compare Text
' makes every = between strings here ignore case, so a FileType of "Song" still matches "song".
Option Compare Text

''' <summary>
''' Fields are public and filled in by whichever reader builds the track. The cached values below
''' are computed from them on first use and never reset, so set them before reading MediaType or
''' calling getLocalFilePath.
''' </summary>
Public Class PodMusicTrack
    Public parentDevice As PodObject
    Public databaseOrigin As P2PDATABASETYPE
    ''' <summary>
    ''' PodPlaylist.TrackList matches this against each entry of a playlist's trackIDs to find the
    ''' playlist's tracks.
    ''' </summary>
    Public TrackIDNum As Long = 0
    ''' <summary>The iTunesDB's 64-bit ID of the track, by which its ArtworkDB names it.</summary>
    Public dbid As Long = 0
    Public MasterListIDNum As String
    Private _name As String = ""
    Private _artist As String = ""
    Private _composer As String = ""
    Private _album As String = ""
    Private _genre As String = ""
    Public TrackNumberInAlbum As Integer = 0
    Public TotalTracksInAlbum As Integer = 0
    Public disc_number As Integer = 0
    Public disc_count As Integer = 0
    Public Year As UInt32 = 0
    Public Comment As String = ""
    ''' <summary>
    ''' Read only when databaseOrigin is iTunesDB or MediaLibrarySqlite; a code with no case in
    ''' MediaTypeForITunesDB falls back to movie_flag.
    ''' </summary>
    Public mediaTypeInt As UInt32
    Public movie_flag As Byte
    ''' <summary>
    ''' Path of the file on the device, with "/" separators; both getLocalFilePath and
    ''' copyFileToPath start from it.
    ''' </summary>
    Public FileSource As String = ""
    ''' <summary>
    ''' Only the PurchasesFolder origin reads this, through MediaTypeForPurchasesFolder.
    ''' </summary>
    Private _filetype As String = ""
    Public bitrate As Integer = 0
    Public sampleRate As Integer = 0
    Public byteSize As UInt64 = 0
    Public Stars As Byte = 0
    Public playCount As UInt32 = 0
    Public timeInMillis As Int64 = 0
    Public itunesTrackID As Integer = 0
    Public dateAdded As Date
    Public isProtected As Boolean = False
    Public isPurchased As Boolean = False
    Private _isChecked As Boolean = False
    Public isTransfered As Boolean = False
    Public isAlreadyOnPC As Boolean = False
    Public PCLocation As String 'location on disk if here
    Public genre_id As Long
    Public category_id As Long
    Public album_pid As Long
    Public artist_pid As Long
    Public composer_pid As Long
    Public location_kind As Integer
    Public iTunesXMLTrackData As Dictionary(Of String, Object)
    Public iiTrack As iTunesLib.IITTrack
    Public retryCount As Integer = 0
    Public relativeVolume As Long = 0
    Public BPM As Long = 0

    ''' <summary>
    ''' Only MediaTypeForItunesLibraryItlp reads these flags; any value other than TRUE, including
    ''' the UNKNOWN default, counts as not set.
    ''' </summary>
    Public flag_isPodcast As P2PFLAGVALUE = P2PFLAGVALUE.P2PFLAGVALUE_UNKNOWN
    Public flag_isAudiobook As P2PFLAGVALUE = P2PFLAGVALUE.P2PFLAGVALUE_UNKNOWN
    Public flag_isMusic As P2PFLAGVALUE = P2PFLAGVALUE.P2PFLAGVALUE_UNKNOWN
    Public flag_isMovie As P2PFLAGVALUE = P2PFLAGVALUE.P2PFLAGVALUE_UNKNOWN
    Public flag_isRingtone As P2PFLAGVALUE = P2PFLAGVALUE.P2PFLAGVALUE_UNKNOWN
    Public flag_isTVShow As P2PFLAGVALUE = P2PFLAGVALUE.P2PFLAGVALUE_UNKNOWN
    Public flag_isMusicVideo As P2PFLAGVALUE = P2PFLAGVALUE.P2PFLAGVALUE_UNKNOWN

    Public item_artist_pid As Long
    Public base_location_id As Long
    Public location_kind_id As Long
    Public media_type As Integer
    Public fileNameOnDevice As String
    Public artwork_cache_id As Long
    Public audio_format As Integer
    Public lyrics As String
    Public fileExtension As String
    Public artworkFilePath As String
    Public inPurchasesFolder As Boolean = False

    ''' <summary>
    ''' Unknown doubles as "not yet computed", so a track whose rule yields Unknown is worked out
    ''' again on every MediaType read.
    ''' </summary>
    Private _cachedMediaType As P2PMEDIATYPE = P2PMEDIATYPE.P2PMEDIATYPE_Unknown

    ''' <summary>
    ''' Only links the track to its device and records which source it was read from; that origin
    ''' later picks the media type rule.
    ''' </summary>
    Sub New(ByRef device As PodObject, ByVal dbOrigin As P2PDATABASETYPE)
        parentDevice = device
        databaseOrigin = dbOrigin
    End Sub

    ''' <summary>
    ''' Maps the numeric code straight to a category, e.g. 33 gives MusicVideo and both 4 and 6 give
    ''' Podcast. An unlisted code such as 0 gives Movie when movie_flag is 1 and Music otherwise, so
    ''' this never returns Unknown.
    ''' </summary>
    Private Function MediaTypeForITunesDB() As P2PMEDIATYPE
        Select Case mediaTypeInt
            Case 1
                Return P2PMEDIATYPE.P2PMEDIATYPE_Music
            Case 2
                Return P2PMEDIATYPE.P2PMEDIATYPE_Movie
            Case 4, 6
                Return P2PMEDIATYPE.P2PMEDIATYPE_Podcast
            Case 8
                Return P2PMEDIATYPE.P2PMEDIATYPE_AudioBook
            Case 33
                Return P2PMEDIATYPE.P2PMEDIATYPE_MusicVideo
            Case 64
                Return P2PMEDIATYPE.P2PMEDIATYPE_TvShow
            Case Else
                If movie_flag = 1 Then
                    Return P2PMEDIATYPE.P2PMEDIATYPE_Movie
                Else
                    Return P2PMEDIATYPE.P2PMEDIATYPE_Music
                End If
        End Select
    End Function
    ''' <summary>
    ''' Returns Unknown only for a Nothing FileType. "song", "tv-episode", "book" and "music-video"
    ''' must match whole, ignoring case. Contains("movie") is a case-sensitive substring test, so
    ''' "feature-movie" gives Movie. Anything else falls back to Music.
    ''' </summary>
    Private Function MediaTypeForPurchasesFolder() As P2PMEDIATYPE
        If FileType Is Nothing Then Return P2PMEDIATYPE.P2PMEDIATYPE_Unknown
        If FileType = "song" Then Return P2PMEDIATYPE.P2PMEDIATYPE_Music
        If FileType = "tv-episode" Then Return P2PMEDIATYPE.P2PMEDIATYPE_TvShow
        If FileType = "book" Then Return P2PMEDIATYPE.P2PMEDIATYPE_AudioBook
        If FileType = "music-video" Then Return P2PMEDIATYPE.P2PMEDIATYPE_MusicVideo
        If FileType.Contains("movie") Then Return P2PMEDIATYPE.P2PMEDIATYPE_Movie
        Return P2PMEDIATYPE.P2PMEDIATYPE_Music
    End Function
    ''' <summary>
    ''' Uses the same numeric codes and movie_flag fallback as the iTunesDB rule.
    ''' </summary>
    Private Function MediaTypeForMediaLibrarySQLiteDB() As P2PMEDIATYPE
        Return MediaTypeForITunesDB()
    End Function
    ''' <summary>
    ''' The first TRUE flag wins in the order tested, so a track flagged both audiobook and podcast
    ''' is an AudioBook; with no TRUE flag the result is Music.
    ''' </summary>
    Private Function MediaTypeForItunesLibraryItlp() As P2PMEDIATYPE
        If flag_isAudiobook = P2PFLAGVALUE.P2PFLAGVALUE_TRUE Then Return P2PMEDIATYPE.P2PMEDIATYPE_AudioBook
        If flag_isPodcast = P2PFLAGVALUE.P2PFLAGVALUE_TRUE Then Return P2PMEDIATYPE.P2PMEDIATYPE_Podcast
        If flag_isMusicVideo = P2PFLAGVALUE.P2PFLAGVALUE_TRUE Then Return P2PMEDIATYPE.P2PMEDIATYPE_MusicVideo
        If flag_isRingtone = P2PFLAGVALUE.P2PFLAGVALUE_TRUE Then Return P2PMEDIATYPE.P2PMEDIATYPE_Ringtone
        If flag_isTVShow = P2PFLAGVALUE.P2PFLAGVALUE_TRUE Then Return P2PMEDIATYPE.P2PMEDIATYPE_TvShow
        If flag_isMovie = P2PFLAGVALUE.P2PFLAGVALUE_TRUE Then Return P2PMEDIATYPE.P2PMEDIATYPE_Movie
        If flag_isMusic = P2PFLAGVALUE.P2PFLAGVALUE_TRUE Then Return P2PMEDIATYPE.P2PMEDIATYPE_Music
        Return P2PMEDIATYPE.P2PMEDIATYPE_Music
    End Function
    ''' <summary>
    ''' Worked out once per track and then served from _cachedMediaType. The RingtonesFolder origin
    ''' reads no field at all, and an origin with no case stays Unknown.
    ''' </summary>
    ReadOnly Property MediaType() As P2PMEDIATYPE
        Get
            If _cachedMediaType = P2PMEDIATYPE.P2PMEDIATYPE_Unknown Then
                Select Case Me.databaseOrigin
                    Case P2PDATABASETYPE.P2PDATABASETYPE_iTunesDB
                        _cachedMediaType = MediaTypeForITunesDB()
                    Case P2PDATABASETYPE.P2PDATABASETYPE_PurchasesFolder
                        _cachedMediaType = MediaTypeForPurchasesFolder()
                    Case P2PDATABASETYPE.P2PDATABASETYPE_RingtonesFolder
                        _cachedMediaType = P2PMEDIATYPE.P2PMEDIATYPE_Ringtone
                    Case P2PDATABASETYPE.P2PDATABASETYPE_MediaLibrarySqlite
                        _cachedMediaType = MediaTypeForMediaLibrarySQLiteDB()
                    Case P2PDATABASETYPE.P2PDATABASETYPE_iTunesLibraryItlp
                        _cachedMediaType = MediaTypeForItunesLibraryItlp()
                    Case Else
                        _cachedMediaType = P2PMEDIATYPE.P2PMEDIATYPE_Unknown
                End Select
            End If
            Return _cachedMediaType
        End Get
    End Property
    ''' <summary>
    ''' TV shows count as video, so imageIndexForListItem gives them the video icons.
    ''' </summary>
    ReadOnly Property hasVideo As Boolean
        Get
            Return MediaType = P2PMEDIATYPE.P2PMEDIATYPE_HomeVideo Or MediaType = P2PMEDIATYPE.P2PMEDIATYPE_MusicVideo Or MediaType = P2PMEDIATYPE.P2PMEDIATYPE_Movie Or MediaType = P2PMEDIATYPE.P2PMEDIATYPE_TvShow
        End Get
    End Property
    ''' <summary>
    ''' Together with hasVideo this splits the known types. A track whose type is in neither list,
    ''' such as Unknown, gets False from both and ends on the last branch of imageIndexForListItem.
    ''' </summary>
    ReadOnly Property hasAudioOnly As Boolean
        Get
            Return MediaType = P2PMEDIATYPE.P2PMEDIATYPE_AudioBook Or MediaType = P2PMEDIATYPE.P2PMEDIATYPE_Music Or MediaType = P2PMEDIATYPE.P2PMEDIATYPE_Podcast Or MediaType = P2PMEDIATYPE.P2PMEDIATYPE_Ringtone
        End Get
    End Property

    Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property
    Property Artist() As String
        Get
            Return _artist
        End Get
        Set(ByVal value As String)
            _artist = value
        End Set
    End Property
    Property Composer() As String
        Get
            Return _composer
        End Get
        Set(ByVal value As String)
            _composer = value
        End Set
    End Property
    Property Album() As String
        Get
            Return _album
        End Get
        Set(ByVal value As String)
            _album = value
        End Set
    End Property
    Property Genre() As String
        Get
            Return _genre
        End Get
        Set(ByVal value As String)
            _genre = value
        End Set
    End Property

    ''' <summary>
    ''' Formats the duration as m:ss, or as h:mm:ss from 60 minutes up, with minutes zero-padded
    ''' only when hours are shown. For example, 185000 ms gives min 3, sec 5 and "3:05". 3725000 ms
    ''' gives min 62, so hour 1 and min 2, and "1:02:05".
    ''' </summary>
    ReadOnly Property Time() As String
        Get
            If timeInMillis = 0 Then
                Return "" 'no duration set
            End If
            Dim min As Integer
            Dim zeit As String = ""
            Dim hour As Integer = 0
            Dim sec As Double
            Dim secs As String
            min = Fix(timeInMillis / 60000)
            If min > 59 Then
                hour = Fix(min / 60)
                zeit = CStr(hour) + ":"
                min = min Mod 60
                If min < 10 Then zeit += "0" + min.ToString + ":" Else zeit += min.ToString + ":"
            End If
            sec = Fix((timeInMillis Mod 60000) / 1000)
            If sec < 10 Then secs = "0" + CStr(sec) Else secs = CStr(sec)
            If hour = 0 Then zeit += CStr(min) + ":" + secs Else zeit += secs
            Return zeit
        End Get
    End Property
    ''' <summary>
    ''' The division yields a Double that the implicit conversion to Long rounds to the nearest
    ''' whole number, ties to even, so 1500 ms gives 2 and 2500 ms also gives 2.
    ''' </summary>
    ReadOnly Property timeInSeconds As Long
        Get
            Return timeInMillis / 1000
        End Get
    End Property
    ''' <summary>
    ''' Size in kilobytes, rounded the same way as timeInSeconds; e.g. 1536 bytes gives 1.5 and so
    ''' 2.
    ''' </summary>
    ReadOnly Property Size As Integer
        Get
            Return byteSize / 1024
        End Get
    End Property
    ReadOnly Property StatusImage As Image
        Get
            ' The image list needs an image for each index from 0 to 8 that imageIndexForListItem
            ' can return.
            Return P2PMediaView.StatusImageList.Images(imageIndexForListItem)
        End Get
    End Property
    Property FileType() As String
        Get
            Return _filetype
        End Get
        Set(ByVal value As String)
            _filetype = value
        End Set
    End Property

    ''' <summary>
    ''' Checks run in priority order: a finished transfer (8) beats an active one (7), which beats
    ''' the on-PC states. On the PC, video gives 4 or 3 by protection, while every non-video type
    ''' gives 0 whatever its protection. Off the PC, audio-only gives 2 or 1 and everything else 5
    ''' or 6; e.g. a protected Unknown track not on the PC gives 5.
    ''' </summary>
    ReadOnly Property imageIndexForListItem As Integer
        Get
            If isTransfered Then Return 8
            If IsActiveTransfer Then Return 7
            If isAlreadyOnPC Then
                If hasVideo Then
                    If isProtected Then Return 4 Else Return 3 'video on phone and PC
                Else
                    Return 0 'music on phone and PC
                End If
            End If
            If hasAudioOnly Then
                If isProtected Then Return 2 Else Return 1 'music not on PC
            End If
            If isProtected Then Return 5 Else Return 6 'non audio or music not on PC
        End Get
    End Property

    Property IsChecked As Boolean
        Get
            Return _isChecked
        End Get
        Set(ByVal value As Boolean)
            _isChecked = value
        End Set
    End Property

    'added for track transfer
    Public IsActiveTransfer As Boolean = False
    Private _trackIndexValue As Integer = 0
    ''' <summary>
    ''' Position of the track in the playlist last numbered by
    ''' PodPlaylist.updateListViewItemIndexes, counted from 1. The value lives on the track, so a
    ''' track in two playlists keeps whichever number it was given last.
    ''' </summary>
    Property TrackIndexValue As Integer
        Get
            Return _trackIndexValue
        End Get
        Set(ByVal value As Integer)
            _trackIndexValue = value
        End Set
    End Property


    ''' <summary>
    ''' Set only by getLocalFilePath on an iPhone; once set, copyFileToPath copies this temp file
    ''' instead of reading the device.
    ''' </summary>
    Private _cachedLocalFilePath As String
    ''' <summary>
    ''' On an iPhone the file is pulled to a temp file once, limited by maxPreviewFileSizeInMB, and
    ''' that path is reused. Other devices read straight from the mounted drive, with device "/"
    ''' turned into "\" and the leading "\" trimmed, as Path.Combine would drop the drive root if
    ''' the second part were rooted.
    ''' </summary>
    Public Function getLocalFilePath() As String
        If parentDevice.isIPhone Then
            ' The temp copy is fetched on the first call only; later calls, and copyFileToPath,
            ' reuse it.
            If _cachedLocalFilePath Is Nothing Then
                _cachedLocalFilePath = iPhoneImporter.loadTempFileFromDevice(FileSource, parentDevice.iphoneObject, My.Settings.maxPreviewFileSizeInMB, False)
            End If
            Return _cachedLocalFilePath
        End If
        ' For example, a root of "E:\" and a FileSource of "/Music/a.mp3" become "E:\Music\a.mp3".
        Return IO.Path.Combine(parentDevice.driveInfo.RootDirectory.ToString, FileSource.Replace("/", "\").TrimStart("\"))
    End Function
    ''' <summary>
    ''' If a preview temp file already exists it is copied instead of reading the device again.
    ''' Otherwise the file is pulled over the AFC service. Any existing target file is overwritten.
    ''' True once the file is copied.
    ''' </summary>
    Public Function copyFileToPath(ByVal targetPath As String) As Boolean
        If parentDevice.isIPhone Then
            If _cachedLocalFilePath Is Nothing Then
                ' Without a temp copy the result is whatever the device copy reports, so this is
                ' the only branch that can return False; the File.Copy branches signal failure by
                ' throwing.
                Return parentDevice.iphoneObject.CopyFromDeviceToComputer(FileSource, targetPath, "com.apple.afc")
            Else
                IO.File.Copy(_cachedLocalFilePath, targetPath, True)
            End If
        Else
            ' Builds the same path that getLocalFilePath builds for a mounted drive.
            IO.File.Copy(IO.Path.Combine(parentDevice.driveInfo.RootDirectory.ToString, FileSource.Replace("/", "\").TrimStart("\")), targetPath, True)
        End If
        Return True
    End Function
End Class
