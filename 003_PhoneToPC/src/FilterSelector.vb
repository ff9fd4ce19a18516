' Builds cascading genre, artist and album filter lists from the current device's music library
' and turns the selections into a filtered track list. populateFilterListViewsWithAllItems stores
' the device and fills all three lists on the UI thread, each headed by an "All" entry. Choosing
' genres rebuilds the artist list and selects its "All" entry, which rebuilds the album list the
' same way, and an album selection finally computes the matching tracks and hands them to
' P2PMediaView. A filter list set to Nothing means "no restriction", because
' stringIsContainedWithinArrayList returns True for a Nothing list. Option Compare Text makes the
' = comparisons of item text case-insensitive.
Option Compare Text

Public Class FilterSelector

    ''' <summary>
    ''' Text of the first item in each filter list. A selected item with this text stands for "no
    ''' filter" in getSelectedEntriesAsStringArray and stringIsContainedInSelectedLVItems.
    ''' </summary>
    Private allFilterName As String = My.Resources.LocalizedResources.txtFilterAll

    Public Delegate Sub thisDelSub()
    Dim allGenres As List(Of String)
    Dim allAlbums As List(Of String)
    Dim allArtists As List(Of String)
    ''' <summary>
    ''' Current selections passed to the filter functions. Nothing lets every value through, while a
    ''' list restricts matches to its entries.
    ''' </summary>
    Dim filtGenres As List(Of String)
    Dim filtAlbums As List(Of String)
    Dim filtArtists As List(Of String)
    ''' <summary>
    ''' Result of the last album selection, numbered from 1 in list order before being shown.
    ''' </summary>
    Public filteredTracks As List(Of PodMusicTrack)
    ''' <summary>
    ''' Reference to the PodObject for the currently selected device in P2P
    ''' </summary>
    Private _currentDevice As PodObject
    ''' <summary>
    ''' process/toggle the expansion of the various filter tables
    ''' </summary>
    Private Sub btn_AlbumsExpand_Click(sender As System.Object, e As System.EventArgs) Handles btn_AlbumsExpand.Click
        ' Panel height is read before toggling because collapsing changes it, and that height is
        ' then added back to the splitter distance.
        Dim temp As Integer = sc_Albums.Panel2.Height
        sc_Albums.Panel2Collapsed = Not sc_Albums.Panel2Collapsed
        If Not sc_Albums.Panel2Collapsed Then
            ' The 55-pixel shift is skipped when it would make the distance zero or negative; for
            ' example, at 40 the result would be -15, so the distance stays at 40.
            If Not SplitContainer2.SplitterDistance - 55 <= 0 Then
                SplitContainer2.SplitterDistance -= 55
            End If
            btn_AlbumsExpand.Text = "[-]"
        Else
            SplitContainer2.SplitterDistance += temp
            btn_AlbumsExpand.Text = "[+]"
        End If
    End Sub

    Private Sub btn_GenresExpand_Click(sender As System.Object, e As System.EventArgs) Handles btn_GenresExpand.Click
        ' Expanding moves SplitContainer1's splitter by a fixed 55 pixels, and collapsing moves it
        ' back by the panel height captured before the toggle.
        Dim temp As Integer = sc_Genres.Panel2.Height
        sc_Genres.Panel2Collapsed = Not sc_Genres.Panel2Collapsed
        If Not sc_Genres.Panel2Collapsed Then
            SplitContainer1.SplitterDistance += 55
            btn_GenresExpand.Text = "[-]"
        Else
            btn_GenresExpand.Text = "[+]"
            SplitContainer1.SplitterDistance -= temp
        End If
    End Sub

    Private Sub btn_ArtistsExpand_Click(sender As System.Object, e As System.EventArgs) Handles btn_ArtistsExpand.Click
        Dim temp As Integer = sc_Artist.Panel2.Height
        sc_Artist.Panel2Collapsed = Not sc_Artist.Panel2Collapsed
        If Not sc_Artist.Panel2Collapsed Then
            btn_ArtistsExpand.Text = "[-]"
            SplitContainer2.SplitterDistance += 55
        Else
            btn_ArtistsExpand.Text = "[+]"
            SplitContainer2.SplitterDistance -= temp
        End If
    End Sub


#Region "click handlers"
    Private Sub genreFilterSelectionChanged(sender As System.Object, e As System.EventArgs) Handles lv_Genres.SelectedIndexChanged
        ' Nothing is selected while the list is being cleared or while selection moves between
        ' items, so those events are ignored.
        If lv_Genres.SelectedItems.Count = 0 Then Return
        filtGenres = getSelectedEntriesAsStringArray(lv_Genres)
        ' Only the genre selection narrows the artists, and selecting index 0 ("All") raises
        ' SelectedIndexChanged, which cascades into the album list.
        Dim artistsInGenres As List(Of String) = getArtistsWithFilters(filtGenres, _currentDevice)
        Dim newLVItems As List(Of ListViewItem) = stringListToListViewItemList(artistsInGenres)
        lv_Artists.Items.Clear()
        lv_Artists.Items.Add(New ListViewItem(allFilterName))
        lv_Artists.Items.AddRange(newLVItems.ToArray)
        lv_Artists.Items(0).Selected = True
    End Sub
    Private Sub artistFilterSelectionChanged(sender As System.Object, e As System.EventArgs) Handles lv_Artists.SelectedIndexChanged
        If lv_Artists.SelectedItems.Count = 0 Then Return
        filtArtists = getSelectedEntriesAsStringArray(lv_Artists)
        ' Albums are narrowed by the artist selection only, and the genre filter is not checked
        ' here. Selecting "All" then triggers albumFilterSelectionChanged.
        Dim albumsInArtists As List(Of String) = getAlbumsWithFilters(filtArtists, _currentDevice)
        Dim newLVItems As List(Of ListViewItem) = stringListToListViewItemList(albumsInArtists)
        lv_albums.Items.Clear()
        lv_albums.Items.Add(New ListViewItem(allFilterName))
        lv_albums.Items.AddRange(newLVItems.ToArray)
        lv_albums.Items(0).Selected = True
    End Sub
    Private Sub albumFilterSelectionChanged(sender As System.Object, e As System.EventArgs) Handles lv_albums.SelectedIndexChanged
        'Get the selected albums
        If lv_albums.SelectedItems.Count = 0 Then Return
        filtAlbums = getSelectedEntriesAsStringArray(lv_albums)

        'Do something with the selected albums.
        filteredTracks = getTracksInFilters(filtGenres, filtArtists, filtAlbums, _currentDevice)
        ' Indices are assigned in library order starting at 1; for example, three matching tracks
        ' get 1, 2 and 3.
        Dim _trackIndex As Integer = 0
        For Each thisTrack As PodMusicTrack In filteredTracks
            _trackIndex += 1
            thisTrack.TrackIndexValue = _trackIndex
        Next

        P2PMediaView.SharedInstance.filterListViewItems(filteredTracks)
    End Sub
#End Region
    ''' <summary>
    ''' Returns a string list of the selected items in a ListView.
    ''' </summary>
    ''' <param name="thisLV">Requested listView</param>
    ''' <returns>Selected text values of the list items</returns>
    Private Function getSelectedEntriesAsStringArray(ByRef thisLV As ListView) As List(Of String)
        Dim filterList As New List(Of String)
        For Each lvi As ListViewItem In thisLV.SelectedItems
            ' If "All" is among the selected items, the whole selection collapses to Nothing,
            ' meaning no restriction, even when other items are selected too.
            If lvi.Text = allFilterName Then Return Nothing
            filterList.Add(lvi.Text)
        Next
        Return filterList
    End Function
    Public Sub populateFilterListViewsWithAllItems(po As PodObject)
        ' The device must be stored before the call because the delegate takes no arguments and
        ' reads this field after being marshalled.
        _currentDevice = po
        populateFilterListViewsDel()
    End Sub
    Private Sub populateFilterListViewsDel()
        ' Invoke re-runs this method on the thread that owns the list views and waits for it, so
        ' the code below only touches the controls on that thread.
        If lv_Artists.InvokeRequired Then
            lv_Artists.Invoke(New thisDelSub(AddressOf Me.populateFilterListViewsDel))
            Return
        End If

        lv_Genres.Items.Clear()
        lv_Artists.Items.Clear()
        lv_albums.Items.Clear()
        allGenres = Nothing
        allArtists = Nothing
        allAlbums = Nothing
        ' With no device, all three lists stay empty and the all* fields stay Nothing.
        If _currentDevice Is Nothing Then
            Return
        End If
        Dim genresList As New List(Of String)
        Dim albumList As New List(Of String)
        Dim artistList As New List(Of String)
        ' Blank or whitespace-only names are skipped, and each name is added once, compared with
        ' List.Contains, so names differing only in case are both kept.
        For Each musicEntry As PodMusicTrack In Me._currentDevice.musicLib
            If isValidString(musicEntry.Artist) Then
                'Ensure the artist does not yet exist in the list.
                If Not stringIsContainedWithinArrayList(musicEntry.Artist, artistList) Then
                    artistList.Add(musicEntry.Artist)
                End If
            End If
            If isValidString(musicEntry.Album) Then
                If Not stringIsContainedWithinArrayList(musicEntry.Album, albumList) Then
                    albumList.Add(musicEntry.Album)
                End If
            End If
            If isValidString(musicEntry.Genre) Then
                If Not stringIsContainedWithinArrayList(musicEntry.Genre, genresList) Then
                    genresList.Add(musicEntry.Genre)
                End If
            End If
        Next
        albumList.Sort()
        artistList.Sort()
        genresList.Sort()

        allGenres = genresList
        allAlbums = albumList
        allArtists = artistList

        ' The filters start as the full lists rather than Nothing, so before any selection a track
        ' with a blank genre or artist is not matched by them.
        filtAlbums = allAlbums
        filtGenres = allGenres
        filtArtists = allArtists

        ' The "All" entry is added before the sorted names so it is always item 0, which the
        ' selection handlers rely on when they select index 0.
        lv_Genres.Items.Add(allFilterName)
        lv_albums.Items.Add(allFilterName)
        lv_Artists.Items.Add(allFilterName)

        lv_Genres.Items.AddRange(stringListToListViewItemList(allGenres).ToArray)
        lv_albums.Items.AddRange(stringListToListViewItemList(allAlbums).ToArray)
        lv_Artists.Items.AddRange(stringListToListViewItemList(allArtists).ToArray)

    End Sub

    Private Function stringListToListViewItemList(ByRef stringList As List(Of String)) As List(Of ListViewItem)
        Dim LVILIST As New List(Of ListViewItem)
        For Each thisString As String In stringList
            LVILIST.Add(New ListViewItem(thisString))
        Next
        Return LVILIST
    End Function
    Private Function isValidString(thisString As String) As Boolean
        If thisString Is Nothing Then Return False
        ' Returns False for Nothing, an empty string, and whitespace-only text such as "  ".
        Return thisString.Trim.Length > 0
    End Function
    Private Function stringIsContainedWithinArrayList(ByRef thisString As String, filterList As List(Of String)) As Boolean
        ' A Nothing list means no filter, so any value, even Nothing, passes. With a real list, a
        ' Nothing value fails.
        If filterList Is Nothing Then Return True
        If thisString Is Nothing Then Return False
        Return filterList.Contains(thisString)
    End Function

    Private Function stringIsContainedInSelectedLVItems(ByRef thisString As String, thisItemList As ListView.ListViewItemCollection) As Boolean
        If thisItemList.Count > 0 Then
            ' A selected "All" entry in the first position matches every string. Otherwise, the
            ' string must equal the text of some selected item, compared case-insensitively.
            If thisItemList(0).Text = allFilterName And thisItemList(0).Selected Then
                Return True
            End If
        End If
        For Each lv As ListViewItem In thisItemList
            If lv.Selected And thisString = lv.Text Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns a sorted list of all distinct genres in the device's music library.
    ''' </summary>
    ''' <param name="po">Reference to POD agent which contains the music library to search</param>
    ''' <returns>List of all distinct genre found in the library</returns>
    Public Function getGenreListForDevice(ByRef po As PodObject) As List(Of String)
        Dim thisGenreList As New List(Of String)
        ' Same distinct-and-sorted collection as the genre step of populateFilterListViewsDel, but
        ' without touching any controls or fields.
        For Each tune As PodMusicTrack In po.musicLib
            If isValidString(tune.Genre) Then
                If Not thisGenreList.Contains(tune.Genre) Then
                    thisGenreList.Add(tune.Genre)
                End If
            End If
        Next
        thisGenreList.Sort()
        Return thisGenreList

    End Function

    ''' <summary>
    ''' Returns a list of all artists in the POD Object that are related to the given genre list
    ''' </summary>
    Public Function getArtistsWithFilters(ByRef genreList As List(Of String), ByRef po As PodObject) As List(Of String)
        Dim artistsWithFilter As New List(Of String)
        For Each track As PodMusicTrack In po.musicLib
            If isValidString(track.Artist) Then
                ' An artist is added once when any of its tracks has a genre in genreList. With
                ' genreList Nothing, every non-blank artist is returned.
                Dim artistNotYetAdded As Boolean = Not artistsWithFilter.Contains(track.Artist)
                Dim genreInFilterList As Boolean = stringIsContainedWithinArrayList(track.Genre, genreList)
                If artistNotYetAdded And genreInFilterList Then
                    artistsWithFilter.Add(track.Artist)
                End If
            End If
        Next

        artistsWithFilter.Sort()
        Return artistsWithFilter

    End Function

    ''' <summary>
    ''' Returns a list of ALL albums that match the filtered artists.
    ''' </summary>
    ''' <param name="filteredArtists">List of artists to include</param>
    ''' <param name="po">Current POD Object for this device</param>
    ''' <returns>List of strings of all valid albums in those artists</returns>
    Public Function getAlbumsWithFilters(ByRef filteredArtists As List(Of String), ByRef po As PodObject) As List(Of String)
        Dim albumsWithFilter As New List(Of String)
        For Each track As PodMusicTrack In po.musicLib
            If isValidString(track.Album) Then
                Dim albumNotYetAdded As Boolean = Not albumsWithFilter.Contains(track.Album)
                ' An album is kept once when any of its tracks has an artist in filteredArtists.
                ' For example, Nothing returns every non-blank album.
                Dim artistInFilterList As Boolean = stringIsContainedWithinArrayList(track.Artist, filteredArtists)
                If albumNotYetAdded And artistInFilterList Then
                    albumsWithFilter.Add(track.Album)
                End If
            End If
        Next

        albumsWithFilter.Sort()
        Return albumsWithFilter
    End Function

    ''' <summary>
    ''' Find tracks in the music library that match the current filter settings
    ''' </summary>
    ''' <param name="filteredGenres">Selected items from genre listview</param>
    ''' <param name="filteredArtists">Selected items from artist listview</param>
    ''' <param name="filteredAlbums">Selected items from album listview</param>
    ''' <param name="_currentDevice">Currently selected POD device</param>
    ''' <returns>List of all tracks that match the filters</returns>
    Public Function getTracksInFilters(ByRef filteredGenres As List(Of String), ByRef filteredArtists As List(Of String), ByRef filteredAlbums As List(Of String), ByRef _currentDevice As PodObject) As List(Of PodMusicTrack)
        Dim returnList As New List(Of PodMusicTrack)
        For Each track As PodMusicTrack In _currentDevice.musicLib
            ' Tracks without an album title are never returned, whatever the filters are.
            If Not isValidString(track.Album) Then Continue For
            Dim validArtist As Boolean = stringIsContainedWithinArrayList(track.Artist, filteredArtists)
            Dim validAlbum As Boolean = stringIsContainedWithinArrayList(track.Album, filteredAlbums)
            Dim validArtistAndValidAlbum As Boolean = validArtist And validAlbum
            Dim validGenre As Boolean = stringIsContainedWithinArrayList(track.Genre, filteredGenres)
            ' A track must pass all three filters. For example, genres {"Rock"} with artists and
            ' albums Nothing returns every Rock track that has an album.
            If validArtistAndValidAlbum And validGenre Then
                returnList.Add(track)
            End If
        Next
        Return returnList
    End Function
End Class
