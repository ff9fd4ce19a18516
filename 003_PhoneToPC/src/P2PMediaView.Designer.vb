<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class P2PMediaView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(P2PMediaView))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer6 = New System.Windows.Forms.SplitContainer()
        Me.tbCtrl_PlaylistsAndFilters = New System.Windows.Forms.TabControl()
        Me.tab_playlists = New System.Windows.Forms.TabPage()
        Me.lv_Playlists = New System.Windows.Forms.ListView()
        Me.col_Playlists = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.playlistIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.tab_filters = New System.Windows.Forms.TabPage()
        Me.FilterSelector1 = New PhoneToPC.FilterSelector()
        Me.picBx_PreviewThumb = New System.Windows.Forms.PictureBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.PodMusicTrackDataGridView = New System.Windows.Forms.DataGridView()
        Me.IsChecked = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.StatusImage = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ListView2RightClickMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.checkSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.unCheckSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.selectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.viewDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.PodMusicTrackBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.songListIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.checkBox_Video = New System.Windows.Forms.CheckBox()
        Me.checkBox_Transfered = New System.Windows.Forms.CheckBox()
        Me.checkBox_Music = New System.Windows.Forms.CheckBox()
        Me.lbl_PlaylistName = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.checkBox_inItunes = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btn_Transfer = New System.Windows.Forms.Button()
        Me.lbl_transfer = New System.Windows.Forms.Label()
        Me.grpBxOutputOptions = New System.Windows.Forms.GroupBox()
        Me.chkbx_addTransfersToPlaylist = New System.Windows.Forms.CheckBox()
        Me.tbox_playlistDestinationName = New System.Windows.Forms.TextBox()
        Me.chkbx_importTransfersToItunes = New System.Windows.Forms.CheckBox()
        Me.lbl_playlistNameLable = New System.Windows.Forms.Label()
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer6.Panel1.SuspendLayout()
        Me.SplitContainer6.Panel2.SuspendLayout()
        Me.SplitContainer6.SuspendLayout()
        Me.tbCtrl_PlaylistsAndFilters.SuspendLayout()
        Me.tab_playlists.SuspendLayout()
        Me.tab_filters.SuspendLayout()
        CType(Me.picBx_PreviewThumb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.PodMusicTrackDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ListView2RightClickMenu.SuspendLayout()
        CType(Me.PodMusicTrackBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.grpBxOutputOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer6
        '
        resources.ApplyResources(Me.SplitContainer6, "SplitContainer6")
        Me.SplitContainer6.Name = "SplitContainer6"
        '
        'SplitContainer6.Panel1
        '
        Me.SplitContainer6.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.SplitContainer6.Panel1.Controls.Add(Me.tbCtrl_PlaylistsAndFilters)
        resources.ApplyResources(Me.SplitContainer6.Panel1, "SplitContainer6.Panel1")
        '
        'SplitContainer6.Panel2
        '
        Me.SplitContainer6.Panel2.Controls.Add(Me.picBx_PreviewThumb)
        '
        'tbCtrl_PlaylistsAndFilters
        '
        Me.tbCtrl_PlaylistsAndFilters.Controls.Add(Me.tab_playlists)
        Me.tbCtrl_PlaylistsAndFilters.Controls.Add(Me.tab_filters)
        resources.ApplyResources(Me.tbCtrl_PlaylistsAndFilters, "tbCtrl_PlaylistsAndFilters")
        Me.tbCtrl_PlaylistsAndFilters.Name = "tbCtrl_PlaylistsAndFilters"
        Me.tbCtrl_PlaylistsAndFilters.SelectedIndex = 0
        '
        'tab_playlists
        '
        Me.tab_playlists.Controls.Add(Me.lv_Playlists)
        resources.ApplyResources(Me.tab_playlists, "tab_playlists")
        Me.tab_playlists.Name = "tab_playlists"
        Me.tab_playlists.UseVisualStyleBackColor = True
        '
        'lv_Playlists
        '
        Me.lv_Playlists.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_Playlists})
        resources.ApplyResources(Me.lv_Playlists, "lv_Playlists")
        Me.lv_Playlists.FullRowSelect = True
        Me.lv_Playlists.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lv_Playlists.MultiSelect = False
        Me.lv_Playlists.Name = "lv_Playlists"
        Me.lv_Playlists.SmallImageList = Me.playlistIcons
        Me.lv_Playlists.UseCompatibleStateImageBehavior = False
        Me.lv_Playlists.View = System.Windows.Forms.View.Details
        '
        'col_Playlists
        '
        resources.ApplyResources(Me.col_Playlists, "col_Playlists")
        '
        'playlistIcons
        '
        Me.playlistIcons.ImageStream = CType(resources.GetObject("playlistIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.playlistIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.playlistIcons.Images.SetKeyName(0, "playlistIcon-ipod.png")
        Me.playlistIcons.Images.SetKeyName(1, "playlistIcon-iphone.png")
        Me.playlistIcons.Images.SetKeyName(2, "playlistStandardIcon-small.png")
        Me.playlistIcons.Images.SetKeyName(3, "playlistIcon-small.png")
        Me.playlistIcons.Images.SetKeyName(4, "autoPlaylist-small.png")
        Me.playlistIcons.Images.SetKeyName(5, "musicLibraryIcon.png")
        Me.playlistIcons.Images.SetKeyName(6, "movieIcon.png")
        Me.playlistIcons.Images.SetKeyName(7, "tvIcon-small.png")
        Me.playlistIcons.Images.SetKeyName(8, "playlistIcon-books.png")
        Me.playlistIcons.Images.SetKeyName(9, "bell-16x16.png")
        Me.playlistIcons.Images.SetKeyName(10, "playlistIcon-podcasts.png")
        '
        'tab_filters
        '
        Me.tab_filters.Controls.Add(Me.FilterSelector1)
        resources.ApplyResources(Me.tab_filters, "tab_filters")
        Me.tab_filters.Name = "tab_filters"
        Me.tab_filters.UseVisualStyleBackColor = True
        '
        'FilterSelector1
        '
        resources.ApplyResources(Me.FilterSelector1, "FilterSelector1")
        Me.FilterSelector1.Name = "FilterSelector1"
        '
        'picBx_PreviewThumb
        '
        Me.picBx_PreviewThumb.BackColor = System.Drawing.Color.Transparent
        Me.picBx_PreviewThumb.BackgroundImage = My.Resources.LocalizedResources.noImageSelected
        resources.ApplyResources(Me.picBx_PreviewThumb, "picBx_PreviewThumb")
        Me.picBx_PreviewThumb.Name = "picBx_PreviewThumb"
        Me.picBx_PreviewThumb.TabStop = False
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer6)
        '
        'SplitContainer1.Panel2
        '
        resources.ApplyResources(Me.SplitContainer1.Panel2, "SplitContainer1.Panel2")
        Me.SplitContainer1.Panel2.Controls.Add(Me.PodMusicTrackDataGridView)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        '
        'PodMusicTrackDataGridView
        '
        Me.PodMusicTrackDataGridView.AllowUserToAddRows = False
        Me.PodMusicTrackDataGridView.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.PodMusicTrackDataGridView.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.PodMusicTrackDataGridView.AutoGenerateColumns = False
        Me.PodMusicTrackDataGridView.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.PodMusicTrackDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PodMusicTrackDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IsChecked, Me.StatusImage, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn10})
        Me.PodMusicTrackDataGridView.ContextMenuStrip = Me.ListView2RightClickMenu
        Me.PodMusicTrackDataGridView.DataSource = Me.PodMusicTrackBindingSource
        resources.ApplyResources(Me.PodMusicTrackDataGridView, "PodMusicTrackDataGridView")
        Me.PodMusicTrackDataGridView.Name = "PodMusicTrackDataGridView"
        Me.PodMusicTrackDataGridView.RowHeadersVisible = False
        Me.PodMusicTrackDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'IsChecked
        '
        Me.IsChecked.DataPropertyName = "IsChecked"
        resources.ApplyResources(Me.IsChecked, "IsChecked")
        Me.IsChecked.Name = "IsChecked"
        '
        'StatusImage
        '
        Me.StatusImage.DataPropertyName = "StatusImage"
        resources.ApplyResources(Me.StatusImage, "StatusImage")
        Me.StatusImage.Name = "StatusImage"
        Me.StatusImage.ReadOnly = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "Name"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn1, "DataGridViewTextBoxColumn1")
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "Artist"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn2, "DataGridViewTextBoxColumn2")
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "Time"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn8, "DataGridViewTextBoxColumn8")
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "Genre"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn5, "DataGridViewTextBoxColumn5")
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "Album"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn4, "DataGridViewTextBoxColumn4")
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "FileType"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn6, "DataGridViewTextBoxColumn6")
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "Composer"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn3, "DataGridViewTextBoxColumn3")
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "Size"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn10, "DataGridViewTextBoxColumn10")
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        '
        'ListView2RightClickMenu
        '
        Me.ListView2RightClickMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.checkSelected, Me.unCheckSelected, Me.selectAll, Me.viewDetails})
        Me.ListView2RightClickMenu.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ListView2RightClickMenu, "ListView2RightClickMenu")
        '
        'checkSelected
        '
        Me.checkSelected.Name = "checkSelected"
        resources.ApplyResources(Me.checkSelected, "checkSelected")
        '
        'unCheckSelected
        '
        Me.unCheckSelected.Name = "unCheckSelected"
        resources.ApplyResources(Me.unCheckSelected, "unCheckSelected")
        '
        'selectAll
        '
        Me.selectAll.Name = "selectAll"
        resources.ApplyResources(Me.selectAll, "selectAll")
        '
        'viewDetails
        '
        Me.viewDetails.Name = "viewDetails"
        resources.ApplyResources(Me.viewDetails, "viewDetails")
        '
        'PodMusicTrackBindingSource
        '
        Me.PodMusicTrackBindingSource.AllowNew = True
        Me.PodMusicTrackBindingSource.DataSource = GetType(PodMusicTrack)
        Me.PodMusicTrackBindingSource.Sort = ""
        '
        'songListIcons
        '
        Me.songListIcons.ImageStream = CType(resources.GetObject("songListIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.songListIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.songListIcons.Images.SetKeyName(0, "16x16-check.ico")
        Me.songListIcons.Images.SetKeyName(1, "16x16-star.ico")
        Me.songListIcons.Images.SetKeyName(2, "16x16-lockedstar.ico")
        Me.songListIcons.Images.SetKeyName(3, "16x16-moviecheck.ico")
        Me.songListIcons.Images.SetKeyName(4, "16x16-moviechecklock.ico")
        Me.songListIcons.Images.SetKeyName(5, "16x16-moviestarlock.ico")
        Me.songListIcons.Images.SetKeyName(6, "16x16-moviestar.ico")
        Me.songListIcons.Images.SetKeyName(7, "arrow.ico")
        Me.songListIcons.Images.SetKeyName(8, "arrowcheck.ico")
        Me.songListIcons.Images.SetKeyName(9, "16x16-movie.ico")
        Me.songListIcons.Images.SetKeyName(10, "16x16-MusicNote2.ico")
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3.Controls.Add(Me.checkBox_Video)
        Me.Panel3.Controls.Add(Me.checkBox_Transfered)
        Me.Panel3.Controls.Add(Me.checkBox_Music)
        Me.Panel3.Controls.Add(Me.lbl_PlaylistName)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.checkBox_inItunes)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'checkBox_Video
        '
        resources.ApplyResources(Me.checkBox_Video, "checkBox_Video")
        Me.checkBox_Video.Checked = True
        Me.checkBox_Video.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkBox_Video.Name = "checkBox_Video"
        Me.checkBox_Video.UseVisualStyleBackColor = True
        '
        'checkBox_Transfered
        '
        resources.ApplyResources(Me.checkBox_Transfered, "checkBox_Transfered")
        Me.checkBox_Transfered.Checked = True
        Me.checkBox_Transfered.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkBox_Transfered.Name = "checkBox_Transfered"
        Me.checkBox_Transfered.UseVisualStyleBackColor = True
        '
        'checkBox_Music
        '
        resources.ApplyResources(Me.checkBox_Music, "checkBox_Music")
        Me.checkBox_Music.Checked = True
        Me.checkBox_Music.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkBox_Music.Name = "checkBox_Music"
        Me.checkBox_Music.UseVisualStyleBackColor = True
        '
        'lbl_PlaylistName
        '
        resources.ApplyResources(Me.lbl_PlaylistName, "lbl_PlaylistName")
        Me.lbl_PlaylistName.Name = "lbl_PlaylistName"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'checkBox_inItunes
        '
        resources.ApplyResources(Me.checkBox_inItunes, "checkBox_inItunes")
        Me.checkBox_inItunes.Checked = True
        Me.checkBox_inItunes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkBox_inItunes.Name = "checkBox_inItunes"
        Me.checkBox_inItunes.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btn_Transfer)
        Me.Panel2.Controls.Add(Me.lbl_transfer)
        Me.Panel2.Controls.Add(Me.grpBxOutputOptions)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'btn_Transfer
        '
        resources.ApplyResources(Me.btn_Transfer, "btn_Transfer")
        Me.btn_Transfer.BackgroundImage = My.Resources.Resources.newTransferButton
        Me.btn_Transfer.FlatAppearance.BorderSize = 0
        Me.btn_Transfer.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btn_Transfer.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btn_Transfer.Name = "btn_Transfer"
        Me.btn_Transfer.TabStop = False
        Me.btn_Transfer.UseVisualStyleBackColor = True
        '
        'lbl_transfer
        '
        resources.ApplyResources(Me.lbl_transfer, "lbl_transfer")
        Me.lbl_transfer.Name = "lbl_transfer"
        '
        'grpBxOutputOptions
        '
        Me.grpBxOutputOptions.Controls.Add(Me.chkbx_addTransfersToPlaylist)
        Me.grpBxOutputOptions.Controls.Add(Me.tbox_playlistDestinationName)
        Me.grpBxOutputOptions.Controls.Add(Me.chkbx_importTransfersToItunes)
        Me.grpBxOutputOptions.Controls.Add(Me.lbl_playlistNameLable)
        resources.ApplyResources(Me.grpBxOutputOptions, "grpBxOutputOptions")
        Me.grpBxOutputOptions.Name = "grpBxOutputOptions"
        Me.grpBxOutputOptions.TabStop = False
        '
        'chkbx_addTransfersToPlaylist
        '
        resources.ApplyResources(Me.chkbx_addTransfersToPlaylist, "chkbx_addTransfersToPlaylist")
        Me.chkbx_addTransfersToPlaylist.Checked = True
        Me.chkbx_addTransfersToPlaylist.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkbx_addTransfersToPlaylist.Name = "chkbx_addTransfersToPlaylist"
        Me.chkbx_addTransfersToPlaylist.UseVisualStyleBackColor = True
        '
        'tbox_playlistDestinationName
        '
        resources.ApplyResources(Me.tbox_playlistDestinationName, "tbox_playlistDestinationName")
        Me.tbox_playlistDestinationName.Name = "tbox_playlistDestinationName"
        '
        'chkbx_importTransfersToItunes
        '
        resources.ApplyResources(Me.chkbx_importTransfersToItunes, "chkbx_importTransfersToItunes")
        Me.chkbx_importTransfersToItunes.Checked = True
        Me.chkbx_importTransfersToItunes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkbx_importTransfersToItunes.Name = "chkbx_importTransfersToItunes"
        Me.chkbx_importTransfersToItunes.UseVisualStyleBackColor = True
        '
        'lbl_playlistNameLable
        '
        resources.ApplyResources(Me.lbl_playlistNameLable, "lbl_playlistNameLable")
        Me.lbl_playlistNameLable.Name = "lbl_playlistNameLable"
        '
        'P2PMediaView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "P2PMediaView"
        Me.SplitContainer6.Panel1.ResumeLayout(False)
        Me.SplitContainer6.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer6.ResumeLayout(False)
        Me.tbCtrl_PlaylistsAndFilters.ResumeLayout(False)
        Me.tab_playlists.ResumeLayout(False)
        Me.tab_filters.ResumeLayout(False)
        CType(Me.picBx_PreviewThumb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.PodMusicTrackDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ListView2RightClickMenu.ResumeLayout(False)
        CType(Me.PodMusicTrackBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.grpBxOutputOptions.ResumeLayout(False)
        Me.grpBxOutputOptions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer6 As System.Windows.Forms.SplitContainer
    Friend WithEvents tbCtrl_PlaylistsAndFilters As System.Windows.Forms.TabControl
    Friend WithEvents tab_playlists As System.Windows.Forms.TabPage
    Friend WithEvents lv_Playlists As System.Windows.Forms.ListView
    Friend WithEvents col_Playlists As System.Windows.Forms.ColumnHeader
    Friend WithEvents tab_filters As System.Windows.Forms.TabPage
    Friend WithEvents FilterSelector1 As PhoneToPC.FilterSelector
    Friend WithEvents picBx_PreviewThumb As System.Windows.Forms.PictureBox
    Friend WithEvents checkBox_Transfered As System.Windows.Forms.CheckBox
    Friend WithEvents checkBox_Video As System.Windows.Forms.CheckBox
    Friend WithEvents checkBox_Music As System.Windows.Forms.CheckBox
    Friend WithEvents checkBox_inItunes As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl_PlaylistName As System.Windows.Forms.Label
    Friend WithEvents btn_Transfer As System.Windows.Forms.Button
    Friend WithEvents lbl_transfer As System.Windows.Forms.Label
    Friend WithEvents grpBxOutputOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkbx_addTransfersToPlaylist As System.Windows.Forms.CheckBox
    Friend WithEvents tbox_playlistDestinationName As System.Windows.Forms.TextBox
    Friend WithEvents chkbx_importTransfersToItunes As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_playlistNameLable As System.Windows.Forms.Label
    Friend WithEvents ListView2RightClickMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents checkSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents unCheckSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents selectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents viewDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents songListIcons As System.Windows.Forms.ImageList
    Friend WithEvents playlistIcons As System.Windows.Forms.ImageList
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PodMusicTrackDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents PodMusicTrackBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents IsChecked As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents StatusImage As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
