' Describes one photo on a device and turns it into an Image. The photo is either a plain DCIM
' file, reached through dcimFilePath, or a set of sub-image records in subDatas. largestSubDataImg
' and smallestSubDataImg pick a record by correlation ID and store the chosen ID on the owning
' device's photoDB.imageFormat, so later photos on the same device reuse that choice.
' getImageForImageData reads the chosen record's raw bytes from the mounted drive or through
' iphoneObject, converts them with YUVImageConverter and copies them into a Bitmap. fileSaveName
' derives a save name from the same data, and subDatas must be assigned before any lookup method
' runs.
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports MPCrashReporter

Public Class PodImageData

    ''' <summary>
    ''' Owning device: its isIPhone, driveInfo and iphoneObject decide where bytes come from, and
    ''' its photoDB.imageFormat holds the correlation IDs shared by every photo on it.
    ''' </summary>
    Dim device As PodObject
    Public idNum As Integer
    Public rating As Integer
    Public originalDate As DateTime
    Public digitizedDate As DateTime
    Public sizeOfOriginal As UInt32
    Public subDatas() As PodSubImageData
    Public listviewIndex As Integer
    ''' <summary>
    ''' When set, the photo is a plain file on the device, and this path takes precedence for both
    ''' naming and loading.
    ''' </summary>
    Public dcimFilePath As String

    Public Sub New(ByRef podObj As PodObject)
        device = podObj
    End Sub

    Public Function fullResIsDCIMType() As Boolean
        If Not dcimFilePath Is Nothing Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Tries sources in order: the DCIM file name as is, then the base name of the file-name record
    ''' plus ".jpg", then a name built from originalDate, then "IMG.jpg". For example, a file-name
    ''' record "IMG_0012.JPG" gives "IMG_0012.jpg".
    ''' </summary>
    Public Function fileSaveName() As String

        If Not dcimFilePath Is Nothing Then
            Return IO.Path.GetFileName(dcimFilePath)
        End If
        Dim imageFileName As String = originalFileName()
        If imageFileName Is Nothing Then
            ' An unset DateTime equals Nothing, which is DateTime.MinValue, so a photo with no
            ' original date and no file-name record is saved as "IMG.jpg".
            If Not originalDate = Nothing Then

                ' Builds a four-digit year, a two-digit month and a two-digit day, joined by
                ' hyphens.
                Dim dateString(4) As String
                dateString(0) = originalDate.Year.ToString("0000")
                dateString(1) = "-"
                dateString(2) = originalDate.Month.ToString("00")
                dateString(3) = "-"
                dateString(4) = originalDate.Day.ToString("00")
                imageFileName = String.Concat(dateString)
            Else
                Return "IMG.jpg"
            End If
        End If
        Return imageFileName & ".jpg"
    End Function

    ''' <summary>
    ''' Returns the first file-name record's string without its directory or extension, skipping
    ''' file-name records whose string is Nothing; returns Nothing if no such record exists.
    ''' </summary>
    Public Function originalFileName() As String
        For Each imgSubData As PodSubImageData In subDatas
            If imgSubData.isFileNameType And Not imgSubData.dataString Is Nothing Then
                Return IO.Path.GetFileNameWithoutExtension(imgSubData.dataString)
            End If
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' Unlike originalFileName, this counts a file-name record even when its dataString is Nothing.
    ''' </summary>
    Public Function containsFileName() As Boolean
        For Each imgSubData As PodSubImageData In subDatas
            If imgSubData.isFileNameType Then
                Return True
            End If
        Next
        Return False
    End Function


    ''' <summary>
    ''' Returns -1 when no file-name record exists.
    ''' </summary>
    Public Function correlationIDOfFileName() As Integer
        For Each imgSubData As PodSubImageData In subDatas
            If imgSubData.isFileNameType Then
                Return imgSubData.correlationID
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' A cached ID is used first. Without a match, the scan returns the first full-resolution
    ''' record at once, without caching it. Otherwise it keeps the record with the largest
    ''' imageSize, and the earlier record wins a tie.
    ''' </summary>
    Public Function largestSubDataImg() As PodSubImageData
        ' A cached ID of zero counts as not yet chosen.
        If device.photoDB.imageFormat.largeCorrelationID Then
            For Each imgSubData As PodSubImageData In subDatas
                If imgSubData.correlationID = device.photoDB.imageFormat.largeCorrelationID Then
                    Return imgSubData
                End If
            Next

        End If


        Dim largestSoFar As PodSubImageData = Nothing

        For Each imgSubData As PodSubImageData In subDatas
            ' Records with correlation ID 1019 are never picked here.
            If imgSubData.correlationID = 1019 Then Continue For

            If imgSubData.isFileNameType Then
                'file name
            ElseIf imgSubData.isFullResolutionType Then
                'big photo stored somewhere else on the iPod
                Return imgSubData
            ElseIf largestSoFar Is Nothing Then
                'a yet to be seen photo which we have nothing of yet as a point of comparison
                'For the first one we find, set it to the largest so far
                largestSoFar = imgSubData
            ElseIf largestSoFar.imageSize < imgSubData.imageSize Then
                largestSoFar = imgSubData
            End If


        Next

        ' Caching means that after the first photo picks, say, ID X, each later photo that has an
        ' X record returns it directly even if another record is larger; a photo without X scans
        ' again and overwrites the cache.
        If Not largestSoFar Is Nothing Then device.photoDB.imageFormat.largeCorrelationID = largestSoFar.correlationID

        Return largestSoFar
    End Function

    ''' <summary>
    ''' Works like largestSubDataImg but skips file-name and full-resolution records and keeps the
    ''' smallest imageSize. For example, records (4032, size 100) then (ID 1, size 5000) give the
    ''' second one, while (ID 1, size 5000) then (4032, size 100) keep the first.
    ''' </summary>
    Public Function smallestSubDataImg() As PodSubImageData
        If device.photoDB.imageFormat.smallCorrelationID Then
            For Each imgSubData As PodSubImageData In subDatas
                If imgSubData.correlationID = device.photoDB.imageFormat.smallCorrelationID Then
                    Return imgSubData
                End If
            Next
        End If
        Dim smallestSoFar As PodSubImageData = Nothing

        For Each imgSubData As PodSubImageData In subDatas
            If imgSubData.isFileNameType Or imgSubData.isFullResolutionType Then
                'file name
                Continue For
            End If

            ' A first candidate with correlation ID 4032 is kept only until another candidate
            ' comes.
            If smallestSoFar Is Nothing OrElse smallestSoFar.correlationID = 4032 Then
                smallestSoFar = imgSubData
            Else


                ' Once a non-4032 record is held, 4032 records are passed over even when they are
                ' smaller.
                If imgSubData.correlationID = 4032 Then Continue For

                If smallestSoFar.imageSize > imgSubData.imageSize Then
                    smallestSoFar = imgSubData
                End If

            End If
        Next


        ' Stores the choice for later photos on the same device, as in largestSubDataImg.
        If Not smallestSoFar Is Nothing Then device.photoDB.imageFormat.smallCorrelationID = smallestSoFar.correlationID
        Return smallestSoFar
    End Function

    ''' <summary>
    ''' Tries three routes in order: the DCIM file, then the full-resolution image when a large
    ''' image is wanted and the device reports one, then the chosen sub-image record. If the DCIM
    ''' route throws, the error is logged and the method falls through to the other routes.
    ''' </summary>
    Public Function getImageForImageData(ByVal getLargeImage As Boolean) As Image

        If fullResIsDCIMType() Then
            Try
                ' The DCIM route reads through the currently selected device from
                ' ConnectedDeviceHandler, not through the device field.
                Dim iphoneFileSize As UInt32 = ConnectedDeviceHandler.SharedInstance.SelectedDevice.iphoneObject.FileSize(Me.dcimFilePath)

                ' A zero file size ends the call with Nothing; no other route is tried.
                If iphoneFileSize = 0 Then Return Nothing
                Dim rawImageData() As Byte = ConnectedDeviceHandler.SharedInstance.SelectedDevice.iphoneObject.copyBytesFromDevice(Me.dcimFilePath, 0, iphoneFileSize)
                Dim thisImage As Image = Image.FromStream(New IO.MemoryStream(rawImageData))
                rawImageData = Nothing
                If getLargeImage Then Return thisImage
                ' The small image is squeezed to 48×48 whatever the source aspect ratio, and the
                ' full image is disposed. A large image is returned undisposed for the caller to
                ' own.
                Dim smallImg = thisImage.GetThumbnailImage(48, 48, Nothing, Nothing)
                thisImage.Dispose()
                Return smallImg
            Catch ex As Exception
                LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, ex.ToString)
            End Try
        End If

        ' Whatever getFullResolutionImage returns is passed back, including Nothing, with no
        ' fallback to the sub-image records.
        If getLargeImage And ConnectedDeviceHandler.SharedInstance.SelectedDevice.photoDB.imageFormat.fullResAvailable Then Return getFullResolutionImage()

        Dim imgSubData As PodSubImageData = Nothing


        If getLargeImage Then
            imgSubData = largestSubDataImg()
        Else
            imgSubData = smallestSubDataImg()
        End If

        If imgSubData Is Nothing Then Return Nothing

        Dim pformat As System.Drawing.Imaging.PixelFormat = imgSubData.pixelFormatForCorrelationID
        Dim imgHeight As Integer = imgSubData.imageHeight
        Dim imgWidth As Integer = imgSubData.imageWidth
        ' Padding is the record's own padding plus the padding tied to its correlation ID; the
        ' padded sizes decide the output bitmap size below.
        Dim imgPadH As Integer = imgSubData.horizontalPadding + imgSubData.horizontalPaddingForCorrelationID
        Dim imgPadV As Integer = imgSubData.verticalPadding + imgSubData.verticalPaddingForCorrelationID

        Dim totalHeight As Integer = imgHeight + imgPadV
        Dim totalWidth As Integer = imgWidth + imgPadH
        Dim totalLength As Integer = totalHeight * totalWidth
        Dim iThumbImgLength As Integer = imgSubData.imageSize
        Dim iThumbData() As Byte

        'OK, so this is also somewhat reminicent of PodDB stuff to me.
        'the thumb image exists in a different place for iPhone and iPod, but this suggests that
        'the location of the thumbnails only *looks* like a relative path because we're working with
        'DOS formatted paths. In reality, each access requires reading an absolute abolute. If we supported
        'a jumping off point instead, we wouldn't need two different pointers for elements like this.
        If Not device.isIPhone Then


            Dim photosFolderOnPodPath As String = device.driveInfo.RootDirectory.ToString()
            photosFolderOnPodPath = IO.Path.Combine(photosFolderOnPodPath, "Photos\")
            ' With a dataString such as ":Thumbs:F1.ithmb", replacing colons gives
            ' "\Thumbs\F1.ithmb", and Substring(1) drops the leading backslash. Without that,
            ' Path.Combine would treat the second part as rooted and discard the Photos folder.
            Dim imgFilePath As String = IO.Path.Combine(photosFolderOnPodPath, imgSubData.dataString.Replace(":", "\").Substring(1))
            Using binRead As IO.BinaryReader = New IO.BinaryReader(New IO.FileStream(imgFilePath, IO.FileMode.Open, IO.FileAccess.Read))


                binRead.BaseStream.Seek(imgSubData.iThumbOffset, IO.SeekOrigin.Begin)

                ' If fewer than imageSize bytes remain after the offset, the method returns
                ' Nothing instead of handing a short buffer to the converter.
                If binRead.BaseStream.Length - imgSubData.iThumbOffset < iThumbImgLength Then
                    binRead.Close()
                    Return Nothing
                End If

                iThumbData = binRead.ReadBytes(iThumbImgLength)
                binRead.Close()
            End Using
        Else
            ' On an iPhone the path stays relative to the device's file service and uses forward
            ' slashes.
            Dim imgFilePath As String = "Photos/" & imgSubData.dataString.Replace(":", "/")
            iThumbData = device.iphoneObject.copyBytesFromDevice(imgFilePath, imgSubData.iThumbOffset, iThumbImgLength)
        End If

        ' The conversion uses the unpadded width and height and the correlation ID; a Nothing
        ' result marks failure.
        iThumbData = YUVImageConverter.convertBytesIfNeeded(iThumbData, imgWidth, imgHeight, imgSubData.correlationID)

        If iThumbData Is Nothing Then
            LogViewer.LogEvent("YUVImage Conversion Error")
            Return Nothing

        End If


        Dim bmpRect As New Rectangle(0, 0, YUVImageConverter.outputWidth(imgSubData.correlationID, imgWidth + imgPadH), YUVImageConverter.outputHeight(imgSubData.correlationID, imgHeight + imgPadV))
        ' Only 24bpp data is copied straight into the bitmap; every other format is built by
        ' bitmapFrom16bppPixels.
        If pformat <> Imaging.PixelFormat.Format24bppRgb Then Return bitmapFrom16bppPixels(iThumbData, bmpRect.Width, bmpRect.Height, pformat)
        Dim bmp As New Bitmap(bmpRect.Width, bmpRect.Height, pformat)
        Dim bmpData As System.Drawing.Imaging.BitmapData = bmp.LockBits(bmpRect, Imaging.ImageLockMode.ReadWrite, pformat)

        Dim sourceImageLength As ULong = CULng(iThumbData.Length)
        Dim bytesPerPixel As Integer = PodSubImageData.bytesPerPixelForPixelFormat(pformat)

        ' Caps the copy at the smaller of the bitmap's pixel byte count and the data length so
        ' neither buffer is overrun. For example, a 100×80 image at 3 bytes per pixel with 25000
        ' data bytes copies 24000.
        sourceImageLength = CULng(Math.Min(bmpRect.Height * bmpRect.Width * bytesPerPixel, iThumbData.Length))
        Try
            Marshal.Copy(iThumbData, 0, bmpData.Scan0, CInt(sourceImageLength))
        Catch ex As Exception
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, "Error! Unable to load image.")
            ' Unlocks before returning so the bitmap is not left locked.
            bmp.UnlockBits(bmpData)
            'If it fails, something is really wrong...
            Return Nothing
        End Try

        bmp.UnlockBits(bmpData)
        Return bmp

    End Function

    ''' <summary>
    ''' Picks the first record whose string contains "Full Resolution", whose ID is 4006, or which
    ''' ends in .jpg or .jpeg in any case. Every record the scan reaches needs a non-null
    ''' dataString. Works through the selected device from ConnectedDeviceHandler.
    ''' </summary>
    Private Function getFullResolutionImage() As Bitmap
        Dim fullResSubData As PodSubImageData = Nothing

        For Each imgSubData As PodSubImageData In subDatas
            If (imgSubData.dataString.Contains("Full Resolution") Or imgSubData.correlationID = 4006 Or imgSubData.dataString.ToLower().EndsWith(".jpg") Or imgSubData.dataString.ToLower().EndsWith(".jpeg")) Then
                fullResSubData = imgSubData
                Exit For
            End If
        Next

        If fullResSubData Is Nothing Then
            Return Nothing
        Else
            If ConnectedDeviceHandler.SharedInstance.SelectedDevice.isIPhone Then
                Dim displayName As String = fullResSubData.dataString.Replace(":", "/")

                ' A path that is not found as given is retried under "Photos/".
                If Not ConnectedDeviceHandler.SharedInstance.SelectedDevice.iphoneObject.Exists(displayName) Then displayName = "Photos/" & displayName
                ' The file is copied to a local temporary file first, and the Bitmap is loaded
                ' from that file.
                Dim thisFilePath As String = iPhoneImporter.loadTempFileFromDevice(displayName, ConnectedDeviceHandler.SharedInstance.SelectedDevice.iphoneObject, 10, True)


                If thisFilePath Is Nothing Then
                    Return Nothing
                Else
                    Return New Bitmap(thisFilePath)
                End If


            Else
                ' The leading colon of dataString becomes the separator after "Photos". For
                ' example, ":Full Resolution:a.jpg" becomes "Photos\Full Resolution\a.jpg" under
                ' the drive root.
                Return New Bitmap(IO.Path.Combine(ConnectedDeviceHandler.SharedInstance.SelectedDevice.driveInfo.RootDirectory.ToString(), "Photos" & fullResSubData.dataString.Replace(":", "\")))
            End If
        End If
    End Function

    ''' <summary>
    ''' Matches only records containing "Full Resolution" in the given image and uses the device
    ''' field. On an iPhone it returns the local temporary copy's path, or Nothing if the copy
    ''' fails; otherwise it returns the path on the mounted drive.
    ''' </summary>
    Private Function getFullResolutionImageName(ByVal thisImageData As PodImageData) As String
        Dim fullResSubData As PodSubImageData = Nothing

        For Each imgSubData As PodSubImageData In thisImageData.subDatas
            If imgSubData.dataString.Contains("Full Resolution") Then
                fullResSubData = imgSubData
                Exit For
            End If
        Next

        If fullResSubData Is Nothing Then
            Return Nothing
        Else
            If device.isIPhone Then
                Dim displayName As String = fullResSubData.dataString.Remove(0, fullResSubData.dataString.LastIndexOf(":") + 1)
                Dim thisFilePath As String = iPhoneImporter.loadTempFileFromDevice(fullResSubData.dataString.Replace(":", "/"), device.iphoneObject, 10, True)


                If thisFilePath Is Nothing Then
                    Return Nothing
                Else
                    Return thisFilePath
                End If


            Else
                Return IO.Path.Combine(device.driveInfo.RootDirectory.ToString(), "Photos" & fullResSubData.dataString.Replace(":", "\"))
            End If
        End If
    End Function

End Class
