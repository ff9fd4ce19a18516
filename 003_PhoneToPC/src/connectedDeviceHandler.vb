' Tracks connected devices and keeps the device combo box and the views set to the selected
' device. A thread polls once a second and compares the shared connectedDevices count with the
' count from the last poll. When the count rises, the scanned device is parsed on another
' background thread; when it falls, that device is removed from the list. The shared
' refreshSelectedDevice event drives two handlers: one rebuilds the combo box from devices that
' have finished parsing, and one passes the selected device to the summary, filter, video,
' playlist and photo views. Only one instance may be built, and SharedInstance returns it.
Imports System.Threading
Imports MPCrashReporter


Public Class ConnectedDeviceHandler
    ''' <summary>
    ''' Checked on each poll by continuousCheck; setting it to True ends the polling thread at its
    ''' next pass.
    ''' </summary>
    Public Shared programWillExit As Boolean = False
    ''' <summary>
    ''' Device count seen at the previous poll, updated only by numberOfConnectedDevicesDidChange.
    ''' </summary>
    Private Shared numberOfConnectedDevices As Integer = 0

    Friend WithEvents cmbxConnectedDevices As System.Windows.Forms.ComboBox
    Friend WithEvents podFinder As PodSearch
    Friend WithEvents findIPhone As iPhoneImporter
    Friend WithEvents thisIPhoneManager As iPhoneManager

    Private Shared _sharedInstance As ConnectedDeviceHandler
    Friend WithEvents transferButtonHandler As TransferButtonHandler
    Private _selectedDevice As PodObject

    Private Const driveAdded As Integer = 1
    Private Const noChange As Integer = 0
    Private Const driveRemoved As Integer = -1
    Private connectedDeviceCount As Integer


    Public Shared ReadOnly Property SharedInstance As ConnectedDeviceHandler
        Get
            Return _sharedInstance
        End Get
    End Property

    Public Sub New()
        podFinder = New PodSearch
        findIPhone = New iPhoneImporter
        connectedDeviceCount = 0
        ' A second construction throws, so SharedInstance keeps the first instance.
        If _sharedInstance IsNot Nothing Then
            Throw New ApplicationException("ConnectedDeviceHandler already exists!")
        End If
        _sharedInstance = Me
    End Sub

    Public Sub initializeDeviceListener()
        thisIPhoneManager = New iPhoneManager
        thisIPhoneManager.Initialize()

        ' The polling thread is a foreground thread and runs until programWillExit is set.
        Dim continuousCheckThread As New Threading.Thread(AddressOf continuousCheck)
        continuousCheckThread.Start()

    End Sub

    Private Sub continuousCheck()
        Do While True
            If programWillExit = True Then
                Exit Sub
            End If
            driveCheckThread()
            Threading.Thread.Sleep(1000)
        Loop
    End Sub

    ''' <summary>
    ''' Compares connectedDevices.Count with the recorded count, then records the new count.
    ''' Example: a recorded 1 and a count of 2 gives 1; a second call with the count still at 2
    ''' gives 0.
    ''' </summary>
    Private Shared Function numberOfConnectedDevicesDidChange() As Integer
        ' 1 if a device was added
        ' 0 if the number of connected devices is the same as before
        ' -1 if there was a device removed

        Dim toReturn As Integer
        If numberOfConnectedDevices < connectedDevices.Count Then
            toReturn = driveAdded
        ElseIf numberOfConnectedDevices > connectedDevices.Count Then
            toReturn = driveRemoved
        Else
            toReturn = noChange
        End If
        numberOfConnectedDevices = connectedDevices.Count
        Return toReturn
    End Function

    Private Sub driveCheckThread()
        ' Scans on every poll. If the scan yields Nothing, the count change is still recorded
        ' and will not be reported again.
        Dim thisDevice As PodObject = podFinder.driveScan_iterate
        Dim driveDidChange As Integer = numberOfConnectedDevicesDidChange()
        If thisDevice IsNot Nothing Then
            Select Case driveDidChange
                ' A new device is parsed off this thread and appears in the combo box only once
                ' its parsing has finished.
                Case driveAdded
                    parseAndLoadNewDevice(thisDevice)
                Case noChange

                ' If the scanned device is the selected one, the selection and the media view's
                ' song tracks are cleared before the list is refreshed.
                Case driveRemoved
                    If SelectedDevice IsNot Nothing Then
                        If SelectedDevice.Equals(thisDevice) Then
                            _selectedDevice = Nothing
                            P2PMediaView.SharedInstance.clearSongTracks()
                        End If
                    End If
                    connectedDevices.Remove(thisDevice)
                    RaiseEvent refreshSelectedDevice()

            End Select
        End If
    End Sub

    Public Sub parseAndLoadNewDevice(ByRef thisDevice As PodObject)
        BusyStatusIconHandler.startBusyStatusIndicatorWithText(My.Resources.LocalizedResources.txtBusyStatusLoadingIPodDatabases)
        Dim deviceLoader As New ParseAndLoadDevice
        MPCrashReporter.LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "initializing parse thread")
        deviceLoader.thisDevice = thisDevice
        Dim parseThread As New Thread(AddressOf deviceLoader.startParseThread)
        MPCrashReporter.LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "starting parse thread")
        ' Runs as a background thread, so a parse in progress does not keep the process alive.
        ' This method returns at once, and the busy indicator it started stays visible.
        parseThread.IsBackground = True
        parseThread.Start()
    End Sub


    Public Sub raiseRefreshEvent()
        RaiseEvent refreshSelectedDevice()
    End Sub
    Public Delegate Sub refreshConnectedDevicesCallback()



    Public Sub refreshConnectedDevices() Handles Me.refreshSelectedDevice
        If cmbxConnectedDevices.InvokeRequired Then
            Try
                cmbxConnectedDevices.Invoke(New refreshConnectedDevicesCallback(AddressOf refreshConnectedDevices))
            Catch ex As Exception
            End Try
        Else
            Try
                cmbxConnectedDevices.Items.Clear()
                Dim theConnectedDevices() As Object
                ' Walks a snapshot so that changes the poll thread makes to the list do not
                ' disturb the loop.
                theConnectedDevices = connectedDevices.ToArray

                For Each thisDevice As PodObject In theConnectedDevices
                    If thisDevice.isFinishedParsing Then
                        cmbxConnectedDevices.Items.Add(New DropDownItem(thisDevice))
                        ' Selecting each added item leaves the last finished device selected. Each
                        ' change of SelectedIndex raises SelectedIndexChanged, which refreshes all
                        ' views for that item.
                        cmbxConnectedDevices.SelectedIndex = cmbxConnectedDevices.Items.Count - 1
                    End If
                Next

                ' The transfer buttons are enabled when any device is in the list, even one still
                ' being parsed.
                If connectedDevices.Count > 0 Then
                    globalTransferButtonHandler.btn_AutoTransfer.Enabled = True
                    globalTransferButtonHandler.btn_Transfer.Enabled = True
                End If
            Catch ex As Exception
                MsgBox(String.Format(My.Resources.LocalizedResources.txtConnectedDeviceErrorLoadingConnectedDevice, ex.ToString))
                LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "Error refreshing device list: " & ex.ToString)
            End Try
        End If
    End Sub

    Private Shared Event iPodDisconnectedEvent()
    Public Sub iPodHasBeenDisconnected()
        Dim theDisconnectedDevice As PodObject = cmbxConnectedDevices.SelectedItem.tag

        LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "iPodHasBeenDisconnected")

        ' The transfer buttons are turned off only when no device remains.
        If connectedDevices.Count = 0 Then
            P2PMainView.commonInstance.P2PSummaryView1.btn_AutoTransfer.Enabled = False
            P2PMainView.commonInstance.P2PMediaView1.btn_Transfer.Enabled = False
        End If
    End Sub

    Public ReadOnly Property SelectedDevice As PodObject
        Get
            ' With no devices connected, the stored selection is dropped too, so a stale device is
            ' not returned later.
            If connectedDevices.Count = 0 Then
                _selectedDevice = Nothing
                Return Nothing
            Else
                Return _selectedDevice
            End If
        End Get
    End Property

    Private _setSelectedDeviceVal As PodObject
    Public Delegate Sub thisDelSub2(ByRef thisDevice As PodObject)
    ''' <summary>
    ''' The device goes through _setSelectedDeviceVal because the invoked delegate takes no
    ''' arguments. Invoke waits until the UI thread has applied the selection.
    ''' </summary>
    Public Sub setSelectedDevice(ByRef device As PodObject)
        _setSelectedDeviceVal = device
        cmbxConnectedDevices.Invoke(New thisDelSub(AddressOf setSelectedDeviceVal))
    End Sub
    Public Delegate Sub thisDelSub()
    Private Sub setSelectedDeviceVal()
        For Each thing As Object In cmbxConnectedDevices.Items
            ' Matches by reference; if no item holds the device, the selection stays as it was.
            If thing.Tag Is _setSelectedDeviceVal Then
                cmbxConnectedDevices.SelectedItem = thing
            End If
        Next
    End Sub


    Private Sub cmbxConnectedDevices_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbxConnectedDevices.SelectedIndexChanged
        If connectedDevices.Count = 0 Then
            _selectedDevice = Nothing
        Else
            ' Reads the device from the DropDownItem's Tag through late binding.
            _selectedDevice = cmbxConnectedDevices.SelectedItem.Tag
        End If

        refreshAllInfoToSelectedDevice()
    End Sub


    Public Shared Event refreshSelectedDevice()


    Public Sub refreshAllInfoToSelectedDevice() Handles Me.refreshSelectedDevice
        If cmbxConnectedDevices.InvokeRequired Then
            cmbxConnectedDevices.Invoke(New thisDelSub(AddressOf refreshAllInfoToSelectedDevice))
        Else
            ' The busy indicator started here is completed after the try block, so the progress
            ' bar is hidden even when a view throws.
            BusyStatusIconHandler.startBusyStatusIndicatorWithText(My.Resources.LocalizedResources.txtBusyStatusFinalizingDeviceLoad)

            ' Nothing when no device is connected; each view receives it unchanged.
            Dim currentDevice As PodObject = SelectedDevice
            Try
                ' An exception in one view skips the views after it, and the error is shown in a
                ' message box and logged.
                globalSummaryTabHandler.updatedIPodCapacityInfo(currentDevice)
                globalSummaryTabHandler.updateLibraryDataLabels(currentDevice)
                globalFilterMethods.populateFilterListViewsWithAllItems(currentDevice)
                P2PVideoView.SharedInstance.loadPreviewsWithDevice(currentDevice)
                globalPlaylistTableHandler.populatePlaylistTableWithDevice(currentDevice)
                P2PPhotoView.SharedInstance.populatePhotoAlbumsToListview(currentDevice)

            Catch ex As Exception
                MsgBox(String.Format(My.Resources.LocalizedResources.txtConnectedDeviceErrorLoadingConnectedDevice, ex.ToString))
                LogViewer.LogEvent(ex.ToString)
            End Try
            BusyStatusIconHandler.raiseLoadingStatusCompleteEvent()
        End If
    End Sub
End Class
