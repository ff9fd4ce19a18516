' Shows disk-space and library details for a connected device and for the local drive that holds
' the configured save path, in a summary panel. Each public method stores its input in a field and
' then calls a refresh routine. The refresh routines check InvokeRequired and re-invoke themselves
' through the parameterless delegate, so callers on worker threads still update the controls on
' the UI thread. The capacity bars scale from panel widths captured the first time they are drawn,
' so each later update rescales from the full width.
Option Compare Text

Imports System

Public Class P2PSummaryView


    ''' <summary>
    ''' Passing Nothing switches the view to its no-device layout with "?" placeholders, because the
    ''' refresh routine branches on the stored device.
    ''' </summary>
    Public Sub updatedIPodCapacityInfo(ByRef thisIPod As PodObject)
        _currentDevice = thisIPod
        updateToCurrentDevice()
    End Sub

    Public Sub updateLibraryDataLabels(ByRef thisIPod As PodObject)
        _currentDevice = thisIPod
        updateDataLabelsToCurrent()
    End Sub

    ''' <summary>
    ''' The And here does not short-circuit, so the &lt;&gt; test still runs when the setting is
    ''' Nothing; VB treats a Nothing string as "", so the condition is False and no drive is looked
    ''' up.
    ''' </summary>
    Public Sub updateHardDiskCapacityInfo()

        If Not My.Settings.destinationSavePath Is Nothing And My.Settings.destinationSavePath <> "" Then
            ' For a path such as "d:\Music\Out" this gives "d:\". Option Compare Text makes the =
            ' test below case-insensitive, so it matches a drive whose root is "D:\". If no drive
            ' matches, currentLocalDisk keeps its previous value and nothing is redrawn.
            Dim hardDiskName As String = IO.Path.GetPathRoot(My.Settings.destinationSavePath)
            Dim DriveList() As IO.DriveInfo

            DriveList = IO.DriveInfo.GetDrives()
            For Each DriveItem As IO.DriveInfo In DriveList
                If DriveItem.RootDirectory.ToString = hardDiskName Then
                    currentLocalDisk = DriveItem
                    updatedHardDiskCapacityInfoForDrive()
                    Exit Sub
                End If
            Next

        End If

    End Sub


    ''' <summary>
    ''' This reads currentLocalDisk, so that field must be set first, as updateHardDiskCapacityInfo
    ''' does.
    ''' </summary>
    Public Sub updatedHardDiskCapacityInfoForDrive()

        If Me.lbl_HardDiskCapFree.InvokeRequired Then
            Me.lbl_HardDiskCapFree.Invoke(New thisDelSub(AddressOf updatedHardDiskCapacityInfoForDrive))
        Else

            Dim thisDrive As IO.DriveInfo = currentLocalDisk
            Dim totalSize, totalFreeSpace As Int64
            Dim totalSizeUsed As Int64
            totalSize = thisDrive.TotalSize
            totalFreeSpace = thisDrive.TotalFreeSpace
            totalSizeUsed = totalSize - totalFreeSpace

            'Update progress bar
            Dim percentHDDFilled As Decimal = 1
            ' The Int64 division gives a Double fraction of the disk in use. For example, a 500 GB
            ' drive with 125 GB free gives 375/500 = 0.75.
            percentHDDFilled = totalSizeUsed / totalSize

            ' Zero means no width has been captured yet. The panel's designer width is stored as
            ' the 100% width, so repeated updates don't shrink an already shrunk bar. With a
            ' stored width of 200, the 0.75 example gives 150.
            If defaultHDCapWidth = 0 Then
                defaultHDCapWidth = pnl_HardDiskCapacity.Width
            End If
            pnl_HardDiskCapacity.Width = defaultHDCapWidth * percentHDDFilled
            pnl_HardDiskCapacity.Visible = True

            lbl_HardDiskCapFree.Text = Utilities.convertBytesToReadable(totalFreeSpace)
            lbl_HardDiskCapUsedNum.Text = Utilities.convertBytesToReadable(totalSizeUsed)

        End If

    End Sub
    ''' <summary>
    ''' Puts the whole summary back into the no-device state and brings the summary tab forward. The
    ''' comparison labels get placeholder words instead of counts.
    ''' </summary>
    Public Sub setAlliPodLabelsToDefault()
        PictureBox1.Dock = DockStyle.Fill
        pnl_deviceInfo.Visible = False

        updatedIPodCapacityInfo(Nothing)
        P2PMainView.commonInstance.tabCtrl_MainTabControl.SelectTab("tab_Summary")
        PictureBox1.Image = My.Resources.LocalizedResources.connectDeviceImage

        lbl_iPodName.Text = "?"
        lbl_ipodCapacity.Text = "?"
        lbl_iPod_Playlists.Text = "?"
        lbl_totalTrackCount.Text = "?"
        lbl_podOnlyMusic.Text = "podMusic"
        lbl_podOnlyVideo.Text = "podVideo"
        lbl_podAndTunesMusic.Text = "TunesMusic"
        lbl_podAndTunesVideos.Text = "TunesVideos"
        P2PMainView.commonInstance.P2PMediaView1.tbox_playlistDestinationName.Text = ""
    End Sub

    Public Sub updateIPODvsITUNESvalues(ByRef thisPVTObj As ipodVSitunesValues)
        thisPVT = thisPVTObj
        updateIPODvsITUNESvaluesDel()

    End Sub

    ''' <summary>
    ''' If the marshalled Invoke throws, the update is dropped without logging.
    ''' </summary>
    Private Sub updateIPODvsITUNESvaluesDel()

        If Me.InvokeRequired Then
            Try
                Me.Invoke(New thisDelSub(AddressOf updateIPODvsITUNESvaluesDel))
            Catch ex As Exception
                Exit Sub
            End Try

        Else
            ' Each label shows a count, then the size divided by 1000 and rounded to one decimal.
            ' For example, a size of 2345 is shown as "2.3 MB".
            lbl_podOnlyMusic.Text = thisPVT.musicNotInItunes & " (" & Math.Round(thisPVT.musicNotInItunesSize / 1000, 1) & " MB)"
            lbl_podOnlyVideo.Text = thisPVT.videoNotInItunes & " (" & Math.Round(thisPVT.videoNotInItunesSize / 1000, 1) & " MB)"
            lbl_podAndTunesMusic.Text = thisPVT.musicAlreadyInItunes & " (" & Math.Round(thisPVT.musicAlreadyInItunesSize / 1000, 1) & " MB)"
            lbl_podAndTunesVideos.Text = thisPVT.videoAlreadyInItunes & " (" & Math.Round(thisPVT.videoAlreadyInItunesSize / 1000, 1) & " MB)"
        End If

    End Sub
    ''' <summary>
    ''' The locals are declared before the thread check. When the method is re-invoked on the UI
    ''' thread, they start over with the values they were declared with.
    ''' </summary>
    Private Sub updateToCurrentDevice()

        Dim totalSize, totalFreeSpace As Int64
        Dim totalSizeUsed As Int64
        Dim percentDeviceFilled As Decimal = 1

        If Me.lbl_HardDiskCapFree.InvokeRequired Then
            Me.lbl_HardDiskCapFree.Invoke(New thisDelSub(AddressOf updateToCurrentDevice))
        Else

            If _currentDevice Is Nothing Then
                'Set to default
                pnl_iPodCapacity.Visible = False
                lbl_iPodCapUsedNum.Text = "?"
                lbl_iPodCapFreeNum.Text = "?"
                lbl_ipodCapacity.Text = "?"
                PictureBox1.Image = My.Resources.LocalizedResources.connectDeviceImage
                PictureBox1.Dock = DockStyle.Fill
                pnl_deviceInfo.Visible = False
                pnl_Bottom.Visible = False
            Else
                Try
                    PictureBox1.Dock = DockStyle.Left
                    pnl_deviceInfo.Visible = True
                    pnl_Bottom.Visible = True
                    ' Phone-type devices report capacity through their own object. Other devices
                    ' use the DriveInfo of their mounted drive.
                    If _currentDevice.isIPhone Then
                        totalSize = _currentDevice.iphoneObject.getTotalDeviceCapacity
                        totalFreeSpace = _currentDevice.iphoneObject.getFreeDeviceCapacity
                    Else
                        totalSize = _currentDevice.driveInfo.TotalSize
                        totalFreeSpace = _currentDevice.driveInfo.TotalFreeSpace
                    End If
                    totalSizeUsed = totalSize - totalFreeSpace

                    'Update progress bar
                    percentDeviceFilled = totalSizeUsed / totalSize

                    If defaultIPodCapWidth = 0 Then
                        defaultIPodCapWidth = pnl_iPodCapacity.Width
                    End If
                    pnl_iPodCapacity.Width = defaultIPodCapWidth * percentDeviceFilled
                    pnl_iPodCapacity.Visible = True

                    lbl_ipodCapacity.Text = Utilities.convertBytesToReadable(totalSize)
                    lbl_iPodCapFreeNum.Text = Utilities.convertBytesToReadable(totalFreeSpace)
                    lbl_iPodCapUsedNum.Text = Utilities.convertBytesToReadable(totalSizeUsed)

                    'Set image
                    If _currentDevice.isIPhone Then
                        PictureBox1.Image = My.Resources.LocalizedResources.iPhone_conected
                    ElseIf IO.File.Exists(IO.Path.Combine(_currentDevice.driveInfo.RootDirectory.ToString, "iPod_Control\iTunes\iTunesShuffle")) Then
                        PictureBox1.Image = My.Resources.LocalizedResources.iPod_Shuffle_conected
                    Else
                        PictureBox1.Image = My.Resources.LocalizedResources.iPod_Classic_conected
                    End If
                Catch ex As Exception
                    ' An exception here leaves the labels only partly updated; it is only logged.
                    MPCrashReporter.LogViewer.LogEvent(ex.ToString)
                End Try
            End If
        End If

    End Sub


    ''' <summary>
    ''' The status text is cleared in both branches. The device name also becomes the default
    ''' destination playlist name in the media view.
    ''' </summary>
    Private Sub updateDataLabelsToCurrent()
        If lbl_iPodName.InvokeRequired Then
            lbl_iPodName.Invoke(New thisDelSub(AddressOf updateDataLabelsToCurrent))
        Else
            Try
                If _currentDevice Is Nothing Then
                    P2PMainView.commonInstance.lbl_statusText.Text = ""
                    lbl_iPodName.Text = ""
                    P2PMainView.commonInstance.P2PMediaView1.tbox_playlistDestinationName.Text = ""

                    lbl_totalTrackCount.Text = ""
                    lbl_iPod_Playlists.Text = ""
                Else
                    P2PMainView.commonInstance.lbl_statusText.Text = ""
                    lbl_iPodName.Text = _currentDevice.DeviceName
                    P2PMainView.commonInstance.P2PMediaView1.tbox_playlistDestinationName.Text = _currentDevice.DeviceName
                    If Not _currentDevice.musicLib Is Nothing Then
                        lbl_totalTrackCount.Text = _currentDevice.musicLib.Length
                        lbl_iPod_Playlists.Text = _currentDevice.playlists.Length
                    Else
                        ' A device without a loaded music library leaves the track and playlist
                        ' labels unchanged and only shows a message.
                        MsgBox(My.Resources.LocalizedResources.txtSummaryViewErrorLoadingDatabasesFromDevice)
                    End If
                End If
            Catch ex As Exception
                MPCrashReporter.LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "Error updating labels.  " & ex.ToString)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' This holds the device shown by both the capacity routine and the label routine. Callers set
    ''' it through the public update methods.
    ''' </summary>
    Private _currentDevice As PodObject
    ''' <summary>
    ''' The delegate takes no parameters, so the refresh routines read their inputs from fields
    ''' rather than from arguments.
    ''' </summary>
    Public Delegate Sub thisDelSub()
    Dim thisPVT As ipodVSitunesValues
    ''' <summary>
    ''' The full-width value for the device bar. Zero means it has not been captured yet.
    ''' </summary>
    Private defaultIPodCapWidth As Int32 = 0
    Private defaultHDCapWidth As Int32 = 0
    Private currentLocalDisk As IO.DriveInfo

    ''' <summary>
    ''' The picture fills the view on load, matching the no-device layout until a device is
    ''' reported.
    ''' </summary>
    Private Sub P2PSummaryView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PictureBox1.Dock = DockStyle.Fill
    End Sub
End Class
