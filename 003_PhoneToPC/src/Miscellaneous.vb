Option Compare Text

Imports System.IO
Imports MPCrashReporter

Public Class AlbumArtManager

    Public Shared thumbImage As Image
    Public ipodDeviceToThumb As PodObject
    Public trackToThumb As PodMusicTrack

    Public Shared Function getAlbumArtForTrack(ByVal track As PodMusicTrack, ByVal iPodDevice As PodObject, ByVal loadToAlbumArtThumbnail As Boolean) As Image
        'This method is the master method for extracting album art and has several different ways of doing it.
        Dim albumArtImage As Image
        Dim fileFolderAddress As String
        Dim albumArtImageFromTagLib As Image

        'Method 1 - Try the ipod's copy first
        If Not IsNothing(track.artworkFilePath) AndAlso Not IsNothing(iPodDevice) AndAlso Not IsNothing(iPodDevice.iphoneObject) Then
            Try
                Dim readSize As UInt64 = iPodDevice.iphoneObject.FileSize(track.artworkFilePath)
                If readSize > 0 Then
                    Dim imgDataBuffer As Byte() = iPodDevice.iphoneObject.copyBytesFromDevice(track.artworkFilePath, 0, readSize)
                    Dim stream As New System.IO.MemoryStream(imgDataBuffer)
                    albumArtImage = New Bitmap(stream)
                    If loadToAlbumArtThumbnail = True Then
                        AlbumArtManager.thumbImage = albumArtImage
                    End If
                    Return albumArtImage
                End If
            Catch ex As Exception
            End Try
        End If

        'Method 2 - Parse album art database and load album art from there.
        albumArtImage = ArtworkMethods.getAlbumArtImage(track, iPodDevice)
        If Not IsNothing(albumArtImage) Then
            If loadToAlbumArtThumbnail = True Then
                AlbumArtManager.thumbImage = albumArtImage
            End If
            Return albumArtImage
        End If

        'Method 3 - extract from file's data structure here

        'assign file path
        fileFolderAddress = Nothing

        'Validate a device object was passed into the sub
        If iPodDevice Is Nothing Then
            Return Nothing 'If device loses power or something the device object can become nothing in the region of a second or less. Just exit the sub quietly in such circumstances
        End If

        'If iPodDevice is an iphone, we need some specialized code.
        If iPodDevice.isIPhone Then
            'Check if the file exists in the copies already. Only do this if its applicable (ie the path is a file path and not the name / title of an album tag or something!)
            If Not IsNothing(track.iTunesXMLTrackData) Then
                If track.iTunesXMLTrackData.ContainsKey("Location") Then
                    fileFolderAddress = track.iTunesXMLTrackData("Location")
                    'Check that the file exists on computer. If not, then set to nothing.
                    If Not System.IO.File.Exists(fileFolderAddress) Then
                        fileFolderAddress = Nothing
                    End If
                End If
            End If

            'If the file hasn't been copied already copy it and use the copy
            If fileFolderAddress Is Nothing Then

                'cancel the stale thread. Only abort if from the album art thumbnail
                If Not iPhoneImporter.tempCopyThread Is Nothing And loadToAlbumArtThumbnail = True Then
                    Try
                        iPhoneImporter.tempCopyThread.Abort()
                    Catch ex As Exception
                    End Try
                End If

                'copy the locked file to the desktop and load up its albumArt. loadTempFileFromDevice will check if the file needs copying and decrypt locked files.
                'There are two cases of call for this method (1) Album art thumbnail (2) Album art window
                fileFolderAddress = iPhoneImporter.loadTempFileFromDevice(track.FileSource, iPodDevice.iphoneObject, My.Settings.maxPreviewFileSizeInMB, loadToAlbumArtThumbnail)
                If fileFolderAddress Is Nothing Then
                    Return Nothing 'If there has been an exception copying the file then exit the sub quietly.
                End If

            End If

        Else
            'if they are any other 3g gen ipod device use the filesource to build the file path. Check for the initial "\"
            If track.FileSource.Substring(0, 1) = "\" Then
                fileFolderAddress = IO.Path.Combine(iPodDevice.driveInfo.Name, track.FileSource.Substring(1, track.FileSource.Length - 1))
            Else
                'alternative case when "\" is not there.
                fileFolderAddress = IO.Path.Combine(iPodDevice.driveInfo.Name, track.FileSource)
            End If
        End If

        'Instantiate album art variable
        albumArtImageFromTagLib = Nothing

        'taglib method
        Try

            'create TagLib media file
            Dim mediaFile As TagLib.File = TagLib.File.Create(fileFolderAddress)

            'If the ID3 tag is broken and has not art will return zero pictures in the array. Therefore keep a check on this so as to avoid errors when
            'loading the art.
            If IsNothing(mediaFile) Then
                Return Nothing
            Else
                If mediaFile.Tag.Pictures.Length <= 0 Then
                    Return Nothing
                End If
            End If

            'extract album art to thumbnail
            Dim albumArtData As Byte() = (mediaFile.Tag.Pictures(0).Data.Data)
            albumArtImageFromTagLib = Image.FromStream(New System.IO.MemoryStream(albumArtData))

        Catch ex As Exception
            'No album art to return or some other error. Just return nothing
        End Try

        'Load up the album art to album art thumbnailbox in music manager as well.
        If loadToAlbumArtThumbnail = True Then
            AlbumArtManager.thumbImage = albumArtImageFromTagLib
        End If

        'Return the image
        Return albumArtImageFromTagLib
    End Function

    'Delegate for giving status to parent object
    Delegate Sub loadToThumbnailCallback()
    Public Sub loadToThumbnail()

        'Update thumbnail on music manager
        If (P2PMediaView.SharedInstance.picBx_PreviewThumb.InvokeRequired) Then
            Try
                If P2PMediaView.SharedInstance.picBx_PreviewThumb.IsHandleCreated = True Then
                    P2PMediaView.SharedInstance.picBx_PreviewThumb.Invoke(New AlbumArtManager.loadToThumbnailCallback(AddressOf Me.loadToThumbnail))
                End If
            Catch ex As Exception
            End Try
        Else
            P2PMediaView.SharedInstance.picBx_PreviewThumb.Image = thumbImage
        End If

    End Sub

    Public Sub getAlbumArtForTrackThreadStart()

        'extract album art
        getAlbumArtForTrack(trackToThumb, ipodDeviceToThumb, True)

        'load to thumbnail
        loadToThumbnail()

    End Sub

    'load thumbnail for track
    Public Sub loadAlbumArtToThumbnailImage(ByVal track As PodMusicTrack, ByVal iPodDevice As PodObject)

        'store track and device variables (do this synchronusly)
        trackToThumb = track
        ipodDeviceToThumb = iPodDevice

        'set thumbnail to nothing
        thumbImage = Nothing

        'scan in separate thread
        Dim th As New Threading.Thread(AddressOf getAlbumArtForTrackThreadStart)
        th.SetApartmentState(Threading.ApartmentState.STA)
        th.Name = "getAlbumArtForTrackThreadStart"
        th.Start()

    End Sub

