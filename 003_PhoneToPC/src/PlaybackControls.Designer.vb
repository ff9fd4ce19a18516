Option Compare Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PlaybackControls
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PlaybackControls))
        Me.btn_PreviousTrack = New System.Windows.Forms.Button
        Me.btn_NextTrack = New System.Windows.Forms.Button
        Me.btn_PlayPause = New System.Windows.Forms.Button
        Me.btn_Repeat = New System.Windows.Forms.Button
        Me.btn_Shuffle = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'btn_PreviousTrack
        '
        Me.btn_PreviousTrack.BackColor = System.Drawing.Color.Transparent
        Me.btn_PreviousTrack.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.btn_PreviousTrack.FlatAppearance.BorderSize = 0
        Me.btn_PreviousTrack.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btn_PreviousTrack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btn_PreviousTrack, "btn_PreviousTrack")
        Me.btn_PreviousTrack.ForeColor = System.Drawing.Color.Transparent
        Me.btn_PreviousTrack.Image = My.Resources.Resources.previewCtrlBtnRW
        Me.btn_PreviousTrack.Name = "btn_PreviousTrack"
        Me.btn_PreviousTrack.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btn_PreviousTrack, resources.GetString("btn_PreviousTrack.ToolTip"))
        Me.btn_PreviousTrack.UseVisualStyleBackColor = False
        '
        'btn_NextTrack
        '
        Me.btn_NextTrack.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.btn_NextTrack.FlatAppearance.BorderSize = 0
        Me.btn_NextTrack.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btn_NextTrack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btn_NextTrack, "btn_NextTrack")
        Me.btn_NextTrack.ForeColor = System.Drawing.Color.Transparent
        Me.btn_NextTrack.Image = My.Resources.Resources.previewCtrlBtnFF
        Me.btn_NextTrack.Name = "btn_NextTrack"
        Me.btn_NextTrack.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btn_NextTrack, resources.GetString("btn_NextTrack.ToolTip"))
        Me.btn_NextTrack.UseVisualStyleBackColor = False
        '
        'btn_PlayPause
        '
        Me.btn_PlayPause.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btn_PlayPause, "btn_PlayPause")
        Me.btn_PlayPause.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.btn_PlayPause.FlatAppearance.BorderSize = 0
        Me.btn_PlayPause.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btn_PlayPause.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btn_PlayPause.ForeColor = System.Drawing.Color.Transparent
        Me.btn_PlayPause.Image = My.Resources.Resources.previewCtrlBtnPlay
        Me.btn_PlayPause.Name = "btn_PlayPause"
        Me.btn_PlayPause.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btn_PlayPause, resources.GetString("btn_PlayPause.ToolTip"))
        Me.btn_PlayPause.UseVisualStyleBackColor = False
        '
        'btn_Repeat
        '
        Me.btn_Repeat.FlatAppearance.BorderSize = 0
        Me.btn_Repeat.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btn_Repeat.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btn_Repeat, "btn_Repeat")
        Me.btn_Repeat.Image = My.Resources.Resources.btn4_repeat
        Me.btn_Repeat.Name = "btn_Repeat"
        Me.ToolTip1.SetToolTip(Me.btn_Repeat, resources.GetString("btn_Repeat.ToolTip"))
        Me.btn_Repeat.UseVisualStyleBackColor = True
        '
        'btn_Shuffle
        '
        Me.btn_Shuffle.FlatAppearance.BorderSize = 0
        Me.btn_Shuffle.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btn_Shuffle.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btn_Shuffle, "btn_Shuffle")
        Me.btn_Shuffle.Image = My.Resources.Resources.btn4_shuffle_disable
        Me.btn_Shuffle.Name = "btn_Shuffle"
        Me.ToolTip1.SetToolTip(Me.btn_Shuffle, resources.GetString("btn_Shuffle.ToolTip"))
        Me.btn_Shuffle.UseVisualStyleBackColor = True
        '
        'PlaybackControls
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.btn_Shuffle)
        Me.Controls.Add(Me.btn_Repeat)
        Me.Controls.Add(Me.btn_PreviousTrack)
        Me.Controls.Add(Me.btn_NextTrack)
        Me.Controls.Add(Me.btn_PlayPause)
        Me.Name = "PlaybackControls"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_NextTrack As System.Windows.Forms.Button
    Friend WithEvents btn_PlayPause As System.Windows.Forms.Button
    Friend WithEvents btn_PreviousTrack As System.Windows.Forms.Button
    Friend WithEvents btn_Repeat As System.Windows.Forms.Button
    Friend WithEvents btn_Shuffle As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
