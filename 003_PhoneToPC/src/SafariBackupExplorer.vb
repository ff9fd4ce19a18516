Option Compare Text
Imports iphonebackupbrowser
Imports MPCrashReporter
Imports System.Data.SQLite
Imports System.IO

Public Class SafariBackupExplorer

    Sub New()
        MPCrashReporter.LogViewer.LogEvent("Initializing Safari Backups...")
        InitializeComponent()
        ' The panel loads the active backup as soon as it is built, before Load runs.
        loadSafariBackups(DeviceBackups.currentlyActiveBackup)
    End Sub

    Private Sub loadSafariBackups(ByRef ibal As iPhoneBackupAppList)
        ' FIRST CLEAR ALL ITEMS IN DATA GRID AND TREE VIEW
        dg_WebHistory.DataSource = New List(Of BookmarkObject)
        ' Clearing first means a failed load never leaves the previous backup's items on screen.
        tv_bookmarkFolders.Nodes.Clear()

        Dim bookmarksDBPath As String = DeviceBackups.realSystemFilePathFromVirtualFile("/Library/Safari/Bookmarks.db", ibal)
        Dim historyDBPath As String = DeviceBackups.realSystemFilePathFromVirtualFile("/Library/Safari/History.plist", ibal)

        ' Failures are logged, not rethrown, so a missing or bad database leaves the views empty
        ' rather than stopping the panel.
        Try
            parseBookmarksAndHistory(bookmarksDBPath, historyDBPath)
        Catch ex As Exception
            LogViewer.LogEvent(MPCrashReporter.LogViewer.P2PSEVERITY.P2PSEVERITY_Error, ex.ToString)
        End Try
    End Sub

    Private Sub deviceBackupChanged() Handles deviceBackupsInstance.selectedBackupChanged
        loadSafariBackups(DeviceBackups.currentlyActiveBackup)
    End Sub

