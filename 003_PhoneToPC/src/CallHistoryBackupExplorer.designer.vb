<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CallHistoryBackupExplorer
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CallHistoryBackupExplorer))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dg_callHistory = New System.Windows.Forms.DataGridView()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dg_CHGroups = New System.Windows.Forms.DataGridView()
        Me.callHistoryContact = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.col_CHStatus = New System.Windows.Forms.DataGridViewImageColumn()
        Me.col_CHContactAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_CHCallDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_CHCallDuration = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_spacer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dg_callHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dg_CHGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dg_callHistory
        '
        Me.dg_callHistory.AllowUserToResizeRows = False
        Me.dg_callHistory.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
        Me.dg_callHistory.BackgroundColor = System.Drawing.Color.White
        Me.dg_callHistory.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dg_callHistory.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dg_callHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg_callHistory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_CHStatus, Me.col_CHContactAddress, Me.col_CHCallDate, Me.col_CHCallDuration, Me.col_spacer})
        resources.ApplyResources(Me.dg_callHistory, "dg_callHistory")
        Me.dg_callHistory.Name = "dg_callHistory"
        Me.dg_callHistory.ReadOnly = True
        Me.dg_callHistory.RowHeadersVisible = False
        Me.dg_callHistory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dg_CHGroups)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dg_callHistory)
        '
        'dg_CHGroups
        '
        Me.dg_CHGroups.AllowUserToResizeRows = False
        Me.dg_CHGroups.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
        Me.dg_CHGroups.BackgroundColor = System.Drawing.Color.White
        Me.dg_CHGroups.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dg_CHGroups.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dg_CHGroups.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg_CHGroups.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.callHistoryContact})
        resources.ApplyResources(Me.dg_CHGroups, "dg_CHGroups")
        Me.dg_CHGroups.Name = "dg_CHGroups"
        Me.dg_CHGroups.ReadOnly = True
        Me.dg_CHGroups.RowHeadersVisible = False
        Me.dg_CHGroups.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'callHistoryContact
        '
        Me.callHistoryContact.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.callHistoryContact.DataPropertyName = "CHContact"
        resources.ApplyResources(Me.callHistoryContact, "callHistoryContact")
        Me.callHistoryContact.Name = "callHistoryContact"
        Me.callHistoryContact.ReadOnly = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "CHContact"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn1, "DataGridViewTextBoxColumn1")
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "CHContact"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn2, "DataGridViewTextBoxColumn2")
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "CHDate"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.DataGridViewTextBoxColumn3, "DataGridViewTextBoxColumn3")
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "CHDuration"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle2.NullValue = Nothing
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.DataGridViewTextBoxColumn4, "DataGridViewTextBoxColumn4")
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.DataGridViewTextBoxColumn5, "DataGridViewTextBoxColumn5")
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Image = Global.PhoneToPC.My.Resources.Resources.incomingCall_16x16
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'PictureBox4
        '
        resources.ApplyResources(Me.PictureBox4, "PictureBox4")
        Me.PictureBox4.Image = Global.PhoneToPC.My.Resources.Resources.outgoingCall_16x16
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.TabStop = False
        '
        'PictureBox5
        '
        resources.ApplyResources(Me.PictureBox5, "PictureBox5")
        Me.PictureBox5.Image = Global.PhoneToPC.My.Resources.Resources.missedCall_16x16
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.TabStop = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'col_CHStatus
        '
        Me.col_CHStatus.DataPropertyName = "CHStatus"
        resources.ApplyResources(Me.col_CHStatus, "col_CHStatus")
        Me.col_CHStatus.Name = "col_CHStatus"
        Me.col_CHStatus.ReadOnly = True
        Me.col_CHStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'col_CHContactAddress
        '
        Me.col_CHContactAddress.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.col_CHContactAddress.DataPropertyName = "CHContact"
        resources.ApplyResources(Me.col_CHContactAddress, "col_CHContactAddress")
        Me.col_CHContactAddress.Name = "col_CHContactAddress"
        Me.col_CHContactAddress.ReadOnly = True
        '
        'col_CHCallDate
        '
        Me.col_CHCallDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.col_CHCallDate.DataPropertyName = "CHDate"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.col_CHCallDate.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.col_CHCallDate, "col_CHCallDate")
        Me.col_CHCallDate.Name = "col_CHCallDate"
        Me.col_CHCallDate.ReadOnly = True
        '
        'col_CHCallDuration
        '
        Me.col_CHCallDuration.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.col_CHCallDuration.DataPropertyName = "CHDuration"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        DataGridViewCellStyle4.NullValue = Nothing
        Me.col_CHCallDuration.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.col_CHCallDuration, "col_CHCallDuration")
        Me.col_CHCallDuration.Name = "col_CHCallDuration"
        Me.col_CHCallDuration.ReadOnly = True
        '
        'col_spacer
        '
        Me.col_spacer.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.col_spacer, "col_spacer")
        Me.col_spacer.Name = "col_spacer"
        Me.col_spacer.ReadOnly = True
        '
        'CallHistoryBackupExplorer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "CallHistoryBackupExplorer"
        CType(Me.dg_callHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dg_CHGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dg_callHistory As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dg_CHGroups As System.Windows.Forms.DataGridView
    Friend WithEvents callHistoryContact As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents col_CHStatus As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents col_CHContactAddress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_CHCallDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_CHCallDuration As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_spacer As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
