' Polls the system drive list to find iPods mounted as removable disks. driveScan_iterate compares
' the current drive count with the count stored on the previous call. On an increase, it looks for
' a ready removable drive that has an iPod_Control\iTunes folder and is not already recorded, then
' records its root, builds a PodObject and adds it to connectedDevices. On a decrease, it looks
' for a recorded root that no drive reports any more and removes the matching device. Both pieces
' of state are Shared, so every instance sees the same count and roots, and each call returns at
' most one device.
Option Compare Text
Imports System.IO
Imports System.IO.DriveInfo
Imports System.Windows.Forms

Public Class PodSearch
    ''' <summary>
    ''' Path relative to a drive root; if this file exists, the drive gets the itlp database type
    ''' instead of iTunesDB.
    ''' </summary>
    Const libraryITDBpath As String = "iPod_Control\iTunes\iTunes Library.itlp\Library.itdb"
    Const driveAdded As Integer = 1
    Const noChange As Integer = 0
    Const driveRemoved As Integer = -1

    ''' <summary>
    ''' Drive count from the previous poll. Because it starts at 0, the first call on a machine with
    ''' any drives reports driveAdded.
    ''' </summary>
    Shared numberOfConnectedDrives As Integer = 0
    ''' <summary>
    ''' Root strings such as E:\ for drives already reported as iPods, so a drive is not reported
    ''' twice.
    ''' </summary>
    Shared connectedIPodRootDirectories As New Collections.ArrayList

    ''' <summary>
    ''' Only the count is compared, and the stored count is then replaced. For example, a stored 3
    ''' and 4 current drives gives driveAdded, and 4 is stored. One removal plus one insertion
    ''' between polls leaves the count unchanged, so it reports noChange.
    ''' </summary>
    Private Function numberOfConnectedDrivesDidChange() As Integer
        Dim result As Integer
        If numberOfConnectedDrives < GetDrives.Length Then
            result = driveAdded
        ElseIf numberOfConnectedDrives > GetDrives.Length Then
            result = driveRemoved
        Else
            result = noChange
        End If

        numberOfConnectedDrives = GetDrives.Length
        Return result
    End Function

    ''' <summary>
    ''' Builds a non-iPhone device from a mounted drive. The database type depends only on whether
    ''' Library.itdb exists under the root.
    ''' </summary>
    Private Function getNewIPodDevice(ByRef thisDriveInfo As IO.DriveInfo) As PodObject
        Dim idev As New PodObject
        idev.driveInfo = thisDriveInfo
        idev.isIPhone = False

        If File.Exists(System.IO.Path.Combine(thisDriveInfo.RootDirectory.ToString, libraryITDBpath)) Then
            idev.MediaDatabaseType = P2PDATABASETYPE.P2PDATABASETYPE_iTunesLibraryItlp
        Else
            idev.MediaDatabaseType = P2PDATABASETYPE.P2PDATABASETYPE_iTunesDB
        End If

        If My.Settings.enableDiskModeHijacking = True Then
            PodSearch.setDiskUse_Enabled(idev)
        End If

        MPCrashReporter.LogViewer.LogEvent(MPCrashReporter.LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "Non-iPhone iPod has been found!")
        Return idev
    End Function

    Public Function driveScan_iterate() As PodObject
        ' The count is already updated when a case runs. If two iPods appear together, this call
        ' returns the first one found, and a later call with no further count change returns
        ' Nothing.
        Select Case numberOfConnectedDrivesDidChange()
            Case noChange
                Return Nothing
            Case driveAdded
                For Each thisDrive As IO.DriveInfo In IO.DriveInfo.GetDrives()
                    If thisDrive.IsReady Then
                        ' And does not short-circuit, so all three tests run for every ready
                        ' drive.
                        If Directory.Exists(Path.Combine(thisDrive.RootDirectory.ToString(), "iPod_Control\iTunes")) And thisDrive.DriveType = IO.DriveType.Removable And Not connectedIPodRootDirectories.Contains(thisDrive.RootDirectory.ToString()) Then
                            connectedIPodRootDirectories.Add(thisDrive.RootDirectory.ToString())
                            Dim idev As PodObject = getNewIPodDevice(thisDrive)
                            connectedDevices.Add(idev)
                            Return idev
                        End If
                    End If
                Next
                Return Nothing
            Case driveRemoved
                For Each driveString As String In connectedIPodRootDirectories
                    Dim exists As Boolean = False
                    For Each driveDrive As IO.DriveInfo In IO.DriveInfo.GetDrives()
                        ' Option Compare Text makes this comparison, and the one against the
                        ' device root below, ignore case.
                        If driveString = driveDrive.RootDirectory.ToString Then
                            exists = True
                            Exit For
                        End If
                    Next
                    If Not exists Then
                        For Each idev As PodObject In connectedDevices
                            If idev.isIPhone = False Then
                                If idev.driveInfo.RootDirectory.ToString = driveString Then
                                    ' Returning right after the removals leaves both For Each
                                    ' loops before either enumerator resumes over a changed
                                    ' collection; an ArrayList enumerator throws if it continues
                                    ' after a change.
                                    connectedDevices.Remove(idev)
                                    ' For a drive, Name is the same root string such as E:\ that
                                    ' was stored when the drive was added.
                                    connectedIPodRootDirectories.Remove(idev.driveInfo.Name)
                                    Return idev
                                End If
                            End If
                        Next
                    End If
                Next
                Return Nothing
            Case Else
                Return Nothing
        End Select
    End Function


    ''' <summary>
    ''' Reads iTunesPrefs one byte at a time until EndOfStreamException. If byte 31 is not 1, it
    ''' sets that byte to 1 and rewrites the whole file. A missing file, a file shorter than 32
    ''' bytes or any IO error is logged and swallowed.
    ''' </summary>
    Public Shared Sub setDiskUse_Enabled(ByRef thisIPod As PodObject)
        MPCrashReporter.LogViewer.LogEvent(MPCrashReporter.LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "Enabling Disk Use on iPod")
        Try
            Dim inStream As New System.IO.FileStream(Path.Combine(thisIPod.driveInfo.RootDirectory.ToString(), "iPod_Control\iTunes\iTunesPrefs"), System.IO.FileMode.Open, IO.FileAccess.Read)
            Dim binStream As New System.IO.BinaryReader(inStream, System.Text.Encoding.UTF8)
            Dim itunesBytes As New Collections.ArrayList
            Dim readAll As Boolean = True

            While readAll = True
                Try
                    itunesBytes.Add(binStream.ReadByte)
                Catch ex As System.IO.EndOfStreamException
                    readAll = False
                End Try
            End While

            binStream.Close()
            inStream.Close()

            If itunesBytes(31) <> 1 Then
                ' The value is stored as a Byte, so the late-bound Write below picks the Byte
                ' overload and emits one byte per item, keeping the file length unchanged.
                itunesBytes(31) = Byte.Parse("1")
                ' FileMode.Create truncates the existing file, and then every byte read above is
                ' written back.
                Dim outStream As New FileStream(Path.Combine(thisIPod.driveInfo.RootDirectory.ToString(), "iPod_Control\iTunes\iTunesPrefs"), System.IO.FileMode.Create, System.IO.FileAccess.Write)
                Dim binwriter As New System.IO.BinaryWriter(outStream, System.Text.Encoding.UTF8)

                For i As Integer = 0 To itunesBytes.Count - 1
                    binwriter.Write(itunesBytes.Item(i))
                Next

                binwriter.Close()
                outStream.Close()

                MPCrashReporter.LogViewer.LogEvent(MPCrashReporter.LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "Set disk use succeeded!")
            End If
        Catch ex As Exception
            MPCrashReporter.LogViewer.LogEvent(MPCrashReporter.LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "iTunesPref Error! " & ex.ToString)
        End Try
    End Sub

End Class
