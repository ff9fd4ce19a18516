' Reads a device's media library SQLite database on a worker thread and turns it into the track
' list, playlists and artwork index stored on a PodObject. initSQLite3Parser stores the device in
' thisIPod and starts sqlite3ParseThreadStart. That method first builds a dictionary of tracks
' keyed by item_pid. A chain of lookup methods then fills in names, paths, stats and flags, each
' opening its own connection and reading one whole table. Ringtones and purchases are merged in
' afterwards, playlists and artwork info are loaded, and iOS5MediaLibParseComplete is raised. The
' raw item load must come first, because every later step only updates tracks already in the
' dictionary.
Option Compare Text
Option Explicit On

Imports System.Data.SQLite
Imports System.IO
''' <summary>
''' One instance works on one device at a time. The worker thread reads the thisIPod field directly
''' rather than a copy, so calling initSQLite3Parser again during a parse also changes the device
''' the running thread writes to.
''' </summary>
Public Class P2PiOS5MediaLibraryParser



#Region "AutoParse Starter"
    ''' <summary>
    ''' Raised on the worker thread at the very end of sqlite3ParseThreadStart, so handlers run off
    ''' the caller's thread. It is not raised when the thread exits early because the database file
    ''' is missing.
    ''' </summary>
    Public Event iOS5MediaLibParseComplete()


    ''' <summary>
    ''' Device being parsed. It is set before the thread starts and receives the results: musicLib,
    ''' playlists, mediaArtworkInfoDict and DeviceName.
    ''' </summary>
    Dim thisIPod As PodObject


    ''' <summary>
    ''' Returns as soon as the thread has started. Results only become available through thisIPod
    ''' once iOS5MediaLibParseComplete fires.
    ''' </summary>
    Public Sub initSQLite3Parser(ByRef thisIPodObj As PodObject)
        thisIPod = thisIPodObj
        ' IsBackground is left at its default of False, so the process stays alive until the parse
        ' thread finishes.
        Dim iosDBParseThread As New Threading.Thread(AddressOf sqlite3ParseThreadStart)
        iosDBParseThread.Name = "sqlite3ParseThreadStart"
        iosDBParseThread.Start()

    End Sub
#End Region

