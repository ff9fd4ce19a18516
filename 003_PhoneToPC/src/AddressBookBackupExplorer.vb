' Loads the address book database of the currently active device backup into shared dictionaries
' of persons and groups, then shows groups, their members and one member's details in three linked
' grids. Loading runs in a fixed order: persons first, then the two label tables, then multi
' values with their entries, then groups, which copy the finished person list and bind the group
' grid, and last the thumbnails from a separate images database. A load runs once in the
' constructor and again whenever the backup selection event fires. Selecting a group fills the
' person grid, and selecting a person fills the name labels, the detail grid and the picture.
' Option Compare Text makes the = and <> string comparisons below case-insensitive, including the
' phone number match.
Option Compare Text

Imports System.Text.RegularExpressions

'
'  This class displays the Address Book.
'

Public Class AddressBookBackupExplorer
    ''' <summary>
    ''' Keyed by the ABPerson table's ROWID. Being shared, it lets abPersonWithPhoneNumber answer
    ''' from the most recent successful load without a form instance; it stays Nothing until persons
    ''' are first parsed.
    ''' </summary>
    Shared abPersons As Dictionary(Of UInteger, ABPerson)
    Shared abGroups As Dictionary(Of UInteger, ABGroup)
    ''' <summary>
    ''' Keys are the 1-based positions of rows as they were read from the label table, not a stored
    ''' column value.
    ''' </summary>
    Public Shared multiValueLabels As Dictionary(Of UInteger, String)
    Public Shared multiValueEntryLabels As Dictionary(Of UInteger, String)
    ''' <summary>
    ''' Declared WithEvents so that assigning it hooks selectedBackupChanged; it is assigned only
    ''' after the first load.
    ''' </summary>
    Private WithEvents deviceBackupsInstance As DeviceBackups
    ''' <summary>
    ''' Re-entrancy guard for dg_details_SelectionChanged, whose own deselecting raises the same
    ''' event again.
    ''' </summary>
    Private skipValidatingDGDetailsSelection As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        MPCrashReporter.LogViewer.LogEvent("Initializing Address Book...")
        InitializeComponent()

        ' The initial load runs before the event source is attached, so construction triggers
        ' exactly one load.
        loadAddressBookBackup(DeviceBackups.currentlyActiveBackup)
        deviceBackupsInstance = DeviceBackups.commonInstance
    End Sub

    ''' <summary>
    ''' Every grid and label is cleared first, so a parse that throws early leaves an empty screen
    ''' rather than the previous backup's data.
    ''' </summary>
    Private Sub loadAddressBookBackup(ByRef ibal As iPhoneBackupAppList)
        'Clear out the screen
        dg_details.DataSource = New List(Of ABMultiValue)
        dg_Groups.DataSource = New List(Of ABGroup)
        dg_Persons.DataSource = New List(Of ABPerson)
        picBx_Thmb.Image = Nothing
        lbl_Company.Text = ""
        lbl_Name.Text = ""

        ' Both files come from the same backup; the images live in a second database that is read
        ' only at the end of parsing.
        Dim addressBookDBPath As String = DeviceBackups.realSystemFilePathFromVirtualFile("Library/AddressBook/AddressBook.sqlitedb", DeviceBackups.currentlyActiveBackup)
        Dim addressBookImagesDBPath As String = DeviceBackups.realSystemFilePathFromVirtualFile("Library/AddressBook/AddressBookImages.sqlitedb", DeviceBackups.currentlyActiveBackup)
        ' Any failure is logged and swallowed. Shared fields assigned before the failing step keep
        ' their new values, and a failure in the thumbnails still leaves persons and groups bound.
        Try

            parseAddressbook(addressBookDBPath, addressBookImagesDBPath)

        Catch ex As Exception
            MPCrashReporter.LogViewer.LogEvent(MPCrashReporter.LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "Address Book loading error: " & " " & ex.ToString)

        End Try
    End Sub

    Private Sub selectedBackupChanged() Handles deviceBackupsInstance.selectedBackupChanged
        'load new backup information
        loadAddressBookBackup(DeviceBackups.currentlyActiveBackup)
    End Sub

    '>> Parsing location
    Sub parseAddressbook(ByVal addressBookDBPath As String, ByVal addressBookImagesDBPath As String)
        ' These exceptions end up in the catch in loadAddressBookBackup rather than reaching the
        ' caller of the constructor.
        If addressBookDBPath Is Nothing Then Throw New ApplicationException("Address book path cannot be nothing")
        If System.IO.File.Exists(addressBookDBPath) = False Then Throw New ApplicationException("Address book not found at target path: " & addressBookDBPath)

        'Find out what entities are available in the address book and what their associations are
        abPersons = parseTableABPerson(addressBookDBPath)

        'Find out what Value Labels are available for Multi Values and Multi-entries
        multiValueLabels = parseMultiValueLabels(addressBookDBPath)
        ' Persons have to be parsed before multi values, groups and thumbnails, because each of
        ' those attaches to a person by ID and silently drops rows whose person is missing.
        multiValueEntryLabels = parseMultiValueEntryLabels(addressBookDBPath)

        'Create associations between a person and their multivalue locations & descriptions
        parseMultiValues(addressBookDBPath, abPersons)

        'Get the list of address groups
        abGroups = parseABGroups(addressBookDBPath, abPersons)

        'Get the thumbnails available for individuals
        parseThumbnails(addressBookImagesDBPath, abPersons)

    End Sub

    'Address book may have phone numbers in a variety of formats.  This will standardize phone numbers so that they can be compared
    Public Shared Function removeSpecialCharsFromPhoneNumber(ByVal phoneNumber As String) As String
        ' Nothing is turned into "", which is why empty queries are rejected in
        ' abPersonWithPhoneNumber.
        If (phoneNumber Is Nothing) Then Return ""
        ' Only these characters are removed, so "+1 (555) 123-4567" becomes "15551234567", while
        ' dots and letters stay in place.
        Dim AllowableDelims As String() = New String() {"(", ")", "{", "}", " ", "-", "*", "+", "=", "&", "#", "$", ":", "'"}
        For Each dlm As String In AllowableDelims
            phoneNumber = phoneNumber.Replace(dlm, "")
        Next
        Return phoneNumber
    End Function

    ''' <summary>
    ''' A linear scan that returns the first person, in dictionary enumeration order, for whom any
    ''' multi value or any of its entries normalizes to the normalized query; the next two guards
    ''' return Nothing when there is no usable query or nothing has been loaded.
    ''' </summary>
    Public Shared Function abPersonWithPhoneNumber(ByVal phoneNumber As String) As ABPerson
        If (phoneNumber Is Nothing) Then Return Nothing
        ' Values that are Nothing normalize to "", so a query that is empty, or becomes empty
        ' once its separators are removed, would match them.
        If (removeSpecialCharsFromPhoneNumber(phoneNumber) = "") Then Return Nothing
        If abPersons Is Nothing Then Return Nothing
        'First off. eliminate any non-numbers
        phoneNumber = removeSpecialCharsFromPhoneNumber(phoneNumber)

        For Each aPerson As KeyValuePair(Of UInteger, ABPerson) In abPersons
            Dim a As ABPerson = aPerson.Value
            'lets check the phone number
            For Each mv As ABMultiValue In a._multiValue
                If (phoneNumber = removeSpecialCharsFromPhoneNumber(mv.value)) Then
                    'they passed the phone number without delims, which is how I remove them
                    Return a
                End If

                ' multiEntries is set only for multi values whose own value was null and which
                ' have at least one entry, and is otherwise Nothing.
                If (mv.multiEntries IsNot Nothing) Then
                    For Each mve In mv.multiEntries
                        If (phoneNumber = removeSpecialCharsFromPhoneNumber(mve.value)) Then
                            'they passed the phone number without delims, which is how I remove them
                            Return a
                        End If
                    Next
                End If
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads every thumbnail row and attaches a 60×60 copy to the person whose ROWID equals
    ''' record_id; rows with null data or no matching person are skipped.
    ''' </summary>
    Private Sub parseThumbnails(ByVal addressBookImagesDBPath As String, ByRef abPersonList As Dictionary(Of UInteger, ABPerson))
        Dim dbc As SQLite.SQLiteConnection = Nothing
        Dim sqlReader As SQLite.SQLiteDataReader
        Dim imgData As Byte()
        sqlReader = sqliteDBParser.loadSQLiteReader(addressBookImagesDBPath, "ABThumbnailImage", dbc)

        Try
            While sqlReader.Read()
                Dim imgFormat As Integer = sqliteDBParser.polishSQLInt(sqlReader("format"))
                Dim forUID As Integer = sqliteDBParser.polishSQLInt(sqlReader("record_id"))
                imgData = sqliteDBParser.polishSQLData(sqlReader("data"))

                If (imgData IsNot Nothing) Then
                    ' GetThumbnailImage stretches to 60×60 without keeping the aspect ratio,
                    ' matching the person row height. An undecodable image throws here and ends
                    ' the loop; Finally still closes the reader and connection before the
                    ' exception reaches loadAddressBookBackup.
                    Dim tmpImg As Image = Image.FromStream(New System.IO.MemoryStream(imgData, 0, imgData.Length))
                    If abPersonList.ContainsKey(forUID) Then
                        abPersonList(forUID)._image = tmpImg.GetThumbnailImage(60, 60, Nothing, Nothing)
                    End If
                    Continue While
                End If
            End While
        Finally
            sqlReader.Close()
            dbc.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the group dictionary with a synthetic "ALL" group under ID 0 followed by the database
    ''' groups under their ROWID, fills their membership, binds the group grid and returns the
    ''' dictionary; Add throws if a database group also has ID 0.
    ''' </summary>
    Private Function parseABGroups(ByVal addressBookDBPath As String, ByRef abPersonList As Dictionary(Of UInteger, ABPerson))
        Dim tmpList As New Dictionary(Of UInteger, ABGroup)
        Dim grp As ABGroup
        grp = New ABGroup
        grp._name = "ALL"
        grp.ID = 0
        grp.isMaster = True
        'Little weird piece here as we are adding all abpersons from the addressbook to "group _name with a label 0 id"
        grp.members.AddRange(abPersonList.Values)
        tmpList.Add(grp.ID, grp)

        Dim dbc As SQLite.SQLiteConnection = Nothing
        Dim sqlReader As SQLite.SQLiteDataReader

        'Lets find out all the groups
        sqlReader = sqliteDBParser.loadSQLiteReader(addressBookDBPath, "ABGroup", dbc)
        While sqlReader.Read()
            grp = New ABGroup
            grp.ID = CType(sqlReader("ROWID"), UInteger)
            grp._name = sqliteDBParser.polishSQLStr(sqlReader("Name"))
            tmpList.Add(grp.ID, grp)
        End While
        sqlReader.Close()
        dbc.Close()

        'Lets find all the group members, and put them together as they are not the members in entity
        sqlReader = sqliteDBParser.loadSQLiteReader(addressBookDBPath, "ABGroupMembers", dbc)
        While sqlReader.Read()
            Dim group_id As UInteger = CType(sqlReader("group_id"), UInteger)
            Dim member_id As UInteger = CType(sqlReader("member_id"), UInteger)

            ' Membership rows that name a filtered-out person or an unknown group are ignored.
            If abPersonList.ContainsKey(member_id) And tmpList.ContainsKey(group_id) Then
                tmpList(group_id).members.Add(abPersonList(member_id))
            End If
        End While
        sqlReader.Close()
        dbc.Close()

        Dim lstOfGrps As New List(Of ABGroup)
        lstOfGrps.AddRange(tmpList.Values)

        'populate the datagrid
        abGroups = tmpList
        dg_Groups.DataSource = lstOfGrps
        ' Row 0 always exists, since "ALL" is added even when the database has no groups.
        dg_Groups.Rows(0).Selected = True
        dg_Groups.Refresh()

        Return tmpList
    End Function

    '>> ABMultiValueEntries parser
    Private Function getMultiEntriesForUID(ByRef thisUID As UInteger, ByRef multiEntries As List(Of ABMultiValueEntry)) As List(Of ABMultiValueEntry)
        ' Returns Nothing rather than an empty list when no entry matches, and the callers read
        ' Nothing as "show the value itself". Each call scans the whole entry list.
        Dim returnVal As List(Of ABMultiValueEntry) = Nothing
        'go through multiEntries and find the ones with parentID = thisUID
        For Each mve In multiEntries
            If mve.parentID = thisUID Then
                If returnVal Is Nothing Then returnVal = New List(Of ABMultiValueEntry)
                returnVal.Add(mve)
            End If
        Next
        Return returnVal
    End Function

    ''' <summary>
    ''' Reads every multi value row, attaches to it the entries whose parent_id equals its UID, and
    ''' appends it to the owning person found by record_id.
    ''' </summary>
    Private Sub parseMultiValues(ByVal addressBookDBPath As String, ByRef abPersonList As Dictionary(Of UInteger, ABPerson))
        Dim allMultiEntries As List(Of ABMultiValueEntry) = parseMultiValueEntries(addressBookDBPath, abPersonList)
        Dim dbc As SQLite.SQLiteConnection = Nothing
        Dim sqlReader As SQLite.SQLiteDataReader
        sqlReader = sqliteDBParser.loadSQLiteReader(addressBookDBPath, "ABMultiValue", dbc)

        'Go through all the available recorded multi values, and put them with the appropriate person
        While sqlReader.Read()
            Dim fellowUID As UInteger = CType(sqlReader("record_id"), UInteger)
            Dim newMV As ABMultiValue = New ABMultiValue
            newMV.UID = CType(sqlReader("UID"), UInteger)
            newMV.identifier = CType(sqlReader("identifier"), Integer)
            newMV.label = sqliteDBParser.polishSQLInt(sqlReader("label"))
            newMV.propertyValue = CType(sqlReader("property"), Integer)
            newMV.value = sqliteDBParser.polishSQLStr(sqlReader("value"))

            ' Only a null value column pulls in entries, e.g. a row with UID 7 and no value
            ' collects every entry whose parent_id is 7.
            If (newMV.value Is Nothing) Then newMV.multiEntries = getMultiEntriesForUID(newMV.UID, allMultiEntries)

            ' Values that belong to persons dropped during parsing are discarded.
            If abPersonList.ContainsKey(fellowUID) Then
                abPersonList(fellowUID)._multiValue.Add(newMV)
            End If
        End While
        sqlReader.Close()
        dbc.Close()
    End Sub
    Private Function parseMultiValueEntries(ByVal addressBookDBPath As String, ByRef abPersonList As Dictionary(Of UInteger, ABPerson)) As List(Of ABMultiValueEntry)
        Dim MVEList As New List(Of ABMultiValueEntry)
        Dim dbc As SQLite.SQLiteConnection = Nothing
        Dim sqlReader As SQLite.SQLiteDataReader = sqliteDBParser.loadSQLiteReader(addressBookDBPath, "ABMultiValueEntry", dbc)
        While sqlReader.Read()
            Dim ABMVE As New ABMultiValueEntry
            ' The flag is set on every entry read here and marks it apart from plain multi values.
            ABMVE.b_isMultiValueLabelEntry = True
            'fellowUID = parent_id
            ABMVE.parentID = CType(sqlReader("parent_id"), UInteger)
            ABMVE.key = CType(sqliteDBParser.polishSQLStr(sqlReader("key")), UInteger)
            'Polish this string and set it
            ABMVE.value = sqliteDBParser.polishSQLStr(sqlReader("value"))
            MVEList.Add(ABMVE)

        End While
        sqlReader.Close()
        dbc.Close()

        Return MVEList
    End Function

    ''' <summary>
    ''' Numbers the label rows 1, 2, 3… in the order they are read, so the third row becomes key 3,
    ''' and strips the wrapper markers so that "_$!&lt;Home&gt;!$_" becomes "Home".
    ''' </summary>
    Private Function parseMultiValueLabels(ByVal addressBookDBPath As String) As Dictionary(Of UInteger, String)
        Dim dbc As SQLite.SQLiteConnection = Nothing
        Dim sqlReader As SQLite.SQLiteDataReader
        sqlReader = sqliteDBParser.loadSQLiteReader(addressBookDBPath, "ABMultiValueLabel", dbc)
        Dim returnDic As New Dictionary(Of UInteger, String)
        Dim thisValue As String
        Dim mvLabel As UInteger = 0
        While sqlReader.Read
            mvLabel += 1
            thisValue = sqliteDBParser.polishSQLStr(sqlReader("value")).Replace("_$!<", "").Replace(">!$_", "")
            returnDic.Add(mvLabel, thisValue)
        End While

        sqlReader.Close()
        dbc.Close()

        Return returnDic
    End Function


    ''' <summary>
    ''' Same numbering and marker stripping as parseMultiValueLabels, applied to the entry key
    ''' table.
    ''' </summary>
    Private Function parseMultiValueEntryLabels(ByVal addressBookDBPath As String) As Dictionary(Of UInteger, String)
        Dim dbc As SQLite.SQLiteConnection = Nothing
        Dim sqlReader As SQLite.SQLiteDataReader
        sqlReader = sqliteDBParser.loadSQLiteReader(addressBookDBPath, "ABMultiValueEntryKey", dbc)
        Dim returnDic As New Dictionary(Of UInteger, String)
        Dim thisValue As String
        Dim mvLabel As UInteger = 0
        While sqlReader.Read
            mvLabel += 1
            thisValue = sqliteDBParser.polishSQLStr(sqlReader("value")).Replace("_$!<", "").Replace(">!$_", "")
            returnDic.Add(mvLabel, thisValue)
        End While

        sqlReader.Close()
        dbc.Close()

        Return returnDic
    End Function

    '>> ABPerson
    Private Function abPersonOffset(ByVal addressBookDBPath As String) As UInteger
        Dim dbc As SQLite.SQLiteConnection = Nothing
        Dim sqlReader As SQLite.SQLiteDataReader
        sqlReader = sqliteDBParser.loadSQLiteReader(addressBookDBPath, "sqlite_sequence", dbc)

        Dim personList As New Dictionary(Of UInteger, ABPerson)
        Dim thisPerson As UInteger = 0
        While sqlReader.Read()

        End While
        sqlReader.Close()
        dbc.Close()
        Return thisPerson
    End Function
    ''' <summary>
    ''' Reads every person row, converts birthday seconds into a DateTime, and keeps only persons
    ''' with a non-empty name or organization.
    ''' </summary>
    Private Function parseTableABPerson(ByVal addressBookDBPath As String) As Dictionary(Of UInteger, ABPerson)
        Dim dbc As SQLite.SQLiteConnection = Nothing
        Dim sqlReader As SQLite.SQLiteDataReader
        sqlReader = sqliteDBParser.loadSQLiteReader(addressBookDBPath, "ABPerson", dbc)

        'Go through all the available persons, and put them in a format we can read
        Dim personList As New Dictionary(Of UInteger, ABPerson)
        Dim badBirthday As String
        While sqlReader.Read()
            Dim person As New ABPerson
            person.ID = CType(sqlReader("ROWID"), UInteger)
            person._firstName = sqliteDBParser.polishSQLStr(sqlReader("First"))
            person._lastName = sqliteDBParser.polishSQLStr(sqlReader("Last"))
            person._middleName = sqliteDBParser.polishSQLStr(sqlReader("Middle"))
            person._organization = sqliteDBParser.polishSQLStr(sqlReader("Organization"))
            person._note = sqliteDBParser.polishSQLStr(sqlReader("Note"))
            person._department = sqliteDBParser.polishSQLStr(sqlReader("Department"))
            person._kind = CType(sqliteDBParser.polishSQLStr(sqlReader("Kind")), UInteger)
            person._prefix = sqliteDBParser.polishSQLStr(sqlReader("Prefix"))
            person._suffix = sqliteDBParser.polishSQLStr(sqlReader("Suffix"))

            badBirthday = sqliteDBParser.polishSQLStr(sqlReader("Birthday"))
            Try
                If badBirthday IsNot Nothing Then
                    ' CType from Double to Long rounds to the nearest whole second. The count is
                    ' measured from 1 January 2001 at 00:00, so "86400" gives 2 January 2001; a
                    ' parse failure leaves _birthday at its default, which the detail view treats
                    ' as no birthday.
                    Dim birthDate As Long = CType(Double.Parse(badBirthday), Long)
                    person._birthday = New DateTime(2001, 1, 1, 0, 0, 0, 0).AddSeconds(birthDate)
                End If
            Catch ex As Exception

            End Try

            person._jobTitle = sqliteDBParser.polishSQLStr(sqlReader("JobTitle"))
            person._nickName = sqliteDBParser.polishSQLStr(sqlReader("Nickname"))
            person._creationDate = sqliteDBParser.polishSQLStr(sqlReader("CreationDate"))
            person._modifiedDate = sqliteDBParser.polishSQLStr(sqlReader("ModificationDate"))

            'Just make sure the person actually has something worthwhile before we put them on our list.
            If person.Name() <> "" Or person._organization <> "" Then
                ' In VB a Nothing string equals "", so a person whose name is empty and whose
                ' organization is null is dropped, and every later table's rows for that ID are
                ' ignored.
                personList.Add(person.ID, person)
            End If
        End While
        sqlReader.Close()
        dbc.Close()

        Return personList
    End Function

    ''' <summary>
    ''' The selected row index is used as an index into a fresh list of abGroups.Values. This works
    ''' because the grid was bound to a list built from the same dictionary in the same order.
    ''' Members are copied into newDS, so sorting them leaves the group's own list unchanged.
    ''' </summary>
    Private Sub dg_Groups_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dg_Groups.SelectionChanged
        If abGroups Is Nothing Then Exit Sub
        If dg_Groups.SelectedRows.Count = 0 Then Exit Sub
        Dim newDS As New List(Of ABPerson)
        Dim l_abGroups As New List(Of ABGroup)
        l_abGroups.AddRange(abGroups.Values)
        Dim thisGrp As ABGroup = l_abGroups(dg_Groups.SelectedRows(0).Index)

        newDS.AddRange(thisGrp.members)
        'sort it
        newDS.Sort(Function(p1, p2) p1.sortName.CompareTo(p2.sortName))


        ' Rebinding raises dg_Persons_SelectionChanged, which reads back this same list from
        ' DataSource.
        dg_Persons.DataSource = newDS
    End Sub

    Private Sub dg_Persons_RowsAdded(ByVal sender As Object, ByVal e As DataGridViewRowsAddedEventArgs) Handles dg_Persons.RowsAdded
        ' 60 pixels matches the thumbnail size made in parseThumbnails.
        dg_Persons.Rows(e.RowIndex).Height = 60
    End Sub

    ''' <summary>
    ''' Row indices map one-to-one onto the bound list because it is bound directly and is not
    ''' re-sorted by the grid.
    ''' </summary>
    Private Sub dg_Persons_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dg_Persons.SelectionChanged
        If dg_Persons.SelectedRows.Count <= 0 Then Exit Sub
        Dim lst As List(Of ABPerson) = CType(dg_Persons.DataSource, List(Of ABPerson))
        Dim p As ABPerson = lst(dg_Persons.SelectedRows(0).Index)

        'Set pic and text
        Dim line1, line2 As String
        line1 = p.Name()
        line2 = p._organization
        ' A person with no name shows the organization on the first line and leaves the second
        ' line blank.
        If line1 = "" Then
            line1 = p._organization
            line2 = ""
        End If
        lbl_Name.Text = line1
        lbl_Company.Text = line2

        'Set details
        Dim mvals As New List(Of ABMultiValue)
        ' A multi value that carries entries is replaced in the detail list by those entries; one
        ' without entries is shown as itself.
        For Each mv As ABMultiValue In p._multiValue
            If mv.multiEntries Is Nothing Then
                mvals.Add(mv)
            Else
                For Each mve As ABMultiValueEntry In mv.multiEntries
                    mvals.Add(mve)
                Next
            End If
        Next
        ' A DateTime that was never set has Ticks of 0, so this test separates a parsed birthday
        ' from a missing one.
        If p._birthday.Ticks > 0 Then
            Dim sv As New ABSingleValueProperty
            sv.keyName = "Birthday"
            sv.value = p._birthday
            mvals.Add(sv)
        End If
        ' A note read as an empty string still produces a row, and only a null note is skipped.
        If p._note IsNot Nothing Then
            Dim sv As New ABSingleValueProperty
            sv.keyName = "Note"
            sv.value = p._note
            mvals.Add(sv)
        End If
        dg_details.DataSource = mvals

        'set thumbnail
        picBx_Thmb.Image = p.ImageFullSize()
    End Sub


    ''' <summary>
    ''' Deselects every detail row so the grid shows no selection. Deselecting raises this event
    ''' again, and the flag makes those nested calls return at once.
    ''' </summary>
    Private Sub dg_details_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dg_details.SelectionChanged
        If dg_details.SelectedRows.Count <= 0 Then Exit Sub
        If skipValidatingDGDetailsSelection = True Then Exit Sub
        skipValidatingDGDetailsSelection = True

        'De-select all values
        For Each row As DataGridViewRow In dg_details.Rows
            row.Selected = False
        Next
        skipValidatingDGDetailsSelection = False


    End Sub

    ''' <summary>
    ''' Pressing on a row that is already selected drags every selected person, and pressing on any
    ''' other row drags only that person. Only vCard paths that exist on disk are offered as the
    ''' file drop, so the drop can be empty.
    ''' </summary>
    Private Sub dg_Persons_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dg_Persons.CellMouseDown
        If (e.RowIndex < 0) Then Exit Sub
        'we are not rows that are not selected
        Dim lst As List(Of ABPerson) = CType(dg_Persons.DataSource, List(Of ABPerson))
        Dim p As List(Of ABPerson) = New List(Of ABPerson)
        If (dg_Persons.Rows.Item(e.RowIndex).Selected) Then
            For Each Row As DataGridViewRow In dg_Persons.SelectedRows
                p.Add(lst(Row.Index))
            Next
        Else
            p.Add(lst(e.RowIndex))
        End If

        Dim lstVCardPaths As ArrayList = New ArrayList
        Dim str As String = ""
        For Each person As ABPerson In p
            Dim tmppath As String = person.vCardAsFilePath
            If System.IO.File.Exists(tmppath) Then
                lstVCardPaths.Add(tmppath)
            End If
        Next

        Dim data As DataObject = New DataObject(DataFormats.FileDrop, lstVCardPaths.ToArray(GetType(String)))
        ' DoDragDrop does not return until the drag operation ends.
        dg_Persons.DoDragDrop(data, DragDropEffects.Move)
    End Sub

    Private Sub AddressBookBackupExplorer_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
