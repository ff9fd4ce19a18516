<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SMSBackupExplorer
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SMSBackupExplorer))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
		Me.dg_Contact = New System.Windows.Forms.DataGridView()
		Me.col_SMSContact = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.IsGroupMessage = New System.Windows.Forms.DataGridViewCheckBoxColumn()
		Me.IsMadridGroup = New System.Windows.Forms.DataGridViewCheckBoxColumn()
		Me.dg_SMSDisplay = New System.Windows.Forms.DataGridView()
		Me.col_SMSSender = New PhoneToPC.DataGridViewImageAndTextCellColumn()
		Me.col_SMSMessage = New PhoneToPC.DataGridViewImageAndTextCellColumn()
		Me.col_deviceOwner = New PhoneToPC.DataGridViewImageAndTextCellColumn()
		Me.IsIMessage = New System.Windows.Forms.DataGridViewCheckBoxColumn()
		Me.MadridRoomName = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.OwnerIsSelf = New System.Windows.Forms.DataGridViewCheckBoxColumn()
		Me.UIFlags = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.MadridFlags = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.IsChatRoomMessage = New System.Windows.Forms.DataGridViewCheckBoxColumn()
		Me.OutgoingMessage = New System.Windows.Forms.DataGridViewCheckBoxColumn()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.Button1 = New System.Windows.Forms.Button()
		Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.DataGridViewImageAndTextCellColumn1 = New PhoneToPC.DataGridViewImageAndTextCellColumn()
		Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.DataGridViewImageAndTextCellColumn2 = New PhoneToPC.DataGridViewImageAndTextCellColumn()
		Me.DataGridViewImageAndTextCellColumn3 = New PhoneToPC.DataGridViewImageAndTextCellColumn()
		CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SplitContainer5.Panel1.SuspendLayout()
		Me.SplitContainer5.Panel2.SuspendLayout()
		Me.SplitContainer5.SuspendLayout()
		CType(Me.dg_Contact, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.dg_SMSDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'SplitContainer5
		'
		resources.ApplyResources(Me.SplitContainer5, "SplitContainer5")
		Me.SplitContainer5.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
		Me.SplitContainer5.Name = "SplitContainer5"
		'
		'SplitContainer5.Panel1
		'
		Me.SplitContainer5.Panel1.Controls.Add(Me.dg_Contact)
		'
		'SplitContainer5.Panel2
		'
		Me.SplitContainer5.Panel2.Controls.Add(Me.dg_SMSDisplay)
		Me.SplitContainer5.Panel2.Controls.Add(Me.Panel1)
		'
		'dg_Contact
		'
		Me.dg_Contact.AllowUserToResizeRows = False
		Me.dg_Contact.BackgroundColor = System.Drawing.Color.White
		Me.dg_Contact.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
		Me.dg_Contact.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dg_Contact.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_SMSContact, Me.ID, Me.IsGroupMessage, Me.IsMadridGroup})
		resources.ApplyResources(Me.dg_Contact, "dg_Contact")
		Me.dg_Contact.Name = "dg_Contact"
		Me.dg_Contact.ReadOnly = True
		Me.dg_Contact.RowHeadersVisible = False
		Me.dg_Contact.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		'
		'col_SMSContact
		'
		Me.col_SMSContact.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
		Me.col_SMSContact.DataPropertyName = "Name"
		resources.ApplyResources(Me.col_SMSContact, "col_SMSContact")
		Me.col_SMSContact.Name = "col_SMSContact"
		Me.col_SMSContact.ReadOnly = True
		'
		'ID
		'
		Me.ID.DataPropertyName = "ID"
		resources.ApplyResources(Me.ID, "ID")
		Me.ID.Name = "ID"
		Me.ID.ReadOnly = True
		'
		'IsGroupMessage
		'
		Me.IsGroupMessage.DataPropertyName = "IsGroupMessage"
		resources.ApplyResources(Me.IsGroupMessage, "IsGroupMessage")
		Me.IsGroupMessage.Name = "IsGroupMessage"
		Me.IsGroupMessage.ReadOnly = True
		'
		'IsMadridGroup
		'
		Me.IsMadridGroup.DataPropertyName = "IsMadridGroup"
		resources.ApplyResources(Me.IsMadridGroup, "IsMadridGroup")
		Me.IsMadridGroup.Name = "IsMadridGroup"
		Me.IsMadridGroup.ReadOnly = True
		'
		'dg_SMSDisplay
		'
		Me.dg_SMSDisplay.AllowUserToAddRows = False
		Me.dg_SMSDisplay.AllowUserToDeleteRows = False
		Me.dg_SMSDisplay.AllowUserToOrderColumns = True
		Me.dg_SMSDisplay.AllowUserToResizeColumns = False
		Me.dg_SMSDisplay.BackgroundColor = System.Drawing.Color.White
		Me.dg_SMSDisplay.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.dg_SMSDisplay.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.dg_SMSDisplay.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.dg_SMSDisplay.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dg_SMSDisplay.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_SMSSender, Me.col_SMSMessage, Me.col_deviceOwner, Me.IsIMessage, Me.MadridRoomName, Me.OwnerIsSelf, Me.UIFlags, Me.MadridFlags, Me.IsChatRoomMessage, Me.OutgoingMessage})
		resources.ApplyResources(Me.dg_SMSDisplay, "dg_SMSDisplay")
		Me.dg_SMSDisplay.Name = "dg_SMSDisplay"
		Me.dg_SMSDisplay.ReadOnly = True
		Me.dg_SMSDisplay.RowHeadersVisible = False
		'
		'col_SMSSender
		'
		Me.col_SMSSender.DataPropertyName = "Sender"
		resources.ApplyResources(Me.col_SMSSender, "col_SMSSender")
		Me.col_SMSSender.Name = "col_SMSSender"
		Me.col_SMSSender.ReadOnly = True
		'
		'col_SMSMessage
		'
		Me.col_SMSMessage.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
		Me.col_SMSMessage.DataPropertyName = "Message"
		resources.ApplyResources(Me.col_SMSMessage, "col_SMSMessage")
		Me.col_SMSMessage.Name = "col_SMSMessage"
		Me.col_SMSMessage.ReadOnly = True
		'
		'col_deviceOwner
		'
		Me.col_deviceOwner.DataPropertyName = "Owner"
		resources.ApplyResources(Me.col_deviceOwner, "col_deviceOwner")
		Me.col_deviceOwner.Name = "col_deviceOwner"
		Me.col_deviceOwner.ReadOnly = True
		'
		'IsIMessage
		'
		Me.IsIMessage.DataPropertyName = "IsIMessage"
		resources.ApplyResources(Me.IsIMessage, "IsIMessage")
		Me.IsIMessage.Name = "IsIMessage"
		Me.IsIMessage.ReadOnly = True
		'
		'MadridRoomName
		'
		Me.MadridRoomName.DataPropertyName = "MadridRoomName"
		resources.ApplyResources(Me.MadridRoomName, "MadridRoomName")
		Me.MadridRoomName.Name = "MadridRoomName"
		Me.MadridRoomName.ReadOnly = True
		'
		'OwnerIsSelf
		'
		Me.OwnerIsSelf.DataPropertyName = "OwnerIsSelf"
		resources.ApplyResources(Me.OwnerIsSelf, "OwnerIsSelf")
		Me.OwnerIsSelf.Name = "OwnerIsSelf"
		Me.OwnerIsSelf.ReadOnly = True
		'
		'UIFlags
		'
		Me.UIFlags.DataPropertyName = "UIFlags"
		resources.ApplyResources(Me.UIFlags, "UIFlags")
		Me.UIFlags.Name = "UIFlags"
		Me.UIFlags.ReadOnly = True
		'
		'MadridFlags
		'
		Me.MadridFlags.DataPropertyName = "MadridFlags"
		resources.ApplyResources(Me.MadridFlags, "MadridFlags")
		Me.MadridFlags.Name = "MadridFlags"
		Me.MadridFlags.ReadOnly = True
		'
		'IsChatRoomMessage
		'
		Me.IsChatRoomMessage.DataPropertyName = "IsChatRoomMessage"
		resources.ApplyResources(Me.IsChatRoomMessage, "IsChatRoomMessage")
		Me.IsChatRoomMessage.Name = "IsChatRoomMessage"
		Me.IsChatRoomMessage.ReadOnly = True
		'
		'OutgoingMessage
		'
		Me.OutgoingMessage.DataPropertyName = "OutgoingMessage"
		resources.ApplyResources(Me.OutgoingMessage, "OutgoingMessage")
		Me.OutgoingMessage.Name = "OutgoingMessage"
		Me.OutgoingMessage.ReadOnly = True
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.Button1)
		resources.ApplyResources(Me.Panel1, "Panel1")
		Me.Panel1.Name = "Panel1"
		'
		'Button1
		'
		resources.ApplyResources(Me.Button1, "Button1")
		Me.Button1.Name = "Button1"
		Me.Button1.UseVisualStyleBackColor = True
		'
		'DataGridViewTextBoxColumn1
		'
		Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
		Me.DataGridViewTextBoxColumn1.DataPropertyName = "Name"
		resources.ApplyResources(Me.DataGridViewTextBoxColumn1, "DataGridViewTextBoxColumn1")
		Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
		Me.DataGridViewTextBoxColumn1.ReadOnly = True
		'
		'DataGridViewTextBoxColumn2
		'
		resources.ApplyResources(Me.DataGridViewTextBoxColumn2, "DataGridViewTextBoxColumn2")
		Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
		'
		'DataGridViewImageAndTextCellColumn1
		'
		Me.DataGridViewImageAndTextCellColumn1.DataPropertyName = "Sender"
		resources.ApplyResources(Me.DataGridViewImageAndTextCellColumn1, "DataGridViewImageAndTextCellColumn1")
		Me.DataGridViewImageAndTextCellColumn1.Name = "DataGridViewImageAndTextCellColumn1"
		'
		'DataGridViewTextBoxColumn3
		'
		resources.ApplyResources(Me.DataGridViewTextBoxColumn3, "DataGridViewTextBoxColumn3")
		Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
		'
		'DataGridViewTextBoxColumn4
		'
		resources.ApplyResources(Me.DataGridViewTextBoxColumn4, "DataGridViewTextBoxColumn4")
		Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
		'
		'DataGridViewTextBoxColumn5
		'
		resources.ApplyResources(Me.DataGridViewTextBoxColumn5, "DataGridViewTextBoxColumn5")
		Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
		'
		'DataGridViewImageAndTextCellColumn2
		'
		Me.DataGridViewImageAndTextCellColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
		Me.DataGridViewImageAndTextCellColumn2.DataPropertyName = "Message"
		resources.ApplyResources(Me.DataGridViewImageAndTextCellColumn2, "DataGridViewImageAndTextCellColumn2")
		Me.DataGridViewImageAndTextCellColumn2.Name = "DataGridViewImageAndTextCellColumn2"
		'
		'DataGridViewImageAndTextCellColumn3
		'
		Me.DataGridViewImageAndTextCellColumn3.DataPropertyName = "Owner"
		resources.ApplyResources(Me.DataGridViewImageAndTextCellColumn3, "DataGridViewImageAndTextCellColumn3")
		Me.DataGridViewImageAndTextCellColumn3.Name = "DataGridViewImageAndTextCellColumn3"
		'
		'SMSBackupExplorer
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.SplitContainer5)
		Me.Name = "SMSBackupExplorer"
		Me.SplitContainer5.Panel1.ResumeLayout(False)
		Me.SplitContainer5.Panel2.ResumeLayout(False)
		CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit()
		Me.SplitContainer5.ResumeLayout(False)
		CType(Me.dg_Contact, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.dg_SMSDisplay, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
	Friend WithEvents dg_Contact As System.Windows.Forms.DataGridView
	Friend WithEvents dg_SMSDisplay As System.Windows.Forms.DataGridView
	Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents DataGridViewImageAndTextCellColumn1 As PhoneToPC.DataGridViewImageAndTextCellColumn
	Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents DataGridViewImageAndTextCellColumn2 As PhoneToPC.DataGridViewImageAndTextCellColumn
	Friend WithEvents DataGridViewImageAndTextCellColumn3 As PhoneToPC.DataGridViewImageAndTextCellColumn
	Friend WithEvents col_SMSContact As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents IsGroupMessage As System.Windows.Forms.DataGridViewCheckBoxColumn
	Friend WithEvents IsMadridGroup As System.Windows.Forms.DataGridViewCheckBoxColumn
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents col_SMSSender As PhoneToPC.DataGridViewImageAndTextCellColumn
	Friend WithEvents col_SMSMessage As PhoneToPC.DataGridViewImageAndTextCellColumn
	Friend WithEvents col_deviceOwner As PhoneToPC.DataGridViewImageAndTextCellColumn
	Friend WithEvents IsIMessage As System.Windows.Forms.DataGridViewCheckBoxColumn
	Friend WithEvents MadridRoomName As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents OwnerIsSelf As System.Windows.Forms.DataGridViewCheckBoxColumn
	Friend WithEvents UIFlags As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents MadridFlags As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents IsChatRoomMessage As System.Windows.Forms.DataGridViewCheckBoxColumn
	Friend WithEvents OutgoingMessage As System.Windows.Forms.DataGridViewCheckBoxColumn

End Class