#Region "Database Conversions"

    ''' <summary>
    ''' This thread does the actually parsing of the Sqlite database.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub sqlite3ParseThreadStart()
        LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "***Started iOS5 DB Parse******")

        ' An iPhone's database is copied to a local temporary file first. Any other device is read
        ' in place from its mounted drive, inside the Library.itlp folder.
        Dim iPhoneDatabasePath As String
        If thisIPod.isIPhone Then
            iPhoneDatabasePath = iPhoneImporter.loadTempFileFromDevice("/iTunes_Control/iTunes/MediaLibrary.sqlitedb", thisIPod.iphoneObject, 0, False)
        Else
            Dim libLibPath As String = Path.Combine(thisIPod.driveInfo.Name, "iPod_Control\iTunes\iTunes Library.itlp")
            iPhoneDatabasePath = Path.Combine(libLibPath, "Library.itdb")
        End If

        ' Both exits return without raising the completion event, so a listener waiting on it gets
        ' no signal.
        If iPhoneDatabasePath Is Nothing Then
            Exit Sub
        ElseIf Not File.Exists(iPhoneDatabasePath) Then
            Exit Sub
        End If
        Dim INT_trackDict As Dictionary(Of Long, PodMusicTrack)
        ' A failure while loading the item table is logged and replaced by an empty dictionary.
        ' Ringtones and purchases can still produce a track list after such a failure.
        Try
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Getting library items...")
            INT_trackDict = getRawLibraryItems(iPhoneDatabasePath)
        Catch ex As Exception
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "**ERROR LOADING DB**  " & ex.ToString)
            INT_trackDict = New Dictionary(Of Long, PodMusicTrack)
        End Try

        'sometimes hidden library files contain nothing.
        If INT_trackDict.Count > 0 Then
            ' Order matters here: getItemExtras fills fileNameOnDevice, and getBaseLocation needs
            ' that value to build FileSource. None of these steps sits inside a Try here, so an
            ' exception from any of them ends the thread before the event is raised.
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Getting item extras...")
            getItemExtras(iPhoneDatabasePath, INT_trackDict)
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Getting item artists...")
            getItemArtist(iPhoneDatabasePath, INT_trackDict)
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Getting item albums...")
            getItemAlbum(iPhoneDatabasePath, INT_trackDict)
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Getting item genres...")
            getItemGenre(iPhoneDatabasePath, INT_trackDict)
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Getting item composers...")
            getItemComposer(iPhoneDatabasePath, INT_trackDict)
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Getting item lyrics...")
            getItemLyrics(iPhoneDatabasePath, INT_trackDict)
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Getting item stats...")
            getItemStats(iPhoneDatabasePath, INT_trackDict)
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Getting item locations...")
            getBaseLocation(iPhoneDatabasePath, INT_trackDict)
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Getting item kinds...")
            getLocationKind(iPhoneDatabasePath, INT_trackDict)
        End If

        'merge in recent purchases
        Dim thisTrackList As New List(Of PodMusicTrack)
        ' Tracks are copied out of the dictionary into a list so that ringtones and purchases,
        ' which carry no entry in the dictionary, can be appended.
        For Each track In INT_trackDict.Values
            thisTrackList.Add(track)

        Next

        'get ringtones
        thisTrackList.AddRange(P2Pi5RingtoneParser.getRingtones(thisIPod))

        'Do a quick check of the Purchases folder...
        BusyStatusIconHandler.startBusyStatusIndicatorWithText(My.Resources.LocalizedResources.txtBusyStatusLoadingRecentPurchases)
        ' The busy indicator brackets only the purchases scan, which reads files from the device.
        Dim purchasesParser As New P2PPurchasesFolderParser
        Dim purchasesPodTracks As List(Of PodMusicTrack) = purchasesParser.getPurchases(thisIPod)
        BusyStatusIconHandler.raiseLoadingStatusCompleteEvent()

        'Compare the track lists, replace disk fail data with db data.

        'Replacing all entries in the disk list that match db information
        'This would be prone to error if Apple every asks us to update the itunesDB.
        'However, we're not modifying the DB at all, so that data is 99.999% accurate even if the library
        'is read in from an old backup.
        LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Filtering pruchases...")
        ' Each purchase replaces the first listed track with the same TrackIDNum, or is appended
        ' if there is none. Exit For is required because removing from the list while its For Each
        ' is still running would break the enumeration. Example: list ids [5,7] and purchases
        ' [7,9] give [5] and then [5,7p] after purchase 7, then [5,7p,9p] after purchase 9.
        ' Purchases added earlier are also candidates, so two purchases sharing an id leave only
        ' the later one.
        For Each podTrack As PodMusicTrack In purchasesPodTracks
            For Each deviceTrack As PodMusicTrack In thisTrackList
                If podTrack.TrackIDNum = deviceTrack.TrackIDNum Then
                    thisTrackList.Remove(deviceTrack)
                    Exit For
                End If
            Next
            thisTrackList.Add(podTrack)
            'add all the files which were not in the DB parse.

        Next

        ' Publishes the merged tracks as an array. INT_trackDict still holds only the database
        ' tracks.
        thisIPod.musicLib = thisTrackList.ToArray

        LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Getting playlists...")
        ' Playlists and artwork info are read even when the item table was empty or failed to
        ' load.
        thisIPod.playlists = loadPlaylists(iPhoneDatabasePath, INT_trackDict)
        thisIPod.mediaArtworkInfoDict = getMediaInfoDict(iPhoneDatabasePath)
        LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "***Finished SQLite3 DB Parse******")


        ' Signals listeners that musicLib, playlists and mediaArtworkInfoDict on thisIPod are now
        ' populated.
        RaiseEvent iOS5MediaLibParseComplete()


    End Sub

    ''' <summary>
    ''' Convert a Sqlite DateTime format to .NET datetime format
    ''' </summary>
    ''' <param name="thisStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Shared Function polishSQLDateFrom1970(ByRef thisStr As Long) As DateTime

        Try
            Dim aDate As Date = New Date(1970, 1, 1, 0, 0, 0, 0)
            With aDate
                Return .AddSeconds(thisStr)
            End With
        Catch ex As Exception
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Same as polishSQLDateFrom1970 but with a different base date and a Double input, so
    ''' fractions count. Example: 3600.5 gives one hour and half a second after the base.
    ''' Out-of-range input returns DateTime's minimum value.
    ''' </summary>
    Shared Function polishSQLDate(ByRef thisStr As Double) As DateTime

        Try
            Dim aDate As Date = New Date(2001, 1, 1, 0, 0, 0, 0)
            With aDate
                Return .AddSeconds(thisStr)
            End With
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Maps both Nothing and DBNull to Nothing. convSqlToStr maps them to an empty string instead,
    ''' which matters to callers that test IsNot Nothing.
    ''' </summary>
    Shared Function polishSQLStr(ByRef thisStr As Object) As String
        If thisStr Is Nothing Then
            Return Nothing
        ElseIf thisStr Is DBNull.Value Then
            Return Nothing
        Else
            Try
                Return thisStr.ToString
            Catch ex As Exception
                Return Nothing
            End Try
        End If

    End Function

    ''' <summary>
    ''' SQLite blob columns come back as Byte arrays. Any other type fails the cast and returns
    ''' Nothing, just as null does.
    ''' </summary>
    Shared Function polishSQLData(ByRef thisData As Object) As Byte()
        If thisData Is Nothing Then
            Return Nothing
        ElseIf thisData Is DBNull.Value Then
            Return Nothing
        Else
            Try
                Return CType(thisData, Byte())
            Catch ex As Exception
                Return Nothing
            End Try
        End If

    End Function

    ''' <summary>
    ''' DBNull and values that cannot convert return -1. A Nothing argument returns Nothing
    ''' converted to Integer, which is 0. CInt rounds a fractional value half to even, so 2.5 gives
    ''' 2.
    ''' </summary>
    Shared Function polishSQLInt(ByRef thisInt As Object) As Integer
        If thisInt Is Nothing Then
            Return Nothing
        ElseIf thisInt Is DBNull.Value Then
            Return -1
        Else
            Try
                Return CInt(thisInt)
            Catch ex As Exception
                Return -1
            End Try
        End If

    End Function

    ''' <summary>
    ''' Never returns Nothing. Null cells become "", so callers detect a missing value with a Length
    ''' check.
    ''' </summary>
    Shared Function convSqlToStr(ByRef thisObj As Object) As String

        If thisObj Is Nothing Then
            Return ""
        ElseIf thisObj Is DBNull.Value Then
            Return ""
        Else
            Try
                Return thisObj.ToString
            Catch ex As Exception
                Return ""
            End Try

        End If
    End Function

    ''' <summary>
    ''' Opens a new connection and hands it back through sqlConnect. The caller must close both the
    ''' returned reader and that connection. The table name is wrapped in double quotes with any
    ''' embedded quote doubled, so a"b becomes "a""b" and is read as one identifier.
    ''' </summary>
    Shared Function loadSQLiteReader(ByVal filePath As String, ByVal tableName As String, ByRef sqlConnect As System.Data.SQLite.SQLiteConnection) As SQLiteDataReader
        If filePath Is Nothing Then
            Throw New Exception("SQL file path cannot be nothing.")
        End If
        If tableName Is Nothing Then
            Throw New Exception("SQL tablename cannot be nothing.")
        End If

        sqlConnect = New SQLite.SQLiteConnection
        sqlConnect.ConnectionString = "Data Source=" & filePath & ";"
        sqlConnect.Open()
        Dim sqlCommand As SQLite.SQLiteCommand = sqlConnect.CreateCommand

        sqlCommand.CommandText = "SELECT * FROM """ & tableName.Replace("""", """""") & """"

        Dim sqlReader As SQLiteDataReader = sqlCommand.ExecuteReader
        sqlCommand.Dispose()
        Return sqlReader

    End Function
    ''' <summary>
    ''' DBNull gives 0. Otherwise the text form is parsed, and if that fails, everything from the
    ''' first "-" onward is cut off and the rest is parsed again. Example: "123-45" gives 123, while
    ''' "-5" parses directly to -5. Text with no "-" makes Remove(-1) throw, which is caught and
    ''' returns 0. Text that fails both parses also ends with 0. Callers therefore treat 0 as "no
    ''' value".
    ''' </summary>
    Function polishRawSQLLong(ByRef x As Object) As Long
        If x Is DBNull.Value Then
            Return CType(0, Long)
        Else
            Dim thisLong As Long = Nothing
            Try
                If Long.TryParse(CStr(x), thisLong) Then
                    Return thisLong
                Else
                    Dim thisString As String = x.ToString
                    Dim baseStr As String = thisString.Remove(thisString.IndexOf("-"))
                    If Long.TryParse(baseStr, thisLong) Then
                        Return thisLong
                    End If
                End If
            Catch ex As Exception
                Return thisLong
            End Try

        End If
    End Function
    ''' <summary>
    ''' Turns DBNull into a boxed Integer 0 so that later CLng, CULng and CUInt conversions do not
    ''' fail on null cells.
    ''' </summary>
    Function polishRawSQLObj(ByRef x As Object) As Object
        If x Is DBNull.Value Then
            Return 0
        Else
            Return x
        End If
    End Function
    ''' <summary>
    ''' DBNull gives 0. A value that cannot convert, such as a negative number, is caught and the
    ''' function falls through to its default result, also 0.
    ''' </summary>
    Function polishRawSQLUInt(ByRef x As Object) As UInteger
        If x Is DBNull.Value Then
            Return CType(0, UInteger)
        Else
            Try
                Return CType(x, UInteger)
            Catch ex As Exception

            End Try
        End If
    End Function
