' Loads calendar events and calendar groups from the SQLite calendar database inside the active
' device backup, and shows them in a month calendar and two grids. The constructor, and each
' selectedBackupChanged event, clears the views and calls parseCalendarBackup. That method reads
' locations, then events (from the Event table, or CalendarItem as a fallback), sorts the events
' by start and hands them to loadCalGroups. loadCalGroups builds the group list with a synthetic
' "all" group first. Choosing a group paints its event days in the calendar with the group colour,
' choosing days filters the events grid, and choosing an event fills the detail labels. The
' handlers find a group by grid row index in allCalGroups, so that list and dg_CalGroup's data
' source must keep the same order.
Option Compare Text
Imports Pabo.Calendar
Imports System.Data.SQLite
Imports System.IO
Imports System.Drawing
Public Class CalendarBackupExplorer
    ''' <summary>
    ''' Every parsed event, sorted by start date once parsing finishes; the "all" group's children
    ''' are filled from this list.
    ''' </summary>
    Private allCalItems As List(Of CalendarEventItem)
    ''' <summary>
    ''' Index 0 is the "all" group and the real groups follow in dictionary enumeration order; row i
    ''' of dg_CalGroup is allCalGroups(i).
    ''' </summary>
    Private allCalGroups As List(Of CalendarGroup)
    ''' <summary>
    ''' Maps Location ROWID to title; it is Nothing when the Location table could not be opened.
    ''' </summary>
    Private locationDictionary As Dictionary(Of Integer, String)

    ''' <summary>
    ''' Declared WithEvents so the selectedBackupChanged handler is connected once Load assigns the
    ''' shared instance.
    ''' </summary>
    Private WithEvents deviceBackupsInstance As DeviceBackups

    Public Sub New()

        MPCrashReporter.LogViewer.LogEvent("Initializing Calendar...")

        ' This call is required by designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mc_BackupCalendar.ActiveMonth.Year = DateTime.Now.Year
        ' Opens the calendar on the current month.
        mc_BackupCalendar.ActiveMonth.Month = DateTime.Now.Month

        loadCalendarsBackup(DeviceBackups.currentlyActiveBackup)
    End Sub

    ''' <summary>
    ''' The colour marks and both grids are cleared before parsing, so if parsing fails the grids
    ''' stay empty rather than showing the previous backup.
    ''' </summary>
    Private Sub loadCalendarsBackup(ByRef ibal As iPhoneBackupAppList)
        mc_BackupCalendar.ResetDateInfo()
        dg_CalEvents.DataSource = New List(Of CalendarEventItem)
        dg_CalGroup.DataSource = New List(Of CalendarGroup)

        ' Translates the on-device path into the file's location inside the selected backup.
        Dim calendarDB As String = DeviceBackups.realSystemFilePathFromVirtualFile("/Library/Calendar/Calendar.sqlitedb", ibal)


        Try
            ' A missing database or a parse error is only logged here; the views stay in their
            ' cleared state.
            parseCalendarBackup(calendarDB)
        Catch ex As Exception
            MPCrashReporter.LogViewer.LogEvent(MPCrashReporter.LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Error parsing calendar backup: " & ex.ToString)

        End Try
    End Sub

    Public Sub selectedBackupChanged() Handles deviceBackupsInstance.selectedBackupChanged
        loadCalendarsBackup(DeviceBackups.currentlyActiveBackup)
    End Sub

    ''' <summary>
    ''' If any read fails, the failure is swallowed and the entries read so far stay in the
    ''' dictionary; a repeated ROWID makes Add throw and ends the loop early.
    ''' </summary>
    Private Sub parseLocationDictionary(ByVal calendarDBPath As String)
        locationDictionary = Nothing

        Dim calendarsConnection As SQLiteConnection = Nothing
        Dim locationReader As SQLiteDataReader = Nothing
        Try

            ' loadSQLiteReader hands back the connection through its ByRef argument so the Finally
            ' block can close it.
            locationReader = sqliteDBParser.loadSQLiteReader(calendarDBPath, "Location", calendarsConnection)
            locationDictionary = New Dictionary(Of Integer, String)
            While locationReader.Read
                locationDictionary.Add(sqliteDBParser.polishSQLInt(locationReader.Item("ROWID")), _
                                        sqliteDBParser.polishSQLStr(locationReader.Item("title")))
            End While
        Catch ex As Exception

        Finally
            If locationReader IsNot Nothing Then locationReader.Close()
            If calendarsConnection IsNot Nothing Then calendarsConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Throws only when the file is missing; other failures are logged and leave allCalItems
    ''' holding whatever was read.
    ''' </summary>
    Public Sub parseCalendarBackup(ByVal calendarDBPath As String)
        If Not IO.File.Exists(calendarDBPath) Then
            Throw New ApplicationException("Calendar database was not found.")
        End If

        allCalItems = New List(Of CalendarEventItem)

        ' Must run before the event loop, because the location fallback below reads
        ' locationDictionary.
        parseLocationDictionary(calendarDBPath)

        Dim calendarsConnection As SQLiteConnection = Nothing
        Dim calendarReader As SQLiteDataReader = Nothing
        Try

            Try
                ' Tries the Event table first; if that fails, it closes the connection and tries
                ' CalendarItem. If both fail the reader stays Nothing, no events are added and
                ' loadCalGroups is not called.
                calendarReader = sqliteDBParser.loadSQLiteReader(calendarDBPath, "Event", calendarsConnection)
            Catch ex As Exception
                MPCrashReporter.LogViewer.LogEvent(MPCrashReporter.LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Event table not found, using CalendarItem instead.")
                If calendarsConnection IsNot Nothing Then calendarsConnection.Close()
                Try
                    calendarReader = sqliteDBParser.loadSQLiteReader(calendarDBPath, "CalendarItem", calendarsConnection)
                Catch exx As Exception
                    MPCrashReporter.LogViewer.LogEvent(MPCrashReporter.LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Couldn't load CalendarItem database" & vbNewLine & exx.ToString)
                End Try
            End Try


            If calendarReader IsNot Nothing Then
                Dim newEvent As CalendarEventItem


                While calendarReader.Read
                    newEvent = New CalendarEventItem
                    newEvent._dateStart = sqliteDBParser.polishSQLDate(calendarReader.Item("start_date"))
                    newEvent._dateFinish = sqliteDBParser.polishSQLDate(calendarReader.Item("end_date"))
                    ' Only an all_day value of exactly 1 marks an all-day event; any other value
                    ' is treated as timed.
                    newEvent._isAllDayEvent = (sqliteDBParser.polishSQLInt(calendarReader.Item("all_day")) = 1)

                    ' ToLocalTime is applied only to timed events, so all-day events keep their
                    ' stored dates unchanged.
                    If Not newEvent._isAllDayEvent Then
                        newEvent._dateStart = (sqliteDBParser.polishSQLDate(calendarReader.Item("start_date"))).ToLocalTime
                        newEvent._dateFinish = (sqliteDBParser.polishSQLDate(calendarReader.Item("end_date"))).ToLocalTime
                    End If
                    newEvent._summary = sqliteDBParser.polishSQLStr(calendarReader.Item("summary"))
                    ' Reading a column name the table lacks throws; the Catch then resolves
                    ' location_id through locationDictionary. An unknown id leaves _location
                    ' unset.
                    Try
                        newEvent._location = sqliteDBParser.polishSQLStr(calendarReader.Item("location"))
                    Catch ex As Exception
                        'Try to get the location from the locationDictionary
                        Try
                            If locationDictionary IsNot Nothing Then  ' This should be true
                                Dim locationID As Integer = sqliteDBParser.polishSQLInt(calendarReader.Item("location_id"))
                                If locationDictionary.ContainsKey(locationID) Then
                                    newEvent._location = locationDictionary(locationID)
                                End If
                            End If
                        Catch

                        End Try

                    End Try

                    newEvent._description = sqliteDBParser.polishSQLStr(calendarReader.Item("description"))
                    ' Kept as a string so it can be compared with the group dictionary keys, which
                    ' are ROWID.ToString values.
                    newEvent._calendarGroupID = sqliteDBParser.polishSQLStr(calendarReader.Item("calendar_id"))

                    allCalItems.Add(newEvent)


                End While

                ' Sorting here fixes the order of the "all" group and of every group's children,
                ' since both are filled from this list.
                allCalItems.Sort(Function(p1 As CalendarEventItem, p2 As CalendarEventItem) p1.DateStart.CompareTo(p2.DateStart))

                ' Groups load only after the events, because loadCalGroups distributes allCalItems
                ' into the groups.
                loadCalGroups(calendarDBPath)
            End If
        Catch ex As Exception
            MPCrashReporter.LogViewer.LogEvent(MPCrashReporter.LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Error parsing calendar events database.  " & ex.ToString)
        Finally
            If calendarReader IsNot Nothing Then calendarReader.Close()
            If calendarsConnection IsNot Nothing Then calendarsConnection.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Prefers separate color_r, color_g and color_b columns. If any of them is missing, it reads a
    ''' "color" string longer than six characters, skips its first character and parses three hex
    ''' pairs, so "#FF8000" gives r=255, g=128, b=0.
    ''' </summary>
    Private Function colorFromDatabase(ByRef SQLreader As System.Data.SQLite.SQLiteDataReader) As System.Drawing.Color
        Dim r As Integer = 0
        Dim g As Integer = 0
        Dim b As Integer = 0

        Try
            r = sqliteDBParser.polishSQLInt(SQLreader.Item("color_r"))
            g = sqliteDBParser.polishSQLInt(SQLreader.Item("color_g"))
            b = sqliteDBParser.polishSQLInt(SQLreader.Item("color_b"))
        Catch ex As Exception
            Try
                Dim fullColorStr As String = sqliteDBParser.polishSQLStr(SQLreader.Item("color"))
                If fullColorStr IsNot Nothing Then
                    If fullColorStr.Length > 6 Then
                        r = UInt16.Parse(fullColorStr.Substring(1, 2), System.Globalization.NumberStyles.HexNumber)
                        g = UInt16.Parse(fullColorStr.Substring(3, 2), System.Globalization.NumberStyles.HexNumber)
                        b = UInt16.Parse(fullColorStr.Substring(5, 2), System.Globalization.NumberStyles.HexNumber)
                    End If
                End If
            Catch

            End Try
        End Try

        Try
            If (r >= 0 And r < 256) And _
                (g >= 0 And g < 256) And _
                (b >= 0 And b < 256) Then
                Return Color.FromArgb(r, g, b)
            End If
        Catch ex As Exception
            Return Color.Black
        End Try
    End Function

    ''' <summary>
    ''' Builds groups keyed by their ROWID string, and keeps the first group when IDs repeat. A read
    ''' error shows a message box, then the method still builds the list from the groups read so
    ''' far.
    ''' </summary>
    Public Sub loadCalGroups(ByVal calendarDBPath As String)
        If Not IO.File.Exists(calendarDBPath) Then
            Throw New ApplicationException("Calendar database was not found.")
        End If

        Dim tempCalGroupsDict As New Dictionary(Of String, CalendarGroup)
        Dim calendarsConnection As SQLiteConnection = Nothing
        Dim calendarsReader As SQLiteDataReader = Nothing
        Try
            Dim newCal As CalendarGroup
            calendarsReader = sqliteDBParser.loadSQLiteReader(calendarDBPath, "Calendar", calendarsConnection)

            While calendarsReader.Read
                newCal = New CalendarGroup
                Try
                    Dim tempCalIDFromDB As Object = calendarsReader.Item("ROWID")
                    ' A NULL ROWID becomes the empty string, so the group is still keyed; if
                    ' reading the ID throws, _ID keeps its default.
                    If tempCalIDFromDB Is DBNull.Value Then
                        tempCalIDFromDB = ""
                    End If
                    newCal._ID = tempCalIDFromDB.ToString
                Catch
                End Try
                newCal._name = sqliteDBParser.polishSQLStr(calendarsReader.Item("title"))
                newCal._displayOrder = sqliteDBParser.polishSQLInt(calendarsReader.Item("display_order"))

                newCal._color = colorFromDatabase(calendarsReader)


                If Not tempCalGroupsDict.ContainsKey(newCal._ID) And newCal._ID IsNot Nothing Then
                    tempCalGroupsDict.Add(newCal._ID, newCal)
                End If


            End While

        Catch ex As Exception
            MsgBox(My.Resources.LocalizedResources.txtBackupsCalendarErrorParsingGroupsDB & "  " & ex.ToString)
        Finally
            If calendarsReader IsNot Nothing Then calendarsReader.Close()
            If calendarsConnection IsNot Nothing Then calendarsConnection.Close()
        End Try

        allCalGroups = New List(Of CalendarGroup)

        ' The synthetic "all" group is flagged with _isAllGroup and holds every event, including
        ' events whose calendar_id matches no group.
        Dim allCal As New CalendarGroup
        allCal._name = My.Resources.LocalizedResources.txtBackupsCalendarGroupAll
        allCal._isAllGroup = True
        allCal._children.AddRange(allCalItems)
        allCalGroups.Add(allCal)


        ' Each event joins the group whose ID equals its calendar_id; events with no matching
        ' group appear only under "all".
        For Each event_I As CalendarEventItem In allCalItems
            If tempCalGroupsDict.ContainsKey(event_I._calendarGroupID) Then
                tempCalGroupsDict(event_I._calendarGroupID)._children.Add(event_I)
            End If
        Next

        For Each cal As KeyValuePair(Of String, CalendarGroup) In tempCalGroupsDict
            allCalGroups.Add(cal.Value)
        Next

        ' Bound only after the list is complete, so that grid rows line up with allCalGroups
        ' indexes.
        dg_CalGroup.DataSource = allCalGroups
    End Sub

    Private Sub dg_CalGroup_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg_CalGroup.SelectionChanged
        mc_BackupCalendar.ClearSelection()

        If dg_CalGroup.SelectedRows.Count <= 0 Then
            Exit Sub
        End If

        ' Relies on the grid row order matching allCalGroups.
        Dim selectedGroup As CalendarGroup = allCalGroups(dg_CalGroup.SelectedRows(0).Index)

        Dim selectedCalGroups As New List(Of CalendarGroup)

        ' For "all", every real group from index 1 onward is painted in its own colour; otherwise
        ' only the chosen group is painted.
        If selectedGroup._isAllGroup Then
            For i As Integer = 1 To allCalGroups.Count - 1
                selectedCalGroups.Add(allCalGroups(i))
            Next
        Else
            selectedCalGroups.Add(selectedGroup)
        End If


        mc_BackupCalendar.ResetDateInfo()
        For Each calGroup_I As CalendarGroup In selectedCalGroups
            Dim selectedEventDateList As New List(Of DateTime)

            For Each event_I As CalendarEventItem In calGroup_I._children
                Dim fromDate As DateTime
                Dim toDate As DateTime

                ' Converting to a short date string and back drops the time. For an event from 10
                ' Mar 22:00 to 12 Mar 01:00, fromDate is 10 Mar and toDate is 12 Mar, so diffDays
                ' is 2.
                If (Date.TryParse(event_I._dateStart.ToShortDateString, fromDate) And Date.TryParse(event_I._dateFinish.ToShortDateString, toDate)) Then
                    If Not selectedEventDateList.Contains(fromDate) Then
                        selectedEventDateList.Add(fromDate)
                    End If

                    Dim finish As TimeSpan = New TimeSpan(toDate.Ticks)
                    Dim start = New TimeSpan(fromDate.Ticks)
                    Dim span = finish.Subtract(start)
                    Dim diffDays As Integer = CInt(span.TotalDays)
                    ' The following days are built from _dateStart, so they keep the start time of
                    ' day; in the example they are 11 Mar 22:00 and 12 Mar 22:00.
                    For i = 1 To diffDays
                        Dim newDate As DateTime = event_I._dateStart.AddDays(i)
                        If Not selectedEventDateList.Contains(newDate) Then
                            selectedEventDateList.Add(event_I._dateStart.AddDays(i))
                        End If
                    Next
                End If
            Next

            For Each dateSelected As DateTime In selectedEventDateList
                Dim newDI As New Pabo.Calendar.DateItem
                newDI.Date = dateSelected
                ' The alpha is forced to 255, so the day colour is fully opaque whatever alpha the
                ' group colour had.
                newDI.BackColor1 = Color.FromArgb(255, calGroup_I._color.R, calGroup_I._color.G, calGroup_I._color.B)
                mc_BackupCalendar.AddDateInfo(newDI)
            Next
        Next

        ' Collects the IDs of the real groups so events that belong to none of them can be found.
        Dim allOtherCalendarIDs As New List(Of String)
        For Each cal As CalendarGroup In allCalGroups
            If Not cal._isAllGroup Then
                allOtherCalendarIDs.Add(cal._ID)
            End If
        Next

        ' Under "all", the start days of events with no matching group are painted light grey.
        If selectedGroup._isAllGroup Then
            For Each event_I As CalendarEventItem In selectedGroup._children
                If Not allOtherCalendarIDs.Contains(event_I._calendarGroupID) Then
                    Dim newDI As New Pabo.Calendar.DateItem
                    newDI.Date = event_I._dateStart
                    newDI.BackColor1 = Color.LightGray
                    mc_BackupCalendar.AddDateInfo(newDI)
                End If
            Next
        End If



        mc_BackupCalendar.Refresh()
        ' Re-runs the day filter with no event arguments, so the events grid follows the newly
        ' chosen group.
        mc_BackupCalendar_DaySelected(Me, Nothing)
    End Sub

    ''' <summary>
    ''' With no days selected it lists all of the group's events. Otherwise, for each selected day
    ''' it walks each event from its start date to its end date one day at a time and adds the event
    ''' when a day matches.
    ''' </summary>
    Private Sub mc_BackupCalendar_DaySelected(ByVal sender As Object, ByVal e As Pabo.Calendar.DaySelectedEventArgs) Handles mc_BackupCalendar.DaySelected
        If dg_CalGroup.SelectedRows.Count <= 0 Then
            Exit Sub
        End If

        Dim selectedCal As CalendarGroup = allCalGroups(dg_CalGroup.SelectedRows(0).Index)

        If mc_BackupCalendar.SelectedDates.Count = 0 Then
            dg_CalEvents.DataSource = selectedCal._children
        Else
            Dim events As New List(Of CalendarEventItem)
            ' Each selected date is handled as a string, and one that fails to parse is skipped.
            For Each dt As String In mc_BackupCalendar.SelectedDates
                Dim dtDate As DateTime

                If Date.TryParse(dt, dtDate) Then

                    For Each event_I As CalendarEventItem In selectedCal._children
                        Dim fromDate As DateTime
                        Dim toDate As DateTime


                        If (Date.TryParse(event_I._dateStart.ToShortDateString, fromDate) And Date.TryParse(event_I._dateFinish.ToShortDateString, toDate)) Then
                            Dim reading As DateTime = fromDate
                            Dim readingI As DateTime = event_I._dateStart
                            ' A clone is made for each selected day, so an event that spans two
                            ' selected days is listed twice, each copy with its own _displayDate.
                            Dim eventCopy As CalendarEventItem = event_I.Clone()
                            While reading.CompareTo(toDate) <= 0
                                If reading.CompareTo(dtDate) = 0 Then
                                    ' On the first day this is the real start time; on later days
                                    ' it is midnight of that day. So selecting 11 Mar for the
                                    ' example above gives 11 Mar 00:00.
                                    eventCopy._displayDate = readingI
                                    events.Add(eventCopy)
                                    Exit While
                                Else
                                    reading = reading.AddDays(1)
                                    readingI = reading
                                End If

                            End While
                        End If
                    Next

                End If
            Next

            dg_CalEvents.DataSource = events
        End If
    End Sub

    Private Sub dg_CalEvents_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg_CalEvents.SelectionChanged
        If dg_CalEvents.SelectedRows.Count = 0 Then
            clearEventDetailsDisplay()
        Else
            ' The bound item is the CalendarEventItem from the list currently shown, which may be
            ' a per-day clone.
            Dim event_I As CalendarEventItem = DirectCast(dg_CalEvents.SelectedRows(0).DataBoundItem, CalendarEventItem)
            displayEventDetails(event_I)
        End If
    End Sub

    Private Sub clearEventDetailsDisplay()
        lbl_Sumary.Text = ""
        lbl_startDate.Text = ""
        lbl_EndDate.Text = ""
        lbl_repeats.Text = ""
        lbl_eventDetails.Text = ""
        lbl_location.Text = ""
    End Sub

    ''' <summary>
    ''' All-day events show dates only and timed ones show date and time; repeats are not filled
    ''' here.
    ''' </summary>
    Private Sub displayEventDetails(ByRef thisEvent As CalendarEventItem)
        ' A Nothing event clears the labels, but unlike clearEventDetailsDisplay it leaves
        ' lbl_repeats as it was.
        If thisEvent Is Nothing Then
            lbl_Sumary.Text = ""
            lbl_startDate.Text = ""
            lbl_EndDate.Text = ""
            lbl_eventDetails.Text = ""
            lbl_location.Text = ""
            Exit Sub
        End If

        lbl_Sumary.Text = thisEvent.Summary
        If thisEvent._isAllDayEvent Then
            lbl_startDate.Text = thisEvent.DateStart
            lbl_EndDate.Text = thisEvent.DateEnd
        Else
            lbl_startDate.Text = thisEvent.DateAndTimeStartStr
            lbl_EndDate.Text = thisEvent.DateAndTimeEndStr
        End If

        lbl_eventDetails.Text = thisEvent._description
        lbl_location.Text = thisEvent.Location

    End Sub

    Private Sub CalendarBackupExplorer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Assigning the WithEvents field is what connects selectedBackupChanged; backup changes
        ' made before Load runs are not handled.
        deviceBackupsInstance = DeviceBackups.commonInstance
    End Sub
End Class
