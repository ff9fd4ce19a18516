' Validates and starts a transfer of the checked tracks, then follows the TransferSongs run
' through its events to update the progress dialog, the track grid and the buttons. Both transfer
' buttons are disabled when a run starts. The completion handler re-enables them, closes the
' dialog and drops the instance. Handlers raised off the UI thread re-run themselves on the
' control's thread through Invoke. The two checkbox handlers save the user's choices to
' My.Settings, which the Transfer click reads, and show the playlist name box only when both boxes
' are checked.
Option Compare Text
Public Class TransferButtonHandler

    Friend WithEvents btn_Transfer As System.Windows.Forms.Button

    Friend WithEvents btn_AutoTransfer As System.Windows.Forms.Button
    Friend WithEvents tbox_playlistDestinationName As System.Windows.Forms.TextBox
    Friend WithEvents lbl_playlistNameLable As System.Windows.Forms.Label
    Friend WithEvents chkbx_addTransfersToPlaylist As System.Windows.Forms.CheckBox
    Friend WithEvents chkbx_importTransfersToItunes As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach to whichever instance is assigned
    ''' here; assigning Nothing detaches them again.
    ''' </summary>
    Public WithEvents songTransfer As TransferSongs

    ''' <summary>
    ''' Parameterless delegate the event handlers use to queue a call to themselves on the UI
    ''' thread.
    ''' </summary>
    Private Delegate Sub thisDelSub()
    Private Sub btn_Transfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Transfer.Click
        ' With nothing checked there is nothing to transfer, so the click ends before iTunes is
        ' checked or any button is disabled.
        If P2PMediaView.SharedInstance.CheckedTracks.Count <= 0 Then
            MsgBox(My.Resources.LocalizedResources.txtTransferButtonErrorNoCheckedTracks, 0, Nothing)
            Exit Sub
        End If
        ' A playlist name is required only while importing and adding to a playlist are both
        ' switched on, as only then is the name box shown.
        If My.Settings.shouldImportTracksToItunes And My.Settings.shouldAddTracksToPlaylistsInItunes And tbox_playlistDestinationName.Text = "" Then
            MsgBox((My.Resources.LocalizedResources.txtTransferButtonErrorNoPlaylistName), 0, Nothing)
            Exit Sub
        End If
        Dim userChoice As DialogResult
        ' Repeats until the iTunes COM interface answers. Cancel aborts the click, Ignore goes on
        ' without it, and any other result, such as the user starting iTunes and pressing OK,
        ' tests again.
        While Utilities.ITunesCOMIsOpen = False

            'The iTunes COM interface is not running, ask the user to start iTunes
            userChoice = DLG_ITunesCOMIsClosed.ShowDialog
            If userChoice = Windows.Forms.DialogResult.Cancel Then Exit Sub
            If userChoice = Windows.Forms.DialogResult.Ignore Then Exit While
        End While

        ' Both buttons stay disabled for the whole run so a second transfer cannot start.
        ' SongTransferCompletedHandler turns them back on.
        btn_AutoTransfer.Enabled = False
        btn_Transfer.Enabled = False

        ' Refresh paints the dialog at once instead of waiting for the message loop, so it shows
        ' before Transfer_Checked_Songs is called.
        DLG_TransferStatus.Show()
        DLG_TransferStatus.Refresh()


        ' A fresh instance per click; assigning it to the WithEvents field is what connects the
        ' progress and completion handlers.
        songTransfer = New TransferSongs


        songTransfer.Transfer_Checked_Songs()


    End Sub

    Private Sub chkbx_addTransfersToPlaylist_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkbx_addTransfersToPlaylist.CheckedChanged
        ' Follows only this box. The import handler below hides the name controls again when
        ' importing is off.
        lbl_playlistNameLable.Visible = chkbx_addTransfersToPlaylist.Checked
        tbox_playlistDestinationName.Visible = chkbx_addTransfersToPlaylist.Checked
        My.Settings.shouldAddTracksToPlaylistsInItunes = chkbx_addTransfersToPlaylist.Checked

    End Sub
    Private Sub chkbx_importTransfersToItunes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkbx_importTransfersToItunes.CheckedChanged
        chkbx_addTransfersToPlaylist.Visible = chkbx_importTransfersToItunes.Checked
        My.Settings.shouldImportTracksToItunes = chkbx_importTransfersToItunes.Checked
        ' The name box is needed only when both options are on, matching the check in the Transfer
        ' click.
        If chkbx_importTransfersToItunes.Checked And chkbx_addTransfersToPlaylist.Checked Then
            tbox_playlistDestinationName.Visible = True
            lbl_playlistNameLable.Visible = True
        Else
            tbox_playlistDestinationName.Visible = False
            lbl_playlistNameLable.Visible = False
        End If

    End Sub
    Sub enableBtnTransfer()
        ' Called from the completion handler. Off the UI thread it invokes itself through a
        ' delegate, and the second call takes the Else branch.
        If (Me.btn_Transfer.InvokeRequired) Then
            Dim d As New enableBtnTransferCallback(AddressOf enableBtnTransfer)
            Me.btn_Transfer.Invoke(d, New Object() {})
        Else

            Me.btn_Transfer.Enabled = True

        End If

    End Sub
    Sub enableBtnAutoTransfer()

        If (Me.btn_AutoTransfer.InvokeRequired) Then
            Dim d As New enableBtnAutoTransferCallback(AddressOf enableBtnAutoTransfer)
            Me.btn_AutoTransfer.Invoke(d, New Object() {})
        Else

            Me.btn_AutoTransfer.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Runs once per transfer when TransferComplete is raised. Cleanup happens on the dialog's
    ''' thread, so the controls it touches are changed on their own thread.
    ''' </summary>
    Private Sub SongTransferCompletedHandler() Handles songTransfer.TransferComplete
        If DLG_TransferStatus.InvokeRequired Then
            Dim d As New thisDelSub(AddressOf SongTransferCompletedHandler)
            DLG_TransferStatus.Invoke(d, New Object() {})
        Else
            'Close the progress dialog
            DLG_TransferStatus.closeTransferStatus()

            GlobalVars.globalPlaylistTableHandler.lv_playlists.Enabled = True

            'destroy the songTransfer instance
            songTransfer = Nothing
            ' The capacity figure is refreshed after the transfer, which may have changed the disk
            ' contents.
            GlobalVars.globalSummaryTabHandler.updateHardDiskCapacityInfo()
            enableBtnTransfer()
            enableBtnAutoTransfer()


            ' The counts are read as shared members of TransferSongs, so they stay readable after
            ' the instance was set to Nothing above.
            DLG_TransferComplete.showTransferCompleteMessage(TransferSongs.successfulTransfers, TransferSongs.failedTransfers, TransferSongs.successfulPlaylistAdditions)
            ' Unregistered copies get the register prompt after every completed transfer.
            If (Not My.Settings.isRegistered) Then
                DLG_RegisterNow.showWithTimer()
            End If

        End If

    End Sub

    Private Sub TransferHandler_listIndexChanged() Handles songTransfer.CurrentListIndexChanged
        Dim podMusicTrackDatagridview As DataGridView = P2PMediaView.SharedInstance.PodMusicTrackDataGridView
        If podMusicTrackDatagridview.InvokeRequired Then
            Dim d As New thisDelSub(AddressOf TransferHandler_listIndexChanged)
            podMusicTrackDatagridview.Invoke(d, New Object() {})
        Else


            ' Any failure while showing the current track sets transferIsCancelled on the dialog
            ' and tells the user, rather than letting the exception escape the event.
            Try
                DLG_TransferStatus.lbl_nowTransferring.Text = TransferSongs.currentTrackText
                DLG_TransferStatus.lbl_nowTransferring.Refresh()
                ' The grid is redrawn only while the bar is in Continuous style.
                If DLG_TransferStatus.ProgressBar1.Style = ProgressBarStyle.Continuous Then
                    podMusicTrackDatagridview.Refresh()

                End If
            Catch ex As Exception
                DLG_TransferStatus.transferIsCancelled = True
                MsgBox(My.Resources.LocalizedResources.txtTransferButtonErrorUpdatingTrack)
            End Try

        End If

    End Sub

    Private Sub TransferHandler_ItemTransfered() Handles songTransfer.ItemTransfered
        Dim podMusicTrackDatagridview As DataGridView = P2PMediaView.SharedInstance.PodMusicTrackDataGridView
        If podMusicTrackDatagridview.InvokeRequired Then
            Dim d As New thisDelSub(AddressOf TransferHandler_itemTransfered)
            podMusicTrackDatagridview.Invoke(d, New Object() {})
        Else


            Try
                If DLG_TransferStatus.ProgressBar1.Style = ProgressBarStyle.Continuous Then
                    'update the progresbar
                    Dim progress As Double = (songTransfer.nowTransferingCount + 1) / songTransfer.checkTrackList.Count
                    ' Caps at 1 so Value can never go past Maximum, which would throw.
                    progress = Math.Min(1, progress)

                    DLG_TransferStatus.ProgressBar1.Maximum = 100
                    DLG_TransferStatus.ProgressBar1.Minimum = 0
                    ' The Double product is converted to the Integer Value by rounding.
                    DLG_TransferStatus.ProgressBar1.Value = DLG_TransferStatus.ProgressBar1.Maximum * progress

                    DLG_TransferStatus.ProgressBar1.Refresh()

                    podMusicTrackDatagridview.Refresh()

                End If
            Catch ex As Exception
            End Try

        End If

    End Sub


    ''' <summary>
    ''' Asks the running transfer to stop by setting transferCanceled on the current instance.
    ''' </summary>
    Private Sub btn_CancelTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        songTransfer.transferCanceled = True


    End Sub


    ''' <summary>
    ''' Swaps to the pressed image on hover; MouseLeave restores the normal one.
    ''' </summary>
    Private Sub btn_Transfer_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Transfer.MouseEnter
        btn_Transfer.BackgroundImage = My.Resources.newTransferButtonDown

    End Sub

    Private Sub btn_Transfer_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Transfer.MouseLeave
        btn_Transfer.BackgroundImage = My.Resources.newTransferButton

    End Sub

    Public Sub btn_AutoTransfer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_AutoTransfer.Click
        ' Acts only while the button is enabled, so Auto Transfer cannot open during a manual
        ' transfer.
        If btn_AutoTransfer.Enabled Then
            Dim autoTransferInstance As New AutoTransfer

            autoTransferInstance.showAutoTransferDialogForIPod(ConnectedDeviceHandler.SharedInstance.SelectedDevice)
        End If
    End Sub

    Private Sub btn_AutoTransfer_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_AutoTransfer.MouseEnter
        btn_AutoTransfer.BackgroundImage = My.Resources.newAutoTransferIconDown

    End Sub

    ''' <summary>
    ''' Delegates used by enableBtnTransfer and enableBtnAutoTransfer to call themselves through
    ''' Invoke.
    ''' </summary>
    Private Delegate Sub enableBtnTransferCallback()
    Private Delegate Sub enableBtnAutoTransferCallback()

    Private Sub btn_AutoTransfer_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AutoTransfer.MouseLeave
        btn_AutoTransfer.BackgroundImage = My.Resources.newAutoTransferIcon

    End Sub


