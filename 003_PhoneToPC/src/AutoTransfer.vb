' Shows a modal dialog that lists a connected device's playlists as checkable items, so the user
' can choose which ones to copy to the PC. The entry routine checks for a selected device and an
' open iTunes COM link. It then fills the list and the track-count labels and disables the main
' view's transfer buttons while the dialog is up. On OK it collects the Tag of each checked item
' and passes them to AutoTransferMethods. Checking or unchecking an item writes its state back to
' the playlist's autoTransferPlaylist flag and refreshes the playlist count label.
Imports IDeviceLibrary
Imports MPCrashReporter

Public Class AutoTransfer

    'This class handles the mass transfer of music from iPod to PC.

    'Load playlists to a new listview and show it on top of everything.

    Sub showAutoTransferDialogForIPod(ByRef thisDevice As PodObject)

        If ConnectedDeviceHandler.SharedInstance.SelectedDevice Is Nothing Then
            MsgBox(My.Resources.LocalizedResources.txtPleaseConnectADeviceToContinue)
            Exit Sub
        End If

        ' Keeps re-showing the closed-iTunes dialog until ITunesCOMIsOpen returns true. Cancel
        ' abandons the routine, Ignore goes on without the COM link, and any other result asks
        ' again.
        Do Until ITunesCOMIsOpen()
            Dim thisResult As DialogResult = DLG_ITunesCOMIsClosed.ShowDialog
            If (thisResult = Windows.Forms.DialogResult.Cancel) Then
                Exit Sub
            ElseIf thisResult = Windows.Forms.DialogResult.Ignore Then
                Exit Do
            End If
        Loop


        ' The thisDevice parameter supplies only this name label; the list and counts below come
        ' from ConnectedDeviceHandler's selected device.
        lbl_deviceName.Text = thisDevice.DeviceName

        ' The OK and Cancel handlers, or the Else branch below, turn these buttons back on.
        P2PMainView.commonInstance.P2PSummaryView1.btn_AutoTransfer.Enabled = False
        P2PMainView.commonInstance.P2PMediaView1.btn_Transfer.Enabled = False

        'Dump all the playlists into the listview with check boxes.
        ListView1.Items.Clear()
        ListView1.Items.AddRange(loadPlaylistsToListView(ConnectedDeviceHandler.SharedInstance.SelectedDevice))
        ' Runs after the list is filled because it reads the checked-item count for the playlists
        ' label.
        loadTrackDataToLabels(ConnectedDeviceHandler.SharedInstance.SelectedDevice.musicLib)

        If Me.ShowDialog(P2PMainView.commonInstance) = Windows.Forms.DialogResult.OK Then

            'Transfer the selected playlists to the pc and load them into the appropriate playlists

            DLG_TransferStatus.Show()
            Dim thisListOfPlaylists As New ArrayList
            ' Category items from PlaylistTableHandler are collected too if checked; the ToArray
            ' call below expects each Tag to be a PodPlaylist.
            For Each item As ListViewItem In ListView1.CheckedItems
                thisListOfPlaylists.Add(item.Tag)
            Next

            Dim thisTransferer As New AutoTransferMethods()
            thisTransferer.AutoTransferSongs(thisListOfPlaylists.ToArray(GetType(PodPlaylist)), ConnectedDeviceHandler.SharedInstance.SelectedDevice)

        Else
            P2PMainView.commonInstance.P2PSummaryView1.btn_AutoTransfer.Enabled = True
            P2PMainView.commonInstance.P2PMediaView1.btn_Transfer.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Splits the tracks by isAlreadyOnPC. For example, 10 tracks with 7 already on the PC set the
    ''' labels to 10, 7 and 3.
    ''' </summary>
    Private Sub loadTrackDataToLabels(ByRef tracks() As PodMusicTrack)
        lbl_tracksOnDevice.Text = tracks.Length.ToString

        Dim IsInItunesCount As Integer = 0
        Dim IsNotInItunesCount As Integer = 0

        For Each track As PodMusicTrack In tracks
            If track.isAlreadyOnPC Then
                IsInItunesCount += 1
            Else
                IsNotInItunesCount += 1
            End If
        Next
        lbl_tracksAlreadyInItunes.Text = IsInItunesCount.ToString
        lbl_tracksToTransfer.Text = IsNotInItunesCount.ToString
        lbl_PlaylistsToBuild.Text = ListView1.CheckedItems.Count.ToString
    End Sub

    Private Function loadPlaylistsToListView(ByRef thisDevice As PodObject) As ListViewItem()

        ' With no device it returns an empty array, so the caller's AddRange adds nothing.
        If thisDevice Is Nothing Then MsgBox(My.Resources.LocalizedResources.txtCouldNotLoadedAutoTransferBecauseNoDevice) : Return (New List(Of ListViewItem)).ToArray

        Dim playlists() As PodPlaylist = thisDevice.playlists

        Dim listItems As New ArrayList

        'First add all the playlists by visible and invisible

        For Each playlist As PodPlaylist In playlists
            ' Regular playlists come first and start checked, so they are selected for transfer by
            ' default.
            If playlist.isAutoPlaylist = False Then

                ' A hidden playlist is listed only when the showHiddenPlaylists setting is on.
                If playlist.isHidden = False Or (playlist.isHidden = True And My.Settings.showHiddenPlaylists = True) Then
                    Dim thisListItem As New ListViewItem(playlist.Name, 3)
                    thisListItem.SubItems.Add(playlist.trackIDs.Length)
                    thisListItem.Tag = playlist
                    thisListItem.Checked = True
                    listItems.Add(thisListItem)
                End If
            End If
        Next

        'Then add AutoPlaylists

        For Each playlist As PodPlaylist In playlists

            If playlist.isAutoPlaylist Then
                If playlist.isHidden = False Or (playlist.isHidden = True And My.Settings.showHiddenPlaylists = True) Then
                    ' Auto playlists without a trackIDs array are skipped, and the ones added
                    ' start unchecked.
                    If playlist.trackIDs Is Nothing = False Then
                        Dim thisListItem As New ListViewItem(playlist.Name, 4)
                        thisListItem.SubItems.Add(playlist.trackIDs.Length)
                        thisListItem.Tag = playlist
                        listItems.Add(thisListItem)
                    End If
                End If
            End If
        Next

        'Then category playlists
        listItems.Add(PlaylistTableHandler.createCategoryPlaylistAsListItem(P2PMEDIATYPE.P2PMEDIATYPE_Music, thisDevice, 5))
        ' One item per media type is appended after both playlist passes, using image indexes 5 to
        ' 10 after 3 for playlists and 4 for auto playlists.
        listItems.Add(PlaylistTableHandler.createCategoryPlaylistAsListItem(P2PMEDIATYPE.P2PMEDIATYPE_Movie, thisDevice, 6))
        listItems.Add(PlaylistTableHandler.createCategoryPlaylistAsListItem(P2PMEDIATYPE.P2PMEDIATYPE_TvShow, thisDevice, 7))
        listItems.Add(PlaylistTableHandler.createCategoryPlaylistAsListItem(P2PMEDIATYPE.P2PMEDIATYPE_AudioBook, thisDevice, 8))
        listItems.Add(PlaylistTableHandler.createCategoryPlaylistAsListItem(P2PMEDIATYPE.P2PMEDIATYPE_Ringtone, thisDevice, 9))
        listItems.Add(PlaylistTableHandler.createCategoryPlaylistAsListItem(P2PMEDIATYPE.P2PMEDIATYPE_Podcast, thisDevice, 10))

        Return listItems.ToArray(GetType(ListViewItem))

    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        P2PMainView.commonInstance.P2PSummaryView1.btn_AutoTransfer.Enabled = True
        P2PMainView.commonInstance.P2PMediaView1.btn_Transfer.Enabled = True
        ' This value becomes the return of ShowDialog in showAutoTransferDialogForIPod.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        P2PMainView.commonInstance.P2PSummaryView1.btn_AutoTransfer.Enabled = True
        P2PMainView.commonInstance.P2PMediaView1.btn_Transfer.Enabled = True
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ListView1_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListView1.ItemChecked
        Try
            If ListView1.CheckedItems Is Nothing = False Then
                lbl_PlaylistsToBuild.Text = ListView1.CheckedItems.Count.ToString
                If e.Item Is Nothing = False Then
                    If e.Item.Tag Is Nothing = False Then
                        ' Tag is read as Object, so this late-bound set works on any tagged object
                        ' that has autoTransferPlaylist; an exception here is logged rather than
                        ' raised.
                        e.Item.Tag.autoTransferPlaylist = e.Item.Checked
                    End If
                End If
            End If
        Catch ex As Exception
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Error, "An Exception has occurred: " & ex.ToString())
        End Try

    End Sub

End Class
