Imports System.Data.SQLite
Imports System.IO
''' <summary>
''' Builds the track list and playlists of one PodObject from the iTunes Library.itlp/Library.itdb
''' SQLite database of pre-iOS 5 devices. The Shared SQL helpers (loadSQLiteReader, polishSQLStr,
''' polishSQLInt, polishSQLData, polishSQLDate, polishSQLDateFrom1970) are the inherited ones of
''' P2PiOS5MediaLibraryParser.
''' </summary>
Public Class sqliteDBParser
    Inherits P2PiOS5MediaLibraryParser

    ''' <summary>
    ''' Raised on the parsing thread, not on the thread that called initSQLite3Parser, and only
    ''' after musicLib and playlists have been assigned.
    ''' </summary>
    Public Event SQLite3ParseComplete()

    ''' <summary>
    ''' One device per instance, shared by initSQLite3Parser and the parsing thread, which writes
    ''' its musicLib, playlists and DeviceName.
    ''' </summary>
    Dim thisIPod As PodObject

    ''' <summary>
    ''' Returns as soon as the thread starts, and results arrive only through SQLite3ParseComplete.
    ''' Wait for that event before calling again, because thisIPod is a single field that the
    ''' running thread keeps using.
    ''' </summary>
    Public Shadows Sub initSQLite3Parser(ByRef thisIPodObj As PodObject)
        thisIPod = thisIPodObj
        Dim itdbParseThread As New Threading.Thread(AddressOf sqlite3ParseThreadStart)
        itdbParseThread.Name = "sqlite3ParseThreadStart"
        ' A new Thread is a foreground thread by default, so it keeps the process alive until
        ' parsing ends.
        itdbParseThread.Start()
    End Sub

    ''' <summary>
    ''' DBNull gives 0. Any other value goes to CUInt, which turns Nothing into 0 but throws on
    ''' negatives, on values above UInteger range and on non-numeric strings.
    ''' </summary>
    Shared Function polishSQLUInt(ByRef thisInt As Object) As UInteger
        If thisInt Is DBNull.Value Then Return 0
        Return CUInt(thisInt)
    End Function

    ''' <summary>
    ''' Whatever was read before an error is kept, and the completion event is raised in any case.
    ''' </summary>
    Private Sub sqlite3ParseThreadStart()
        ' These lists are filled locally and copied to the device only at the end. If getPlaylists
        ' throws, the tracks already read are kept, but playlists stays empty because getPlaylists
        ' adds its playlists only in its final loop.
        Dim tracks As New List(Of PodMusicTrack)
        Dim playlists As New List(Of PodPlaylist)
        Try
            Dim itdbPath As String, locationsPath As String
            ' The two device kinds use different roots: iPhones fetch through iPhoneImporter from
            ' iTunes_Control, while other iPods join the mounted drive's root name with
            ' iPod_Control.
            If thisIPod.isIPhone Then
                itdbPath = iPhoneImporter.loadTempFileFromDevice("/iTunes_Control/iTunes/iTunes Library.itlp/Library.itdb", thisIPod.iphoneObject, 0, False)
                locationsPath = iPhoneImporter.loadTempFileFromDevice("/iTunes_Control/iTunes/iTunes Library.itlp/Locations.itdb", thisIPod.iphoneObject, 0, False)
            Else
                itdbPath = Path.Combine(thisIPod.driveInfo.Name, "iPod_Control\iTunes\iTunes Library.itlp\Library.itdb")
                locationsPath = Path.Combine(thisIPod.driveInfo.Name, "iPod_Control\iTunes\iTunes Library.itlp\Locations.itdb")
            End If
            ' Items are read before playlists, so if getItems throws, getPlaylists never runs.
            getItems(itdbPath, locationsPath, tracks)
            getPlaylists(itdbPath, playlists)
        Catch ex As Exception
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Error, "**ERROR LOADING Library.itdb**  " & ex.ToString)
        End Try
        thisIPod.musicLib = tracks.ToArray
        thisIPod.playlists = playlists.ToArray
        RaiseEvent SQLite3ParseComplete()
    End Sub

    ''' <summary>
    ''' The genre comes from genre_map by the item's genre_id. Locations.itdb gives the file's size and
    ''' its path from the device root, the base_location path and the location joined, e.g.
    ''' "iTunes_Control/Music" and "F00/ABCD.mp3".
    ''' </summary>
    Private Sub getItems(ByVal itdbPath As String, ByVal locationsPath As String, ByVal tracks As List(Of PodMusicTrack))
        Dim sqlConnect As New SQLiteConnection("Data Source=" & itdbPath & ";")
        sqlConnect.Open()
        Dim sqlCommand As SQLiteCommand = sqlConnect.CreateCommand
        ' Attaching Locations.itdb under the schema name "locations" lets one query join its
        ' location tables with item. The file path is passed as a bound parameter.
        sqlCommand.CommandText = "ATTACH DATABASE @locations AS locations"
        sqlCommand.Parameters.AddWithValue("@locations", locationsPath)
        sqlCommand.ExecuteNonQuery()
        ' The LEFT JOINs keep every item row, and an item without a genre or location row gets
        ' nulls there. In SQLite, || returns null if either part is null. An item with two
        ' location rows appears twice.
        sqlCommand.CommandText = "SELECT item.*, genre_map.genre, base_location.path || '/' || location.location AS location, location.file_size FROM item " &
            "LEFT JOIN genre_map ON genre_map.id = item.genre_id LEFT JOIN locations.location ON location.item_pid = item.pid " &
            "LEFT JOIN locations.base_location ON base_location.id = location.base_location_id"
        Dim sqlReader As SQLiteDataReader = sqlCommand.ExecuteReader
        While sqlReader.Read
            Dim track As New PodMusicTrack(thisIPod, P2PDATABASETYPE.P2PDATABASETYPE_iTunesLibraryItlp)
            track.TrackIDNum = polishRawSQLLong(sqlReader("pid"))
            track.Name = convSqlToStr(sqlReader("title"))
            track.Artist = convSqlToStr(sqlReader("artist"))
            track.Album = convSqlToStr(sqlReader("album"))
            track.Composer = convSqlToStr(sqlReader("composer"))
            track.Genre = convSqlToStr(sqlReader("genre"))
            track.FileSource = convSqlToStr(sqlReader("location"))
            track.TrackNumberInAlbum = polishRawSQLObj(sqlReader("track_number"))
            track.Year = polishRawSQLObj(sqlReader("year"))
            track.timeInMillis = polishRawSQLObj(sqlReader("total_time_ms"))
            track.byteSize = polishRawSQLObj(sqlReader("file_size"))
            ' Flags are only ever set to TRUE here, so a zero leaves whatever value the
            ' PodMusicTrack constructor gave them.
            If polishSQLInt(sqlReader("is_audio_book")) > 0 Then track.flag_isAudiobook = P2PFLAGVALUE.P2PFLAGVALUE_TRUE
            If polishSQLInt(sqlReader("is_podcast")) > 0 Then track.flag_isPodcast = P2PFLAGVALUE.P2PFLAGVALUE_TRUE
            If polishSQLInt(sqlReader("is_music_video")) > 0 Then track.flag_isMusicVideo = P2PFLAGVALUE.P2PFLAGVALUE_TRUE
            If polishSQLInt(sqlReader("is_ringtone")) > 0 Then track.flag_isRingtone = P2PFLAGVALUE.P2PFLAGVALUE_TRUE
            If polishSQLInt(sqlReader("is_tv_show")) > 0 Then track.flag_isTVShow = P2PFLAGVALUE.P2PFLAGVALUE_TRUE
            If polishSQLInt(sqlReader("is_movie")) > 0 Then track.flag_isMovie = P2PFLAGVALUE.P2PFLAGVALUE_TRUE
            tracks.Add(track)
        End While
        sqlConnect.Close()
    End Sub

    ''' <summary>
    ''' One playlist per container row; item_to_container gives its tracks in physical_order, and
    ''' db_info names the master playlist, whose name becomes the device name.
    ''' </summary>
    Private Sub getPlaylists(ByVal itdbPath As String, ByVal playlists As List(Of PodPlaylist))
        Dim sqlConnect As SQLiteConnection = Nothing
        ' sqlConnect comes back from loadSQLiteReader and is reused for the next two queries, so
        ' it stays open until db_info has been read.
        Dim sqlReader As SQLiteDataReader = loadSQLiteReader(itdbPath, "container", sqlConnect)
        Dim containerDict As New Dictionary(Of Long, PodPlaylist)
        Dim trackIDLists As New Dictionary(Of Long, List(Of Long))
        While sqlReader.Read
            Dim playlist As New PodPlaylist(thisIPod)
            playlist.containerPID = polishRawSQLLong(sqlReader("pid"))
            playlist.Name = convSqlToStr(sqlReader("name"))
            playlist.isHidden = polishSQLInt(sqlReader("is_hidden")) > 0
            ' Add throws on a repeated pid, which sends the error to the thread's catch with no
            ' playlists added.
            containerDict.Add(playlist.containerPID, playlist)
            trackIDLists.Add(playlist.containerPID, New List(Of Long))
        End While
        sqlReader.Close()

        Dim sqlCommand As SQLiteCommand = sqlConnect.CreateCommand
        ' With ORDER BY physical_order, each container's ids are added in playlist order. Rows
        ' whose container_pid is not a key in trackIDLists are skipped.
        sqlCommand.CommandText = "SELECT container_pid, item_pid FROM item_to_container ORDER BY physical_order"
        sqlReader = sqlCommand.ExecuteReader
        While sqlReader.Read
            Dim containerPID As Long = polishRawSQLLong(sqlReader("container_pid"))
            If trackIDLists.ContainsKey(containerPID) Then trackIDLists(containerPID).Add(polishRawSQLLong(sqlReader("item_pid")))
        End While
        sqlReader.Close()

        ' Every db_info row is checked. If several rows match, more than one playlist can be
        ' marked master, and the last match sets DeviceName.
        sqlCommand.CommandText = "SELECT primary_container_pid FROM db_info"
        sqlReader = sqlCommand.ExecuteReader
        While sqlReader.Read
            Dim masterPID As Long = polishRawSQLLong(sqlReader("primary_container_pid"))
            If containerDict.ContainsKey(masterPID) Then
                containerDict(masterPID).isMasterList = True
                thisIPod.DeviceName = containerDict(masterPID).Name
            End If
        End While
        sqlCommand.Dispose()
        sqlConnect.Close()

        For Each playlist In containerDict.Values
            ' Each containerDict key got a trackIDLists entry in the same loop, so this lookup
            ' cannot miss. A playlist with three linked items gets three ids and NumberOfTracks 3.
            playlist.trackIDs = trackIDLists(playlist.containerPID).ToArray
            playlist.NumberOfTracks = playlist.trackIDs.Length
            playlists.Add(playlist)
        Next
    End Sub
End Class