#End Region

#Region "Sqlite3DB Raw retrieval"

    ''' <summary>
    ''' Because target is ByRef Object, VB writes the result back to the passed member after the
    ''' call, converting it to that member's type. A failure during that conversion would surface at
    ''' the call site, outside this Try. Returns False and leaves the value unchanged when val is
    ''' DBNull.
    ''' </summary>
    Private Function safelySet(ByRef val As Object, ByRef target As Object) As Boolean
        Try
            If val Is DBNull.Value Then
                Return False
            Else
                target = val
                Return True
            End If
        Catch ex As Exception
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, ex.ToString)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Builds one PodMusicTrack per row of the item table, keyed by item_pid. Only the foreign ids
    ''' and a few numeric fields are stored here; names and details come from the later lookup
    ''' methods. A repeated item_pid makes Dictionary.Add throw. The Finally closes the reader and
    ''' connection, and the caller then falls back to an empty dictionary.
    ''' </summary>
    Private Function getRawLibraryItems(ByVal iPhoneDatabasePath As String) As Dictionary(Of Long, PodMusicTrack)

        Dim sqlConnect As System.Data.SQLite.SQLiteConnection = Nothing
        ' sqlConnect starts as Nothing and is filled in by loadSQLiteReader so the Finally below
        ' can close it.
        Dim sqlReader As SQLiteDataReader = loadSQLiteReader(iPhoneDatabasePath, "item", sqlConnect)
        Dim returnDict As New Dictionary(Of Long, PodMusicTrack)
        Try
            While sqlReader.Read

                Dim itemOption As New PodMusicTrack(thisIPod, P2PDATABASETYPE.P2PDATABASETYPE_MediaLibrarySqlite)
                Dim item_pid As Long = polishRawSQLLong(sqlReader("item_pid"))
                ' Comparing a Long to Nothing tests for 0. polishRawSQLLong returns 0 for null or
                ' unparsable ids, so those rows are skipped.
                If item_pid = Nothing Then
                    Continue While
                Else
                    itemOption.TrackIDNum = item_pid
                    ' The values passed here have already been polished, so they are never DBNull
                    ' and each assignment goes through. A null foreign id is stored as 0.
                    safelySet(polishRawSQLLong(sqlReader("item_artist_pid")), itemOption.item_artist_pid)
                    safelySet(polishRawSQLLong(sqlReader("album_pid")), itemOption.album_pid)
                    safelySet(polishRawSQLLong(sqlReader("composer_pid")), itemOption.composer_pid)
                    safelySet(polishRawSQLLong(sqlReader("base_location_id")), itemOption.base_location_id)
                    safelySet(polishRawSQLLong(sqlReader("location_kind_id")), itemOption.location_kind_id)
                    safelySet(polishRawSQLObj(sqlReader("media_type")), itemOption.media_type)
                    safelySet(polishRawSQLLong(sqlReader("category_id")), itemOption.category_id)
                    safelySet(polishRawSQLObj(sqlReader("track_number")), itemOption.TrackNumberInAlbum)
                    safelySet(polishRawSQLObj(sqlReader("disc_number")), itemOption.disc_number)
                    safelySet(polishRawSQLObj(sqlReader("genre_id")), itemOption.genre_id)
                    returnDict.Add(itemOption.TrackIDNum, itemOption)
                End If
            End While
        Finally
            sqlReader.Close()
            sqlConnect.Close()
        End Try
        Return returnDict


    End Function

    ''' <summary>
    ''' Builds a pid-to-name map from item_artist and copies the name onto each track whose nonzero
    ''' item_artist_pid is in the map. Tracks with no match keep their current Artist, and no
    ''' warning is logged for them. A pid that appears twice with a non-empty name makes Add throw.
    ''' </summary>
    Private Function getItemArtist(ByVal iPhoneDatabasePath As String, ByRef trackDict As Dictionary(Of Long, PodMusicTrack)) As Boolean
        Dim sqlConnect As New System.Data.SQLite.SQLiteConnection
        With sqlConnect
            .ConnectionString = "Data Source=" & iPhoneDatabasePath & ";"
            .Open()
        End With
        Dim sqlCommand As SQLite.SQLiteCommand = sqlConnect.CreateCommand
        sqlCommand.CommandText = "SELECT * FROM item_artist"


        Dim artistDictionary As New Dictionary(Of Long, String)
        'add item_artist_pid to dict... current database format does not contain pid.
        Dim sqlReader = sqlCommand.ExecuteReader
        While sqlReader.Read
            Dim tmp_item_artist_pid As Object = sqlReader("item_artist_pid")
            Dim tmp_artist_name As Object = sqlReader("item_artist")

            Dim artistName As String = convSqlToStr(tmp_artist_name)

            ' Rows with a null or empty name, or with a null pid, are left out of the map.
            If artistName IsNot Nothing Then
                If artistName.Length > 0 Then
                    If Not tmp_item_artist_pid Is DBNull.Value Then
                        artistDictionary.Add(CLng(tmp_item_artist_pid), artistName)
                    End If

                End If
            End If
        End While
        sqlReader.Close()
        sqlCommand.Dispose()
        sqlConnect.Close()

        For Each thisTrack In trackDict.Values
            If Not thisTrack.item_artist_pid = Nothing Then
                If artistDictionary.ContainsKey(thisTrack.item_artist_pid) Then
                    thisTrack.Artist = artistDictionary(thisTrack.item_artist_pid)
                End If
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Same pattern as getItemArtist, using the album table. It also logs a warning for each track
    ''' whose nonzero album_pid has no named album row.
    ''' </summary>
    Private Function getItemAlbum(ByVal iPhoneDatabasePath As String, ByRef trackDict As Dictionary(Of Long, PodMusicTrack)) As Boolean
        Dim sqlConnect As New System.Data.SQLite.SQLiteConnection
        With sqlConnect
            .ConnectionString = "Data Source=" & iPhoneDatabasePath & ";"
            .Open()
        End With
        Dim sqlCommand As SQLite.SQLiteCommand = sqlConnect.CreateCommand
        sqlCommand.CommandText = "SELECT * FROM album"


        Dim albumDictionary As New Dictionary(Of Long, String)
        'add item_artist_pid to dict... current database format does not contain pid.
        Dim sqlReader = sqlCommand.ExecuteReader
        While sqlReader.Read
            Dim tmp_album_pid As Object = sqlReader("album_pid")
            Dim tmp_album_name As Object = sqlReader("album")

            Dim albumName As String = convSqlToStr(tmp_album_name)

            If albumName IsNot Nothing Then
                If albumName.Length > 0 Then
                    If Not tmp_album_pid Is DBNull.Value Then
                        albumDictionary.Add(CLng(tmp_album_pid), albumName)
                    End If

                End If
            End If
        End While
        sqlReader.Close()
        sqlCommand.Dispose()
        sqlConnect.Close()

        For Each thisTrack In trackDict.Values
            If Not thisTrack.album_pid = Nothing Then
                If albumDictionary.ContainsKey(thisTrack.album_pid) Then
                    thisTrack.Album = albumDictionary(thisTrack.album_pid)
                Else
                    LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Warning, "Missing album pid: " & thisTrack.album_pid.ToString)
                End If
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Same lookup pattern, using genre_id against the genre table. Unmatched nonzero ids are
    ''' logged and the track's Genre is left as it was.
    ''' </summary>
    Private Function getItemGenre(ByVal iPhoneDatabasePath As String, ByRef trackDict As Dictionary(Of Long, PodMusicTrack)) As Boolean
        Dim sqlConnect As New System.Data.SQLite.SQLiteConnection
        With sqlConnect
            .ConnectionString = "Data Source=" & iPhoneDatabasePath & ";"
            .Open()
        End With
        Dim sqlCommand As SQLite.SQLiteCommand = sqlConnect.CreateCommand
        sqlCommand.CommandText = "SELECT * FROM genre"


        Dim genreDictionary As New Dictionary(Of Long, String)
        Dim sqlReader = sqlCommand.ExecuteReader
        While sqlReader.Read
            Dim tmp_genre_pid As Object = sqlReader("genre_id")
            Dim tmp_genre_name As Object = sqlReader("genre")

            Dim genreName As String = convSqlToStr(tmp_genre_name)

            If genreName IsNot Nothing Then
                If genreName.Length > 0 Then
                    If Not tmp_genre_pid Is DBNull.Value Then
                        genreDictionary.Add(CLng(tmp_genre_pid), genreName)
                    End If

                End If
            End If
        End While
        sqlReader.Close()
        sqlCommand.Dispose()
        sqlConnect.Close()

        For Each thisTrack In trackDict.Values
            If Not thisTrack.genre_id = Nothing Then
                If genreDictionary.ContainsKey(thisTrack.genre_id) Then
                    thisTrack.Genre = genreDictionary(thisTrack.genre_id)
                Else
                    LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Warning, "Missing genrelbum pid: " & thisTrack.genre_id.ToString)
                End If
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Fills FileType from the kind text in location_kind, matched on each track's
    ''' location_kind_id. Unmatched ids are logged and FileType stays unchanged.
    ''' </summary>
    Private Function getLocationKind(ByVal iPhoneDatabasePath As String, ByRef trackDict As Dictionary(Of Long, PodMusicTrack)) As Boolean
        Dim sqlConnect As New System.Data.SQLite.SQLiteConnection
        With sqlConnect
            .ConnectionString = "Data Source=" & iPhoneDatabasePath & ";"
            .Open()
        End With
        Dim sqlCommand As SQLite.SQLiteCommand = sqlConnect.CreateCommand
        sqlCommand.CommandText = "SELECT * FROM location_kind"


        Dim locationKind As New Dictionary(Of Long, String)
        Dim sqlReader = sqlCommand.ExecuteReader
        While sqlReader.Read
            Dim tmp_location_kind_pid As Object = sqlReader("location_kind_id")
            Dim tmp_kind_name As Object = sqlReader("kind")

            Dim kindName As String = convSqlToStr(tmp_kind_name)

            If kindName IsNot Nothing Then
                If kindName.Length > 0 Then
                    If Not tmp_location_kind_pid Is DBNull.Value Then
                        locationKind.Add(CLng(tmp_location_kind_pid), kindName)
                    End If

                End If
            End If
        End While
        sqlReader.Close()
        sqlCommand.Dispose()
        sqlConnect.Close()

        For Each thisTrack In trackDict.Values
            If Not thisTrack.location_kind_id = Nothing Then
                If locationKind.ContainsKey(thisTrack.location_kind_id) Then
                    thisTrack.FileType = locationKind(thisTrack.location_kind_id)
                Else
                    LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Warning, "Missing genrelbum pid: " & thisTrack.genre_id.ToString)
                End If
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Same lookup pattern for the composer table, matched on composer_pid. Tracks with no match
    ''' keep their current Composer.
    ''' </summary>
    Private Function getItemComposer(ByVal iPhoneDatabasePath As String, ByRef trackDict As Dictionary(Of Long, PodMusicTrack)) As Boolean
        Dim sqlConnect As New System.Data.SQLite.SQLiteConnection
        With sqlConnect
            .ConnectionString = "Data Source=" & iPhoneDatabasePath & ";"
            .Open()
        End With
        Dim sqlCommand As SQLite.SQLiteCommand = sqlConnect.CreateCommand
        sqlCommand.CommandText = "SELECT * FROM composer"


        Dim composerDict As New Dictionary(Of Long, String)
        'add item_artist_pid to dict... current database format does not contain pid.
        Dim sqlReader = sqlCommand.ExecuteReader
        While sqlReader.Read
            Dim tmp_composer_pid As Object = sqlReader("composer_pid")
            Dim tmp_composer_name As Object = sqlReader("composer")

            Dim composerName As String = convSqlToStr(tmp_composer_name)

            If composerName IsNot Nothing Then
                If composerName.Length > 0 Then
                    If Not tmp_composer_pid Is DBNull.Value Then
                        composerDict.Add(CLng(tmp_composer_pid), composerName)
                    End If

                End If
            End If
        End While
        sqlReader.Close()
        sqlCommand.Dispose()
        sqlConnect.Close()

        For Each thisTrack In trackDict.Values
            If Not thisTrack.composer_pid = Nothing Then
                If composerDict.ContainsKey(thisTrack.composer_pid) Then
                    thisTrack.Composer = composerDict(thisTrack.composer_pid)
                Else
                    LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Warning, "Missing album pid: " & thisTrack.album_pid.ToString)
                End If
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Lyrics rows are matched directly on item_pid rather than through a lookup map. Rows for
    ''' unknown items are ignored. A null lyrics cell becomes "" and overwrites any earlier value,
    ''' and a null item_pid makes CLng throw.
    ''' </summary>
    Private Function getItemLyrics(ByVal iPhoneDatabasePath As String, ByRef trackDict As Dictionary(Of Long, PodMusicTrack)) As Boolean
        Dim sqlConnect As New System.Data.SQLite.SQLiteConnection
        With sqlConnect
            .ConnectionString = "Data Source=" & iPhoneDatabasePath & ";"
            .Open()
        End With
        Dim sqlCommand As SQLite.SQLiteCommand = sqlConnect.CreateCommand
        sqlCommand.CommandText = "SELECT * FROM lyrics"


        'add item_artist_pid to dict... current database format does not contain pid.
        Dim ipodLyricReader = sqlCommand.ExecuteReader
        While ipodLyricReader.Read
            Dim thisItemPID As Long = CLng(ipodLyricReader("item_pid"))
            Dim tmp_lyrics As Object = ipodLyricReader("lyrics")
            Dim lyrics As String = convSqlToStr(tmp_lyrics)
            If trackDict.ContainsKey(thisItemPID) Then
                'add lyrics to track info.
                trackDict(thisItemPID).lyrics = lyrics
            End If
        End While
        ipodLyricReader.Close()
        sqlCommand.Dispose()
        sqlConnect.Close()

        Return True
    End Function

    ''' <summary>
    ''' Joins the base_location path with the file name read by getItemExtras, so it must run after
    ''' that method. Example: base "A/B" and name "c.mp3" give "A/B/c.mp3". A track with no file
    ''' name or an unknown base id keeps its current FileSource.
    ''' </summary>
    Private Function getBaseLocation(ByVal iPhoneDatabasePath As String, ByRef trackDict As Dictionary(Of Long, PodMusicTrack)) As Boolean
        Dim sqlConnect As New System.Data.SQLite.SQLiteConnection
        With sqlConnect
            .ConnectionString = "Data Source=" & iPhoneDatabasePath & ";"
            .Open()
        End With
        Dim sqlCommand As SQLite.SQLiteCommand = sqlConnect.CreateCommand
        sqlCommand.CommandText = "SELECT * FROM base_location"


        'add item_artist_pid to dict... current database format does not contain pid.
        Dim baseDictionary As New Dictionary(Of Long, String)
        Dim sqlReader = sqlCommand.ExecuteReader
        While sqlReader.Read
            Dim tmp_base_location_id As Object = sqlReader("base_location_id")
            Dim base_location As Object = sqlReader("path")
            Dim baseName As String = convSqlToStr(base_location)
            If baseName IsNot Nothing Then
                If baseName.Length > 0 Then
                    If Not tmp_base_location_id Is DBNull.Value Then
                        baseDictionary.Add(CLng(tmp_base_location_id), baseName)
                    End If

                End If
            End If
        End While
        sqlReader.Close()
        sqlCommand.Dispose()
        sqlConnect.Close()

        For Each thisTrack In trackDict.Values
            If Not thisTrack.base_location_id = Nothing Then
                If baseDictionary.ContainsKey(thisTrack.base_location_id) And thisTrack.fileNameOnDevice IsNot Nothing Then
                    thisTrack.FileSource = baseDictionary(thisTrack.base_location_id) & "/" & thisTrack.fileNameOnDevice
                End If
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Copies play count and rating onto known tracks. Any exception is caught and returns False. A
    ''' rating above 255 overflows the Byte conversion, which ends the loop, but tracks already
    ''' visited keep what was written. The caller ignores the Boolean result.
    ''' </summary>
    Private Function getItemStats(ByVal iPhoneDatabasePath As String, ByRef trackDict As Dictionary(Of Long, PodMusicTrack)) As Boolean
        Dim sqlConnect As New System.Data.SQLite.SQLiteConnection
        Dim sqlReader As SQLiteDataReader = Nothing
        Try

            With sqlConnect
                .ConnectionString = "Data Source=" & iPhoneDatabasePath & ";"
                .Open()
            End With
            Dim sqlCommand As SQLite.SQLiteCommand = sqlConnect.CreateCommand
            sqlCommand.CommandText = "SELECT * FROM item_stats"


            'add item_artist_pid to dict... current database format does not contain pid.
            Dim baseDictionary As New Dictionary(Of Long, String)
            sqlReader = sqlCommand.ExecuteReader
            sqlCommand.Dispose()
            While sqlReader.Read
                Dim thisItemPID As Long = CLng(sqlReader("item_pid"))
                If Not trackDict.ContainsKey(thisItemPID) Then
                    Continue While
                End If
                Dim thisTrackObj As PodMusicTrack = trackDict(thisItemPID)
                ' Null, negative or unconvertible counts become 0 through polishRawSQLUInt.
                thisTrackObj.playCount = polishRawSQLUInt(sqlReader("play_count_user"))
                thisTrackObj.Stars = CType(polishRawSQLUInt(sqlReader("user_rating")), Byte)
            End While
            Return True
        Catch ex As Exception
            Return False
        Finally
            If sqlReader IsNot Nothing Then sqlReader.Close()
            sqlConnect.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds the artwork index keyed by cache_id, keeping only the row with the largest length for
    ''' each id. Example: rows (3,100), (3,250), (3,200) keep 250, because 250 replaces 100 and 200
    ''' is skipped. On equal lengths the first row is kept. A negative length or offset makes the
    ''' unsigned conversions throw.
    ''' </summary>
    Private Function getMediaInfoDict(ByVal iPhoneDatabasePath As String) As Dictionary(Of Long, MediaArtworkInfo)
        Dim sqlConnect As New System.Data.SQLite.SQLiteConnection
        With sqlConnect
            .ConnectionString = "Data Source=" & iPhoneDatabasePath & ";"
            .Open()
        End With
        Dim sqlCommand As SQLite.SQLiteCommand = sqlConnect.CreateCommand
        sqlCommand.CommandText = "SELECT * FROM artwork_info"


        Dim artworkDict As New Dictionary(Of Long, MediaArtworkInfo)
        Dim sqlReader = sqlCommand.ExecuteReader
        While sqlReader.Read
            Dim this_cache_id As Long = polishRawSQLLong(sqlReader("cache_id"))
            Dim this_length As Long = CLng(polishRawSQLObj(sqlReader("length")))
            If artworkDict.ContainsKey(this_cache_id) Then
                If artworkDict(this_cache_id).length < this_length Then
                    artworkDict.Remove(this_cache_id)
                Else
                    Continue While
                End If
            End If
            Dim thisInfoObj As New MediaArtworkInfo
            thisInfoObj.cache_id = this_cache_id
            thisInfoObj.length = CULng(this_length)
            thisInfoObj.format_id = polishRawSQLLong(sqlReader("format_id"))
            thisInfoObj.offset = CULng(polishRawSQLObj(sqlReader("offset")))
            thisInfoObj.extra_length = CUInt(polishRawSQLObj(sqlReader("extra_length")))
            thisInfoObj.sub_rect_width = CUInt(polishRawSQLObj(sqlReader("sub_rect_width")))
            thisInfoObj.sub_rect_height = CUInt(polishRawSQLObj(sqlReader("sub_rect_height")))
            thisInfoObj.sub_rect_origin_x = CUInt(polishRawSQLObj(sqlReader("sub_rect_origin_x")))
            thisInfoObj.sub_rect_origin_y = CUInt(polishRawSQLObj(sqlReader("sub_rect_origin_y")))
            artworkDict.Add(this_cache_id, thisInfoObj)
        End While
        sqlReader.Close()
        sqlCommand.Dispose()
        sqlConnect.Close()

        Return artworkDict
    End Function


