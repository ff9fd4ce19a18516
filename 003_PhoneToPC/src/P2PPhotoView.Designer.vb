<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class P2PPhotoView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(P2PPhotoView))
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.lv_PhotoAlbums = New System.Windows.Forms.ListView()
        Me.col_PhotoAlbums = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.AlbumContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExportAlbumToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lvThumbnails = New System.Windows.Forms.ListView()
        Me.lbl_pictureName = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btn_ExportImg = New System.Windows.Forms.Button()
        Me.btnExportAlbum = New System.Windows.Forms.Button()
        Me.picBx_LargePicture = New System.Windows.Forms.PictureBox()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.AlbumContextMenuStrip.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.picBx_LargePicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer3
        '
        resources.ApplyResources(Me.SplitContainer3, "SplitContainer3")
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.lv_PhotoAlbums)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.SplitContainer1)
        '
        'lv_PhotoAlbums
        '
        Me.lv_PhotoAlbums.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_PhotoAlbums})
        Me.lv_PhotoAlbums.ContextMenuStrip = Me.AlbumContextMenuStrip
        resources.ApplyResources(Me.lv_PhotoAlbums, "lv_PhotoAlbums")
        Me.lv_PhotoAlbums.FullRowSelect = True
        Me.lv_PhotoAlbums.Name = "lv_PhotoAlbums"
        Me.lv_PhotoAlbums.UseCompatibleStateImageBehavior = False
        Me.lv_PhotoAlbums.View = System.Windows.Forms.View.Details
        '
        'col_PhotoAlbums
        '
        resources.ApplyResources(Me.col_PhotoAlbums, "col_PhotoAlbums")
        '
        'AlbumContextMenuStrip
        '
        Me.AlbumContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportAlbumToolStripMenuItem})
        Me.AlbumContextMenuStrip.Name = "AlbumContextMenuStrip"
        resources.ApplyResources(Me.AlbumContextMenuStrip, "AlbumContextMenuStrip")
        '
        'ExportAlbumToolStripMenuItem
        '
        Me.ExportAlbumToolStripMenuItem.Name = "ExportAlbumToolStripMenuItem"
        resources.ApplyResources(Me.ExportAlbumToolStripMenuItem, "ExportAlbumToolStripMenuItem")
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lvThumbnails)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbl_pictureName)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.picBx_LargePicture)
        '
        'lvThumbnails
        '
        Me.lvThumbnails.AllowDrop = True
        Me.lvThumbnails.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lvThumbnails, "lvThumbnails")
        Me.lvThumbnails.FullRowSelect = True
        Me.lvThumbnails.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvThumbnails.Name = "lvThumbnails"
        Me.lvThumbnails.UseCompatibleStateImageBehavior = False
        '
        'lbl_pictureName
        '
        Me.lbl_pictureName.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lbl_pictureName, "lbl_pictureName")
        Me.lbl_pictureName.Name = "lbl_pictureName"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btn_ExportImg)
        Me.Panel1.Controls.Add(Me.btnExportAlbum)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'btn_ExportImg
        '
        resources.ApplyResources(Me.btn_ExportImg, "btn_ExportImg")
        Me.btn_ExportImg.Name = "btn_ExportImg"
        Me.btn_ExportImg.UseVisualStyleBackColor = True
        '
        'btnExportAlbum
        '
        resources.ApplyResources(Me.btnExportAlbum, "btnExportAlbum")
        Me.btnExportAlbum.FlatAppearance.BorderSize = 0
        Me.btnExportAlbum.Name = "btnExportAlbum"
        Me.btnExportAlbum.UseVisualStyleBackColor = True
        '
        'picBx_LargePicture
        '
        resources.ApplyResources(Me.picBx_LargePicture, "picBx_LargePicture")
        Me.picBx_LargePicture.Name = "picBx_LargePicture"
        Me.picBx_LargePicture.TabStop = False
        '
        'P2PPhotoView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer3)
        Me.Name = "P2PPhotoView"
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.AlbumContextMenuStrip.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.picBx_LargePicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents lv_PhotoAlbums As System.Windows.Forms.ListView
    Friend WithEvents col_PhotoAlbums As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbl_pictureName As System.Windows.Forms.Label
    Friend WithEvents picBx_LargePicture As System.Windows.Forms.PictureBox
    Friend WithEvents btnExportAlbum As System.Windows.Forms.Button
    Friend WithEvents lvThumbnails As System.Windows.Forms.ListView
    Friend WithEvents AlbumContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ExportAlbumToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btn_ExportImg As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class