End Class

Public Class ArtworkDBParser

    Private photoDB_ByteStream As BinaryReader
    Private podImageInfo() As PodArtwork
    Private tempPodImageData As PodArtwork
    Private tempSubData As PodSubImageData
    Private headerIdentifier, unknown As String
    Private unknownUInt, headerLength, totalLength As UInt32
    Private NumOfChildren As UInt32
    Private tempAlbumInfo As PodImageAlbum

    Private thisPod As PodObject

    'Reads meta Data from MHFD header
    Private Function readMHFD() As Integer

        headerIdentifier = photoDB_ByteStream.ReadChars(4)
        headerLength = photoDB_ByteStream.ReadUInt32
        totalLength = photoDB_ByteStream.ReadUInt32
        unknownUInt = photoDB_ByteStream.ReadUInt32 'Should always be dec 1
        unknownUInt = photoDB_ByteStream.ReadUInt32 'Another unknown
        NumOfChildren = photoDB_ByteStream.ReadUInt32
        unknownUInt = photoDB_ByteStream.ReadUInt32 'Another unknown
        Dim nextAvailableID As UInt32 = photoDB_ByteStream.ReadUInt32 'tells you what the next available ID for a new file is

        'Skip to end of mhfd header
        photoDB_ByteStream.ReadBytes(headerLength - 32)

        Return NumOfChildren

    End Function

    'Reads meta data from MHSD header
    Private Function readMHSD() As Integer

        headerIdentifier = photoDB_ByteStream.ReadChars(4)
        headerLength = photoDB_ByteStream.ReadUInt32
        totalLength = photoDB_ByteStream.ReadUInt32
        Dim sectionType As UInt32 = photoDB_ByteStream.ReadUInt32()

        'skip to end of mhsd header
        photoDB_ByteStream.ReadBytes(headerLength - 16)

        Return sectionType

    End Function

    Private Sub readMHLI()

        headerIdentifier = photoDB_ByteStream.ReadChars(4)
        headerLength = photoDB_ByteStream.ReadUInt32
        Dim MHLI_HowManyMHIIExist As UInt32 = photoDB_ByteStream.ReadUInt32

        photoDB_ByteStream.ReadBytes(headerLength - 12)

        'Set array size
        ReDim podImageInfo(MHLI_HowManyMHIIExist)

        For fileCount As UInt32 = 1 To MHLI_HowManyMHIIExist
            tempPodImageData = New PodArtwork
            readMHII()
            podImageInfo(fileCount - 1) = tempPodImageData
        Next

    End Sub

    Private Sub readMHII()

        headerIdentifier = photoDB_ByteStream.ReadChars(4)
        headerLength = photoDB_ByteStream.ReadUInt32
        totalLength = photoDB_ByteStream.ReadUInt32
        Dim MHII_NumOfChildren As UInt32 = photoDB_ByteStream.ReadUInt32

        ReDim tempPodImageData.subDatas(MHII_NumOfChildren - 1)

        Dim idNum As UInt32 = photoDB_ByteStream.ReadUInt32
        tempPodImageData.idNum = idNum

        Dim songID As Int64 = photoDB_ByteStream.ReadInt64
        tempPodImageData.songID = songID

        unknownUInt = photoDB_ByteStream.ReadUInt32
        Dim rating As UInt32 = photoDB_ByteStream.ReadUInt32
        tempPodImageData.rating = rating

        unknownUInt = photoDB_ByteStream.ReadUInt32

        Dim epochDate_OriginalDate As New DateTime(1904, 1, 1, 0, 0, 0, 0)
        Dim originalDateSeconds As UInt32 = photoDB_ByteStream.ReadUInt32
        tempPodImageData.originalDate = epochDate_OriginalDate.AddSeconds(originalDateSeconds)

        Dim epochDate_DigitizedDate As New DateTime(1904, 1, 1, 0, 0, 0, 0)
        Dim digitizedDateSeconds As UInt32 = photoDB_ByteStream.ReadUInt32
        tempPodImageData.digitizedDate = epochDate_DigitizedDate.AddSeconds(digitizedDateSeconds)

        Dim sizeOfOriginalImageInBytes As UInt32 = photoDB_ByteStream.ReadUInt32
        tempPodImageData.sizeOfOriginal = sizeOfOriginalImageInBytes

        'Eat remainder of bytes in mhii header
        photoDB_ByteStream.ReadBytes(headerLength - 52)

        'The mhii header is followed by x many mhod headers where
        'x is the num of children the mhii header has.
        For numOfMhodChildren As UInt32 = 1 To MHII_NumOfChildren
            tempSubData = New PodSubImageData
            readMHOD()
            tempPodImageData.subDatas(numOfMhodChildren - 1) = tempSubData
        Next

    End Sub

    Private Sub readMHOD()

        headerIdentifier = photoDB_ByteStream.ReadChars(4)
        Dim mhodHeaderLength As UInt32 = photoDB_ByteStream.ReadUInt32
        Dim totalLengthOfMhod As UInt32 = photoDB_ByteStream.ReadUInt32
        Dim typeOfMHOD As UInt16 = photoDB_ByteStream.ReadUInt16
        unknown = photoDB_ByteStream.ReadChars(1)
        Dim lengthToNextMhodHeader As Integer = photoDB_ByteStream.ReadByte

        'Skip the remainder of the mhod header
        photoDB_ByteStream.ReadBytes(mhodHeaderLength - 16)

        If typeOfMHOD = 2 Or typeOfMHOD = 5 Then

            'This should hopefully handle mhni headers
            readMHNI()
            photoDB_ByteStream.ReadBytes(lengthToNextMhodHeader)

        ElseIf typeOfMHOD = 1 Or typeOfMHOD = 6 Then

            Dim junk As String = photoDB_ByteStream.ReadBytes(totalLengthOfMhod - mhodHeaderLength).ToString

        Else

            Dim lengthOfString As UInt32 = photoDB_ByteStream.ReadUInt32
            unknownUInt = photoDB_ByteStream.ReadUInt32
            unknownUInt = photoDB_ByteStream.ReadUInt32

            Dim locationInfo As String = readMHODstring(lengthOfString)
            tempSubData.dataString = locationInfo

            'Should "eat" any remaining bytes between the mhii and mhni header
            photoDB_ByteStream.ReadBytes(lengthToNextMhodHeader)

        End If

    End Sub

    Private Sub readMHNI()

        Try

            headerIdentifier = photoDB_ByteStream.ReadChars(4)
            headerLength = photoDB_ByteStream.ReadUInt32
            totalLength = photoDB_ByteStream.ReadUInt32
            NumOfChildren = photoDB_ByteStream.ReadUInt32
            Dim correlationID As UInt32 = photoDB_ByteStream.ReadUInt32
            tempSubData.correlationID = correlationID

            'This is an integer offset that marks the starting location of the thumbnail within the mhf file.
            Dim iThumbOffset As UInt32 = photoDB_ByteStream.ReadUInt32
            tempSubData.iThumbOffset = iThumbOffset

            'The number of bytes in the actual thumbnail, can be used as a check against height and width
            Dim imageSize As UInt32 = photoDB_ByteStream.ReadUInt32
            tempSubData.imageSize = imageSize

            Dim verticalPadding As UInt16 = photoDB_ByteStream.ReadUInt16()
            tempSubData.verticalPadding = verticalPadding
            Dim horizontalPadding As UInt16 = photoDB_ByteStream.ReadUInt16()
            tempSubData.horizontalPadding = horizontalPadding

            'The height and width of the thumbnail as created by the sender of the photo to their device. This is not presaging how it will be
            'displayed on the iPod, as this can vary.
            Dim imageHeight As UInt16 = photoDB_ByteStream.ReadUInt16()
            tempSubData.imageHeight = imageHeight
            Dim imageWidth As UInt16 = photoDB_ByteStream.ReadUInt16()
            tempSubData.imageWidth = imageWidth

            'Mystery bytes. Mostly zeroes, but sometimes have data
            unknownUInt = photoDB_ByteStream.ReadUInt32

            'an integer duplicating iThmbSize
            Dim iThumbSize2 As UInt32 = photoDB_ByteStream.ReadUInt32
            tempSubData.imageSize2 = iThumbSize2

            photoDB_ByteStream.ReadBytes(headerLength - 44)

            'Should be looking at an MHOD header for this record
            readMHOD()

        Catch ex As Exception
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Exception! Unable to parse mhni structure.")
        End Try

    End Sub

    Private Function readMHODstring(ByVal stringLength As Integer) As String
        Dim tString As String = ""
        For x As Double = 1 To (stringLength / 2)
            tString &= ChrW(photoDB_ByteStream.ReadUInt16)
        Next
        Return tString
    End Function

    Private Sub readMHLA(ByRef thisPod As PodObject)

        headerIdentifier = photoDB_ByteStream.ReadChars(4)
        headerLength = photoDB_ByteStream.ReadUInt32
        Dim MHLA_HowManyAlbumsExist As UInt32 = photoDB_ByteStream.ReadUInt32()

        'Jump to the end of the header
        ReDim thisPod.podArtworkAlbums(MHLA_HowManyAlbumsExist)
        photoDB_ByteStream.ReadBytes(headerLength - 12)

        'Foundation header, ie has to occur and only the mhii's will actually contain the relevant bits
        For albumCount As Int64 = 0 To MHLA_HowManyAlbumsExist - 1
            tempAlbumInfo = New PodImageAlbum
            readMHBA()
            thisPod.podArtworkAlbums(albumCount) = tempAlbumInfo
        Next

    End Sub

    Private Sub readMHBA()

        headerIdentifier = photoDB_ByteStream.ReadChars(4)
        headerLength = photoDB_ByteStream.ReadUInt32
        totalLength = photoDB_ByteStream.ReadUInt32
        Dim mhodNumOfChildren As UInt32 = photoDB_ByteStream.ReadUInt32
        Dim totalNumberOfMhiiForIpodAlbumArtMhba As UInt32 = photoDB_ByteStream.ReadUInt32
        ReDim tempAlbumInfo.trackIDs(totalNumberOfMhiiForIpodAlbumArtMhba)
        tempAlbumInfo.albumName = String.Format("({0} Images)", totalNumberOfMhiiForIpodAlbumArtMhba)
        Dim idUnique As UInt32 = photoDB_ByteStream.ReadUInt32 'a number that matches a corresponding mhif number and is unique in the ARTWORKDB file]
        unknownUInt = photoDB_ByteStream.ReadUInt32
        unknown = photoDB_ByteStream.ReadChars(2)
        Dim unknown2 As Integer = photoDB_ByteStream.ReadByte
        Dim unknown3 As Integer = photoDB_ByteStream.ReadByte

        'Skipping to end of header
        photoDB_ByteStream.ReadBytes(headerLength - 32)

        'MHBA should contain the MHOD header signifying the filename
        For x As UInt32 = 1 To mhodNumOfChildren
            readMHOD()
        Next

        'Get list of track IDs for album
        For mhbaCount As UInt32 = 0 To totalNumberOfMhiiForIpodAlbumArtMhba - 1
            tempAlbumInfo.trackIDs(mhbaCount) = readMHIA()
        Next

    End Sub

    Private Function readMHIA() As Integer

        'This method returns the track ID from an MHIA header. The track ID is then parsed in readingartwork(in PodObject.vb)
        'to check against an array of tackId's in MHIA for each podImageAlbum object

        headerIdentifier = photoDB_ByteStream.ReadChars(4)
        headerLength = photoDB_ByteStream.ReadUInt32
        totalLength = photoDB_ByteStream.ReadUInt32
        unknownUInt = photoDB_ByteStream.ReadUInt32
        Dim trackIDFromMHIAHeader As UInt32 = photoDB_ByteStream.ReadUInt32

        photoDB_ByteStream.ReadBytes(headerLength - 20)

        'Returns the track ID
        Return trackIDFromMHIAHeader

    End Function

    Private Sub readMHLF()

        headerIdentifier = photoDB_ByteStream.ReadChars(4)
        headerLength = photoDB_ByteStream.ReadUInt32
        Dim mhlf_numOfRecords As UInt32 = photoDB_ByteStream.ReadUInt32

        photoDB_ByteStream.ReadBytes(headerLength - 12)

        For file_count As UInt32 = 1 To mhlf_numOfRecords
            readMHIF()
        Next

    End Sub

    Private Sub readMHIF()

        'This header contains a correlation ID matched against an associated
        'mhni header's ID in the main artwork database file, and the image size
        'that goes with it.

        headerIdentifier = photoDB_ByteStream.ReadChars(4)
        headerLength = photoDB_ByteStream.ReadUInt32
        totalLength = photoDB_ByteStream.ReadUInt32
        unknownUInt = photoDB_ByteStream.ReadUInt32
        Dim correlationID As UInt32 = photoDB_ByteStream.ReadUInt32



        Dim image_size As UInt32 = photoDB_ByteStream.ReadUInt32
        photoDB_ByteStream.ReadBytes(headerLength - 24)

    End Sub

    Public Event artworkDBScanComplete()

    Public Sub parseAlbumArtDatabase(ByRef thisPodObj As PodObject)

        If My.Settings.skipArtworkDatabase = False Then

            'save pod object for thread
            thisPod = thisPodObj

            'scan in seperate thread
            Dim th As New Threading.Thread(AddressOf parseAlbumArtThreadStart)
            th.SetApartmentState(Threading.ApartmentState.STA)
            th.Name = "parseAlbumArtThreadStart"
            th.Start()

        Else

            'fire event
            RaiseEvent artworkDBScanComplete()

        End If

    End Sub

    Public Sub parseAlbumArtThreadStart()

        LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "***Started Album Art DB Parse******")
        Try
            Dim strPhotoDbFile As String

            If thisPod.isIPhone Then

                'iphone
                strPhotoDbFile = iPhoneImporter.loadTempFileFromDevice("/iTunes_Control/Artwork/ArtworkDB", thisPod.iphoneObject, 0, False)
                If strPhotoDbFile Is Nothing Then

                    'fire event
                    RaiseEvent artworkDBScanComplete()

                    'quit
                    Exit Sub

                End If

            Else

                'ipod
                strPhotoDbFile = thisPod.driveInfo.RootDirectory.ToString + "iPod_Control\Artwork\ArtworkDB"

            End If

            If System.IO.File.Exists(strPhotoDbFile) Then

                Using photoDbFile As System.IO.FileStream = New System.IO.FileStream(strPhotoDbFile, FileMode.Open)

                    photoDB_ByteStream = New BinaryReader(photoDbFile, System.Text.Encoding.UTF8)

                    Dim numOfChildren As Integer = readMHFD() 'Should be 3 MHSD sections

                    'Read numOfChildren of mhsd headers
                    For x As Integer = 1 To numOfChildren

                        Select Case readMHSD()

                            'Read MHLI, MHLA, MHLF section types
                            Case 1
                                readMHLI()
                            Case 2
                                readMHLA(thisPod)
                            Case 3
                                readMHLF()

                        End Select
                    Next

                    'store album art on to thisPod
                    thisPod.podArtwork = podImageInfo
                End Using

            End If

        Catch ex As Exception
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "artworkParse Issue #2: " & ex.ToString)
        End Try
        LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "***Finished Album Art DB Parse******")

        'fire event
        RaiseEvent artworkDBScanComplete()

    End Sub

