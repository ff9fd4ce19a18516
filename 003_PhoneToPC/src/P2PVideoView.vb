''' <summary>
''' Lists a device's video previews in a grid and lets the user play one in an embedded player or
''' copy it to a chosen file. The grid is filled by loadPreviewsWithDevice; a double-click or the
''' row context menu acts on the single selected row, either through ShowMoviePreview or through
''' exportItemTo. exportItemTo stores the item and target path in two fields that a background
''' thread then reads to do the copy. SharedInstance points at the instance on P2PMainView until
''' this view's Load event replaces it with Me.
''' </summary>
Public Class P2PVideoView

    Private Shared _sharedInstance As P2PVideoView
    Public Shared ReadOnly Property SharedInstance As P2PVideoView
        Get
            If _sharedInstance Is Nothing Then
                _sharedInstance = P2PMainView.P2PVideoView1
            End If

            Return _sharedInstance
        End Get
    End Property

    Private Sub P2PVideoView_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        _sharedInstance = Me

    End Sub

    ''' <summary>
    ''' Passing Nothing empties the grid instead of leaving the previous device's rows.
    ''' </summary>
    Sub loadPreviewsWithDevice(ByRef device As PodObject)
        If device IsNot Nothing Then
            DataGridView1.DataSource = device.VideoPreviewList
        Else
            DataGridView1.DataSource = Nothing
        End If

        DataGridView1.Update()
    End Sub

    Private Sub previewSelectedItem()
        ' Does nothing unless exactly one row is selected, so no selection or a multi-row
        ' selection is ignored.
        If DataGridView1.SelectedRows.Count = 1 Then
            ShowMoviePreview(DataGridView1.SelectedRows(0).DataBoundItem)
        End If
    End Sub

    Private Sub DataGridView1_MouseDoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDoubleClick
        previewSelectedItem()
    End Sub

    Private Sub DataGridView1_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseClick
        ' Mono's grid never opens the row template's menu, so a right-click on a row opens it here.
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            ' Selecting the clicked row first means the menu handlers' SelectedRows refers to this
            ' row.
            DataGridView1.Rows(e.RowIndex).Selected = True
            ContextMenuStrip1.Show(Cursor.Position)
        End If
    End Sub

    Private Sub PreviewFileToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PreviewFileToolStripMenuItem.Click
        previewSelectedItem()
    End Sub

    Private Sub ExportFileToToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExportFileToToolStripMenuItem.Click
        ' The menu can outlive its row, e.g. when the device is unplugged while it is open.
        If DataGridView1.SelectedRows.Count = 1 Then
            exportItemTo(DataGridView1.SelectedRows(0).DataBoundItem)
        End If
    End Sub

    Sub ShowMoviePreview(ByRef vpi As P2PVideoPreviewItem)
        PreviewPanel.SharedInstance.setPreviewLabelsWithBusyText()

        ' A Nothing path shows the error and returns before the player is touched.
        Dim sourcePath As String = vpi.getLocalFilePath

        If sourcePath Is Nothing Then
            MsgBox(My.Resources.LocalizedResources.txtPreviewPanelErrorUnableToLoadVideo)
            Return
        End If

        PreviewPanel.SharedInstance.setPreviewLabelsWithVideoPreview(vpi)

        ' The flag is saved as True before the URL is assigned and reset only afterwards, so a
        ' crash while loading the player leaves True stored for the next run.
        My.Settings.b_failedToLaunchQuickTime = True
        My.Settings.Save()
        qt_videoPreview.URL = sourcePath
        qt_videoPreview.AutoPlay = True
        My.Settings.b_failedToLaunchQuickTime = False
        My.Settings.Save()

    End Sub

    Private _vpiToExport As P2PVideoPreviewItem
    Private _targetPathForExport As String

    Sub exportItemTo(ByRef vpi As P2PVideoPreviewItem)
        Dim browseTo As New SaveFileDialog

        browseTo.DefaultExt = vpi.Extension
        browseTo.FileName = vpi.Name
        browseTo.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
        browseTo.OverwritePrompt = True

        If browseTo.ShowDialog = Windows.Forms.DialogResult.OK Then

            ' ThreadStart takes no arguments, so the item and path are passed through fields.
            _targetPathForExport = browseTo.FileName
            _vpiToExport = vpi

            Dim exportThreadStart As New Threading.ThreadStart(AddressOf exportItemThreadStart)
            Dim exportThread As New Threading.Thread(exportThreadStart)
            exportThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' Runs off the UI thread; the busy indicator brackets the copy.
    ''' </summary>
    Private Sub exportItemThreadStart()
        BusyStatusIconHandler.startBusyStatusIndicatorWithText(My.Resources.LocalizedResources.txtBusyStatusCopyingToComputer)

        _vpiToExport.copyFileToPath(_targetPathForExport)

        BusyStatusIconHandler.raiseLoadingStatusCompleteEvent()

    End Sub

End Class
