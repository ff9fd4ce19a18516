<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VoicemailBackupExplorer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VoicemailBackupExplorer))
        Me.dg_Voicemail = New System.Windows.Forms.DataGridView()
        Me.col_NowPlaying = New System.Windows.Forms.DataGridViewImageColumn()
        Me.col_VoicemailStatus = New System.Windows.Forms.DataGridViewImageColumn()
        Me.col_Date = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Contact = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_PhoneNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Duration = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_CallbackPhoneNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_ExpirationDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_TrashedDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Flags = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dg_Voicemail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dg_Voicemail
        '
        Me.dg_Voicemail.AllowUserToResizeRows = False
        Me.dg_Voicemail.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
        Me.dg_Voicemail.BackgroundColor = System.Drawing.Color.White
        Me.dg_Voicemail.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dg_Voicemail.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dg_Voicemail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg_Voicemail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_NowPlaying, Me.col_VoicemailStatus, Me.col_Date, Me.col_Contact, Me.col_PhoneNumber, Me.col_Duration, Me.col_CallbackPhoneNumber, Me.col_ExpirationDate, Me.col_TrashedDate, Me.col_Flags})
        resources.ApplyResources(Me.dg_Voicemail, "dg_Voicemail")
        Me.dg_Voicemail.Name = "dg_Voicemail"
        Me.dg_Voicemail.ReadOnly = True
        Me.dg_Voicemail.RowHeadersVisible = False
        Me.dg_Voicemail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'col_NowPlaying
        '
        Me.col_NowPlaying.DataPropertyName = "NowPlaying"
        resources.ApplyResources(Me.col_NowPlaying, "col_NowPlaying")
        Me.col_NowPlaying.Name = "col_NowPlaying"
        Me.col_NowPlaying.ReadOnly = True
        Me.col_NowPlaying.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.col_NowPlaying.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'col_VoicemailStatus
        '
        Me.col_VoicemailStatus.DataPropertyName = "Status"
        resources.ApplyResources(Me.col_VoicemailStatus, "col_VoicemailStatus")
        Me.col_VoicemailStatus.Name = "col_VoicemailStatus"
        Me.col_VoicemailStatus.ReadOnly = True
        Me.col_VoicemailStatus.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.col_VoicemailStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'col_Date
        '
        Me.col_Date.DataPropertyName = "DateCreated"
        resources.ApplyResources(Me.col_Date, "col_Date")
        Me.col_Date.Name = "col_Date"
        Me.col_Date.ReadOnly = True
        '
        'col_Contact
        '
        Me.col_Contact.DataPropertyName = "ContactName"
        resources.ApplyResources(Me.col_Contact, "col_Contact")
        Me.col_Contact.Name = "col_Contact"
        Me.col_Contact.ReadOnly = True
        '
        'col_PhoneNumber
        '
        Me.col_PhoneNumber.DataPropertyName = "SenderPhoneNumber"
        resources.ApplyResources(Me.col_PhoneNumber, "col_PhoneNumber")
        Me.col_PhoneNumber.Name = "col_PhoneNumber"
        Me.col_PhoneNumber.ReadOnly = True
        '
        'col_Duration
        '
        Me.col_Duration.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_Duration.DataPropertyName = "DurationInSeconds"
        resources.ApplyResources(Me.col_Duration, "col_Duration")
        Me.col_Duration.Name = "col_Duration"
        Me.col_Duration.ReadOnly = True
        '
        'col_CallbackPhoneNumber
        '
        Me.col_CallbackPhoneNumber.DataPropertyName = "CallbackPhoneNumber"
        resources.ApplyResources(Me.col_CallbackPhoneNumber, "col_CallbackPhoneNumber")
        Me.col_CallbackPhoneNumber.Name = "col_CallbackPhoneNumber"
        Me.col_CallbackPhoneNumber.ReadOnly = True
        '
        'col_ExpirationDate
        '
        Me.col_ExpirationDate.DataPropertyName = "ExpirationDate"
        resources.ApplyResources(Me.col_ExpirationDate, "col_ExpirationDate")
        Me.col_ExpirationDate.Name = "col_ExpirationDate"
        Me.col_ExpirationDate.ReadOnly = True
        '
        'col_TrashedDate
        '
        Me.col_TrashedDate.DataPropertyName = "TrashedDate"
        resources.ApplyResources(Me.col_TrashedDate, "col_TrashedDate")
        Me.col_TrashedDate.Name = "col_TrashedDate"
        Me.col_TrashedDate.ReadOnly = True
        '
        'col_Flags
        '
        Me.col_Flags.DataPropertyName = "Flags"
        resources.ApplyResources(Me.col_Flags, "col_Flags")
        Me.col_Flags.Name = "col_Flags"
        Me.col_Flags.ReadOnly = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "DateCreated"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn1, "DataGridViewTextBoxColumn1")
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "ContactName"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn2, "DataGridViewTextBoxColumn2")
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "SenderPhoneNumber"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn3, "DataGridViewTextBoxColumn3")
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "DurationInSeconds"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn4, "DataGridViewTextBoxColumn4")
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "CallbackPhoneNumber"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn5, "DataGridViewTextBoxColumn5")
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "ExpirationDate"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn6, "DataGridViewTextBoxColumn6")
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "TrashedDate"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn7, "DataGridViewTextBoxColumn7")
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "Flags"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn8, "DataGridViewTextBoxColumn8")
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        '
        'VoicemailBackupExplorer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dg_Voicemail)
        Me.Name = "VoicemailBackupExplorer"
        CType(Me.dg_Voicemail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dg_Voicemail As System.Windows.Forms.DataGridView
    Friend WithEvents col_NowPlaying As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents col_VoicemailStatus As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents col_Date As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Contact As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_PhoneNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Duration As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_CallbackPhoneNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_ExpirationDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_TrashedDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_Flags As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
