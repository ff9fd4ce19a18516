Imports System.Data.SQLite
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' The device's Library.itdb, MediaLibrary.sqlitedb, iTunesDB, ArtworkDB, Photos.sqlite and Photo
''' Database and a track's artwork file, served by the device stand-in, the iTunes library XML, and a
''' backed-up address book, each built here as a small file.
''' </summary>
<Collection("Device")>
Public Class SQLiteReaderTests

    <Fact>
    Public Sub LibraryItdbParsesIntoTracksAndPlaylists()
        ' MakeDb is called twice on the same file, first with the shared schema and then with this
        ' test's rows. Each call opens its own connection, so the statements add up in one
        ' database.
        Dim itdb As String = DevicePath(TestDevice.Itlp & "Library.itdb")
        MakeDb(itdb, TestDevice.LibraryItdbTables)
        ' Track 1001 is a song with genre 1, which genre_map names Rock. Track 1002 is a podcast
        ' with genre 0, which has no map entry. Each container lists both tracks, with different
        ' physical_order values.
        MakeDb(itdb,
            "INSERT INTO item (pid, media_kind, is_song, is_podcast, year, total_time_ms, track_number, genre_id, title, artist, album, composer) VALUES (1001, 1, 1, 0, 2011, 185000.0, 1, 1, 'Song One', 'Test Artist', 'Test Album', NULL), (1002, 4, 0, 1, 2011, 200000.0, 2, 0, 'Show Two', 'Host', 'Casts', NULL)",
            "INSERT INTO container VALUES (501, 'Test iPhone', 0), (502, 'Favourites', 0)",
            "INSERT INTO item_to_container VALUES (1001, 501, 0), (1002, 501, 1), (1001, 502, 5), (1002, 502, 4)")
        MakeDb(DevicePath(TestDevice.Itlp & "Locations.itdb"), TestDevice.LocationsItdbTables)
        ' Each location is relative to a base location: base 1 resolves under iTunes_Control/Music
        ' and base 4 under Podcasts, as the expected FileSource strings show.
        MakeDb(DevicePath(TestDevice.Itlp & "Locations.itdb"),
            "INSERT INTO location (item_pid, base_location_id, location, file_size) VALUES (1001, 1, 'F00/AAAA.mp3', 12345), (1002, 4, 'BBBB.mp3', 23456)")

        Dim phone As PodObject = ParsedPhone()
        ' Each track is flattened to one string: pid, name/artist/album/genre, the full file path,
        ' the file size and the media kind. The genre of 1002 comes out empty, so an unmapped
        ' genre id gives no name.
        Assert.Equal({"1001 Song One/Test Artist/Test Album/Rock iTunes_Control/Music/F00/AAAA.mp3 12345 " & P2PMEDIATYPE.P2PMEDIATYPE_Music.ToString,
                      "1002 Show Two/Host/Casts/ Podcasts/BBBB.mp3 23456 " & P2PMEDIATYPE.P2PMEDIATYPE_Podcast.ToString},
                     phone.musicLib.Select(Function(t) t.TrackIDNum & " " & String.Join("/", t.Name, t.Artist, t.Album, t.Genre) & " " & t.FileSource & " " & t.byteSize & " " & t.MediaType.ToString))
        ' Playlists follow physical_order and not insertion order: Favourites lists 1002 (order 4)
        ' before 1001 (order 5). Container 501, the one that db_info names as primary, is the
        ' master list and also supplies DeviceName.
        Assert.Equal({"Test iPhone True 1001,1002", "Favourites False 1002,1001"},
                     phone.playlists.Select(Function(p) p.Name & " " & p.isMasterList & " " & String.Join(",", p.trackIDs)))
        Assert.Equal("Test iPhone", phone.DeviceName)

        ' With the container table dropped, the parse must still yield both tracks and simply no
        ' playlists.
        MakeDb(itdb, "DROP TABLE container")
        phone = ParsedPhone()
        Assert.Equal(2, phone.musicLib.Length)
        Assert.Empty(phone.playlists)
    End Sub

    <Fact>
    Public Sub PhotosSqliteAssetsLandInTheirAlbums()
        ' There are two assets, but Z_6ASSETS links only asset 9 to album 1, so the album ends up
        ' with a single photo. Z_PRIMARYKEY maps the album's entity number 2 to the name that
        ' appears in brackets after the title.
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

        ' parseI5DB returns its result directly and has no completion event. The album list can
        ' therefore be checked as soon as LeftOpen returns.
        Assert.Empty(LeftOpen(Sub() Assert.True(New iOS5PhotoDBParser().parseI5DB(phone))))
        Dim album As i5PhotoAlbum = phone.i5PhotoAlbums.Single()
        Assert.Equal("Holiday (Album)", album.title)
        Dim photo As i5PhotoInfo = album.photos.Single()
        ' The path gains a leading slash, the thumbnail index is ZTHUMBNAILINDEX of asset 9 (4),
        ' and the date is compared in the sortable "s" format so that culture plays no part.
        Assert.Equal("IMG_0002 /DCIM/100APPLE/IMG_0002.JPG 4 " & New Date(2019, 6, 1, 11, 0, 0).ToString("s"),
                     photo.title & " " & photo.pathOnDevice & " " & photo.thumbIndex & " " & photo.dateCreated.ToString("s"))
        ' Each photo keeps a reference to the same PodObject it was parsed for.
        Assert.Same(phone, photo.iDevice)
    End Sub

    <Fact>
    Public Sub MediaLibraryParseLeavesNoFileOpen()
        ' A temporary TestDevice builds a two-track MediaLibrary.sqlitedb. Only that file is
        ' copied into the shared device folder before the TestDevice deletes its own folder.
        Using library As New TestDevice(P2PDATABASETYPE.P2PDATABASETYPE_MediaLibrarySqlite)
            File.Copy(Path.Combine(library.Folder, "iTunes_Control/iTunes/MediaLibrary.sqlitedb"), DevicePath("iTunes_Control/iTunes/MediaLibrary.sqlitedb"))
        End Using
        ' The extra item_stats table gives pid 1001 (Song 1) three plays. Song 2 has no row there
        ' and is expected to show 0.
        MakeDb(DevicePath("iTunes_Control/iTunes/MediaLibrary.sqlitedb"), "CREATE TABLE item_stats (item_pid INTEGER, play_count_user INTEGER, user_rating INTEGER)", "INSERT INTO item_stats VALUES (1001, 3, 80)")
        Dim phone As New PodObject With {.isIPhone = True, .iphoneObject = ConnectedDevice(), .MediaDatabaseType = P2PDATABASETYPE.P2PDATABASETYPE_MediaLibrarySqlite}
        Dim parser As New P2PiOS5MediaLibraryParser
        ' The parser reports completion through an event. The wait happens inside LeftOpen, so
        ' open files are sampled only after parsing has finished.
        Dim done As New ManualResetEvent(False)
        AddHandler parser.iOS5MediaLibParseComplete, Sub() done.Set()
        Assert.Empty(LeftOpen(Sub()
                                  parser.initSQLite3Parser(phone)
                                  Assert.True(done.WaitOne(10000))
                              End Sub))
        ' Sorted, so the check does not depend on the order in which tracks come out of the parse.
        Assert.Equal({"Song 1 3", "Song 2 0"}, phone.musicLib.Select(Function(t) t.Name & " " & t.playCount).OrderBy(Function(n) n))
        ' In the TestDevice data, only Song 1 gets artwork_cache_id 1, so exactly one artwork
        ' entry is expected.
        Assert.Equal(1, phone.mediaArtworkInfoDict.Count)
    End Sub

    <Fact>
    Public Sub PhotoDatabaseThumbnailSkipsFormat4032AndLeavesNoFileOpen()
        ' One photo whose first thumbnail is a 32x32 of format 4032, its second a 64x64 of format 4031.
        Dim thumb = Function(id As Integer, side As Integer)
                        ' Builds one image-name child: an mhod of type 2 wrapping an mhni. The
                        ' mhni holds the format id, side * side * 2 bytes, and the side as two
                        ' Shorts, followed by a type-3 mhod with the UTF-16 file name. For side 32
                        ' the size is 2048, which matches the mhif of format 4032.
                        Dim name As Byte() = System.Text.Encoding.Unicode.GetBytes(":Thumbs:F" & id & "_1.ithmb")
                        Return Chunk("mhod", 24, {Nothing, 2S}, Chunk("mhni", 76, {Nothing, 1, id, 0, side * side * 2, 0S, 0S, CShort(side), CShort(side), 0, side * side * 2},
                                                                     Chunk("mhod", 24, {Nothing, 3S}, name.Length, 2, 0, name)))
                    End Function
        ' Three mhsd sections: type 1 holds the single mhii with both thumbnails, type 2 an empty
        ' album list, and type 3 the file list declaring formats 4032 and 4031.
        File.WriteAllBytes(DevicePath("Photos/Photo Database"), Chunk("mhfd", 132, {Nothing, 0, 2, 3},
            Chunk("mhsd", 96, {Nothing, 1}, Chunk("mhli", 92, {1}, Chunk("mhii", 152, {Nothing, 2, 100, 0L, 0, 0, 0, 0, 0, 0}, thumb(4032, 32), thumb(4031, 64)))),
            Chunk("mhsd", 96, {Nothing, 2}, Chunk("mhla", 92, {0})),
            Chunk("mhsd", 96, {Nothing, 3}, Chunk("mhlf", 92, {2}, Chunk("mhif", 124, {Nothing, 0, 4032, 2048}), Chunk("mhif", 124, {Nothing, 0, 4031, 8192})))))
        Dim phone As New PodObject With {.isIPhone = True, .iphoneObject = ConnectedDevice(), .MediaDatabaseType = P2PDATABASETYPE.P2PDATABASETYPE_iTunesDB}
        Dim parser As New PhotoDBParser
        Dim done As New ManualResetEvent(False)
        AddHandler parser.parseComplete, Sub() done.Set()
        Assert.Empty(LeftOpen(Sub()
                                  parser.parseAndLoadPhotoDB(phone)
                                  Assert.True(done.WaitOne(10000))
                              End Sub))
        ' Both correlation ids come out as 4031, so the format-4032 thumbnail is never picked even
        ' though it is listed first.
        Assert.Equal(4031, phone.photoDB.imageFormat.largeCorrelationID)
        Assert.Equal(4031, phone.photoDB.imageFormat.smallCorrelationID)
    End Sub

    <Fact>
    Public Sub ArtworkDBGivesAnITunesDBTrackItsArtworkByDbidAndIsClosed()
        ' The one-track iTunesDB from TestDevice gives Song 1 the dbid 7000 + 1 = 7001. Only that
        ' file is copied out before the temporary folder is deleted.
        Using ipod As New TestDevice(P2PDATABASETYPE.P2PDATABASETYPE_iTunesDB, 1)
            File.Copy(Path.Combine(ipod.Folder, "iTunes_Control/iTunes/iTunesDB"), DevicePath("iTunes_Control/iTunes/iTunesDB"))
        End Using
        ' The artwork of Song 1 (dbid 7001): an 8x8 image of format 1055, all blue, in F1055_1.ithmb.
        Dim name As Byte() = System.Text.Encoding.Unicode.GetBytes(":F1055_1.ithmb")
        ' The 64-bit field 7001L in the mhii is the dbid of the track that the artwork belongs to.
        ' Its mhni declares 128 bytes, which is 8 x 8 pixels at two bytes each, stored in the
        ' named file.
        File.WriteAllBytes(DevicePath("iTunes_Control/Artwork/ArtworkDB"), Chunk("mhfd", 132, {Nothing, 0, 2, 3},
            Chunk("mhsd", 96, {Nothing, 1}, Chunk("mhli", 92, {1}, Chunk("mhii", 152, {Nothing, 1, 100, 7001L, 0, 0, 0, 0, 0, 0},
                Chunk("mhod", 24, {Nothing, 2S}, Chunk("mhni", 76, {Nothing, 1, 1055, 0, 128, 0S, 0S, 8S, 8S, 0, 128}, Chunk("mhod", 24, {Nothing, 3S}, name.Length, 2, 0, name)))))),
            Chunk("mhsd", 96, {Nothing, 2}, Chunk("mhla", 92, {0})),
            Chunk("mhsd", 96, {Nothing, 3}, Chunk("mhlf", 92, {1}, Chunk("mhif", 124, {Nothing, 0, 1055, 128})))))
        ' The pair &H1F, &H80 repeated 64 times gives 128 bytes: one little-endian 16-bit value
        ' &H801F per pixel. The assertion expects it to read back as opaque blue.
        File.WriteAllBytes(DevicePath("iTunes_Control/Artwork/F1055_1.ithmb"), Enumerable.Repeat(New Byte() {&H1F, &H80}, 64).SelectMany(Function(b) b).ToArray())
        Dim phone As New PodObject With {.isIPhone = True, .iphoneObject = ConnectedDevice(), .MediaDatabaseType = P2PDATABASETYPE.P2PDATABASETYPE_iTunesDB}
        ' One AutoResetEvent serves both parsers. It resets after each successful wait, so the
        ' second WaitOne needs a fresh signal from the artwork scan.
        Dim scanner As New DBScanner, artwork As New ArtworkDBParser, done As New AutoResetEvent(False)
        AddHandler scanner.iTunesDBParseComplete, Sub() done.Set()
        AddHandler artwork.artworkDBScanComplete, Sub() done.Set()
        ' The iTunesDB is parsed and awaited first, so musicLib already holds the single track
        ' whose artwork is looked up at the end.
        scanner.parseITunesDB(phone)
        Assert.True(done.WaitOne(10000))
        Assert.Empty(LeftOpen(Sub()
                                  artwork.parseAlbumArtDatabase(phone)
                                  Assert.True(done.WaitOne(10000))
                              End Sub))
        Assert.Equal(Color.FromArgb(255, 0, 0, 255), CType(ArtworkMethods.getAlbumArtImage(phone.musicLib.Single(), phone), Bitmap).GetPixel(7, 7))
    End Sub

    <Fact>
    Public Sub TrackArtworkFileFillsThePreviewThumbnail()
        Using art As New Bitmap(8, 8), stream As New FileStream(DevicePath("Purchases/Art.jpg"), FileMode.Create)
            art.Save(stream, Imaging.ImageFormat.Jpeg)
        End Using
        Dim phone As New PodObject With {.isIPhone = True, .iphoneObject = ConnectedDevice()}
        Dim track As New PodMusicTrack(phone, P2PDATABASETYPE.P2PDATABASETYPE_PurchasesFolder) With {.artworkFilePath = "/Purchases/Art.jpg"}
        ' thumbImage is shared state. Clearing it first lets the Assert.Same below prove that this
        ' call set it.
        AlbumArtManager.thumbImage = Nothing
        Dim image As Image = AlbumArtManager.getAlbumArtForTrack(track, phone, True)
        Assert.Equal(New Size(8, 8), image.Size)
        Assert.Same(image, AlbumArtManager.thumbImage)
        ' A device that is gone by the time the thumbnail thread runs gives no artwork.
        Assert.Null(AlbumArtManager.getAlbumArtForTrack(track, Nothing, True))
    End Sub

    <Fact>
    Public Sub LibraryLocationsKeepPlusSignsAndHashes()
        Dim xml As String = Path.Combine(NewFolder(), "iTunes Music Library.xml")
        ' The Location is a file URL: %20 and %23 must decode to a space and "#". The "+" must
        ' stay literal and not turn into a space as in form encoding.
        Call <plist version="1.0"><dict><key>Music Folder</key><string>file://localhost/music/</string><key>Tracks</key><dict><key>7</key><dict>
                 <key>Track ID</key><integer>7</integer><key>Name</key><string>Track #1</string>
                 <key>Location</key><string>file://localhost/music/AC+DC/Track%20%231.mp3</string>
             </dict></dict></dict></plist>.Save(xml)
        ' The reader returns nested dictionaries keyed by the plist keys, and the localhost URL
        ' becomes a plain path.
        Assert.Equal("/music/AC+DC/Track #1.mp3", iTunesXMLreader.loadITunesMusicLibrary(xml)("Tracks")("7")("Location"))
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
        ' The images database holds only an empty ABThumbnailImage table, so no person has a
        ' picture.
        MakeDb(addressBook, AddressBookSql)
        MakeDb(images, "CREATE TABLE ABThumbnailImage (record_id INTEGER, format INTEGER, data BLOB)")

        Using explorer As New AddressBookBackupExplorer
            explorer.parseAddressbook(addressBook, images)
            Dim groups As DataGridView = Grid(explorer, "dg_Groups"), persons As DataGridView = Grid(explorer, "dg_Persons")
            ' The group grid shows an ALL entry ahead of the stored groups.
            Assert.Equal({"ALL", "Friends"}, groups.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value))
            ' Selecting the group row filters the person grid down to that group's one member.
            groups.Rows(0).Selected = False
            groups.Rows(1).Selected = True
            Assert.Equal({"Anna Smith"}, persons.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value))
            ' Selecting the person fills the details grid in order: the phone with its label
            ' unwrapped from "_$!<...>!$_", the address parts named by ABMultiValueEntryKey, then
            ' birthday and note. The birthday is built with CStr, so the expected text follows the
            ' current culture.
            persons.Rows(0).Selected = True
            Assert.Equal({"Mobile +1 (555) 123-0001", "Street 1 Main St", "City Springfield", "Birthday " & CStr(New Date(1980, 5, 17)), "Note likes tea"},
                         Grid(explorer, "dg_details").Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value & " " & r.Cells(1).Value))
        End Using

        ' The lookup is called on the class after the explorer has been disposed, so the parsed
        ' persons outlive the form. The bare digits 5551230002 find the number stored with dashes.
        Dim card As String = File.ReadAllText(AddressBookBackupExplorer.abPersonWithPhoneNumber("5551230002").vCardAsFilePath)
        ' Each expected field ends in vbCrLf, so a whole vCard line is matched and not just a
        ' prefix.
        Assert.Contains("FN:Bob Jones" & vbCrLf, card)
        Assert.Contains("ORG:Acme" & vbCrLf, card)
        Assert.Contains("TEL:555-123-0002" & vbCrLf, card)
    End Sub

    ''' <summary>
    ''' Created once per run. It also serves as the lock object that guards device.
    ''' </summary>
    Private Shared ReadOnly deviceFolder As String = NewFolder()
    ''' <summary>
    ''' The connection shared by every test in the class. It is set only inside the lock in
    ''' ConnectedDevice.
    ''' </summary>
    Private Shared device As IDeviceLibrary.IDIDevice

    ''' <summary>The local file behind a path of the device the stand-in serves.</summary>
    Private Shared Function DevicePath(devicePathName As String) As String
        ' Creates the parent folders, so tests can write nested device paths directly.
        Dim local As String = Path.Combine(deviceFolder, devicePathName)
        Directory.CreateDirectory(Path.GetDirectoryName(local))
        Return local
    End Function

    ''' <summary>Connects to the stand-in once, the way iPhoneManager does.</summary>
    Private Shared Function ConnectedDevice() As IDeviceLibrary.IDIDevice
        ' The lock lets concurrent first calls end up with one connection, instead of each
        ' creating its own manager.
        SyncLock deviceFolder
            If device Is Nothing Then
                Dim connected As New ManualResetEvent(False)
                Dim args As IDeviceLibrary.ConnectEventArgs = Nothing
                ' Set before the manager is created, so that the device it announces serves
                ' deviceFolder.
                Environment.SetEnvironmentVariable("PHONETOPC_DEVICE_DIR", deviceFolder)
                ' The first handler stores the event arguments and releases the wait below. The
                ' second handler does nothing.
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
        ' initSQLite3Parser returns before parsing is done. SQLite3ParseComplete marks the end, so
        ' the PodObject is read only after the wait.
        parser.initSQLite3Parser(phone)
        Assert.True(done.WaitOne(10000))
        Return phone
    End Function

    Private Shared Function Grid(explorer As Control, name As String) As DataGridView
        ' Find also searches nested controls, and Single fails the test if the name is missing or
        ' appears twice.
        Return CType(explorer.Controls.Find(name, True).Single(), DataGridView)
    End Function

    Private Shared Function NewFolder() As String
        ' A random name under the temp path, which is also the tree that LeftOpen watches.
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    ''' <summary>
    ''' A record of the device's binary databases: its tag, header length and fields (Nothing stands for
    ''' the record's total length), zeros up to the header length, then the children.
    ''' </summary>
    Private Shared Function Chunk(tag As String, headerLength As Integer, fields As Object(), ParamArray children As Object()) As Byte()
        ' The body is written first, so its length is known when a Nothing field is turned into
        ' the total length. Each value is written by the overload for its runtime type: Integer as
        ' 4 bytes, Short as 2, Long as 8 and Byte() as raw bytes.
        Using body As New MemoryStream(), header As New MemoryStream(), writer As New BinaryWriter(body), headerWriter As New BinaryWriter(header)
            For Each child In children : writer.Write(child) : Next
            headerWriter.Write(System.Text.Encoding.ASCII.GetBytes(tag))
            headerWriter.Write(headerLength)
            ' A Nothing field becomes headerLength plus the body length, boxed as an Integer so it
            ' takes 4 bytes. For example, an mhod with header 24 and no children records 24.
            For Each field In fields : headerWriter.Write(If(field, headerLength + CInt(body.Length))) : Next
            ' Zero-pads the header up to headerLength. For mhfd, 4 tag + 4 length + 16 field bytes
            ' leave 108 zeros. If the fields go past headerLength, the array bound becomes invalid
            ' and the call throws.
            headerWriter.Write(New Byte(headerLength - CInt(header.Length) - 1) {})
            Return header.ToArray().Concat(body.ToArray()).ToArray()
        End Using
    End Function

    ''' <summary>
    ''' readlink from libc returns the byte count of the link target, or -1, and adds no terminating
    ''' NUL.
    ''' </summary>
    <DllImport("libc")>
    Private Shared Function readlink(path As String, buffer As Byte(), size As IntPtr) As IntPtr
    End Function

    ''' <summary>Runs the action and returns the files under the temp folder that it left open in this process.</summary>
    Private Shared Function LeftOpen(action As Action) As String()
        ' Each entry under /proc/self/fd is resolved to the path it points at. Unreadable ones
        ' become empty strings, and only paths under the temp folder are kept.
        Dim openFiles = Function() Directory.GetFileSystemEntries("/proc/self/fd").Select(Function(fd)
                                                                                             Dim target(4095) As Byte
                                                                                             Dim length As Integer = readlink(fd, target, New IntPtr(target.Length)).ToInt32()
                                                                                             Return If(length > 0, System.Text.Encoding.UTF8.GetString(target, 0, length), "")
                                                                                         End Function).Where(Function(f) f.StartsWith(Path.GetTempPath())).ToArray()
        ' A collection closes leaked files through their finalizers: one is run first, so that the
        ' action is less likely to need one before its leaks are seen.
        GC.Collect()
        ' Waits until the finalizers queued by that collection have run, so the baseline no longer
        ' holds files they close.
        GC.WaitForPendingFinalizers()
        Dim before As String() = openFiles()
        action()
        ' Except drops the paths that were already open before the action, so only newly left-open
        ' files are reported, each once.
        Return openFiles().Except(before).ToArray()
    End Function

    Friend Shared Sub MakeDb(file As String, ParamArray statements As String())
        ' Each call opens and closes its own connection, so statements from several calls build up
        ' one file and no handle stays open for LeftOpen to see.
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
