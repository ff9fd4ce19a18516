' Shows the tracks of the single playlist selected in lv_Playlists in a data grid bound to the
' trackList BindingSource, narrowed by four checkboxes and by the search box. Checkbox changes,
' search edits and playlist selection all end in either searchTextEntered, when search text is
' present, or filterListViewItems otherwise, and each of those clears trackList and refills it
' from the playlist's TrackList. Header clicks re-sort whatever trackList holds, and the selection
' properties map grid rows back to tracks by row index. Option Compare Text makes the "<>" string
' tests case-insensitive, but not String.Contains, so the search upper-cases both sides.
Option Compare Text

Public Class P2PMediaView    
    ''' <summary>
    ''' Set by the first instance to load; StatusImageList reads icons through it, so it needs a
    ''' loaded instance first.
    ''' </summary>
    Public Shared SharedInstance As P2PMediaView = Nothing

    Friend WithEvents tbox_search As System.Windows.Forms.TextBox

    ''' <summary>
    ''' A track is left out when any "flag And Not box" pair holds, since And binds tighter than Or;
    ''' for example, a video already on the PC is hidden if the in-iTunes box is unchecked, even
    ''' with Video checked.
    ''' </summary>
    Public Sub filterListViewItems(ByRef unfilteredList As List(Of PodMusicTrack))
        trackList.Clear()
        Dim totalDuration As Long
        Dim totalSize As Long
        Dim iCount As Integer = 0

        Dim unchangedList As New ArrayList
        Dim list_tot As New List(Of ListViewItem)

        For Each track As PodMusicTrack In unfilteredList

            If track.hasAudioOnly And Not checkBox_Music.Checked Or track.hasVideo And Not checkBox_Video.Checked Or
               track.isTransfered And Not checkBox_Transfered.Checked Or track.isAlreadyOnPC And Not checkBox_inItunes.Checked Then

            Else
                totalDuration += track.timeInSeconds
                totalSize += track.Size
                trackList.Add(track)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Search text, when present, takes priority. With empty text and a playlist that has no
    ''' tracks, the grid keeps its previous contents.
    ''' </summary>
    Private Sub checkBox_CheckedChanged(sender As Object, e As System.EventArgs) Handles checkBox_Music.CheckedChanged, checkBox_Video.CheckedChanged, _
        checkBox_inItunes.CheckedChanged, checkBox_Transfered.CheckedChanged

        Dim selPl = selectedPlaylist()
        If selPl IsNot Nothing Then
            ' Search text in the box keeps narrowing the list.
            If tbox_search.Text <> "" Then
                searchTextEntered()
            ElseIf selPl.TrackList.Count > 0 Then
                Me.filterListViewItems(selPl.TrackList)
            End If
        End If

    End Sub

    Private Sub ListView2RightClickMenu_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        Dim tclickName As String = e.ClickedItem.Name

    End Sub

    ''' <summary>
    ''' Clearing the text refills the grid from the selected playlist with only the checkbox filters
    ''' applied.
    ''' </summary>
    Private Sub tbox_Search_TextChanged(sender As System.Object, e As System.EventArgs) Handles tbox_search.TextChanged

        'begin filtering the list of songs by whether or not the text in the tbox_search is contained in it
        If tbox_search.Text <> "" Then

            searchTextEntered()

        Else


            Dim selPl = selectedPlaylist()
            If selPl IsNot Nothing Then
                If selPl.TrackList.Count > 0 Then
                    Me.filterListViewItems(selPl.TrackList)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Unlike filterListViewItems, music and video are told apart here by MediaType. A track that
    ''' passes the boxes must also contain the text in one of five fields, for example "beat"
    ''' matching the artist "The Beatles".
    ''' </summary>
    Private Sub searchTextEntered()


        ' Only typing in the box brings up the songs tab; a playlist reloaded with a device keeps
        ' the tab that is shown.
        If tbox_search.Focused Then P2PMainView.tabCtrl_MainTabControl.SelectTab("tab_Songs")

        ' Cleared before the playlist check, so with no single playlist selected the grid ends up
        ' empty.
        trackList.Clear()

        Dim totalDuration As Long
        Dim totalSize As Long
        Dim strTextEntered As String = Me.tbox_search.Text.ToUpper

        Dim selPl = selectedPlaylist()
        If selPl Is Nothing Then Exit Sub
        For Each track As PodMusicTrack In selPl.TrackList

            If track.MediaType = P2PMEDIATYPE.P2PMEDIATYPE_Music And Not checkBox_Music.Checked Or _
               track.MediaType = P2PMEDIATYPE.P2PMEDIATYPE_Movie And Not checkBox_Video.Checked Or _
               track.isTransfered And Not checkBox_Transfered.Checked Or _
               track.isAlreadyOnPC And Not checkBox_inItunes.Checked Then

            Else

                If track.Name.ToUpper.Contains(strTextEntered) Or _
                    track.Artist.ToUpper.Contains(strTextEntered) Or _
                    track.Album.ToUpper.Contains(strTextEntered) Or _
                    track.Genre.ToUpper.Contains(strTextEntered) Or _
                    track.Composer.ToUpper.Contains(strTextEntered) Then

                    totalDuration += track.timeInSeconds
                    totalSize += track.Size
                    trackList.Add(track)
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns Nothing for zero or several selected playlists, and callers then do nothing;
    ''' DirectCast requires each item's Tag to be a PodPlaylist.
    ''' </summary>
    Public Function selectedPlaylist() As PodPlaylist

        If lv_Playlists.SelectedItems.Count <> 1 Then
            Return Nothing
        End If

        Dim lvi As ListViewItem = lv_Playlists.SelectedItems(0)
        Return DirectCast(lvi.Tag, PodPlaylist)
    End Function

    Private Sub playlistSelectionChanged(sender As System.Object, e As System.EventArgs) Handles lv_Playlists.SelectedIndexChanged

        Dim selPl = selectedPlaylist()

        If selPl IsNot Nothing Then

            selPl.updateListViewItemIndexes()

            ' The playlist is shown through the boxes and any search text, as they show it.
            If tbox_search.Text <> "" Then
                searchTextEntered()
            Else
                ' Unlike the checkbox handler, this runs even for an empty playlist, so selecting
                ' one clears the grid.
                Me.filterListViewItems(selPl.TrackList)
            End If
        End If

    End Sub

    Public Shared Event clearTracks()
    Public Sub clearSongTracks() Handles Me.clearTracks
        ' Removal goes through an array snapshot, because removing items from trackList while
        ' enumerating it directly would break the enumeration.
        For Each track In trackList.Cast(Of Object)().ToArray()
            trackList.Remove(track)
        Next
    End Sub

    Private Sub selectAll_Click(sender As Object, e As EventArgs) Handles selectAll.Click
        PodMusicTrackDataGridView.SelectAll()
    End Sub

    ''' <summary>
    ''' Only the selected rows change, not every displayed track; Refresh repaints the grid with the
    ''' new values.
    ''' </summary>
    Public Sub setAllToIsChecked(setAllChecked)
        For Each pmt As PodMusicTrack In SelectedTracks
            pmt.IsChecked = setAllChecked
        Next
        PodMusicTrackDataGridView.Refresh()
    End Sub

    Private Sub unCheckSelected_Click(sender As Object, e As EventArgs) Handles unCheckSelected.Click
        setAllToIsChecked(False)
    End Sub

    Private Sub checkSelected_Click(sender As Object, e As EventArgs) Handles checkSelected.Click
        setAllToIsChecked(True)
    End Sub

    Private Sub viewDetails_Click(sender As Object, e As EventArgs) Handles viewDetails.Click
        Dim trackAtLine As PodMusicTrack = SelectedTrack
        If trackAtLine Is Nothing Then Exit Sub

        Dim dlgTrack As New DLG_TrackDetails
        dlgTrack.showDetailsForTrack(trackAtLine)
    End Sub

    Private Sub P2PMediaView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only the first loaded instance becomes SharedInstance.
        If SharedInstance Is Nothing Then SharedInstance = Me ' singleton
        ' Binding here lets every later change to trackList show in the grid without rebinding.
        PodMusicTrackDataGridView.DataSource = trackList
    End Sub

    Public Shared ReadOnly Property StatusImageList As ImageList
        Get
            Return SharedInstance.songListIcons
        End Get
    End Property

    Private trackList As New BindingSource
    ''' <summary>
    ''' Together with SortOrder.None, this makes the first click on any column sort ascending.
    ''' </summary>
    Private sortColIdx As Integer = -1 ' no sorting by any columns unless otherwise setup
    Private sort_order As SortOrder = SortOrder.None
    Private pmtComparer As New PodMusicTrackComparer

    Private Sub PodMusicTrackDataGridView_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles PodMusicTrackDataGridView.ColumnHeaderMouseClick

        ' Clicking the same column toggles the order, and a new column starts ascending; for
        ' example, clicking column 3 twice gives ascending then descending, and clicking column 1
        ' next gives ascending.
        If sortColIdx = e.ColumnIndex Then
            If sort_order = SortOrder.Ascending Then

                sort_order = SortOrder.Descending

            ElseIf sort_order = SortOrder.Descending Then

                sort_order = SortOrder.Ascending
            End If
        Else
            sort_order = SortOrder.Ascending
        End If
        sortColIdx = e.ColumnIndex

        ' The comparer sorts by the column's DataPropertyName, so only columns bound to a track
        ' property sort meaningfully.
        pmtComparer.PropertyName = PodMusicTrackDataGridView.Columns(sortColIdx).DataPropertyName
        pmtComparer.m_SortOrder = sort_order
        Dim sortableList As New List(Of PodMusicTrack)
        ' Tracks are copied out, sorted and re-added because trackList itself is not sorted in
        ' place here.
        sortableList.AddRange(trackList.List.Cast(Of PodMusicTrack))


        sortableList.Sort(pmtComparer)
        trackList.Clear()

        For Each item As PodMusicTrack In sortableList
            trackList.Add(item)
        Next

        PodMusicTrackDataGridView.DataSource = trackList
    End Sub

    Public ReadOnly Property CurrentListOfTracksDisplayed As List(Of PodMusicTrack)
        Get
            ' A copy is returned, so callers can change it without affecting the grid.
            Dim new_addition As New List(Of PodMusicTrack)
            new_addition.AddRange(trackList.List.Cast(Of PodMusicTrack))
            Return new_addition
        End Get
    End Property
 

    Public ReadOnly Property SelectedTracks As List(Of PodMusicTrack)
        Get
            Dim pmtags As New List(Of PodMusicTrack)
            For Each _objItem In PodMusicTrackDataGridView.SelectedRows
                Dim row As DataGridViewRow = _objItem
                ' The grid row index is used as the trackList index, which works because the grid
                ' is bound to trackList in the same order.
                pmtags.Add(trackList.Item(row.Index))
            Next
            Return pmtags
        End Get
    End Property

    Public ReadOnly Property SelectedTrack As PodMusicTrack
        Get
            ' Nothing when no row is selected; otherwise the track of the first entry in
            ' SelectedRows.
            Dim selTrack = Nothing
            If Me.PodMusicTrackDataGridView.SelectedRows.Count > 0 Then
                Dim iRowIndex As Integer = PodMusicTrackDataGridView.SelectedRows.Item(0).Index
                selTrack = trackList.Item(iRowIndex)
            End If
            Return selTrack
        End Get

    End Property

    Public ReadOnly Property CheckedTracks As List(Of PodMusicTrack)
        Get
            ' Only tracks currently shown count, so checked tracks hidden by a filter or search
            ' are left out.
            Dim totList As New List(Of PodMusicTrack)
            For Each track In CurrentListOfTracksDisplayed
                If track.IsChecked Then
                    totList.Add(track)
                End If
            Next            
            Return totList
        End Get
    End Property

    Private Sub PodMusicTrackDataGridView_DoubleClick(sender As Object, e As EventArgs) Handles PodMusicTrackDataGridView.DoubleClick
        ' As with the play button, a grid with no tracks has none to start from.
        If CurrentListOfTracksDisplayed.Count > 0 Then PreviewPanel.SharedInstance.beginPreviewOfSelectedTrack()
    End Sub


    Private Sub updatePreviewImage()
        ' Cleared first so that the thumbnail stays empty when no track is selected.
        picBx_PreviewThumb.Image = Nothing
        Dim selTrack As PodMusicTrack = SelectedTrack
        If selTrack Is Nothing Then Exit Sub

        Dim aamngr As New AlbumArtManager
        aamngr.loadAlbumArtToThumbnailImage(selTrack, selTrack.parentDevice)
    End Sub

    Private Sub PodMusicTrackDataGridView_KeyUp(sender As Object, e As KeyEventArgs) Handles PodMusicTrackDataGridView.KeyUp
        ' The preview refreshes on key-up as well as on clicks, so moving through rows with the
        ' keyboard also updates it.
        updatePreviewImage()
    End Sub

    Private Sub PodMusicTrackDataGridView_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PodMusicTrackDataGridView.MouseClick
        updatePreviewImage()
    End Sub

    Public Delegate Sub clearSongTracksCallback()
End Class
