<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DLG_TransferComplete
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DLG_TransferComplete))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btnVisitWebsite = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnFacebook = New System.Windows.Forms.Button()
        Me.btnTweet = New System.Windows.Forms.Button()
        Me.btnPlusOne = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        '
        'btnVisitWebsite
        '
        resources.ApplyResources(Me.btnVisitWebsite, "btnVisitWebsite")
        Me.btnVisitWebsite.Name = "btnVisitWebsite"
        Me.btnVisitWebsite.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btnVisitWebsite)
        Me.Panel1.Controls.Add(Me.btnFacebook)
        Me.Panel1.Controls.Add(Me.btnTweet)
        Me.Panel1.Controls.Add(Me.btnPlusOne)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'btnFacebook
        '
        Me.btnFacebook.BackgroundImage = My.Resources.Resources.facebookLineBtn
        resources.ApplyResources(Me.btnFacebook, "btnFacebook")
        Me.btnFacebook.Name = "btnFacebook"
        Me.btnFacebook.UseVisualStyleBackColor = True
        '
        'btnTweet
        '
        Me.btnTweet.BackgroundImage = My.Resources.Resources.tweetBtn2
        resources.ApplyResources(Me.btnTweet, "btnTweet")
        Me.btnTweet.Name = "btnTweet"
        Me.btnTweet.UseVisualStyleBackColor = True
        '
        'btnPlusOne
        '
        Me.btnPlusOne.BackgroundImage = My.Resources.Resources.GooglePlusOneBtn1
        resources.ApplyResources(Me.btnPlusOne, "btnPlusOne")
        Me.btnPlusOne.Name = "btnPlusOne"
        Me.btnPlusOne.UseVisualStyleBackColor = True
        '
        'DLG_TransferComplete
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.TextBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DLG_TransferComplete"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents btnFacebook As System.Windows.Forms.Button
    Friend WithEvents btnPlusOne As System.Windows.Forms.Button
    Friend WithEvents btnTweet As System.Windows.Forms.Button
    Friend WithEvents btnVisitWebsite As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
