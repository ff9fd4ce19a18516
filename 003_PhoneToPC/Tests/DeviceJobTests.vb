Imports System.Threading
Imports System.Drawing
Imports System.Windows.Forms

<CollectionDefinition("Device")>
Public Class DeviceCollection
    Implements ICollectionFixture(Of MainWindow)
End Class

''' <summary>
''' The program's main window, started on a UI thread of its own as the program starts it (its
''' Shown handler: iTunes stand-in, library XML, registration check, device listener). Devices
''' connect through the program's iPhoneManager, one test folder at a time.
''' </summary>
Public Class MainWindow
    Implements IDisposable

    Public Form As P2PMainView
    Private uiFailure As Exception
    Private ReadOnly uiThread As Thread
    Public ReadOnly Destination As String = TestDevice.NewFolder()

    Public Sub New()
        With Global.PhoneToPC.My.MySettings.Default
            .iTunesMusicLibraryXMLpath = ""
            .destinationSavePath = Destination
            .b_showWelcomeScreenOnStart = False
            .showEventLogAtStartup = False
            .b_failedToLaunchQuickTime = False
            .checkForNewUpdatesOnStart = False
            .checkItunesForExistingTracks = True
            .shouldImportTracksToItunes = True
            .shouldAddTracksToPlaylistsInItunes = True
            .fileSaveStructure = "%a\%b\%n %t"
        End With
        Environment.SetEnvironmentVariable("PHONETOPC_ITUNES_XML", TestDevice.ITunesLibraryXml())
        Environment.SetEnvironmentVariable("PHONETOPC_DEVICE_DIR", Nothing)
        Dim started As New ManualResetEvent(False)
        uiThread = New Thread(Sub()
                                  Form = Global.PhoneToPC.My.MyProject.Forms.P2PMainView
                                  AddHandler Form.Shown, Sub()
                                                             ' An exception on the UI thread fails the test instead of opening the crash dialog.
                                                             RemoveHandler Application.ThreadException, AddressOf Form.Application_ThreadException
                                                             AddHandler Application.ThreadException, Sub(sender, e) uiFailure = e.Exception
                                                             started.Set()
                                                         End Sub
                                  Application.Run(Form)
                              End Sub)
        uiThread.IsBackground = True
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.Start()
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until Form IsNot Nothing AndAlso Form.IsHandleCreated
            Assert.True(sw.ElapsedMilliseconds < 30000, "the main window did not open")
            Thread.Sleep(50)
        Loop
        Dim nag As DLG_RegisterNow = Dialog(Of DLG_RegisterNow)()
        Act(Sub() nag.btn_Close.PerformClick())
        Assert.True(started.WaitOne(30000))
        Act(Sub() Form.tabCtrl_MainTabControl.SelectedTab = Form.tab_Songs)
    End Sub

    ''' <summary>Connects the device folder once the previous one is unplugged.</summary>
    Friend Sub Plug(device As TestDevice)
        Unplugged()
        Environment.SetEnvironmentVariable("PHONETOPC_DEVICE_DIR", device.Folder)
        Call New iPhoneManager().Initialize()
    End Sub

    ''' <summary>Connects the device folder, and waits until the program has loaded it into its views.</summary>
    Friend Function Connect(device As TestDevice) As PodObject
        Plug(device)
        Dim phone As PodObject = Nothing
        Until(Function()
                  phone = ConnectedDeviceHandler.SharedInstance.SelectedDevice
                  Dim playlists As ListView = Form.P2PMediaView1.lv_Playlists
                  Return phone IsNot Nothing AndAlso phone.iphoneObject.deviceName = Path.GetFileName(device.Folder) AndAlso
                         playlists.Items.Count > 0 AndAlso CType(playlists.Items(0).Tag, PodPlaylist).parentDevice Is phone AndAlso
                         phone.musicLib.All(Function(t) t.Name <> "Song 2" OrElse t.isAlreadyOnPC)
              End Function)
        Return phone
    End Function

    ''' <summary>Runs on the UI thread and returns its result.</summary>
    Public Function Read(Of T)(f As Func(Of T)) As T
        Dim result As IAsyncResult = Form.BeginInvoke(f)
        Assert.True(result.AsyncWaitHandle.WaitOne(30000), "the UI thread is blocked")
        Dim failure As Exception = Interlocked.Exchange(uiFailure, Nothing)
        If failure IsNot Nothing Then Throw New InvalidOperationException("The program failed on its UI thread", failure)
        Return CType(Form.EndInvoke(result), T)
    End Function

    Public Sub Act(a As Action)
        Read(Function()
                 a()
                 Return 0
             End Function)
    End Sub

    ''' <summary>Waits until the condition, checked on the UI thread, holds.</summary>
    Public Sub Until(condition As Func(Of Boolean))
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until Read(condition)
            Assert.True(sw.ElapsedMilliseconds < 30000, "timed out")
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>The shown dialog of the type on the program's UI thread, once it is open.</summary>
    Public Function Dialog(Of T As Form)(Optional [is] As Func(Of T, Boolean) = Nothing) As T
        Dim found As T = Nothing
        Until(Function()
                  found = Application.OpenForms.OfType(Of T)().LastOrDefault(Function(f) f.Visible AndAlso Not f.InvokeRequired AndAlso ([is] Is Nothing OrElse [is](f)))
                  Return found IsNot Nothing
              End Function)
        Return found
    End Function

    ''' <summary>
    ''' The copied, added-to-playlist and failed counts of the transfer's completion dialog, once it opens; its OK
    ''' and then the registration dialog's Close, once enabled, are clicked.
    ''' </summary>
    Public Function TransferCounts() As String
        Dim complete As DLG_TransferComplete = Dialog(Of DLG_TransferComplete)()
        Dim counts As String = Read(Function() complete.successes & " " & complete.playlistAdds & " " & complete.fails)
        Act(Sub() complete.OK_Button.PerformClick())
        Dim nag As DLG_RegisterNow = Dialog(Of DLG_RegisterNow)()
        Until(Function() nag.btn_Close.Enabled)
        Act(Sub() nag.btn_Close.PerformClick())
        Return counts
    End Function

    ''' <summary>Closes, each on its own thread, the modal dialogs and message boxes that are open, and tells how many there were.</summary>
    Public Function CloseDialogs() As Integer
        Dim open As Form() = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible).ToArray()
        For Each f As Form In open
            f.BeginInvoke(New Action(AddressOf f.Close))
        Next
        Return open.Length
    End Function

    ''' <summary>Waits until the program has dropped the last device, whose folder its test deleted.</summary>
    Private Sub Unplugged()
        Until(Function() Not GlobalVars.connectedDevices.ToArray().Cast(Of PodObject).Any(Function(d) d.isFinishedParsing))
    End Sub

    ''' <summary>Closes the window once the last device is dropped, so no callback of the stand-in reaches it closed; later tests find no main window.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Unplugged()
        ConnectedDeviceHandler.programWillExit = True
        Form.BeginInvoke(New Action(AddressOf Form.Close))
        uiThread.Join(10000)
        P2PMainView.commonInstance = Nothing
    End Sub

