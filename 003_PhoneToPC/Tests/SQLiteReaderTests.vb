Imports System.Data.SQLite
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' The device's Library.itdb and Photos.sqlite, served by the device stand-in, and a backed-up
''' address book, each built here as a small SQLite file.
''' </summary>
<Collection("Backups")>
Public Class SQLiteReaderTests

    <Fact>
    Public Sub LibraryItdbParsesIntoTracksAndPlaylists()
        Dim itdb As String = DevicePath(TestDevice.Itlp & "Library.itdb")
        MakeDb(itdb, TestDevice.LibraryItdbTables)
        MakeDb(itdb,
            "INSERT INTO item (pid, media_kind, is_song, is_podcast, year, total_time_ms, track_number, genre_id, title, artist, album, composer) VALUES (1001, 1, 1, 0, 2011, 185000.0, 1, 1, 'Song One', 'Test Artist', 'Test Album', NULL), (1002, 4, 0, 1, 2011, 200000.0, 2, 0, 'Show Two', 'Host', 'Casts', NULL)",
            "INSERT INTO container VALUES (501, 'Test iPhone', 0), (502, 'Favourites', 0)",
            "INSERT INTO item_to_container VALUES (1001, 501, 0), (1002, 501, 1), (1001, 502, 5), (1002, 502, 4)")
        MakeDb(DevicePath(TestDevice.Itlp & "Locations.itdb"), TestDevice.LocationsItdbTables)
        MakeDb(DevicePath(TestDevice.Itlp & "Locations.itdb"),
            "INSERT INTO location (item_pid, base_location_id, location, file_size) VALUES (1001, 1, 'F00/AAAA.mp3', 12345), (1002, 4, 'BBBB.mp3', 23456)")

        Dim phone As PodObject = ParsedPhone()
        Assert.Equal({"1001 Song One/Test Artist/Test Album/Rock iTunes_Control/Music/F00/AAAA.mp3 12345 " & P2PMEDIATYPE.P2PMEDIATYPE_Music.ToString,
                      "1002 Show Two/Host/Casts/ Podcasts/BBBB.mp3 23456 " & P2PMEDIATYPE.P2PMEDIATYPE_Podcast.ToString},
                     phone.musicLib.Select(Function(t) t.TrackIDNum & " " & String.Join("/", t.Name, t.Artist, t.Album, t.Genre) & " " & t.FileSource & " " & t.byteSize & " " & t.MediaType.ToString))
        Assert.Equal({"Test iPhone True 1001,1002", "Favourites False 1002,1001"},
                     phone.playlists.Select(Function(p) p.Name & " " & p.isMasterList & " " & String.Join(",", p.trackIDs)))
        Assert.Equal("Test iPhone", phone.DeviceName)

        MakeDb(itdb, "DROP TABLE container")
        phone = ParsedPhone()
        Assert.Equal(2, phone.musicLib.Length)
        Assert.Empty(phone.playlists)
    End Sub

    <Fact>
    Public Sub PhotosSqliteAssetsLandInTheirAlbums()
        MakeDb(DevicePath("PhotoData/Photos.sqlite"),
            "CREATE TABLE ZGENERICASSET (Z_PK INTEGER, ZTITLE TEXT, ZDIRECTORY TEXT, ZFILENAME TEXT, ZDATECREATED REAL, ZTHUMBNAILINDEX INTEGER)",
            "INSERT INTO ZGENERICASSET VALUES (7, 'IMG_0001', 'DCIM/100APPLE', 'IMG_0001.JPG', 581076000, 3), (9, 'IMG_0002', 'DCIM/100APPLE', 'IMG_0002.JPG', 581079600, 4)",
            "CREATE TABLE ZGENERICALBUM (Z_PK INTEGER, Z_ENT INTEGER, ZKIND INTEGER, ZTITLE TEXT, ZKEYASSET INTEGER, Z11_KEYASSET INTEGER)",
            "INSERT INTO ZGENERICALBUM VALUES (1, 2, 2, 'Holiday', 9, 9)",
            "CREATE TABLE Z_PRIMARYKEY (Z_ENT INTEGER, Z_NAME TEXT)",
            "INSERT INTO Z_PRIMARYKEY VALUES (2, 'Album')",
            "CREATE TABLE Z_6ASSETS (Z_6ALBUMS INTEGER, Z_11ASSETS INTEGER)",
            "INSERT INTO Z_6ASSETS VALUES (1, 9)")
        Dim phone As New PodObject With {.isIPhone = True, .iphoneObject = ConnectedDevice(), .MediaDatabaseType = P2PDATABASETYPE.P2PDATABASETYPE_MediaLibrarySqlite}

        Assert.True(New iOS5PhotoDBParser().parseI5DB(phone))
        Dim album As i5PhotoAlbum = phone.i5PhotoAlbums.Single()
        Assert.Equal("Holiday (Album)", album.title)
        Dim photo As i5PhotoInfo = album.photos.Single()
        Assert.Equal("IMG_0002 /DCIM/100APPLE/IMG_0002.JPG 4 " & New Date(2019, 6, 1, 11, 0, 0).ToString("s"),
                     photo.title & " " & photo.pathOnDevice & " " & photo.thumbIndex & " " & photo.dateCreated.ToString("s"))
        Assert.Same(phone, photo.iDevice)
    End Sub

    ''' <summary>Anna Smith (a mobile number, an address, a note, a birthday; in group Friends) and Bob Jones of Acme.</summary>
    Friend Shared ReadOnly AddressBookSql As String() = {
        "CREATE TABLE ABPerson (ROWID INTEGER PRIMARY KEY, First TEXT, Last TEXT, Middle TEXT, Organization TEXT, Department TEXT, Note TEXT, Kind INTEGER, Birthday TEXT, JobTitle TEXT, Nickname TEXT, Prefix TEXT, Suffix TEXT, CreationDate INTEGER, ModificationDate INTEGER)",
        "INSERT INTO ABPerson VALUES (1, 'Anna', 'Smith', NULL, NULL, NULL, 'likes tea', 0, '-650937600', NULL, NULL, NULL, NULL, 0, 0), (2, 'Bob', 'Jones', NULL, 'Acme', NULL, NULL, 0, NULL, NULL, NULL, NULL, NULL, 0, 0)",
        "CREATE TABLE ABMultiValueLabel (value TEXT)",
        "INSERT INTO ABMultiValueLabel VALUES ('_$!<Mobile>!$_'), ('_$!<Home>!$_')",
        "CREATE TABLE ABMultiValueEntryKey (value TEXT)",
        "INSERT INTO ABMultiValueEntryKey VALUES ('Street'), ('City')",
        "CREATE TABLE ABMultiValue (UID INTEGER, record_id INTEGER, property INTEGER, identifier INTEGER, label INTEGER, value TEXT)",
        "INSERT INTO ABMultiValue VALUES (1, 1, 3, 0, 1, '+1 (555) 123-0001'), (2, 2, 3, 0, 1, '555-123-0002'), (3, 1, 5, 0, 2, NULL)",
        "CREATE TABLE ABMultiValueEntry (parent_id INTEGER, key INTEGER, value TEXT)",
        "INSERT INTO ABMultiValueEntry VALUES (3, 1, '1 Main St'), (3, 2, 'Springfield')",
        "CREATE TABLE ABGroup (ROWID INTEGER PRIMARY KEY, Name TEXT)",
        "INSERT INTO ABGroup VALUES (1, 'Friends')",
        "CREATE TABLE ABGroupMembers (group_id INTEGER, member_id INTEGER)",
        "INSERT INTO ABGroupMembers VALUES (1, 1)"}

    <Fact>
    Public Sub AddressBookLoadsPersonsGroupsAndDetails()
        Dim folder As String = NewFolder()
        Dim addressBook As String = Path.Combine(folder, "AddressBook.sqlitedb")
        Dim images As String = Path.Combine(folder, "AddressBookImages.sqlitedb")
        MakeDb(addressBook, AddressBookSql)
        MakeDb(images, "CREATE TABLE ABThumbnailImage (record_id INTEGER, format INTEGER, data BLOB)")

        Using explorer As New AddressBookBackupExplorer
            explorer.parseAddressbook(addressBook, images)
            Dim groups As DataGridView = Grid(explorer, "dg_Groups"), persons As DataGridView = Grid(explorer, "dg_Persons")
            Assert.Equal({"ALL", "Friends"}, groups.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value))
            groups.Rows(0).Selected = False
            groups.Rows(1).Selected = True
            Assert.Equal({"Anna Smith"}, persons.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value))
            persons.Rows(0).Selected = True
            Assert.Equal({"Mobile +1 (555) 123-0001", "Street 1 Main St", "City Springfield", "Birthday " & CStr(New Date(1980, 5, 17)), "Note likes tea"},
                         Grid(explorer, "dg_details").Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value & " " & r.Cells(1).Value))
        End Using

        Dim card As String = File.ReadAllText(AddressBookBackupExplorer.abPersonWithPhoneNumber("5551230002").vCardAsFilePath)
        Assert.Contains("FN:Bob Jones" & vbCrLf, card)
        Assert.Contains("ORG:Acme" & vbCrLf, card)
        Assert.Contains("TEL:555-123-0002" & vbCrLf, card)
    End Sub

    Private Shared ReadOnly deviceFolder As String = NewFolder()
    Private Shared device As IDeviceLibrary.IDIDevice

    ''' <summary>The local file behind a path of the device the stand-in serves.</summary>
    Private Shared Function DevicePath(devicePathName As String) As String
        Dim local As String = Path.Combine(deviceFolder, devicePathName)
        Directory.CreateDirectory(Path.GetDirectoryName(local))
        Return local
    End Function

    ''' <summary>Connects to the stand-in once, the way iPhoneManager does.</summary>
    Private Shared Function ConnectedDevice() As IDeviceLibrary.IDIDevice
        SyncLock deviceFolder
            If device Is Nothing Then
                Dim connected As New ManualResetEvent(False)
                Dim args As IDeviceLibrary.ConnectEventArgs = Nothing
                Environment.SetEnvironmentVariable("PHONETOPC_DEVICE_DIR", deviceFolder)
                Dim manager As New IDeviceLibrary.IDIDeviceManager(Sub(sender, e)
                                                                       args = e
                                                                       connected.Set()
                                                                   End Sub, Sub(sender, e)
                                                                            End Sub)
                Assert.True(connected.WaitOne(10000))
                device = New IDeviceLibrary.IDIDevice
                Assert.True(device.ConnectToPhone(args, False))
            End If
            Return device
        End SyncLock
    End Function

    Private Shared Function ParsedPhone() As PodObject
        Dim phone As New PodObject With {.isIPhone = True, .iphoneObject = ConnectedDevice(), .MediaDatabaseType = P2PDATABASETYPE.P2PDATABASETYPE_iTunesLibraryItlp}
        Dim parser As New sqliteDBParser
        Dim done As New ManualResetEvent(False)
        AddHandler parser.SQLite3ParseComplete, Sub() done.Set()
        parser.initSQLite3Parser(phone)
        Assert.True(done.WaitOne(10000))
        Return phone
    End Function

    Private Shared Function Grid(explorer As Control, name As String) As DataGridView
        Return CType(explorer.Controls.Find(name, True).Single(), DataGridView)
    End Function

    Private Shared Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    Friend Shared Sub MakeDb(file As String, ParamArray statements As String())
        Using connection As New SQLiteConnection("Data Source=" & file)
            connection.Open()
            For Each statement As String In statements
                Using command As New SQLiteCommand(statement, connection)
                    command.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

End Class
