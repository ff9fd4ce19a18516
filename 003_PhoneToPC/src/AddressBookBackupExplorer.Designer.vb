<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddressBookBackupExplorer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddressBookBackupExplorer))
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dg_Persons = New System.Windows.Forms.DataGridView()
        Me.col_Image = New System.Windows.Forms.DataGridViewImageColumn()
        Me.col_Item = New DataGridViewRichTextBox.DataGridViewRichTextBoxColumn()
        Me.colImgFullSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dg_details = New System.Windows.Forms.DataGridView()
        Me.col_AddrBkDetailsKey = New DataGridViewRichTextBox.DataGridViewRichTextBoxColumn()
        Me.col_AddrBkDetailsValue = New DataGridViewRichTextBox.DataGridViewRichTextBoxColumn()
        Me.lbl_Company = New System.Windows.Forms.Label()
        Me.lbl_Name = New System.Windows.Forms.Label()
        Me.picBx_Thmb = New System.Windows.Forms.PictureBox()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.dg_Groups = New System.Windows.Forms.DataGridView()
        Me.col_AddressGroups = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewRichTextBoxColumn1 = New DataGridViewRichTextBox.DataGridViewRichTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dg_Persons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dg_details, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBx_Thmb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.dg_Groups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dg_Persons)
        resources.ApplyResources(Me.SplitContainer1.Panel1, "SplitContainer1.Panel1")
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.SplitContainer1.Panel2.Controls.Add(Me.dg_details)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbl_Company)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbl_Name)
        Me.SplitContainer1.Panel2.Controls.Add(Me.picBx_Thmb)
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'dg_Persons
        '
        Me.dg_Persons.AllowUserToAddRows = False
        Me.dg_Persons.AllowUserToDeleteRows = False
        Me.dg_Persons.AllowUserToResizeColumns = False
        Me.dg_Persons.AllowUserToResizeRows = False
        Me.dg_Persons.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.dg_Persons.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dg_Persons.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dg_Persons.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg_Persons.ColumnHeadersVisible = False
        Me.dg_Persons.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_Image, Me.col_Item, Me.colImgFullSize})
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg_Persons.DefaultCellStyle = DataGridViewCellStyle9
        resources.ApplyResources(Me.dg_Persons, "dg_Persons")
        Me.dg_Persons.Name = "dg_Persons"
        Me.dg_Persons.ReadOnly = True
        Me.dg_Persons.RowHeadersVisible = False
        Me.dg_Persons.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'col_Image
        '
        Me.col_Image.DataPropertyName = "Image"
        resources.ApplyResources(Me.col_Image, "col_Image")
        Me.col_Image.Name = "col_Image"
        Me.col_Image.ReadOnly = True
        Me.col_Image.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.col_Image.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'col_Item
        '
        Me.col_Item.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_Item.DataPropertyName = "Description"
        resources.ApplyResources(Me.col_Item, "col_Item")
        Me.col_Item.Name = "col_Item"
        Me.col_Item.ReadOnly = True
        Me.col_Item.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.col_Item.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colImgFullSize
        '
        Me.colImgFullSize.DataPropertyName = "ImageFullSize"
        resources.ApplyResources(Me.colImgFullSize, "colImgFullSize")
        Me.colImgFullSize.Name = "colImgFullSize"
        Me.colImgFullSize.ReadOnly = True
        '
        'dg_details
        '
        Me.dg_details.AllowUserToAddRows = False
        Me.dg_details.AllowUserToDeleteRows = False
        Me.dg_details.AllowUserToOrderColumns = True
        Me.dg_details.AllowUserToResizeColumns = False
        Me.dg_details.AllowUserToResizeRows = False
        resources.ApplyResources(Me.dg_details, "dg_details")
        Me.dg_details.BackgroundColor = System.Drawing.Color.White
        Me.dg_details.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dg_details.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dg_details.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg_details.ColumnHeadersVisible = False
        Me.dg_details.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_AddrBkDetailsKey, Me.col_AddrBkDetailsValue})
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dg_details.DefaultCellStyle = DataGridViewCellStyle10
        Me.dg_details.MultiSelect = False
        Me.dg_details.Name = "dg_details"
        Me.dg_details.ReadOnly = True
        Me.dg_details.RowHeadersVisible = False
        Me.dg_details.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.White
        Me.dg_details.RowsDefaultCellStyle = DataGridViewCellStyle11
        Me.dg_details.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg_details.ShowEditingIcon = False
        '
        'col_AddrBkDetailsKey
        '
        Me.col_AddrBkDetailsKey.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_AddrBkDetailsKey.DataPropertyName = "MVKey"
        Me.col_AddrBkDetailsKey.FillWeight = 30.0!
        resources.ApplyResources(Me.col_AddrBkDetailsKey, "col_AddrBkDetailsKey")
        Me.col_AddrBkDetailsKey.Name = "col_AddrBkDetailsKey"
        Me.col_AddrBkDetailsKey.ReadOnly = True
        Me.col_AddrBkDetailsKey.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.col_AddrBkDetailsKey.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'col_AddrBkDetailsValue
        '
        Me.col_AddrBkDetailsValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_AddrBkDetailsValue.DataPropertyName = "MVValue"
        resources.ApplyResources(Me.col_AddrBkDetailsValue, "col_AddrBkDetailsValue")
        Me.col_AddrBkDetailsValue.Name = "col_AddrBkDetailsValue"
        Me.col_AddrBkDetailsValue.ReadOnly = True
        '
        'lbl_Company
        '
        resources.ApplyResources(Me.lbl_Company, "lbl_Company")
        Me.lbl_Company.ForeColor = System.Drawing.Color.Navy
        Me.lbl_Company.Name = "lbl_Company"
        '
        'lbl_Name
        '
        resources.ApplyResources(Me.lbl_Name, "lbl_Name")
        Me.lbl_Name.ForeColor = System.Drawing.Color.FromArgb(CType(CType(76, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(76, Byte), Integer))
        Me.lbl_Name.Name = "lbl_Name"
        '
        'picBx_Thmb
        '
        resources.ApplyResources(Me.picBx_Thmb, "picBx_Thmb")
        Me.picBx_Thmb.Name = "picBx_Thmb"
        Me.picBx_Thmb.TabStop = False
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BackColor = System.Drawing.Color.Silver
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.dg_Groups)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer1)
        '
        'dg_Groups
        '
        Me.dg_Groups.AllowUserToResizeRows = False
        Me.dg_Groups.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dg_Groups.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.dg_Groups.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dg_Groups.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dg_Groups.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg_Groups.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_AddressGroups})
        resources.ApplyResources(Me.dg_Groups, "dg_Groups")
        Me.dg_Groups.Name = "dg_Groups"
        Me.dg_Groups.ReadOnly = True
        Me.dg_Groups.RowHeadersVisible = False
        Me.dg_Groups.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'col_AddressGroups
        '
        Me.col_AddressGroups.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_AddressGroups.DataPropertyName = "Name"
        resources.ApplyResources(Me.col_AddressGroups, "col_AddressGroups")
        Me.col_AddressGroups.Name = "col_AddressGroups"
        Me.col_AddressGroups.ReadOnly = True
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.DataPropertyName = "Image"
        resources.ApplyResources(Me.DataGridViewImageColumn1, "DataGridViewImageColumn1")
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DataGridViewRichTextBoxColumn1
        '
        Me.DataGridViewRichTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewRichTextBoxColumn1.DataPropertyName = "Description"
        resources.ApplyResources(Me.DataGridViewRichTextBoxColumn1, "DataGridViewRichTextBoxColumn1")
        Me.DataGridViewRichTextBoxColumn1.Name = "DataGridViewRichTextBoxColumn1"
        Me.DataGridViewRichTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewRichTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "Name"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn1, "DataGridViewTextBoxColumn1")
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'AddressBookBackupExplorer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer2)
        Me.Name = "AddressBookBackupExplorer"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dg_Persons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dg_details, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBx_Thmb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.dg_Groups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents dg_Persons As System.Windows.Forms.DataGridView
    Friend WithEvents dg_Groups As System.Windows.Forms.DataGridView
    Friend WithEvents col_AddressGroups As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewImageColumn1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewRichTextBoxColumn1 As DataGridViewRichTextBox.DataGridViewRichTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dg_details As System.Windows.Forms.DataGridView
    Friend WithEvents lbl_Company As System.Windows.Forms.Label
    Friend WithEvents lbl_Name As System.Windows.Forms.Label
    Friend WithEvents picBx_Thmb As System.Windows.Forms.PictureBox
    Friend WithEvents col_AddrBkDetailsKey As DataGridViewRichTextBox.DataGridViewRichTextBoxColumn
    Friend WithEvents col_AddrBkDetailsValue As DataGridViewRichTextBox.DataGridViewRichTextBoxColumn
    Friend WithEvents col_Image As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents col_Item As DataGridViewRichTextBox.DataGridViewRichTextBoxColumn
    Friend WithEvents colImgFullSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
