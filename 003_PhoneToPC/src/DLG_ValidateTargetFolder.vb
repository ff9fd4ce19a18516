''' <summary>
''' Asks for the folder that transfers are saved to, starting from the saved destination. OK accepts
''' only a folder that exists. It gives that folder to TransferSongs and saves it to the settings
''' before closing. For any other path, OK shows a message and keeps the dialog open.
''' </summary>
Public Class DLG_ValidateTargetFolder

    Private Sub DLG_ValidateTargetFolder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lbl_Message.Text = My.Resources.LocalizedResources.txtSelectRootDirectoryForTransfer
        tb_Folder.Text = My.Settings.destinationSavePath
    End Sub

    Private Sub btn_Browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Browse.Click
        Using dlg As New FolderBrowserDialog
            dlg.Description = lbl_Message.Text
            dlg.SelectedPath = tb_Folder.Text
            If dlg.ShowDialog(Me) = DialogResult.OK Then tb_Folder.Text = dlg.SelectedPath
        End Using
    End Sub

    ''' <summary>
    ''' The transfer shows this dialog until a folder is set; only an existing folder is taken.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' An empty text also fails this check, so an empty path is never stored.
        If Not IO.Directory.Exists(tb_Folder.Text) Then
            MsgBox(My.Resources.LocalizedResources.txtInvalidTargetFolder)
            Exit Sub
        End If
        TransferSongs.targetMusicFolder = tb_Folder.Text
        My.Settings.destinationSavePath = tb_Folder.Text
        My.Settings.Save()
        Close()
    End Sub
End Class
