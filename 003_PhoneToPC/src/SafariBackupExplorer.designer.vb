<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SafariBackupExplorer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SafariBackupExplorer))
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer6 = New System.Windows.Forms.SplitContainer()
        Me.tv_bookmarkFolders = New System.Windows.Forms.TreeView()
        Me.dg_WebHistory = New System.Windows.Forms.DataGridView()
        Me.col_WebPageTitle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_WebPageURL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Visits = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateVisited = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer6.Panel1.SuspendLayout()
        Me.SplitContainer6.Panel2.SuspendLayout()
        Me.SplitContainer6.SuspendLayout()
        CType(Me.dg_WebHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer6
        '
        resources.ApplyResources(Me.SplitContainer6, "SplitContainer6")
        Me.SplitContainer6.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer6.Name = "SplitContainer6"
        '
        'SplitContainer6.Panel1
        '
        Me.SplitContainer6.Panel1.Controls.Add(Me.tv_bookmarkFolders)
        '
        'SplitContainer6.Panel2
        '
        Me.SplitContainer6.Panel2.Controls.Add(Me.dg_WebHistory)
        Me.SplitContainer6.Panel2.Controls.Add(Me.Label1)
        '
        'tv_bookmarkFolders
        '
        Me.tv_bookmarkFolders.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.tv_bookmarkFolders.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tv_bookmarkFolders, "tv_bookmarkFolders")
        Me.tv_bookmarkFolders.Name = "tv_bookmarkFolders"
        '
        'dg_WebHistory
        '
        Me.dg_WebHistory.AllowUserToAddRows = False
        Me.dg_WebHistory.AllowUserToDeleteRows = False
        Me.dg_WebHistory.AllowUserToResizeRows = False
        Me.dg_WebHistory.BackgroundColor = System.Drawing.Color.White
        Me.dg_WebHistory.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dg_WebHistory.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dg_WebHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dg_WebHistory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_WebPageTitle, Me.col_WebPageURL, Me.Visits, Me.DateVisited})
        resources.ApplyResources(Me.dg_WebHistory, "dg_WebHistory")
        Me.dg_WebHistory.Name = "dg_WebHistory"
        Me.dg_WebHistory.ReadOnly = True
        Me.dg_WebHistory.RowHeadersVisible = False
        Me.dg_WebHistory.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dg_WebHistory.RowsDefaultCellStyle = DataGridViewCellStyle20
        Me.dg_WebHistory.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.dg_WebHistory.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dg_WebHistory.RowTemplate.Height = 18
        Me.dg_WebHistory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'col_WebPageTitle
        '
        Me.col_WebPageTitle.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_WebPageTitle.DataPropertyName = "Title"
        resources.ApplyResources(Me.col_WebPageTitle, "col_WebPageTitle")
        Me.col_WebPageTitle.Name = "col_WebPageTitle"
        Me.col_WebPageTitle.ReadOnly = True
        '
        'col_WebPageURL
        '
        Me.col_WebPageURL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_WebPageURL.DataPropertyName = "URL"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col_WebPageURL.DefaultCellStyle = DataGridViewCellStyle23
        Me.col_WebPageURL.FillWeight = 200.0!
        resources.ApplyResources(Me.col_WebPageURL, "col_WebPageURL")
        Me.col_WebPageURL.Name = "col_WebPageURL"
        Me.col_WebPageURL.ReadOnly = True
        Me.col_WebPageURL.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.col_WebPageURL.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Visits
        '
        Me.Visits.DataPropertyName = "Visits"
        resources.ApplyResources(Me.Visits, "Visits")
        Me.Visits.Name = "Visits"
        Me.Visits.ReadOnly = True
        '
        'DateVisited
        '
        Me.DateVisited.DataPropertyName = "DateVisited"
        resources.ApplyResources(Me.DateVisited, "DateVisited")
        Me.DateVisited.Name = "DateVisited"
        Me.DateVisited.ReadOnly = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "Title"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn1, "DataGridViewTextBoxColumn1")
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "URL"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle24
        Me.DataGridViewTextBoxColumn2.FillWeight = 200.0!
        resources.ApplyResources(Me.DataGridViewTextBoxColumn2, "DataGridViewTextBoxColumn2")
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'SafariBackupExplorer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer6)
        Me.Name = "SafariBackupExplorer"
        Me.SplitContainer6.Panel1.ResumeLayout(False)
        Me.SplitContainer6.Panel2.ResumeLayout(False)
        Me.SplitContainer6.Panel2.PerformLayout()
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer6.ResumeLayout(False)
        CType(Me.dg_WebHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer6 As System.Windows.Forms.SplitContainer
    Friend WithEvents tv_bookmarkFolders As System.Windows.Forms.TreeView
    Friend WithEvents dg_WebHistory As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents col_WebPageTitle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_WebPageURL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Visits As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateVisited As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
