' Wraps a backup directory path for a combo box, keeping it in Tag and displaying the name
' DeviceBackups.commonInstance derives from it.
Imports iphonebackupbrowser

Public Class ComboBoxBackupItem
    Public Tag As String
    Public rootNode As TreeNode
    Public backupInfo As iphonebackupbrowser.iPhoneBackup


    Public Sub New(ByRef thisBackupDirectory As String)
        Tag = thisBackupDirectory
    End Sub

    Public Overrides Function ToString() As String
        Return DeviceBackups.commonInstance.nameOfBackupDirectory(Tag)
    End Function
End Class
