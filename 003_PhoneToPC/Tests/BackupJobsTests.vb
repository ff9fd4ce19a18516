Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' The jobs of the Backups tab on backups built here: DeviceBackups lists them from the user's
''' MobileSync folder, and each explorer is opened by selecting its tab, as in the program.
''' </summary>
<Collection("Backups")>
Public Class BackupJobsTests

    <Fact>
    Public Sub BackupSelectorListsNewestFirst()
        Dim older As New Date(2018, 1, 2, 8, 0, 0, DateTimeKind.Utc), newer As New Date(2019, 6, 5, 12, 0, 0, DateTimeKind.Utc)
        Using w As New BackupsWindow, oldBackup As New TestBackup("Old iPhone", older, w.Root), newBackup As New TestBackup("New iPhone", newer, w.Root)
            oldBackup.Write()
            newBackup.Write()
            w.Show()
            Assert.Equal({Shown(newer, "New iPhone"), Shown(older, "Old iPhone")}, w.Backups.cmbxBackupSelector.Items.Cast(Of Object).Select(Function(i) i.ToString()))
            Assert.Equal(Path.GetFileName(newBackup.Folder), Path.GetFileName(DeviceBackups.currentlyActiveBackup.dirPath))
        End Using
    End Sub

    Private Shared Function Shown(backupDate As Date, deviceName As String) As String
        Return backupDate.ToLocalTime().ToShortDateString() & ", " & backupDate.ToLocalTime().ToShortTimeString() & " - " & deviceName
    End Function

    <Fact>
    Public Sub BrowserTreeShowsBackupAndAppContents()
        Using w As New BackupsWindow, backup As TestBackup = FullBackup(w.Root)
            w.Show()
            Dim tree As TreeView = Find(Of TreeView)(w.Backups, "TreeView1"), list As ListView = Find(Of ListView)(w.Backups, "ListView1")
            Assert.Equal({"Backup Contents", "Applications"}, tree.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
            ' the call history (WirelessDomain) sits beside the HomeDomain folders
            Assert.Equal({"AddressBook", "Calendar", "CallHistory", "Notes", "SMS", "Safari", "Voicemail"}, tree.Nodes(0).Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
            tree.SelectedNode = tree.Nodes(1)
            Assert.Equal({"com.example.notepad"}, list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            tree.SelectedNode = tree.Nodes(1).Nodes(0).Nodes(0)
            Assert.Equal({"readme.txt " & Utilities.convertBytesToReadable(5) & " " & New Date(2019, 6, 5, 12, 0, 0, DateTimeKind.Utc).ToLocalTime().ToString()},
                         list.Items.Cast(Of ListViewItem).Select(Function(i) String.Join(" ", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))))
        End Using
    End Sub

    <Fact>
    Public Sub ContactsOfTheBackupWithTheirPicture()
        Using w As New BackupsWindow, backup As TestBackup = FullBackup(w.Root)
            Dim explorer As AddressBookBackupExplorer = w.Show().Open(Of AddressBookBackupExplorer)("tab_AddressBook")
            Dim persons As DataGridView = Find(Of DataGridView)(explorer, "dg_Persons")
            Assert.Equal({"Bob Jones" & vbCrLf & "Acme", "Anna Smith"}, Column(persons, "Description"))
            SelectRow(persons, 0)
            Dim picture As Bitmap = Find(Of PictureBox)(explorer, "picBx_Thmb").Image
            Assert.Equal(New Size(60, 60), picture.Size)
            Assert.Equal(Color.Red.ToArgb(), picture.GetPixel(30, 30).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub CalendarListsCalendarsAndTheEventsOfADay()
        Using w As New BackupsWindow, backup As TestBackup = FullBackup(w.Root)
            Dim explorer As CalendarBackupExplorer = w.Show().Open(Of CalendarBackupExplorer)("tab_Calendar")
            Dim events As DataGridView = Find(Of DataGridView)(explorer, "dg_CalEvents")
            Assert.Equal({"All", "Home", "Work"}, Column(Find(Of DataGridView)(explorer, "dg_CalGroup"), "CalGrpName"))
            Assert.Equal({"Dentist", "Conference"}, Column(events, "Summary"))
            ' a click on 3 June in the month view: the day becomes the selection and DaySelected is raised
            Dim month As Pabo.Calendar.MonthCalendar = Find(Of Pabo.Calendar.MonthCalendar)(explorer, "mc_BackupCalendar")
            month.SelectedDates.Add(New Date(2019, 6, 3))
            CType(GetType(Pabo.Calendar.MonthCalendar).GetField("DaySelected", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(month), Pabo.Calendar.DaySelectedEventHandler).Invoke(month, New Pabo.Calendar.DaySelectedEventArgs())
            Assert.Equal({"Conference Hall two days"}, Column(events, "Summary", "Location", "Description"))
            SelectRow(events, 0)
            Assert.Equal("Hall", Find(Of Label)(explorer, "lbl_location").Text)
        End Using
    End Sub

    <Fact>
    Public Sub CallHistoryGroupsCallsPerContact()
        Using w As New BackupsWindow, backup As TestBackup = FullBackup(w.Root)
            Dim explorer As CallHistoryBackupExplorer = w.Show().Open(Of CallHistoryBackupExplorer)("tab_CallHistory")
            Dim groups As DataGridView = Find(Of DataGridView)(explorer, "dg_CHGroups"), calls As DataGridView = Find(Of DataGridView)(explorer, "dg_callHistory")
            Assert.Equal({"All", "Anna Smith", "Bob Jones"}, Column(groups, "CHContact"))
            SelectRow(groups, 2)
            ' the direction icons are blank stand-ins here, so the flags they are chosen from are compared
            Assert.Equal({New Date(2019, 6, 2, 9, 30, 0).ToString() & " 00:00 5"},
                         calls.Rows.Cast(Of DataGridViewRow).Select(Function(r) Column(calls, "CHDate", "CHDuration")(r.Index) & " " & CType(r.DataBoundItem, CallHistoryItem)._flags))
            SelectRow(groups, 0)
            Assert.Equal({"Anna Smith 02:05", "Bob Jones 00:00"}, Column(calls, "CHContact", "CHDuration"))
        End Using
    End Sub

    <Fact>
    Public Sub NotesListTitlesAndExportTheBody()
        Using w As New BackupsWindow, backup As TestBackup = FullBackup(w.Root)
            Dim explorer As NotesBackupExplorer = w.Show().Open(Of NotesBackupExplorer)("tab_Notes")
            Dim notes As DataGridView = Find(Of DataGridView)(explorer, "dg_Documents")
            Assert.Equal({"Shopping", "Todo"}, Column(notes, "Title"))
            SelectRow(notes, 1)
            Assert.Equal("<html><body><p>Call <b>Bob</b></p></html></body>", ExportedNote(w, explorer))
        End Using
    End Sub

    <Fact>
    Public Sub SmsConversationsAndTheirExport()
        Using w As New BackupsWindow, backup As TestBackup = FullBackup(w.Root)
            Dim explorer As SMSBackupExplorer = w.Show().Open(Of SMSBackupExplorer)("tab_SMS")
            Assert.Equal({"Anna Smith", "Bob Jones"}, Column(Find(Of DataGridView)(explorer, "dg_Contact"), "Name"))
            Assert.Equal({"Hi Anna", "Hi yourself", "New phone?", "Yes!"}, Column(Find(Of DataGridView)(explorer, "dg_SMSDisplay"), "Message"))
            Dim exported As String = Path.Combine(w.Config, "anna.txt")
            Using AnswerFileDialog(exported)
                Find(Of Button)(explorer, "Button1").PerformClick()
            End Using
            Dim at = Function(minute As Integer)
                         Dim sent As Date = New Date(2019, 6, 1, 10, minute, 0, DateTimeKind.Utc).ToLocalTime()
                         Return sent.ToShortDateString() & " - " & sent.ToShortTimeString()
                     End Function
            Assert.Equal({"Conversation with: Anna Smith", "", "You: " & at(0) & ":  Hi Anna", "Anna Smith: " & at(1) & ":  Hi yourself",
                          "Anna Smith: " & at(3) & ":  New phone?", "You: " & at(4) & ":  Yes!"}, File.ReadAllLines(exported))
        End Using
    End Sub

    <Fact>
    Public Sub SafariBookmarksHistoryByDayAndOpeningAnEntry()
        Using w As New BackupsWindow, backup As TestBackup = FullBackup(w.Root)
            Dim explorer As SafariBackupExplorer = w.Show().Open(Of SafariBackupExplorer)("tab_Safari")
            Dim tree As TreeView = Find(Of TreeView)(explorer, "tv_bookmarkFolders"), pages As DataGridView = Find(Of DataGridView)(explorer, "dg_WebHistory")
            Assert.Equal({"Example http://example.com/", "Example Org http://example.org/"}, Column(pages, "Title", "URL"))
            Assert.Equal({"Today", "Yesterday"}, tree.Nodes(1).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
            tree.SelectedNode = tree.Nodes(1).Nodes(1)
            Assert.Equal({"example.net/yesterday http://example.net/yesterday 2"}, Column(pages, "Title", "URL", "Visits"))

            ' A double-click hands the row's address to the desktop's opener. With none on the search path
            ' (no browser is started) the program shows its failure message, which is closed here.
            Dim searchPath As String = Environment.GetEnvironmentVariable("PATH")
            Environment.SetEnvironmentVariable("PATH", w.Config)
            Try
                SelectRow(pages, 0)
                Using AnswerDialog(Sub(d) d.Close())
                    GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(pages, {EventArgs.Empty})
                End Using
            Finally
                Environment.SetEnvironmentVariable("PATH", searchPath)
            End Try
            Assert.Contains(Logged(), Function(line) line.EndsWith("Opening webpage: http://example.net/yesterday"))
        End Using
    End Sub

    <Fact>
    Public Sub VoicemailListsCallerDateAndDuration()
        Using w As New BackupsWindow, backup As TestBackup = FullBackup(w.Root)
            Dim explorer As VoicemailBackupExplorer = w.Show().Open(Of VoicemailBackupExplorer)("tab_Voicemail")
            Assert.Equal({"Anna Smith " & New Date(2019, 6, 1, 10, 0, 0).ToString() & " 00:00:12", "Bob Jones " & New Date(2019, 6, 2, 9, 30, 0).ToString() & " 00:00:30"},
                         Column(Find(Of DataGridView)(explorer, "dg_Voicemail"), "ContactName", "DateCreated", "DurationInSeconds"))
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingABackupWithoutTheDatabaseEmptiesTheExplorerAndLogsItsError()
        Using w As New BackupsWindow, older As TestBackup = FullBackup(w.Root, "Library/SMS/sms.db", New Date(2018, 1, 2, 8, 0, 0, DateTimeKind.Utc)), newer As TestBackup = FullBackup(w.Root)
            Dim explorer As SMSBackupExplorer = w.Show().Open(Of SMSBackupExplorer)("tab_SMS")
            Dim conversations As DataGridView = Find(Of DataGridView)(explorer, "dg_Contact")
            Assert.Equal(2, conversations.Rows.Count)
            Dim logLength As Integer = Logged().Length
            w.Backups.cmbxBackupSelector.SelectedIndex = 1
            Assert.Equal(Path.GetFileName(older.Folder), Path.GetFileName(DeviceBackups.currentlyActiveBackup.dirPath))
            Assert.Equal(0, conversations.Rows.Count)
            Assert.Contains(Logged().Skip(logLength), Function(line) line.Contains("SMS Database cannot be nothing."))
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAnotherBackupShowsItsContactsAndNotes()
        ' The older backup lacks Bob Jones and the note Shopping.
        Dim fewer As New Dictionary(Of String, String()) From {
            {"Library/AddressBook/AddressBook.sqlitedb", {"DELETE FROM ABPerson WHERE ROWID = 2"}}, {"Library/Notes/notes.sqlite", {"DELETE FROM ZNOTE WHERE Z_PK = 1"}}}
        Using w As New BackupsWindow, older As TestBackup = FullBackup(w.Root, Nothing, #1/2/2018 8:00:00 AM#, fewer), newer As TestBackup = FullBackup(w.Root)
            w.Show()
            Dim contacts As AddressBookBackupExplorer = w.Open(Of AddressBookBackupExplorer)("tab_AddressBook")
            Dim notes As NotesBackupExplorer = w.Open(Of NotesBackupExplorer)("tab_Notes")
            w.Backups.cmbxBackupSelector.SelectedIndex = 1
            Assert.Equal({"Anna Smith"}, Column(Find(Of DataGridView)(contacts, "dg_Persons"), "Description"))
            Assert.Equal({"Todo"}, Column(Find(Of DataGridView)(notes, "dg_Documents"), "Title"))
            Assert.Equal("<html><body><p>Call <b>Bob</b></p></html></body>", ExportedNote(w, notes))
        End Using
    End Sub

    ''' <summary>
    ''' The Backups tab in a window of its own, reading the backups under Root (the MobileSync folder of
    ''' the application-data folder Config).
    ''' </summary>
    Private Class BackupsWindow
        Implements IDisposable

        Public ReadOnly Config As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Public ReadOnly Root As String = Directory.CreateDirectory(Path.Combine(Config, "Apple Computer", "MobileSync", "Backup")).FullName
        Public ReadOnly Window As New Form With {.Size = New Size(1000, 700)}
        Public Backups As DeviceBackups

        Public Function Show() As BackupsWindow
            ' The program joins the backup folder and file names with "\", which Mono maps to "/" only
            ' with MONO_IOMAP=all; it finds the application-data folder from XDG_CONFIG_HOME.
            Assert.True(Environment.GetEnvironmentVariable("MONO_IOMAP") = "all", "Run the tests with MONO_IOMAP=all, as the program.")
            Dim config As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Me.Config)
            Try
                Backups = New DeviceBackups With {.Dock = DockStyle.Fill}
                Window.Controls.Add(Backups)
                Window.Show()
            Finally
                Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", config)
            End Try
            Return Me
        End Function

        ''' <summary>Selects the tab, as a click on it does, and returns the explorer it then holds.</summary>
        Public Function Open(Of T As Control)(tabName As String) As T
            Dim tabs As TabControl = Find(Of TabControl)(Backups, "TabControl1")
            tabs.SelectedTab = Find(Of TabPage)(Backups, tabName)
            Return tabs.SelectedTab.Controls.OfType(Of T).Single()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' This window's DeviceBackups and explorers stop following the main window's combo and the
            ' shared selectedBackupChanged event.
            If Backups IsNot Nothing Then Backups.cmbxBackupSelector = Nothing
            Window.Dispose()
            GetType(DeviceBackups).GetField("selectedBackupChangedEvent", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, Nothing)
            Directory.Delete(Config, True)
        End Sub
    End Class

    ''' <summary>Answers the next modal dialog of this thread, as its user would, until disposed.</summary>
    Private Shared Function AnswerDialog(answer As Action(Of Form)) As Timer
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal)
                                   If dialog Is Nothing Then Return
                                   timer.Dispose()
                                   answer(dialog)
                               End Sub
        timer.Start()
        Return timer
    End Function

    ''' <summary>A file dialog answered with this name, typed into its name box, and its Save button.</summary>
    Private Shared Function AnswerFileDialog(fileName As String) As Timer
        Return AnswerDialog(Sub(d)
                                d.ActiveControl.Text = fileName
                                d.AcceptButton.PerformClick()
                            End Sub)
    End Function

    ''' <summary>The shown note, exported through the Export button to a file of the backups window, as read back.</summary>
    Private Shared Function ExportedNote(w As BackupsWindow, notes As NotesBackupExplorer) As String
        Dim exported As String = Path.Combine(w.Config, "todo.html")
        Using AnswerFileDialog(exported)
            Find(Of Button)(notes, "btn_ExportTxt").PerformClick()
        End Using
        Return File.ReadAllText(exported)
    End Function

    ''' <summary>The lines of the event log.</summary>
    Private Shared Function Logged() As String()
        Dim items As Collections.IEnumerable = GetType(MPCrashReporter.LogViewer).GetField("items", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        SyncLock items
            Return items.Cast(Of Object).Select(Function(i) i.ToString()).ToArray()
        End SyncLock
    End Function

    Private Shared Function Find(Of T As Control)(parent As Control, name As String) As T
        Return CType(parent.Controls.Find(name, True).Single(), T)
    End Function

    Private Shared Sub SelectRow(grid As DataGridView, index As Integer)
        grid.ClearSelection()
        grid.Rows(index).Selected = True
    End Sub

    ''' <summary>Per row, the cells of the columns bound to these properties, joined by spaces.</summary>
    Private Shared Function Column(grid As DataGridView, ParamArray properties As String()) As String()
        Dim columns = properties.Select(Function(p) grid.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DataPropertyName = p).Index).ToArray()
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(" ", columns.Select(Function(c) r.Cells(c).Value))).ToArray()
    End Function

    ''' <summary>
    ''' A backup with every database the explorers read (section 5 of the backup notes), but the one left out; the
    ''' statements under a database's name in "changes" are run on it.
    ''' </summary>
    Private Shared Function FullBackup(folder As String, Optional leftOut As String = Nothing, Optional backupDate As Date = #6/5/2019 12:00:00 PM#, Optional changes As Dictionary(Of String, String()) = Nothing) As TestBackup
        Dim backup As New TestBackup("Test iPhone", DateTime.SpecifyKind(backupDate, DateTimeKind.Utc), folder)
        For Each db As KeyValuePair(Of String, String()) In Databases
            If db.Key = leftOut Then Continue For
            Dim file As String = Path.GetTempFileName()
            SQLiteReaderTests.MakeDb(file, db.Value)
            If changes IsNot Nothing AndAlso changes.ContainsKey(db.Key) Then SQLiteReaderTests.MakeDb(file, changes(db.Key))
            backup.AddFile(If(db.Key.StartsWith("Library/CallHistory"), "WirelessDomain", "HomeDomain"), db.Key, IO.File.ReadAllBytes(file))
            IO.File.Delete(file)
        Next
        backup.AddFile("HomeDomain", "Library/Safari/History.plist", SafariHistory())
        backup.AddFile("AppDomain-com.example.notepad", "Documents/readme.txt", Encoding.ASCII.GetBytes("hello"))
        backup.Write()
        Return backup
    End Function

    ' Dates: 2001-epoch 581076000 = Unix 1559383200 = 2019-06-01 10:00 UTC. In sms.db an SMS (with an address) holds
    ' Unix time, an iMessage (madrid_handle; madrid_flags 12289 received, 36869 sent) seconds from 2001.
    Private Shared ReadOnly Databases As New Dictionary(Of String, String()) From {
        {"Library/AddressBook/AddressBook.sqlitedb", SQLiteReaderTests.AddressBookSql},
        {"Library/AddressBook/AddressBookImages.sqlitedb", {
            "CREATE TABLE ABThumbnailImage (record_id INTEGER, format INTEGER, data BLOB)",
            "INSERT INTO ABThumbnailImage VALUES (2, 0, X'" & BitConverter.ToString(RedPng()).Replace("-", "") & "')"}},
        {"Library/Calendar/Calendar.sqlitedb", {
            "CREATE TABLE Calendar (ROWID INTEGER PRIMARY KEY, title TEXT, display_order INTEGER, color_r INTEGER, color_g INTEGER, color_b INTEGER)",
            "INSERT INTO Calendar VALUES (1, 'Home', 0, 255, 128, 0), (2, 'Work', 1, 0, 0, 255)",
            "CREATE TABLE Event (ROWID INTEGER PRIMARY KEY, summary TEXT, location TEXT, description TEXT, start_date REAL, end_date REAL, all_day INTEGER, calendar_id INTEGER)",
            "INSERT INTO Event VALUES (1, 'Dentist', 'Main St', 'checkup', 581076000, 581079600, 0, 1), (2, 'Conference', 'Hall', 'two days', 581212800, 581299200, 1, 2)"}},
        {"Library/CallHistory/call_history.db", {
            "CREATE TABLE call (ROWID INTEGER PRIMARY KEY, address TEXT, date INTEGER, duration INTEGER, flags INTEGER)",
            "INSERT INTO call VALUES (1, '+15551230001', 1559383200, 125, 4), (2, '5551230002', 1559467800, 0, 5)"}},
        {"Library/Notes/notes.sqlite", {
            "CREATE TABLE ZNOTEBODY (Z_PK INTEGER PRIMARY KEY, ZCONTENT TEXT)",
            "INSERT INTO ZNOTEBODY VALUES (10, 'Milk<br>Eggs'), (11, 'Call <b>Bob</b>')",
            "CREATE TABLE ZNOTE (Z_PK INTEGER PRIMARY KEY, ZTITLE TEXT, ZBODY INTEGER, ZCREATIONDATE REAL, ZMODIFICATIONDATE REAL)",
            "INSERT INTO ZNOTE VALUES (1, 'Shopping', 10, 581076000, 581079600), (2, 'Todo', 11, 581076000, 581079600)"}},
        {"Library/SMS/sms.db", {
            "CREATE TABLE message (ROWID INTEGER PRIMARY KEY, address TEXT, date INTEGER, text TEXT, flags INTEGER, group_id INTEGER NOT NULL, UIFlags INTEGER NOT NULL, madrid_handle TEXT, madrid_roomname TEXT, madrid_flags INTEGER)",
            "INSERT INTO message VALUES (1, '+15551230001', 1559383200, 'Hi Anna', 3, 1, 0, NULL, NULL, 0), (2, '+15551230001', 1559383260, 'Hi yourself', 2, 1, 0, NULL, NULL, 0), (3, '5551230002', 1559383320, 'Bob here', 2, 2, 0, NULL, NULL, 0)",
            "INSERT INTO message VALUES (4, NULL, 581076180, 'New phone?', 0, 0, 0, '+15551230001', NULL, 12289), (5, NULL, 581076240, 'Yes!', 0, 0, 0, '+15551230001', NULL, 36869)",
            "CREATE TABLE group_member (group_id INTEGER, address TEXT)",
            "INSERT INTO group_member VALUES (1, '+15551230001'), (2, '5551230002')"}},
        {"Library/Safari/Bookmarks.db", {
            "CREATE TABLE bookmarks (id INTEGER PRIMARY KEY, parent INTEGER, type INTEGER, title TEXT, url TEXT)",
            "INSERT INTO bookmarks VALUES (1, NULL, 1, 'Root', NULL), (2, 1, 0, 'Example', 'http://example.com/'), (3, 1, 0, 'Example Org', 'http://example.org/')"}},
        {"Library/Voicemail/voicemail.db", {
            "CREATE TABLE voicemail (ROWID INTEGER PRIMARY KEY, remote_uid INTEGER, date INTEGER, token TEXT, sender TEXT, callback_num TEXT, duration INTEGER, expiration INTEGER, trashed_date INTEGER, flags INTEGER)",
            "INSERT INTO voicemail VALUES (1, 100, 1559383200, 'Complete', '+15551230001', '+15551230001', 12, 1561975200, 0, 2), (2, 101, 1559467800, 'Complete', '5551230002', '5551230002', 30, 1562061600, 0, 3)"}}}

    Private Shared Function RedPng() As Byte()
        Using picture As New Bitmap(8, 8), stream As New MemoryStream()
            Graphics.FromImage(picture).Clear(Color.Red)
            picture.Save(stream, ImageFormat.Png)
            Return stream.ToArray()
        End Using
    End Function

    ''' <summary>Safari's History.plist with one visit today and one yesterday; the URL is under the empty key, the first one.</summary>
    Private Shared Function SafariHistory() As Byte()
        Dim visit = Function(url As String, visited As Date) New Dictionary(Of String, Object) From {
            {"", url}, {"title", url.Substring(7)}, {"lastVisitedDate", CLng((visited - New Date(2001, 1, 1)).TotalSeconds) & ".0"}, {"visitCount", 2}}
        Return BinaryPlist(New Dictionary(Of String, Object) From {
            {"WebHistoryDates", New Object() {visit("http://example.net/today", Today.AddHours(12)), visit("http://example.net/yesterday", Today.AddHours(-12))}},
            {"WebHistoryFileVersion", 1}})
    End Function

    ''' <summary>A binary plist ("bplist00") of dictionaries (keys in the order given), arrays, ASCII strings and small integers.</summary>
    Private Shared Function BinaryPlist(root As Object) As Byte()
        Dim objects As New List(Of Byte())
        Dim add As Func(Of Object, Byte) = Nothing
        add = Function(o As Object) As Byte
                  Dim index As Integer = objects.Count
                  objects.Add(Nothing)
                  If TypeOf o Is String Then
                      objects(index) = Marker(&H50, o.Length).Concat(Encoding.ASCII.GetBytes(o)).ToArray()
                  ElseIf TypeOf o Is Integer Then
                      objects(index) = New Byte() {&H10, CByte(o)}
                  ElseIf TypeOf o Is Object() Then
                      Dim items As Byte() = CType(o, Object()).Select(add).ToArray()
                      objects(index) = Marker(&HA0, items.Length).Concat(items).ToArray()
                  Else
                      Dim d As Dictionary(Of String, Object) = o
                      Dim keys As Byte() = d.Keys.Select(Function(k) add(k)).ToArray(), values As Byte() = d.Values.Select(add).ToArray()
                      objects(index) = Marker(&HD0, keys.Length).Concat(keys).Concat(values).ToArray()
                  End If
                  Return CByte(index)
              End Function
        add(root)
        Dim plist As New List(Of Byte)(Encoding.ASCII.GetBytes("bplist00")), offsets As New List(Of Integer)
        For Each o As Byte() In objects
            offsets.Add(plist.Count)
            plist.AddRange(o)
        Next
        Dim table As Integer = plist.Count
        For Each offset As Integer In offsets
            plist.AddRange({CByte(offset >> 8), CByte(offset And &HFF)})
        Next
        ' trailer: 6 unused bytes, offset size 2, reference size 1, then object count, top object and table offset as 8-byte numbers
        plist.AddRange(New Byte() {0, 0, 0, 0, 0, 0, 2, 1})
        For Each n As Long In {objects.Count, 0, table}
            plist.AddRange(BitConverter.GetBytes(n).Reverse())
        Next
        Return plist.ToArray()
    End Function

    Private Shared Function Marker(type As Byte, count As Integer) As Byte()
        Return If(count < 15, {CByte(type Or count)}, New Byte() {CByte(type Or 15), &H10, CByte(count)})
    End Function

End Class
