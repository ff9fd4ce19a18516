Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Builds an iTunes backup folder in a temp dir: Info.plist, Manifest.mbdb (big-endian records)
''' and each file stored under the SHA-1 hex of "Domain-Path". Dispose deletes the folder.
''' </summary>
Friend Class TestBackup
    Implements IDisposable

    ''' <summary>
    ''' Lives under the temp path unless the constructor moves it into parentFolder. A ReadOnly
    ''' field may still be assigned in the constructor.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly deviceName As String, lastBackupDate As Date
    ''' <summary>
    ''' Manifest bytes build up here as files and folders are added. Write saves whatever is present
    ''' at that moment.
    ''' </summary>
    Private ReadOnly manifest As New MemoryStream()
    ''' <summary>
    ''' Raised once per record, so records get the numbers 1, 2, 3 in the order they were added.
    ''' </summary>
    Private inode As Long

    Public Sub New(deviceName As String, lastBackupDate As Date, Optional parentFolder As String = Nothing)
        If parentFolder IsNot Nothing Then Folder = Path.Combine(parentFolder, Path.GetRandomFileName())
        Me.deviceName = deviceName
        Me.lastBackupDate = lastBackupDate
        Directory.CreateDirectory(Folder)
        ' The six-byte header: the ASCII letters mbdb followed by the bytes 5 and 0.
        manifest.Write(Encoding.ASCII.GetBytes("mbdb" & ChrW(5) & ChrW(0)), 0, 6)
    End Sub

    ''' <summary>Returns the path of the stored file.</summary>
    Public Function AddFile(domain As String, filePath As String, data As Byte()) As String
        ' One name and value pair is passed, so Record writes a property count of 1 and then the
        ' two strings.
        Record(domain, filePath, &H81A4, data.Length, {"com.apple.test", "x"})
        Dim stored As String = Path.Combine(Folder, Key(domain, filePath))
        File.WriteAllBytes(stored, data)
        Return stored
    End Function

    Public Sub AddFolder(domain As String, folderPath As String)
        Record(domain, folderPath, &H41ED, 0, {})
    End Sub

    ''' <summary>
    ''' Call it after every AddFile and AddFolder. The date is written in UTC with a trailing Z, the
    ''' same instant the manifest records use.
    ''' </summary>
    Public Function Write() As String
        Dim info = <plist version="1.0"><dict>
                       <key>Device Name</key><string><%= deviceName %></string>
                       <key>Last Backup Date</key><date><%= lastBackupDate.ToUniversalTime().ToString("s") & "Z" %></date>
                   </dict></plist>
        info.Save(Path.Combine(Folder, "Info.plist"))
        File.WriteAllBytes(Path.Combine(Folder, "Manifest.mbdb"), manifest.ToArray())
        Return Folder
    End Function

    Private Shared Function Key(domain As String, filePath As String) As String
        Using sha As SHA1 = SHA1.Create()
            Return BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(domain & "-" & filePath))).Replace("-", "").ToLowerInvariant()
        End Using
    End Function

    ' domain, path, no link target/data hash/encryption key, mode, inode, user, group, 3 times, length, flag, properties (name, value pairs)
    Private Sub Record(domain As String, filePath As String, mode As Integer, length As Long, properties As String())
        Str(domain) : Str(filePath)
        ' Each of the three absent strings is written as the length &HFFFF with no bytes after it.
        For i = 1 To 3 : BE(&HFFFF, 2) : Next
        inode += 1
        BE(mode, 2) : BE(inode, 8) : BE(501, 4) : BE(501, 4)
        ' Whole seconds since 1970-01-01 in UTC, written as 4 bytes. All three record times use
        ' the backup date.
        Dim time As Long = CLng((lastBackupDate.ToUniversalTime() - New Date(1970, 1, 1)).TotalSeconds)
        For i = 1 To 3 : BE(time, 4) : Next
        ' The property count is the number of pairs: two strings give 1, and an empty array gives
        ' 0.
        BE(length, 8) : BE(0, 1) : BE(properties.Length \ 2, 1)
        For Each s As String In properties : Str(s) : Next
    End Sub

    Private Sub Str(s As String)
        Dim b As Byte() = Encoding.UTF8.GetBytes(s)
        BE(b.Length, 2)
        manifest.Write(b, 0, b.Length)
    End Sub

    Private Sub BE(value As Long, size As Integer)
        ' Writes the most significant byte first. For example, BE(501, 4) writes 00 00 01 F5.
        For i = size - 1 To 0 Step -1 : manifest.WriteByte(CByte((value >> (8 * i)) And &HFF)) : Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

End Class
