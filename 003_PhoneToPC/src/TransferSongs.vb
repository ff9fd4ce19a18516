Option Compare Text

Imports System.IO
Imports iTunesLib
Imports System.Threading
Imports System.Globalization
Imports MPCrashReporter.LogViewer

Public Class TransferSongs


    Friend WithEvents transferButtonHandler As TransferButtonHandler
    ''' <summary>
    ''' Shared by every instance. Reset at the start of each transfer and again when the worker
    ''' starts.
    ''' </summary>
    Public Shared successfulTransfers As Integer = 0
    Public Shared failedTransfers As Integer = 0
    Public Shared successfulPlaylistAdditions As Integer = 0
    ''' <summary>
    ''' Shared across tracks, so choosing to stop asking applies to the rest of the transfer; reset
    ''' for each new transfer.
    ''' </summary>
    Public Shared ignoreAllErrs As Boolean = False
    Public Shared currentTrackText As String = ""
    Public activeTrackTransfer As PodMusicTrack = Nothing
    Public nowTransferingCount As Integer


    Public Event CurrentListIndexChanged()

    Public Event ItemTransfered()

    Private copyThread As Thread
    Private PodRipIsRegistered As Boolean
    Public transferCanceled As Boolean

    ' Playlist for transfered tracks & new albumart.
    Public destinationPlaylist As iTunesLib.IITPlaylist

    ' Maintain a queue of tracks while transfering them.
    Public checkTrackList As List(Of PodMusicTrack)
    Public Shared targetMusicFolder As String
    Public targetDevice As PodObject

    '-------------------------------------------------------------------------------------
    ' Take a string and remove all "bad" user file system characters.
    '-------------------------------------------------------------------------------------
    Private Shared Function replaceBadFileNameCharacters(ByVal str As String) As String
        If str Is Nothing Then Return ""
        Dim badChars() As Char = System.IO.Path.GetInvalidFileNameChars()
        For Each c As Char In badChars
            str = str.Replace(c, "")
        Next
        Return str
    End Function

    '-------------------------------------------------------------------------------------
    ' Take a String and return a substring of <maxLen is needed, then call replaceBadFileNameCharacters on it.
    '-------------------------------------------------------------------------------------
    Private Shared Function filePathStringFromTrackDetail(ByVal thisPath As String, ByVal maxLen As Integer) As String
        If thisPath Is Nothing Then Return ""

        If thisPath.Length > maxLen Then
            thisPath = thisPath.Substring(0, Math.Min(thisPath.Length, maxLen))
        End If

        ' Backslashes are removed so a tag cannot add folder levels, and "%" is removed so tag
        ' text cannot be read as a later placeholder by the chained Replace calls.
        Return replaceBadFileNameCharacters(thisPath.Replace("\", "").Replace("%", "")).Trim
    End Function

    '-------------------------------------------------------------------------------------
    ' Take a 2 digit (or less) int and pad it with a leading zero, so every file track will ascend in order.
    '-------------------------------------------------------------------------------------
    Private Shared Function filePathStringFromTwoDigitNumber(ByVal thisInt As Integer) As String
        ' Zero or negative gives an empty field, and 7 becomes "07", so file names sort in order
        ' up to 99.
        If thisInt <= 0 Then Return ""
        If thisInt < 10 Then
            Return "0" & thisInt.ToString()
        Else
            Return thisInt.ToString()
        End If
    End Function

    '-------------------------------------------------------------------------------------
    ' Setup full PathName=<userDocs>\music\<bandname>\<album>\<0# trackNumber - Song Name.mp3>
    '-------------------------------------------------------------------------------------
    Private Shared Function getTrackDestinationPath(ByVal thisPodTrack As PodMusicTrack) As String
        validateRootMusicFolderDir()

        Dim newPathFileName As String
        Dim savePathString As String
        Dim newName As String

        Dim savePathStringLen As Integer
        Dim newNameLen As Integer
        Dim maxFileNameLen As Integer

        ' This is the active window userDocs\<Music>\<iPod>
        Dim newPath As String = targetMusicFolder.Replace("file://localhost/", "")

        ' Strip out invalid chars from target folder path name.
        Dim badPathChars() As Char = System.IO.Path.GetInvalidPathChars()
        For Each c As Char In badPathChars
            newPath = newPath.Replace(c, "")
        Next

        ' Setup a full path for "Artist\Album\Song.mp3".
        Dim localFileSaveStructure As String = My.Settings.fileSaveStructure.Replace("%t", "").Replace("%a", filePathStringFromTrackDetail(thisPodTrack.Artist, 35)).Replace("%b", filePathStringFromTrackDetail(thisPodTrack.Album, 35)).Replace("%g", filePathStringFromTrackDetail(thisPodTrack.Genre, 35)).Replace("%n", filePathStringFromTwoDigitNumber(thisPodTrack.TrackNumberInAlbum)).Replace(".", "").Replace("\ ", "\").Replace(" \", "\")
        savePathString = localFileSaveStructure.TrimStart("\")
        savePathStringLen = newPath.Length
        newNameLen = savePathString.Length
        ' The title gets what is left of 250 characters after the target folder and the title-less
        ' pattern. For example, a 60-character folder and "Artist\Album\07 - " (40) leave 150 for
        ' the title, before the extension is added.
        maxFileNameLen = 250 - (newNameLen + savePathStringLen)

        ' Build the final file path string with the track name.
        Dim endFileName As String = My.Settings.fileSaveStructure.Replace("%t", filePathStringFromTrackDetail(thisPodTrack.Name, maxFileNameLen)).Replace("%a", filePathStringFromTrackDetail(thisPodTrack.Artist, 35)).Replace("%b", filePathStringFromTrackDetail(thisPodTrack.Album, 35)).Replace("%g", filePathStringFromTrackDetail(thisPodTrack.Genre, 35)).Replace("%n", filePathStringFromTwoDigitNumber(thisPodTrack.TrackNumberInAlbum)).Replace(".", "").Replace("\ ", "\").Replace(" \", "\")
        savePathString = endFileName.TrimStart("\")
        ' A single Replace turns "\\\" into "\\", so this loops until no doubled separators are
        ' left from empty fields.
        While savePathString.Contains("\\")
            savePathString = savePathString.Replace("\\", "\")
        End While

        ' Add the extension and combine it with the target folder.
        Dim extension As String = Path.GetExtension(thisPodTrack.FileSource)
        newName = savePathString & extension
        newPathFileName = Path.Combine(newPath, newName)
        newPathFileName = Utilities.incrementIfPathExists(newPathFileName)

        ' Strip out invalid chars from full path\song name.mp3 string.
        Dim badFilePathChars() As Char = System.IO.Path.GetInvalidPathChars()
        For Each c As Char In badFilePathChars
            newPathFileName = newPathFileName.Replace(c, "")
        Next

        Return newPathFileName
    End Function

    '-------------------------------------------------------------------------------------
    ' Make sure the target music folder is set.
    '-------------------------------------------------------------------------------------
    Private Shared Sub validateRootMusicFolderDir()
        ' Returns only once a non-empty folder is set; the dialog is shown again until then.
        Dim requestedFolder As Boolean = False
        While Not requestedFolder
            If targetMusicFolder IsNot Nothing AndAlso targetMusicFolder <> "" Then
                Return
            End If
            My.Forms.DLG_ValidateTargetFolder.ShowDialog(P2PMainView.commonInstance)
        End While
    End Sub

    '-------------------------------------------------------------------------------------
    ' Actually copy a song from the iPod to the PC.
    '-------------------------------------------------------------------------------------
    Public Function CopySong(ByRef currentTrack As PodMusicTrack, ByRef ipodSourceDevice As PodObject) As Boolean

        ' Save handle to the destination for the track.
        Dim destinationPathFileName As String = getTrackDestinationPath(currentTrack)
        Dim destinationFolder As String = Directory.GetParent(destinationPathFileName).ToString

        Dim trackSourcePathFilename As String

        ' A destination folder that cannot be made fails the track like a failed copy.
        Try
            SyncLock Me
                If Not Directory.Exists(destinationFolder) Then
                    If Not Directory.Exists(Directory.GetParent(destinationFolder).ToString) Then
                        Directory.CreateDirectory(Directory.GetParent(destinationFolder).ToString)
                    End If
                    Directory.CreateDirectory(destinationFolder)
                End If
            End SyncLock


            ' Copy the file form the PodObject to the PC.
            If ipodSourceDevice.isIPhone Then
                LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, "copying from iPhone@: " & currentTrack.FileSource.Replace(":", "/") & " ::: to: " & destinationPathFileName)
                ' A failed device copy returns False and counts in failedTransfers.
                If Not ipodSourceDevice.iphoneObject.CopyFromDeviceToComputer(currentTrack.FileSource, destinationPathFileName, "com.apple.afc") Then
                    LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, "file not copied from iphone")
                    failedTransfers += 1
                    Return False
                End If
            Else
                ' Device paths use ":" or "/" as separators. The leading "\" is trimmed because
                ' Path.Combine would drop the drive root if the second part were rooted.
                trackSourcePathFilename = Path.Combine(ipodSourceDevice.driveInfo.RootDirectory.ToString, (currentTrack.FileSource.Replace(":", "\").Replace("/", "\")).TrimStart("\"))
                LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, "copying from iPod@: " & trackSourcePathFilename & " ::: to: " & destinationPathFileName)
                ' Ignore stops asking for this track, a DialogResult of None stops asking for the
                ' rest of the transfer, and any other answer checks the file again. If the file is
                ' still missing, File.Copy throws and the track fails below.
                While Not File.Exists(trackSourcePathFilename) And ignoreAllErrs = False
                    If My.Forms.DLG_iPodSourceLost.ShowDialog = Windows.Forms.DialogResult.Ignore Then
                        Exit While
                    ElseIf My.Forms.DLG_iPodSourceLost.DialogResult = Windows.Forms.DialogResult.None Then
                        ignoreAllErrs = True
                        Exit While
                    End If
                End While

                ' The folder check and the copy share one lock, so two copies on this instance
                ' cannot interleave creating folders with writing files.
                SyncLock Me
                    If Not Directory.Exists(destinationFolder) Then
                        If Not Directory.Exists(Directory.GetParent(destinationFolder).ToString) Then
                            Directory.CreateDirectory(Directory.GetParent(destinationFolder).ToString)
                        End If
                        Directory.CreateDirectory(destinationFolder)
                    End If
                    File.Copy(trackSourcePathFilename, destinationPathFileName, True)
                End SyncLock
            End If

        Catch ex As Exception
            LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, "!!copyFromPod failed!! from: " & currentTrack.FileSource & " to " & destinationPathFileName & "!!ex: " & ex.ToString)
            failedTransfers += 1
            Return False
        End Try




        ' If the file copy was successful, do the pod location is this new file.
        If File.Exists(destinationPathFileName) Then
            successfulTransfers += 1
            currentTrack.PCLocation = destinationPathFileName
            currentTrack.isAlreadyOnPC = True
            currentTrack.isTransfered = True
        Else
            ' If the file copy failed, don't do anything cuz we can't add a file to iTunes library that doesn't exist.
            failedTransfers += 1
        End If

        ' True only means no exception was raised. A missing destination file is counted in
        ' failedTransfers instead.
        Return True
    End Function

    '-------------------------------------------------------------------------------------
    ' Take a list of XML defined track info and try to find and return an existing track from iTunes.
    '-------------------------------------------------------------------------------------
    Public Shared Function iITTrackFromXMLTrackDict(ByRef thisDict As Dictionary(Of String, Object)) As IITTrack
        If thisDict Is Nothing Then Return Nothing
        Dim trackID As String = CType(thisDict.Item("Persistent ID"), String)
        If trackID Is Nothing Then Return Nothing
        ' The 16 hex digits of the Persistent ID split into high and low 32-bit halves. For
        ' "0123456789ABCDEF" that gives 0x01234567 and 0x89ABCDEF, and the latter parses as a
        ' negative Integer. IDs shorter than 16 characters throw here.
        Dim highID As Integer = Integer.Parse(trackID.Substring(0, 8), NumberStyles.HexNumber)
        Dim lowID As Integer = Integer.Parse(trackID.Substring(8, 8), NumberStyles.HexNumber)
        Dim thisIITTrack As IITTrack
        ' Retries for as long as the user picks Retry. Cancel sets the transfer-wide cancel flag
        ' and returns Nothing.
        While True
            thisIITTrack = Nothing
            Try
                thisIITTrack = GlobalVars.iTApp.LibraryPlaylist.Tracks.ItemByPersistentID(highID, lowID)
            Catch ex As System.Runtime.InteropServices.COMException
                If MsgBox(My.Resources.LocalizedResources.txtTrackTransferErrorUnableToCommunicateWithItunes, MsgBoxStyle.RetryCancel) = MsgBoxResult.Retry Then Continue While
                DLG_TransferStatus.transferIsCancelled = True
            End Try
            Exit While
        End While
        Return thisIITTrack
    End Function

    '-------------------------------------------------------------------------------------
    ' If the setting is to create a new playlist, do it here.
    '-------------------------------------------------------------------------------------
    Public Shared Function addToPlaylistInItunes(ByRef thisPodTrack As PodMusicTrack, ByRef targetPlaylist As IITPlaylist) As Boolean
        Try
            If thisPodTrack Is Nothing Then Return False
            If thisPodTrack.iiTrack Is Nothing Then
                thisPodTrack.iiTrack = iITTrackFromXMLTrackDict(thisPodTrack.iTunesXMLTrackData)
                If thisPodTrack.iiTrack Is Nothing Then Return False
            End If

            ' Only the one track ItemByName returns is compared. If any of the four Artist or
            ' Album values is Nothing, the track is added anyway.
            If My.Settings.b_dontAddPlaylistDupes Then
                ' First check if this thing is in the playlist already!
                Dim trackName As String = thisPodTrack.iiTrack.Name
                If trackName Is Nothing Then Return False
                ' With duplicate checking off, a missing playlist fails at AddTrack instead and is
                ' caught below.
                If targetPlaylist Is Nothing Then Return False
                If targetPlaylist.Tracks Is Nothing Then Return False
                Dim existingTrack As IITTrack = targetPlaylist.Tracks.ItemByName(trackName)
                If existingTrack IsNot Nothing Then
                    If existingTrack.Album IsNot Nothing And existingTrack.Artist IsNot Nothing And thisPodTrack.iiTrack.Artist IsNot Nothing And thisPodTrack.iiTrack.Album IsNot Nothing Then
                        ' Option Compare Text makes these Artist and Album checks
                        ' case-insensitive, so "ABBA" and "Abba" count as the same track and it is
                        ' not added again.
                        If existingTrack.Artist = thisPodTrack.iiTrack.Artist And existingTrack.Album = thisPodTrack.iiTrack.Album Then
                            Return False
                        End If
                    End If
                End If
            End If

            targetPlaylist.AddTrack(thisPodTrack.iiTrack)
        Catch ex As Exception
            LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, "This track has not been added to a playlist: " & thisPodTrack.Name)
            Return False
        End Try
        Return True
    End Function

    '-------------------------------------------------------------------------------------
    ' Add the copied file to the iTunes library and apply the track's metadata.
    '-------------------------------------------------------------------------------------
    Public Shared Function addPodTrackToItunes(ByRef thisPodTrack As PodMusicTrack, ByRef thisDevice As PodObject) As Boolean

        ' Try to find the file.
        If thisPodTrack.PCLocation Is Nothing Then
            Return False
        End If

        ' Try to add the track to iTunes.
        Try

            ' Add the actual file to iTunes Library.
            Dim status As IITOperationStatus = GlobalVars.iTApp.LibraryPlaylist.AddFile(thisPodTrack.PCLocation)
            Dim trackCollection As IITTrackCollection
            Dim sleepCount As Integer = 0

            ' Bug #110 spin wheel fix.
            If status Is Nothing Then
                LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, "There was a problem adding this track to the iTunes library: " & thisPodTrack.Name)
                Return False
            End If

            ' Polls every 100 ms and gives up after 20 polls (about 2 seconds), returning False
            ' even if the import later completes.
            While status.InProgress
                Thread.Sleep(100)
                If status Is Nothing Then
                    Return False
                End If
                sleepCount += 1
                If status.InProgress And sleepCount = 20 Then
                    Return False
                End If
            End While

            ' After the file is added, grab a reference to it and apply changes.
            trackCollection = status.Tracks
            If trackCollection Is Nothing Then
                Return False
            End If
            If trackCollection.Count >= 1 Then
                ' COM collections here are 1-based.
                thisPodTrack.iiTrack = trackCollection.Item(1)
                ' Reset here because updateTrackMetaData uses retryCount to cap its retries.
                thisPodTrack.retryCount = 0
                updateTrackMetaData(thisPodTrack.iiTrack, thisPodTrack, thisDevice)
                Return True
            End If

        Catch ex As Exception
            LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, "Exception adding track to iTunes!! " & ex.ToString)
        End Try

        Return False

    End Function

    '-------------------------------------------------------------------------------------
    ' Sub to check and then apply metadata to an iitTunes track 
    '-------------------------------------------------------------------------------------
    Private Shared Sub addMetaDataNum(ByVal srcNum As Integer, ByRef itTrackNum As Integer)
        ' Only values 1 to 1000 are written; zero, negative or larger values leave the iTunes
        ' field as it was.
        If srcNum <= 0 Or srcNum > 1000 Then Exit Sub
        Try
            itTrackNum = srcNum
        Catch ex As Exception

        End Try
    End Sub

#Disable Warning BC42016 ' Conversion from 'specified type' to 'specified type' is not supported in strict mode.
    ' Sub to check and then apply metadata to an iitTunes track 
    Private Shared Sub addMetaDataItem(ByVal sourceString As String, ByRef IITTrackString As String)
        If sourceString Is Nothing Then Exit Sub
        Try
            IITTrackString = sourceString
        Catch ex As Exception

        End Try
    End Sub
#Enable Warning BC42016 ' Conversion from 'specified type' to 'specified type' is not supported in strict mode.

    '-------------------------------------------------------------------------------------
    ' Take the metadata from the podTrack and apply it to the iitTrack.
    '-------------------------------------------------------------------------------------
    Public Shared Sub updateTrackMetaData(ByRef thisIITtrack As iTunesLib.IITTrack, ByRef thisPodTrack As PodMusicTrack, ByRef thisDevice As PodObject)

        If thisIITtrack Is Nothing Then Exit Sub

        addMetaDataItem(thisPodTrack.Name, thisIITtrack.Name)
        Try

            ' Update the basic ID3 tags
            addMetaDataItem(thisPodTrack.Artist, thisIITtrack.Artist)
            addMetaDataItem(thisPodTrack.Album, thisIITtrack.Album)
            ' These go through the string helper, so they skip the 1 to 1000 range check applied
            ' to the numbers below.
            addMetaDataItem(thisPodTrack.playCount, thisIITtrack.PlayedCount)
            addMetaDataItem(thisPodTrack.Stars, thisIITtrack.Rating)
            addMetaDataItem(thisPodTrack.Genre, thisIITtrack.Genre)
            addMetaDataItem(thisPodTrack.Comment, thisIITtrack.Comment)

            ' Add MetaData
            addMetaDataNum(thisPodTrack.TrackNumberInAlbum, thisIITtrack.TrackNumber)
            addMetaDataNum(thisPodTrack.TotalTracksInAlbum, thisIITtrack.TrackCount)
            addMetaDataNum(thisPodTrack.Year, thisIITtrack.Year)
            addMetaDataItem(thisPodTrack.Composer, thisIITtrack.Composer)
            addMetaDataNum(thisPodTrack.BPM, thisIITtrack.BPM)
            addMetaDataNum(thisPodTrack.relativeVolume, thisIITtrack.VolumeAdjustment)
        Catch ex As Exception
            ' Try again.
            Thread.Sleep(100)
            LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, "Retrying metadata update for " & thisPodTrack.Name)
            ' Each retry rewrites every field from the start, waiting 100 ms first. After 20
            ' failures the tags are left as they are and artwork is still tried.
            thisPodTrack.retryCount += 1
            If thisPodTrack.retryCount < 20 Then
                updateTrackMetaData(thisIITtrack, thisPodTrack, thisDevice)
            End If
        End Try

        ' Add the podArt to the PC track
        If thisPodTrack.iiTrack.Artwork.Count = 0 Then
            Using albumArtImage As System.Drawing.Image = ArtworkMethods.getAlbumArtImage(thisPodTrack, thisDevice)
                If albumArtImage IsNot Nothing Then
                    Dim tempImagePathFileName As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & ".jpg"
                    albumArtImage.Save(tempImagePathFileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                    thisIITtrack.AddArtworkFromFile(tempImagePathFileName)
                    File.Delete(tempImagePathFileName)
                End If
            End Using
        End If
    End Sub

    '-------------------------------------------------------------------------------------
    ' Copy the checked tracks and add them to iTunes on a worker thread.
    '-------------------------------------------------------------------------------------
    Public Sub CopySongThreader()

        ' Get some app wide info.
        Dim autoAdd As Boolean = My.Settings.shouldImportTracksToItunes
        Dim createPlaylist As Boolean = My.Settings.shouldAddTracksToPlaylistsInItunes

        nowTransferingCount = 0

        successfulPlaylistAdditions = 0
        successfulTransfers = 0
        failedTransfers = 0

        If targetDevice Is Nothing Then
            targetDevice = ConnectedDeviceHandler.SharedInstance.SelectedDevice
        End If

        ' Loop through the local checked tracks.
        For Each podTrack As PodMusicTrack In checkTrackList
            ' Cancel is seen only between tracks; a track that has started finishes copy, import
            ' and playlist steps.
            If DLG_TransferStatus.transferIsCancelled Then
                LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, "Transferring cancelled")
                Exit For
            End If

            podTrack.IsActiveTransfer = True
            nowTransferingCount += 1

            currentTrackText = String.Format("{0} - {1}" & vbCrLf & "{2}", podTrack.Artist, podTrack.Name, My.Resources.LocalizedResources.txtBusyStatusCopyingToComputer)

            ' Do the less processor intensive copying first.
            RaiseEvent CurrentListIndexChanged()

            If Not podTrack.isAlreadyOnPC Then
                LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, "Copying... " & podTrack.Name)
                If CopySong(podTrack, targetDevice) Then
                    LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, "TRANSFER SUCCESS: " & successfulTransfers.ToString())
                End If
            End If


            ' Import happens only for tracks marked transfered by this run's copy or an earlier
            ' one.
            If podTrack.isTransfered Then
                ' Add the PC track to iitunes library -AND- apply the album art also.
                If autoAdd Then
                    currentTrackText = String.Format("{0} - {1}" & vbCrLf & "{2}", podTrack.Artist, podTrack.Name, My.Resources.LocalizedResources.txtBusyStatusImportingToItunes)
                    RaiseEvent CurrentListIndexChanged()

                    ' A failed import clears isAlreadyOnPC, so a later transfer copies the song
                    ' again.
                    podTrack.isAlreadyOnPC = addPodTrackToItunes(podTrack, targetDevice)
                    LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, "Importing... " & podTrack.Name)
                End If

            End If

            ' This runs even if the copy failed, because the playlist step finds the track through
            ' its iTunes persistent ID.
            If createPlaylist = True And Not destinationPlaylist Is Nothing Then
                currentTrackText = String.Format("{0} - {1}" & vbCrLf & "{2}", podTrack.Artist, podTrack.Name, My.Resources.LocalizedResources.txtBusyStatusAddingToPlaylist)
                RaiseEvent CurrentListIndexChanged()

                ' Try to add the track to the playist.
                If addToPlaylistInItunes(podTrack, destinationPlaylist) Then successfulPlaylistAdditions += 1
            End If

            ' Update the progress box with the success or failure.
            podTrack.IsActiveTransfer = False
            ' Unchecked so a repeated transfer does not queue this track again.
            podTrack.IsChecked = False
            RaiseEvent ItemTransfered()
        Next

        ' Make the transfer status window go away -AND- make the GUI ask you to register again.
        DLG_TransferStatus.closeTransferStatus()

        DLG_TransferComplete.showTransferCompleteMessage(successfulTransfers, failedTransfers, successfulPlaylistAdditions)
        If Not My.Settings.isRegistered Then
            My.Forms.DLG_RegisterNow.showWithTimer()
        End If
        enablePlaylistListview()
        GlobalVars.globalSummaryTabHandler.updateHardDiskCapacityInfo()
        GlobalVars.globalTransferButtonHandler.enableBtnTransfer()
        GlobalVars.globalTransferButtonHandler.enableBtnAutoTransfer()
    End Sub

    Public Delegate Sub enablePlaylistListviewCallback()
    Public Sub enablePlaylistListview()
        ' The worker thread calls this, so it re-enters itself on the control's UI thread.
        If GlobalVars.globalPlaylistTableHandler.lv_playlists.InvokeRequired Then
            GlobalVars.globalPlaylistTableHandler.lv_playlists.Invoke(New enablePlaylistListviewCallback(AddressOf enablePlaylistListview))
        Else
            GlobalVars.globalPlaylistTableHandler.lv_playlists.Enabled = True
        End If
    End Sub

    '-------------------------------------------------------------------------------------
    ' Find/create the playlist (iTunes object) to add the new tracks to.
    '-------------------------------------------------------------------------------------
    Public Shared Function getTargetIITPlaylist(ByVal playlistName As String) As IITPlaylist
        If playlistName Is Nothing Then Return Nothing
        If playlistName = "" Then Return Nothing
        Dim Playlists As IITPlaylistCollection = Nothing
        Dim existingPlaylist As IITPlaylist = Nothing
        Try
            Playlists = GlobalVars.iTApp.LibrarySource.Playlists
            ' Any lookup failure is treated as not found and a new playlist is created. If
            ' creation fails, a message is shown and Nothing is returned.
            existingPlaylist = Playlists.ItemByName(playlistName)
        Catch ex As Exception
            existingPlaylist = Nothing
        End Try
        Try
            If existingPlaylist Is Nothing Then
                existingPlaylist = GlobalVars.iTApp.CreatePlaylist(playlistName)
            End If
        Catch ex As Exception
            MsgBox(String.Format(My.Resources.LocalizedResources.txtTransferTracksErrorCreatingPlaylistInItunes, ex.ToString))
        End Try
        Return existingPlaylist
    End Function

    '-------------------------------------------------------------------------------------
    ' Log the settings a transfer starts with.
    '-------------------------------------------------------------------------------------
    Public Shared Sub writeTransferStartingEventToLogger(ByVal isAutoTransfer As Boolean)
        ' Get registration info
        Dim isRegistered As String = My.Settings.registrationKey
        ' Only whether a key is present is logged, never the key itself.
        If isRegistered Is Nothing Then isRegistered = ""
        LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Beginning song transfer!" + vbCrLf +
                    "  CreatePlaylist=" + (My.Settings.shouldAddTracksToPlaylistsInItunes).ToString + vbCrLf +
                    "  isRegistered=" + (isRegistered <> "").ToString + vbCrLf +
                    "  isAutoTransfer=" + isAutoTransfer.ToString)
    End Sub

    '-------------------------------------------------------------------------------------
    ' Start the new song copying thread.
    '-------------------------------------------------------------------------------------
    Public Sub Transfer_Checked_Songs()

        ' Reset some vars
        ignoreAllErrs = False
        successfulPlaylistAdditions = 0
        failedTransfers = 0
        successfulTransfers = 0

        ' Playlist crap
        If My.Settings.shouldAddTracksToPlaylistsInItunes Then
            ' Looked up on the UI thread before the worker starts. An empty name leaves it
            ' Nothing, which skips the playlist step.
            destinationPlaylist = getTargetIITPlaylist(P2PMainView.commonInstance.P2PMediaView1.tbox_playlistDestinationName.Text)
        End If

        writeTransferStartingEventToLogger(False)

        ' Put another window up with checkboxes for each track being copied/copied.
        My.Forms.DLG_TransferStatus.Show()

        My.Forms.DLG_TransferStatus.ProgressBar1.Value = 0
        ' Re-enabled by enablePlaylistListview when the worker finishes.
        GlobalVars.globalPlaylistTableHandler.lv_playlists.Enabled = False
        My.Forms.P2PMainView.tabCtrl_MainTabControl.SelectTab(My.Forms.P2PMainView.tab_Songs)

        ' Init the list of tracks to be transfered.
        transferCanceled = False

        ' Build a list of songs to be tranfer checked.
        Dim checkedTracks As List(Of PodMusicTrack) = P2PMediaView.SharedInstance.CheckedTracks
        ' The worker iterates this list of its own, not the view's collection.
        checkTrackList = New List(Of PodMusicTrack)
        Dim count As Integer = 0

        ' The limit is checked after Add, so an unregistered copy queues 11 tracks: the 11th is
        ' added when count reaches 10.
        For Each pod As PodMusicTrack In checkedTracks
            checkTrackList.Add(pod)

            If Not My.Settings.isRegistered Then
                If count >= 10 Then
                    Exit For
                End If
            End If
            count += 1
        Next

        My.Forms.P2PMainView.lbl_statusText.Visible = True

        copyThread = New Thread(AddressOf CopySongThreader)
        copyThread.Name = "CopySongThreader"
        copyThread.Start()

    End Sub

    ' Raised when the transfer has completed.
    Public Event TransferComplete()

End Class
