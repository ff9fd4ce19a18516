<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NotesBackupExplorer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NotesBackupExplorer))
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
		Me.dg_Documents = New System.Windows.Forms.DataGridView
		Me.col_NotesDocument = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.btn_ExportTxt = New System.Windows.Forms.Button
		Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
		Me.lbl_DateCreated = New System.Windows.Forms.Label
		Me.lbl_DateModified = New System.Windows.Forms.Label
		Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
		CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SplitContainer3.Panel1.SuspendLayout()
		Me.SplitContainer3.Panel2.SuspendLayout()
		Me.SplitContainer3.SuspendLayout()
		CType(Me.dg_Documents, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'SplitContainer3
		'
		resources.ApplyResources(Me.SplitContainer3, "SplitContainer3")
		Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
		Me.SplitContainer3.Name = "SplitContainer3"
		'
		'SplitContainer3.Panel1
		'
		Me.SplitContainer3.Panel1.Controls.Add(Me.dg_Documents)
		'
		'SplitContainer3.Panel2
		'
		Me.SplitContainer3.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(87, Byte), Integer))
		Me.SplitContainer3.Panel2.Controls.Add(Me.btn_ExportTxt)
		Me.SplitContainer3.Panel2.Controls.Add(Me.WebBrowser1)
		Me.SplitContainer3.Panel2.Controls.Add(Me.lbl_DateCreated)
		Me.SplitContainer3.Panel2.Controls.Add(Me.lbl_DateModified)
		'
		'dg_Documents
		'
        Me.dg_Documents.AllowUserToResizeRows = False
        Me.dg_Documents.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.dg_Documents.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.dg_Documents.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
		Me.dg_Documents.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.dg_Documents.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dg_Documents.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_NotesDocument})
		resources.ApplyResources(Me.dg_Documents, "dg_Documents")
		Me.dg_Documents.Name = "dg_Documents"
		Me.dg_Documents.ReadOnly = True
        Me.dg_Documents.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dg_Documents.RowHeadersVisible = False
        Me.dg_Documents.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		'
		'col_NotesDocument
		'
        Me.col_NotesDocument.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_NotesDocument.DataPropertyName = "Title"
        resources.ApplyResources(Me.col_NotesDocument, "col_NotesDocument")
        Me.col_NotesDocument.Name = "col_NotesDocument"
        Me.col_NotesDocument.ReadOnly = True
		'
		'btn_ExportTxt
		'
		resources.ApplyResources(Me.btn_ExportTxt, "btn_ExportTxt")
		Me.btn_ExportTxt.Name = "btn_ExportTxt"
		Me.btn_ExportTxt.UseVisualStyleBackColor = True
		'
		'WebBrowser1
		'
		resources.ApplyResources(Me.WebBrowser1, "WebBrowser1")
		Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
		Me.WebBrowser1.Name = "WebBrowser1"
		'
		'lbl_DateCreated
		'
		resources.ApplyResources(Me.lbl_DateCreated, "lbl_DateCreated")
		Me.lbl_DateCreated.ForeColor = System.Drawing.Color.White
		Me.lbl_DateCreated.Name = "lbl_DateCreated"
		'
		'lbl_DateModified
		'
		resources.ApplyResources(Me.lbl_DateModified, "lbl_DateModified")
		Me.lbl_DateModified.ForeColor = System.Drawing.Color.White
		Me.lbl_DateModified.Name = "lbl_DateModified"
		'
		'DataGridViewTextBoxColumn1
		'
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "Title"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn1, "DataGridViewTextBoxColumn1")
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
		'
		'NotesBackupExplorer
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.SplitContainer3)
		Me.Name = "NotesBackupExplorer"
		Me.SplitContainer3.Panel1.ResumeLayout(False)
		Me.SplitContainer3.Panel2.ResumeLayout(False)
		Me.SplitContainer3.Panel2.PerformLayout()
		CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.SplitContainer3.ResumeLayout(False)
		CType(Me.dg_Documents, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents dg_Documents As System.Windows.Forms.DataGridView
    Friend WithEvents lbl_DateModified As System.Windows.Forms.Label
    Friend WithEvents lbl_DateCreated As System.Windows.Forms.Label
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents col_NotesDocument As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_ExportTxt As System.Windows.Forms.Button
	Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