#Region "Bookmarks and History"

    Public Sub parseBookmarksAndHistory(ByVal bookmarksDBPath As String, ByVal historyDBPath As String)
        ' Bookmarks load first so their root becomes Nodes(0) and is selected. An exception here
        ' also stops the history from loading.
        loadSafariBookmarks(bookmarksDBPath)
        loadSafariHistory(historyDBPath)
    End Sub

    Private Sub loadSafariHistory(ByVal historyPlistPath As String)
        If historyPlistPath Is Nothing Then
            Throw New ApplicationException("The history database cannot be nothing.")
        End If
        If Not IO.File.Exists(historyPlistPath) Then
            Throw New ApplicationException("The history database could not be found: " & historyPlistPath)
        End If

        Dim xmlOutput As Byte() = Nothing
        BinaryPlist.bplist2xml(historyPlistPath, xmlOutput, False)

        ' No XML output means there is no history to show. The bookmarks already loaded stay in
        ' the tree.
        If xmlOutput Is Nothing Then
            Exit Sub
        End If

        Dim allHistoryObjs As New List(Of SafariHistoryObject)
        Dim stream As New StreamReader(New System.IO.MemoryStream(xmlOutput))
        Using stream
            ' Now process the XML dictionary
            Dim dict As xdict = xdict.open(stream)
            If dict Is Nothing Then Exit Sub

            Dim values As New Collections.Generic.Dictionary(Of String, Object)
            values = dict.toDictionary

            ' A missing key throws here, and the caller logs it.
            Dim webHistoryDates As array = CType(values.Item("WebHistoryDates"), array)
            For Each dictItem As dict In webHistoryDates.Items
                ' Setup indexes
                Dim titleIndex As Integer = -1,
                        urlStrIndex As Integer = -1,
                        lastVisitedIndex As Integer = -1,
                        visitCountIndex As Integer = -1,
                        redirectURLsIndex As Integer = -1,
                        keyPosition As Integer = 0

                ' Positions found here index dictItem.Items, so keys and items must stay in the
                ' same order. The URL string is stored under the empty key.
                For Each key As String In dictItem.key
                    If key = "title" Then
                        titleIndex = keyPosition
                    ElseIf key = "lastVisitedDate" Then
                        lastVisitedIndex = keyPosition
                    ElseIf key = "visitCount" Then
                        visitCountIndex = keyPosition
                    ElseIf key = "redirectURLs" Then
                        redirectURLsIndex = keyPosition
                    ElseIf key = "" Then
                        urlStrIndex = keyPosition
                    End If
                    keyPosition += 1
                Next

                Dim newHistory As New SafariHistoryObject

                ' A redirect list takes precedence and its first entry is used as the URL. An
                ' entry with neither a redirect nor a URL is logged and skipped.
                If redirectURLsIndex >= 0 Then
                    Dim redirects As array = CType(dictItem.Items(redirectURLsIndex), array)
                    newHistory.url = redirects.Items(0).ToString
                ElseIf urlStrIndex >= 0 Then
                    newHistory.url = dictItem.Items(urlStrIndex)
                Else
                    LogViewer.LogEvent(MPCrashReporter.LogViewer.P2PSEVERITY.P2PSEVERITY_Warning, "**No URL found**")
                    Continue For
                End If

                If titleIndex >= 0 Then
                    newHistory.title = dictItem.Items(titleIndex)
                Else
                    ' Without a title, the URL stands in so the tree and grid still show text.
                    newHistory.title = newHistory.url
                End If
                If lastVisitedIndex >= 0 Then
                    newHistory.lastVisitedDate = sqliteDBParser.polishSQLDate(dictItem.Items(lastVisitedIndex))
                End If
                If visitCountIndex >= 0 Then
                    newHistory.visitCount = dictItem.Items(visitCountIndex)
                End If
                allHistoryObjs.Add(newHistory)
            Next
        End Using

        ' Now that we have the history objs we need to get the history groups
        Dim currentDayHistoryGroups As List(Of BookmarkObject) = getPreviousDayHistoryGroups()
        ' Create root history obj
        Dim rootHistoryObj As New BookmarkObject(My.Resources.LocalizedResources.txtHistory, True, 0UI)
        For Each historyObj As SafariHistoryObject In allHistoryObjs
            ' Create an instance of a bookmark obj that represents each history obj
            Dim newBookmarkObj As New BookmarkObject(historyObj.title, False, 0UI)
            newBookmarkObj._historyObj = historyObj
            ' Every history item goes under the root History node whatever its date. The same
            ' object may also be added to one day or week group below.
            rootHistoryObj._children.Add(newBookmarkObj)

            ' Loop through each history group and see if the current history obj fits into its timespan
            For Each historyGroupDay As BookmarkObject In currentDayHistoryGroups
                ' Each group covers visits in [Today + daysAgo + 1 - duration, Today + daysAgo +
                ' 1). For example, Yesterday (-1, 1) covers [Today-1, Today), and "1 weeks ago"
                ' (-7, 7) covers [Today-13, Today-6). The ranges are disjoint, so only the first
                ' match matters. A visit older than 399 days or dated after today lands in no
                ' group and appears only under the root History node.
                If historyObj.lastVisitedDate < Today.AddDays(historyGroupDay._historyGroupDaysAgo + 1) And _
                    historyObj.lastVisitedDate >= Today.AddDays(historyGroupDay._historyGroupDaysAgo + 1 - historyGroupDay._historyGroupDuration) Then
                    historyGroupDay._children.Add(newBookmarkObj)
                    Exit For ' No need to continue looping
                End If
            Next
        Next

        ' Load history groups into treeview
        Dim nodesToAdd As New Collections.Generic.List(Of TreeNode)
        For Each group As BookmarkObject In currentDayHistoryGroups
            ' Groups with no visits get no tree node.
            If group._children.Count <= 0 Then Continue For
            Dim newNode As New TreeNode(group._title)
            newNode.Tag = group
            nodesToAdd.Add(newNode)
        Next

        Dim historyNode As New TreeNode(My.Resources.LocalizedResources.txtHistory)
        historyNode.Tag = rootHistoryObj
        Me.tv_bookmarkFolders.Nodes.Add(historyNode)
        historyNode.Nodes.AddRange(nodesToAdd.ToArray())
        historyNode.Expand()
    End Sub
    Private Function getPreviousDayHistoryGroups() As List(Of BookmarkObject)
        Dim currHistoryGroup As New List(Of BookmarkObject)

        For cntr As Integer = 0 To -6 Step -1
            Dim dayName As String

            ' This is cntr + 1, so 1 means cntr = 0 (today) and 0 means cntr = -1 (yesterday).
            ' Days -2 to -6 show as a formatted date.
            Select Case cntr - (-1)
                Case 1
                    dayName = My.Resources.LocalizedResources.txtToday
                Case 0
                    dayName = My.Resources.LocalizedResources.txtYesterday
                Case Else
                    dayName = Today.AddDays(cntr).ToString("ddd, MMM dd")
            End Select

            Dim newHistGroup As New BookmarkObject(dayName, True, 0UI)
            newHistGroup._historyGroupDaysAgo = cntr ' # of days from today that represents the first day in this group
            newHistGroup._historyGroupDuration = 1 ' How many days this group lasts by default 1 day
            currHistoryGroup.Add(newHistGroup)
        Next

        Dim oldestDateGroup As Integer = 0
        For HistGroupDayCntr As Integer = -7 To -30 Step -7
            ' Runs for -7, -14, -21 and -28, giving 1 to 4. Each value is whole, so ToString
            ' prints no decimals.
            Dim weeksAgoCntr As Double = (HistGroupDayCntr / -7)
            Dim newHistGroup As New BookmarkObject(weeksAgoCntr.ToString & " " & My.Resources.LocalizedResources.txtWeeksAgo, True, 0UI)
            newHistGroup._historyGroupDaysAgo = HistGroupDayCntr ' # of days from today that represents the first day in this group
            newHistGroup._historyGroupDuration = 7 ' How many days this group lasts by default 1 week
            ' HistGroupDayCntr only decreases, so this holds on every pass and leaves -28 - 7 =
            ' -35 after the loop.
            If HistGroupDayCntr - 7 < oldestDateGroup Then
                oldestDateGroup = HistGroupDayCntr - 7
            End If
            currHistoryGroup.Add(newHistGroup)
        Next

        ' now add the final ancient group add a year or some suitable amount of days?
        Dim ancientHistOld As New BookmarkObject(My.Resources.LocalizedResources.txtOlder, True, 0UI)
        ' With the weekly groups ending at -28, this is -35, so Older spans [Today-399, Today-34)
        ' and starts right where the last week group ends.
        ancientHistOld._historyGroupDaysAgo = oldestDateGroup ' # of days from today that represents the first day in this group
        ancientHistOld._historyGroupDuration = 365 ' How many days this group lasts by default 1 year
        currHistoryGroup.Add(ancientHistOld)

        Return currHistoryGroup
    End Function

    Private Sub loadSafariBookmarks(ByVal bookmarksDBPath As String)
        If bookmarksDBPath Is Nothing Then
            Throw New ApplicationException("The bookmark database cannot be nothing.")
        End If
        If Not IO.File.Exists(bookmarksDBPath) Then
            Throw New ApplicationException("The bookmark database could not be found: " & bookmarksDBPath)
        End If

        Dim bmConnect As SQLiteConnection = Nothing
        Dim reader As SQLiteDataReader = sqliteDBParser.loadSQLiteReader(bookmarksDBPath, "bookmarks", bmConnect)

        Dim rootDirectoryBookmarks As BookmarkObject = Nothing
        Try
            While reader.Read
                Dim titleStr As String = sqliteDBParser.polishSQLStr(reader.Item("title"))
                ' True marks a folder. Only non-folders get a URL, which is what later keeps folders
                ' out of the grid.
                Dim bkmkObjType As Boolean = reader.Item("type")
                Dim newBookmarkObject As New BookmarkObject(titleStr,
                                                            bkmkObjType,
                                                            reader.Item("id"))
                If Not bkmkObjType Then
                    ' This is a bookmark object, thus we need to get the url
                    newBookmarkObject._url = sqliteDBParser.polishSQLStr(reader.Item("url"))
                End If
                Dim bookmarkParentRowId As Object = reader.Item("parent")

                If bookmarkParentRowId Is DBNull.Value Then
                    ' This means this object is a root object
                    rootDirectoryBookmarks = newBookmarkObject
                    ' Add the title of the first bookmark obj to the name the bookmark root dir
                    rootDirectoryBookmarks._title = My.Resources.LocalizedResources.txtBookmarks
                Else
                    ' Create bookmark obj and add it to its parent obj children list
                    Dim unsignedParentRowID As UInteger = CUInt(bookmarkParentRowId)
                    ' The parent is looked up from rootDirectoryBookmarks, so the root row (null
                    ' parent) and every parent must be read before their children.
                    Dim parentBookmarkObj As BookmarkObject = BookmarkObject.bookmarkObjWithRowID(unsignedParentRowID, rootDirectoryBookmarks)
                    parentBookmarkObj._children.Add(newBookmarkObject)
                End If
            End While
        Finally
            reader.Close()
            bmConnect.Close() ' Close connection as we are done reading it
        End Try

        Dim rootTreeNode As New TreeNode(rootDirectoryBookmarks._title)
        rootTreeNode.Tag = rootDirectoryBookmarks
        Me.tv_bookmarkFolders.Nodes.Add(rootTreeNode)
        ' OK so the rootDirectoryBookmarks should now represent the bookmark root folder and all of its children
        ' We need to load them into a treeview now
        For Each childFolder As BookmarkObject In rootDirectoryBookmarks._children
            BookmarkObject.addNodesToParentNode(rootTreeNode, childFolder)
        Next
        Me.tv_bookmarkFolders.ExpandAll()

        If Me.tv_bookmarkFolders.Nodes.Count > 0 Then
            ' Selecting raises AfterSelect, which fills the grid with the bookmark root's
            ' children.
            Me.tv_bookmarkFolders.SelectedNode = Me.tv_bookmarkFolders.Nodes(0)
        End If
    End Sub

    Private Sub tv_bookmarkFolders_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tv_bookmarkFolders.AfterSelect
        If e.Node Is Nothing Then Exit Sub

        Dim selectedBookmarkObj As BookmarkObject = CType(e.Node.Tag, BookmarkObject)
        If selectedBookmarkObj Is Nothing Then
            Throw New ApplicationException("No tag found on selected node.")
        End If

        Dim currentBookmarkObjs As New List(Of BookmarkObject)
        For Each bkmkObj As BookmarkObject In selectedBookmarkObj._children
            ' This following check looks if it's a history url as those will have
            ' a nil bookmark url. This prevents adding folders to the data table
            ' when the selected tree node is a bookmark not a folder.
            If bkmkObj.URL IsNot Nothing Then
                currentBookmarkObjs.Add(bkmkObj)
            End If
        Next
        dg_WebHistory.DataSource = currentBookmarkObjs
    End Sub


    Private Sub dg_WebHistory_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg_WebHistory.DoubleClick
        If dg_WebHistory.SelectedRows.Count <= 0 Then Exit Sub

        Dim bookmarkSource As List(Of BookmarkObject) = CType(dg_WebHistory.DataSource, List(Of BookmarkObject))
        ' The row index is used directly on the bound list, so grid rows must stay in list order.
        Dim selectedBookmarkObj As BookmarkObject = bookmarkSource(dg_WebHistory.SelectedRows(0).Index)
        Utilities.openWebpageURL(selectedBookmarkObj.URL)
    End Sub

#End Region

    Private WithEvents deviceBackupsInstance As DeviceBackups
    Private Sub SafariBackupExplorer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The selectedBackupChanged handler only runs once this field is set. Until Load, only the
        ' constructor's initial load applies.
        deviceBackupsInstance = DeviceBackups.commonInstance
    End Sub
End Class
