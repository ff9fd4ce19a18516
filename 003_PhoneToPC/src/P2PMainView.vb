' Main window of the program. On load it installs process-wide crash handlers and may run an
' update check. On first show it runs a fixed startup sequence: it wires view controls into shared
' handler objects, checks registration, starts file and device watching, and shows the welcome or
' registration dialog. Other code reaches the form through the shared commonInstance, and it can
' call regPodToPCNow from a worker thread, which raises RegisterPodToPC so the title and menu are
' updated on the UI thread. Tab selection builds the backup view on first use, and closing sets
' shutdown flags on other components before the application exits.
Imports System.Windows.Forms
Imports System.Threading
Imports System.Resources

Public Class P2PMainView
    ''' <summary>
    ''' Passed both to the updater and to every crash dialog, so update checks and crash reports
    ''' point to the same page.
    ''' </summary>
    Private Const URL_UPGRADE_PAGE = "http://updates.example/podtopc/upgrade.php"
    ''' <summary>
    ''' Assigned in the Load handler and used as the owner of modal dialogs, so it is Nothing until
    ''' the form has loaded.
    ''' </summary>
    Public Shared commonInstance As P2PMainView
    
    ''' <summary>
    ''' Becomes True once the backup view has been added to its tab, so later selections reuse that
    ''' control instead of adding another.
    ''' </summary>
    Private backupsTabIsLoaded As Boolean = False
    Private suspendCheckAllBox As Boolean = False
    Private suspendCheckBoxes As Boolean = False

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Application.Exit()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox.Show()
    End Sub

    ''' <summary>
    ''' Registered in Load for exceptions that no code catches, including those on non-UI threads;
    ''' the crash report is shown modally before the application exits.
    ''' </summary>
    Public Sub CurrentDomain_UnhandledException(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)
        MPCrashReporter.CrashReporter.SpawnCrashDialog(e.ExceptionObject, URL_UPGRADE_PAGE)
        MPCrashReporter.CrashReporter.SharedInstance.ShowDialog()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Counterpart for exceptions thrown on the UI thread that reach Application.ThreadException;
    ''' it follows the same report-then-exit path.
    ''' </summary>
    Public Sub Application_ThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        MPCrashReporter.CrashReporter.SpawnCrashDialog(e.Exception, URL_UPGRADE_PAGE)
        MPCrashReporter.CrashReporter.SharedInstance.ShowDialog()
        Application.Exit()
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The language menu is visible only when the Japanese localization is enabled; the saved
        ' language is applied right after the designer has built the controls.
        LanguageToolStripMenuItem.Visible = JaJPLocalizer.IsJaJPEnabled
        JaJPLocalizer.EnableSelectedLanguage()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub PodRip_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Stored first so that the exception handlers and later dialogs can reference the
            ' form.
            commonInstance = Me

            ' Both global handlers are attached before the update check, so an exception thrown
            ' later outside this Try still reaches the crash dialog.
            AddHandler Application.ThreadException, AddressOf Application_ThreadException
            AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf CurrentDomain_UnhandledException

            Dim globalUpdater As New MPUpdater.Updater
            If globalUpdater.shouldCheckForUpdatesOnStart = True Then
                MPCrashReporter.LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "Checking for Newer Version Online")
                SplashScreen1.SplashScreenTextUpdate(My.Resources.LocalizedResources.txtSplashTextCheckingForNewerVersion)
                globalUpdater.checkUrlForUpdate(URL_UPGRADE_PAGE)
                ' If the updater reports that the program must close, exit begins before the form
                ' is ever shown.
                If globalUpdater.shouldCloseProgram = True Then
                    Application.Exit()
                End If
            End If
        Catch ex As Exception
            ' Startup errors caught here are reported but do not end the program, unlike the two
            ' global handlers above.
            MPCrashReporter.CrashReporter.SpawnCrashDialog(ex, URL_UPGRADE_PAGE)
            MPCrashReporter.CrashReporter.SharedInstance.ShowDialog()
        End Try
    End Sub

    ''' <summary>
    ''' The order here matters: createAndInitializeViewHandlers must run before anything that uses
    ''' GlobalVars.globalSummaryTabHandler or globalConnectedDeviceHandler, because those are
    ''' assigned only there.
    ''' </summary>
    Private Sub PodRip_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        ' Read once and reused below to hide the log window while a modal startup dialog is open
        ' and to show it again afterwards.
        Dim showLogger As Boolean = My.Settings.showEventLogAtStartup
        If showLogger = True Then
            MPCrashReporter.LogViewer.SharedInstance.Show()
        End If

        MPCrashReporter.LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "Initializing Program version " + My.Application.Info.Version.ToString())

        MPCrashReporter.LogViewer.LogEvent("Applying localization settings...")
        LanguageToolStripMenuItem.Visible = JaJPLocalizer.IsJaJPEnabled
        JaJPLocalizer.EnableSelectedLanguage()

        createAndInitializeViewHandlers()

        Me.lbl_statusText.Text = ""

        MPCrashReporter.LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "Initializing GlobalVars")
        Utilities.initiateGlobalVars()

        SplashScreen1.SplashScreenTextUpdate(My.Resources.LocalizedResources.txtSplashTextCheckingRegistrationInfo)

        MPCrashReporter.LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "Initializing Registration Check")
        RegistrationHandler.RegistrationStatusCheck()

        ' Unregistered copies get a different window title; registered copies lose the register
        ' menu item entirely.
        If My.Settings.isRegistered = False Then
            Me.Text = My.Resources.LocalizedResources.txtMainWindowTitleUnregistered
        Else
            Me.MenuStrip1.Items.Remove(Me.RegisterPodToPCToolStripMenuItem)
        End If

        MPCrashReporter.LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "Is Registered = " + My.Settings.isRegistered.ToString())

        ' Relies on the summary handler assigned earlier in createAndInitializeViewHandlers.
        GlobalVars.globalSummaryTabHandler.updateHardDiskCapacityInfo()

        MPCrashReporter.LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "Initializing File System Watcher")
        SplashScreen1.SplashScreenTextUpdate(My.Resources.LocalizedResources.txtSplashTextInitializingFileSystemWatcher)
        GlobalVars.globalFileSystemWatcher = New FileSystemWatcher

        MPCrashReporter.LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "Current Directory: " + System.IO.Directory.GetCurrentDirectory())
        MPCrashReporter.LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "iTunes Directory: " + My.Settings.iTunesMusicLibraryXMLpath)

        ' The destination folder is loaded from saved settings on each start; TransferSongs reads
        ' it from this shared field.
        TransferSongs.targetMusicFolder = My.Settings.destinationSavePath
        MPCrashReporter.LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "targetMusicFolder = " + My.Settings.destinationSavePath)

        Me.BringToFront()

        ' At most one of these modal dialogs appears. The welcome screen takes precedence, and the
        ' registration window is shown only when the welcome screen is off and the copy is
        ' unregistered.
        If My.Settings.b_showWelcomeScreenOnStart = True Then
            MPCrashReporter.LogViewer.LogEvent("Show Welcome Screen")
            If showLogger = True Then
                MPCrashReporter.LogViewer.SharedInstance.Visible = False
            End If
            WelcomeScreen.ShowDialog(commonInstance)
            If showLogger = True Then
                MPCrashReporter.LogViewer.SharedInstance.Visible = True
            End If
        ElseIf My.Settings.isRegistered = False Then
            MPCrashReporter.LogViewer.LogEvent("Show Register Window")
            If showLogger = True Then
                MPCrashReporter.LogViewer.SharedInstance.Visible = False
            End If
            DLG_RegisterNow.showWithoutTimer()
            If showLogger = True Then
                MPCrashReporter.LogViewer.SharedInstance.Visible = True
            End If
        End If

        ' Device listening starts only after any modal startup dialog has been closed, because
        ' ShowDialog blocks until then.
        GlobalVars.globalConnectedDeviceHandler.initializeDeviceListener()

        ' The flag is cleared and saved before the message box, so the warning appears on a single
        ' start even if this run also fails.
        If My.Settings.b_failedToLaunchQuickTime = True Then
            MPCrashReporter.LogViewer.LogEvent("Failed to launch QuickTime during previous run")
            My.Settings.b_failedToLaunchQuickTime = False
            My.Settings.Save()
            MsgBox(My.Resources.LocalizedResources.txtMainWindowErrorQuickTimeCausedCrash)
        End If
    End Sub

    Private Sub TreeView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.tabCtrl_MainTabControl.SelectTab(Me.tab_Songs)
    End Sub

    ''' <summary>
    ''' Runs before the tab switches. The Songs tab refreshes the visibility of the playlist name
    ''' fields from the setting. The backups tab builds its DeviceBackups view only on the first
    ''' visit.
    ''' </summary>
    Private Sub TabControl1_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles tabCtrl_MainTabControl.Selecting
        If e.TabPage Is tab_Songs Then
            Me.P2PMediaView1.lbl_playlistNameLable.Visible = My.Settings.shouldAddTracksToPlaylistsInItunes
            Me.P2PMediaView1.tbox_playlistDestinationName.Visible = My.Settings.shouldAddTracksToPlaylistsInItunes
        ElseIf e.TabPage Is tab_backups And backupsTabIsLoaded = False Then
            Dim backupInterface As New DeviceBackups()
            tab_backups.Controls.Add(backupInterface)
            backupInterface.Dock = DockStyle.Fill
            backupsTabIsLoaded = True

            ' Clearing and saving the flag before the help dialog opens means the Selected handler
            ' finds it False during this same switch, so the help is shown once.
            If My.Settings.firstViewOfBackupExplorer = True Then
                My.Settings.firstViewOfBackupExplorer = False
                My.Settings.Save()
                DLG_BackupHelp.ShowDialog(commonInstance)
            End If
        End If

        ' The backup selector combo box sits on the form rather than on the tab, so its visibility
        ' is set on every tab change.
        If e.TabPage Is tab_backups Then
            cmbxBackupSelector.Visible = True
        Else
            cmbxBackupSelector.Visible = False
        End If
    End Sub

    Private Sub AboutToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem1.Click
        AboutBox.Show()
    End Sub

    Private Sub SupportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupportToolStripMenuItem.Click
        Utilities.openWebpageURL(Utilities.URL_SUPPORT_PAGE)
    End Sub

    Private Sub ExitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem1.Click
        Application.Exit()
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        P2PMediaView.SharedInstance.PodMusicTrackDataGridView.SelectAll()
    End Sub

    Private Sub UncheckAllShownToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UncheckAllShownToolStripMenuItem.Click
        P2PMediaView.SharedInstance.setAllToIsChecked(False)
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        DLG_Prefs.Show(commonInstance)
    End Sub

    Private Sub WelcomeScreenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WelcomeScreenToolStripMenuItem.Click
        WelcomeScreen.ShowDialog(commonInstance)
    End Sub

    Private Sub GetRegistrationCodeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetRegistrationCodeToolStripMenuItem.Click
        Utilities.openWebpageURL(Utilities.URL_STORE)
    End Sub

    Private Sub EnterRegistrationCodeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnterRegistrationCodeToolStripMenuItem.Click
        DLG_RegisterNow.showWithoutTimer()
    End Sub

    ''' <summary>
    ''' May be called from a worker thread; the handler for the raised event moves itself onto the
    ''' UI thread.
    ''' </summary>
    Public Sub regPodToPCNow()
        RaiseEvent RegisterPodToPC()
    End Sub

    Public Event RegisterPodToPC()

