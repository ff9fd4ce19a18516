' Copies data from a connected iPhone to this computer over the com.apple.afc service.
' loadTempFileFromDevice checks a size limit and existence, copies the file to a random temp name
' and returns that path, or Nothing on any failure. readPlaylistToDictionary reads a binary plist
' into memory, converts it to XML and parses it into a dictionary.
Imports System.IO
Imports System.IO.Path
Imports System.Threading
Imports iphonebackupbrowser
Public Class iPhoneImporter

    ''' <summary>
    ''' Holds the thread of the last loadTempFileFromDevice call made with killThreadOnNextTempCall
    ''' true. It is not cleared here.
    ''' </summary>
    Public Shared tempCopyThread As Thread

    Public Shared Function loadTempFileFromDevice(ByVal sourceOnPhone As String,
                                                  ByRef iphoneDevice As IDeviceLibrary.IDIDevice,
                                                  ByVal maxMBSize As Integer,
                                                  ByVal killThreadOnNextTempCall As Boolean) As String

        If killThreadOnNextTempCall Then
            Try
                tempCopyThread = Thread.CurrentThread
            Catch ex As Exception
            End Try
        End If

        Try
            ' With maxMBSize 5, the threshold is 5120. A FileSize of 6,000,000 gives 5859.375 and
            ' is rejected. Because And does not short-circuit, FileSize runs even when maxMBSize
            ' is 0 or less, and an exception there also returns Nothing.
            If maxMBSize > 0 And (iphoneDevice.FileSize(sourceOnPhone, "com.apple.afc") / 1024) > (maxMBSize * 1024) Then
                MPCrashReporter.LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Warning, "Unable to load " & sourceOnPhone & ". Size = " & (iphoneDevice.FileSize(sourceOnPhone, "com.apple.afc") / 1024) & " MB")
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try

        Try
            If Not iphoneDevice.Exists(sourceOnPhone, "com.apple.afc") Then
                Return Nothing
            End If

            ' A random temp name with the source file's extension. GetRandomFileName creates no file.
            Dim fileCopyLocationTemp As String = Path.Combine(Path.GetTempPath(), Path.GetFileNameWithoutExtension(Path.GetRandomFileName()) & Path.GetExtension(sourceOnPhone))

            If iphoneDevice.CopyFromDeviceToComputer(sourceOnPhone, fileCopyLocationTemp, "com.apple.afc") Then
                Return fileCopyLocationTemp
            End If
        Catch ex As Exception
        End Try

        Return Nothing
    End Function

    Public Shared Function readPlaylistToDictionary(ByVal pathOnDevice As String, ByRef idevice As PodObject) As Dictionary(Of String, Object)
        ' The whole file is fetched in one call, and its size is also passed to the converter as
        ' an Integer.
        Dim sizeOfPlaylist As UInteger = idevice.iphoneObject.FileSize(pathOnDevice)
        Dim playlistVALUE As Byte() = idevice.iphoneObject.copyBytesFromDevice(pathOnDevice, 0, sizeOfPlaylist)

        Dim plistXml As Byte() = Nothing
        iphonebackupbrowser.BinaryPlist.bplist2xml(playlistVALUE, CInt(sizeOfPlaylist), plistXml, False)

        Dim StreamReader As New IO.StreamReader(New IO.MemoryStream(plistXml))

        Dim xmllib As xdict = xdict.open(StreamReader)
        ' Nothing is returned when xdict cannot parse the converted XML.
        If xmllib Is Nothing Then
            Return Nothing
        End If
        Return xmllib.toDictionary()
    End Function

End Class
