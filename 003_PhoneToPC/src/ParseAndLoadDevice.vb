''' <summary>
''' Loads a connected device's databases. startParseThread picks one music parser by
''' MediaDatabaseType and, unless the type is MediaLibrarySqlite, starts the album-art parse. Music
''' completion events pass through trackDBFinishedParse and artwork completion goes straight to
''' finishedLoadingEvents, which counts arrivals in loadedDatabases. Once two arrive, in either
''' order, the device is flagged parsed, selected and refreshed.
''' </summary>
Public Class ParseAndLoadDevice
    Private WithEvents ios5MediaLibraryParser As P2PiOS5MediaLibraryParser
    Private WithEvents sqlDBParser As sqliteDBParser
    Private WithEvents itunesDBParser As DBScanner
    Private WithEvents artworkDBParser As ArtworkDBParser
    Private WithEvents photoDBParser As PhotoDBParser
    Public thisDevice As PodObject
    Private loadedDatabases As Integer = 0



    Public Sub startParseThread()
        MPCrashReporter.LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "parse thread started")
        If thisDevice.isIPhone Then
            thisDevice.DeviceName = thisDevice.iphoneObject.deviceName
            MPCrashReporter.LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "device name set")
        End If
        MPCrashReporter.LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "music DB parse starting")
        If thisDevice.MediaDatabaseType = P2PDATABASETYPE.P2PDATABASETYPE_MediaLibrarySqlite Then
            ios5MediaLibraryParser = New P2PiOS5MediaLibraryParser()
            ios5MediaLibraryParser.initSQLite3Parser(thisDevice)
        ElseIf thisDevice.MediaDatabaseType = P2PDATABASETYPE.P2PDATABASETYPE_iTunesLibraryItlp Then
            sqlDBParser = New sqliteDBParser()
            sqlDBParser.initSQLite3Parser(thisDevice)
        Else
            itunesDBParser = New DBScanner()
            itunesDBParser.parseITunesDB(thisDevice)
        End If
        MPCrashReporter.LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "music DB parse finished")

        ' MediaLibrarySqlite has no artwork parse here, so its second count is supplied directly.
        ' An artwork parse that throws also counts, so it cannot block completion.
        If thisDevice.MediaDatabaseType <> P2PDATABASETYPE.P2PDATABASETYPE_MediaLibrarySqlite Then
            Try
                artworkDBParser = New ArtworkDBParser
                artworkDBParser.parseAlbumArtDatabase(thisDevice)
            Catch ex As Exception
                finishedLoadingEvents()
            End Try
        Else
            finishedLoadingEvents()
        End If

        ' This selects the first connected device while parsing may continue.
        ' finishedLoadingEvents later selects this device.
        If (GlobalVars.connectedDevices.Count > 0) Then
            ConnectedDeviceHandler.SharedInstance.setSelectedDevice(GlobalVars.connectedDevices(0))
        End If
    End Sub
    Private Sub trackDBFinishedParse() Handles ios5MediaLibraryParser.iOS5MediaLibParseComplete, sqlDBParser.SQLite3ParseComplete, itunesDBParser.iTunesDBParseComplete
        If My.Settings.checkItunesForExistingTracks Then
            Dim itunesExistTracksChecker As New iTunesXMLreader
            itunesExistTracksChecker.setTracksExistLocally(thisDevice)
        End If
        finishedLoadingEvents()
    End Sub
    Private Sub finishedLoadingEvents() Handles artworkDBParser.artworkDBScanComplete, photoDBParser.parseComplete
        loadedDatabases = loadedDatabases + 1
        ' The exact equality runs the finishing steps once, on the second arrival: music complete
        ' (1), then artwork complete (2).
        If loadedDatabases = 2 Then
            thisDevice.isFinishedParsing = True
            ConnectedDeviceHandler.SharedInstance.setSelectedDevice(thisDevice)
            GlobalVars.globalConnectedDeviceHandler.raiseRefreshEvent()
        End If
    End Sub
End Class