#Region "code to update window title, because no property results in this code responding from thread that doesn't own the form. Sandbox test application freezes if this is not given special treatment."

    ''' <summary>
    ''' Matches the parameterless signature of updatePodToPCTitleForRegistering so it can be passed
    ''' to Invoke.
    ''' </summary>
    Delegate Sub thisDelSub()

#End Region

    ''' <summary>
    ''' When called off the UI thread, it re-invokes itself synchronously through Invoke, so the
    ''' second call takes the Else branch on the thread that owns the form.
    ''' </summary>
    Private Sub updatePodToPCTitleForRegistering() Handles Me.RegisterPodToPC

        If (Me.InvokeRequired) Then
            'do delegate code here
            Me.Invoke(New thisDelSub(AddressOf updatePodToPCTitleForRegistering))
        Else
            Me.Text = My.Resources.LocalizedResources.txtPhoneToPC
            Me.MenuStrip1.Items.Remove(Me.RegisterPodToPCToolStripMenuItem)
        End If

    End Sub

    Private Sub ShowEventLoggerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowEventLoggerToolStripMenuItem.Click
        JaJPLocalizer.EnableSelectedLanguage()
        MPCrashReporter.LogViewer.SharedInstance.Show()
    End Sub

    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        ' A new updater is created for each click, and the saved language is applied before it
        ' runs.
        Dim globalUpdater As New MPUpdater.Updater
        JaJPLocalizer.EnableSelectedLanguage()
        globalUpdater.manualUpdateCheck(URL_UPGRADE_PAGE)
    End Sub

    ''' <summary>
    ''' Hands controls owned by this form and its child views to shared handler objects in
    ''' GlobalVars and to shared fields of PreviewPanel, so other classes can update the UI without
    ''' a reference to the form. It must run before any of those globals are used.
    ''' </summary>
    Private Sub createAndInitializeViewHandlers()
        GlobalVars.globalSummaryTabHandler = Me.P2PSummaryView1

        GlobalVars.globalBusyStatusIconHandler = New BusyStatusIconHandler
        With GlobalVars.globalBusyStatusIconHandler
            .lbl_statusText = Me.lbl_statusText
            .progBar1 = Me.progBar1
        End With

        GlobalVars.globalTransferButtonHandler = New TransferButtonHandler
        With GlobalVars.globalTransferButtonHandler
            .btn_Transfer = Me.P2PMediaView1.btn_Transfer
            .btn_AutoTransfer = Me.P2PSummaryView1.btn_AutoTransfer
            .tbox_playlistDestinationName = Me.P2PMediaView1.tbox_playlistDestinationName
            .lbl_playlistNameLable = Me.P2PMediaView1.lbl_playlistNameLable
            .chkbx_addTransfersToPlaylist = Me.P2PMediaView1.chkbx_addTransfersToPlaylist
            .chkbx_importTransfersToItunes = Me.P2PMediaView1.chkbx_importTransfersToItunes
        End With

        GlobalVars.globalPlaylistTableHandler = New PlaylistTableHandler
        With GlobalVars.globalPlaylistTableHandler
            .lv_playlists = Me.P2PMediaView1.lv_Playlists
            .tbox_playlistDestinationName = Me.P2PMediaView1.tbox_playlistDestinationName
            .lbl_PlaylistName = Me.P2PMediaView1.lbl_PlaylistName
        End With

        GlobalVars.globalConnectedDeviceHandler = New ConnectedDeviceHandler
        GlobalVars.globalConnectedDeviceHandler.cmbxConnectedDevices = Me.cmbxConnectedDevices

        Me.P2PMediaView1.tbox_search = Me.tbox_Search

        GlobalVars.globalFilterMethods = Me.P2PMediaView1.FilterSelector1

        PreviewPanel.quickTimePanel = Me.PreviewPanel1.Panel1
        PreviewPanel.lbl_CurrentArtist = Me.PreviewPanel1.Label2
        PreviewPanel.lbl_CurrentSong = Me.PreviewPanel1.Label1
        PreviewPanel.TabControl1 = Me.tabCtrl_MainTabControl
    End Sub

    Private Sub AutomaticTransferToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutomaticTransferToolStripMenuItem.Click
        ' Uses whichever device is currently selected in the connected-device handler.
        Dim at As New AutoTransfer()
        at.showAutoTransferDialogForIPod(ConnectedDeviceHandler.SharedInstance.SelectedDevice)
    End Sub

    ''' <summary>
    ''' Checks the same first-view flag as the Selecting handler; whichever handler runs first
    ''' clears the flag, so the help appears only once.
    ''' </summary>
    Private Sub TabControl1_Selected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabCtrl_MainTabControl.Selected
        If e.TabPage Is tab_backups Then
            If My.Settings.firstViewOfBackupExplorer = True Then
                My.Settings.firstViewOfBackupExplorer = False
                My.Settings.Save()
                DLG_BackupHelp.ShowDialog(commonInstance)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closing the main window ends the whole application, including other open forms such as the
    ''' log viewer.
    ''' </summary>
    Private Sub P2PMainView_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Sets exit flags that the device handler and photo view read, marks any running transfer as
    ''' cancelled and detaches the QuickTime event listeners. The last two steps are wrapped in Try
    ''' blocks so a failure there does not stop the form from closing.
    ''' </summary>
    Private Sub P2PMainView_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ConnectedDeviceHandler.programWillExit = True
        P2PPhotoView.willExit = True

        Try
            DLG_TransferStatus.transferIsCancelled = True
        Catch ex As Exception

        End Try

        Try
            Me.PreviewPanel1.AxQTControl1.QuickTime.EventListeners.RemoveAll()
            Me.P2PVideoView1.qt_videoPreview.QuickTime.EventListeners.RemoveAll()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Moves the check-mark image to the chosen item and saves the culture name. Nothing is
    ''' re-applied here, so the user is asked to restart for the new language to take effect.
    ''' </summary>
    Private Sub languageSelectionChanged(ByRef tsmiSelected As ToolStripMenuItem, ByVal languageStr As String)

        For Each currentTSMI As ToolStripMenuItem In Me.LanguageToolStripMenuItem.DropDownItems
            currentTSMI.Image = Nothing
        Next

        tsmiSelected.Image = My.Resources.check16x16
        My.Settings.selectedLocalization = languageStr
        My.Settings.Save()

        MsgBox("Please restart Phone to PC for these settings to take effect.")
    End Sub

    ''' <summary>
    ''' "en-US" and "ja-JP" are culture names stored as-is in selectedLocalization.
    ''' </summary>
    Private Sub EnglishToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnglishToolStripMenuItem.Click
        languageSelectionChanged(EnglishToolStripMenuItem, "en-US")
    End Sub

    Private Sub 日本ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 日本ToolStripMenuItem.Click
        languageSelectionChanged(日本ToolStripMenuItem, "ja-JP")
    End Sub
End Class
