<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AutoTransfer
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AutoTransfer))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.playlistIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.col_Playlists = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_TrackCount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_tracksAlreadyInItunes = New System.Windows.Forms.Label()
        Me.lbl_tracksOnDevice = New System.Windows.Forms.Label()
        Me.lbl_tracksToTransfer = New System.Windows.Forms.Label()
        Me.lbl_PlaylistsToBuild = New System.Windows.Forms.Label()
        Me.lbl_deviceName = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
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
        'ListView1
        '
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_Playlists, Me.col_TrackCount})
        resources.ApplyResources(Me.ListView1, "ListView1")
        Me.ListView1.Name = "ListView1"
        Me.ListView1.SmallImageList = Me.playlistIcons
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'col_Playlists
        '
        resources.ApplyResources(Me.col_Playlists, "col_Playlists")
        '
        'col_TrackCount
        '
        resources.ApplyResources(Me.col_TrackCount, "col_TrackCount")
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'lbl_tracksAlreadyInItunes
        '
        resources.ApplyResources(Me.lbl_tracksAlreadyInItunes, "lbl_tracksAlreadyInItunes")
        Me.lbl_tracksAlreadyInItunes.Name = "lbl_tracksAlreadyInItunes"
        '
        'lbl_tracksOnDevice
        '
        resources.ApplyResources(Me.lbl_tracksOnDevice, "lbl_tracksOnDevice")
        Me.lbl_tracksOnDevice.Name = "lbl_tracksOnDevice"
        '
        'lbl_tracksToTransfer
        '
        resources.ApplyResources(Me.lbl_tracksToTransfer, "lbl_tracksToTransfer")
        Me.lbl_tracksToTransfer.Name = "lbl_tracksToTransfer"
        '
        'lbl_PlaylistsToBuild
        '
        resources.ApplyResources(Me.lbl_PlaylistsToBuild, "lbl_PlaylistsToBuild")
        Me.lbl_PlaylistsToBuild.Name = "lbl_PlaylistsToBuild"
        '
        'lbl_deviceName
        '
        resources.ApplyResources(Me.lbl_deviceName, "lbl_deviceName")
        Me.lbl_deviceName.Name = "lbl_deviceName"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.lbl_PlaylistsToBuild)
        Me.Panel1.Controls.Add(Me.lbl_tracksToTransfer)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'AutoTransfer
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbl_deviceName)
        Me.Controls.Add(Me.lbl_tracksOnDevice)
        Me.Controls.Add(Me.lbl_tracksAlreadyInItunes)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AutoTransfer"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents playlistIcons As System.Windows.Forms.ImageList
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents col_Playlists As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_TrackCount As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_tracksAlreadyInItunes As System.Windows.Forms.Label
    Friend WithEvents lbl_tracksOnDevice As System.Windows.Forms.Label
    Friend WithEvents lbl_tracksToTransfer As System.Windows.Forms.Label
    Friend WithEvents lbl_PlaylistsToBuild As System.Windows.Forms.Label
    Friend WithEvents lbl_deviceName As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class
