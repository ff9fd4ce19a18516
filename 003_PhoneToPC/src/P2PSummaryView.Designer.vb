<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class P2PSummaryView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(P2PSummaryView))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lbl_podAndTunesVideos = New System.Windows.Forms.Label()
        Me.lbl_podAndTunesMusic = New System.Windows.Forms.Label()
        Me.lbl_podOnlyVideo = New System.Windows.Forms.Label()
        Me.lbl_podOnlyMusic = New System.Windows.Forms.Label()
        Me.lbl_iPod_Playlists = New System.Windows.Forms.Label()
        Me.lbl_Playlists = New System.Windows.Forms.Label()
        Me.lbl_iPodAndiTunes = New System.Windows.Forms.Label()
        Me.lbl_iPod_Only = New System.Windows.Forms.Label()
        Me.lbl_totalTrackCount = New System.Windows.Forms.Label()
        Me.lbl_ipodCapacity = New System.Windows.Forms.Label()
        Me.lbl_iPodName = New System.Windows.Forms.Label()
        Me.lbl_VideoFiles = New System.Windows.Forms.Label()
        Me.lbl_Music = New System.Windows.Forms.Label()
        Me.lbl_TrackCount = New System.Windows.Forms.Label()
        Me.lbl_Capacity = New System.Windows.Forms.Label()
        Me.lbl_Name = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnl_HardDiskCapacity = New System.Windows.Forms.Panel()
        Me.pnl_iPodCapacity = New System.Windows.Forms.Panel()
        Me.lbl_iPodCapUsedNum = New System.Windows.Forms.Label()
        Me.lbl_iPodCapFreeNum = New System.Windows.Forms.Label()
        Me.lbl_HardDiskCapFree = New System.Windows.Forms.Label()
        Me.lbl_HardDiskCapUsedNum = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_AutoTransfer = New System.Windows.Forms.Button()
        Me.pnl_Bottom = New System.Windows.Forms.Panel()
        Me.pnl_deviceInfo = New System.Windows.Forms.Panel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.pnl_Bottom.SuspendLayout()
        Me.pnl_deviceInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Image = My.Resources.LocalizedResources.connectDeviceImage
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'lbl_podAndTunesVideos
        '
        resources.ApplyResources(Me.lbl_podAndTunesVideos, "lbl_podAndTunesVideos")
        Me.lbl_podAndTunesVideos.Name = "lbl_podAndTunesVideos"
        '
        'lbl_podAndTunesMusic
        '
        resources.ApplyResources(Me.lbl_podAndTunesMusic, "lbl_podAndTunesMusic")
        Me.lbl_podAndTunesMusic.Name = "lbl_podAndTunesMusic"
        '
        'lbl_podOnlyVideo
        '
        resources.ApplyResources(Me.lbl_podOnlyVideo, "lbl_podOnlyVideo")
        Me.lbl_podOnlyVideo.Name = "lbl_podOnlyVideo"
        '
        'lbl_podOnlyMusic
        '
        resources.ApplyResources(Me.lbl_podOnlyMusic, "lbl_podOnlyMusic")
        Me.lbl_podOnlyMusic.Name = "lbl_podOnlyMusic"
        '
        'lbl_iPod_Playlists
        '
        resources.ApplyResources(Me.lbl_iPod_Playlists, "lbl_iPod_Playlists")
        Me.lbl_iPod_Playlists.Name = "lbl_iPod_Playlists"
        '
        'lbl_Playlists
        '
        resources.ApplyResources(Me.lbl_Playlists, "lbl_Playlists")
        Me.lbl_Playlists.Name = "lbl_Playlists"
        '
        'lbl_iPodAndiTunes
        '
        resources.ApplyResources(Me.lbl_iPodAndiTunes, "lbl_iPodAndiTunes")
        Me.lbl_iPodAndiTunes.Name = "lbl_iPodAndiTunes"
        '
        'lbl_iPod_Only
        '
        resources.ApplyResources(Me.lbl_iPod_Only, "lbl_iPod_Only")
        Me.lbl_iPod_Only.Name = "lbl_iPod_Only"
        '
        'lbl_totalTrackCount
        '
        resources.ApplyResources(Me.lbl_totalTrackCount, "lbl_totalTrackCount")
        Me.lbl_totalTrackCount.Name = "lbl_totalTrackCount"
        '
        'lbl_ipodCapacity
        '
        resources.ApplyResources(Me.lbl_ipodCapacity, "lbl_ipodCapacity")
        Me.lbl_ipodCapacity.Name = "lbl_ipodCapacity"
        '
        'lbl_iPodName
        '
        resources.ApplyResources(Me.lbl_iPodName, "lbl_iPodName")
        Me.lbl_iPodName.Name = "lbl_iPodName"
        '
        'lbl_VideoFiles
        '
        resources.ApplyResources(Me.lbl_VideoFiles, "lbl_VideoFiles")
        Me.lbl_VideoFiles.Name = "lbl_VideoFiles"
        '
        'lbl_Music
        '
        resources.ApplyResources(Me.lbl_Music, "lbl_Music")
        Me.lbl_Music.Name = "lbl_Music"
        '
        'lbl_TrackCount
        '
        resources.ApplyResources(Me.lbl_TrackCount, "lbl_TrackCount")
        Me.lbl_TrackCount.Name = "lbl_TrackCount"
        '
        'lbl_Capacity
        '
        resources.ApplyResources(Me.lbl_Capacity, "lbl_Capacity")
        Me.lbl_Capacity.Name = "lbl_Capacity"
        '
        'lbl_Name
        '
        resources.ApplyResources(Me.lbl_Name, "lbl_Name")
        Me.lbl_Name.Name = "lbl_Name"
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BackgroundImage = My.Resources.LocalizedResources.cpacityBarsBkg
        Me.Panel2.Controls.Add(Me.pnl_HardDiskCapacity)
        Me.Panel2.Controls.Add(Me.pnl_iPodCapacity)
        Me.Panel2.Controls.Add(Me.lbl_iPodCapUsedNum)
        Me.Panel2.Controls.Add(Me.lbl_iPodCapFreeNum)
        Me.Panel2.Controls.Add(Me.lbl_HardDiskCapFree)
        Me.Panel2.Controls.Add(Me.lbl_HardDiskCapUsedNum)
        Me.Panel2.Name = "Panel2"
        '
        'pnl_HardDiskCapacity
        '
        resources.ApplyResources(Me.pnl_HardDiskCapacity, "pnl_HardDiskCapacity")
        Me.pnl_HardDiskCapacity.Name = "pnl_HardDiskCapacity"
        '
        'pnl_iPodCapacity
        '
        resources.ApplyResources(Me.pnl_iPodCapacity, "pnl_iPodCapacity")
        Me.pnl_iPodCapacity.Name = "pnl_iPodCapacity"
        '
        'lbl_iPodCapUsedNum
        '
        resources.ApplyResources(Me.lbl_iPodCapUsedNum, "lbl_iPodCapUsedNum")
        Me.lbl_iPodCapUsedNum.ForeColor = System.Drawing.Color.White
        Me.lbl_iPodCapUsedNum.Name = "lbl_iPodCapUsedNum"
        '
        'lbl_iPodCapFreeNum
        '
        resources.ApplyResources(Me.lbl_iPodCapFreeNum, "lbl_iPodCapFreeNum")
        Me.lbl_iPodCapFreeNum.ForeColor = System.Drawing.Color.White
        Me.lbl_iPodCapFreeNum.Name = "lbl_iPodCapFreeNum"
        '
        'lbl_HardDiskCapFree
        '
        resources.ApplyResources(Me.lbl_HardDiskCapFree, "lbl_HardDiskCapFree")
        Me.lbl_HardDiskCapFree.ForeColor = System.Drawing.Color.White
        Me.lbl_HardDiskCapFree.Name = "lbl_HardDiskCapFree"
        '
        'lbl_HardDiskCapUsedNum
        '
        resources.ApplyResources(Me.lbl_HardDiskCapUsedNum, "lbl_HardDiskCapUsedNum")
        Me.lbl_HardDiskCapUsedNum.ForeColor = System.Drawing.Color.White
        Me.lbl_HardDiskCapUsedNum.Name = "lbl_HardDiskCapUsedNum"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'btn_AutoTransfer
        '
        resources.ApplyResources(Me.btn_AutoTransfer, "btn_AutoTransfer")
        Me.btn_AutoTransfer.BackColor = System.Drawing.Color.Transparent
        Me.btn_AutoTransfer.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.btn_AutoTransfer.FlatAppearance.BorderSize = 0
        Me.btn_AutoTransfer.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btn_AutoTransfer.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btn_AutoTransfer.Name = "btn_AutoTransfer"
        Me.btn_AutoTransfer.TabStop = False
        Me.btn_AutoTransfer.UseVisualStyleBackColor = False
        '
        'pnl_Bottom
        '
        Me.pnl_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(147, Byte), Integer))
        Me.pnl_Bottom.Controls.Add(Me.Label2)
        Me.pnl_Bottom.Controls.Add(Me.Panel2)
        Me.pnl_Bottom.Controls.Add(Me.btn_AutoTransfer)
        resources.ApplyResources(Me.pnl_Bottom, "pnl_Bottom")
        Me.pnl_Bottom.Name = "pnl_Bottom"
        '
        'pnl_deviceInfo
        '
        Me.pnl_deviceInfo.Controls.Add(Me.lbl_podAndTunesVideos)
        Me.pnl_deviceInfo.Controls.Add(Me.lbl_iPodAndiTunes)
        Me.pnl_deviceInfo.Controls.Add(Me.lbl_podAndTunesMusic)
        Me.pnl_deviceInfo.Controls.Add(Me.lbl_Name)
        Me.pnl_deviceInfo.Controls.Add(Me.lbl_podOnlyVideo)
        Me.pnl_deviceInfo.Controls.Add(Me.lbl_Capacity)
        Me.pnl_deviceInfo.Controls.Add(Me.lbl_podOnlyMusic)
        Me.pnl_deviceInfo.Controls.Add(Me.lbl_TrackCount)
        Me.pnl_deviceInfo.Controls.Add(Me.lbl_iPod_Playlists)
        Me.pnl_deviceInfo.Controls.Add(Me.lbl_Music)
        Me.pnl_deviceInfo.Controls.Add(Me.lbl_Playlists)
        Me.pnl_deviceInfo.Controls.Add(Me.lbl_VideoFiles)
        Me.pnl_deviceInfo.Controls.Add(Me.lbl_iPodName)
        Me.pnl_deviceInfo.Controls.Add(Me.lbl_iPod_Only)
        Me.pnl_deviceInfo.Controls.Add(Me.lbl_ipodCapacity)
        Me.pnl_deviceInfo.Controls.Add(Me.lbl_totalTrackCount)
        resources.ApplyResources(Me.pnl_deviceInfo, "pnl_deviceInfo")
        Me.pnl_deviceInfo.Name = "pnl_deviceInfo"
        '
        'P2PSummaryView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnl_deviceInfo)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.pnl_Bottom)
        Me.Name = "P2PSummaryView"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.pnl_Bottom.ResumeLayout(False)
        Me.pnl_deviceInfo.ResumeLayout(False)
        Me.pnl_deviceInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_podAndTunesVideos As System.Windows.Forms.Label
    Friend WithEvents lbl_podAndTunesMusic As System.Windows.Forms.Label
    Friend WithEvents lbl_podOnlyVideo As System.Windows.Forms.Label
    Friend WithEvents lbl_podOnlyMusic As System.Windows.Forms.Label
    Friend WithEvents lbl_iPod_Playlists As System.Windows.Forms.Label
    Friend WithEvents lbl_Playlists As System.Windows.Forms.Label
    Friend WithEvents lbl_iPodAndiTunes As System.Windows.Forms.Label
    Friend WithEvents lbl_iPod_Only As System.Windows.Forms.Label
    Friend WithEvents lbl_totalTrackCount As System.Windows.Forms.Label
    Friend WithEvents lbl_ipodCapacity As System.Windows.Forms.Label
    Friend WithEvents lbl_iPodName As System.Windows.Forms.Label
    Friend WithEvents lbl_VideoFiles As System.Windows.Forms.Label
    Friend WithEvents lbl_Music As System.Windows.Forms.Label
    Friend WithEvents lbl_TrackCount As System.Windows.Forms.Label
    Friend WithEvents lbl_Capacity As System.Windows.Forms.Label
    Friend WithEvents lbl_Name As System.Windows.Forms.Label
    Friend WithEvents pnl_HardDiskCapacity As System.Windows.Forms.Panel
    Friend WithEvents pnl_iPodCapacity As System.Windows.Forms.Panel
    Friend WithEvents lbl_iPodCapUsedNum As System.Windows.Forms.Label
    Friend WithEvents lbl_iPodCapFreeNum As System.Windows.Forms.Label
    Friend WithEvents lbl_HardDiskCapFree As System.Windows.Forms.Label
    Friend WithEvents lbl_HardDiskCapUsedNum As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_AutoTransfer As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pnl_Bottom As System.Windows.Forms.Panel
    Friend WithEvents pnl_deviceInfo As System.Windows.Forms.Panel

End Class
