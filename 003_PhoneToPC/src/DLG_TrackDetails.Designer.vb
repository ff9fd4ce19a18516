Option Compare Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DLG_TrackDetails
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DLG_TrackDetails))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.AlbumArtwork = New System.Windows.Forms.PictureBox()
        Me.txtTrack = New System.Windows.Forms.Label()
        Me.txtArtist = New System.Windows.Forms.Label()
        Me.txtAlbum = New System.Windows.Forms.Label()
        Me.txtYear = New System.Windows.Forms.Label()
        Me.lblSize = New System.Windows.Forms.Label()
        Me.lblBitRate = New System.Windows.Forms.Label()
        Me.lblSampleRate = New System.Windows.Forms.Label()
        Me.txtSize = New System.Windows.Forms.Label()
        Me.txtBitRate = New System.Windows.Forms.Label()
        Me.txtSampleRate = New System.Windows.Forms.Label()
        Me.lblDateAdded = New System.Windows.Forms.Label()
        Me.txtDateAdded = New System.Windows.Forms.Label()
        Me.lblWhere = New System.Windows.Forms.Label()
        Me.txtLocation = New System.Windows.Forms.Label()
        Me.txtComposer = New System.Windows.Forms.Label()
        Me.lblGenre = New System.Windows.Forms.Label()
        Me.txtGenre = New System.Windows.Forms.Label()
        Me.lblPlayCount = New System.Windows.Forms.Label()
        Me.txtPlayCount = New System.Windows.Forms.Label()
        Me.lblFileType = New System.Windows.Forms.Label()
        Me.txtFileType = New System.Windows.Forms.Label()
        Me.txtComment = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.AlbumArtwork, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'AlbumArtwork
        '
        Me.AlbumArtwork.BackgroundImage = Global.PhoneToPC.My.Resources.LocalizedResources.noImageSelected
        resources.ApplyResources(Me.AlbumArtwork, "AlbumArtwork")
        Me.AlbumArtwork.Cursor = System.Windows.Forms.Cursors.Default
        Me.AlbumArtwork.Name = "AlbumArtwork"
        Me.AlbumArtwork.TabStop = False
        '
        'txtTrack
        '
        resources.ApplyResources(Me.txtTrack, "txtTrack")
        Me.txtTrack.Name = "txtTrack"
        '
        'txtArtist
        '
        resources.ApplyResources(Me.txtArtist, "txtArtist")
        Me.txtArtist.Name = "txtArtist"
        '
        'txtAlbum
        '
        resources.ApplyResources(Me.txtAlbum, "txtAlbum")
        Me.txtAlbum.Name = "txtAlbum"
        '
        'txtYear
        '
        resources.ApplyResources(Me.txtYear, "txtYear")
        Me.txtYear.Name = "txtYear"
        '
        'lblSize
        '
        resources.ApplyResources(Me.lblSize, "lblSize")
        Me.lblSize.Name = "lblSize"
        '
        'lblBitRate
        '
        resources.ApplyResources(Me.lblBitRate, "lblBitRate")
        Me.lblBitRate.Name = "lblBitRate"
        '
        'lblSampleRate
        '
        resources.ApplyResources(Me.lblSampleRate, "lblSampleRate")
        Me.lblSampleRate.Name = "lblSampleRate"
        '
        'txtSize
        '
        resources.ApplyResources(Me.txtSize, "txtSize")
        Me.txtSize.Name = "txtSize"
        '
        'txtBitRate
        '
        resources.ApplyResources(Me.txtBitRate, "txtBitRate")
        Me.txtBitRate.Name = "txtBitRate"
        '
        'txtSampleRate
        '
        resources.ApplyResources(Me.txtSampleRate, "txtSampleRate")
        Me.txtSampleRate.Name = "txtSampleRate"
        '
        'lblDateAdded
        '
        resources.ApplyResources(Me.lblDateAdded, "lblDateAdded")
        Me.lblDateAdded.Name = "lblDateAdded"
        '
        'txtDateAdded
        '
        resources.ApplyResources(Me.txtDateAdded, "txtDateAdded")
        Me.txtDateAdded.Name = "txtDateAdded"
        '
        'lblWhere
        '
        resources.ApplyResources(Me.lblWhere, "lblWhere")
        Me.lblWhere.Name = "lblWhere"
        '
        'txtLocation
        '
        resources.ApplyResources(Me.txtLocation, "txtLocation")
        Me.txtLocation.Name = "txtLocation"
        '
        'txtComposer
        '
        resources.ApplyResources(Me.txtComposer, "txtComposer")
        Me.txtComposer.Name = "txtComposer"
        '
        'lblGenre
        '
        resources.ApplyResources(Me.lblGenre, "lblGenre")
        Me.lblGenre.Name = "lblGenre"
        '
        'txtGenre
        '
        resources.ApplyResources(Me.txtGenre, "txtGenre")
        Me.txtGenre.Name = "txtGenre"
        '
        'lblPlayCount
        '
        resources.ApplyResources(Me.lblPlayCount, "lblPlayCount")
        Me.lblPlayCount.Name = "lblPlayCount"
        '
        'txtPlayCount
        '
        resources.ApplyResources(Me.txtPlayCount, "txtPlayCount")
        Me.txtPlayCount.Name = "txtPlayCount"
        '
        'lblFileType
        '
        resources.ApplyResources(Me.lblFileType, "lblFileType")
        Me.lblFileType.Name = "lblFileType"
        '
        'txtFileType
        '
        resources.ApplyResources(Me.txtFileType, "txtFileType")
        Me.txtFileType.Name = "txtFileType"
        '
        'txtComment
        '
        resources.ApplyResources(Me.txtComment, "txtComment")
        Me.txtComment.Name = "txtComment"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'DLG_TrackDetails
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.txtFileType)
        Me.Controls.Add(Me.txtPlayCount)
        Me.Controls.Add(Me.txtGenre)
        Me.Controls.Add(Me.txtLocation)
        Me.Controls.Add(Me.txtDateAdded)
        Me.Controls.Add(Me.txtSampleRate)
        Me.Controls.Add(Me.txtBitRate)
        Me.Controls.Add(Me.txtSize)
        Me.Controls.Add(Me.lblFileType)
        Me.Controls.Add(Me.lblPlayCount)
        Me.Controls.Add(Me.lblGenre)
        Me.Controls.Add(Me.lblWhere)
        Me.Controls.Add(Me.lblDateAdded)
        Me.Controls.Add(Me.lblSampleRate)
        Me.Controls.Add(Me.lblBitRate)
        Me.Controls.Add(Me.lblSize)
        Me.Controls.Add(Me.txtComposer)
        Me.Controls.Add(Me.txtYear)
        Me.Controls.Add(Me.txtAlbum)
        Me.Controls.Add(Me.txtArtist)
        Me.Controls.Add(Me.txtTrack)
        Me.Controls.Add(Me.AlbumArtwork)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DLG_TrackDetails"
        Me.ShowInTaskbar = False
        CType(Me.AlbumArtwork, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents AlbumArtwork As System.Windows.Forms.PictureBox
    Friend WithEvents txtTrack As Label
    Friend WithEvents txtArtist As Label
    Friend WithEvents txtAlbum As Label
    Friend WithEvents txtYear As Label
    Friend WithEvents lblSize As Label
    Friend WithEvents lblBitRate As Label
    Friend WithEvents lblSampleRate As Label
    Friend WithEvents txtSize As Label
    Friend WithEvents txtBitRate As Label
    Friend WithEvents txtSampleRate As Label
    Friend WithEvents lblDateAdded As Label
    Friend WithEvents txtDateAdded As Label
    Friend WithEvents lblWhere As Label
    Friend WithEvents txtLocation As Label
    Friend WithEvents txtComposer As Label
    Friend WithEvents lblGenre As Label
    Friend WithEvents txtGenre As Label
    Friend WithEvents lblPlayCount As Label
    Friend WithEvents txtPlayCount As Label
    Friend WithEvents lblFileType As Label
    Friend WithEvents txtFileType As Label
    Friend WithEvents txtComment As Label
    Friend WithEvents Label2 As Label
End Class
