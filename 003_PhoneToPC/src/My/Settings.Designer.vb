Option Compare Text
Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("%a\%b\%n %t")>  _
        Public Property fileSaveStructure() As String
            Get
                Return CType(Me("fileSaveStructure"),String)
            End Get
            Set
                Me("fileSaveStructure") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property destinationSavePath() As String
            Get
                Return CType(Me("destinationSavePath"),String)
            End Get
            Set
                Me("destinationSavePath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property checkItunesForExistingTracks() As Boolean
            Get
                Return CType(Me("checkItunesForExistingTracks"),Boolean)
            End Get
            Set
                Me("checkItunesForExistingTracks") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property iTunesMusicLibraryXMLpath() As String
            Get
                Return CType(Me("iTunesMusicLibraryXMLpath"),String)
            End Get
            Set
                Me("iTunesMusicLibraryXMLpath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property tracksTransferred() As Integer
            Get
                Return CType(Me("tracksTransferred"),Integer)
            End Get
            Set
                Me("tracksTransferred") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property isRegistered() As Boolean
            Get
                Return CType(Me("isRegistered"),Boolean)
            End Get
            Set
                Me("isRegistered") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property registrationKey() As String
            Get
                Return CType(Me("registrationKey"),String)
            End Get
            Set
                Me("registrationKey") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property registrationUser() As String
            Get
                Return CType(Me("registrationUser"),String)
            End Get
            Set
                Me("registrationUser") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property enableDiskModeHijacking() As Boolean
            Get
                Return CType(Me("enableDiskModeHijacking"),Boolean)
            End Get
            Set
                Me("enableDiskModeHijacking") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property checkForNewUpdatesOnStart() As Boolean
            Get
                Return CType(Me("checkForNewUpdatesOnStart"),Boolean)
            End Get
            Set
                Me("checkForNewUpdatesOnStart") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property shouldImportTracksToItunes() As Boolean
            Get
                Return CType(Me("shouldImportTracksToItunes"),Boolean)
            End Get
            Set
                Me("shouldImportTracksToItunes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property shouldAddTracksToPlaylistsInItunes() As Boolean
            Get
                Return CType(Me("shouldAddTracksToPlaylistsInItunes"),Boolean)
            End Get
            Set
                Me("shouldAddTracksToPlaylistsInItunes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property b_showQuickRefOnStart() As Boolean
            Get
                Return CType(Me("b_showQuickRefOnStart"),Boolean)
            End Get
            Set
                Me("b_showQuickRefOnStart") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property showHiddenPlaylists() As Boolean
            Get
                Return CType(Me("showHiddenPlaylists"),Boolean)
            End Get
            Set
                Me("showHiddenPlaylists") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property showPreviewWindow() As Boolean
            Get
                Return CType(Me("showPreviewWindow"),Boolean)
            End Get
            Set
                Me("showPreviewWindow") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("15")>  _
        Public Property maxPreviewFileSizeInMB() As Integer
            Get
                Return CType(Me("maxPreviewFileSizeInMB"),Integer)
            End Get
            Set
                Me("maxPreviewFileSizeInMB") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property showEventLogAtStartup() As Boolean
            Get
                Return CType(Me("showEventLogAtStartup"),Boolean)
            End Get
            Set
                Me("showEventLogAtStartup") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property skipPhotoDatabase() As Boolean
            Get
                Return CType(Me("skipPhotoDatabase"),Boolean)
            End Get
            Set
                Me("skipPhotoDatabase") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property skipArtworkDatabase() As Boolean
            Get
                Return CType(Me("skipArtworkDatabase"),Boolean)
            End Get
            Set
                Me("skipArtworkDatabase") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property firstViewOfBackupExplorer() As Boolean
            Get
                Return CType(Me("firstViewOfBackupExplorer"),Boolean)
            End Get
            Set
                Me("firstViewOfBackupExplorer") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property b_dontAddPlaylistDupes() As Boolean
            Get
                Return CType(Me("b_dontAddPlaylistDupes"),Boolean)
            End Get
            Set
                Me("b_dontAddPlaylistDupes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property b_showWelcomeScreenOnStart() As Boolean
            Get
                Return CType(Me("b_showWelcomeScreenOnStart"),Boolean)
            End Get
            Set
                Me("b_showWelcomeScreenOnStart") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property totalTracksTransferredByUser() As Integer
            Get
                Return CType(Me("totalTracksTransferredByUser"),Integer)
            End Get
            Set
                Me("totalTracksTransferredByUser") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property b_failedToLaunchQuickTime() As Boolean
            Get
                Return CType(Me("b_failedToLaunchQuickTime"),Boolean)
            End Get
            Set
                Me("b_failedToLaunchQuickTime") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property selectedLocalization() As String
            Get
                Return CType(Me("selectedLocalization"),String)
            End Get
            Set
                Me("selectedLocalization") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.PhoneToPC.My.MySettings
            Get
                Return Global.PhoneToPC.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
