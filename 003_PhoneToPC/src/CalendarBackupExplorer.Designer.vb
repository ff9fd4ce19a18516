<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CalendarBackupExplorer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CalendarBackupExplorer))
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer
        Me.mc_BackupCalendar = New Pabo.Calendar.MonthCalendar
        Me.dg_CalEvents = New System.Windows.Forms.DataGridView
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.dg_CalGroup = New System.Windows.Forms.DataGridView
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbl_location = New System.Windows.Forms.Label
        Me.lbl_eventDetails = New System.Windows.Forms.Label
        Me.lbl_EndDate = New System.Windows.Forms.Label
        Me.lbl_repeats = New System.Windows.Forms.Label
        Me.lbl_startDate = New System.Windows.Forms.Label
        Me.lbl_Sumary = New System.Windows.Forms.Label
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_CalGroup = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cal_CalDateStart = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_CalTimeStart = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cal_CalDateEnd = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_CalEventSummary = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_CalEventLocation = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_CalEventDescription = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_CalEventDuration = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_TimeEnd = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_DateAndTimeStartStr = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col_DateAndTimeEndStr = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.dg_CalEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dg_CalGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer4
        '
        resources.ApplyResources(Me.SplitContainer4, "SplitContainer4")
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.Name = "SplitContainer4"
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.mc_BackupCalendar)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.dg_CalEvents)
        '
        'mc_BackupCalendar
        '
        Me.mc_BackupCalendar.ActiveMonth.Month = 8
        Me.mc_BackupCalendar.ActiveMonth.Year = 2010
        Me.mc_BackupCalendar.Culture = New System.Globalization.CultureInfo("en-US")
        resources.ApplyResources(Me.mc_BackupCalendar, "mc_BackupCalendar")
        Me.mc_BackupCalendar.Footer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.mc_BackupCalendar.Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.mc_BackupCalendar.Header.TextColor = System.Drawing.Color.White
        Me.mc_BackupCalendar.ImageList = Nothing
        Me.mc_BackupCalendar.MaxDate = New Date(2020, 8, 11, 6, 35, 49, 395)
        Me.mc_BackupCalendar.MinDate = New Date(2000, 8, 11, 6, 35, 49, 395)
        Me.mc_BackupCalendar.Month.BackgroundImage = Nothing
        Me.mc_BackupCalendar.Month.DateFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.mc_BackupCalendar.Month.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.mc_BackupCalendar.Name = "mc_BackupCalendar"
        Me.mc_BackupCalendar.Weekdays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.mc_BackupCalendar.Weeknumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        '
        'dg_CalEvents
        '
        Me.dg_CalEvents.AllowUserToAddRows = False
        Me.dg_CalEvents.AllowUserToDeleteRows = False
        Me.dg_CalEvents.AllowUserToResizeRows = False
        Me.dg_CalEvents.BackgroundColor = System.Drawing.Color.White
        Me.dg_CalEvents.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dg_CalEvents.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dg_CalEvents.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg_CalEvents.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cal_CalDateStart, Me.col_CalTimeStart, Me.cal_CalDateEnd, Me.col_CalEventSummary, Me.col_CalEventLocation, Me.col_CalEventDescription, Me.col_CalEventDuration, Me.col_TimeEnd, Me.col_DateAndTimeStartStr, Me.col_DateAndTimeEndStr})
        resources.ApplyResources(Me.dg_CalEvents, "dg_CalEvents")
        Me.dg_CalEvents.Name = "dg_CalEvents"
        Me.dg_CalEvents.ReadOnly = True
        Me.dg_CalEvents.RowHeadersVisible = False
        Me.dg_CalEvents.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dg_CalGroup)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        '
        'dg_CalGroup
        '
        Me.dg_CalGroup.AllowUserToResizeRows = False
        Me.dg_CalGroup.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.dg_CalGroup.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dg_CalGroup.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg_CalGroup.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_CalGroup})
        resources.ApplyResources(Me.dg_CalGroup, "dg_CalGroup")
        Me.dg_CalGroup.Name = "dg_CalGroup"
        Me.dg_CalGroup.ReadOnly = True
        Me.dg_CalGroup.RowHeadersVisible = False
        Me.dg_CalGroup.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer4)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label6)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label5)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lbl_location)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lbl_eventDetails)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lbl_EndDate)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lbl_repeats)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lbl_startDate)
        Me.SplitContainer2.Panel2.Controls.Add(Me.lbl_Sumary)
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lbl_location
        '
        resources.ApplyResources(Me.lbl_location, "lbl_location")
        Me.lbl_location.Name = "lbl_location"
        '
        'lbl_eventDetails
        '
        resources.ApplyResources(Me.lbl_eventDetails, "lbl_eventDetails")
        Me.lbl_eventDetails.Name = "lbl_eventDetails"
        '
        'lbl_EndDate
        '
        resources.ApplyResources(Me.lbl_EndDate, "lbl_EndDate")
        Me.lbl_EndDate.Name = "lbl_EndDate"
        '
        'lbl_repeats
        '
        resources.ApplyResources(Me.lbl_repeats, "lbl_repeats")
        Me.lbl_repeats.Name = "lbl_repeats"
        '
        'lbl_startDate
        '
        resources.ApplyResources(Me.lbl_startDate, "lbl_startDate")
        Me.lbl_startDate.Name = "lbl_startDate"
        '
        'lbl_Sumary
        '
        resources.ApplyResources(Me.lbl_Sumary, "lbl_Sumary")
        Me.lbl_Sumary.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lbl_Sumary.Name = "lbl_Sumary"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "CalGrpName"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn1, "DataGridViewTextBoxColumn1")
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "DateStart"
        Me.DataGridViewTextBoxColumn2.FillWeight = 60.0!
        resources.ApplyResources(Me.DataGridViewTextBoxColumn2, "DataGridViewTextBoxColumn2")
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "DateEnd"
        Me.DataGridViewTextBoxColumn3.FillWeight = 20.0!
        resources.ApplyResources(Me.DataGridViewTextBoxColumn3, "DataGridViewTextBoxColumn3")
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "Summary"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn4, "DataGridViewTextBoxColumn4")
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "Location"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn5, "DataGridViewTextBoxColumn5")
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "Description"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn6, "DataGridViewTextBoxColumn6")
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "Duration"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn7, "DataGridViewTextBoxColumn7")
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "Duration"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn8, "DataGridViewTextBoxColumn8")
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "TimeEnd"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn9, "DataGridViewTextBoxColumn9")
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "DateAndTimeStr"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn10, "DataGridViewTextBoxColumn10")
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "DateAndTimeEndStr"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn11, "DataGridViewTextBoxColumn11")
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        '
        'col_CalGroup
        '
        Me.col_CalGroup.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_CalGroup.DataPropertyName = "CalGrpName"
        resources.ApplyResources(Me.col_CalGroup, "col_CalGroup")
        Me.col_CalGroup.Name = "col_CalGroup"
        Me.col_CalGroup.ReadOnly = True
        '
        'cal_CalDateStart
        '
        Me.cal_CalDateStart.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cal_CalDateStart.DataPropertyName = "DateStart"
        Me.cal_CalDateStart.FillWeight = 20.0!
        resources.ApplyResources(Me.cal_CalDateStart, "cal_CalDateStart")
        Me.cal_CalDateStart.Name = "cal_CalDateStart"
        Me.cal_CalDateStart.ReadOnly = True
        '
        'col_CalTimeStart
        '
        Me.col_CalTimeStart.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_CalTimeStart.DataPropertyName = "TimeStart"
        Me.col_CalTimeStart.FillWeight = 20.0!
        resources.ApplyResources(Me.col_CalTimeStart, "col_CalTimeStart")
        Me.col_CalTimeStart.Name = "col_CalTimeStart"
        Me.col_CalTimeStart.ReadOnly = True
        '
        'cal_CalDateEnd
        '
        Me.cal_CalDateEnd.DataPropertyName = "DateEnd"
        resources.ApplyResources(Me.cal_CalDateEnd, "cal_CalDateEnd")
        Me.cal_CalDateEnd.Name = "cal_CalDateEnd"
        Me.cal_CalDateEnd.ReadOnly = True
        '
        'col_CalEventSummary
        '
        Me.col_CalEventSummary.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.col_CalEventSummary.DataPropertyName = "Summary"
        resources.ApplyResources(Me.col_CalEventSummary, "col_CalEventSummary")
        Me.col_CalEventSummary.Name = "col_CalEventSummary"
        Me.col_CalEventSummary.ReadOnly = True
        '
        'col_CalEventLocation
        '
        Me.col_CalEventLocation.DataPropertyName = "Location"
        resources.ApplyResources(Me.col_CalEventLocation, "col_CalEventLocation")
        Me.col_CalEventLocation.Name = "col_CalEventLocation"
        Me.col_CalEventLocation.ReadOnly = True
        '
        'col_CalEventDescription
        '
        Me.col_CalEventDescription.DataPropertyName = "Description"
        resources.ApplyResources(Me.col_CalEventDescription, "col_CalEventDescription")
        Me.col_CalEventDescription.Name = "col_CalEventDescription"
        Me.col_CalEventDescription.ReadOnly = True
        '
        'col_CalEventDuration
        '
        Me.col_CalEventDuration.DataPropertyName = "Duration"
        resources.ApplyResources(Me.col_CalEventDuration, "col_CalEventDuration")
        Me.col_CalEventDuration.Name = "col_CalEventDuration"
        Me.col_CalEventDuration.ReadOnly = True
        '
        'col_TimeEnd
        '
        Me.col_TimeEnd.DataPropertyName = "TimeEnd"
        resources.ApplyResources(Me.col_TimeEnd, "col_TimeEnd")
        Me.col_TimeEnd.Name = "col_TimeEnd"
        Me.col_TimeEnd.ReadOnly = True
        '
        'col_DateAndTimeStartStr
        '
        Me.col_DateAndTimeStartStr.DataPropertyName = "DateAndTimeStartStr"
        resources.ApplyResources(Me.col_DateAndTimeStartStr, "col_DateAndTimeStartStr")
        Me.col_DateAndTimeStartStr.Name = "col_DateAndTimeStartStr"
        Me.col_DateAndTimeStartStr.ReadOnly = True
        '
        'col_DateAndTimeEndStr
        '
        Me.col_DateAndTimeEndStr.DataPropertyName = "DateAndTimeEndStr"
        resources.ApplyResources(Me.col_DateAndTimeEndStr, "col_DateAndTimeEndStr")
        Me.col_DateAndTimeEndStr.Name = "col_DateAndTimeEndStr"
        Me.col_DateAndTimeEndStr.ReadOnly = True
        '
        'CalendarBackupExplorer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "CalendarBackupExplorer"
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        CType(Me.dg_CalEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dg_CalGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents dg_CalEvents As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dg_CalGroup As System.Windows.Forms.DataGridView
    Friend WithEvents col_CalGroup As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents mc_BackupCalendar As Pabo.Calendar.MonthCalendar
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents lbl_eventDetails As System.Windows.Forms.Label
    Friend WithEvents lbl_EndDate As System.Windows.Forms.Label
    Friend WithEvents lbl_repeats As System.Windows.Forms.Label
    Friend WithEvents lbl_startDate As System.Windows.Forms.Label
    Friend WithEvents lbl_Sumary As System.Windows.Forms.Label
    Friend WithEvents lbl_location As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cal_CalDateStart As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_CalTimeStart As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cal_CalDateEnd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_CalEventSummary As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_CalEventLocation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_CalEventDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_CalEventDuration As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_TimeEnd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_DateAndTimeStartStr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_DateAndTimeEndStr As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