#End Region

#Region "Extras"

    ''' <summary>
    ''' Copies the named column into target only when the cell is not null. A column missing from
    ''' this database makes the indexer throw, which is swallowed, leaving target unchanged. As with
    ''' safelySet, the ByRef write-back converts the result to the member's type.
    ''' </summary>
    Private Sub trySQLToTarget(ByVal colName As String, ByRef target As Object, ByRef SQLreader As SQLiteDataReader)
        Try

            Dim tmp_val As Object = SQLreader(colName)
            If tmp_val IsNot Nothing Then
                If Not tmp_val Is DBNull.Value Then
                    target = tmp_val
                End If
            End If
        Catch ex As Exception
            'Some fields are missing in some db files... keep going.
        End Try
    End Sub

    ''' <summary>
    ''' Fills the descriptive fields of each known track from item_extra. Each row has its own Try,
    ''' so a bad row is logged and the loop goes on, but item_pid is converted outside that Try and
    ''' a null id ends the method. Rows for items missing from the dictionary are skipped.
    ''' </summary>
    Private Function getItemExtras(ByVal iPhoneDatabasePath As String, ByRef trackDict As Dictionary(Of Long, PodMusicTrack)) As Boolean
        Dim sqlConnect As New System.Data.SQLite.SQLiteConnection
        With sqlConnect
            .ConnectionString = "Data Source=" & iPhoneDatabasePath & ";"
            .Open()
        End With
        Dim sqlCommand As SQLite.SQLiteCommand = sqlConnect.CreateCommand
        sqlCommand.CommandText = "SELECT * FROM item_extra"


        Dim ipodtrackReader = sqlCommand.ExecuteReader
        While ipodtrackReader.Read
            Dim thisItemPID As Long = CLng(ipodtrackReader("item_pid"))
            If Not trackDict.ContainsKey(thisItemPID) Then
                Continue While
            End If
            Dim thisTrackObj As PodMusicTrack = trackDict(thisItemPID)
            Try
                ' Title is read without trySQLToTarget, so a null title becomes "" instead of
                ' leaving Name unchanged.
                thisTrackObj.Name = convSqlToStr(ipodtrackReader("title"))
                trySQLToTarget("comment", thisTrackObj.Comment, ipodtrackReader)
                trySQLToTarget("location", thisTrackObj.fileNameOnDevice, ipodtrackReader)
                trySQLToTarget("media_kind", thisTrackObj.mediaTypeInt, ipodtrackReader)

                trySQLToTarget("artwork_cache_id", thisTrackObj.artwork_cache_id, ipodtrackReader)


                trySQLToTarget("sample_rate", thisTrackObj.sampleRate, ipodtrackReader)
                trySQLToTarget("total_time_ms", thisTrackObj.timeInMillis, ipodtrackReader)
                ' tmp_dateadded starts as Nothing, not DBNull. When the column is null or absent,
                ' Long.Parse gets an empty string and fails, a warning is logged, and dateAdded
                ' stays unchanged. A value with a fractional part also fails Long.Parse.
                Dim tmp_dateadded As Object = Nothing
                trySQLToTarget("date_created", tmp_dateadded, ipodtrackReader)
                If Not tmp_dateadded Is DBNull.Value Then
                    Try
                        thisTrackObj.dateAdded = polishSQLDate(CDbl(Long.Parse(CStr(tmp_dateadded))))
                    Catch ex As Exception
                        LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Warning, ex.ToString)
                    End Try

                End If

                ' The comparison is late-bound, and a missing column throws into the Catch. Only a
                ' positive value sets the flag; zero leaves it at whatever the track already had.
                Try
                    'Equivalent to media TypeFlag=P2PFLAGVALUE_TRUE
                    If ipodtrackReader("is_podcast") > 0 Then
                        thisTrackObj.flag_isPodcast = P2PFLAGVALUE.P2PFLAGVALUE_TRUE
                    End If
                Catch ex As Exception
                    Debug.Print("Missing dbcolumm: is_podcast")
                End Try
                Try

                    'Equivalent to media TypeFlag=P2PFLAGVALUE_TRUE
                    If ipodtrackReader("is_audible_audio_book") > 0 Then
                        thisTrackObj.flag_isAudiobook = P2PFLAGVALUE.P2PFLAGVALUE_TRUE
                    End If
                Catch ex As Exception
                    Debug.Print("Missing dbcolumm: is_podcast")
                End Try
                trySQLToTarget("file_size", thisTrackObj.byteSize, ipodtrackReader)
                trySQLToTarget("bit_rate", thisTrackObj.bitrate, ipodtrackReader)
                trySQLToTarget("relative_volume", thisTrackObj.relativeVolume, ipodtrackReader)
                trySQLToTarget("bpm", thisTrackObj.BPM, ipodtrackReader)
                trySQLToTarget("track_count", thisTrackObj.TotalTracksInAlbum, ipodtrackReader)
                trySQLToTarget("disc_count", thisTrackObj.disc_count, ipodtrackReader)
                trySQLToTarget("year", thisTrackObj.Year, ipodtrackReader)
                trySQLToTarget("audio_format", thisTrackObj.audio_format, ipodtrackReader)
            Catch ex As Exception
                LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Warning, "Error with extras: " & ex.ToString)
            End Try

        End While

        ipodtrackReader.Close()
        sqlCommand.Dispose()
        sqlConnect.Close()

        Return True
    End Function

