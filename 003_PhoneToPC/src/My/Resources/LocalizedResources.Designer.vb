Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class LocalizedResources
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("PhoneToPC.LocalizedResources", GetType(LocalizedResources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend Shared ReadOnly Property AboutScreenImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AboutScreenImage", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend Shared ReadOnly Property backupImg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("backupImg", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend Shared ReadOnly Property connectDeviceImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("connectDeviceImage", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend Shared ReadOnly Property cpacityBarsBkg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cpacityBarsBkg", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend Shared ReadOnly Property imageControlsInP2P() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("imageControlsInP2P", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend Shared ReadOnly Property iPhone_conected() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iPhone_conected", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend Shared ReadOnly Property iPod_Classic_conected() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iPod_Classic_conected", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend Shared ReadOnly Property iPod_Shuffle_conected() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iPod_Shuffle_conected", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend Shared ReadOnly Property itunesAdvancedPrefs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("itunesAdvancedPrefs", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend Shared ReadOnly Property itunesBackupSS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("itunesBackupSS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend Shared ReadOnly Property selmelinUpdatesLogo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("selmelinUpdatesLogo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend Shared ReadOnly Property noImageSelected() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("noImageSelected", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend Shared ReadOnly Property QuickRef_11() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("QuickRef_11", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend Shared ReadOnly Property splashScreenBackground() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("splashScreenBackground", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtAbout() As String
            Get
                Return ResourceManager.GetString("txtAbout", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtArtworkAlbumNameNumImages() As String
            Get
                Return ResourceManager.GetString("txtArtworkAlbumNameNumImages", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBackupsCalendarErrorParsingGroupsDB() As String
            Get
                Return ResourceManager.GetString("txtBackupsCalendarErrorParsingGroupsDB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBackupsCalendarEventIsAllDay() As String
            Get
                Return ResourceManager.GetString("txtBackupsCalendarEventIsAllDay", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBackupsCalendarGroupAll() As String
            Get
                Return ResourceManager.GetString("txtBackupsCalendarGroupAll", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBackupsFolderNotAvailableForDragDrop() As String
            Get
                Return ResourceManager.GetString("txtBackupsFolderNotAvailableForDragDrop", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBackupsNodeNameAppContents() As String
            Get
                Return ResourceManager.GetString("txtBackupsNodeNameAppContents", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBackupsNodeNameBackupContents() As String
            Get
                Return ResourceManager.GetString("txtBackupsNodeNameBackupContents", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBackupsNotesCreatedString() As String
            Get
                Return ResourceManager.GetString("txtBackupsNotesCreatedString", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBackupsNotesErrorExportingMessage() As String
            Get
                Return ResourceManager.GetString("txtBackupsNotesErrorExportingMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBackupsNotesModifiedString() As String
            Get
                Return ResourceManager.GetString("txtBackupsNotesModifiedString", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBackupsSMSConversationWith() As String
            Get
                Return ResourceManager.GetString("txtBackupsSMSConversationWith", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBackupsSMSErrMsgNoConversationSelected() As String
            Get
                Return ResourceManager.GetString("txtBackupsSMSErrMsgNoConversationSelected", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBackupsSMSErrorMessageNotAvailable() As String
            Get
                Return ResourceManager.GetString("txtBackupsSMSErrorMessageNotAvailable", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBackupsSMSYou() As String
            Get
                Return ResourceManager.GetString("txtBackupsSMSYou", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBackupsUnknownContactName() As String
            Get
                Return ResourceManager.GetString("txtBackupsUnknownContactName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBackupsVoicemailErrorParsingDB() As String
            Get
                Return ResourceManager.GetString("txtBackupsVoicemailErrorParsingDB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBookmarks() As String
            Get
                Return ResourceManager.GetString("txtBookmarks", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBusyStatusAddingToPlaylist() As String
            Get
                Return ResourceManager.GetString("txtBusyStatusAddingToPlaylist", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBusyStatusBuildingPlaylist() As String
            Get
                Return ResourceManager.GetString("txtBusyStatusBuildingPlaylist", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBusyStatusCalculatingTracksToCopy() As String
            Get
                Return ResourceManager.GetString("txtBusyStatusCalculatingTracksToCopy", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBusyStatusCopyingToComputer() As String
            Get
                Return ResourceManager.GetString("txtBusyStatusCopyingToComputer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBusyStatusExportingItem() As String
            Get
                Return ResourceManager.GetString("txtBusyStatusExportingItem", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBusyStatusFinalizingDeviceLoad() As String
            Get
                Return ResourceManager.GetString("txtBusyStatusFinalizingDeviceLoad", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBusyStatusImportingToItunes() As String
            Get
                Return ResourceManager.GetString("txtBusyStatusImportingToItunes", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBusyStatusLoadingImages() As String
            Get
                Return ResourceManager.GetString("txtBusyStatusLoadingImages", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBusyStatusLoadingImagesXofX() As String
            Get
                Return ResourceManager.GetString("txtBusyStatusLoadingImagesXofX", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBusyStatusLoadingIPodDatabases() As String
            Get
                Return ResourceManager.GetString("txtBusyStatusLoadingIPodDatabases", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBusyStatusLoadingRecentPurchases() As String
            Get
                Return ResourceManager.GetString("txtBusyStatusLoadingRecentPurchases", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBusyStatusLoadingTrackPreview() As String
            Get
                Return ResourceManager.GetString("txtBusyStatusLoadingTrackPreview", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBusyStatusLoadingVideo() As String
            Get
                Return ResourceManager.GetString("txtBusyStatusLoadingVideo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBusyStatusPleaseWait() As String
            Get
                Return ResourceManager.GetString("txtBusyStatusPleaseWait", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBusyStatusSavingImages() As String
            Get
                Return ResourceManager.GetString("txtBusyStatusSavingImages", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtBusyStatusSavingImagesXofX() As String
            Get
                Return ResourceManager.GetString("txtBusyStatusSavingImagesXofX", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtCantLoadITunesAndQuicktimeNeedToBeInstalled() As String
            Get
                Return ResourceManager.GetString("txtCantLoadITunesAndQuicktimeNeedToBeInstalled", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtCategoryPlaylistAudioBooks() As String
            Get
                Return ResourceManager.GetString("txtCategoryPlaylistAudioBooks", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtCategoryPlaylistMovies() As String
            Get
                Return ResourceManager.GetString("txtCategoryPlaylistMovies", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtCategoryPlaylistMusic() As String
            Get
                Return ResourceManager.GetString("txtCategoryPlaylistMusic", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtCategoryPlaylistPodcasts() As String
            Get
                Return ResourceManager.GetString("txtCategoryPlaylistPodcasts", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtCategoryPlaylistRingtones() As String
            Get
                Return ResourceManager.GetString("txtCategoryPlaylistRingtones", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtCategoryPlaylistTVShows() As String
            Get
                Return ResourceManager.GetString("txtCategoryPlaylistTVShows", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtClose() As String
            Get
                Return ResourceManager.GetString("txtClose", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtConnectedDeviceErrorLoadingConnectedDevice() As String
            Get
                Return ResourceManager.GetString("txtConnectedDeviceErrorLoadingConnectedDevice", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtCouldNotLoadedAutoTransferBecauseNoDevice() As String
            Get
                Return ResourceManager.GetString("txtCouldNotLoadedAutoTransferBecauseNoDevice", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtDBScannerErrorParsingMessage() As String
            Get
                Return ResourceManager.GetString("txtDBScannerErrorParsingMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtDCIMImages() As String
            Get
                Return ResourceManager.GetString("txtDCIMImages", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtDefaultDeviceName() As String
            Get
                Return ResourceManager.GetString("txtDefaultDeviceName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtErrorCopyingFile() As String
            Get
                Return ResourceManager.GetString("txtErrorCopyingFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtErrorCopyingOneOrMoreFiles() As String
            Get
                Return ResourceManager.GetString("txtErrorCopyingOneOrMoreFiles", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtFailedToOpenWebpage() As String
            Get
                Return ResourceManager.GetString("txtFailedToOpenWebpage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtFileExistsAtPath() As String
            Get
                Return ResourceManager.GetString("txtFileExistsAtPath", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtFileExistsAtPathErrorUnableToRemove() As String
            Get
                Return ResourceManager.GetString("txtFileExistsAtPathErrorUnableToRemove", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtFileExistsAtPathOverwriteExisting() As String
            Get
                Return ResourceManager.GetString("txtFileExistsAtPathOverwriteExisting", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtFileExistsAtPathOverwriteFile() As String
            Get
                Return ResourceManager.GetString("txtFileExistsAtPathOverwriteFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtFileSystemWatcherErrorCopyingFile() As String
            Get
                Return ResourceManager.GetString("txtFileSystemWatcherErrorCopyingFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtFileSystemWatcherErrorSavingImage() As String
            Get
                Return ResourceManager.GetString("txtFileSystemWatcherErrorSavingImage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtFilterAll() As String
            Get
                Return ResourceManager.GetString("txtFilterAll", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtHistory() As String
            Get
                Return ResourceManager.GetString("txtHistory", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtInitializingItunesInterface() As String
            Get
                Return ResourceManager.GetString("txtInitializingItunesInterface", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtInvalidTargetFolder() As String
            Get
                Return ResourceManager.GetString("txtInvalidTargetFolder", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtIPhoneManagerErrorInitializing() As String
            Get
                Return ResourceManager.GetString("txtIPhoneManagerErrorInitializing", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtITunesXMLReaderCantFindLibraryFiles() As String
            Get
                Return ResourceManager.GetString("txtITunesXMLReaderCantFindLibraryFiles", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtITunesXMLReaderErrorParsingMessage() As String
            Get
                Return ResourceManager.GetString("txtITunesXMLReaderErrorParsingMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtMainWindowErrorQuickTimeCausedCrash() As String
            Get
                Return ResourceManager.GetString("txtMainWindowErrorQuickTimeCausedCrash", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtMainWindowTitleUnregistered() As String
            Get
                Return ResourceManager.GetString("txtMainWindowTitleUnregistered", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtNext() As String
            Get
                Return ResourceManager.GetString("txtNext", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtNoBackupsAvailable() As String
            Get
                Return ResourceManager.GetString("txtNoBackupsAvailable", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtNumSeconds() As String
            Get
                Return ResourceManager.GetString("txtNumSeconds", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtOf5() As String
            Get
                Return ResourceManager.GetString("txtOf5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtOk() As String
            Get
                Return ResourceManager.GetString("txtOk", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtOlder() As String
            Get
                Return ResourceManager.GetString("txtOlder", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtPhoneToPC() As String
            Get
                Return ResourceManager.GetString("txtPhoneToPC", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtPhotosErrorUnableToLoadSomePhotos() As String
            Get
                Return ResourceManager.GetString("txtPhotosErrorUnableToLoadSomePhotos", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtPhotoViewErrorNoImageSelected() As String
            Get
                Return ResourceManager.GetString("txtPhotoViewErrorNoImageSelected", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtPhotoViewSelectPathToSavePhotos() As String
            Get
                Return ResourceManager.GetString("txtPhotoViewSelectPathToSavePhotos", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtPlaylistTableErrorLoadingPlaylists() As String
            Get
                Return ResourceManager.GetString("txtPlaylistTableErrorLoadingPlaylists", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtPleaseConnectADeviceToContinue() As String
            Get
                Return ResourceManager.GetString("txtPleaseConnectADeviceToContinue", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtPreviewPanelErrorLoadingPreview() As String
            Get
                Return ResourceManager.GetString("txtPreviewPanelErrorLoadingPreview", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtPreviewPanelErrorPreviewingProtectedTrack() As String
            Get
                Return ResourceManager.GetString("txtPreviewPanelErrorPreviewingProtectedTrack", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtPreviewPanelErrorUnableToLoadQuickTime() As String
            Get
                Return ResourceManager.GetString("txtPreviewPanelErrorUnableToLoadQuickTime", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtPreviewPanelErrorUnableToLoadVideo() As String
            Get
                Return ResourceManager.GetString("txtPreviewPanelErrorUnableToLoadVideo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtPreviewPanelRecordedOnDevice() As String
            Get
                Return ResourceManager.GetString("txtPreviewPanelRecordedOnDevice", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtProgramDescription() As String
            Get
                Return ResourceManager.GetString("txtProgramDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtSelectItunesMusicLibraryXMLFile() As String
            Get
                Return ResourceManager.GetString("txtSelectItunesMusicLibraryXMLFile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtSelectRootDirectoryForTransfer() As String
            Get
                Return ResourceManager.GetString("txtSelectRootDirectoryForTransfer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtShareWithGooglePlusMessagePrompt() As String
            Get
                Return ResourceManager.GetString("txtShareWithGooglePlusMessagePrompt", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtShareWithTwitterDefaultMessage() As String
            Get
                Return ResourceManager.GetString("txtShareWithTwitterDefaultMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtShareWithWebsiteVisitMessage() As String
            Get
                Return ResourceManager.GetString("txtShareWithWebsiteVisitMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtSplashTextCheckingForNewerVersion() As String
            Get
                Return ResourceManager.GetString("txtSplashTextCheckingForNewerVersion", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtSplashTextCheckingRegistrationInfo() As String
            Get
                Return ResourceManager.GetString("txtSplashTextCheckingRegistrationInfo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtSplashTextInitializingFileSystemWatcher() As String
            Get
                Return ResourceManager.GetString("txtSplashTextInitializingFileSystemWatcher", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtSplashTextMatchingTracksOnDeviceToITunes() As String
            Get
                Return ResourceManager.GetString("txtSplashTextMatchingTracksOnDeviceToITunes", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtSplashTextParsingItunesMusicLibrary() As String
            Get
                Return ResourceManager.GetString("txtSplashTextParsingItunesMusicLibrary", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtSummaryViewErrorLoadingDatabasesFromDevice() As String
            Get
                Return ResourceManager.GetString("txtSummaryViewErrorLoadingDatabasesFromDevice", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtSummaryViewErrorUnableToDetermineDeviceCapacity() As String
            Get
                Return ResourceManager.GetString("txtSummaryViewErrorUnableToDetermineDeviceCapacity", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtToday() As String
            Get
                Return ResourceManager.GetString("txtToday", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtTrackTransferErrorUnableToCommunicateWithItunes() As String
            Get
                Return ResourceManager.GetString("txtTrackTransferErrorUnableToCommunicateWithItunes", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtTransferButtonErrorNoCheckedTracks() As String
            Get
                Return ResourceManager.GetString("txtTransferButtonErrorNoCheckedTracks", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtTransferButtonErrorNoPlaylistName() As String
            Get
                Return ResourceManager.GetString("txtTransferButtonErrorNoPlaylistName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtTransferButtonErrorUpdatingTrack() As String
            Get
                Return ResourceManager.GetString("txtTransferButtonErrorUpdatingTrack", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtTransferCompleteMessage() As String
            Get
                Return ResourceManager.GetString("txtTransferCompleteMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtTransferCompleteShareHighScore() As String
            Get
                Return ResourceManager.GetString("txtTransferCompleteShareHighScore", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtTransferCompleteWithErrors() As String
            Get
                Return ResourceManager.GetString("txtTransferCompleteWithErrors", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtTransferTracksErrorCreatingPlaylistInItunes() As String
            Get
                Return ResourceManager.GetString("txtTransferTracksErrorCreatingPlaylistInItunes", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtUnableToParseYourITunesMusicLibrary() As String
            Get
                Return ResourceManager.GetString("txtUnableToParseYourITunesMusicLibrary", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtUnknownBackup() As String
            Get
                Return ResourceManager.GetString("txtUnknownBackup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtVersion() As String
            Get
                Return ResourceManager.GetString("txtVersion", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtWait() As String
            Get
                Return ResourceManager.GetString("txtWait", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtWeeksAgo() As String
            Get
                Return ResourceManager.GetString("txtWeeksAgo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property txtYesterday() As String
            Get
                Return ResourceManager.GetString("txtYesterday", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
