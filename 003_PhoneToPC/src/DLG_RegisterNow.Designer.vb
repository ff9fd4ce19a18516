<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DLG_RegisterNow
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DLG_RegisterNow))
        Me.lbl_Info = New System.Windows.Forms.Label()
        Me.btn_Store = New System.Windows.Forms.Button()
        Me.lbl_User = New System.Windows.Forms.Label()
        Me.tb_User = New System.Windows.Forms.TextBox()
        Me.lbl_Key = New System.Windows.Forms.Label()
        Me.tb_Key = New System.Windows.Forms.TextBox()
        Me.lbl_InvalidKey = New System.Windows.Forms.Label()
        Me.lbl_Wait = New System.Windows.Forms.Label()
        Me.btn_Register = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lbl_Info
        '
        resources.ApplyResources(Me.lbl_Info, "lbl_Info")
        Me.lbl_Info.Name = "lbl_Info"
        '
        'btn_Store
        '
        resources.ApplyResources(Me.btn_Store, "btn_Store")
        Me.btn_Store.Name = "btn_Store"
        Me.btn_Store.UseVisualStyleBackColor = True
        '
        'lbl_User
        '
        resources.ApplyResources(Me.lbl_User, "lbl_User")
        Me.lbl_User.Name = "lbl_User"
        '
        'tb_User
        '
        resources.ApplyResources(Me.tb_User, "tb_User")
        Me.tb_User.Name = "tb_User"
        '
        'lbl_Key
        '
        resources.ApplyResources(Me.lbl_Key, "lbl_Key")
        Me.lbl_Key.Name = "lbl_Key"
        '
        'tb_Key
        '
        resources.ApplyResources(Me.tb_Key, "tb_Key")
        Me.tb_Key.Name = "tb_Key"
        '
        'lbl_InvalidKey
        '
        resources.ApplyResources(Me.lbl_InvalidKey, "lbl_InvalidKey")
        Me.lbl_InvalidKey.ForeColor = System.Drawing.Color.Red
        Me.lbl_InvalidKey.Name = "lbl_InvalidKey"
        Me.lbl_InvalidKey.Visible = False
        '
        'lbl_Wait
        '
        resources.ApplyResources(Me.lbl_Wait, "lbl_Wait")
        Me.lbl_Wait.Name = "lbl_Wait"
        '
        'btn_Register
        '
        resources.ApplyResources(Me.btn_Register, "btn_Register")
        Me.btn_Register.Name = "btn_Register"
        Me.btn_Register.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        resources.ApplyResources(Me.btn_Close, "btn_Close")
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'DLG_RegisterNow
        '
        Me.AcceptButton = Me.btn_Register
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbl_Info)
        Me.Controls.Add(Me.btn_Store)
        Me.Controls.Add(Me.lbl_User)
        Me.Controls.Add(Me.tb_User)
        Me.Controls.Add(Me.lbl_Key)
        Me.Controls.Add(Me.tb_Key)
        Me.Controls.Add(Me.lbl_InvalidKey)
        Me.Controls.Add(Me.lbl_Wait)
        Me.Controls.Add(Me.btn_Register)
        Me.Controls.Add(Me.btn_Close)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DLG_RegisterNow"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Info As System.Windows.Forms.Label
    Friend WithEvents btn_Store As System.Windows.Forms.Button
    Friend WithEvents lbl_User As System.Windows.Forms.Label
    Friend WithEvents tb_User As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Key As System.Windows.Forms.Label
    Friend WithEvents tb_Key As System.Windows.Forms.TextBox
    Friend WithEvents lbl_InvalidKey As System.Windows.Forms.Label
    Friend WithEvents lbl_Wait As System.Windows.Forms.Label
    Friend WithEvents btn_Register As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
