Public Class GlobalVars

    Public Shared itunesMusicLibraryXMLParsed As System.Collections.Generic.Dictionary(Of String, Object)

    Public Shared localMusicDir As String   'This is the root dir for iTunes Music .... Something like this: "/Applications/Music/iTunes/iTunes Media/Music/"
    Public Shared songsTransfered As Integer 'Overall Count of tracks transferred to iTunes during this session
    Public Shared saveDirectoryForPlaylistImports As String
    Public Shared targetMusicDir As String
    ''' <summary>
    ''' Kept in a shared field so the COM object stays referenced for the whole session, not just in
    ''' the method that created it.
    ''' </summary>
    Public Shared iTApp As iTunesLib.iTunesApp ' Needed to register it as a public var so it doesn't go out of scope...

    ''' <summary>
    ''' Created at declaration so callers can add without a null check; the other object fields here
    ''' start as Nothing.
    ''' </summary>
    Public Shared connectedDevices As New ArrayList  'This always needs to be initialized since it doesn't auto initialize upon declare
    Public Shared iTunesIsRunning As Boolean

    '*** global object handlers for specific views (these globals should only be set once)
    Public Shared globalSummaryTabHandler As P2PSummaryView

    Public Shared globalBusyStatusIconHandler As BusyStatusIconHandler
    Public Shared globalTransferButtonHandler As TransferButtonHandler
    Public Shared globalPlaylistTableHandler As PlaylistTableHandler
    Public Shared globalConnectedDeviceHandler As ConnectedDeviceHandler
    Public Shared globalFilterMethods As FilterSelector

    Public Shared globalFileSystemWatcher As FileSystemWatcher

    Public Const FSMExtension As String = "podtopc_file"

End Class