End Class

Public Class ArtworkMethods

    Private Const OFFSET_4 As Double = 4294967296.0

    Private Shared Function getArtworkAsBitmap(ByVal thisSubData As PodSubImageData, ByRef thisPod As PodObject)

        Dim inByte As Byte() = Nothing

        Dim pixelFormatOfImage As Imaging.PixelFormat = Imaging.PixelFormat.Format16bppRgb565
        If thisPod.isIPhone Then

            'if its not a media library database get the artwork from the device's artwork file
            If thisPod.MediaDatabaseType <> P2PDATABASETYPE.P2PDATABASETYPE_MediaLibrarySqlite Then

                Dim thumbDataPath As String = "/iTunes_Control/Artwork/" & thisSubData.dataString.Replace(":", "/")
                inByte = thisPod.iphoneObject.copyBytesFromDevice(thumbDataPath, thisSubData.iThumbOffset, thisSubData.imageSize)
                pixelFormatOfImage = Imaging.PixelFormat.Format16bppArgb1555

            End If

        Else

            'get artwork
            Dim artworkFolder As String = Path.GetFullPath(thisPod.driveInfo.RootDirectory.ToString + "iPod_Control\Artwork").TrimEnd("\"c) & "\"
            Dim thumbDataPath As String = Path.GetFullPath(thisPod.driveInfo.RootDirectory.ToString + "iPod_Control\Artwork" + thisSubData.dataString.Replace(":", "\"))
            If Not thumbDataPath.StartsWith(artworkFolder, StringComparison.OrdinalIgnoreCase) Then
                Return Nothing
            End If

            'get image
            Using fileReader As BinaryReader = New BinaryReader(New IO.FileStream(thumbDataPath, FileMode.Open, FileAccess.Read))
                fileReader.BaseStream.Seek(thisSubData.iThumbOffset, SeekOrigin.Begin)
                inByte = fileReader.ReadBytes(thisSubData.imageSize)
                fileReader.Close()
            End Using

        End If

        Return bitmapFrom16bppPixels(inByte, thisSubData.imageWidth + thisSubData.horizontalPadding, thisSubData.imageHeight + thisSubData.verticalPadding, pixelFormatOfImage)

    End Function

    Private Shared Function getLargestSubImage(ByRef thisArt As PodArtwork) As PodSubImageData

        Dim largestSubImage As PodSubImageData = thisArt.subDatas(0)

        'sort thisArt to get largest sub image
        For c As Integer = 1 To thisArt.subDatas.Length - 1
            If largestSubImage.imageSize < thisArt.subDatas(c).imageSize Then
                largestSubImage = thisArt.subDatas(c)
            End If
        Next

        'return largest sub image
        Return largestSubImage

    End Function

    Public Shared Function getIOS5MediaImage(ByRef mai As MediaArtworkInfo, ByRef thisPod As PodObject) As Image

        'extract image data
        Try

            'get image from device
            Dim thumbData As Byte() = thisPod.iphoneObject.copyBytesFromDevice("/iTunes_Control/iTunes/MediaLibrary-artwork.data", mai.offset, mai.length)

            'evaluate image type
            If mai.format_id = 268500717 Then

                'png
                ' The stream is left open: a Bitmap built from a stream needs it for as long as
                ' the Bitmap lives.
                Dim pngStream As New System.IO.MemoryStream(thumbData)
                Dim pngStreamReader As New System.IO.StreamReader(pngStream)
                Return New Bitmap(pngStreamReader.BaseStream)

            Else

                'bitmap
                Return bitmapFrom16bppPixels(thumbData, mai.sub_rect_width + mai.sub_rect_origin_x, mai.sub_rect_height + mai.sub_rect_origin_y, Imaging.PixelFormat.Format16bppArgb1555)

            End If

        Catch ex As Exception

            'log the exception
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Error, ex.ToString)

        End Try

        'something went wrong
        Return Nothing

    End Function

    Public Shared Function getAlbumArtImage(ByRef thisPodTrack As PodMusicTrack, ByRef thisPod As PodObject) As System.Drawing.Image

        Try

            'check the device and manage artwork according to format
            If thisPod.MediaDatabaseType = P2PDATABASETYPE.P2PDATABASETYPE_MediaLibrarySqlite Then

                If thisPodTrack.artwork_cache_id > 0 Then
                    Dim mai As MediaArtworkInfo = thisPod.mediaArtworkInfoDict(thisPodTrack.artwork_cache_id)
                    Return getIOS5MediaImage(mai, thisPod)
                End If

                'no album art
                Return Nothing

            Else

                Dim trackFoundInPodArtwork As Boolean = False
                If Not IsNothing(thisPod.podArtwork) Then

                    ' The ArtworkDB names an iTunesDB track by its dbid, and any other track by its ID.
                    Dim artworkSongID As Int64 = If(thisPodTrack.databaseOrigin = P2PDATABASETYPE.P2PDATABASETYPE_iTunesDB, thisPodTrack.dbid, thisPodTrack.TrackIDNum)
                    Dim thisPodArtwork As PodArtwork = thisPod.podArtwork(0)
                    If thisPodArtwork.songID <> artworkSongID Then

                        'if image must have track id then we need to search for it
                        'Search the other items. Starts from 1 because index 0 was already checked
                        'ends one before array ends because the last slot of the array is left empty
                        For podImageCount As Integer = 1 To thisPod.podArtwork.Length - 2
                            thisPodArtwork = thisPod.podArtwork(podImageCount)
                            If thisPodArtwork.songID = artworkSongID Then
                                trackFoundInPodArtwork = True
                                Exit For
                            End If
                        Next
                        If trackFoundInPodArtwork = False Then
                            Return Nothing 'no match found
                        End If

                    End If

                    'Select the largest album art image of the matching artwork
                    Dim largestSubImage As PodSubImageData = getLargestSubImage(thisPodArtwork)
                    Return getArtworkAsBitmap(largestSubImage, thisPod)

                End If

            End If

        Catch ex As Exception
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Warning, "Exception in getAlbumArtImage()" & ex.ToString)
        End Try

        'no artwork
        Return Nothing

    End Function

End Class

Friend Class PhotoDbMhodData

    Public mhodTypeIsStringData As Boolean
    Public strVal As String
    Public podSubImgData As PodSubImageData

    Public Sub New(ByRef str As String)
        strVal = str
        mhodTypeIsStringData = True
    End Sub

    Public Sub New(ByRef subImgData As PodSubImageData)
        podSubImgData = subImgData
        mhodTypeIsStringData = False
    End Sub

End Class