#End Region

#Region "PlayLists"

    ''' <summary>
    ''' Treats the blob as consecutive 8-byte little-endian Int64 item ids, so a 16-byte blob yields
    ''' two ids. A length that is not a multiple of 8 throws at the last partial read; it is logged
    ''' and the ids read so far are kept. Null or non-blob data fails the cast and returns an empty
    ''' list.
    ''' </summary>
    Private Function parseContainerItemPIDData(ByRef data As Object) As List(Of Long)
        Dim returnList As New List(Of Long)

        Try
            Dim datafield As Byte() = CType(data, Byte())
            Dim oStream As New IO.MemoryStream(datafield)
            Dim oBinary As New IO.BinaryReader(oStream)
            Dim aLong As Long
            While oBinary.BaseStream.Position < oBinary.BaseStream.Length
                aLong = oBinary.ReadInt64
                returnList.Add(aLong)
            End While
            oBinary.Close()
            oStream.Close()

        Catch ex As Exception
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Error, ex.ToString)
        End Try

        Return returnList

    End Function


    ''' <summary>
    ''' DBNull counts as False. Any other value is compared late-bound with &gt; 0, so 1 and 2 are
    ''' True and 0 is False.
    ''' </summary>
    Private Function polishSQLBool(ByRef x As Object) As Boolean
        If x Is DBNull.Value Then
            Return False
        Else
            Return x > 0
        End If
    End Function
    ''' <summary>
    ''' Runs three queries on one connection. container builds the playlists keyed by container_pid,
    ''' container_items fills their track id arrays, and db_info marks the primary container as the
    ''' master list and copies its name to DeviceName. Track ids stay as item_pid values and are not
    ''' resolved to track objects here.
    ''' </summary>
    Private Function loadPlaylists(ByVal iPhoneDatabasePath As String, ByRef trackDict As Dictionary(Of Long, PodMusicTrack)) As PodPlaylist()


        Dim sqlConnect As New System.Data.SQLite.SQLiteConnection
        With sqlConnect
            .ConnectionString = "Data Source=" & iPhoneDatabasePath & ";"
            .Open()
        End With
        Dim sqlCommand As SQLite.SQLiteCommand = sqlConnect.CreateCommand
        sqlCommand.CommandText = "SELECT * FROM container"

        Dim containerDict As New Dictionary(Of Long, PodPlaylist)

        Dim containerReader = sqlCommand.ExecuteReader
        While containerReader.Read
            Dim thisContainerObj As New PodPlaylist(thisIPod)
            thisContainerObj.containerPID = CLng(containerReader("container_pid"))
            ' If any of these columns is missing, the remaining flags are skipped. A value already
            ' assigned stays, so isHidden may be set while isAutoPlaylist keeps its default.
            Try
                thisContainerObj.isHidden = polishSQLBool(containerReader("is_hidden"))
                thisContainerObj.isAutoPlaylist = polishSQLBool(containerReader("smart_is_dynamic")) _
                            Or polishSQLBool(containerReader("smart_is_genius")) _
                            Or polishSQLBool(containerReader("smart_is_folder")) _
                            Or polishSQLBool(containerReader("smart_is_filtered")) _
                            Or polishSQLBool(containerReader("smart_is_limited"))

            Catch ex As Exception

            End Try

            thisContainerObj.Name = convSqlToStr(containerReader("name"))


            containerDict.Add(thisContainerObj.containerPID, thisContainerObj)

        End While
        containerReader.Close()
        sqlCommand.Dispose()

        sqlCommand = sqlConnect.CreateCommand
        sqlCommand.CommandText = "SELECT * FROM container_items"

        containerReader = sqlCommand.ExecuteReader

        Dim containerDictionary As New Dictionary(Of Long, List(Of Long))
        While containerReader.Read
            Dim tmp_container_pid As Object = containerReader("container_pid")
            Dim tmp_container_item_pid_data As Object = containerReader("item_pid_data")
            ' Rows for unknown containers are ignored. A second row for the same container
            ' replaces the first row's track list instead of adding to it.
            If containerDict.ContainsKey(CLng(tmp_container_pid)) Then
                Dim tmp_thisPlaylistObject As PodPlaylist = containerDict(CLng(tmp_container_pid))
                tmp_thisPlaylistObject.trackIDs = parseContainerItemPIDData(tmp_container_item_pid_data).ToArray
                tmp_thisPlaylistObject.NumberOfTracks = tmp_thisPlaylistObject.trackIDs.Length
            End If

        End While
        containerReader.Close()
        sqlCommand.Dispose()
        sqlCommand = sqlConnect.CreateCommand
        sqlCommand.CommandText = "SELECT * FROM db_info"
        containerReader = sqlCommand.ExecuteReader
        Dim masterContainer As PodPlaylist = Nothing
        ' The first db_info row whose primary_container_pid names a known container wins. If none
        ' does, no playlist is marked as the master list and DeviceName is left unchanged.
        While containerReader.Read
            Dim primary_container_pid As Object = containerReader("primary_container_pid")
            If Not primary_container_pid Is DBNull.Value Then
                If containerDict.ContainsKey(CLng(primary_container_pid)) Then
                    masterContainer = containerDict(CLng(primary_container_pid))
                    masterContainer.isMasterList = True
                    thisIPod.DeviceName = masterContainer.Name
                    Exit While
                End If

            End If
        End While
        containerReader.Close()
        sqlCommand.Dispose()
        sqlConnect.Close()
        Dim playlistList As New List(Of PodPlaylist)
        For Each play In containerDict.Values
            playlistList.Add(play)
        Next
        Return playlistList.ToArray
    End Function


#End Region


End Class
