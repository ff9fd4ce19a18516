<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeviceBackups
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DeviceBackups))
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.col_Name = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_Size = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_ModTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tab_Browser = New System.Windows.Forms.TabPage()
        Me.tab_Voicemail = New System.Windows.Forms.TabPage()
        Me.tab_AddressBook = New System.Windows.Forms.TabPage()
        Me.tab_Notes = New System.Windows.Forms.TabPage()
        Me.tab_Calendar = New System.Windows.Forms.TabPage()
        Me.tab_SMS = New System.Windows.Forms.TabPage()
        Me.tab_CallHistory = New System.Windows.Forms.TabPage()
        Me.tab_Safari = New System.Windows.Forms.TabPage()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tab_Browser.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.TreeView1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.ListView1)
        resources.ApplyResources(Me.SplitContainer2.Panel2, "SplitContainer2.Panel2")
        '
        'TreeView1
        '
        Me.TreeView1.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(213, Byte), Integer))
        resources.ApplyResources(Me.TreeView1, "TreeView1")
        Me.TreeView1.ImageList = Me.ImageList1
        Me.TreeView1.Name = "TreeView1"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "archives-16x16.png")
        Me.ImageList1.Images.SetKeyName(1, "addressBook-16x16.png")
        Me.ImageList1.Images.SetKeyName(2, "calendar-16x16.png")
        Me.ImageList1.Images.SetKeyName(3, "callHistory-16x16.png")
        Me.ImageList1.Images.SetKeyName(4, "notes-16x16.png")
        Me.ImageList1.Images.SetKeyName(5, "safari-16x16.png")
        Me.ImageList1.Images.SetKeyName(6, "bookmarks-16x16.png")
        Me.ImageList1.Images.SetKeyName(7, "sms-16x16.png")
        Me.ImageList1.Images.SetKeyName(8, "voicemail-16x16.png")
        Me.ImageList1.Images.SetKeyName(9, "AppStoreIcon-16x16.png")
        Me.ImageList1.Images.SetKeyName(10, "computerIcon-16x16.png")
        Me.ImageList1.Images.SetKeyName(11, "folderIcon-16x16.png")
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_Name, Me.col_Size, Me.col_ModTime})
        Me.ListView1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ListView1, "ListView1")
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Name = "ListView1"
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'col_Name
        '
        resources.ApplyResources(Me.col_Name, "col_Name")
        '
        'col_Size
        '
        resources.ApplyResources(Me.col_Size, "col_Size")
        '
        'col_ModTime
        '
        resources.ApplyResources(Me.col_ModTime, "col_ModTime")
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tab_Browser)
        Me.TabControl1.Controls.Add(Me.tab_Voicemail)
        Me.TabControl1.Controls.Add(Me.tab_AddressBook)
        Me.TabControl1.Controls.Add(Me.tab_Notes)
        Me.TabControl1.Controls.Add(Me.tab_Calendar)
        Me.TabControl1.Controls.Add(Me.tab_SMS)
        Me.TabControl1.Controls.Add(Me.tab_CallHistory)
        Me.TabControl1.Controls.Add(Me.tab_Safari)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.ImageList = Me.ImageList1
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'tab_Browser
        '
        Me.tab_Browser.Controls.Add(Me.SplitContainer2)
        resources.ApplyResources(Me.tab_Browser, "tab_Browser")
        Me.tab_Browser.Name = "tab_Browser"
        Me.tab_Browser.UseVisualStyleBackColor = True
        '
        'tab_Voicemail
        '
        resources.ApplyResources(Me.tab_Voicemail, "tab_Voicemail")
        Me.tab_Voicemail.Name = "tab_Voicemail"
        Me.tab_Voicemail.UseVisualStyleBackColor = True
        '
        'tab_AddressBook
        '
        resources.ApplyResources(Me.tab_AddressBook, "tab_AddressBook")
        Me.tab_AddressBook.Name = "tab_AddressBook"
        Me.tab_AddressBook.UseVisualStyleBackColor = True
        '
        'tab_Notes
        '
        resources.ApplyResources(Me.tab_Notes, "tab_Notes")
        Me.tab_Notes.Name = "tab_Notes"
        Me.tab_Notes.UseVisualStyleBackColor = True
        '
        'tab_Calendar
        '
        resources.ApplyResources(Me.tab_Calendar, "tab_Calendar")
        Me.tab_Calendar.Name = "tab_Calendar"
        Me.tab_Calendar.UseVisualStyleBackColor = True
        '
        'tab_SMS
        '
        resources.ApplyResources(Me.tab_SMS, "tab_SMS")
        Me.tab_SMS.Name = "tab_SMS"
        Me.tab_SMS.UseVisualStyleBackColor = True
        '
        'tab_CallHistory
        '
        resources.ApplyResources(Me.tab_CallHistory, "tab_CallHistory")
        Me.tab_CallHistory.Name = "tab_CallHistory"
        Me.tab_CallHistory.UseVisualStyleBackColor = True
        '
        'tab_Safari
        '
        resources.ApplyResources(Me.tab_Safari, "tab_Safari")
        Me.tab_Safari.Name = "tab_Safari"
        Me.tab_Safari.UseVisualStyleBackColor = True
        '
        'DeviceBackups
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "DeviceBackups"
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tab_Browser.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tab_Browser As System.Windows.Forms.TabPage
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents col_Name As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_Size As System.Windows.Forms.ColumnHeader
    Friend WithEvents tab_Voicemail As System.Windows.Forms.TabPage
    Friend WithEvents tab_AddressBook As System.Windows.Forms.TabPage
    Friend WithEvents tab_Notes As System.Windows.Forms.TabPage
    Friend WithEvents tab_Calendar As System.Windows.Forms.TabPage
    Friend WithEvents tab_SMS As System.Windows.Forms.TabPage
    Friend WithEvents tab_CallHistory As System.Windows.Forms.TabPage
    Friend WithEvents tab_Safari As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents col_ModTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
