<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WelcomeScreen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WelcomeScreen))
        Me.pb_Inset = New System.Windows.Forms.PictureBox()
        Me.pb_Page = New System.Windows.Forms.PictureBox()
        Me.chk_ShowOnStart = New System.Windows.Forms.CheckBox()
        Me.lbl_Page = New System.Windows.Forms.Label()
        Me.btn_Next = New System.Windows.Forms.Button()
        Me.btn_Close = New System.Windows.Forms.Button()
        CType(Me.pb_Inset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_Page, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pb_Inset
        '
        resources.ApplyResources(Me.pb_Inset, "pb_Inset")
        Me.pb_Inset.Image = My.Resources.LocalizedResources.itunesAdvancedPrefs
        Me.pb_Inset.Name = "pb_Inset"
        Me.pb_Inset.TabStop = False
        '
        'pb_Page
        '
        resources.ApplyResources(Me.pb_Page, "pb_Page")
        Me.pb_Page.Name = "pb_Page"
        Me.pb_Page.TabStop = False
        '
        'chk_ShowOnStart
        '
        resources.ApplyResources(Me.chk_ShowOnStart, "chk_ShowOnStart")
        Me.chk_ShowOnStart.Name = "chk_ShowOnStart"
        Me.chk_ShowOnStart.UseVisualStyleBackColor = True
        '
        'lbl_Page
        '
        resources.ApplyResources(Me.lbl_Page, "lbl_Page")
        Me.lbl_Page.Name = "lbl_Page"
        '
        'btn_Next
        '
        resources.ApplyResources(Me.btn_Next, "btn_Next")
        Me.btn_Next.Name = "btn_Next"
        Me.btn_Next.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        resources.ApplyResources(Me.btn_Close, "btn_Close")
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'WelcomeScreen
        '
        Me.AcceptButton = Me.btn_Next
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Close
        Me.Controls.Add(Me.pb_Inset)
        Me.Controls.Add(Me.pb_Page)
        Me.Controls.Add(Me.chk_ShowOnStart)
        Me.Controls.Add(Me.lbl_Page)
        Me.Controls.Add(Me.btn_Next)
        Me.Controls.Add(Me.btn_Close)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WelcomeScreen"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.pb_Inset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_Page, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pb_Inset As System.Windows.Forms.PictureBox
    Friend WithEvents pb_Page As System.Windows.Forms.PictureBox
    Friend WithEvents chk_ShowOnStart As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_Page As System.Windows.Forms.Label
    Friend WithEvents btn_Next As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
End Class
