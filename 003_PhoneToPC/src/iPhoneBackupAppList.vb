''' <summary>
''' Holds the data for browsing a backup's apps: an app list with its system files, an app paired
''' with its folder, and a tree of virtual folders and files whose full path comes from walking up
''' the parent links.
''' </summary>
Public Class iPhoneBackupAppList
    Public systemApp As iphonebackupbrowser.iPhoneBackupApp
    Public systemFiles As iphonebackupbrowser.iPhoneBackupFile()
    Public appList As iphonebackupbrowser.iPhoneBackupApp()
    Public dirPath As String

End Class

Public Class BackupAppItemAndPath
    Public appItem As iphonebackupbrowser.iPhoneBackupApp
    Public dirPath As String
    Public rootVirtualFileNode As iPhoneBackupVirtualFileFolder
    Public currentVirtualFileNode As iPhoneBackupVirtualFileFolder
End Class

Public Class iPhoneBackupVirtualFileFolder
    Public name As String
    Public parent As iPhoneBackupVirtualFileFolder
    Public contents As List(Of iPhoneBackupVirtualFileFolder)
    Public fileInfo As iphonebackupbrowser.iPhoneBackupFile
    Public isDirectory As Boolean

    ''' <summary>
    ''' A file node leaves contents as Nothing, so callers must check isDirectory before touching
    ''' contents.
    ''' </summary>
    Public Sub New(ByVal thisName As String, ByRef parentFolder As iPhoneBackupVirtualFileFolder, ByRef thisFileInfo As iphonebackupbrowser.iPhoneBackupFile)
        name = thisName
        parent = parentFolder
        fileInfo = thisFileInfo
        isDirectory = False
    End Sub

    ''' <summary>
    ''' A directory node starts with an empty contents list, ready to hold children.
    ''' </summary>
    Public Sub New(ByVal thisName As String, ByRef parentFolder As iPhoneBackupVirtualFileFolder)
        name = thisName
        parent = parentFolder
        contents = New List(Of iPhoneBackupVirtualFileFolder)
        isDirectory = True
    End Sub


    Public ReadOnly Property FullPath() As String
        Get
            Dim path As String
            path = name
            Dim tempParent As iPhoneBackupVirtualFileFolder
            tempParent = Me
            ' Walks up to the root, adding each ancestor's name and "/" to the front; for example,
            ' file c in folder b under root a gives a/b/c, and the root's own name is included.
            Do While tempParent.parent IsNot Nothing
                path = tempParent.parent.name & "/" & path
                tempParent = tempParent.parent
            Loop
            Return path
        End Get
    End Property
End Class
