' Shows a connected device's photo albums in an album list, a thumbnail list and a large preview,
' and saves single photos, whole albums or dragged selections to the computer.
' populatePhotoAlbumsToListview sets _currentDevice and may start a photo database parse. When the
' parse completes, iPhones get an extra DCIM album, and populateAlbumsDelegate rebuilds the album
' list on the UI thread and selects the first album. Devices flagged isI5Photos use i5PhotoAlbum
' and i5PhotoInfo, which list synchronously and are copied as files by path; other devices use
' PodImageAlbum and PodImageData, whose thumbnails are built on a worker thread and handed to the
' list view through finishLoadingThumbnails. Album export runs on its own thread, which copies the
' current album, folder and device fields when it starts.
Option Compare Text

Imports MPCrashReporter

Public Class P2PPhotoView
    ''' <summary>
    ''' Raising this event runs clearPhotos on the instance through its Handles clause.
    ''' </summary>
    Public Shared Event clearThumbnails() 'handler for clearing thumbnails from view if needed
    ''' <summary>
    ''' Checked before each image in loadImageThumbsThread; once True, the loop stops and the
    ''' thumbnails built so far are still handed to the view.
    ''' </summary>
    Public Shared willExit As Boolean = False
    ''' <summary>
    ''' After an album selection, at most one of currentAlbum and currentI5Album is set;
    ''' exportSelectedAlbum checks currentI5Album first.
    ''' </summary>
    Private currentAlbum As PodImageAlbum
    Private currentI5Album As i5PhotoAlbum
    Friend WithEvents BackgroundWorker As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Set by exportSelectedAlbum and read once by saveImagesInAlbumThread when it starts.
    ''' </summary>
    Private saveDirectoryForPhotoImports As String
    ''' <summary>
    ''' Set only when an i5 thumbnail is selected; btn_ExportImg then copies the original file from
    ''' the device instead of re-saving the preview.
    ''' </summary>
    Private currentI5PhotoInfo As i5PhotoInfo
    ''' <summary>
    ''' Compared by reference in populatePhotoAlbumsToListview, so passing the same device again
    ''' keeps both lists and the selection as they are.
    ''' </summary>
    Private _currentDevice As PodObject
    Private Shared _sharedInstance As P2PPhotoView

    ''' <summary>
    ''' Takes the instance that the main form hosts as P2PPhotoView1 on first access and caches it;
    ''' no new instance is created here.
    ''' </summary>
    Public Shared ReadOnly Property SharedInstance() As P2PPhotoView
        Get
            If _sharedInstance Is Nothing Then
                _sharedInstance = My.Forms.P2PMainView.P2PPhotoView1
            End If
            Return _sharedInstance
        End Get
    End Property


    Private Sub btnExportAlbum_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportAlbum.Click
        exportSelectedAlbum()
    End Sub

    ''' <summary>
    ''' Asks for the image with True and always writes it as JPEG under fileSaveName, with the name
    ''' incremented if the file exists. Any failure is logged and returns False, so one bad image
    ''' does not stop an album export; a Nothing imgData, as imageDataForTrackID returns for an
    ''' unknown ID, also ends here with False.
    ''' </summary>
    Private Function savePodImageDataToFile(ByRef imgData As PodImageData, ByVal targetFolder As String) As Boolean
        Try
            Dim imageToSave As Image = imgData.getImageForImageData(True)
            Dim fullPath As String = IO.Path.Combine(targetFolder, imgData.fileSaveName)
            fullPath = Utilities.incrementIfPathExists(fullPath)
            imageToSave.Save(fullPath, System.Drawing.Imaging.ImageFormat.Jpeg)
            imageToSave.Dispose()
            Return True
        Catch ex As Exception
            LogEvent(MPCrashReporter.LogViewer.P2PSEVERITY.P2PSEVERITY_Warning, ex.ToString)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' WithEvents routes this parser's parseComplete to photoDBParseComplete; a new parser is
    ''' assigned for each device load.
    ''' </summary>
    Private WithEvents photoDBParser As PhotoDBParser

    ''' <summary>
    ''' Passing Nothing clears the thumbnails and then leaves at the identity check. A new device
    ''' clears both lists, starts a photo database parse when it has no i5 albums, and fills the
    ''' album list at once with what is already loaded; photoDBParseComplete fills it again after
    ''' the parser raises parseComplete.
    ''' </summary>
    Public Sub populatePhotoAlbumsToListview(ByRef thisDevice As PodObject)
        If thisDevice Is Nothing Then
            _currentDevice = thisDevice
            clearPhotos()
        End If
        ' After the Nothing branch both references are Nothing, so the call also ends here.
        If _currentDevice Is thisDevice Then Exit Sub

        _currentDevice = thisDevice
        Me.lv_PhotoAlbums.Items.Clear()
        lvThumbnails.Items.Clear()
        ' Devices that already have i5 albums skip the parse, and populateAlbumsDelegate lists
        ' those albums directly.
        If thisDevice.i5PhotoAlbums Is Nothing Then
            Try
                photoDBParser = New PhotoDBParser
                photoDBParser.parseAndLoadPhotoDB(thisDevice)
            Catch ex As Exception
                LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, ex.ToString)
            End Try
        End If

        populateAlbumsDelegate()
    End Sub

    'this gets called when photoDB loads
    Public Sub photoDBParseComplete() Handles photoDBParser.parseComplete
        If _currentDevice IsNot Nothing Then
            ' The DCIM album is added only for iPhones, and each time the parse completes it
            ' replaces the one of an earlier parse in photoDB.albums.
            If _currentDevice.isIPhone Then loadDCIMImages()
        End If
        ' populateAlbumsDelegate checks InvokeRequired, so the parser may raise parseComplete from
        ' any thread.
        populateAlbumsDelegate()
    End Sub

    ''' <summary>
    ''' Folders directly under /DCIM are scanned one level deep. Each .JPG or .JPEG file becomes a
    ''' PodImageData that carries only dcimFilePath. If no images are found, an empty album is still
    ''' added. Any exception shows a message box and is logged, and the album is then not added.
    ''' </summary>
    Private Sub loadDCIMImages()
        'Add the DCIM folder as an album and look for images in the DCIM subfolders.
        'file extensions are the easiest way to check for image type.  Any pics that are discovered will be added to the album.
        Try
            Dim dcimImagePaths As New List(Of String)

            ' The returned entries are used as folder names and joined to "/DCIM/", so "100APPLE"
            ' becomes "/DCIM/100APPLE", and a file "IMG_1.JPG" in it becomes
            ' "/DCIM/100APPLE/IMG_1.JPG".
            Dim dcimFolders As String() = _currentDevice.iphoneObject.GetDirectories("/DCIM", False)  'now we have all the parent folders called "10APPLE" or similar

            If dcimFolders IsNot Nothing Then
                For Each folder As String In dcimFolders
                    Dim parentFolder As String = "/DCIM/" & folder
                    Dim childFiles As String() = _currentDevice.iphoneObject.GetFiles(parentFolder, False)
                    For Each filePath As String In childFiles
                        Dim fullFilePath As String = parentFolder & "/" & filePath
                        ' ToUpper makes "a.jpeg" and "b.JPG" both match; files without an
                        ' extension give an empty extension and are skipped, as are other types.
                        If IO.Path.GetExtension(fullFilePath).ToUpper = ".JPG" Or IO.Path.GetExtension(fullFilePath).ToUpper = ".JPEG" Then
                            dcimImagePaths.Add(fullFilePath)
                        End If
                    Next
                Next
            End If

            Dim dcimAlbum As New PodImageAlbum
            dcimAlbum.isDCIMAlbum = True
            dcimAlbum.albumName = My.Resources.LocalizedResources.txtDCIMImages
            dcimAlbum.imageList = New List(Of PodImageData)
            For Each dcimImagePath As String In dcimImagePaths
                Dim newPodData As New PodImageData(_currentDevice)
                newPodData.dcimFilePath = dcimImagePath
                dcimAlbum.imageList.Add(newPodData)
            Next
            ' With no parsed database, for example after a failed parse, an empty one is created
            ' so the DCIM album still has a list to join.
            If _currentDevice.photoDB Is Nothing Then
                _currentDevice.photoDB = New ParsedPhotoDatabase
                _currentDevice.photoDB.albums = New List(Of PodImageAlbum)
            End If
            _currentDevice.photoDB.albums.RemoveAll(Function(album) album.isDCIMAlbum)
            _currentDevice.photoDB.albums.Add(dcimAlbum)
        Catch ex As Exception
            MsgBox(My.Resources.LocalizedResources.txtPhotosErrorUnableToLoadSomePhotos & vbCrLf & vbCrLf & ex.ToString)
            LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' No thread is used here: thumbnails come from the device's shared i5ThumbnailImgList, and the
    ''' two-string ListViewItem constructor takes thumbIndex as its image key, so a photo with
    ''' thumbIndex 7 shows the image stored under key "7". Setting currentAlbum to Nothing makes
    ''' export use the i5 album.
    ''' </summary>
    Private Sub handleI5AlbumSelectionChange()
        Dim i5Album As i5PhotoAlbum = lv_PhotoAlbums.SelectedItems(0).Tag
        Me.currentI5Album = i5Album
        Me.currentAlbum = Nothing
        Me.lvThumbnails.Items.Clear()
        lvThumbnails.LargeImageList = _currentDevice.i5ThumbnailImgList
        For Each photoInf As i5PhotoInfo In i5Album.photos
            Dim newItem As New ListViewItem(photoInf.title, photoInf.thumbIndex.ToString)
            newItem.Tag = photoInf
            lvThumbnails.Items.Add(newItem)
        Next
    End Sub

    ''' <summary>
    ''' Runs when a selection clears as well; that case returns before the export button or any
    ''' album field is touched.
    ''' </summary>
    Private Sub albumSelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lv_PhotoAlbums.SelectedIndexChanged
        If lv_PhotoAlbums.SelectedItems.Count = 0 Then Exit Sub
        Me.btnExportAlbum.Enabled = True

        If _currentDevice.isI5Photos Then
            handleI5AlbumSelectionChange()
            Exit Sub
        End If

        ' Starts the asynchronous thumbnail load; the thumbnails appear later through
        ' finishLoadingThumbnails.
        populateThumbnailsWithImagesInAlbum(lv_PhotoAlbums.SelectedItems(0).Tag)
        Dim podAlbum As PodImageAlbum = lv_PhotoAlbums.SelectedItems(0).Tag
        Me.currentAlbum = podAlbum
        Me.currentI5Album = Nothing

        If lvThumbnails.Items.Count > 0 Then
            Dim thisPodData As PodImageData = lvThumbnails.Items(0).Tag
            picBx_LargePicture.Image = thisPodData.getImageForImageData(True)
        End If
    End Sub

    Private Sub selectedThumbChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvThumbnails.SelectedIndexChanged
        If lvThumbnails.SelectedItems.Count = 0 Then Exit Sub
        ' Kept so the old preview can be disposed after it is replaced; the IsNot check below
        ' keeps it alive if the getter hands back the same object.
        Dim previousImage As Image = picBx_LargePicture.Image

        If _currentDevice.isI5Photos Then
            Dim photoInfo As i5PhotoInfo = lvThumbnails.SelectedItems(0).Tag
            ' A Nothing tag leaves the label, the preview and currentI5PhotoInfo unchanged, and
            ' the old preview is not disposed because it is still shown.
            If photoInfo IsNot Nothing Then
                Me.lbl_pictureName.Text = photoInfo.title
                picBx_LargePicture.Image = photoInfo.GetImage
                Me.currentI5PhotoInfo = photoInfo
            End If
        Else
            ' With this cleared, btn_ExportImg saves the preview image instead of copying a device
            ' file.
            Me.currentI5PhotoInfo = Nothing
            Dim thisLVIitem As ListViewItem = lvThumbnails.SelectedItems(0)
            Dim thisPodData As PodImageData = thisLVIitem.Tag
            picBx_LargePicture.Image = thisPodData.getImageForImageData(True)
            Me.lbl_pictureName.Text = thisLVIitem.Text
        End If
        ' The replaced preview is released at once rather than left to the finalizer.
        If previousImage IsNot Nothing AndAlso previousImage IsNot picBx_LargePicture.Image Then previousImage.Dispose()
    End Sub

    ''' <summary>
    ''' Calls itself again through Invoke when needed, then rebuilds the album list from scratch. i5
    ''' albums are filtered by isValidAlbum; database albums are listed in list order, which puts
    ''' the DCIM album last because it is appended.
    ''' </summary>
    Private Sub populateAlbumsDelegate()
        If Me.lv_PhotoAlbums.InvokeRequired Then
            Try
                ' Invoke marshals the call to the UI thread. If it throws, the exception is
                ' logged and the list is left as far as it got.
                Me.lv_PhotoAlbums.Invoke(New thisDelSub(AddressOf populateAlbumsDelegate))
            Catch ex As Exception
                LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, ex.ToString)
            End Try
            Exit Sub
        End If

        Me.lv_PhotoAlbums.Items.Clear()
        If Not _currentDevice Is Nothing Then

            If _currentDevice.isI5Photos Then
                'i5 iPhoto data works a bit differently than iPhone devices. 
                
                'AlbumInfo plist files examined so far do not contain any hard links from iPhoto albums to image files.
                'instead image plist contains a list of all i5 photos and each photo contains a list of abums it is inlcuded in
                'i5 photo albums can only contain photos
                Dim i5Albums As List(Of i5PhotoAlbum) = _currentDevice.i5PhotoAlbums
                For Each i5Album As i5PhotoAlbum In i5Albums
                    If i5Album.isValidAlbum = True Then
                        Dim newItem As New ListViewItem(i5Album.title)
                        newItem.Tag = i5Album
                        lv_PhotoAlbums.Items.Add(newItem)
                    End If
                Next

            ElseIf Not _currentDevice.photoDB Is Nothing Then

                If Not _currentDevice.photoDB.albums Is Nothing Then
                    For Each photoAlbum As PodImageAlbum In _currentDevice.photoDB.albums
                        ' Each item's Tag holds the album object, which albumSelectionChanged
                        ' casts back to PodImageAlbum.
                        Dim newItem As New ListViewItem(photoAlbum.albumName.ToString)
                        newItem.Tag = photoAlbum
                        Me.lv_PhotoAlbums.Items.Add(newItem)
                    Next
                End If

            End If
        End If

        ' Selecting item 0 raises SelectedIndexChanged, so albumSelectionChanged loads the first
        ' album's thumbnails; an empty list selects nothing and leaves the thumbnails as they are.
        If Me.lv_PhotoAlbums.Items.Count > 0 Then
            Me.lv_PhotoAlbums.Items(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing for Nothing input. The key set here is the DCIM path or idNum, but
    ''' addImgDatToNewThumbnailCollection replaces it with the item's unique text.
    ''' </summary>
    Private Function getLVItemForImageData(ByRef thisData As PodImageData) As ListViewItem
        If thisData Is Nothing Then Return Nothing
        Dim returnItem As New ListViewItem(thisData.fileSaveName)
        If thisData.fullResIsDCIMType Then
            returnItem.ImageKey = thisData.dcimFilePath.ToString
        Else
            returnItem.ImageKey = thisData.idNum.ToString
        End If

        returnItem.Tag = thisData
        Return returnItem
    End Function

    

    ''' <summary>
    ''' Both fields are built on the thumbnail thread and handed to the list view only in
    ''' finishLoadingThumbnails, on the UI thread.
    ''' </summary>
    Private newImageList As ImageList
    Private newThumbnailListViewItems As Generic.List(Of ListViewItem)
    ''' <summary>
    ''' Reached from loadImageThumbsThread while it holds thumbsLoading. Invoke waits until the UI
    ''' thread has run this, so no other loader can replace the two fields while they are read.
    ''' Selecting item 0 fires selectedThumbChanged, which fills the preview.
    ''' </summary>
    Private Sub finishLoadingThumbnails()
        If lvThumbnails.InvokeRequired Then
            Try
                lvThumbnails.Invoke(New thisDelSub(AddressOf finishLoadingThumbnails))
            Catch ex As Exception

            End Try
            Exit Sub
        End If
        ' The items of an album loaded before this one are replaced, not kept beside these.
        lvThumbnails.Items.Clear()
        ' A new ImageList is built for each load, so the one shown earlier is never changed while
        ' the view uses it.
        lvThumbnails.LargeImageList = newImageList
        lvThumbnails.Items.AddRange(newThumbnailListViewItems.ToArray)
        enableOrDisableUI(True)
        If lvThumbnails.Items.Count > 0 Then lvThumbnails.Items(0).Selected = True
    End Sub

    ''' <summary>
    ''' Option Compare Text makes this comparison ignore case, so "IMG.JPG" and "img.jpg" count as
    ''' the same name.
    ''' </summary>
    Private Function listOfListViewItemsContainsName(ByRef lvItems As List(Of ListViewItem), ByVal nameStr As String) As Boolean
        For Each lvItem As ListViewItem In lvItems
            If nameStr = lvItem.Text Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The suffix is always built from the original name: if "a.jpg" and "a_1.jpg" are both taken,
    ''' the result is "a_2.jpg", never "a_1_1.jpg". An empty list returns the name unchanged.
    ''' </summary>
    Private Function incrementListViewNameIfNeeded(ByRef lvItems As List(Of ListViewItem), ByVal nameStr As String) As String
        Dim returnName As String = nameStr
        Dim idx As Integer = 0
        While listOfListViewItemsContainsName(lvItems, returnName)
            idx += 1
            Dim nonExtName As String = IO.Path.GetFileNameWithoutExtension(nameStr)
            Dim extensionString As String = IO.Path.GetExtension(nameStr)
            returnName = nonExtName & "_" & idx.ToString & extensionString
        End While
        Return returnName
    End Function

    ''' <summary>
    ''' Runs on the thumbnail thread and only adds to the two shared fields. Images for which
    ''' getImageForImageData(False) gives Nothing get no item. The unique text is both the ImageKey
    ''' and the ImageList key, so two images with the same fileSaveName each show their own
    ''' thumbnail.
    ''' </summary>
    Private Sub addImgDatToNewThumbnailCollection(ByRef imgDat As PodImageData)
        Dim thumbImage As System.Drawing.Image = imgDat.getImageForImageData(False)
        If thumbImage Is Nothing Then Exit Sub
        Dim newLVItem As ListViewItem = getLVItemForImageData(imgDat)
        newLVItem.Text = incrementListViewNameIfNeeded(Me.newThumbnailListViewItems, newLVItem.Text)
        newLVItem.ImageKey = newLVItem.Text
        Me.newImageList.Images.Add(newLVItem.Text, thumbImage)
        Me.newThumbnailListViewItems.Add(newLVItem)
        'You cant load listViewItems from this thread as they spawn controls.  instead add them to the collection
    End Sub

    ''' <summary>
    ''' Written by populateThumbnailsWithImagesInAlbum before the thread starts, and read once at
    ''' the start of loadImageThumbsThread.
    ''' </summary>
    Private albumToLoad As PodImageAlbum
    Private thumbsLoading As New Object
    ''' <summary>
    ''' Builds imageList once, in trackIDs order, from matching entries in photoDB.imageData; IDs
    ''' without a match are left out. The list stays on the album, so later selections reuse it, and
    ''' DCIM albums, whose list loadDCIMImages fills, are skipped.
    ''' </summary>
    Private Sub loadImageListForAlbumIfNeeded(ByRef thisAlbum As PodImageAlbum)
        If thisAlbum.imageList IsNot Nothing Then Exit Sub

        Dim imgList As New List(Of PodImageData)
        For idx As Integer = 0 To thisAlbum.trackIDs.Length - 1
            Dim thisImgData As PodImageData = imageDataForTrackID(thisAlbum.trackIDs(idx), _currentDevice.photoDB.imageData)
            If thisImgData IsNot Nothing Then imgList.Add(thisImgData)
        Next
        thisAlbum.imageList = imgList
    End Sub

    Public Sub loadImageThumbsThread()
        ' Read before waiting on the lock, so a thread that has to wait still loads the album it
        ' was started for.
        Dim thisAlbum As PodImageAlbum = albumToLoad
        ' A load started while another runs waits for it, so only one thread fills the shared fields.
        SyncLock thumbsLoading
            Me.newImageList = New System.Windows.Forms.ImageList
            Me.newImageList.ColorDepth = ColorDepth.Depth32Bit
            ' The ImageList scales each added image to 48 by 48.
            Me.newImageList.ImageSize = New Size(48, 48)
            Me.newThumbnailListViewItems = New List(Of ListViewItem)

            BusyStatusIconHandler.startBusyStatusIndicatorWithText(My.Resources.LocalizedResources.txtBusyStatusLoadingImages)
            loadImageListForAlbumIfNeeded(thisAlbum)
            Dim idx As Integer = 0
            For Each imgData As PodImageData In thisAlbum.imageList
                If willExit Then Exit For
                idx += 1
                Dim statusString As String = My.Resources.LocalizedResources.txtBusyStatusLoadingImagesXofX
                ' idx counts before the attempt, so failed images still advance the count: the
                ' third of 40 images shows as 3 of 40.
                Dim statusText As String = String.Format(statusString, idx.ToString, thisAlbum.imageList.Count.ToString)
                BusyStatusIconHandler.raiseUpdateLoadingStatusEvent(statusText)
                Try
                    addImgDatToNewThumbnailCollection(imgData)
                Catch ex As Exception
                    LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Warning, "Unable to load thumbnail!  Error: " & ex.ToString)
                End Try
            Next
            ' The busy indicator completes before the items are handed to the view.
            BusyStatusIconHandler.raiseLoadingStatusCompleteEvent()
            finishLoadingThumbnails()  'called after all thumbnails are loaded
        End SyncLock
    End Sub

    ''' <summary>
    ''' Used to lock album switching and exporting while thumbnails load; finishLoadingThumbnails
    ''' turns everything back on.
    ''' </summary>
    Private Sub enableOrDisableUI(ByVal enableUI As Boolean)
        lv_PhotoAlbums.Enabled = enableUI
        lvThumbnails.Enabled = enableUI
        btn_ExportImg.Enabled = enableUI
        btnExportAlbum.Enabled = enableUI
    End Sub

    Private Sub populateThumbnailsWithImagesInAlbum(ByRef thisAlbum As PodImageAlbum)
        Try
            LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Warning, "Populating image thumbnails from album")
            Me.lvThumbnails.Items.Clear()
            ' The UI stays disabled until finishLoadingThumbnails turns it back on, so the user
            ' picks no other album meanwhile; a programmatic reselect starts a thread that waits.
            enableOrDisableUI(False)

            Dim LoadThumbsThread As New System.Threading.Thread(AddressOf loadImageThumbsThread)
            ' Assigned before Start, because the thread reads albumToLoad as soon as it runs.
            albumToLoad = thisAlbum
            LoadThumbsThread.Start()


        Catch ex As Exception
            LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Warning, "Error creating thumbnails from album: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Scans the whole array and returns the first entry whose idNum matches, skipping Nothing
    ''' entries; returns Nothing when none match.
    ''' </summary>
    Private Function imageDataForTrackID(ByRef thisID As Integer, ByRef imageDataList() As PodImageData) As PodImageData
        For Each imageData As PodImageData In imageDataList
            If Not imageData Is Nothing Then
                If thisID = imageData.idNum Then Return imageData
            End If
        Next
        Return Nothing
    End Function

    Private Function resizeBitmap(ByRef bm_source As System.Drawing.Bitmap) As System.Drawing.Bitmap
        Dim target_bitmap As New System.Drawing.Bitmap(80, 80)
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(target_bitmap)
        g.DrawImage(bm_source, 0, 0, target_bitmap.Width + 1, target_bitmap.Height + 1)
        Return target_bitmap
    End Function

    ''' <summary>
    ''' Only computes the path and does not create the file, so two calls made before either file is
    ''' written give the same path.
    ''' </summary>
    Public Shared Function getDestinationFileNameForImageData(ByRef thisImageData As PodImageData, ByVal targetDirectory As String) As String
        'get the file name for saving to computer
        Dim newFilePath As String = IO.Path.Combine(targetDirectory, thisImageData.fileSaveName)
        newFilePath = Utilities.incrementIfPathExists(newFilePath)
        LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "file name is: " & newFilePath)
        Return newFilePath
    End Function

    ''' <summary>
    ''' Unregistered users get the registration dialog and no drag. Each selected photo is first
    ''' written to the temp folder; a photo that fails is logged and left out, so the drop can hold
    ''' fewer files than were selected, or none.
    ''' </summary>
    Private Sub lvThumbnails_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lvThumbnails.ItemDrag
        'handle drag from the ipod photo library

        If Not My.Settings.isRegistered Then
            DLG_RegisterNow.showWithoutTimer()
            Exit Sub
        End If

        'place each path in our array of paths to send
        Dim pathsToCopy As New ArrayList
        For Each lvItem As ListViewItem In lvThumbnails.SelectedItems
            Try
                If _currentDevice.isI5Photos Then
                    Dim photoInfo As i5PhotoInfo = lvItem.Tag
                    Dim tempPhotoPath As String = IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetFileName(photoInfo.pathOnDevice))
                    Try
                        ' Removes the copy left by an earlier drag of the same photo; if that
                        ' fails, incrementIfPathExists picks a new name.
                        IO.File.Delete(tempPhotoPath)
                    Catch ex As Exception

                    End Try
                    tempPhotoPath = Utilities.incrementIfPathExists(tempPhotoPath)
                    ' Copies the original file from the device through the "com.apple.afc"
                    ' service, so the temp file matches the bytes stored on the device.
                    photoInfo.iDevice.iphoneObject.CopyFromDeviceToComputer(photoInfo.pathOnDevice, tempPhotoPath, "com.apple.afc")
                    IO.File.SetCreationTime(tempPhotoPath, photoInfo.dateCreated)
                    pathsToCopy.Add(tempPhotoPath)
                Else
                    Dim podImageData As PodImageData = lvItem.Tag
                    Dim imageToDrag As Image = podImageData.getImageForImageData(True)
                    Dim newPath As String = Utilities.incrementIfPathExists(IO.Path.Combine(IO.Path.GetTempPath, podImageData.fileSaveName))
                    ' Non-i5 photos are re-saved from the full-size image rather than copied from
                    ' the device.
                    imageToDrag.Save(newPath)
                    pathsToCopy.Add(newPath)
                End If
            Catch ex As Exception
                LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, ex.ToString)
            End Try

        Next
        ' ToArray with the String type gives the String array that the FileDrop format takes.
        Dim dataObj As New DataObject(DataFormats.FileDrop, pathsToCopy.ToArray(GetType(String)))
        Me.lvThumbnails.DoDragDrop(dataObj, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Saves into a subfolder named after the album under the chosen folder, for example Pictures
    ''' plus "Holidays". If the folder can't be created, the user picks again and the new path is
    ''' used as it is, with no album subfolder; cancelling ends the export. Registration is checked
    ''' after the folder is created, so the folder can exist with nothing saved.
    ''' </summary>
    Private Sub exportSelectedAlbum()
        If currentAlbum Is Nothing And currentI5Album Is Nothing Then Exit Sub
        Dim prompt As New FolderBrowserDialog
        prompt.ShowNewFolderButton = True
        prompt.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        prompt.Description = My.Resources.LocalizedResources.txtPhotoViewSelectPathToSavePhotos
        If prompt.ShowDialog(P2PMainView.commonInstance) = Windows.Forms.DialogResult.OK Then
            If Not currentI5Album Is Nothing Then
                saveDirectoryForPhotoImports = IO.Path.Combine(prompt.SelectedPath, currentI5Album.title)
            ElseIf Not currentAlbum Is Nothing Then
                saveDirectoryForPhotoImports = IO.Path.Combine(prompt.SelectedPath, currentAlbum.albumName)
            End If
            While Not IO.Directory.Exists(saveDirectoryForPhotoImports)
                Try 'catch errors here
                    IO.Directory.CreateDirectory(saveDirectoryForPhotoImports)
                Catch ex As Exception
                    MsgBox(My.Resources.LocalizedResources.txtInvalidTargetFolder)
                    If Not DialogResult.OK = prompt.ShowDialog(P2PMainView.commonInstance) Then Exit Sub
                    saveDirectoryForPhotoImports = prompt.SelectedPath
                End Try
            End While

            If Not My.Settings.isRegistered Then
                DLG_RegisterNow.showWithoutTimer()
                Exit Sub
            End If

            ' The thread takes copies of the current album and target folder fields when it
            ' starts.
            Dim saveImagesThread As New System.Threading.Thread(AddressOf saveImagesInAlbumThread)
            saveImagesThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' i5 photos are copied from the device as files, DCIM images are re-saved from imageList, and
    ''' other albums are saved by looking up each of their trackIDs.
    ''' </summary>
    Private Sub saveImagesInAlbumThread()
        ' The album, folder and device are taken once, so another export or album picked
        ' meanwhile does not change what this thread saves or where.
        Dim currentAlbum As PodImageAlbum = Me.currentAlbum, currentI5Album As i5PhotoAlbum = Me.currentI5Album
        Dim saveDirectoryForPhotoImports As String = Me.saveDirectoryForPhotoImports, _currentDevice As PodObject = Me._currentDevice
        Dim idx As Integer = 0
        BusyStatusIconHandler.startBusyStatusIndicatorWithText("Saving Images...")
        If _currentDevice.isI5Photos Then
            For Each photo As i5PhotoInfo In currentI5Album.photos
                Try
                    idx += 1
                    ' Sets statusTextString and then raises the update without arguments, whereas
                    ' the thumbnail loader passes the text directly.
                    BusyStatusIconHandler.statusTextString = String.Format(My.Resources.LocalizedResources.txtBusyStatusSavingImagesXofX, idx.ToString, currentI5Album.photos.Count.ToString)
                    BusyStatusIconHandler.raiseUpdateLoadingStatusEvent()
                    ' A photo of the same name from another folder or an earlier export is kept.
                    Dim filePath As String = Utilities.incrementIfPathExists(IO.Path.Combine(saveDirectoryForPhotoImports, IO.Path.GetFileName(photo.pathOnDevice)))
                    photo.iDevice.iphoneObject.CopyFromDeviceToComputer(photo.pathOnDevice, filePath, "com.apple.afc")
                    ' Gives the saved copy the photo's creation date.
                    IO.File.SetCreationTimeUtc(filePath, photo.dateCreated)
                Catch ex As Exception
                    ' A failed photo is logged and the loop goes on with the next one.
                    LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, String.Format("Error copying i5 file: {0}", photo.pathOnDevice))
                End Try
            Next
        ElseIf currentAlbum.isDCIMAlbum Then
            For Each podImgData As PodImageData In currentAlbum.imageList
                idx += 1
                BusyStatusIconHandler.statusTextString = String.Format(My.Resources.LocalizedResources.txtBusyStatusSavingImagesXofX, idx.ToString, currentAlbum.imageList.Count.ToString)
                BusyStatusIconHandler.raiseUpdateLoadingStatusEvent()
                savePodImageDataToFile(podImgData, saveDirectoryForPhotoImports)
            Next
        Else
            ' Works from trackIDs, so the export does not depend on imageList having been built by
            ' a thumbnail load. IDs with no image data reach savePodImageDataToFile as Nothing and
            ' fail quietly, but still count in the progress total.
            For Each trackID As Integer In currentAlbum.trackIDs
                idx += 1
                BusyStatusIconHandler.statusTextString = String.Format(My.Resources.LocalizedResources.txtBusyStatusSavingImagesXofX, idx.ToString, currentAlbum.trackIDs.Length.ToString)
                BusyStatusIconHandler.raiseUpdateLoadingStatusEvent()
                Dim imgData As PodImageData = imageDataForTrackID(trackID, _currentDevice.photoDB.imageData)
                savePodImageDataToFile(imgData, saveDirectoryForPhotoImports)
            Next
        End If
        BusyStatusIconHandler.raiseLoadingStatusCompleteEvent()
    End Sub

    ''' <summary>
    ''' Dispatches on the clicked item's Name, so only the export item does anything.
    ''' </summary>
    Private Sub ExportAlbumToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles AlbumContextMenuStrip.ItemClicked
        Select Case e.ClickedItem.Name
            Case ExportAlbumToolStripMenuItem.Name
                exportSelectedAlbum()
        End Select
    End Sub

    ''' <summary>
    ''' Invoke runs this on the UI thread and blocks until it is done; the album list is left as it
    ''' is.
    ''' </summary>
    Public Sub clearPhotos() Handles Me.clearThumbnails
        'make sure thumbs are cleared when a new device is selected
        If lvThumbnails.InvokeRequired Then
            Dim d As New clearPhotosCallback(AddressOf clearPhotos)
            lvThumbnails.Invoke(d)
        Else
            lvThumbnails.Items.Clear()
            picBx_LargePicture.Image = Nothing
            lbl_pictureName.Text = Nothing
        End If
    End Sub

    Public Delegate Sub clearPhotosCallback() 'for thread safe clearing of photos
    ''' <summary>
    ''' Used with Invoke by populateAlbumsDelegate and finishLoadingThumbnails.
    ''' </summary>
    Public Delegate Sub thisDelSub() 'for thread safe item loading

    ''' <summary>
    ''' The dialog is shown before the registration check, so an unregistered user picks a file name
    ''' and then gets the registration dialog instead of a save.
    ''' </summary>
    Private Sub btn_ExportImg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ExportImg.Click
        If picBx_LargePicture.Image Is Nothing Then
            MsgBox(My.Resources.LocalizedResources.txtPhotoViewErrorNoImageSelected)
            Exit Sub
        End If
        Dim saveDialog As New SaveFileDialog
        If _currentDevice.isI5Photos And currentI5PhotoInfo IsNot Nothing Then
            Dim fileType As String = System.IO.Path.GetExtension(currentI5PhotoInfo.pathOnDevice)
            saveDialog.DefaultExt = fileType
            saveDialog.FileName = System.IO.Path.GetFileName(currentI5PhotoInfo.pathOnDevice)
            saveDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
            ' For a device path ending "IMG_1.JPG" this gives ".JPG|*.JPG|All Files| *.*", with
            ' the extension as the first filter's label.
            saveDialog.Filter = fileType & "|*" & fileType & "|All Files| *.*"
        Else
            saveDialog.DefaultExt = ".jpg"
            saveDialog.FileName = lbl_pictureName.Text
            saveDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
            saveDialog.Filter = "JPEG Files|*.jpg|All Files|*.*"
        End If
        saveDialog.OverwritePrompt = True
        If Not DialogResult.OK = saveDialog.ShowDialog(P2PMainView.commonInstance) Then Exit Sub
        If Not My.Settings.isRegistered Then
            DLG_RegisterNow.showWithoutTimer()
            Exit Sub
        End If
        Try
            If _currentDevice.isI5Photos Then
                currentI5PhotoInfo.iDevice.iphoneObject.CopyFromDeviceToComputer(currentI5PhotoInfo.pathOnDevice, saveDialog.FileName, "com.apple.afc")
            Else
                ' The preview is written with Image.Save and no format argument, unlike
                ' savePodImageDataToFile, which always uses JPEG.
                picBx_LargePicture.Image.Save(saveDialog.FileName)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

End Class
