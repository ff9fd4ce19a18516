' Represents one connected device together with the media parsed from it: tracks, albums,
' playlists, artwork, the photo database and i5-style artwork and album data. The device is read
' either through iphoneObject or through the mounted drive in driveInfo, and the DCIM video scan
' takes the first route whenever iphoneObject is set. Option Compare Text makes VB string
' comparisons with = in this file ignore case, including the guid match in Equals. The video
' preview list is built on first access from musicLib and the DCIM scan, then cached.
Option Compare Text
Imports System.IO
Imports MPCrashReporter
Imports TagLib

Public Class PodObject
    Public isIPhone As Boolean
    Private _deviceName As String
    Public Property DeviceName As String
        Get
            ' Until a name is stored, the localized default device name is shown.
            If Me._deviceName Is Nothing Then
                Return My.Resources.LocalizedResources.txtDefaultDeviceName
            Else
                Return Me._deviceName
            End If
        End Get
        Set(value As String)
            ' Only the first assignment of a name sticks; later assignments are ignored.
            If Me._deviceName Is Nothing Then Me._deviceName = value
        End Set
    End Property
    Public MediaDatabaseType As P2PDATABASETYPE
    Public driveInfo As DriveInfo
    Public ipodGuid As String

    Public isFinishedParsing As Boolean

    Public musicLib() As PodMusicTrack
    Public albumArray() As PodAlbum
    Public playlists() As PodPlaylist
    Public podArtworkAlbums() As PodImageAlbum
    Public podArtwork() As PodArtwork

    Public photoDB As ParsedPhotoDatabase

    Public Overrides Function ToString() As String
        Return Me.DeviceName
    End Function

    Private _cachedVideoPreviewList As List(Of P2PVideoPreviewItem)

    ''' <summary>
    ''' Two devices are equal when their ipodGuid values match; no other field is compared.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If Me.ipodGuid = obj.ipodGuid Then Return True
        Return False
    End Function

    Public ReadOnly Property isI5Photos
        Get
            ' Set up i5 photo albums are the only signal that the device uses the i5 photo layout.
            Return If(Me.i5PhotoAlbums Is Nothing, False, True)
        End Get
    End Property

    Public ReadOnly Property VideoPreviewList As List(Of P2PVideoPreviewItem)
        Get
            ' Built once; later changes to musicLib or the DCIM folders are not reflected in the
            ' cached list.
            If Me._cachedVideoPreviewList Is Nothing Then
                loadVideoPreviewList()
            End If
            Return Me._cachedVideoPreviewList
        End Get
    End Property

    Private Sub loadVideoPreviewList()
        Me._cachedVideoPreviewList = New List(Of P2PVideoPreviewItem)

        ' musicLib must be assigned before the first access, since For Each over Nothing throws.
        ' Protected video tracks are left out.
        For Each trk As PodMusicTrack In musicLib
            If trk.hasVideo And Not trk.isProtected Then
                Me._cachedVideoPreviewList.Add(New P2PVideoPreviewItem(trk))
            End If
        Next

        For Each fileName As String In getDCIMVideosPaths(Me)
            _cachedVideoPreviewList.Add(New P2PVideoPreviewItem(fileName, Me))
        Next

        ' Indexes are 1-based strings assigned after both sources are added, so library videos
        ' come before DCIM videos.
        For i As Integer = 0 To (Me._cachedVideoPreviewList.Count - 1)
            Me._cachedVideoPreviewList(i).Index = CStr(i + 1)
        Next

    End Sub

    ''' <summary>
    ''' Collects .mov and .mp4 files from DCIM subfolders whose names end in "APPLE". The extension
    ''' is lower-cased before the check, so ".MOV" matches too.
    ''' </summary>
    Private Function getDCIMVideosPaths(ByRef idevice As PodObject) As List(Of String)
        Dim filepaths As New List(Of String)
        Dim videoExtensions As New List(Of String)
        videoExtensions.AddRange({".mov", ".mp4"})

        If Not idevice.iphoneObject Is Nothing Then
            If idevice.iphoneObject.Exists("/DCIM") Then
                Dim dcimEntries As String() = idevice.iphoneObject.GetContents("/DCIM", "com.apple.afc")
                Dim dcimDirectories As New List(Of String)
                For Each dcimEntry As String In dcimEntries
                    If dcimEntry.EndsWith("APPLE") Then
                        If idevice.iphoneObject.IsDirectory("/DCIM/" & dcimEntry) Then
                            dcimDirectories.Add("/DCIM/" & dcimEntry)
                        End If
                    End If
                Next
                For Each foldername As String In dcimDirectories
                    Dim dcimFiles As String() = idevice.iphoneObject.GetContents(foldername, "com.apple.afc")
                    For Each filename As String In dcimFiles
                        If videoExtensions.Contains(IO.Path.GetExtension(filename).ToLower) Then
                            ' Path.Combine joins with a backslash, so "/DCIM/100APPLE" and
                            ' "IMG.MOV" become "/DCIM/100APPLE\IMG.MOV", and the Replace turns
                            ' that into "/DCIM/100APPLE/IMG.MOV".
                            filepaths.Add(IO.Path.Combine(foldername, filename).Replace("\", "/"))
                        End If
                    Next
                Next
            End If


        Else
            Dim dcimFolder As String = IO.Path.Combine(idevice.driveInfo.RootDirectory.ToString(), "DCIM")
            If Directory.Exists(dcimFolder) Then
                ' GetDirectories and GetFiles return full paths, so the Combine calls below keep
                ' those paths unchanged.
                Dim dcimDirectories As String() = Directory.GetDirectories(dcimFolder)
                For Each foldername As String In dcimDirectories
                    If foldername.EndsWith("APPLE") Then
                        Dim photoDirectory As String = IO.Path.Combine(dcimFolder, foldername)
                        If IO.Directory.Exists(photoDirectory) Then
                            Dim photoFiles As String() = IO.Directory.GetFiles(photoDirectory)

                            For Each fileName As String In photoFiles
                                Dim thisFilePath As String = IO.Path.Combine(photoDirectory, fileName)
                                If videoExtensions.Contains(IO.Path.GetExtension(thisFilePath).ToLower) Then
                                    filepaths.Add(thisFilePath)
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        End If

        Return filepaths
    End Function

#Region "i5 Properties"
    Public mediaArtworkInfoDict As Dictionary(Of Int64, MediaArtworkInfo)
    ''' <summary>
    ''' Device-side path of the media library artwork data, written with forward slashes.
    ''' </summary>
    Public Const mediaLibraryArtworkPath As String = "/iTunes_Control/iTunes/MediaLibrary-artwork.data"
    Public i5PhotoAlbums As List(Of i5PhotoAlbum)
    Public i5ThumbnailImgList As System.Windows.Forms.ImageList
#End Region
    ''' <summary>
    ''' When set, the device is read through this object; when Nothing, the DCIM scan reads the
    ''' mounted drive instead.
    ''' </summary>
    Public iphoneObject As IDeviceLibrary.IDIDevice
End Class
