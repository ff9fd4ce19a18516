Option Compare Text

''' <summary>
'''   Class for modeling iOS MediaArtwork.db files
''' </summary>
Public Class MediaArtworkInfo
    Public cache_id As Int64 = 0
    Public format_id As Int64 = 0
    Public length As UInt64 = 0
    Public offset As UInt64 = 0
    Public extra_length As UInt32 = 0
    Public sub_rect_width As UInt32 = 0
    Public sub_rect_height As UInt32 = 0
    Public sub_rect_origin_x As UInt32 = 0
    Public sub_rect_origin_y As UInt32 = 0
End Class

''' <summary>
'''   Class to model how a media file pointed to by an APRL artwork table fits into a single properly sized cover. It can point to a subrectangle or an entire image file
'''   in a MediaArtwork.db file
''' </summary>
Public Class PodArtwork
    Public idNum As Int32
    Public rating As Int32
    Public originalDate As DateTime
    Public digitizedDate As DateTime
    Public sizeOfOriginal As UInt32
    Public subDatas() As PodSubImageData
    Public songID As Int64
End Class

''' <summary>
'''   A sub image data file object to do the same thing as the main art table object
''' </summary>
Public Class PodSubImageData
    Public isFileNameType As Boolean = False ' set to True if we were initialized from a ref
    Public correlationID As Int32
    Public iThumbOffset As Int32
    Public imageSize As Int32
    Public verticalPadding As Int32
    Public horizontalPadding As Int32
    Public imageHeight As Int32
    Public imageWidth As Int32
    Public imageSize2 As Int32
    Public dataString As String
    Public Sub New()
    End Sub
    Public Sub New(ByRef fileNameStr As Object)
        ' The Object is converted to String at run time. isFileNameType records that this instance
        ' came from a name rather than the empty constructor.
        Me.dataString = fileNameStr
        Me.isFileNameType = True
    End Sub
    Public Function isFullResolutionType() As Boolean
        If Me.dataString Is Nothing Then Return False
        ' Or evaluates both sides, so the Nothing check above must stay. The jpg test ignores
        ' case, but the "Full Resolution" test is case-sensitive.
        Return Me.dataString.ToLower.EndsWith("jpg") Or Me.dataString.Contains("Full Resolution")
    End Function

    ''' <summary>
    ''' Returns bytes per pixel: 2 for the 16-bit formats and 3 for 24bpp RGB. Any other format,
    ''' 32-bit ones included, falls back to 2. A 100x100 Format24bppRgb image takes 100*100*3 =
    ''' 30000 bytes.
    ''' </summary>
    Public Shared Function bytesPerPixelForPixelFormat(pf As System.Drawing.Imaging.PixelFormat) As Integer
        Select Case pf
            Case System.Drawing.Imaging.PixelFormat.Format16bppArgb1555, _
                 System.Drawing.Imaging.PixelFormat.Format16bppRgb565, _
                 System.Drawing.Imaging.PixelFormat.Format16bppRgb555
                Return 2
            Case System.Drawing.Imaging.PixelFormat.Format24bppRgb
                Return 3
            Case Else
                Return 2
        End Select
    End Function
    ''' <summary>
    ''' IDs not listed fall back to Format16bppRgb565, the same result as the third group.
    ''' </summary>
    Public Function pixelFormatForCorrelationID() As System.Drawing.Imaging.PixelFormat
        Select Case Me.correlationID
            Case 4032, 3034, 3008, 3004, 3113, 3011, 3143
                Return Drawing.Imaging.PixelFormat.Format16bppArgb1555
            Case 1067, 1020, 1019
                Return Drawing.Imaging.PixelFormat.Format24bppRgb
            Case 1092, 1093, 1066, 1036, 1015, 1009
                Return Drawing.Imaging.PixelFormat.Format16bppRgb565
            Case Else
                Return Drawing.Imaging.PixelFormat.Format16bppRgb565
        End Select
    End Function
    ''' <summary>
    ''' This and horizontalPaddingForCorrelationID list the same three IDs, all from the
    ''' Format16bppArgb1555 group, so change them together.
    ''' </summary>
    Public Function verticalPaddingForCorrelationID() As Int32
        Select Case Me.correlationID
            Case 3143, 3113, 3034
                Return 1
            Case Else
                Return 0
        End Select
    End Function

    Public Function horizontalPaddingForCorrelationID() As Int32
        Select Case Me.correlationID
            Case 3143, 3113, 3034
                Return 1
            Case Else
                Return 0
        End Select
    End Function

