<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class P2PMainView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(P2PMainView))
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.PlaybackControls1 = New PhoneToPC.PlaybackControls
        Me.PreviewPanel1 = New PhoneToPC.PreviewPanel
        Me.panel_SearchTextBar = New System.Windows.Forms.Panel
        Me.tbox_Search = New System.Windows.Forms.TextBox
        Me.lbl_search = New System.Windows.Forms.Label
        Me.tabCtrl_MainTabControl = New System.Windows.Forms.TabControl
        Me.tab_Summary = New System.Windows.Forms.TabPage
        Me.P2PSummaryView1 = New PhoneToPC.P2PSummaryView
        Me.tab_Songs = New System.Windows.Forms.TabPage
        Me.P2PMediaView1 = New PhoneToPC.P2PMediaView
        Me.tab_VideoPreview = New System.Windows.Forms.TabPage
        Me.P2PVideoView1 = New PhoneToPC.P2PVideoView
        Me.tab_PictureViewer = New System.Windows.Forms.TabPage
        Me.P2PPhotoView1 = New PhoneToPC.P2PPhotoView
        Me.tab_backups = New System.Windows.Forms.TabPage
        Me.tabIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.cmbxConnectedDevices = New System.Windows.Forms.ComboBox
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UncheckAllShownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.日本ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TransferToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AutomaticTransferToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowEventLoggerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WelcomeScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SupportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.RegisterPodToPCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GetRegistrationCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EnterRegistrationCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TransferCheckedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IPodControlsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FindAndScanIPodToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReadITunesDBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowPlaylistsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowSongsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ITunesControlsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.col_Name = New System.Windows.Forms.ColumnHeader
        Me.col_Artist = New System.Windows.Forms.ColumnHeader
        Me.col_Time = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.timer_SearchText = New System.Windows.Forms.Timer(Me.components)
        Me.timer_LoadingIcon = New System.Windows.Forms.Timer(Me.components)
        Me.timer_iPodConnectCheck = New System.Windows.Forms.Timer(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.ofd_FindiTunesLibXML = New System.Windows.Forms.OpenFileDialog
        Me.fbd_selectMyMuiscFolder = New System.Windows.Forms.FolderBrowserDialog
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbl_statusText = New System.Windows.Forms.ToolStripStatusLabel
        Me.progBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.cmbxBackupSelector = New System.Windows.Forms.ComboBox
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.panel_SearchTextBar.SuspendLayout()
        Me.tabCtrl_MainTabControl.SuspendLayout()
        Me.tab_Summary.SuspendLayout()
        Me.tab_Songs.SuspendLayout()
        Me.tab_VideoPreview.SuspendLayout()
        Me.tab_PictureViewer.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.PlaybackControls1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PreviewPanel1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.panel_SearchTextBar)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.SplitContainer2.Panel2.Controls.Add(Me.tabCtrl_MainTabControl)
        resources.ApplyResources(Me.SplitContainer2.Panel2, "SplitContainer2.Panel2")
        '
        'PlaybackControls1
        '
        Me.PlaybackControls1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PlaybackControls1, "PlaybackControls1")
        Me.PlaybackControls1.Name = "PlaybackControls1"
        '
        'PreviewPanel1
        '
        resources.ApplyResources(Me.PreviewPanel1, "PreviewPanel1")
        Me.PreviewPanel1.BackColor = System.Drawing.Color.Transparent
        Me.PreviewPanel1.MinimumSize = New System.Drawing.Size(301, 50)
        Me.PreviewPanel1.Name = "PreviewPanel1"
        '
        'panel_SearchTextBar
        '
        resources.ApplyResources(Me.panel_SearchTextBar, "panel_SearchTextBar")
        Me.panel_SearchTextBar.BackgroundImage = My.Resources.Resources.searchBoxBkg
        Me.panel_SearchTextBar.Controls.Add(Me.tbox_Search)
        Me.panel_SearchTextBar.Controls.Add(Me.lbl_search)
        Me.panel_SearchTextBar.Name = "panel_SearchTextBar"
        '
        'tbox_Search
        '
        Me.tbox_Search.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tbox_Search, "tbox_Search")
        Me.tbox_Search.Name = "tbox_Search"
        '
        'lbl_search
        '
        resources.ApplyResources(Me.lbl_search, "lbl_search")
        Me.lbl_search.BackColor = System.Drawing.Color.Transparent
        Me.lbl_search.Name = "lbl_search"
        '
        'tabCtrl_MainTabControl
        '
        Me.tabCtrl_MainTabControl.Controls.Add(Me.tab_Summary)
        Me.tabCtrl_MainTabControl.Controls.Add(Me.tab_Songs)
        Me.tabCtrl_MainTabControl.Controls.Add(Me.tab_VideoPreview)
        Me.tabCtrl_MainTabControl.Controls.Add(Me.tab_PictureViewer)
        Me.tabCtrl_MainTabControl.Controls.Add(Me.tab_backups)
        resources.ApplyResources(Me.tabCtrl_MainTabControl, "tabCtrl_MainTabControl")
        Me.tabCtrl_MainTabControl.ImageList = Me.tabIcons
        Me.tabCtrl_MainTabControl.Name = "tabCtrl_MainTabControl"
        Me.tabCtrl_MainTabControl.SelectedIndex = 0
        '
        'tab_Summary
        '
        Me.tab_Summary.Controls.Add(Me.P2PSummaryView1)
        resources.ApplyResources(Me.tab_Summary, "tab_Summary")
        Me.tab_Summary.Name = "tab_Summary"
        Me.tab_Summary.UseVisualStyleBackColor = True
        '
        'P2PSummaryView1
        '
        resources.ApplyResources(Me.P2PSummaryView1, "P2PSummaryView1")
        Me.P2PSummaryView1.Name = "P2PSummaryView1"
        '
        'tab_Songs
        '
        Me.tab_Songs.Controls.Add(Me.P2PMediaView1)
        resources.ApplyResources(Me.tab_Songs, "tab_Songs")
        Me.tab_Songs.Name = "tab_Songs"
        Me.tab_Songs.UseVisualStyleBackColor = True
        '
        'P2PMediaView1
        '
        resources.ApplyResources(Me.P2PMediaView1, "P2PMediaView1")
        Me.P2PMediaView1.Name = "P2PMediaView1"
        '
        'tab_VideoPreview
        '
        Me.tab_VideoPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(136, Byte), Integer), CType(CType(175, Byte), Integer))
        Me.tab_VideoPreview.Controls.Add(Me.P2PVideoView1)
        Me.tab_VideoPreview.ForeColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.tab_VideoPreview, "tab_VideoPreview")
        Me.tab_VideoPreview.Name = "tab_VideoPreview"
        Me.tab_VideoPreview.UseVisualStyleBackColor = True
        '
        'P2PVideoView1
        '
        resources.ApplyResources(Me.P2PVideoView1, "P2PVideoView1")
        Me.P2PVideoView1.Name = "P2PVideoView1"
        '
        'tab_PictureViewer
        '
        Me.tab_PictureViewer.Controls.Add(Me.P2PPhotoView1)
        resources.ApplyResources(Me.tab_PictureViewer, "tab_PictureViewer")
        Me.tab_PictureViewer.Name = "tab_PictureViewer"
        Me.tab_PictureViewer.UseVisualStyleBackColor = True
        '
        'P2PPhotoView1
        '
        resources.ApplyResources(Me.P2PPhotoView1, "P2PPhotoView1")
        Me.P2PPhotoView1.Name = "P2PPhotoView1"
        '
        'tab_backups
        '
        resources.ApplyResources(Me.tab_backups, "tab_backups")
        Me.tab_backups.Name = "tab_backups"
        Me.tab_backups.UseVisualStyleBackColor = True
        '
        'tabIcons
        '
        Me.tabIcons.ImageStream = CType(resources.GetObject("tabIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.tabIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.tabIcons.Images.SetKeyName(0, "16x16-ipod.ico")
        Me.tabIcons.Images.SetKeyName(1, "16x16-MusicNote2.ico")
        Me.tabIcons.Images.SetKeyName(2, "16x16-playlist.ico")
        Me.tabIcons.Images.SetKeyName(3, "16x16-movie.ico")
        Me.tabIcons.Images.SetKeyName(4, "16x16photoIcon.png")
        Me.tabIcons.Images.SetKeyName(5, "archives-16x16.png")
        '
        'cmbxConnectedDevices
        '
        resources.ApplyResources(Me.cmbxConnectedDevices, "cmbxConnectedDevices")
        Me.cmbxConnectedDevices.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxConnectedDevices.FormattingEnabled = True
        Me.cmbxConnectedDevices.Name = "cmbxConnectedDevices"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem1, Me.EditToolStripMenuItem, Me.TransferToolStripMenuItem1, Me.HelpToolStripMenuItem1, Me.RegisterPodToPCToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'FileToolStripMenuItem1
        '
        Me.FileToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckForUpdatesToolStripMenuItem, Me.ExitToolStripMenuItem1})
        Me.FileToolStripMenuItem1.Name = "FileToolStripMenuItem1"
        resources.ApplyResources(Me.FileToolStripMenuItem1, "FileToolStripMenuItem1")
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        resources.ApplyResources(Me.CheckForUpdatesToolStripMenuItem, "CheckForUpdatesToolStripMenuItem")
        '
        'ExitToolStripMenuItem1
        '
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        resources.ApplyResources(Me.ExitToolStripMenuItem1, "ExitToolStripMenuItem1")
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectAllToolStripMenuItem, Me.UncheckAllShownToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.LanguageToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        resources.ApplyResources(Me.EditToolStripMenuItem, "EditToolStripMenuItem")
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        resources.ApplyResources(Me.SelectAllToolStripMenuItem, "SelectAllToolStripMenuItem")
        '
        'UncheckAllShownToolStripMenuItem
        '
        Me.UncheckAllShownToolStripMenuItem.Name = "UncheckAllShownToolStripMenuItem"
        resources.ApplyResources(Me.UncheckAllShownToolStripMenuItem, "UncheckAllShownToolStripMenuItem")
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        resources.ApplyResources(Me.OptionsToolStripMenuItem, "OptionsToolStripMenuItem")
        '
        'LanguageToolStripMenuItem
        '
        Me.LanguageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnglishToolStripMenuItem, Me.日本ToolStripMenuItem})
        Me.LanguageToolStripMenuItem.Name = "LanguageToolStripMenuItem"
        resources.ApplyResources(Me.LanguageToolStripMenuItem, "LanguageToolStripMenuItem")
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        resources.ApplyResources(Me.EnglishToolStripMenuItem, "EnglishToolStripMenuItem")
        '
        '日本ToolStripMenuItem
        '
        Me.日本ToolStripMenuItem.Name = "日本ToolStripMenuItem"
        resources.ApplyResources(Me.日本ToolStripMenuItem, "日本ToolStripMenuItem")
        '
        'TransferToolStripMenuItem1
        '
        Me.TransferToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutomaticTransferToolStripMenuItem})
        Me.TransferToolStripMenuItem1.Name = "TransferToolStripMenuItem1"
        resources.ApplyResources(Me.TransferToolStripMenuItem1, "TransferToolStripMenuItem1")
        '
        'AutomaticTransferToolStripMenuItem
        '
        Me.AutomaticTransferToolStripMenuItem.Name = "AutomaticTransferToolStripMenuItem"
        resources.ApplyResources(Me.AutomaticTransferToolStripMenuItem, "AutomaticTransferToolStripMenuItem")
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowEventLoggerToolStripMenuItem, Me.WelcomeScreenToolStripMenuItem, Me.SupportToolStripMenuItem, Me.AboutToolStripMenuItem1})
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        resources.ApplyResources(Me.HelpToolStripMenuItem1, "HelpToolStripMenuItem1")
        '
        'ShowEventLoggerToolStripMenuItem
        '
        Me.ShowEventLoggerToolStripMenuItem.Name = "ShowEventLoggerToolStripMenuItem"
        resources.ApplyResources(Me.ShowEventLoggerToolStripMenuItem, "ShowEventLoggerToolStripMenuItem")
        '
        'WelcomeScreenToolStripMenuItem
        '
        Me.WelcomeScreenToolStripMenuItem.Name = "WelcomeScreenToolStripMenuItem"
        resources.ApplyResources(Me.WelcomeScreenToolStripMenuItem, "WelcomeScreenToolStripMenuItem")
        '
        'SupportToolStripMenuItem
        '
        Me.SupportToolStripMenuItem.Name = "SupportToolStripMenuItem"
        resources.ApplyResources(Me.SupportToolStripMenuItem, "SupportToolStripMenuItem")
        '
        'AboutToolStripMenuItem1
        '
        Me.AboutToolStripMenuItem1.Name = "AboutToolStripMenuItem1"
        resources.ApplyResources(Me.AboutToolStripMenuItem1, "AboutToolStripMenuItem1")
        '
        'RegisterPodToPCToolStripMenuItem
        '
        Me.RegisterPodToPCToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetRegistrationCodeToolStripMenuItem, Me.EnterRegistrationCodeToolStripMenuItem})
        Me.RegisterPodToPCToolStripMenuItem.Name = "RegisterPodToPCToolStripMenuItem"
        resources.ApplyResources(Me.RegisterPodToPCToolStripMenuItem, "RegisterPodToPCToolStripMenuItem")
        '
        'GetRegistrationCodeToolStripMenuItem
        '
        Me.GetRegistrationCodeToolStripMenuItem.Name = "GetRegistrationCodeToolStripMenuItem"
        resources.ApplyResources(Me.GetRegistrationCodeToolStripMenuItem, "GetRegistrationCodeToolStripMenuItem")
        '
        'EnterRegistrationCodeToolStripMenuItem
        '
        Me.EnterRegistrationCodeToolStripMenuItem.Name = "EnterRegistrationCodeToolStripMenuItem"
        resources.ApplyResources(Me.EnterRegistrationCodeToolStripMenuItem, "EnterRegistrationCodeToolStripMenuItem")
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TransferCheckedToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
        '
        'TransferCheckedToolStripMenuItem
        '
        Me.TransferCheckedToolStripMenuItem.Name = "TransferCheckedToolStripMenuItem"
        resources.ApplyResources(Me.TransferCheckedToolStripMenuItem, "TransferCheckedToolStripMenuItem")
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        resources.ApplyResources(Me.ExitToolStripMenuItem, "ExitToolStripMenuItem")
        '
        'IPodControlsToolStripMenuItem
        '
        Me.IPodControlsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FindAndScanIPodToolStripMenuItem, Me.ReadITunesDBToolStripMenuItem, Me.ShowPlaylistsToolStripMenuItem, Me.ShowSongsToolStripMenuItem})
        Me.IPodControlsToolStripMenuItem.Name = "IPodControlsToolStripMenuItem"
        resources.ApplyResources(Me.IPodControlsToolStripMenuItem, "IPodControlsToolStripMenuItem")
        '
        'FindAndScanIPodToolStripMenuItem
        '
        Me.FindAndScanIPodToolStripMenuItem.Name = "FindAndScanIPodToolStripMenuItem"
        resources.ApplyResources(Me.FindAndScanIPodToolStripMenuItem, "FindAndScanIPodToolStripMenuItem")
        '
        'ReadITunesDBToolStripMenuItem
        '
        Me.ReadITunesDBToolStripMenuItem.Name = "ReadITunesDBToolStripMenuItem"
        resources.ApplyResources(Me.ReadITunesDBToolStripMenuItem, "ReadITunesDBToolStripMenuItem")
        '
        'ShowPlaylistsToolStripMenuItem
        '
        Me.ShowPlaylistsToolStripMenuItem.Name = "ShowPlaylistsToolStripMenuItem"
        resources.ApplyResources(Me.ShowPlaylistsToolStripMenuItem, "ShowPlaylistsToolStripMenuItem")
        '
        'ShowSongsToolStripMenuItem
        '
        Me.ShowSongsToolStripMenuItem.Name = "ShowSongsToolStripMenuItem"
        resources.ApplyResources(Me.ShowSongsToolStripMenuItem, "ShowSongsToolStripMenuItem")
        '
        'ITunesControlsToolStripMenuItem
        '
        Me.ITunesControlsToolStripMenuItem.Name = "ITunesControlsToolStripMenuItem"
        resources.ApplyResources(Me.ITunesControlsToolStripMenuItem, "ITunesControlsToolStripMenuItem")
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        resources.ApplyResources(Me.HelpToolStripMenuItem, "HelpToolStripMenuItem")
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        resources.ApplyResources(Me.AboutToolStripMenuItem, "AboutToolStripMenuItem")
        '
        'col_Name
        '
        resources.ApplyResources(Me.col_Name, "col_Name")
        '
        'col_Artist
        '
        resources.ApplyResources(Me.col_Artist, "col_Artist")
        '
        'col_Time
        '
        resources.ApplyResources(Me.col_Time, "col_Time")
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'ColumnHeader3
        '
        resources.ApplyResources(Me.ColumnHeader3, "ColumnHeader3")
        '
        'ColumnHeader4
        '
        resources.ApplyResources(Me.ColumnHeader4, "ColumnHeader4")
        '
        'ColumnHeader5
        '
        resources.ApplyResources(Me.ColumnHeader5, "ColumnHeader5")
        '
        'Timer1
        '
        Me.Timer1.Interval = 300
        '
        'timer_SearchText
        '
        Me.timer_SearchText.Interval = 50
        '
        'timer_LoadingIcon
        '
        Me.timer_LoadingIcon.Interval = 130
        '
        'timer_iPodConnectCheck
        '
        Me.timer_iPodConnectCheck.Interval = 1000
        '
        'FolderBrowserDialog1
        '
        resources.ApplyResources(Me.FolderBrowserDialog1, "FolderBrowserDialog1")
        '
        'ofd_FindiTunesLibXML
        '
        resources.ApplyResources(Me.ofd_FindiTunesLibXML, "ofd_FindiTunesLibXML")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.lbl_statusText, Me.progBar1})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        '
        'lbl_statusText
        '
        Me.lbl_statusText.Name = "lbl_statusText"
        resources.ApplyResources(Me.lbl_statusText, "lbl_statusText")
        '
        'progBar1
        '
        Me.progBar1.Name = "progBar1"
        resources.ApplyResources(Me.progBar1, "progBar1")
        Me.progBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        '
        'cmbxBackupSelector
        '
        resources.ApplyResources(Me.cmbxBackupSelector, "cmbxBackupSelector")
        Me.cmbxBackupSelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbxBackupSelector.FormattingEnabled = True
        Me.cmbxBackupSelector.Name = "cmbxBackupSelector"
        '
        'P2PMainView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmbxBackupSelector)
        Me.Controls.Add(Me.cmbxConnectedDevices)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "P2PMainView"
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.panel_SearchTextBar.ResumeLayout(False)
        Me.panel_SearchTextBar.PerformLayout()
        Me.tabCtrl_MainTabControl.ResumeLayout(False)
        Me.tab_Summary.ResumeLayout(False)
        Me.tab_Songs.ResumeLayout(False)
        Me.tab_VideoPreview.ResumeLayout(False)
        Me.tab_PictureViewer.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabCtrl_MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents tab_Songs As System.Windows.Forms.TabPage
    Friend WithEvents col_Name As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_Artist As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_Time As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents IPodControlsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindAndScanIPodToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ITunesControlsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReadITunesDBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowPlaylistsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransferCheckedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowSongsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tab_Summary As System.Windows.Forms.TabPage
    Friend WithEvents FileToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_search As System.Windows.Forms.Label
    Friend WithEvents tbox_Search As System.Windows.Forms.TextBox
    Friend WithEvents AboutToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabIcons As System.Windows.Forms.ImageList
    Friend WithEvents tab_VideoPreview As System.Windows.Forms.TabPage
    Friend WithEvents timer_SearchText As System.Windows.Forms.Timer
    Friend WithEvents panel_SearchTextBar As System.Windows.Forms.Panel
    Friend WithEvents timer_LoadingIcon As System.Windows.Forms.Timer
    Friend WithEvents timer_iPodConnectCheck As System.Windows.Forms.Timer
    Friend WithEvents SupportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UncheckAllShownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ofd_FindiTunesLibXML As System.Windows.Forms.OpenFileDialog
    Friend WithEvents RegisterPodToPCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WelcomeScreenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetRegistrationCodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnterRegistrationCodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents fbd_selectMyMuiscFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ShowEventLoggerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbxConnectedDevices As System.Windows.Forms.ComboBox
    Friend WithEvents tab_PictureViewer As System.Windows.Forms.TabPage
    Friend WithEvents TransferToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutomaticTransferToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents progBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents lbl_statusText As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tab_backups As System.Windows.Forms.TabPage
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmbxBackupSelector As System.Windows.Forms.ComboBox
    Friend WithEvents PreviewPanel1 As PhoneToPC.PreviewPanel
    Friend WithEvents PlaybackControls1 As PhoneToPC.PlaybackControls
    Friend WithEvents P2PMediaView1 As PhoneToPC.P2PMediaView
    Friend WithEvents P2PSummaryView1 As PhoneToPC.P2PSummaryView
    Friend WithEvents P2PVideoView1 As PhoneToPC.P2PVideoView
    Friend WithEvents P2PPhotoView1 As PhoneToPC.P2PPhotoView
    Friend WithEvents LanguageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnglishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 日本ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
