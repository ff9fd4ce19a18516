''' <summary>
''' Edits the program's preferences. On load, each control is filled from My.Settings. OK writes
''' every control back, saves, and gives the destination folder to TransferSongs. Cancel closes
''' without writing anything. The two browse buttons only fill text boxes, so a picked path is kept
''' only if OK follows. The load and OK handlers must cover the same settings: a setting missing
''' from load would be saved from an unfilled control, and one missing from OK would be shown but
''' never saved.
''' </summary>
Public Class DLG_Prefs

    Private Sub DLG_Prefs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lbl_Destination.Text = My.Resources.LocalizedResources.txtSelectRootDirectoryForTransfer
        lbl_LibraryXML.Text = My.Resources.LocalizedResources.txtSelectItunesMusicLibraryXMLFile
        tb_Destination.Text = My.Settings.destinationSavePath
        tb_FileSaveStructure.Text = My.Settings.fileSaveStructure
        tb_LibraryXML.Text = My.Settings.iTunesMusicLibraryXMLpath
        chk_CheckItunesForExistingTracks.Checked = My.Settings.checkItunesForExistingTracks
        chk_DontAddPlaylistDupes.Checked = My.Settings.b_dontAddPlaylistDupes
        chk_ShowHiddenPlaylists.Checked = My.Settings.showHiddenPlaylists
        chk_SkipPhotoDatabase.Checked = My.Settings.skipPhotoDatabase
        chk_SkipArtworkDatabase.Checked = My.Settings.skipArtworkDatabase
        chk_EnableDiskModeHijacking.Checked = My.Settings.enableDiskModeHijacking
        chk_ShowEventLogAtStartup.Checked = My.Settings.showEventLogAtStartup
        chk_CheckForNewUpdatesOnStart.Checked = My.Settings.checkForNewUpdatesOnStart
        ' A NumericUpDown throws when Value is set outside its Minimum to Maximum range, so the
        ' stored size must lie within that range.
        nud_MaxPreviewFileSizeInMB.Value = My.Settings.maxPreviewFileSizeInMB
    End Sub

    ''' <summary>
    ''' Saves the settings; a new destination is also used by the next transfer.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        My.Settings.destinationSavePath = tb_Destination.Text
        My.Settings.fileSaveStructure = tb_FileSaveStructure.Text
        My.Settings.iTunesMusicLibraryXMLpath = tb_LibraryXML.Text
        My.Settings.checkItunesForExistingTracks = chk_CheckItunesForExistingTracks.Checked
        My.Settings.b_dontAddPlaylistDupes = chk_DontAddPlaylistDupes.Checked
        My.Settings.showHiddenPlaylists = chk_ShowHiddenPlaylists.Checked
        My.Settings.skipPhotoDatabase = chk_SkipPhotoDatabase.Checked
        My.Settings.skipArtworkDatabase = chk_SkipArtworkDatabase.Checked
        My.Settings.enableDiskModeHijacking = chk_EnableDiskModeHijacking.Checked
        My.Settings.showEventLogAtStartup = chk_ShowEventLogAtStartup.Checked
        My.Settings.checkForNewUpdatesOnStart = chk_CheckForNewUpdatesOnStart.Checked
        ' Value is a Decimal, and CInt turns it into the Integer setting by rounding any fraction
        ' to a whole number.
        My.Settings.maxPreviewFileSizeInMB = CInt(nud_MaxPreviewFileSizeInMB.Value)
        My.Settings.Save()
        ' TransferSongs holds the folder in its own field, so it is updated here as well as in the
        ' settings.
        TransferSongs.targetMusicFolder = My.Settings.destinationSavePath
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Close()
    End Sub

    Private Sub btn_Destination_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Destination.Click
        Using dlg As New FolderBrowserDialog
            dlg.Description = lbl_Destination.Text
            ' The folder browser starts at the folder currently typed. If the user cancels, the
            ' text box stays as it was.
            dlg.SelectedPath = tb_Destination.Text
            If dlg.ShowDialog(Me) = DialogResult.OK Then tb_Destination.Text = dlg.SelectedPath
        End Using
    End Sub

    Private Sub btn_LibraryXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_LibraryXML.Click
        Using dlg As New OpenFileDialog
            dlg.Title = lbl_LibraryXML.Text
            dlg.Filter = "XML (*.xml)|*.xml"
            ' The file dialog opens on the current path. The filter lists only .xml files.
            dlg.FileName = tb_LibraryXML.Text
            If dlg.ShowDialog(Me) = DialogResult.OK Then tb_LibraryXML.Text = dlg.FileName
        End Using
    End Sub
End Class