End Class
''' <summary>
'''   Class for holding an iTunes Playlist.
''' </summary>
Public Class ITunesPlaylist
    Public ITunesTrackIDs As New ArrayList()
    Public Name As String
    Public isSmartPlaylist As Boolean = False
    Public PersistentID As String = ""
    Public isMaster As Boolean = False
    Public isNewPlaylist As Boolean = False

End Class
''' <summary>
'''   Class for holding an iTunesLibrary track, it's info, and it's playlists
''' </summary>
Public Class iTunesTrack

    Public name As String
    Public artist As String
    Public composer As String = ""
    Public album As String
    Public genre As String
    Public size As Int32 = 0
    Public kind As String
    Public totalTime As Int32 = 0
    Public trackNumber As String = ""
    Public trackCount As String = ""
    Public dateModified As DateTime
    Public dateAdded As String
    Public bitRate As Int32 = 0
    Public sampleRate As Int32 = 0
    Public playCount As Int32 = 0
    Public playDate As Int32 = 0
    Public playDateUTC As DateTime
    Public skipCount As Int32 = 0
    Public skipDate As DateTime
    Public persistentID As String
    Public trackType As String
    Public location As String
    Public fileFolderCount As Int32 = 0
    Public libraryFolderCount As Int32 = 0
    Public isProtected As Boolean = False
    Public isPurchased As Boolean = False
    Public sortAlbumArtist As String
    Public sortArtist As String
    Public sortName As String
    Public year As String = ""
    Public trackID As Int32 = 0
    Public releaseDate As DateTime
    Public artworkCount As Int32 = 0
    Public albumRating As Int32 = 0
    Public albumRatingComputed As Boolean
    Public rating As String = ""
    Public compilation As Boolean = False
    Public diskNumber As String = ""
    Public diskCount As String = ""
    ''' <summary>
    ''' Brackets are needed because Explicit is a Visual Basic keyword.
    ''' </summary>
    Public [explicit] As Boolean = False
End Class
''' <summary>
'''   Class for holding a photo and it's respective path on the iDevice and the open media file
''' </summary>
Public Class i5PhotoInfo
    'info pulled out of the NSKeyedArchive blob
    Public id As Int64
    Public [size] As Size
    Public dateCreated As DateTime
    Public pathOnDevice As String
    Public pathOnLocal As String
    Public title As String
    Public thumbIndex As Int32
    Public iDevice As PodObject

    ''' <summary>
    ''' Returns Nothing when pathOnDevice is Nothing or the file is not on the device. Any extension
    ''' containing "mov" gets the placeholder image instead of being decoded. iDevice must be set
    ''' whenever pathOnDevice is.
    ''' </summary>
    Public ReadOnly Property GetImage() As Image
        Get
            If Me.pathOnDevice IsNot Nothing Then
                If iDevice.iphoneObject.Exists(Me.pathOnDevice) Then
                    If System.IO.Path.GetExtension(Me.pathOnDevice.ToLower).Contains("mov") Then
                        Return My.Resources.imgPreviewNotAvailable800x800
                    End If
                    'locate the resized copy of the full res photo
                    Dim sizeInBytes As UInt64 = iDevice.iphoneObject.FileSize(Me.pathOnDevice)
                    ' CUInt throws OverflowException if the device reports more than 4294967295
                    ' bytes.
                    Dim readBytes() As Byte = iDevice.iphoneObject.copyBytesFromDevice(Me.pathOnDevice, 0, CUInt(sizeInBytes))
                    'open the bitmap object
                    Dim ms As New System.IO.MemoryStream(readBytes)
                    ' The MemoryStream is not closed because a Bitmap built from a stream needs
                    ' that stream for as long as the Bitmap lives.
                    Return New Drawing.Bitmap(ms)
                End If
            End If
            Return Nothing
        End Get
    End Property

End Class
''' <summary>
'''   Class to model an image album from a iPhoto database sqlite db
''' </summary>
Public Class i5PhotoAlbum
    Public id As Int64
    Public title As String
    Public Z_ENT As Int32
    Public albumType As String
    Public photos As New System.Collections.Generic.List(Of i5PhotoInfo)
    Public ZKIND As Int32
    Public ZKEYASSET As Int32
    Public Z11_KEYASSET As Int32
    ''' <summary>
    ''' True as soon as one photo has a non-empty pathOnDevice. An album with no photos, or only
    ''' path-less ones, is False.
    ''' </summary>
    Public ReadOnly Property isValidAlbum As Boolean
        Get
            For Each photo As i5PhotoInfo In photos
                If Not photo.pathOnDevice Is Nothing Then
                    If photo.pathOnDevice.Length > 0 Then
                        Return True
                    End If
                End If
            Next
            Return False
        End Get
    End Property
End Class
''' <summary>
'''   Device specific info about a PodImage file system. set asside for new custom firmware version usage only
''' </summary>
Public Class PodDeviceImageFormat
    Public largeCorrelationID As Int32 = 0
    Public largepixelFormat As Drawing.Imaging.PixelFormat
    Public smallCorrelationID As Int32 = 0
    Public smallPixelFormat As Drawing.Imaging.PixelFormat
    Public fullResAvailable As Boolean
    Public fileNameAvailable As Boolean
    Public fileNameCorrID As Int32
End Class
''' <summary>
'''   Class for holding image size & formats, and correlationIDs in the media image database
''' </summary>
Public Class PhotoDatabaseFileType
    Public correlationID As UInt32
    Public imageSize As UInt32
End Class
''' <summary>
'''   Class to model the iPod_Photo_DB file on the device
''' </summary>
Public Class ParsedPhotoDatabase
    Public albums As New List(Of PodImageAlbum)
    Public imageData() As PodImageData
    Public fileItems() As PhotoDatabaseFileType
    Public imageFormat As PodDeviceImageFormat
End Class
''' <summary>
'''   Class representing a header in a PhotoDB album. The array of integers is the track IDs of the tracks we copied
''' </summary>
Public Class PodImageAlbum
    Public albumFileName As String
    Public albumName As String
    Public trackIDs() As Int32
    Public isDCIMAlbum As Boolean = False
    ''' <summary>
    ''' Not created here, so it stays Nothing until assigned, unlike albums in ParsedPhotoDatabase.
    ''' </summary>
    Public imageList As List(Of PodImageData) ' the images that apply to the album
End Class
