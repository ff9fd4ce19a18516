Imports System.Drawing
Imports System.Text

''' <summary>
''' Builds in a temp dir the folder of an iPhone that the device stand-in serves: a music database
''' of the kind asked for with tracks "Song 1".."Song n" (Test Artist, Test Album, odd ones Rock,
''' even ones Jazz; tiny MP3 files whose byte 10 is the track's number; Song 1 has artwork where
''' the kind keeps it) and the playlist "Test iPhone" holding them last to first (none when
''' n = 0); DCIM photos IMG_0001/2.JPG, a DCIM video IMG_0003.MOV and, if asked, Photos.sqlite with
''' the album "Holiday" holding IMG_0002, whose green thumbnail is the first of 120x120.ithmb. Dispose deletes the folder.
''' </summary>
Friend Class TestDevice
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets its own random temp folder, which Dispose removes.
    ''' </summary>
    Public ReadOnly Folder As String = NewFolder()

    Public Sub New(kind As P2PDATABASETYPE, Optional tracks As Integer = 2, Optional photosSqlite As Boolean = False)
        ' With tracks = 0 the id list is empty: the schemas are still written but hold no track
        ' rows.
        Dim ids As Integer() = Enumerable.Range(1, tracks).ToArray()
        For Each i In ids
            ' 834 bytes: two frames of 417 bytes, each starting with the same four header bytes,
            ' with the track number at offsets 10 and 427.
            Dim mp3 As Byte() = New Byte(833) {}
            For f = 0 To 417 Step 417 : mp3(f) = &HFF : mp3(f + 1) = &HFB : mp3(f + 2) = &H90 : mp3(f + 3) = &H64 : mp3(f + 10) = CByte(i) : Next
            Write("iTunes_Control/Music/F00/S" & i & ".mp3", mp3)
        Next
        ' Builds one SQL tuple per track and joins them with commas. {0} is the track number, {1}
        ' the pid 1000 + i, {2} the genre name, {3} Millis(i), {4} the file size 1000 * i, and {5}
        ' tracks - i. For i = 1 of 2 that gives pid 1001, Rock, 181000 ms, size 1000 and order 1.
        Dim values = Function(format As String) String.Join(", ", ids.Select(Function(i) String.Format(format, i, 1000 + i, If(i Mod 2 = 1, "Rock", "Jazz"), Millis(i), 1000 * i, tracks - i)))
        If kind = P2PDATABASETYPE.P2PDATABASETYPE_MediaLibrarySqlite Then
            ' The artwork file holds one PNG at offset 0. The artwork_info row takes its length
            ' from the actual encoded size.
            Dim art As Byte() = Picture(Imaging.ImageFormat.Png)
            Write("iTunes_Control/iTunes/MediaLibrary-artwork.data", art)
            Sql("iTunes_Control/iTunes/MediaLibrary.sqlitedb",
                "CREATE TABLE item (item_pid INTEGER, item_artist_pid INTEGER, album_pid INTEGER, composer_pid INTEGER, base_location_id INTEGER, location_kind_id INTEGER, media_type INTEGER, category_id INTEGER, track_number INTEGER, disc_number INTEGER, genre_id INTEGER)",
                "CREATE TABLE item_extra (item_pid INTEGER, title TEXT, location TEXT, media_kind INTEGER, artwork_cache_id INTEGER, total_time_ms INTEGER, date_created INTEGER, file_size INTEGER, year INTEGER)",
                "CREATE TABLE item_artist (item_artist_pid INTEGER, item_artist TEXT)", "INSERT INTO item_artist VALUES (11, 'Test Artist')",
                "CREATE TABLE album (album_pid INTEGER, album TEXT)", "INSERT INTO album VALUES (21, 'Test Album')",
                "CREATE TABLE genre (genre_id INTEGER, genre TEXT)", "INSERT INTO genre VALUES (1, 'Rock'), (2, 'Jazz')",
                "CREATE TABLE composer (composer_pid INTEGER, composer TEXT)", "CREATE TABLE lyrics (item_pid INTEGER, lyrics TEXT)",
                "CREATE TABLE base_location (base_location_id INTEGER, path TEXT)", "INSERT INTO base_location VALUES (1, 'iTunes_Control/Music/F00')",
                "CREATE TABLE location_kind (location_kind_id INTEGER, kind TEXT)", "INSERT INTO location_kind VALUES (1, 'MPEG audio file')",
                "CREATE TABLE container (container_pid INTEGER, name TEXT, is_hidden INTEGER)",
                "CREATE TABLE container_items (container_pid INTEGER, item_pid_data BLOB)",
                "CREATE TABLE db_info (primary_container_pid INTEGER)", "INSERT INTO db_info VALUES (501)",
                "CREATE TABLE artwork_info (cache_id INTEGER, format_id INTEGER, length INTEGER, offset INTEGER, extra_length INTEGER, sub_rect_width INTEGER, sub_rect_height INTEGER, sub_rect_origin_x INTEGER, sub_rect_origin_y INTEGER)",
                "INSERT INTO artwork_info VALUES (1, 268500717, " & art.Length & ", 0, 0, 8, 8, 0, 0)")
            ' Rows are inserted only when there are tracks, since values() would otherwise give an
            ' empty VALUES list and invalid SQL.
            If tracks > 0 Then
                ' "2 - {0} % 2" is evaluated by SQLite as 2 - (i % 2): genre 1 for odd tracks and
                ' 2 for even. "{0} = 1" gives artwork_cache_id 1 only to Song 1. item_pid_data
                ' packs the pids from last to first as 8-byte values in BitConverter's order; for
                ' example, 1002 becomes EA03000000000000 on a little-endian host.
                Sql("iTunes_Control/iTunes/MediaLibrary.sqlitedb",
                    "INSERT INTO item VALUES " & values("({1}, 11, 21, 0, 1, 1, 8, 0, {0}, 1, 2 - {0} % 2)"),
                    "INSERT INTO item_extra VALUES " & values("({1}, 'Song {0}', 'S{0}.mp3', 1, {0} = 1, {3}, 340000000, {4}, 2011)"),
                    "INSERT INTO container VALUES (501, 'Test iPhone', 0)",
                    "INSERT INTO container_items VALUES (501, X'" & String.Concat(ids.Reverse().Select(Function(i) BitConverter.ToString(BitConverter.GetBytes(1000L + i)).Replace("-", ""))) & "')")
            End If
        ElseIf kind = P2PDATABASETYPE.P2PDATABASETYPE_iTunesLibraryItlp Then
            ' The schemas go into Library.itdb and Locations.itdb separately, as two files inside
            ' the .itlp folder.
            Sql(Itlp & "Library.itdb", LibraryItdbTables)
            Sql(Itlp & "Locations.itdb", LocationsItdbTables)
            If tracks > 0 Then
                ' physical_order is tracks - i, so the last song gets 0 and the playlist reads
                ' last to first.
                Sql(Itlp & "Library.itdb",
                    "INSERT INTO item (pid, media_kind, is_song, year, total_time_ms, track_number, genre_id, title, artist, album) VALUES " & values("({1}, 1, 1, 2011, {3}.0, {0}, 2 - {0} % 2, 'Song {0}', 'Test Artist', 'Test Album')"),
                    "INSERT INTO container VALUES (501, 'Test iPhone', 0)",
                    "INSERT INTO item_to_container VALUES " & values("({1}, 501, {5})"))
                ' The paths are relative to base location 1, which is iTunes_Control/Music, so
                ' they point at the MP3s written above.
                Sql(Itlp & "Locations.itdb", "INSERT INTO location (item_pid, base_location_id, location, file_size) VALUES " & values("({1}, 1, 'F00/S{0}.mp3', {4})"))
            End If
        Else
            ' Any other kind gets the binary iTunesDB built below.
            Write("iTunes_Control/iTunes/iTunesDB", ITunesDB(ids))
        End If
        Write("DCIM/100APPLE/IMG_0001.JPG", Picture(Imaging.ImageFormat.Jpeg))
        Write("DCIM/100APPLE/IMG_0002.JPG", Picture(Imaging.ImageFormat.Jpeg))
        Write("DCIM/100APPLE/IMG_0003.MOV", Encoding.ASCII.GetBytes("not really a movie"))
        If photosSqlite Then
            ' One 28828-byte thumbnail record: 120 x 120 RGB555 pixels, all green (&H03E0), and 28 trailing bytes.
            Write("PhotoData/Thumbnails/120x120.ithmb", Enumerable.Range(0, 28828).Select(Function(b) If(b >= 28800, 0, If(b Mod 2 = 0, &HE0, &H3))).Select(Function(b) CByte(b)).ToArray())
            ' The same album as in the Photos.sqlite test, except that asset 9 uses thumbnail
            ' index 0, the first record of the ithmb file.
            Sql("PhotoData/Photos.sqlite",
                "CREATE TABLE ZGENERICASSET (Z_PK INTEGER, ZTITLE TEXT, ZDIRECTORY TEXT, ZFILENAME TEXT, ZDATECREATED REAL, ZTHUMBNAILINDEX INTEGER)",
                "INSERT INTO ZGENERICASSET VALUES (9, 'IMG_0002', 'DCIM/100APPLE', 'IMG_0002.JPG', 581079600, 0)",
                "CREATE TABLE ZGENERICALBUM (Z_PK INTEGER, Z_ENT INTEGER, ZKIND INTEGER, ZTITLE TEXT, ZKEYASSET INTEGER, Z11_KEYASSET INTEGER)",
                "INSERT INTO ZGENERICALBUM VALUES (1, 2, 2, 'Holiday', 9, 9)",
                "CREATE TABLE Z_PRIMARYKEY (Z_ENT INTEGER, Z_NAME TEXT)", "INSERT INTO Z_PRIMARYKEY VALUES (2, 'Album')",
                "CREATE TABLE Z_6ASSETS (Z_6ALBUMS INTEGER, Z_11ASSETS INTEGER)", "INSERT INTO Z_6ASSETS VALUES (1, 9)")
        End If
    End Sub

    ''' <summary>Song 2 lasts 10:05, so as text its time sorts before the 3:00 plus i seconds of the others.</summary>
    Private Shared Function Millis(i As Integer) As Integer
        ' For example, Song 1 gives 181000 ms and Song 3 gives 183000 ms, while Song 2 gives
        ' 605000 ms.
        Return If(i = 2, 605000, 180000 + i * 1000)
    End Function

    ''' <summary>
    ''' Ends in a slash, so file names can be appended to it directly.
    ''' </summary>
    Friend Const Itlp As String = "iTunes_Control/iTunes/iTunes Library.itlp/"

    ''' <summary>The tables of Library.itdb as iTunes writes them (the columns read here), with its genres Rock (1) and Jazz (2).</summary>
    Friend Shared ReadOnly LibraryItdbTables As String() = {
        "CREATE TABLE item (pid INTEGER NOT NULL, media_kind INTEGER, is_song INTEGER DEFAULT 0, is_audio_book INTEGER DEFAULT 0, is_music_video INTEGER DEFAULT 0, is_movie INTEGER DEFAULT 0, is_tv_show INTEGER DEFAULT 0, is_ringtone INTEGER DEFAULT 0, is_podcast INTEGER DEFAULT 0, year INTEGER DEFAULT 0, total_time_ms REAL DEFAULT 0, track_number INTEGER DEFAULT 0, genre_id INTEGER DEFAULT 0, title TEXT, artist TEXT, album TEXT, composer TEXT, PRIMARY KEY (pid))",
        "CREATE TABLE genre_map (id INTEGER NOT NULL, genre TEXT NOT NULL UNIQUE, PRIMARY KEY (id))", "INSERT INTO genre_map VALUES (1, 'Rock'), (2, 'Jazz')",
        "CREATE TABLE container (pid INTEGER NOT NULL, name TEXT, is_hidden INTEGER DEFAULT 0, PRIMARY KEY (pid))",
        "CREATE TABLE item_to_container (item_pid INTEGER, container_pid INTEGER, physical_order INTEGER)",
        "CREATE TABLE db_info (pid INTEGER NOT NULL, primary_container_pid INTEGER, PRIMARY KEY (pid))", "INSERT INTO db_info VALUES (1, 501)"}

    ''' <summary>The tables of Locations.itdb as iTunes writes them, with their base locations.</summary>
    Friend Shared ReadOnly LocationsItdbTables As String() = {
        "CREATE TABLE location (item_pid INTEGER NOT NULL, sub_id INTEGER NOT NULL DEFAULT 0, base_location_id INTEGER DEFAULT 0, location_type INTEGER, location TEXT, extension INTEGER, kind_id INTEGER DEFAULT 0, date_created INTEGER DEFAULT 0, file_size INTEGER DEFAULT 0, PRIMARY KEY (item_pid, sub_id))",
        "CREATE TABLE base_location (id INTEGER NOT NULL, path TEXT NOT NULL, PRIMARY KEY (id))",
        "INSERT INTO base_location VALUES (1, 'iTunes_Control/Music'), (4, 'Podcasts'), (6, 'iTunes_Control/Ringtones')"}

    ''' <summary>The iTunes library XML that the iTunes stand-in names: it holds "Song 2" of Test Artist / Test Album.</summary>
    Public Shared Function ITunesLibraryXml() As String
        ' Each call writes to a new folder, so callers never share the file.
        Dim xml As String = Path.Combine(NewFolder(), "iTunes Music Library.xml")
        Dim library = <plist version="1.0"><dict><key>Tracks</key><dict><key>7</key><dict>
                          <key>Track ID</key><integer>7</integer><key>Name</key><string>Song 2</string>
                          <key>Artist</key><string>Test Artist</string><key>Album</key><string>Test Album</string>
                          <key>Persistent ID</key><string>00000000000000A7</string>
                          <key>Location</key><string>file://localhost/music/Song%202.mp3</string>
                      </dict></dict></dict></plist>
        library.Save(xml)
        Return xml
    End Function

    Public Shared Function NewFolder() As String
        ' Creates a random folder under the temp path and returns its full path.
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    ''' <summary>The local file behind a path of the device.</summary>
    Private Function Local(devicePath As String) As String
        ' Creates the parent folders, so Sql and Write can take nested device paths.
        Dim file As String = Path.Combine(Folder, devicePath)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Return file
    End Function

    Public Sub Sql(devicePath As String, ParamArray statements As String())
        ' Uses the test class's MakeDb, so each call adds its statements through a fresh
        ' connection.
        SQLiteReaderTests.MakeDb(Local(devicePath), statements)
    End Sub

    Private Sub Write(devicePath As String, data As Byte())
        File.WriteAllBytes(Local(devicePath), data)
    End Sub

    Private Shared Function Picture(format As Imaging.ImageFormat) As Byte()
        ' An 8x8 bitmap cleared to red and encoded in the requested format.
        Using bitmap As New Bitmap(8, 8), stream As New MemoryStream()
            Graphics.FromImage(bitmap).Clear(Color.Red)
            bitmap.Save(stream, format)
            Return stream.ToArray()
        End Using
    End Function

    ' iTunesDB: mhbd > mhsd 1 > mhlt > mhit (+ string mhods; dbid 7000 + n) per track; mhsd 2 > mhlp > master mhyp (+ name mhod) > mhip per track.
    Private Shared Function ITunesDB(ids As Integer()) As Byte()
        Dim db As New List(Of Byte)
        ' After the tag and size, the arguments come in offset and value pairs. In every record
        ' here, offset 4 holds the record's own header size.
        db.AddRange(Record("mhbd", 104, 4, 104, &HC, 1, &H10, &H19, &H14, 2))
        db.AddRange(Record("mhsd", 96, 4, 96, &HC, 1))
        ' The mhlt holds the track count at offset 8, which is zero when there are no tracks.
        db.AddRange(Record("mhlt", 92, 4, 92, 8, ids.Length))
        For Each i In ids
            Dim mhods As Byte() = {Text(1, "Song " & i), Text(2, ":iTunes_Control:Music:F00:S" & i & ".mp3"), Text(3, "Test Album"), Text(4, "Test Artist"),
                                   Text(5, If(i Mod 2 = 1, "Rock", "Jazz")), Text(6, "MPEG audio file")}.SelectMany(Function(b) b).ToArray()
            ' Offset 8 holds the header size plus the string mhods, &H10 holds the id 1000 + i
            ' that the playlist items point to, and &H68 holds a value that needs the full
            ' unsigned 32 bits.
            db.AddRange(Record("mhit", &H184, 4, &H184, 8, &H184 + mhods.Length, &HC, 6, &H10, 1000 + i, &H24, 1000 * i, &H28, Millis(i),
                               &H2C, i, &H34, 2011, &H68, 3600000000L, &H70, 7000 + i, &HD0, 1))
            db.AddRange(mhods)
        Next
        db.AddRange(Record("mhsd", 96, 4, 96, &HC, 2))
        ' The count at offset 8 is 1 only when there are tracks. With none, no mhyp follows.
        db.AddRange(Record("mhlp", 92, 4, 92, 8, If(ids.Length > 0, 1, 0)))
        If ids.Length > 0 Then
            db.AddRange(Record("mhyp", 108, 4, 108, &HC, 1, &H10, ids.Length, &H14, 1))
            db.AddRange(Text(1, "Test iPhone"))
            ' One item per track in reverse order, each pointing at the id 1000 + i, so this
            ' playlist also runs last to first.
            For Each i In ids.Reverse() : db.AddRange(Record("mhip", 76, 4, 76, 8, 76, &H18, 1000 + i)) : Next
        End If
        Return db.ToArray()
    End Function

    ''' <summary>A record of the given size holding its tag and, at each offset, the 32-bit value that follows it.</summary>
    Private Shared Function Record(tag As String, size As Integer, ParamArray offsetsAndValues As Long()) As Byte()
        ' Bytes that are not set stay zero. Each value is narrowed to UInt32 and copied in
        ' BitConverter's order; anything above 32 bits would overflow and throw.
        Dim b(size - 1) As Byte
        Encoding.ASCII.GetBytes(tag).CopyTo(b, 0)
        For i = 0 To offsetsAndValues.Length - 1 Step 2
            BitConverter.GetBytes(CUInt(offsetsAndValues(i + 1))).CopyTo(b, CInt(offsetsAndValues(i)))
        Next
        Return b
    End Function

    Private Shared Function Text(type As Integer, s As String) As Byte()
        Dim utf16 As Byte() = Encoding.Unicode.GetBytes(s)
        ' A 40-byte mhod header: the total length at 8, the type at &HC, and the UTF-16 byte count
        ' at &H1C, followed by the string. For example, "Song 1" is 12 bytes, giving a total of
        ' 52.
        Return Record("mhod", 40, 4, 24, 8, 40 + utf16.Length, &HC, type, &H18, 1, &H1C, utf16.Length).Concat(utf16).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Deletes the folder and everything written under it.
        Directory.Delete(Folder, True)
    End Sub

End Class
