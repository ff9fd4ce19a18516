' Reads an iTunes library XML plist into nested dictionaries and checks which of a device's tracks
' that library already holds. parseXMLFile loads the file, and readKeyAsDictionaryEntry
' recursively turns each plist element into a Dictionary, an ArrayList or a string.
' loadITunesMusicLibrary then decodes text fields and Location paths in every entry of "Tracks".
' setTracksExistLocally hands the device to a background thread through the ipodDevice field. That
' thread reads the parsed library from GlobalVars.itunesMusicLibraryXMLParsed, marks matching
' tracks and sends audio and video counts and sizes to the summary tab.
Option Compare Text
Imports System.Web
Imports MPCrashReporter
Public Class iTunesXMLreader

    Private XMLsongList() As String
    ''' <summary>
    ''' Set by setTracksExistLocally and read by the background thread it starts.
    ''' </summary>
    Private ipodDevice As PodObject

    ''' <summary>
    ''' Recursively converts one plist node: dict becomes Dictionary(Of String, Object), array
    ''' becomes ArrayList, true and false become the strings "true" and "false", scalar elements
    ''' become their inner text, and any other element yields Nothing. Numbers and dates stay as
    ''' text and are not converted.
    ''' </summary>
    Private Shared Function readKeyAsDictionaryEntry(ByVal currentElement As System.Xml.XmlNode)
        Dim retDictionary As Dictionary(Of String, Object)
        Dim retArrayList As ArrayList
        Dim currentIteratorKeyStr As String
        Dim currentIteratorValObj As Object
        Select Case currentElement.Name
            Case "plist"
                'this is a plist file
                Return readKeyAsDictionaryEntry(currentElement.FirstChild())
            Case "integer", "real", "data", "date"
                Return currentElement.InnerText()
            Case "key"
                'do nothing, return the innertText
                Return currentElement.InnerText()
            Case "string"
                Return currentElement.InnerText
            Case "dict"
                retDictionary = New Dictionary(Of String, Object)

                ' Children are read as key/value pairs at even and odd positions; with 5 children
                ' the loop visits 0 and 2, so an unpaired last child is ignored. A repeated key
                ' makes Dictionary.Add throw, which aborts the whole parse in parseXMLFile.
                For dictKeyEntryIter As Integer = 0 To currentElement.ChildNodes.Count - 2 Step 2 'go through the Dictionary elements, one by one
                    currentIteratorKeyStr = readKeyAsDictionaryEntry(currentElement.ChildNodes(dictKeyEntryIter))
                    currentIteratorValObj = readKeyAsDictionaryEntry(currentElement.ChildNodes(dictKeyEntryIter + 1))
                    retDictionary.Add(currentIteratorKeyStr, currentIteratorValObj)
                Next
                Return retDictionary

            Case "array"
                'add new array list
                retArrayList = New ArrayList
                'go through the elements of the array & 'add' them to the list

                For arrayEntryIter As Integer = 0 To currentElement.ChildNodes.Count - 1 'go through the array elements, one by one
                    ' Element order is kept, and nested dicts or arrays are converted recursively.
                    retArrayList.Add(readKeyAsDictionaryEntry(currentElement.ChildNodes(arrayEntryIter)))
                Next
                Return retArrayList

            Case "true", "false"
                Return currentElement.Name
            Case Else
                Return Nothing
        End Select

    End Function


    ''' <summary>
    ''' Returns the value's text for the key, or "" when the key is absent or its value is Nothing,
    ''' so callers can compare fields without null checks.
    ''' </summary>
    Private Shared Function getNotNullString(ByVal thisStr As String, ByRef thisDict As Dictionary(Of String, Object))
        Dim strObj As Object 'this should return a String ONLY
        If thisDict.ContainsKey(thisStr) Then
            strObj = thisDict(thisStr)
            If strObj Is Nothing Then
                Return ""
            Else
                Return strObj.ToString()
            End If
        End If
        Return ""
    End Function

    Private Shared Sub setToHTMLDecode(ByVal key As String, ByRef thisDict As Dictionary(Of String, Object))
        If thisDict.ContainsKey(key) = True Then
            ' The value is decoded in place, so entity text such as "&amp;" in a name becomes "&"
            ' before tracks are matched by name.
            thisDict.Item(key) = System.Web.HttpUtility.HtmlDecode(thisDict.Item(key))
        End If
    End Sub

    Private Shared Sub setToURLDecode(ByVal key As String, ByRef thisDict As Dictionary(Of String, Object))
        If thisDict.ContainsKey(key) = True Then
            thisDict.Item(key) = getURLDecodeOfString(thisDict.Item(key))
        End If
    End Sub

    Private Shared Function getURLDecodeOfString(ByVal str As String) As String
        If str Is Nothing Then Return Nothing
        Dim thisUri As New Uri(str, UriKind.Absolute)

        If (thisUri.LocalPath.StartsWith("\\localhost\")) Then
            Return thisUri.LocalPath.Replace("\\localhost\", "")
        End If
        Return thisUri.LocalPath
    End Function

    Public Shared Function parseXMLFile(ByVal xmlFilePath As String) As Dictionary(Of String, Object)
        If xmlFilePath Is Nothing Then Return Nothing
        Dim objBrowse As Xml.XmlTextReader = Nothing
        Try

            Dim secondsTried As Integer = 0
            ' Polls up to 10 times, 100 ms apart, so the file has about one second to appear
            ' before the parse returns Nothing.
            While ((Not IO.File.Exists(xmlFilePath)) And secondsTried < 10)
                System.Threading.Thread.Sleep(100)
                secondsTried += 1
                LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Warning, "looking for " & xmlFilePath & "...")
            End While

            If Not IO.File.Exists(xmlFilePath) Then
                LogViewer.LogEvent(String.Format("No XML file found at path {0}.  Aborting XML parse.", xmlFilePath))
                Return Nothing
            End If

            objBrowse = New Xml.XmlTextReader(xmlFilePath)
            ' The resolver is cleared and DTD processing is ignored, so the plist DOCTYPE is
            ' neither fetched nor validated.
            objBrowse.XmlResolver = Nothing
            Dim readerSettings As Xml.XmlReaderSettings = New Xml.XmlReaderSettings()
            readerSettings.DtdProcessing = Xml.DtdProcessing.Ignore
            readerSettings.ValidationType = Xml.ValidationType.None
            readerSettings.XmlResolver = Nothing
            Dim xmlReader As Xml.XmlReader = Xml.XmlReader.Create(objBrowse, readerSettings)
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Warning, "Phone to PC has located the iTunes library file:" & xmlFilePath)
            ' Positions the reader on the plist element, so the document loaded next starts there
            ' and its first child node is that element.
            xmlReader.ReadToFollowing("plist")

            Dim xmlDoc As New System.Xml.XmlDocument
            xmlDoc.Load(xmlReader)

            ' The cast throws if the plist root is not a dict; like any other error here, it is
            ' handled by the Catch below.
            Dim libraryDict As Dictionary(Of String, Object) = readKeyAsDictionaryEntry(xmlDoc.ChildNodes(0))

            xmlReader.Close()
            Return libraryDict

        Catch ex As Exception
            ' Any failure, such as a missing plist element or malformed XML, is logged and shown
            ' in a message box, and Nothing is returned; the Finally block still closes the
            ' underlying reader.
            Dim errStr As String = String.Format(My.Resources.LocalizedResources.txtITunesXMLReaderErrorParsingMessage, ex.ToString())
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, errStr)
            MsgBox(errStr)
            Return Nothing
        Finally
            If objBrowse IsNot Nothing Then objBrowse.Close()
        End Try
    End Function

    Public Shared Function loadITunesMusicLibrary(ByVal iTunesMusicLibXMLPath As String) As Dictionary(Of String, Object)
        LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "***Started iTunes Library XML DB Parse******")
        SplashScreen1.SplashScreenTextUpdate(My.Resources.LocalizedResources.txtSplashTextParsingItunesMusicLibrary)
        ' The splash text has already been updated even when the path is Nothing.
        If (iTunesMusicLibXMLPath) Is Nothing Then Return Nothing
        Try
            Dim itunesLibRead As Dictionary(Of String, Object) = parseXMLFile(iTunesMusicLibXMLPath)
            If itunesLibRead Is Nothing Then
                LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "***Finished iTunes Library XML DB Parse******")
                MsgBox(My.Resources.LocalizedResources.txtITunesXMLReaderCantFindLibraryFiles)
                Return Nothing
            End If
            ' "Tracks" maps each track ID to a dictionary of that track's fields. A missing key or
            ' an entry that is not a dictionary throws here or in the loop, and the whole load
            ' returns Nothing.
            Dim tracks As Dictionary(Of String, Object) = itunesLibRead("Tracks")

            For Each keyEntry As Dictionary(Of String, Object) In tracks.Values
                setToHTMLDecode("Name", keyEntry)
                setToHTMLDecode("Artist", keyEntry)
                setToHTMLDecode("Album", keyEntry)
                setToHTMLDecode("Genre", keyEntry)
                setToHTMLDecode("Kind", keyEntry)
                ' Location holds a file URL; it is turned into a local path so it can later be
                ' copied into PCLocation.
                setToURLDecode("Location", keyEntry)
                setToHTMLDecode("Comments", keyEntry)
            Next
            ' The save folder defaults to the library's Music Folder only while the setting is
            ' empty, so a path already set is kept.
            If (My.Settings.destinationSavePath = "") Then
                My.Settings.destinationSavePath = getURLDecodeOfString(itunesLibRead("Music Folder")).Replace("\\localhost\", "")
            End If
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "***Finished (successfully) iTunes Library XML DB Parse******")
            Return itunesLibRead
        Catch e As Exception
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Exception in loadITunesMusicLibrary: " & e.ToString())
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Phone to PC was unable to load your music library at the following path: " & iTunesMusicLibXMLPath)
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "***Finished iTunes Library XML DB Parse******")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The device is stored before the thread starts because the thread reads it from the field.
    ''' The call returns at once, and results arrive later through the track objects and the summary
    ''' tab.
    ''' </summary>
    Public Sub setTracksExistLocally(ByRef thisIPodDevice As PodObject)
        ipodDevice = thisIPodDevice
        Dim currentThread As Threading.Thread
        currentThread = New Threading.Thread(AddressOf Me.setTracksExistLocallyThread)
        currentThread.Name = "setTracksExistLocallyThread"
        currentThread.Start()
    End Sub

    Private Sub setTracksExistLocallyThread()
        Dim matchingTracks As Dictionary(Of String, Object)
        Dim sanityCheckCopyVal As Dictionary(Of String, Object)
        Dim localValsStruc As ipodVSitunesValues
        Dim splashScreenString As String = My.Resources.LocalizedResources.txtSplashTextMatchingTracksOnDeviceToITunes
        LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, splashScreenString)
        SplashScreen1.SplashScreenTextUpdate(splashScreenString)

        ' Without a parsed library or a device, no track is marked and the summary tab is not
        ' updated.
        If ((GlobalVars.itunesMusicLibraryXMLParsed Is Nothing) = True) Or ipodDevice Is Nothing Then
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "iTunes XML Music Library parse failed")
            Return
        End If
        localValsStruc = New ipodVSitunesValues
        sanityCheckCopyVal = GlobalVars.itunesMusicLibraryXMLParsed

        ' The library must hold a "Tracks" dictionary of track dictionaries, in the shape
        ' loadITunesMusicLibrary returns; otherwise this lookup or the loop's cast throws on this
        ' thread.
        matchingTracks = sanityCheckCopyVal("Tracks")

        If Not ipodDevice.musicLib Is Nothing Then
            For Each thisTrack As PodMusicTrack In ipodDevice.musicLib

                ' Each device track is compared with library tracks until the first match, so the
                ' work grows with device tracks times library tracks. Option Compare Text makes
                ' the Name, Artist and Album comparisons case-insensitive, and missing library
                ' fields compare as "".
                For Each keyEntry As Dictionary(Of String, Object) In matchingTracks.Values
                    If thisTrack.Name = getNotNullString("Name", keyEntry) And thisTrack.Artist = getNotNullString("Artist", keyEntry) _
                    And thisTrack.Album = getNotNullString("Album", keyEntry) Then
                        'this is the same track, since track name, artist and album are exactly the same
                        thisTrack.iTunesXMLTrackData = keyEntry
                        thisTrack.isAlreadyOnPC = True
                        thisTrack.PCLocation = getNotNullString("Location", keyEntry)
                        thisTrack.itunesTrackID = getNotNullString("Track ID", keyEntry)
                        ' A matched track counts as music when hasAudioOnly is set and as video
                        ' only otherwise; a track with neither flag is marked but not counted.
                        If (thisTrack.hasAudioOnly = True) Then
                            localValsStruc.musicAlreadyInItunes += 1
                            localValsStruc.musicAlreadyInItunesSize += thisTrack.Size()
                        ElseIf (thisTrack.hasVideo = True) Then
                            localValsStruc.videoAlreadyInItunes += 1
                            localValsStruc.videoAlreadyInItunesSize += thisTrack.Size()
                        End If
                        Exit For 'no need to keep looking for it!!!!'
                    End If
                Next

                ' Unmatched tracks have their iTunes data cleared and are counted as not in
                ' iTunes, using the same audio and video split.
                If thisTrack.isAlreadyOnPC = False Then
                    'we didn't find the track in the iTunes library..
                    thisTrack.iTunesXMLTrackData = Nothing
                    thisTrack.isAlreadyOnPC = False
                    thisTrack.PCLocation = Nothing
                    thisTrack.itunesTrackID = 0
                    If (thisTrack.hasAudioOnly = True) Then
                        localValsStruc.musicNotInItunes += 1
                        localValsStruc.musicNotInItunesSize += thisTrack.Size
                    ElseIf (thisTrack.hasVideo = True) Then
                        localValsStruc.videoNotInItunes += 1
                        localValsStruc.videoNotInItunesSize += thisTrack.Size
                    End If
                End If
            Next

            ' The totals are sent once, after every device track has been checked.
            GlobalVars.globalSummaryTabHandler.updateIPODvsITUNESvalues(localValsStruc)
        End If
        ' Reached whether or not the device had a music library.
        LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "iTunes XML Library Parse succeeded")
    End Sub

End Class 'end class
