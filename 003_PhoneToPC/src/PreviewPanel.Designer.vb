<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PreviewPanel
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PreviewPanel))
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.AxQTControl1 = New AxQTOControlLib.AxQTControl()
    Me.Panel1 = New System.Windows.Forms.Panel()
    CType(Me.AxQTControl1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'Label1
    '
    resources.ApplyResources(Me.Label1, "Label1")
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Name = "Label1"
    '
    'Label2
    '
    resources.ApplyResources(Me.Label2, "Label2")
    Me.Label2.BackColor = System.Drawing.Color.Transparent
    Me.Label2.Name = "Label2"
    '
    'AxQTControl1
    '
    resources.ApplyResources(Me.AxQTControl1, "AxQTControl1")
    Me.AxQTControl1.Name = "AxQTControl1"
    Me.AxQTControl1.OcxState = CType(resources.GetObject("AxQTControl1.OcxState"), System.Windows.Forms.AxHost.State)
    '
    'Panel1
    '
    resources.ApplyResources(Me.Panel1, "Panel1")
    Me.Panel1.BackColor = System.Drawing.Color.Transparent
    Me.Panel1.Controls.Add(Me.AxQTControl1)
    Me.Panel1.Name = "Panel1"
    '
    'PreviewPanel
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.Transparent
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.Label2)
    Me.MinimumSize = New System.Drawing.Size(301, 50)
    Me.Name = "PreviewPanel"
    CType(Me.AxQTControl1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel1.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents AxQTControl1 As AxQTOControlLib.AxQTControl
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
