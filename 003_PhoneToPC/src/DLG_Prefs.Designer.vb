<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DLG_Prefs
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DLG_Prefs))
        Me.lbl_Destination = New System.Windows.Forms.Label()
        Me.tb_Destination = New System.Windows.Forms.TextBox()
        Me.btn_Destination = New System.Windows.Forms.Button()
        Me.lbl_FileSaveStructure = New System.Windows.Forms.Label()
        Me.tb_FileSaveStructure = New System.Windows.Forms.TextBox()
        Me.lbl_LibraryXML = New System.Windows.Forms.Label()
        Me.tb_LibraryXML = New System.Windows.Forms.TextBox()
        Me.btn_LibraryXML = New System.Windows.Forms.Button()
        Me.chk_CheckItunesForExistingTracks = New System.Windows.Forms.CheckBox()
        Me.chk_DontAddPlaylistDupes = New System.Windows.Forms.CheckBox()
        Me.chk_ShowHiddenPlaylists = New System.Windows.Forms.CheckBox()
        Me.chk_SkipPhotoDatabase = New System.Windows.Forms.CheckBox()
        Me.chk_SkipArtworkDatabase = New System.Windows.Forms.CheckBox()
        Me.chk_EnableDiskModeHijacking = New System.Windows.Forms.CheckBox()
        Me.chk_ShowEventLogAtStartup = New System.Windows.Forms.CheckBox()
        Me.chk_CheckForNewUpdatesOnStart = New System.Windows.Forms.CheckBox()
        Me.lbl_MaxPreviewFileSizeInMB = New System.Windows.Forms.Label()
        Me.nud_MaxPreviewFileSizeInMB = New System.Windows.Forms.NumericUpDown()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        CType(Me.nud_MaxPreviewFileSizeInMB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_Destination
        '
        resources.ApplyResources(Me.lbl_Destination, "lbl_Destination")
        Me.lbl_Destination.Name = "lbl_Destination"
        '
        'tb_Destination
        '
        resources.ApplyResources(Me.tb_Destination, "tb_Destination")
        Me.tb_Destination.Name = "tb_Destination"
        '
        'btn_Destination
        '
        resources.ApplyResources(Me.btn_Destination, "btn_Destination")
        Me.btn_Destination.Name = "btn_Destination"
        Me.btn_Destination.UseVisualStyleBackColor = True
        '
        'lbl_FileSaveStructure
        '
        resources.ApplyResources(Me.lbl_FileSaveStructure, "lbl_FileSaveStructure")
        Me.lbl_FileSaveStructure.Name = "lbl_FileSaveStructure"
        '
        'tb_FileSaveStructure
        '
        resources.ApplyResources(Me.tb_FileSaveStructure, "tb_FileSaveStructure")
        Me.tb_FileSaveStructure.Name = "tb_FileSaveStructure"
        '
        'lbl_LibraryXML
        '
        resources.ApplyResources(Me.lbl_LibraryXML, "lbl_LibraryXML")
        Me.lbl_LibraryXML.Name = "lbl_LibraryXML"
        '
        'tb_LibraryXML
        '
        resources.ApplyResources(Me.tb_LibraryXML, "tb_LibraryXML")
        Me.tb_LibraryXML.Name = "tb_LibraryXML"
        '
        'btn_LibraryXML
        '
        resources.ApplyResources(Me.btn_LibraryXML, "btn_LibraryXML")
        Me.btn_LibraryXML.Name = "btn_LibraryXML"
        Me.btn_LibraryXML.UseVisualStyleBackColor = True
        '
        'chk_CheckItunesForExistingTracks
        '
        resources.ApplyResources(Me.chk_CheckItunesForExistingTracks, "chk_CheckItunesForExistingTracks")
        Me.chk_CheckItunesForExistingTracks.Name = "chk_CheckItunesForExistingTracks"
        Me.chk_CheckItunesForExistingTracks.UseVisualStyleBackColor = True
        '
        'chk_DontAddPlaylistDupes
        '
        resources.ApplyResources(Me.chk_DontAddPlaylistDupes, "chk_DontAddPlaylistDupes")
        Me.chk_DontAddPlaylistDupes.Name = "chk_DontAddPlaylistDupes"
        Me.chk_DontAddPlaylistDupes.UseVisualStyleBackColor = True
        '
        'chk_ShowHiddenPlaylists
        '
        resources.ApplyResources(Me.chk_ShowHiddenPlaylists, "chk_ShowHiddenPlaylists")
        Me.chk_ShowHiddenPlaylists.Name = "chk_ShowHiddenPlaylists"
        Me.chk_ShowHiddenPlaylists.UseVisualStyleBackColor = True
        '
        'chk_SkipPhotoDatabase
        '
        resources.ApplyResources(Me.chk_SkipPhotoDatabase, "chk_SkipPhotoDatabase")
        Me.chk_SkipPhotoDatabase.Name = "chk_SkipPhotoDatabase"
        Me.chk_SkipPhotoDatabase.UseVisualStyleBackColor = True
        '
        'chk_SkipArtworkDatabase
        '
        resources.ApplyResources(Me.chk_SkipArtworkDatabase, "chk_SkipArtworkDatabase")
        Me.chk_SkipArtworkDatabase.Name = "chk_SkipArtworkDatabase"
        Me.chk_SkipArtworkDatabase.UseVisualStyleBackColor = True
        '
        'chk_EnableDiskModeHijacking
        '
        resources.ApplyResources(Me.chk_EnableDiskModeHijacking, "chk_EnableDiskModeHijacking")
        Me.chk_EnableDiskModeHijacking.Name = "chk_EnableDiskModeHijacking"
        Me.chk_EnableDiskModeHijacking.UseVisualStyleBackColor = True
        '
        'chk_ShowEventLogAtStartup
        '
        resources.ApplyResources(Me.chk_ShowEventLogAtStartup, "chk_ShowEventLogAtStartup")
        Me.chk_ShowEventLogAtStartup.Name = "chk_ShowEventLogAtStartup"
        Me.chk_ShowEventLogAtStartup.UseVisualStyleBackColor = True
        '
        'chk_CheckForNewUpdatesOnStart
        '
        resources.ApplyResources(Me.chk_CheckForNewUpdatesOnStart, "chk_CheckForNewUpdatesOnStart")
        Me.chk_CheckForNewUpdatesOnStart.Name = "chk_CheckForNewUpdatesOnStart"
        Me.chk_CheckForNewUpdatesOnStart.UseVisualStyleBackColor = True
        '
        'lbl_MaxPreviewFileSizeInMB
        '
        resources.ApplyResources(Me.lbl_MaxPreviewFileSizeInMB, "lbl_MaxPreviewFileSizeInMB")
        Me.lbl_MaxPreviewFileSizeInMB.Name = "lbl_MaxPreviewFileSizeInMB"
        '
        'nud_MaxPreviewFileSizeInMB
        '
        resources.ApplyResources(Me.nud_MaxPreviewFileSizeInMB, "nud_MaxPreviewFileSizeInMB")
        Me.nud_MaxPreviewFileSizeInMB.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nud_MaxPreviewFileSizeInMB.Name = "nud_MaxPreviewFileSizeInMB"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.UseVisualStyleBackColor = True
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'DLG_Prefs
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.lbl_Destination)
        Me.Controls.Add(Me.tb_Destination)
        Me.Controls.Add(Me.btn_Destination)
        Me.Controls.Add(Me.lbl_FileSaveStructure)
        Me.Controls.Add(Me.tb_FileSaveStructure)
        Me.Controls.Add(Me.lbl_LibraryXML)
        Me.Controls.Add(Me.tb_LibraryXML)
        Me.Controls.Add(Me.btn_LibraryXML)
        Me.Controls.Add(Me.chk_CheckItunesForExistingTracks)
        Me.Controls.Add(Me.chk_DontAddPlaylistDupes)
        Me.Controls.Add(Me.chk_ShowHiddenPlaylists)
        Me.Controls.Add(Me.chk_SkipPhotoDatabase)
        Me.Controls.Add(Me.chk_SkipArtworkDatabase)
        Me.Controls.Add(Me.chk_EnableDiskModeHijacking)
        Me.Controls.Add(Me.chk_ShowEventLogAtStartup)
        Me.Controls.Add(Me.chk_CheckForNewUpdatesOnStart)
        Me.Controls.Add(Me.lbl_MaxPreviewFileSizeInMB)
        Me.Controls.Add(Me.nud_MaxPreviewFileSizeInMB)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DLG_Prefs"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.nud_MaxPreviewFileSizeInMB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Destination As System.Windows.Forms.Label
    Friend WithEvents tb_Destination As System.Windows.Forms.TextBox
    Friend WithEvents btn_Destination As System.Windows.Forms.Button
    Friend WithEvents lbl_FileSaveStructure As System.Windows.Forms.Label
    Friend WithEvents tb_FileSaveStructure As System.Windows.Forms.TextBox
    Friend WithEvents lbl_LibraryXML As System.Windows.Forms.Label
    Friend WithEvents tb_LibraryXML As System.Windows.Forms.TextBox
    Friend WithEvents btn_LibraryXML As System.Windows.Forms.Button
    Friend WithEvents chk_CheckItunesForExistingTracks As System.Windows.Forms.CheckBox
    Friend WithEvents chk_DontAddPlaylistDupes As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ShowHiddenPlaylists As System.Windows.Forms.CheckBox
    Friend WithEvents chk_SkipPhotoDatabase As System.Windows.Forms.CheckBox
    Friend WithEvents chk_SkipArtworkDatabase As System.Windows.Forms.CheckBox
    Friend WithEvents chk_EnableDiskModeHijacking As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ShowEventLogAtStartup As System.Windows.Forms.CheckBox
    Friend WithEvents chk_CheckForNewUpdatesOnStart As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_MaxPreviewFileSizeInMB As System.Windows.Forms.Label
    Friend WithEvents nud_MaxPreviewFileSizeInMB As System.Windows.Forms.NumericUpDown
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
