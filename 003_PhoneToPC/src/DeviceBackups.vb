' Finds the device backups kept in the MobileSync backup folder under the user's roaming
' application data, and turns each one into a combo box entry whose root tree node holds the
' parsed backup. Every file path in a backup is split at '/' into a tree of virtual folders;
' folders become TreeView nodes, and the selected folder's entries are listed in the ListView with
' shell icons cached by extension. Dragging list items writes a hidden list file of source and
' relative-name pairs, and ReadDragDropFile copies from such a list into the folder it lands in.
' The shared currentlyActiveBackup, set when the combo box selection changes, is the backup that
' tree selection, dragging and the shared path lookup all read. Option Compare Text makes every =
' and <> on strings here case-insensitive, including app, folder and node name matches.
Option Compare Text

Imports System.Windows.Forms
Imports iphonebackupbrowser

Public Class DeviceBackups

    ''' <summary>
    ''' Set in DeviceBackups_Load, so it stays Nothing until an instance has loaded.
    ''' </summary>
    Public Shared commonInstance As DeviceBackups
    ''' <summary>
    ''' Called with &amp;H8000000 and three zeros after icon placeholder files and dropped copies
    ''' are written, telling the shell that something changed.
    ''' </summary>
    Public Declare Function SHChangeNotify Lib "Shell32.dll" (ByVal wEventID As Integer, ByVal uFlags As Integer, ByVal dwItem1 As Integer, ByVal dwItem2 As Integer) As Integer

    ''' <summary>
    ''' Auto marshals the path in the platform's character set; psfi is ByRef so the shell can fill
    ''' hIcon and the name fields.
    ''' </summary>
    Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" (ByVal pszPath As String, _
            ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, _
            ByVal uFlags As Integer) As IntPtr
    ''' <summary>
    ''' Frees the icon handle that SHGetFileInfo returns when SHGFI_ICON is requested;
    ''' getTypeIconToImageList2 calls it once the icon has been copied to a bitmap.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    ''' <summary>
    ''' Not created here: DeviceBackups_Load points it at the main view's combo box, and
    ''' cmbxSelectionChanged only receives events after that assignment.
    ''' </summary>
    Public WithEvents cmbxBackupSelector As ComboBox
    ''' <summary>
    ''' The iPhoneBackupAppList taken from the selected combo item's root node Tag; Nothing before
    ''' the first selection, which makes TreeView1_AfterSelect do nothing.
    ''' </summary>
    Public Shared currentlyActiveBackup As iPhoneBackupAppList
    ''' <summary>
    ''' Used only as a reader of backups, through getBackupInfo, getBackupAppList and
    ''' getBackupFiles; TreeView1_AfterSelect also calls getBackupAppList when the selected node
    ''' belongs to another backup directory.
    ''' </summary>
    Dim ibb As New iphonebackupbrowser.Form1

    ''' <summary>
    ''' Field order and the fixed string lengths (MAX_PATH and 80 characters) give the layout that
    ''' SHGetFileInfo writes into, so neither may change.
    ''' </summary>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=MAX_PATH)> _
        Public szDisplayName As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> _
        Public szTypeName As String
    End Structure
    ''' <summary>
    ''' Combined by addition at the SHGetFileInfo call: &amp;H100 + &amp;H1 = &amp;H101, an icon at
    ''' small size; the distinct bits make + the same as Or.
    ''' </summary>
    Private Const SHGFI_ICON As Integer = &H100
    Private Const SHGFI_SMALLICON As Integer = &H1
    Private Const SHGFI_LARGEICON As Integer = &H0
    ''' <summary>
    ''' 260S is a Short literal, widened to Integer for the constant.
    ''' </summary>
    Private Const MAX_PATH As Integer = 260S

    ''' <summary>
    ''' Order matters: the combo box must be bound before findAndAddAllBackupsToTreeview fills it,
    ''' and any exception is swallowed, leaving the view empty.
    ''' </summary>
    Private Sub DeviceBackups_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            commonInstance = Me
            cmbxBackupSelector = P2PMainView.cmbxBackupSelector
            findAndAddAllBackupsToTreeview()
        Catch ex As Exception

        End Try
    End Sub
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Shared, so subscribers need no instance; raised after the tree has been rebuilt for the new
    ''' selection.
    ''' </summary>
    Public Shared Event selectedBackupChanged()
    Dim lbl_noBackups As System.Windows.Forms.Label
    ''' <summary>
    ''' Creates the label on the first True call and only toggles Visible afterwards; a False call
    ''' before any True call does nothing.
    ''' </summary>
    Private Sub displayNoBackupsAvailableText(ByVal showText As Boolean)
        If showText Then
            If lbl_noBackups Is Nothing Then
                lbl_noBackups = New Label
                Me.Controls.Add(lbl_noBackups)
                lbl_noBackups.Text = My.Resources.LocalizedResources.txtNoBackupsAvailable
                lbl_noBackups.AutoSize = False
                lbl_noBackups.BackColor = Color.White
                lbl_noBackups.TextAlign = ContentAlignment.MiddleCenter
                ' Sized to the full width and to the first tab page's height plus 4, then placed
                ' flush with the bottom: with Height 500 and a 400-pixel page, the label is 404
                ' tall at y = 96.
                lbl_noBackups.Size = New System.Drawing.Size(Me.Width, TabControl1.TabPages(0).Size.Height + 4)
                lbl_noBackups.Location = New System.Drawing.Point(0, Me.Size.Height - lbl_noBackups.Size.Height)
                ' Anchoring to all four sides makes the label stretch with the control after this
                ' one-time placement.
                lbl_noBackups.Anchor = AnchorStyles.Left + AnchorStyles.Right + AnchorStyles.Bottom + AnchorStyles.Top
                lbl_noBackups.BringToFront()
            End If

            lbl_noBackups.Visible = True
        Else
            If Not (lbl_noBackups Is Nothing) Then
                lbl_noBackups.Visible = False
            End If
        End If

    End Sub
    Private Sub findAndAddAllBackupsToTreeview()
        Try
            ' My.Computer's CurrentUserApplicationData ends in company, product and version
            ' folders, so three GetParent calls climb back to the roaming application data folder
            ' before the backup path is appended.
            Dim directoryPath As String = IO.Directory.GetParent(IO.Directory.GetParent(IO.Directory.GetParent(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData).ToString()).ToString()).ToString() & "\Apple Computer\MobileSync\Backup"
            Dim arr_PossibleBackups() As String = Nothing
            Dim noBackupsAvailable As Boolean = True
            ' A folder that doesn't exist or has no subfolders leaves noBackupsAvailable True; an
            ' exception is logged and treated the same way.
            Try
                If IO.Directory.Exists(directoryPath) Then
                    arr_PossibleBackups = IO.Directory.GetDirectories(directoryPath)
                    noBackupsAvailable = (arr_PossibleBackups.Length <= 0)
                End If
            Catch ex As Exception
                MPCrashReporter.LogViewer.LogEvent("Error getting backup directories: " & ex.ToString())
            End Try

            displayNoBackupsAvailableText(noBackupsAvailable)

            ' Returning here leaves the combo box's previous items in place; only the label is
            ' shown.
            If noBackupsAvailable Then
                Exit Sub
            End If

            cmbxBackupSelector.Items.Clear()


            Dim lst_comboBoxItems As New List(Of ComboBoxBackupItem)
            ' Each subdirectory is treated as a possible backup; backupDirectoryComboBoxItem
            ' returns Nothing when no app list can be read, and those directories are dropped.
            For Each thisBackupDir As String In arr_PossibleBackups
                Dim thisComboBoxBackupItem As ComboBoxBackupItem = backupDirectoryComboBoxItem(thisBackupDir)
                If Not (thisComboBoxBackupItem Is Nothing) Then
                    lst_comboBoxItems.Add(thisComboBoxBackupItem)
                End If
            Next

            ' Sorted ascending with LastBackupDate's own CompareTo, then reversed, so the item
            ' with the greatest LastBackupDate comes first and is selected.
            lst_comboBoxItems.Sort(Function(ByVal p1 As ComboBoxBackupItem, ByVal p2 As ComboBoxBackupItem) p1.backupInfo.LastBackupDate.CompareTo(p2.backupInfo.LastBackupDate))
            lst_comboBoxItems.Reverse()
            cmbxBackupSelector.Items.AddRange(lst_comboBoxItems.ToArray())
            If cmbxBackupSelector.Items.Count > 0 Then
                ' Clear left SelectedIndex at -1, so setting 0 raises SelectedIndexChanged and
                ' cmbxSelectionChanged fills the tree.
                cmbxBackupSelector.SelectedIndex = 0
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The root node's Tag is the iPhoneBackupAppList built by backupDirectoryComboBoxItem; it is
    ''' made the active backup before the tree is rebuilt, so AfterSelect, fired by selecting the
    ''' first node, already sees it. Any exception, such as a Nothing selection, is swallowed and
    ''' selectedBackupChanged is not raised.
    ''' </summary>
    Private Sub cmbxSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbxBackupSelector.SelectedIndexChanged
        Try

            Dim selectedItem As ComboBoxBackupItem = CType(cmbxBackupSelector.SelectedItem, ComboBoxBackupItem)
            currentlyActiveBackup = CType(selectedItem.rootNode.Tag, iPhoneBackupAppList)
            TreeView1.Nodes.Clear()
            For Each thisNode As TreeNode In selectedItem.rootNode.Nodes
                TreeView1.Nodes.Add(thisNode)
                thisNode.Expand()
            Next
            TreeView1.SelectedNode = TreeView1.Nodes(0)
            RaiseEvent selectedBackupChanged()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Produces "short date, short time - device name"; when LastBackupDate doesn't parse, the raw
    ''' text stands in for the date part, and when reading the backup info throws, the localized
    ''' unknown-backup text is returned.
    ''' </summary>
    Public Function nameOfBackupDirectory(ByVal dirPath As String) As String
        Dim finalText As String = My.Resources.LocalizedResources.txtUnknownBackup
        Try
            Dim backupinfo As iPhoneBackup = ibb.getBackupInfo(dirPath)
            Dim lastBackupDate As String
            Dim deviceName As String = backupinfo.DeviceName
            Dim lastBackupDateParsed As Date
            Try
                lastBackupDateParsed = Date.Parse(backupinfo.LastBackupDate)
                lastBackupDate = String.Concat(lastBackupDateParsed.ToShortDateString, ", ", lastBackupDateParsed.ToShortTimeString)
            Catch ex As Exception
                lastBackupDate = backupinfo.LastBackupDate
            End Try

            finalText = String.Concat(lastBackupDate, " - ", deviceName)

        Catch ex As Exception

        End Try
        Return finalText
    End Function
    ''' <summary>
    ''' Written as the first line of every drag list file; ReadDragDropFile starts at index 1, so
    ''' this line is skipped.
    ''' </summary>
    Public Const DragDropFileHeader As String = "IPHONE BACKUP FILE COPY LIST"

    ''' <summary>
    ''' Builds the root node for one backup directory: its Tag is the app list, with a content node
    ''' for the "System" app's files and an apps node holding one node per other app. Returns
    ''' Nothing only when the app list is Nothing; other exceptions reach the caller.
    ''' </summary>
    Private Function backupDirectoryComboBoxItem(ByVal dirPath As String) As ComboBoxBackupItem
        Dim thisItem As New ComboBoxBackupItem(dirPath)
        thisItem.backupInfo = ibb.getBackupInfo(dirPath)
        Dim thisNode As New TreeNode(nameOfBackupDirectory(dirPath), 0, 0)


        '//System app folder
        Dim systemApp As iphonebackupbrowser.iPhoneBackupApp = Nothing

        Dim arr_AppsAndSystem As iphonebackupbrowser.iPhoneBackupApp() = ibb.getBackupAppList(dirPath)
        If arr_AppsAndSystem Is Nothing Then Return Nothing

        Dim arr_Apps As New ArrayList()
        For Each thisApp As iphonebackupbrowser.iPhoneBackupApp In arr_AppsAndSystem
            ' Case-insensitive under Option Compare Text; if several entries match, the last one
            ' becomes systemApp.
            If thisApp.Name = "System" Then
                systemApp = thisApp
            Else
                arr_Apps.Add(thisApp)
            End If
        Next

        ' ArrayList.ToArray(Type) returns an Array, which is converted to the typed array
        ' implicitly.
        Dim UserApps() As iphonebackupbrowser.iPhoneBackupApp = arr_Apps.ToArray(GetType(iphonebackupbrowser.iPhoneBackupApp))

        Dim backupAppList As New iPhoneBackupAppList()
        backupAppList.appList = UserApps
        backupAppList.systemApp = systemApp
        backupAppList.dirPath = dirPath

        thisNode.Tag = backupAppList

        ' currentVirtualFileNode is never set on this tag, so selecting the content node lists its
        ' child tree nodes, not files.
        Dim systemFilesNode As New TreeNode(My.Resources.LocalizedResources.txtBackupsNodeNameBackupContents, 10, 10)
        Dim specialTag As New BackupAppItemAndPath()
        specialTag.appItem = systemApp
        specialTag.dirPath = dirPath

        systemFilesNode.Tag = specialTag
        Dim systemFiles As iphonebackupbrowser.iPhoneBackupFile() = ibb.getBackupFiles(systemApp, dirPath)
        ' Kept on the app list so realSystemFilePathFromVirtualFile can map a virtual path to a
        ' file inside this backup.
        backupAppList.systemFiles = systemFiles
        Dim virtualFilesRoot_SystemApp As iPhoneBackupVirtualFileFolder = parseBackupFolders(systemFiles)
        ' Only folders become tree nodes; files are shown only in the ListView when their folder
        ' is selected.
        addSubNodesFromVirtualFiles(systemFilesNode, virtualFilesRoot_SystemApp, specialTag)
        thisNode.Nodes.Add(systemFilesNode)


        '//App node
        Dim appsNode As New TreeNode(My.Resources.LocalizedResources.txtBackupsNodeNameAppContents, 9, 9)

        '//iterate over apps, creating node for each
        For Each thisApp As iphonebackupbrowser.iPhoneBackupApp In UserApps
            ' App nodes get image 11, the same index used for folder nodes and for list entries
            ' without an extension.
            Dim thisAppTreeNode As New System.Windows.Forms.TreeNode(thisApp.DisplayName)

            Dim thisAppTag As New BackupAppItemAndPath
            thisAppTag.appItem = thisApp
            thisAppTag.dirPath = dirPath

            thisAppTreeNode.Tag = thisAppTag

            thisAppTreeNode.SelectedImageIndex = 11
            thisAppTreeNode.ImageIndex = 11
            Dim files As iphonebackupbrowser.iPhoneBackupFile() = ibb.getBackupFiles(thisApp, dirPath)
            Dim virtualFileRoot As iPhoneBackupVirtualFileFolder = parseBackupFolders(files)
            ' Pointing the app's tag at the virtual root makes selecting the app node list its
            ' top-level entries.
            thisAppTag.currentVirtualFileNode = virtualFileRoot
            addSubNodesFromVirtualFiles(thisAppTreeNode, virtualFileRoot, thisAppTag)

            appsNode.Nodes.Add(thisAppTreeNode)
        Next

        thisNode.Nodes.Add(appsNode)


        thisItem.rootNode = thisNode
        Return thisItem
    End Function
    ''' <summary>
    ''' Recursive, depth-first: one child node per subfolder, each tagged with its own folder but
    ''' with the app and dirPath copied from the top-level tag passed down unchanged.
    ''' </summary>
    Private Sub addSubNodesFromVirtualFiles(ByRef thisNode As TreeNode, ByRef virtualFileNode As iPhoneBackupVirtualFileFolder, ByRef selectedBackupApp As BackupAppItemAndPath)
        If virtualFileNode Is Nothing Then
            Exit Sub
        End If

        If Not virtualFileNode.isDirectory Then
            Exit Sub
        End If

        ' An empty folder adds nothing, and file entries are skipped inside the loop, so leaves
        ' never become tree nodes.
        If virtualFileNode.contents.Count = 0 Then
            Exit Sub
        End If

        For Each thisVirtualFile As iPhoneBackupVirtualFileFolder In virtualFileNode.contents
            If Not thisVirtualFile.isDirectory Then
                Continue For
            End If

            Dim thisVirtualFileNode As New TreeNode(thisVirtualFile.name)
            Dim thisSpecialTag As New BackupAppItemAndPath
            thisSpecialTag.appItem = selectedBackupApp.appItem
            thisSpecialTag.currentVirtualFileNode = thisVirtualFile
            thisSpecialTag.dirPath = selectedBackupApp.dirPath
            thisSpecialTag.rootVirtualFileNode = selectedBackupApp.rootVirtualFileNode

            thisVirtualFileNode.Tag = thisSpecialTag
            thisVirtualFileNode.ImageIndex = 11
            thisVirtualFileNode.SelectedImageIndex = 11
            thisNode.Nodes.Add(thisVirtualFileNode)
            Me.addSubNodesFromVirtualFiles(thisVirtualFileNode, thisVirtualFile, selectedBackupApp)
        Next
    End Sub

    ''' <summary>
    ''' Three outcomes: a node with no Tag, or a BackupAppItemAndPath tag without a virtual folder,
    ''' lists its child nodes as items tagged with the TreeNode; a tag with a virtual folder lists
    ''' that folder's entries; any other Tag type leaves the ListView unchanged.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        If e.Node Is Nothing Or currentlyActiveBackup Is Nothing Then
            Exit Sub
        End If
        If e.Node.Tag Is Nothing Then
            ListView1.Items.Clear()
            '//add subnodes to ListView
            For Each thisChildNode As TreeNode In e.Node.Nodes
                Dim thisLVI As New ListViewItem(thisChildNode.Text, 11)
                thisLVI.Tag = thisChildNode
                ListView1.Items.Add(thisLVI)
            Next

        Else
            If e.Node.Tag.GetType() Is GetType(BackupAppItemAndPath) Then
                ListView1.Items.Clear()

                Dim selectedNodesBackupAppTag As BackupAppItemAndPath = CType(e.Node.Tag, BackupAppItemAndPath)
                ' Selecting a node from another backup directory switches the active backup's
                ' dirPath and reads that directory's app list again.
                If currentlyActiveBackup.dirPath <> selectedNodesBackupAppTag.dirPath Then
                    currentlyActiveBackup.dirPath = selectedNodesBackupAppTag.dirPath
                    ibb.getBackupAppList(currentlyActiveBackup.dirPath)
                End If
                If selectedNodesBackupAppTag.currentVirtualFileNode Is Nothing Then
                    '//add subnodes to ListView
                    For Each thisChildNode As TreeNode In e.Node.Nodes
                        Dim thisLVI As New ListViewItem(thisChildNode.Text, 11)
                        thisLVI.Tag = thisChildNode
                        ListView1.Items.Add(thisLVI)
                    Next
                    Exit Sub
                End If
                For Each thisVirtualFile As iPhoneBackupVirtualFileFolder In selectedNodesBackupAppTag.currentVirtualFileNode.contents

                    ' The image comes from the entry name's extension, so names without one,
                    ' including most folders, use index 11.
                    Dim thisLV As New ListViewItem(thisVirtualFile.name, getTypeIconToImageList2(thisVirtualFile.name))

                    Dim modTime As String = ""
                    Dim size As String
                    ' Folders get empty size and time so every row still has the same three
                    ' columns.
                    If Not thisVirtualFile.isDirectory Then
                        size = Utilities.convertBytesToReadable(thisVirtualFile.fileInfo.FileLength)
                        modTime = thisVirtualFile.fileInfo.ModificationTime
                    Else
                        size = ""
                    End If
                    thisLV.SubItems.Add(size)
                    thisLV.SubItems.Add(modTime)

                    thisLV.Tag = thisVirtualFile
                    ListView1.Items.Add(thisLV)
                Next
            End If


        End If
    End Sub

    ''' <summary>
    ''' Builds a tree under a folder named "Root" by splitting each file's Path at '/':
    ''' "Library/Prefs/a.plist" yields Root, Library, Prefs and then a leaf a.plist holding the file
    ''' info. Nothing in gives Nothing out.
    ''' </summary>
    Private Function parseBackupFolders(ByRef files As iphonebackupbrowser.iPhoneBackupFile()) As iPhoneBackupVirtualFileFolder
        If files Is Nothing Then Return Nothing
        Dim rootBackupFolder As New iPhoneBackupVirtualFileFolder("Root", Nothing)

        For Each thisFile As iphonebackupbrowser.iPhoneBackupFile In files
            Dim pathComponents() As String = thisFile.Path.Split("/"c)
            addVirtualFile(thisFile, pathComponents, rootBackupFolder)
        Next
        Return rootBackupFolder
    End Function
    ''' <summary>
    ''' Recursive: the last component becomes a leaf carrying thisFile; otherwise the first
    ''' component is found among the parent's entries, or created as a folder, and the call repeats
    ''' with the remaining components.
    ''' </summary>
    Private Sub addVirtualFile(ByRef thisFile As iphonebackupbrowser.iPhoneBackupFile, ByRef components() As String, ByRef parentItem As iPhoneBackupVirtualFileFolder)
        ' Split always returns at least one element, so components(0) exists; a path with a
        ' leading '/' produces a first folder whose name is the empty string.
        If components.Length <= 1 Then
            Dim newVirtualFileFolder As New iPhoneBackupVirtualFileFolder(components(0), parentItem, thisFile)
            parentItem.contents.Add(newVirtualFileFolder)
        Else

            '//still have work to do
            Dim thisDirectory As iPhoneBackupVirtualFileFolder = Nothing
            For Each nextDirectory As iPhoneBackupVirtualFileFolder In parentItem.contents
                ' Case-insensitive under Option Compare Text, so "Library" and "library" share one
                ' folder; the first entry with that name is reused.
                If nextDirectory.name = components(0) Then
                    thisDirectory = nextDirectory
                    Exit For
                End If
            Next

            '//need to make new subfolder
            If thisDirectory Is Nothing Then
                Dim newVirtualFileFolder As New iPhoneBackupVirtualFileFolder(components(0), parentItem)
                parentItem.contents.Add(newVirtualFileFolder)
                thisDirectory = newVirtualFileFolder
            End If

            '//make new string array with remaining folders
            Dim restOfPath As New ArrayList
            ' Copies components from index 1 on: {"Library", "Prefs", "a.plist"} continues with
            ' {"Prefs", "a.plist"}, then {"a.plist"}, which becomes the leaf.
            For i As Integer = 1 To components.Length - 1
                restOfPath.Add(components(i))
            Next
            Dim nextPath() As String = CType(restOfPath.ToArray(GetType(String)), String())
            '//add file/folder to directory
            addVirtualFile(thisFile, nextPath, thisDirectory)
        End If
    End Sub
    ''' <summary>
    ''' Writes a one-byte file so the shell has a real file with that name and extension to return
    ''' an icon for.
    ''' </summary>
    Private Sub createFileIconPlaceHolder(ByVal thisFullPath As String)
        Dim buffer() As Byte = New Byte() {1}
        IO.File.WriteAllBytes(thisFullPath, buffer)
        SHChangeNotify(&H8000000, 0, 0, 0)
    End Sub
    ''' <summary>
    ''' Icons are cached in ImageList1 under the upper-cased extension, so "photo.jpg" and
    ''' "PHOTO.JPG" share the key ".JPG". The first time an extension is seen, a placeholder with
    ''' the entry's name is written to the temp folder, its small shell icon is stored as a bitmap
    ''' under that key, and the file is deleted.
    ''' </summary>
    Private Function getTypeIconToImageList2(ByVal filePath As String) As Integer
        filePath = filePath.ToUpper()
        Dim extension As String = IO.Path.GetExtension(filePath)
        ' GetExtension returns Nothing only for Nothing input and an empty string when the name
        ' has no extension; both get index 11.
        If extension Is Nothing Then
            Return 11
        End If
        If extension.Length = 0 Then
            Return 11
        End If
        If Not Me.ImageList1.Images.ContainsKey(extension) Then
            Dim tempFilePath As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetFileName(filePath))
            createFileIconPlaceHolder(tempFilePath)
            Dim shinfo As New SHFILEINFO()

            shinfo.szDisplayName = New String(ChrW(0), MAX_PATH)
            shinfo.szTypeName = New String(ChrW(0), 80)

            ' A zero return means no icon was obtained, and index 11 is used without caching
            ' anything, so that extension is queried again next time.
            Dim lSuccess As IntPtr = SHGetFileInfo(tempFilePath, 0, shinfo, Runtime.InteropServices.Marshal.SizeOf(shinfo), SHGFI_ICON + SHGFI_SMALLICON)
            If lSuccess = 0 Then
                Return 11
            Else

                Dim icon As Drawing.Icon = Drawing.Icon.FromHandle(shinfo.hIcon)
                Dim bmp As Bitmap = icon.ToBitmap()
                ' The bitmap is a copy, so the icon and the shell's icon handle are released.
                icon.Dispose()
                DestroyIcon(shinfo.hIcon)
                Me.ImageList1.Images.Add(extension, bmp)
                Try
                    ' A failed delete is logged, and the icon stays cached either way.
                    IO.File.Delete(tempFilePath)
                Catch ex As Exception
                    MPCrashReporter.LogViewer.LogEvent(MPCrashReporter.LogViewer.P2PSEVERITY.P2PSEVERITY_Error, "error deleting icon temp file: " & ex.ToString)
                End Try
            End If

        End If
        ' IndexOfKey turns the extension key into the list position that ListViewItem takes as its
        ' image index.
        Return Me.ImageList1.Images.IndexOfKey(extension)
    End Function
    ''' <summary>
    ''' Double-clicking acts like navigation: a TreeNode tag selects that node, a folder selects the
    ''' child tree node with the same name under the current selection, and a file opens Explorer at
    ''' its stored copy once registration passes.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        If TypeOf ListView1.SelectedItems(0).Tag Is TreeNode Then
            TreeView1.SelectedNode = CType(ListView1.SelectedItems(0).Tag, TreeNode)
            Exit Sub
        End If

        ' TreeView1_AfterSelect tags items only with a TreeNode or a virtual file, and the
        ' TreeNode case has already returned.
        Dim thisVirtualDirectory As iPhoneBackupVirtualFileFolder = CType(ListView1.SelectedItems(0).Tag, iPhoneBackupVirtualFileFolder)

        If thisVirtualDirectory Is Nothing Then
            Exit Sub
        End If

        If thisVirtualDirectory.isDirectory Then
            '///it's a directory node here
            For Each thisNode As TreeNode In TreeView1.SelectedNode.Nodes
                ' Case-insensitive under Option Compare Text; if no child matches, nothing
                ' happens.
                If thisNode.Text = thisVirtualDirectory.name Then
                    TreeView1.SelectedNode = thisNode
                    Exit Sub
                End If
            Next
        Else
            '//is file node here
            If Not My.Settings.isRegistered Then
                Dim dlg_register As New DLG_RegisterNow
                dlg_register.showWithoutTimer()

            Else
                Dim thisBackupApp As BackupAppItemAndPath = CType(TreeView1.SelectedNode.Tag, BackupAppItemAndPath)
                ' Explorer opens with the backup file, named by its key inside the backup
                ' directory, selected; or its ".mddata" variant when only that exists. The path is
                ' quoted because it may contain spaces.
                Dim backupFilePath As String = IO.Path.Combine(thisBackupApp.dirPath, thisVirtualDirectory.fileInfo.Key)
                If Not IO.File.Exists(backupFilePath) AndAlso IO.File.Exists(IO.Path.ChangeExtension(backupFilePath, ".mddata")) Then
                    backupFilePath = IO.Path.ChangeExtension(backupFilePath, ".mddata")
                End If
                Dim strExplorerArg As String = "/select, " & Chr(34) & backupFilePath & Chr(34)


                MPCrashReporter.LogViewer.LogEvent(MPCrashReporter.LogViewer.P2PSEVERITY.P2PSEVERITY_Error, "explore " & strExplorerArg)

                Process.Start("explorer.exe", strExplorerArg)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Looks the path up in the active backup, and returns Nothing while no backup is selected.
    ''' </summary>
    Public Shared Function realSystemFilePathFromVirtualFile(ByVal virtualFilePath As String) As Object
        Return realSystemFilePathFromVirtualFile(virtualFilePath, currentlyActiveBackup)
    End Function
    ''' <summary>
    ''' Searches only the backup's system files, comparing lower-cased paths with '/' trimmed from
    ''' both ends, so "/Library/a.db/" matches "Library/a.db". The result is dirPath &amp; "\" &amp;
    ''' Key, replaced by its ".mddata" variant whenever that file exists; ChangeExtension turns a
    ''' key "abc" into "abc.mddata".
    ''' </summary>
    Public Shared Function realSystemFilePathFromVirtualFile(ByVal virtualFilePath As String, ByRef backupAppList As iPhoneBackupAppList) As Object
        Dim filePath As String = Nothing

        If Not (backupAppList Is Nothing) Then
            For Each thisFile As iphonebackupbrowser.iPhoneBackupFile In backupAppList.systemFiles

                If thisFile.Path.ToLower.Trim(CChar("/")) = virtualFilePath.ToLower.Trim(CChar("/")) Then
                    filePath = backupAppList.dirPath & "\" & thisFile.Key
                    Exit For
                End If

            Next
        End If

        If Not (filePath Is Nothing) Then
            Dim filePathAlt As String = IO.Path.ChangeExtension(filePath, ".mddata")
            If IO.File.Exists(filePathAlt) Then
                filePath = filePathAlt
            End If
        End If

        Return filePath
    End Function

    ''' <summary>
    ''' The address book control is ensured on every tab switch, then the control for the selected
    ''' tab; each loader adds a control only while its tab is empty, so a tab's control is built on
    ''' its first visit and reused afterwards.
    ''' </summary>
    Private Sub TabControl1_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabControl1.Selected
        If e.TabPage Is Nothing Then
            Exit Sub
        End If

        loadAddressBookControl()

        If e.TabPage Is tab_Voicemail Then
            loadVoicemailControl()
        ElseIf e.TabPage Is tab_AddressBook Then
            loadAddressBookControl()
        ElseIf e.TabPage Is tab_Notes Then
            loadNotesBackupExplorer()
        ElseIf e.TabPage Is tab_SMS Then
            loadSMSBackupExplorer()
        ElseIf e.TabPage Is tab_Calendar Then
            loadCalendarBackupExplorer()
        ElseIf e.TabPage Is tab_Safari Then
            loadSafariBackupExplorer()
        ElseIf e.TabPage Is tab_CallHistory Then
            loadCallHistoryBackupExplorer()

        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the other loaders: create once, add to the tab, then fill it by docking.
    ''' </summary>
    Private Sub loadCalendarBackupExplorer()
        If tab_Calendar.Controls.Count = 0 Then
            Dim newV As New CalendarBackupExplorer
            tab_Calendar.Controls.Add(newV)
            newV.Dock = DockStyle.Fill
        End If
    End Sub
    Private Sub loadSafariBackupExplorer()
        If tab_Safari.Controls.Count = 0 Then
            Dim newV As New SafariBackupExplorer
            tab_Safari.Controls.Add(newV)
            newV.Dock = DockStyle.Fill
        End If
    End Sub
    Private Sub loadCallHistoryBackupExplorer()
        If tab_CallHistory.Controls.Count = 0 Then
            Dim newV As New CallHistoryBackupExplorer
            tab_CallHistory.Controls.Add(newV)
            newV.Dock = DockStyle.Fill
        End If
    End Sub
    Private Sub loadSMSBackupExplorer()
        If tab_SMS.Controls.Count = 0 Then
            Dim newV As New SMSBackupExplorer
            tab_SMS.Controls.Add(newV)
            newV.Dock = DockStyle.Fill
        End If
    End Sub
    Private Sub loadNotesBackupExplorer()
        If tab_Notes.Controls.Count = 0 Then
            Dim newV As New NotesBackupExplorer
            tab_Notes.Controls.Add(newV)
            newV.Dock = DockStyle.Fill
        End If
    End Sub
    Private Sub loadAddressBookControl()
        If tab_AddressBook.Controls.Count = 0 Then
            Dim newV As New AddressBookBackupExplorer
            tab_AddressBook.Controls.Add(newV)
            newV.Dock = DockStyle.Fill
        End If
    End Sub
    Private Sub loadVoicemailControl()
        If tab_Voicemail.Controls.Count = 0 Then
            Dim newV As New VoicemailBackupExplorer
            tab_Voicemail.Controls.Add(newV)
            newV.Dock = DockStyle.Fill
        End If
    End Sub

    ''' <summary>
    ''' Flattens a virtual entry into its leaf files, depth-first: a file returns itself, and an
    ''' empty folder returns an empty list.
    ''' </summary>
    Private Function getVirtualFileContents(ByRef thisVF As iPhoneBackupVirtualFileFolder) As List(Of iPhoneBackupVirtualFileFolder)
        Dim contents As New List(Of iPhoneBackupVirtualFileFolder)
        If thisVF.isDirectory Then
            For Each subFolder As iPhoneBackupVirtualFileFolder In thisVF.contents
                contents.AddRange(getVirtualFileContents(subFolder))
            Next
        Else
            contents.Add(thisVF)
        End If
        Return contents
    End Function


    ''' <summary>
    ''' Collects the selected entries into a text list of source files and relative names, writes it
    ''' to a hidden temp file and drags that one file. Items tagged with a TreeNode contribute the
    ''' virtual roots of their tagged child nodes; an item with any other tag shows a message and
    ''' cancels the drag.
    ''' </summary>
    Private Sub ListView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListView1.ItemDrag
        If Not My.Settings.isRegistered Then
            My.Forms.DLG_RegisterNow.showWithoutTimer()
            Exit Sub
        End If


        Dim theseFiles As New List(Of String)
        ' After the header, each file adds two CrLf-ended
        ' lines, source first and relative name second, matching ReadDragDropFile's i and i + 1.
        Dim copyFileLines As String = DragDropFileHeader & ControlChars.CrLf


        For Each thisLVI As ListViewItem In ListView1.SelectedItems

            Dim selectedVirtualFiles As New List(Of iPhoneBackupVirtualFileFolder)

            If TypeOf thisLVI.Tag Is TreeNode Then
                Dim selectedNode As TreeNode = CType(thisLVI.Tag, TreeNode)

                For Each thisNode As TreeNode In selectedNode.Nodes
                    If TypeOf thisNode.Tag Is BackupAppItemAndPath Then
                        Dim appPath As BackupAppItemAndPath = CType(thisNode.Tag, BackupAppItemAndPath)


                        ' Content nodes have no currentVirtualFileNode, so Nothing can be added
                        ' here; the loop below skips it.
                        selectedVirtualFiles.Add(appPath.currentVirtualFileNode)

                    End If
                Next
            ElseIf TypeOf thisLVI.Tag Is iPhoneBackupVirtualFileFolder Then
                selectedVirtualFiles.Add(CType(thisLVI.Tag, iPhoneBackupVirtualFileFolder))

            Else
                MsgBox(My.Resources.LocalizedResources.txtBackupsFolderNotAvailableForDragDrop)
                Exit Sub
            End If


            For Each thisVirtualFile As iPhoneBackupVirtualFileFolder In selectedVirtualFiles

                If thisVirtualFile Is Nothing Then
                    Continue For
                End If

                Dim allVirtualFileContent As List(Of iPhoneBackupVirtualFileFolder) = getVirtualFileContents(thisVirtualFile)

                ' Relative names are FullPath with this prefix cut off. For a FullPath of
                ' "Root\A\b.txt" the prefix is "Root\A" and the name "\b.txt"; with several roots
                ' from one item the prefix climbs one more level, so each root keeps its own
                ' folder name.
                Dim parentDirectory As String = IO.Path.GetDirectoryName(thisVirtualFile.FullPath)
                If selectedVirtualFiles.Count > 1 Then
                    parentDirectory = IO.Path.GetDirectoryName(parentDirectory)
                End If

                For Each requestedFile As iPhoneBackupVirtualFileFolder In allVirtualFileContent
                    ' The backup stores each file under its Key in the backup directory; the
                    ' ".mddata" name is used only when the plain one doesn't exist.
                    Dim thisFile As String = IO.Path.Combine(currentlyActiveBackup.dirPath, requestedFile.fileInfo.Key)
                    If Not (IO.File.Exists(thisFile)) Then
                        Dim thisFile2 As String = IO.Path.ChangeExtension(thisFile, ".mddata")
                        If IO.File.Exists(thisFile2) Then
                            thisFile = thisFile2
                        End If
                    End If
                    Dim filePath As String = thisFile & ControlChars.CrLf
                    copyFileLines &= filePath

                    Dim fileName As String = requestedFile.FullPath.Remove(0, parentDirectory.Length) & ControlChars.CrLf
                    ' A name still starting with "Root" had its prefix cut above the virtual root;
                    ' "Root" is replaced by the list item's text and a backslash, so the files
                    ' land in a folder named after the item.
                    If fileName.StartsWith("Root") Then
                        fileName = fileName.Remove(0, "Root".Length)
                        fileName = thisLVI.Text & "\" & fileName
                    End If
                    copyFileLines &= fileName

                Next
            Next

        Next


        ' GetTempFileName creates an empty ".tmp" file. Appending the extension names a second
        ' file, so the drag file always ends in ".podtopc_file"; the empty one is deleted.
        Dim tempFilePath As String = System.IO.Path.GetTempFileName
        Dim tempDragFilePath As String = tempFilePath & ".podtopc_file"
        IO.File.Delete(tempFilePath)
        ' Encoding.Unicode writes UTF-16 with a byte-order mark, so the list has to be decoded the
        ' same way before its lines reach ReadDragDropFile.
        IO.File.WriteAllText(tempDragFilePath, copyFileLines, System.Text.Encoding.Unicode)

        ''//make hidden
        IO.File.SetAttributes(tempDragFilePath, IO.FileAttributes.Hidden)

        '//add to copyfiles list
        theseFiles.Add(tempDragFilePath)

        ' Only the list file is dragged; the backup files themselves are copied later by
        ' ReadDragDropFile from the paths it contains.
        Dim thisDataObject As DataObject = New DataObject(DataFormats.FileDrop, theseFiles.ToArray())
        ListView1.DoDragDrop(thisDataObject, DragDropEffects.Copy Or DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' lines(0) is the header; from index 1, each step of 2 reads a source path and the relative
    ''' name for its copy. Destinations that fall outside the drop folder, and copy failures, are
    ''' counted as errors and reported in one message at the end.
    ''' </summary>
    Public Sub ReadDragDropFile(ByVal filePath As String, ByVal lines() As String)
        If Not My.Settings.isRegistered Then
            Dim dlg_register As New DLG_RegisterNow
            dlg_register.showWithoutTimer()
            Exit Sub
        End If

        Dim copiedWithNoErrors As Boolean = True
        Dim containingFolder As String = IO.Path.GetDirectoryName(filePath)
        For i As Integer = 1 To lines.Length - 1 Step +2
            Dim sourceLibraryPath As String = lines(i)

            ' Slashes become backslashes and leading ones are trimmed, because Path.Combine would
            ' otherwise treat the name as rooted and discard the folder: "C:\Drop" with
            ' "/Prefs/a.plist" gives "C:\Drop\Prefs\a.plist".
            Dim destinationPath As String = IO.Path.Combine(containingFolder, lines(i + 1).Replace("/", "\").TrimStart(CChar("\")))
            Dim destinationFolder As String = IO.Path.GetDirectoryName(destinationPath)
            Try
                ' Relative names such as "..\x" resolve outside the drop folder and are skipped
                ' here before any folder is created.
                If Not isPathInsideFolder(destinationPath, containingFolder) Then
                    copiedWithNoErrors = False
                    Continue For
                End If
                If Not IO.Directory.Exists(destinationFolder) Then
                    IO.Directory.CreateDirectory(destinationFolder)

                End If
                If IO.File.Exists(destinationPath) Then
                    If MsgBox(My.Resources.LocalizedResources.txtFileExistsAtPath & ": " & ControlChars.NewLine _
                        & destinationPath & ControlChars.NewLine & ControlChars.NewLine _
                        & My.Resources.LocalizedResources.txtFileExistsAtPathOverwriteFile, MsgBoxStyle.OkCancel, My.Resources.LocalizedResources.txtFileExistsAtPathOverwriteExisting) = MsgBoxResult.Ok Then
                        IO.File.Copy(sourceLibraryPath, destinationPath, True)
                    Else
                        ' Cancel ends the whole copy at once, skipping the error message and the
                        ' shell notification below.
                        Return
                    End If
                Else
                    IO.File.Copy(sourceLibraryPath, destinationPath)
                End If

            Catch ex As Exception
                copiedWithNoErrors = False
            End Try
        Next

        If Not copiedWithNoErrors Then
            MsgBox(My.Resources.LocalizedResources.txtErrorCopyingOneOrMoreFiles)
        End If
        SHChangeNotify(&H8000000, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Both paths are made absolute, and the folder gets exactly one trailing separator, so
    ''' "C:\Drop2\x" doesn't count as inside "C:\Drop"; the comparison ignores case.
    ''' </summary>
    Private Shared Function isPathInsideFolder(ByVal path As String, ByVal folder As String) As Boolean
        Dim fullFolder As String = IO.Path.GetFullPath(folder).TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        Dim fullPath As String = IO.Path.GetFullPath(path)
        Return fullPath.StartsWith(fullFolder, StringComparison.OrdinalIgnoreCase)
    End Function

End Class
