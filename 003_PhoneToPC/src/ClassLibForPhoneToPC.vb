Option Compare Text

Imports System.Windows.Forms
Imports MPCrashReporter
Imports MPCrashReporter.LogViewer

Public Class FileSystemWatcher
    Private Declare Function SHChangeNotify Lib "Shell32.dll" (ByVal wEventID As Int32, ByVal uFlags As Int32, ByVal dwItem1 As Int32, ByVal dwItem2 As Int32) As Int32
    ''' <summary>
    ''' Paths of the files that copyToPCthreadStart copies in one batch; that method returns at once
    ''' while this is Nothing and sets it back to Nothing once the batch is done.
    ''' </summary>
    Dim filesToCopyToPC As String()
    ''' <summary>
    ''' Set by handleFSMHit from the dropped marker file: the directory is the folder the marker was
    ''' created in, and the file is the marker's full path.
    ''' </summary>
    Dim targetDirForTransferFromIPhoneToPC As String, targetFileForTransferFromIPhoneToPC As String
    ''' <summary>
    ''' Has the same parameterless signature as copyLVSelectedFilesFromIPhoneToPC, so that method
    ''' can pass itself to Invoke.
    ''' </summary>
    Delegate Sub copyLVSelectedFilesFromIPhoneToPCCallback()

    ''' <summary>
    ''' Watchers are created and started here, so any fixed drive that is not ready when the object
    ''' is built is never watched.
    ''' </summary>
    Sub New()
        setupFSMs()
    End Sub

    ''' <summary>
    ''' Copies each listed file into the target directory under its own name, one at a time, and
    ''' reports a failure in a message box without stopping the rest of the batch.
    ''' </summary>
    Private Sub copyToPCthreadStart()
        If filesToCopyToPC Is Nothing Then
            Exit Sub
        End If
        Dim targetDir As String = targetDirForTransferFromIPhoneToPC, targetFile As String = "", targetForCopy As String
        For copyFileIndex = 0 To filesToCopyToPC.Length - 1
            Dim sourceFile As String = filesToCopyToPC(copyFileIndex)
            ' Cuts the parent path off the source but keeps the separator, e.g. "C:\a\b.txt" with
            ' parent "C:\a" leaves "\b.txt", which is then appended to the target directory.
            targetFile = filesToCopyToPC(copyFileIndex).Substring(IO.Directory.GetParent(filesToCopyToPC(copyFileIndex)).ToString.Length)
            targetForCopy = targetDir & targetFile
            Try
                ' File.Copy is given no overwrite flag, so an existing target throws and is
                ' reported through the Catch below.
                IO.File.Copy(sourceFile, targetForCopy)
                If IO.File.Exists(targetForCopy) = False Then
                    MsgBox(My.Resources.LocalizedResources.txtFileSystemWatcherErrorCopyingFile)
                End If
            Catch ex As Exception
                MsgBox(My.Resources.LocalizedResources.txtFileSystemWatcherErrorCopyingFile & vbNewLine & vbNewLine & ex.ToString)
            End Try
            ' Sends a shell change notification after every file, whether or not its copy worked.
            SHChangeNotify(&H8000000, 0, 0, 0)
        Next
        filesToCopyToPC = Nothing
    End Sub

    ''' <summary>
    ''' Saves every thumbnail selected in the shared photo view as a JPEG in the drop target folder,
    ''' and always runs on the list view's UI thread.
    ''' </summary>
    Private Sub copyLVSelectedFilesFromIPhoneToPC()
        Try
            If P2PPhotoView.SharedInstance.lvThumbnails.InvokeRequired Then
                ' Watcher events arrive on a worker thread, so the method runs itself again on the
                ' control's thread; Invoke waits for that run to end before this call exits.
                P2PPhotoView.SharedInstance.lvThumbnails.Invoke(New copyLVSelectedFilesFromIPhoneToPCCallback(AddressOf copyLVSelectedFilesFromIPhoneToPC))
                Exit Sub
            End If
            Dim targetDir As String = targetDirForTransferFromIPhoneToPC, targetFile As String
            For Each lvItem As ListViewItem In P2PPhotoView.SharedInstance.lvThumbnails.SelectedItems
                ' Each selected item's Tag must hold a PodImageData, or the conversion or the call
                ' after it throws and the Catch ends the whole loop.
                Dim thumbImageData As PodImageData = lvItem.Tag, pictureToCopy As Image = thumbImageData.getImageForImageData(True)

                ' Only the base name of the destination name is kept, so the extension is always
                ' replaced, e.g. "IMG_1.PNG" becomes "IMG_1.jpg" in the target folder.
                targetFile = IO.Path.Combine(targetDir, IO.Path.GetFileNameWithoutExtension(P2PPhotoView.getDestinationFileNameForImageData(thumbImageData, targetDir)))
                targetFile &= ".jpg"
                pictureToCopy.Save(targetFile, System.Drawing.Imaging.ImageFormat.Jpeg)
                If IO.File.Exists(targetFile) = False Then
                    MsgBox(My.Resources.LocalizedResources.txtFileSystemWatcherErrorSavingImage)
                End If
            Next
        Catch ex As Exception
            MsgBox(My.Resources.LocalizedResources.txtFileSystemWatcherErrorSavingImage & vbNewLine & vbNewLine & ex.ToString)
        End Try
        ' Outside the Try, so the shell is notified even when saving failed part way through.
        SHChangeNotify(&H8000000, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Starts one watcher at the root of each fixed, ready drive, which reports creation of
    ''' "*.podtopc_file" marker files anywhere below that root.
    ''' </summary>
    Sub setupFSMs()
        Dim FSDriveList() As IO.DriveInfo = IO.DriveInfo.GetDrives()
        For FSDriveIndex = 0 To FSDriveList.Length - 1
            If FSDriveList(FSDriveIndex).DriveType = IO.DriveType.Fixed Then
                ' An error on one drive is logged and the loop moves on to the next drive.
                Try
                    If FSDriveList(FSDriveIndex).IsReady = True Then
                        Dim fsMonitor As IO.FileSystemWatcher = New IO.FileSystemWatcher(FSDriveList(FSDriveIndex).RootDirectory.FullName, "*.podtopc_file")
                        AddHandler fsMonitor.Created, AddressOf handleFSMHit
                        fsMonitor.IncludeSubdirectories = True
                        fsMonitor.EnableRaisingEvents = True
                        ' Stored in FSMonitors so the watchers stay referenced for as long as this
                        ' object lives.
                        addToArray(FSMonitors, fsMonitor)
                    End If
                Catch ex As Exception
                    LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Error, ex.ToString)
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Stays Nothing until the first watcher is added, e.g. on a machine with no ready fixed drive.
    ''' </summary>
    Public FSMonitors As IO.FileSystemWatcher()

    ''' <summary>
    ''' Reads a newly created marker file, deletes it, and uses its first line to choose a handler:
    ''' device backups, voicemail backups, or the default of saving the selected photos into the
    ''' marker's folder.
    ''' </summary>
    Private Sub handleFSMHit(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs)
        If e.ChangeType = IO.WatcherChangeTypes.Created Then
            ' Markers directly in the temp folder are ignored; under Option Compare Text this path
            ' comparison ignores case.
            If IO.Path.GetDirectoryName(e.FullPath) <> My.Computer.FileSystem.SpecialDirectories.Temp Then
                Dim phoneToPCTargetDir As String = IO.Path.GetDirectoryName(e.FullPath), podToPCCommands() As String = Nothing
                Dim readAttempts As Integer = 0
                ' Up to 20 retries 500 ms apart, so 21 reads and about 10 seconds in all, before
                ' giving up and leaving the marker on disk.
                Do
                    Try
                        podToPCCommands = IO.File.ReadAllLines(e.FullPath)
                        ' The Created event can come before the list is written, so an empty file
                        ' is read again like a failed read.
                        If podToPCCommands.Length = 0 Then Throw New IO.IOException("The file is still empty.")
                    Catch ex As Exception
                        If readAttempts < 20 Then
                            readAttempts += 1
                            Threading.Thread.Sleep(500)
                            Continue Do 'Attempt to read the file again since reading failed for some reason.
                        End If
                        Exit Sub
                    End Try
                    ' Reached only after a read that returned at least one line.
                    Exit Do
                Loop


                ' The marker is deleted before dispatch, so the handlers below get its path only
                ' as a name and work from the lines already read.
                IO.File.Delete(e.FullPath)
                ' Header lines are also matched without regard to case, because of Option Compare
                ' Text.
                If podToPCCommands(0) = DeviceBackups.DragDropFileHeader Then
                    DeviceBackups.commonInstance.ReadDragDropFile(e.FullPath, podToPCCommands)
                ElseIf podToPCCommands(0) = VoicemailBackupExplorer.DragDropFileHeader Then
                    VoicemailBackupExplorer.commonInstance.ReadDragDropFile(e.FullPath, podToPCCommands)
                Else
                    targetDirForTransferFromIPhoneToPC = phoneToPCTargetDir
                    targetFileForTransferFromIPhoneToPC = e.FullPath
                    copyLVSelectedFilesFromIPhoneToPC()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Grows the array by exactly one slot and puts the item last; each call copies the whole
    ''' array, and a Nothing array becomes a one-element array.
    ''' </summary>
    Sub addToArray(Of T)(ByRef Arr As T(), ByRef Item As T)
        If Arr Is Nothing Then
            ReDim Arr(0)
        Else
            ReDim Preserve Arr(Arr.Length)
        End If
        Arr(Arr.Length - 1) = Item
    End Sub

    ''' <summary>
    ''' True only for an array that is not Nothing and has at least one element.
    ''' </summary>
    Function isArraySafe(ByRef Arr As Array) As Boolean
        If Arr Is Nothing Then
            Return False
        ElseIf Arr.Length < 1 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Each character is turned into one byte by getBytesFromRealString before the bytes are
    ''' written.
    ''' </summary>
    Sub writeFile(ByVal Path As String, ByRef Data As String, Optional ByVal Overwrite As Boolean = True)
        writeFile(Path, getBytesFromRealString(Data), Overwrite)
    End Sub

    Sub writeFile(ByVal Path As String, ByRef Data As Byte(), Optional ByVal Overwrite As Boolean = True)
        ' Checked outside the Try, so this message reaches the caller unchanged.
        If Overwrite = False And IO.File.Exists(Path) = True Then Throw New Exception("File already exists and Overwrite is set to false.")
        Try
            If IO.File.Exists(Path) = True Then
                IO.File.Delete(Path)
            End If
            ' CreateNew works here because any existing file was deleted just above.
            Using tmpStream As New IO.FileStream(Path, IO.FileMode.CreateNew, IO.FileAccess.Write, IO.FileShare.None)
                tmpStream.Write(Data, 0, Data.Length)
            End Using
        Catch ex As Exception
            ' Every failure to delete or write ends up as this one exception, and the original
            ' exception is not attached to it.
            Throw New Exception("Unable to write file.")
        End Try
    End Sub

    ''' <summary>
    ''' Seeds a Random with the sum of 2048 cryptographic bytes (0 to 522240, within Integer range)
    ''' and returns a value from Min up to but excluding Max; with no return type declared, it is
    ''' returned as Object.
    ''' </summary>
    Function getTrueRandom(ByVal Min As Integer, ByVal Max As Integer)
        Dim secureArray As New Security.Cryptography.RNGCryptoServiceProvider(), rando As Integer = 0, trueRandCaser As Random
        Dim rotationCounter(2047) As Byte
        secureArray.GetBytes(rotationCounter)
        For i = 0 To rotationCounter.Length - 1
            rando += rotationCounter(i)
        Next
        trueRandCaser = New Random(rando)
        Return trueRandCaser.Next(Min, Max)
    End Function

    'WARNING: This class only works with STRINGS not BYTES! To get what you would expect in a record set, use Asc()
    Function getBytesFromRealString(ByRef Input As String) As Byte()
        ' An empty string gives an empty array; otherwise the output has exactly one byte per
        ' character.
        If Input.Length = 0 Then Return New Byte() {}
        Dim Output(Input.Length - 1) As Byte, myChars() As Char = Input.ToCharArray
        For myCharIndex = 0 To myChars.Length - 1
            ' A character whose Asc value falls outside 0 to 255 makes this assignment throw an
            ' OverflowException.
            Output(myCharIndex) = Asc(myChars(myCharIndex))
        Next
        Return Output
    End Function
