<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DLG_ITunesCOMIsClosed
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DLG_ITunesCOMIsClosed))
        Me.pb_Icon = New System.Windows.Forms.PictureBox()
        Me.lbl_Message = New System.Windows.Forms.Label()
        Me.tb_Details = New System.Windows.Forms.TextBox()
        Me.Retry_Button = New System.Windows.Forms.Button()
        Me.Ignore_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        CType(Me.pb_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pb_Icon
        '
        resources.ApplyResources(Me.pb_Icon, "pb_Icon")
        Me.pb_Icon.Image = My.Resources.iTunesConnectionFailedToEst
        Me.pb_Icon.Name = "pb_Icon"
        Me.pb_Icon.TabStop = False
        '
        'lbl_Message
        '
        resources.ApplyResources(Me.lbl_Message, "lbl_Message")
        Me.lbl_Message.Name = "lbl_Message"
        '
        'tb_Details
        '
        resources.ApplyResources(Me.tb_Details, "tb_Details")
        Me.tb_Details.ReadOnly = True
        Me.tb_Details.Name = "tb_Details"
        '
        'Retry_Button
        '
        resources.ApplyResources(Me.Retry_Button, "Retry_Button")
        Me.Retry_Button.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.Retry_Button.Name = "Retry_Button"
        Me.Retry_Button.UseVisualStyleBackColor = True
        '
        'Ignore_Button
        '
        resources.ApplyResources(Me.Ignore_Button, "Ignore_Button")
        Me.Ignore_Button.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.Ignore_Button.Name = "Ignore_Button"
        Me.Ignore_Button.UseVisualStyleBackColor = True
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'DLG_ITunesCOMIsClosed
        '
        Me.AcceptButton = Me.Retry_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.pb_Icon)
        Me.Controls.Add(Me.lbl_Message)
        Me.Controls.Add(Me.tb_Details)
        Me.Controls.Add(Me.Retry_Button)
        Me.Controls.Add(Me.Ignore_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DLG_ITunesCOMIsClosed"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.pb_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pb_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_Message As System.Windows.Forms.Label
    Friend WithEvents tb_Details As System.Windows.Forms.TextBox
    Friend WithEvents Retry_Button As System.Windows.Forms.Button
    Friend WithEvents Ignore_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
