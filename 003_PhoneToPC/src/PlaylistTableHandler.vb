' Fills the playlist ListView for a device. populatePlaylistTableWithDevice stores the device in
' currentDevice and starts a thread. That thread immediately marshals back onto the UI thread.
' Category rows come from createCategoryPlaylistAsListItem, followed by the device's auto and
' regular playlists. Selecting the first row fires SelectedIndexChanged, so
' playlistSelectionChanged copies that row's name into the label and the destination textbox.
Imports System.Data.SQLite

Public Class PlaylistTableHandler
    Friend WithEvents lv_playlists As ListView
    Friend WithEvents tbox_playlistDestinationName As TextBox
    Friend WithEvents lbl_PlaylistName As Label

    Private currentDevice As PodObject

    ''' <summary>
    ''' Builds a synthetic playlist for one media type. The name is used as both the row text and
    ''' the PodPlaylist name, the playlist rides in Tag for later use, and its track count becomes
    ''' the second column.
    ''' </summary>
    Public Shared Function createCategoryPlaylistAsListItem(ByVal categoryType As P2PMEDIATYPE, ByRef thisDevice As PodObject, ByVal imageIndex As Integer) As ListViewItem
        Dim categoryItem As New ListViewItem(PodPlaylist.CategoryPlaylistNameFromMediaType(categoryType), imageIndex)
        Dim categoryPlaylist As New PodPlaylist(categoryType, thisDevice)
        categoryPlaylist.Name = PodPlaylist.CategoryPlaylistNameFromMediaType(categoryType)
        categoryItem.Tag = categoryPlaylist
        categoryItem.SubItems.Add(categoryPlaylist.TrackList.Count.ToString)
        Return categoryItem
    End Function

    Public Sub populatePlaylistTableWithDevice(ByVal thisDevice As PodObject)
        currentDevice = thisDevice

        Dim updateThread As New System.Threading.Thread(AddressOf populatePlaylistsThread)
        updateThread.Name = "populatePlaylistsThread"
        updateThread.Start()
    End Sub
    Delegate Sub thisDelSub()
    ''' <summary>
    ''' When called from the worker thread, this re-enters itself through Invoke, where
    ''' InvokeRequired is false. All ListView work therefore runs on the UI thread, and Invoke
    ''' failures are silently dropped.
    ''' </summary>
    Private Sub populatePlaylistsThread()
        If (lv_playlists.InvokeRequired) Then
            Try
                lv_playlists.Invoke(New thisDelSub(AddressOf populatePlaylistsThread))
            Catch ex As Exception
            End Try
            Exit Sub
        End If

        ' A Nothing device just empties the table.
        If currentDevice Is Nothing Then
            lv_playlists.Items.Clear()
            Exit Sub
        End If

        ' Rows are collected first and swapped in with one AddRange. Order is six category rows
        ' (image indices 5 to 10), then auto playlists (image 4), then regular playlists (image
        ' 3). For example, 2 visible auto and 3 visible regular playlists give 11 rows.
        Dim listItemsArray As New List(Of ListViewItem)
        Try
            listItemsArray.Add(createCategoryPlaylistAsListItem(P2PMEDIATYPE.P2PMEDIATYPE_Music, currentDevice, 5))
            listItemsArray.Add(createCategoryPlaylistAsListItem(P2PMEDIATYPE.P2PMEDIATYPE_Movie, currentDevice, 6))
            listItemsArray.Add(createCategoryPlaylistAsListItem(P2PMEDIATYPE.P2PMEDIATYPE_TvShow, currentDevice, 7))
            listItemsArray.Add(createCategoryPlaylistAsListItem(P2PMEDIATYPE.P2PMEDIATYPE_AudioBook, currentDevice, 8))
            listItemsArray.Add(createCategoryPlaylistAsListItem(P2PMEDIATYPE.P2PMEDIATYPE_Ringtone, currentDevice, 9))
            listItemsArray.Add(createCategoryPlaylistAsListItem(P2PMEDIATYPE.P2PMEDIATYPE_Podcast, currentDevice, 10))

            For Each playlist As PodPlaylist In currentDevice.playlists
                ' Playlists whose trackIDs is Nothing are skipped in both loops. Hidden ones
                ' appear only when showHiddenPlaylists is on.
                If playlist.isAutoPlaylist And Not playlist.trackIDs Is Nothing Then
                    If playlist.isHidden = False Or _
                       (playlist.isHidden And My.Settings.showHiddenPlaylists) Then
                        Dim thisItem As ListViewItem = New ListViewItem(playlist.Name, 4)
                        thisItem.SubItems.Add(playlist.trackIDs.Length)
                        thisItem.Tag = playlist
                        listItemsArray.Add(thisItem)
                    End If
                End If
            Next

            For Each playlist As PodPlaylist In currentDevice.playlists
                If playlist.isAutoPlaylist = False And Not playlist.trackIDs Is Nothing Then
                    If playlist.isHidden = False Or _
                       (playlist.isHidden And My.Settings.showHiddenPlaylists) Then
                        Dim thisItem As ListViewItem = New ListViewItem(playlist.Name, 3)
                        thisItem.SubItems.Add(playlist.trackIDs.Length)
                        thisItem.Tag = playlist
                        ' Only regular playlists start checked; category and auto rows stay
                        ' unchecked.
                        thisItem.Checked = True
                        listItemsArray.Add(thisItem)
                    End If
                End If
            Next

            ' Selecting item 0 raises SelectedIndexChanged, which fills the name fields. With no
            ' rows, nothing is selected.
            lv_playlists.Items.Clear()
            lv_playlists.Items.AddRange(listItemsArray.ToArray)
            If lv_playlists.Items.Count > 0 Then
                lv_playlists.Items.Item(0).Selected() = True
            End If
        Catch ex As Exception
            MsgBox(String.Format(My.Resources.LocalizedResources.txtPlaylistTableErrorLoadingPlaylists, ex.ToString))
        End Try
    End Sub

    Private Sub playlistSelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lv_playlists.SelectedIndexChanged 'setup the textbox so it shows the current playlists name when selected
        ' An empty selection exits without clearing the fields, so the previous name stays shown.
        If lv_playlists.SelectedItems.Count = 0 Then Exit Sub
        Dim thisItem = lv_playlists.SelectedItems(0)
        If thisItem Is Nothing Then
            tbox_playlistDestinationName.Text = ""
            lbl_PlaylistName.Text = ""
        Else
            lbl_PlaylistName.Text = thisItem.Text
            tbox_playlistDestinationName.Text = thisItem.Text
        End If
    End Sub


End Class