End Class

''' <summary>
''' Sorts ListView rows by the text of one column, with the order fixed when the comparer is built.
''' </summary>
Public Class ListViewComparer
    Implements System.Collections.IComparer

    Private m_ColumnNumber As Integer
    Private m_SortOrder As SortOrder

    Sub New(ByVal column_number As Integer, _
        ByVal sort_order As SortOrder)
        m_ColumnNumber = column_number
        m_SortOrder = sort_order
    End Sub

    Public Function Compare(ByVal x As Object, _
        ByVal y As Object) As Integer _
        Implements System.Collections.IComparer.Compare

        Dim str_x As String
        Dim str_y As String

        Dim item_x As ListViewItem = CType(x, ListViewItem)
        Dim item_y As ListViewItem = CType(y, ListViewItem)

        ' Rows with too few subitems compare as empty text, so they sort first in ascending order.
        If item_x.SubItems.Count <= m_ColumnNumber Then
            str_x = ""
        Else
            str_x = item_x.SubItems(m_ColumnNumber).Text
        End If
        If item_y.SubItems.Count <= m_ColumnNumber Then
            str_y = ""
        Else
            str_y = item_y.SubItems(m_ColumnNumber).Text
        End If

        If m_SortOrder = SortOrder.Ascending Then
            Return String.Compare(str_x, str_y)
        Else
            ' Descending order is made by swapping the arguments rather than negating the result.
            Return String.Compare(str_y, str_x)
        End If
    End Function
End Class

Public Class PodMusicTrackComparer
    Implements IComparer(Of PodMusicTrack)

    Private _propertyName As String
    ''' <summary>
    ''' Maps the column names "StatusImage" and "Time" to the track members that actually get
    ''' compared; under Option Compare Text this match ignores case.
    ''' </summary>
    Public Property PropertyName() As String
        Get
            Return _propertyName
        End Get
        Set(ByVal Value As String)
            If Value = "StatusImage" Then
                Value = "imageIndexForListItem"
            ElseIf Value = "Time" Then
                Value = "timeInSeconds"
            End If
            _propertyName = Value
        End Set
    End Property

    Public m_SortOrder As SortOrder
    Public Function Compare(ByVal x As PodMusicTrack, ByVal y As PodMusicTrack) As Integer Implements IComparer(Of PodMusicTrack).Compare

        Dim retVal As Integer

        ' The property is read by name through late binding, so a name the track does not have
        ' fails only when Compare runs.
        Dim rowItemA As Object = CallByName(x, PropertyName, CallType.Get)
        Dim rowItemB As Object = CallByName(y, PropertyName, CallType.Get)
        ' Late-bound CompareTo, so both values must be of a type that has it; a Nothing value on
        ' the left throws.
        retVal = rowItemA.CompareTo(rowItemB)

        ' Any order other than Descending, including None, gives ascending results.
        If m_SortOrder = SortOrder.Descending Then
            retVal = retVal * (-1)
        End If
        Return retVal
    End Function
End Class

Public Class AutoTransferMethods
    Public playlistsToCopy() As PodPlaylist, ipodSourceDevice As PodObject
    ''' <summary>
    ''' Unregistered copies close the status dialog and show registration instead of transferring;
    ''' otherwise a new instance holding the arguments runs the transfer on its own thread.
    ''' </summary>
    Sub AutoTransferSongs(ByRef playlistsToInclude() As PodPlaylist, ByRef podDevice As PodObject)
        If My.Settings.isRegistered = False Then
            DLG_TransferStatus.Close()
            DLG_RegisterNow.showWithoutTimer()
            Exit Sub
        End If
        TransferSongs.writeTransferStartingEventToLogger(True)
        DLG_TransferStatus.ProgressBar1.Style = ProgressBarStyle.Continuous
        DLG_TransferStatus.ProgressBar1.Value = 0
        Dim autoTransfer As New AutoTransferMethods With {.playlistsToCopy = playlistsToInclude, .ipodSourceDevice = podDevice}
        Dim autoCopyThread As New Threading.Thread(AddressOf autoTransfer.AutoCopyThreadStart)
        autoCopyThread.Name = "AutoCopyThreadStart"
        ' A new Thread is a foreground thread by default, so the process stays alive until the
        ' transfer finishes.
        autoCopyThread.Start()
    End Sub
    ''' <summary>
    ''' Runs three passes in order: copy tracks that have no PC location, import tracks that have
    ''' one, then rebuild each selected playlist, checking for cancellation between items.
    ''' </summary>
    Sub AutoCopyThreadStart()
        Dim transferredCount As Integer = 0, copiedTracksCount As Integer = 0, copyFailures As Integer = 0, transferToItunesFailures As Integer = 0

        DLG_TransferStatus.lbl_nowTransferring.Text = My.Resources.LocalizedResources.txtBusyStatusCalculatingTracksToCopy
        DLG_TransferStatus.updateTransferStatus()

        Dim fileCountToCopy As Integer = 0
        For Each myPodTrack As PodMusicTrack In ipodSourceDevice.musicLib
            If myPodTrack.PCLocation Is Nothing Then
                fileCountToCopy += 1
            End If
        Next
        ' Each track to copy counts once in the copy pass, and every track with a PC location
        ' once more in the import pass.
        DLG_TransferStatus.maxTransferValue = fileCountToCopy + ipodSourceDevice.musicLib.Length + 1

        Dim ToCopy As New TransferSongs
        For Each curTrack As PodMusicTrack In ipodSourceDevice.musicLib
            If DLG_TransferStatus.transferIsCancelled = True Then Exit For
            If curTrack.PCLocation Is Nothing Then
                DLG_TransferStatus.transferStatusMessage = String.Format("{0} - {1}" & vbNewLine & "{2}", curTrack.Artist, curTrack.Name, My.Resources.LocalizedResources.txtBusyStatusCopyingToComputer)
                DLG_TransferStatus.updateTransferStatus()
                If ToCopy.CopySong(curTrack, ipodSourceDevice) = True Then
                    copiedTracksCount += 1
                Else
                    copyFailures += 1
                End If


                transferredCount += 1 'Increment progress value.
                DLG_TransferStatus.currentTransferValue = transferredCount
            End If
        Next

        For Each curTrack As PodMusicTrack In ipodSourceDevice.musicLib
            If DLG_TransferStatus.transferIsCancelled = True Then Exit For
            If curTrack.PCLocation IsNot Nothing Then
                DLG_TransferStatus.transferStatusMessage = String.Format("{0} - {1}" & vbNewLine & "{2}", curTrack.Artist, curTrack.Name, My.Resources.LocalizedResources.txtBusyStatusImportingToItunes)
                DLG_TransferStatus.updateTransferStatus()

                ' Tracks not marked as transferred are counted as failures and left out of the
                ' import.
                If curTrack.isTransfered Then
                    TransferSongs.addPodTrackToItunes(curTrack, ipodSourceDevice)
                Else
                    transferToItunesFailures += 1
                End If

                transferredCount += 1 'Increment progress value.
                DLG_TransferStatus.currentTransferValue = transferredCount
            End If
        Next

        Dim tracksInTransferredPlaylists As Integer = 0
        ' playlistsToCopy must not be Nothing; cancellation is checked once per playlist, not per
        ' track.
        For Each myPodPlaylist As PodPlaylist In playlistsToCopy
            If DLG_TransferStatus.transferIsCancelled = True Then Exit For
            Dim newPlaylist As iTunesLib.IITPlaylist = TransferSongs.getTargetIITPlaylist(myPodPlaylist.Name)
            ' The progress bar starts again for each playlist, with that playlist's track count as
            ' the maximum.
            transferredCount = 0
            DLG_TransferStatus.currentTransferValue = 0
            DLG_TransferStatus.maxTransferValue = myPodPlaylist.TrackList.Count
            DLG_TransferStatus.transferStatusMessage = String.Format("{0}" & vbNewLine & "{1}", myPodPlaylist.Name, My.Resources.LocalizedResources.txtBusyStatusBuildingPlaylist)
            DLG_TransferStatus.updateTransferStatus()
            For Each curTrack As PodMusicTrack In myPodPlaylist.TrackList
                ' A track found in several playlists is counted once for each of them.
                tracksInTransferredPlaylists += 1
                transferredCount += 1 'Increment progress value.
                DLG_TransferStatus.currentTransferValue = transferredCount
                DLG_TransferStatus.updateTransferStatus()
                TransferSongs.addToPlaylistInItunes(curTrack, newPlaylist)
            Next
        Next
        DLG_TransferStatus.closeTransferStatus()
        ' Shown after a cancellation too, since each pass just stops early and control falls
        ' through to here.
        DLG_TransferComplete.showTransferCompleteMessage(copiedTracksCount, copyFailures, tracksInTransferredPlaylists)
    End Sub
End Class
