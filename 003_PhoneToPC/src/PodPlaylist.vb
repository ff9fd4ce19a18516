' Represents a playlist on a device and resolves it to tracks from the device's musicLib in one of
' two ways, fixed at construction. A category playlist gathers every track whose MediaType equals
' categoryPlaylistType, while an ordinary one looks up each ID in trackIDs. The list is built on
' the first TrackList read and then kept, so trackIDs, musicLib and the tracks' media types must
' be in place before then. updateListViewItemIndexes then numbers the tracks in list order.
Option Compare Text

Public Class PodPlaylist
    Public parentDevice As PodObject
    Public Name As String
    Public trackIDs() As Long
    Public NumberOfTracks As Integer
    Public isMasterList As Boolean = False
    Public NumberOfTracksIniTunes As Integer
    Public totalSize As Integer
    Public totalTime As String
    Public totalTimeInSeconds As Integer
    Public autoTransferPlaylist As Boolean
    Public containerPID As Long 'itunes persistance ID
    Public isHidden As Boolean
    Public isAutoPlaylist As Boolean

    'added for album json support
    Public tempTrackPID As New ArrayList

    Public isCategoryPlaylistType As Boolean = False

    ''' <summary>
    ''' Ordinary playlist, whose tracks come from trackIDs.
    ''' </summary>
    Sub New(ByRef device As PodObject)
        isCategoryPlaylistType = False
        parentDevice = device
    End Sub
    ''' <summary>
    ''' Category playlist: trackIDs is not read, and its tracks are those in musicLib with the given
    ''' media type.
    ''' </summary>
    Sub New(ByVal categoryType As P2PMEDIATYPE, ByRef device As PodObject)
        isCategoryPlaylistType = True
        categoryPlaylistType = categoryType
        parentDevice = device
    End Sub

    ''' <summary>
    ''' Movie, MusicVideo and HomeVideo share one name; any type not listed, such as Unknown, gives
    ''' Nothing.
    ''' </summary>
    Public Shared Function CategoryPlaylistNameFromMediaType(ByVal mediaType As P2PMEDIATYPE) As String
        Select Case mediaType
            Case P2PMEDIATYPE.P2PMEDIATYPE_AudioBook
                Return My.Resources.LocalizedResources.txtCategoryPlaylistAudioBooks
            Case P2PMEDIATYPE.P2PMEDIATYPE_Movie, P2PMEDIATYPE.P2PMEDIATYPE_MusicVideo, P2PMEDIATYPE.P2PMEDIATYPE_HomeVideo
                Return My.Resources.LocalizedResources.txtCategoryPlaylistMovies
            Case P2PMEDIATYPE.P2PMEDIATYPE_TvShow
                Return My.Resources.LocalizedResources.txtCategoryPlaylistTVShows
            Case P2PMEDIATYPE.P2PMEDIATYPE_Podcast
                Return My.Resources.LocalizedResources.txtCategoryPlaylistPodcasts
            Case P2PMEDIATYPE.P2PMEDIATYPE_Music
                Return My.Resources.LocalizedResources.txtCategoryPlaylistMusic
            Case P2PMEDIATYPE.P2PMEDIATYPE_Ringtone
                Return My.Resources.LocalizedResources.txtCategoryPlaylistRingtones
        End Select
        Return Nothing
    End Function
    Public categoryPlaylistType As P2PMEDIATYPE
    Private _cachedTrackList As List(Of PodMusicTrack)
    ReadOnly Property TrackList() As List(Of PodMusicTrack)
        Get
            If _cachedTrackList Is Nothing Then
                _cachedTrackList = New List(Of PodMusicTrack)
                If isCategoryPlaylistType Then
                    Dim track As PodMusicTrack
                    ' Category lists keep musicLib order.
                    For Each track In parentDevice.musicLib
                        If categoryPlaylistType = track.MediaType Then
                            _cachedTrackList.Add(track)
                        End If
                    Next
                Else
                    ' Output follows the order of trackIDs, scanning all of musicLib for each ID.
                    ' An ID listed twice, or one matching two tracks, adds a track more than once,
                    ' and an ID with no match adds nothing.
                    For Each trackID As Long In Me.trackIDs
                        For Each track As PodMusicTrack In parentDevice.musicLib
                            If track.TrackIDNum = trackID Then
                                _cachedTrackList.Add(track)
                            End If
                        Next
                    Next
                End If
            End If
            Return _cachedTrackList
        End Get
    End Property
    ''' <summary>
    ''' Numbers the tracks 1, 2, 3 and so on in TrackList order, building TrackList first if it has
    ''' not been read yet.
    ''' </summary>
    Public Sub updateListViewItemIndexes()
        Dim index As Integer = 1
        For Each item As PodMusicTrack In TrackList
            item.TrackIndexValue = index
            index += 1
        Next
    End Sub
End Class