End Class

''' <summary>
''' Explicit Integer values fix each member's number, so stored or passed numbers map back to the
''' same member.
''' </summary>
Public Enum P2PDATABASETYPE As Integer
    P2PDATABASETYPE_Unknown = 0
    P2PDATABASETYPE_iTunesDB = 1
    P2PDATABASETYPE_iTunesLibraryItlp = 2
    P2PDATABASETYPE_MediaLibrarySqlite = 3
    P2PDATABASETYPE_PurchasesFolder = 4
    P2PDATABASETYPE_RingtonesFolder = 5
End Enum

''' <summary>
''' A three-state flag: UNKNOWN (2) stands apart from plain true and false.
''' </summary>
Public Enum P2PFLAGVALUE As Integer
    P2PFLAGVALUE_FALSE = 0
    P2PFLAGVALUE_TRUE = 1
    P2PFLAGVALUE_UNKNOWN = 2
End Enum

''' <summary>
''' Media kinds, with Unknown placed last at 8 instead of at 0.
''' </summary>
Public Enum P2PMEDIATYPE As Integer
    P2PMEDIATYPE_Music = 0
    P2PMEDIATYPE_AudioBook = 1
    P2PMEDIATYPE_Movie = 2
    P2PMEDIATYPE_MusicVideo = 3
    P2PMEDIATYPE_TvShow = 4
    P2PMEDIATYPE_HomeVideo = 5
    P2PMEDIATYPE_Podcast = 6
    P2PMEDIATYPE_Ringtone = 7
    P2PMEDIATYPE_Unknown = 8
End Enum