End Class

<Collection("Device")>
Public Class DeviceJobTests
    Implements IDisposable

    Private Const MediaLibrary As P2PDATABASETYPE = P2PDATABASETYPE.P2PDATABASETYPE_MediaLibrarySqlite
    Private ReadOnly window As MainWindow
    Private ReadOnly media As P2PMediaView

    Public Sub New(window As MainWindow)
        Me.window = window
        media = window.Form.P2PMediaView1
    End Sub

    ''' <summary>
    ''' Closes what a failed test leaves open: its dialogs and message boxes, and a transfer, whose thread goes
    ''' on to open the completion and registration dialogs and at its end enables the playlists again. Left open, they fail the next test, and a window
    ''' still running beside those that later tests build on other threads can hang the run.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        window.Until(Function() window.CloseDialogs() = 0 AndAlso GlobalVars.globalPlaylistTableHandler.lv_playlists.Enabled)
    End Sub

    <Theory>
    <InlineData(P2PDATABASETYPE.P2PDATABASETYPE_MediaLibrarySqlite)>
    <InlineData(P2PDATABASETYPE.P2PDATABASETYPE_iTunesLibraryItlp)>
    <InlineData(P2PDATABASETYPE.P2PDATABASETYPE_iTunesDB)>
    Public Sub EachKindOfDatabaseLoadsTheDeviceWithItsTracksAndPlaylists(kind As P2PDATABASETYPE)
        Using device As New TestDevice(kind)
            Dim phone As PodObject = window.Connect(device)
            Assert.Equal(kind, phone.MediaDatabaseType)
            Assert.Equal({"Song 1/Test Artist/Test Album/Rock 1000 False 1", "Song 2/Test Artist/Test Album/Jazz 2000 True 2"},
                         phone.musicLib.Select(Function(t) String.Join("/", t.Name, t.Artist, t.Album, t.Genre) & " " & t.byteSize & " " & t.isAlreadyOnPC & " " & File.ReadAllBytes(t.getLocalFilePath())(10)))
            Assert.Equal({"Test iPhone: Song 2, Song 1"}, phone.playlists.Select(Function(p) p.Name & ": " & String.Join(", ", p.TrackList.Select(Function(t) t.Name))))
            Dim summary As P2PSummaryView = window.Form.P2PSummaryView1
            Dim name As String = Path.GetFileName(device.Folder)
            Assert.Equal(name & " " & name & " 2 1", window.Read(Function() String.Join(" ", window.Form.cmbxConnectedDevices.Text, summary.lbl_iPodName.Text, summary.lbl_totalTrackCount.Text, summary.lbl_iPod_Playlists.Text)))
            window.Until(Function() summary.lbl_podAndTunesMusic.Text.StartsWith("1 ") AndAlso summary.lbl_podOnlyMusic.Text.StartsWith("1 "))
        End Using
    End Sub

    <Fact>
    Public Sub CategoriesAndPlaylistsListTheirTracks()
        Using device As New TestDevice(MediaLibrary)
            window.Connect(device)
            Assert.Equal({"Music 2", "Movies 0", "TV Shows 0", "Audiobooks 0", "Ringtones 0", "Podcasts 0", "Test iPhone 2"},
                         window.Read(Function() media.lv_Playlists.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text).ToArray()))
            Assert.Equal({"Song 1", "Song 2"}, Shown())
            window.Act(Sub() media.lv_Playlists.Items(6).Selected = True)
            Assert.Equal({"Song 2", "Song 1"}, Shown())
            Assert.Equal("Test iPhone", window.Read(Function() media.tbox_playlistDestinationName.Text))
        End Using
    End Sub

    <Fact>
    Public Sub BoxesBrowserSearchAndSortNarrowAndOrderTheTracks()
        Using device As New TestDevice(MediaLibrary)
            window.Connect(device)
            window.Act(Sub() media.checkBox_inItunes.Checked = False)
            Assert.Equal({"Song 1"}, Shown())
            window.Act(Sub() media.checkBox_inItunes.Checked = True)
            window.Act(Sub() media.checkBox_Music.Checked = False)
            Assert.Empty(Shown())
            window.Act(Sub() media.checkBox_Music.Checked = True)
            Assert.Equal({"Song 1", "Song 2"}, Shown())

            window.Act(Sub()
                           media.tbCtrl_PlaylistsAndFilters.SelectedTab = media.tab_filters
                           media.FilterSelector1.lv_Genres.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Jazz").Selected = True
                       End Sub)
            Assert.Equal({"Song 2"}, Shown())
            window.Act(Sub() window.Form.tbox_Search.Text = "SONG 1")
            Assert.Equal({"Song 1"}, Shown())
            window.Act(Sub() window.Form.tbox_Search.Text = "")
            Assert.Equal({"Song 1", "Song 2"}, Shown())

            Dim genre As Integer = window.Read(Function() media.PodMusicTrackDataGridView.Columns.Cast(Of DataGridViewColumn).Single(Function(c) c.DataPropertyName = "Genre").Index)
            Dim clickHeader As Action = Sub() Raise(media.PodMusicTrackDataGridView, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(genre, -1, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)))
            window.Act(clickHeader)
            Assert.Equal({"Song 2", "Song 1"}, Shown())
            window.Act(clickHeader)
            Assert.Equal({"Song 1", "Song 2"}, Shown())
            Dim time As Integer = window.Read(Function() media.PodMusicTrackDataGridView.Columns.Cast(Of DataGridViewColumn).Single(Function(c) c.DataPropertyName = "Time").Index)
            window.Act(Sub() Raise(media.PodMusicTrackDataGridView, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(time, -1, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))))
            Assert.Equal({"Song 1", "Song 2"}, Shown())

            window.Act(Sub()
                           media.selectAll.PerformClick()
                           media.checkSelected.PerformClick()
                           media.PodMusicTrackDataGridView.ClearSelection()
                           media.PodMusicTrackDataGridView.Rows(0).Selected = True
                           media.unCheckSelected.PerformClick()
                       End Sub)
            Assert.Equal({"Song 2"}, window.Read(Function() media.CheckedTracks.Select(Function(t) t.Name).ToArray()))
        End Using
    End Sub

    <Fact>
    Public Sub DetailsAndThumbnailShowTheTracksFieldsAndArtwork()
        Using device As New TestDevice(MediaLibrary)
            window.Connect(device)
            window.Act(Sub()
                           SelectRow(0)
                           media.viewDetails.PerformClick()
                       End Sub)
            Dim details As DLG_TrackDetails = window.Dialog(Of DLG_TrackDetails)()
            Assert.Equal("Song 1 (3:01)|Test Artist|Test Album|Rock|MPEG audio file|2011|1|Color [A=255, R=255, G=0, B=0]",
                         window.Read(Function() String.Join("|", details.txtTrack.Text, details.txtArtist.Text, details.txtAlbum.Text, details.txtGenre.Text,
                                                            details.txtFileType.Text, details.txtYear.Text, details.txtSize.Text, CType(details.AlbumArtwork.Image, Bitmap).GetPixel(4, 4))))
            window.Act(Sub()
                           details.OK_Button.PerformClick()
                           Raise(media.PodMusicTrackDataGridView, "OnKeyUp", New KeyEventArgs(Keys.Down))
                       End Sub)
            window.Until(Function() media.picBx_PreviewThumb.Image IsNot Nothing)
        End Using
    End Sub

    <Fact>
    Public Sub PreviewPlaysTheTrackAndTheButtonsStepThroughTheList()
        Using device As New TestDevice(MediaLibrary)
            window.Connect(device)
            Dim controls As PlaybackControls = window.Form.PlaybackControls1
            Dim playing As Func(Of String) = Function() window.Read(Function() window.Form.PreviewPanel1.Label2.Text & " " & File.ReadAllBytes(window.Form.PreviewPanel1.AxQTControl1.URL)(10))
            window.Act(Sub()
                           SelectRow(0)
                           controls.btn_PlayPause.PerformClick()
                       End Sub)
            Assert.Equal("Song 1 1", playing())
            window.Act(Sub() controls.btn_NextTrack.PerformClick())
            Assert.Equal("Song 2 2", playing())
            window.Act(Sub() controls.btn_NextTrack.PerformClick())
            Assert.Equal("Song 1 1", playing())
            window.Act(Sub() controls.btn_PreviousTrack.PerformClick())
            Assert.Equal("Song 2 2", playing())
        End Using
    End Sub

    <Fact>
    Public Sub TransferCopiesByThePatternImportsIntoITunesAndStopsAfterElevenUnregistered()
        Using device As New TestDevice(MediaLibrary, 12)
            Dim phone As PodObject = window.Connect(device)
            File.Delete(Path.Combine(device.Folder, "iTunes_Control/Music/F00/S3.mp3"))
            window.Act(Sub()
                           media.selectAll.PerformClick()
                           media.checkSelected.PerformClick()
                           media.tbox_playlistDestinationName.Text = "From Phone"
                           media.btn_Transfer.PerformClick()
                       End Sub)
            Assert.Equal("9 10 1", window.TransferCounts())

            ' Song 2 is in iTunes already, so it is only added to the playlist; Song 3's file is missing on the
            ' device, so it fails; Song 12 is past the unregistered limit.
            Dim copied As Integer() = {1, 4, 5, 6, 7, 8, 9, 10, 11}
            Assert.Equal(copied, copied.Where(Function(i) File.ReadAllBytes(Path.Combine(window.Destination, "Test Artist\Test Album\" & i.ToString("00") & " Song " & i & ".mp3"))(10) = i))
            Assert.Equal(9, Directory.GetFiles(window.Destination, "*", SearchOption.AllDirectories).Length)
            Assert.Equal({"Song 12"}, phone.musicLib.Where(Function(t) t.IsChecked).Select(Function(t) t.Name))
            Dim iTunes As iTunesLib.iTunesApp = GlobalVars.iTApp
            Assert.Equal(10, iTunes.LibraryPlaylist.Tracks.Count)
            Assert.Equal("Song 1/Test Artist/Test Album", iTunes.LibraryPlaylist.Tracks(2).Name & "/" & iTunes.LibraryPlaylist.Tracks(2).Artist & "/" & iTunes.LibraryPlaylist.Tracks(2).Album)
            Assert.Equal(10, iTunes.LibrarySource.Playlists.ItemByName("From Phone").Tracks.Count)
        End Using
    End Sub

    <Fact>
    Public Sub AutoTransferListsThePlaylistsAndStopsAtTheRegistrationDialog()
        Using device As New TestDevice(MediaLibrary)
            Dim phone As PodObject = window.Connect(device)
            window.Form.BeginInvoke(New Action(AddressOf window.Form.AutomaticTransferToolStripMenuItem.PerformClick))
            Dim auto As AutoTransfer = window.Dialog(Of AutoTransfer)()
            Assert.Equal({"Test iPhone 2 True", "Music 2 False", "Movies 0 False", "TV Shows 0 False", "Audiobooks 0 False", "Ringtones 0 False", "Podcasts 0 False"},
                         window.Read(Function() auto.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text & " " & i.Checked).ToArray()))
            Assert.Equal("2 1 1 1", window.Read(Function() String.Join(" ", auto.lbl_tracksOnDevice.Text, auto.lbl_tracksAlreadyInItunes.Text, auto.lbl_tracksToTransfer.Text, auto.lbl_PlaylistsToBuild.Text)))
            window.Act(Sub() auto.OK_Button.PerformClick())
            Dim nag As DLG_RegisterNow = window.Dialog(Of DLG_RegisterNow)()
            window.Act(Sub() nag.btn_Close.PerformClick())
            Assert.DoesNotContain(phone.musicLib, Function(t) t.isTransfered)
        End Using
    End Sub

    <Fact>
    Public Sub ATrackCopiedOffThePhoneReportsItsResultAndLeavesNoEmptyTempFile()
        Using device As New TestDevice(MediaLibrary)
            Dim phone As PodObject = window.Connect(device)
            Dim song As PodMusicTrack = phone.musicLib(0)
            Dim copy As String = Path.Combine(TestDevice.NewFolder(), "copy.mp3")
            Assert.True(song.copyFileToPath(copy))
            Dim preview As String = song.getLocalFilePath()
            Assert.False(File.Exists(Path.ChangeExtension(preview, ".tmp")))
            Assert.True(song.copyFileToPath(copy))
            Assert.Equal(1, File.ReadAllBytes(copy)(10))
            ' A destination folder that cannot be made: a file stands where it would go.
            Dim before As String = TransferSongs.targetMusicFolder
            TransferSongs.targetMusicFolder = Path.Combine(copy, "Music")
            Try
                TransferSongs.failedTransfers = 0
                Assert.False(New TransferSongs().CopySong(song, phone))
                Assert.Equal(1, TransferSongs.failedTransfers)
            Finally
                TransferSongs.targetMusicFolder = before
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub WithoutImportATransferNeedsNoPlaylistNameAndCopiesTheTracks()
        Using device As New TestDevice(MediaLibrary)
            window.Connect(device)
            Dim before As String = TransferSongs.targetMusicFolder
            TransferSongs.targetMusicFolder = TestDevice.NewFolder()
            Try
                window.Act(Sub()
                               media.chkbx_importTransfersToItunes.Checked = False
                               media.tbox_playlistDestinationName.Text = ""
                               media.selectAll.PerformClick()
                               media.checkSelected.PerformClick()
                           End Sub)
                window.Form.BeginInvoke(New Action(AddressOf media.btn_Transfer.PerformClick))
                Assert.Equal("1 0 0", window.TransferCounts())
                Assert.Equal(1, File.ReadAllBytes(Path.Combine(TransferSongs.targetMusicFolder, "Test Artist\Test Album\01 Song 1.mp3"))(10))
            Finally
                TransferSongs.targetMusicFolder = before
                window.Act(Sub() media.chkbx_importTransfersToItunes.Checked = True)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AMarkerFileSeenBeforeItsListIsWrittenIsReadOnceTheListIsThere()
        Dim marker As String = Path.Combine(TestDevice.NewFolder(), "tmp1.tmp.podtopc_file")
        File.WriteAllText(marker, "")
        Dim before As DeviceBackups = DeviceBackups.commonInstance
        window.Act(Sub() DeviceBackups.commonInstance = New DeviceBackups())
        Try
            Dim watcher As Object = GlobalVars.globalFileSystemWatcher
            Dim hit As Task = Task.Run(Sub() watcher.GetType().GetMethod("handleFSMHit", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(watcher, {watcher, New FileSystemEventArgs(WatcherChangeTypes.Created, Path.GetDirectoryName(marker), Path.GetFileName(marker))}))
            Assert.False(hit.Wait(300))
            File.WriteAllText(marker, "IPHONE BACKUP FILE COPY LIST" & vbCrLf, System.Text.Encoding.Unicode)
            ' Unregistered, the backup list is answered with the registration dialog.
            Dim nag As DLG_RegisterNow = window.Dialog(Of DLG_RegisterNow)()
            window.Act(Sub() nag.btn_Close.PerformClick())
            Assert.True(hit.Wait(10000))
            Assert.False(File.Exists(marker))
        Finally
            DeviceBackups.commonInstance = before
        End Try
    End Sub

    <Fact>
    Public Sub VideoTabListsPreviewsAndExportsTheCameraRollVideo()
        Using device As New TestDevice(MediaLibrary)
            window.Connect(device)
            Dim video As P2PVideoView = window.Form.P2PVideoView1
            Dim item As P2PVideoPreviewItem = window.Read(Function() video.DataGridView1.Rows.Cast(Of DataGridViewRow).Single().DataBoundItem)
            Assert.Equal("1 IMG_0003.MOV .MOV", item.Index & " " & item.Name & " " & item.Extension)
            window.Act(Sub()
                           video.DataGridView1.Rows(0).Selected = True
                           video.PreviewFileToolStripMenuItem.PerformClick()
                       End Sub)
            Assert.Equal("not really a movie", File.ReadAllText(window.Read(Function() video.qt_videoPreview.URL)))
            ' A right-click on the row opens the menu with Export. The file dialog is answered as its user
            ' does, and the copy runs on a thread of its own.
            Assert.True(window.Read(Function()
                                        Raise(video.DataGridView1, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(0, 0, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)))
                                        Return video.ContextMenuStrip1.Visible
                                    End Function))
            Dim exported As String = Path.Combine(window.Destination, "exported.mov")
            window.Form.BeginInvoke(New Action(AddressOf video.ExportFileToToolStripMenuItem.PerformClick))
            Dim saveAs As Form = window.Dialog(Of Form)(Function(f) f.Modal)
            window.Act(Sub()
                           saveAs.ActiveControl.Text = exported
                           saveAs.AcceptButton.PerformClick()
                       End Sub)
            window.Until(Function() File.Exists(exported) AndAlso File.ReadAllText(exported) = "not really a movie")
            File.Delete(exported)
        End Using
    End Sub

    <Theory>
    <InlineData(True, "", "Holiday (Album)", "IMG_0002 0 255 0")>
    <InlineData(False, "", "Camera Roll", "IMG_0001.JPG IMG_0002.JPG 254 0 0")>
    <InlineData(True, "ZGENERICALBUM", "Camera Roll", "IMG_0001.JPG IMG_0002.JPG 254 0 0")>
    Public Sub PhotosTabShowsTheAlbumsTheirThumbnailsAndAPhoto(photosSqlite As Boolean, missingTable As String, album As String, thumbnails As String)
        Using device As New TestDevice(MediaLibrary, photosSqlite:=photosSqlite)
            If missingTable <> "" Then device.Sql("PhotoData/Photos.sqlite", "DROP TABLE " & missingTable)
            window.Connect(device)
            Dim photos As P2PPhotoView = window.Form.P2PPhotoView1
            window.Act(Sub() window.Form.tabCtrl_MainTabControl.SelectedTab = window.Form.tab_PictureViewer)
            window.Until(Function() photos.lv_PhotoAlbums.Items.Count > 0)
            Assert.Equal(album, window.Read(Function() String.Join(" ", photos.lv_PhotoAlbums.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))))
            window.Act(Sub()
                           photos.lv_PhotoAlbums.Items(0).Selected = False
                           photos.lv_PhotoAlbums.Items(0).Selected = True
                       End Sub)
            window.Until(Function() photos.lvThumbnails.Items.Count > 0)
            Assert.Equal(thumbnails, window.Read(Function()
                                                     Dim first As Color = CType(photos.lvThumbnails.LargeImageList.Images(photos.lvThumbnails.Items(0).ImageKey), Bitmap).GetPixel(20, 20)
                                                     Return String.Join(" ", photos.lvThumbnails.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(t) t)) & " " & first.R & " " & first.G & " " & first.B
                                                 End Function))
            window.Act(Sub() photos.lvThumbnails.Items(0).Selected = True)
            window.Until(Function() photos.picBx_LargePicture.Image IsNot Nothing)
            Assert.True(window.Read(Function() CType(photos.picBx_LargePicture.Image, Bitmap).GetPixel(4, 4).R > 200))
        End Using
    End Sub

    <Fact>
    Public Sub APlaylistPickedOrABoxToggledKeepsTheOtherBoxesAndTheSearch()
        Using device As New TestDevice(MediaLibrary)
            window.Connect(device)
            ' Song 2 is in iTunes already, so without that box the playlist lists Song 1 alone.
            window.Act(Sub()
                           media.checkBox_inItunes.Checked = False
                           media.lv_Playlists.Items(6).Selected = True
                       End Sub)
            Assert.Equal({"Song 1"}, Shown())
            window.Act(Sub()
                           media.checkBox_inItunes.Checked = True
                           window.Form.tbox_Search.Text = "SONG 2"
                           media.checkBox_Transfered.Checked = False
                       End Sub)
            Assert.Equal({"Song 2"}, Shown())
            window.Act(Sub() media.lv_Playlists.Items(0).Selected = True)
            Assert.Equal({"Song 2"}, Shown())
            window.Act(Sub()
                           media.checkBox_Transfered.Checked = True
                           window.Form.tbox_Search.Text = ""
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ExportFromTheVideoMenuLeftOpenOverAnUnpluggedPhoneDoesNothing()
        Dim video As P2PVideoView = window.Form.P2PVideoView1
        Using device As New TestDevice(MediaLibrary)
            window.Connect(device)
            window.Act(Sub() Raise(video.DataGridView1, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(0, 0, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))))
        End Using
        ' The menu opened on the video's row stays open while the phone is unplugged and its rows go.
        window.Until(Function() video.DataGridView1.Rows.Count = 0)
        window.Act(Sub()
                       video.ExportFileToToolStripMenuItem.PerformClick()
                       video.ContextMenuStrip1.Close()
                   End Sub)
        Assert.Equal(0, window.CloseDialogs())
    End Sub

    <Fact>
    Public Sub AParseThatEndsAfterItsPhoneIsUnpluggedEndsQuietly()
        Dim phone As PodObject
        Using device As New TestDevice(MediaLibrary)
            phone = window.Connect(device)
        End Using
        ' The phone's parse reaches its end once the phone has left the connected devices.
        window.Until(Function() GlobalVars.connectedDevices.Count = 0)
        Call New ParseAndLoadDevice With {.thisDevice = phone}.startParseThread()
    End Sub

    ''' <summary>
    ''' A second phone is plugged in beside one whose camera roll of 300 photos is shown. Going back to the first
    ''' reloads its albums twice (at once, then when its photos are parsed again); its camera roll and its thumbnails
    ''' are listed once each. The second phone, no longer shown, leaves the device list when it is unplugged.
    ''' </summary>
    <Fact>
    Public Sub TwoPhonesShowTheirPhotosInTurnAndTheOneUnpluggedLeavesTheList()
        Dim photos As P2PPhotoView = window.Form.P2PPhotoView1
        Dim devices As ComboBox = window.Form.cmbxConnectedDevices
        Using first As New TestDevice(MediaLibrary)
            Dim roll As String = Path.Combine(first.Folder, "DCIM/100APPLE/")
            For i = 4 To 300 : File.Copy(roll & "IMG_0001.JPG", roll & "IMG_" & i.ToString("0000") & ".JPG") : Next
            Dim phone As PodObject = window.Connect(first)
            Dim allThumbnails As Func(Of Boolean) = Function() photos.lvThumbnails.Items.Count = 299 AndAlso
                                                        photos.lvThumbnails.Items.Cast(Of ListViewItem).All(Function(i) i.Text Like "IMG_####.JPG" AndAlso photos.lvThumbnails.LargeImageList.Images.ContainsKey(i.ImageKey)) AndAlso
                                                        photos.lvThumbnails.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).Distinct().Count() = 299
            window.Act(Sub() window.Form.tabCtrl_MainTabControl.SelectedTab = window.Form.tab_PictureViewer)
            window.Until(allThumbnails)
            Using second As New TestDevice(MediaLibrary)
                Environment.SetEnvironmentVariable("PHONETOPC_DEVICE_DIR", second.Folder)
                Call New iPhoneManager().Initialize()
                window.Until(Function() devices.Items.Count = 2 AndAlso ConnectedDeviceHandler.SharedInstance.SelectedDevice IsNot phone AndAlso photos.lv_PhotoAlbums.Enabled)
                window.Act(Sub() devices.SelectedIndex = 0)
                window.Until(Function() photos.lv_PhotoAlbums.Enabled AndAlso allThumbnails())
                Assert.Equal({"Camera Roll"}, window.Read(Function() photos.lv_PhotoAlbums.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()))
            End Using
            window.Until(Function() devices.Items.Count = 1)
            Assert.Same(phone, ConnectedDeviceHandler.SharedInstance.SelectedDevice)
            window.Act(Sub() window.Form.tabCtrl_MainTabControl.SelectedTab = window.Form.tab_Songs)
        End Using
    End Sub

    <Theory>
    <InlineData(P2PDATABASETYPE.P2PDATABASETYPE_MediaLibrarySqlite)>
    <InlineData(P2PDATABASETYPE.P2PDATABASETYPE_iTunesLibraryItlp)>
    <InlineData(P2PDATABASETYPE.P2PDATABASETYPE_iTunesDB)>
    Public Sub AnEmptyDatabaseLoadsTheDeviceWithoutTracks(kind As P2PDATABASETYPE)
        Using device As New TestDevice(kind, 0)
            Dim phone As PodObject = window.Connect(device)
            Assert.Empty(phone.musicLib)
            Assert.Empty(phone.playlists)
            Assert.Equal({"Music 0", "Movies 0", "TV Shows 0", "Audiobooks 0", "Ringtones 0", "Podcasts 0"},
                         window.Read(Function() media.lv_Playlists.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text).ToArray()))
        End Using
    End Sub

    <Fact>
    Public Sub WithoutItsItemTableTheMediaLibraryLoadsNoTracksButItsPlaylist()
        Using device As New TestDevice(MediaLibrary)
            device.Sql("iTunes_Control/iTunes/MediaLibrary.sqlitedb", "DROP TABLE item")
            Dim phone As PodObject = window.Connect(device)
            Assert.Empty(phone.musicLib)
            Assert.Equal("Test iPhone 2", phone.playlists.Single().Name & " " & phone.playlists.Single().trackIDs.Length)
        End Using
    End Sub

    <Fact>
    Public Sub BeforeAnyDeviceSortingAndTheCheckedTracksFindAnEmptyList()
        window.Act(Sub()
                       Using view As New P2PMediaView
                           Raise(view.PodMusicTrackDataGridView, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(2, -1, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)))
                           Assert.Empty(view.CheckedTracks)
                       End Using
                   End Sub)
    End Sub

    <Fact>
    Public Sub APhoneWithoutAMusicDatabaseIsListedOnceItsMessagesAreAnswered()
        Using device As New TestDevice(P2PDATABASETYPE.P2PDATABASETYPE_iTunesDB)
            File.Delete(Path.Combine(device.Folder, "iTunes_Control/iTunes/iTunesDB"))
            window.Plug(device)
            ' The parse error, then the program's messages for a device without a track list.
            window.Until(Function() window.CloseDialogs() = 0 AndAlso window.Form.cmbxConnectedDevices.Text = Path.GetFileName(device.Folder) AndAlso
                                    ConnectedDeviceHandler.SharedInstance.SelectedDevice.isFinishedParsing AndAlso Not window.Form.progBar1.Visible)
        End Using
    End Sub

    ''' <summary>The names of the tracks the grid shows.</summary>
    Private Function Shown() As String()
        Return window.Read(Function() media.PodMusicTrackDataGridView.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, PodMusicTrack).Name).ToArray())
    End Function

    Private Sub SelectRow(index As Integer)
        media.PodMusicTrackDataGridView.ClearSelection()
        media.PodMusicTrackDataGridView.Rows(index).Selected = True
    End Sub

    ''' <summary>Raises a control's event as a user's input does, through its protected On... method.</summary>
    Private Shared Sub Raise(control As Control, onEvent As String, args As EventArgs)
        control.GetType().GetMethod(onEvent, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {args.GetType()}, Nothing).Invoke(control, {args})
    End Sub

End Class
