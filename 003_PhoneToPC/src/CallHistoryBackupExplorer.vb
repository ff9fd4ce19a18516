' Loads call history from the active device backup's SQLite call database, groups the calls by
' address under a leading "all" group, lists the groups in one grid and the selected group's calls
' in a second grid. Parsing fills allCHGroups, the group grid is bound to that same list, and the
' selection handler maps grid rows back into it by index. Header clicks sort the bound call list
' in place. The Load handler hooks DeviceBackups.commonInstance, so every later backup change
' clears and reloads both grids.
Option Compare Text

Imports MPCrashReporter

Public Class CallHistoryBackupExplorer

    ''' <summary>
    ''' Assigned only in the Load handler, so selectedBackupChanged is not handled before the
    ''' control loads.
    ''' </summary>
    Private WithEvents deviceBackupsInstance As DeviceBackups
    ''' <summary>
    ''' Same list and order as the rows of dg_CHGroups, because the selection handler indexes it by
    ''' row index.
    ''' </summary>
    Private allCHGroups As List(Of CallHistoryGroup)


    Public Sub New()

        MPCrashReporter.LogViewer.LogEvent("Intializing Call History...")

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        loadCallHistoryBackup(DeviceBackups.currentlyActiveBackup)

    End Sub


    ''' <summary>
    ''' Both grids are emptied first, so a missing or unreadable database leaves blank grids rather
    ''' than the previous backup's calls. Parse errors are logged as warnings and not rethrown.
    ''' </summary>
    Private Sub loadCallHistoryBackup(ByRef ibal As iPhoneBackupAppList)

        dg_CHGroups.DataSource = New List(Of CallHistoryGroup)
        dg_callHistory.DataSource = New List(Of CallHistoryItem)

        Dim CHDBPath As String = DeviceBackups.realSystemFilePathFromVirtualFile("/Library/CallHistory/call_history.db", ibal)

        Try

            parseCallHistoryBackup(CHDBPath)

        Catch ex As Exception

            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Warning, ex.ToString)

        End Try

    End Sub

    Private Sub selectedBackupChanged() Handles deviceBackupsInstance.selectedBackupChanged
        loadCallHistoryBackup(DeviceBackups.currentlyActiveBackup)
    End Sub


    ''' <summary>
    ''' loadSQLiteReader opens the connection through its ByRef argument, so the Finally block can
    ''' close the reader and then the connection even after an error.
    ''' </summary>
    Public Sub parseCallHistoryBackup(ByVal callHistoryDBPath As String)

        Dim allCHItems As New List(Of CallHistoryItem)

        Dim sqliteConn As SQLite.SQLiteConnection = Nothing
        Dim rdr As SQLite.SQLiteDataReader = Nothing
        Try


            If callHistoryDBPath IsNot Nothing Then
                rdr = sqliteDBParser.loadSQLiteReader(callHistoryDBPath, "call", sqliteConn)
            Else
                ' A Nothing path returns quietly and leaves the grids empty.
                Exit Sub
            End If

            While (rdr.Read())

                Dim ch As New CallHistoryItem

                ch._contactAddress = sqliteDBParser.polishSQLStr(rdr("address"))
                ch._date = sqliteDBParser.polishSQLDateFrom1970(rdr("date"))
                ' A DBNull or non-numeric duration throws here and aborts the whole parse.
                ' Otherwise the value is seconds: 125 becomes a TimeSpan of 2:05.
                Dim tempDuration As Integer = rdr("duration")
                ch._duration = TimeSpan.FromSeconds(tempDuration)
                ch._flags = rdr("flags")

                allCHItems.Add(ch)

            End While

            ' Groups are built only after every row is read, so a failure partway through shows no
            ' groups at all.
            loadCHGroupList(allCHItems)

        Catch ex As Exception

            Throw New ApplicationException("Error parsing voicemail database.  " & ex.ToString)

        Finally
            If rdr IsNot Nothing Then rdr.Close()
            If sqliteConn IsNot Nothing Then sqliteConn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Keys are contact addresses, with the "all" group added first under its localized label. For
    ''' example, calls from A, B, A yield All(3), A(2) and B(1).
    ''' </summary>
    Private Sub loadCHGroupList(ByRef allCHItems As List(Of CallHistoryItem))

        Dim allCHGroupsDictionary As New Dictionary(Of String, CallHistoryGroup)

        Dim allGroup As New CallHistoryGroup
        allGroup._groupName = My.Resources.LocalizedResources.txtBackupsCalendarGroupAll
        allGroup._children.AddRange(allCHItems)
        allGroup._isAllGroup = True
        allCHGroupsDictionary.Add(My.Resources.LocalizedResources.txtBackupsCalendarGroupAll, allGroup)

        For Each ch As CallHistoryItem In allCHItems

            If allCHGroupsDictionary.ContainsKey(ch._contactAddress) Then

                allCHGroupsDictionary(ch._contactAddress)._children.Add(ch)

            Else

                Dim tempGroup As New CallHistoryGroup
                tempGroup._groupAddress = ch._contactAddress
                tempGroup._children.Add(ch)
                allCHGroupsDictionary.Add(ch._contactAddress, tempGroup)

            End If

        Next

        ' Rebuilt on every load and bound to the group grid, replacing the earlier list.
        allCHGroups = New List(Of CallHistoryGroup)

        For Each thisGroup As KeyValuePair(Of String, CallHistoryGroup) In allCHGroupsDictionary
            allCHGroups.Add(thisGroup.Value)
        Next

        dg_CHGroups.DataSource = allCHGroups

    End Sub

    Private Sub dg_CHGroups_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg_CHGroups.SelectionChanged

        Try

            If dg_CHGroups.SelectedRows.Count > 0 Then

                Dim selectedChGroup As CallHistoryGroup = allCHGroups(dg_CHGroups.SelectedRows(0).Index)

                'show address column only if this is the all group
                col_CHContactAddress.Visible = selectedChGroup._isAllGroup

                ' The group's own _children list is bound directly, so header sorting later
                ' reorders that group's stored list.
                dg_callHistory.DataSource = selectedChGroup._children
                ' Reverses column order, so with 4 columns index 0 shows at position 3 and index 3
                ' at position 0. This runs on every selection and replaces the display indexes set
                ' in Load.
                For Each col As DataGridViewColumn In dg_callHistory.Columns
                    col.DisplayIndex = dg_callHistory.ColumnCount - col.Index - 1
                Next

            End If

        Catch ex As Exception
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "Error: " & ex.ToString & vbCr & ex.StackTrace.ToString)
        End Try

    End Sub

    Private Sub CallHistoryBackupExplorer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        deviceBackupsInstance = DeviceBackups.commonInstance

        col_CHContactAddress.DisplayIndex = 1
        col_spacer.DisplayIndex = dg_callHistory.ColumnCount - 1

    End Sub

    ''' <summary>
    ''' Sort state is kept across group selections, so clicking the same column after switching
    ''' groups reverses the new list instead of sorting it.
    ''' </summary>
    Private sortCol As DataGridViewColumn = Nothing
    Private sortAscending As Boolean = True
    Private Sub dg_callHistory_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dg_callHistory.ColumnHeaderMouseClick

        ' first time through set the initial sort column to first one
        If sortCol Is Nothing Then
            ' On the first click on column 0, sortCol already matches, so the load order is
            ' reversed rather than sorted.
            sortCol = dg_callHistory.Columns(0)
        End If

        Dim chList As List(Of CallHistoryItem) = dg_callHistory.DataSource

        ' if selection is the same, change the sorting direction.
        ' otherwise, set the proper comparer to the new column and sort
        If sortCol.Index = e.ColumnIndex Then

            sortAscending = Not (sortAscending)
            ' Reversing assumes the list is already ordered by this column, which flips the
            ' direction without re-sorting.
            chList.Reverse()
            dg_callHistory.DataSource = chList
            dg_callHistory.Refresh()

        Else

            sortAscending = True
            sortCol = dg_callHistory.Columns(e.ColumnIndex)

            ' Option Compare Text makes these name matches case-insensitive. An unlisted property
            ' exits, but sortCol and sortAscending have already changed.
            Select Case sortCol.DataPropertyName

                Case "CHDate"
                    chList.Sort(Function(p1 As CallHistoryItem, p2 As CallHistoryItem) p1._date.CompareTo(p2._date))
                Case "CHContact"
                    chList.Sort(Function(p1 As CallHistoryItem, p2 As CallHistoryItem) p1.CHContact.CompareTo(p2.CHContact))
                Case "CHStatus"
                    chList.Sort(Function(p1 As CallHistoryItem, p2 As CallHistoryItem) p1._flags.CompareTo(p2._flags))
                Case "CHDuration"
                    chList.Sort(Function(p1 As CallHistoryItem, p2 As CallHistoryItem) p1._duration.CompareTo(p2._duration))
                Case Else
                    Exit Sub

            End Select

            dg_callHistory.DataSource = chList
            dg_callHistory.Refresh()

        End If

    End Sub

End Class
