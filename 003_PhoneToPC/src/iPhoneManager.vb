''' <summary>
''' Links the device library's connect and disconnect callbacks to the shared device list, and
''' nothing is handled until Initialize creates the manager. If construction throws, a localized
''' message is shown. On connect, phones that fail ConnectToPhone are ignored. Otherwise the
''' database type is chosen by checking MediaLibrary.sqlitedb first, then Library.itdb, with
''' iTunesDB as the fallback. The device gets a fresh random GUID, goes into connectedDevices and is
''' passed to globalConnectedDeviceHandler for loading. On disconnect, the phone is matched by the
''' device handle in the event args, and the device list and selected-device info are refreshed only
''' when a match was found.
''' </summary>
Public Class iPhoneManager
    Friend WithEvents trackTableHandler As P2PMediaView
    Dim thisManager As IDeviceLibrary.IDIDeviceManager

    Public Sub Initialize()
        Try
            thisManager = New IDeviceLibrary.IDIDeviceManager(New IDeviceLibrary.ConnectEventHandler(AddressOf iPhoneConnectedHandler), New IDeviceLibrary.ConnectEventHandler(AddressOf iPhoneDisconnectedHandler))
        Catch ex As Exception
            MsgBox(My.Resources.LocalizedResources.txtIPhoneManagerErrorInitializing)
        End Try
    End Sub

    Private Sub iPhoneConnectedHandler(sender As Object, args As IDeviceLibrary.ConnectEventArgs)
        Dim iphoneDevice As New IDeviceLibrary.IDIDevice
        If iphoneDevice.ConnectToPhone(args, False) Then
            Dim idev As New PodObject
            idev.isIPhone = True

            If iphoneDevice.Exists("/iTunes_Control/iTunes/MediaLibrary.sqlitedb", "com.apple.afc") Then
                idev.MediaDatabaseType = P2PDATABASETYPE.P2PDATABASETYPE_MediaLibrarySqlite
            ElseIf iphoneDevice.Exists("/iTunes_Control/iTunes/iTunes Library.itlp/Library.itdb", "com.apple.afc") Then
                idev.MediaDatabaseType = P2PDATABASETYPE.P2PDATABASETYPE_iTunesLibraryItlp
            Else
                idev.MediaDatabaseType = P2PDATABASETYPE.P2PDATABASETYPE_iTunesDB
            End If

            idev.iphoneObject = iphoneDevice
            idev.DeviceName = iphoneDevice.deviceName
            idev.ipodGuid = Guid.NewGuid.ToString
            connectedDevices.Add(idev)
            globalConnectedDeviceHandler.parseAndLoadNewDevice(idev)
        End If
    End Sub

    ''' <summary>
    ''' The disconnecting phone is removed from connectedDevices; the track list is cleared only
    ''' when it is the currently selected device.
    ''' </summary>
    Private Sub iPhoneDisconnectedHandler(sender As Object, args As IDeviceLibrary.ConnectEventArgs)
        Dim iPhoneObjectF As PodObject = Nothing
        For Each thisDevice As PodObject In connectedDevices
            If thisDevice.isIPhone Then
                If thisDevice.iphoneObject.eventArgsContainDeviceHandle(args) = True Then
                    iPhoneObjectF = thisDevice
                    If ConnectedDeviceHandler.SharedInstance.SelectedDevice IsNot Nothing AndAlso thisDevice.Equals(ConnectedDeviceHandler.SharedInstance.SelectedDevice) Then
                        Try
                            P2PMediaView.SharedInstance.clearSongTracks()
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If
        Next

        If iPhoneObjectF IsNot Nothing Then
            connectedDevices.Remove(iPhoneObjectF)
            globalConnectedDeviceHandler.refreshConnectedDevices()
            globalConnectedDeviceHandler.refreshAllInfoToSelectedDevice()
        End If
    End Sub

End Class
