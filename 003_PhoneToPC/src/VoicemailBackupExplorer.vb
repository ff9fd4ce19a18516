' Lists the voicemails recorded in a device backup's voicemail SQLite database in a grid, plays a
' chosen recording through the shared preview panel, and exports recordings by drag and drop. Rows
' are loaded when the form is built and again whenever the DeviceBackups object stored at Load
' raises selectedBackupChanged. Playback, dragging and column sorting all work on the same List(Of
' VoicemailItem) bound as the grid's DataSource. A drag writes a hidden list file, and
' ReadDragDropFile takes that file's lines and copies each recording next to it. Text comparison
' makes string "=" and Select Case checks here case-insensitive.
Option Compare Text
Imports System.Data.SQLite
Public Class VoicemailBackupExplorer
    ''' <summary>
    ''' Set to the form whose Load event ran most recently.
    ''' </summary>
    Public Shared commonInstance As VoicemailBackupExplorer
    ''' <summary>
    ''' Being WithEvents, the assignment in Load hooks selectedBackupChanged; until then backup
    ''' changes do not reload this grid.
    ''' </summary>
    Public WithEvents deviceBackupsInstance As DeviceBackups
    ''' <summary>
    ''' First line of every drag list file; ReadDragDropFile skips it and reads the pairs after it.
    ''' </summary>
    Public Const DragDropFileHeader As String = "VOICEMAIL BACKUP FILE COPY LIST"
    Public Sub New()
        MPCrashReporter.LogViewer.LogEvent("Initializing voicemail Explorer...")
        ' This call is required by the designer.
        InitializeComponent()
        ' Runs before Load, so the first fill comes from whichever backup is active at
        ' construction.
        loadVoicemailBackup(DeviceBackups.currentlyActiveBackup)
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' The grid is emptied first, so a backup without a voicemail database shows no rows rather
    ''' than the previous backup's rows.
    ''' </summary>
    Private Sub loadVoicemailBackup(ByRef ibal As iPhoneBackupAppList)
        Me.dg_Voicemail.DataSource = New List(Of VoicemailItem)
        Dim voicemailDBRealSystemPath As String = DeviceBackups.realSystemFilePathFromVirtualFile("Library/Voicemail/voicemail.db", ibal)

        Try
            parseVoiceMailBackup(voicemailDBRealSystemPath)
        Catch ex As Exception
            ' A missing database reaches here as the ApplicationException from
            ' parseVoiceMailBackup and is only logged at Info severity, not shown to the user.
            MPCrashReporter.LogViewer.LogEvent(MPCrashReporter.LogViewer.P2PSEVERITY.P2PSEVERITY_Info, ex.ToString)
        End Try
    End Sub
    Private Sub selectedBackupChanged() Handles deviceBackupsInstance.selectedBackupChanged
        loadVoicemailBackup(DeviceBackups.currentlyActiveBackup)
    End Sub
    Private Sub VoicemailBackupExplorer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        deviceBackupsInstance = DeviceBackups.commonInstance
        VoicemailBackupExplorer.commonInstance = Me
    End Sub
    ''' <summary>
    ''' Reads every row of the "voicemail" table into VoicemailItem objects and binds them. A read
    ''' error shows a message, but the rows read before it are still bound below.
    ''' </summary>
    Public Sub parseVoiceMailBackup(ByVal voicemailDBPath As String)
        If IO.File.Exists(voicemailDBPath) = False Then
            Throw New ApplicationException("Voicemail database was not found.")
        End If
        Dim listOfVoicemails As New List(Of VoicemailItem)
        Dim conn As SQLiteConnection = Nothing
        Dim sqlReader As SQLiteDataReader = Nothing
        Try
            sqlReader = sqliteDBParser.loadSQLiteReader(voicemailDBPath, "voicemail", conn)
            Do While sqlReader.Read
                Dim vItem As New VoicemailItem
                vItem.ROWID = CType(sqlReader("ROWID"), Integer)
                vItem._dateCreated = sqliteDBParser.polishSQLDateFrom1970(sqlReader("date"))
                vItem._senderPhoneNumber = VoicemailItem.formatPhoneNumber(sqliteDBParser.polishSQLStr(sqlReader("sender")))
                vItem._callbackPhoneNumber = VoicemailItem.formatPhoneNumber(sqliteDBParser.polishSQLStr(sqlReader("callback_num")))
                ' The duration column is taken as seconds, e.g. 75 becomes a TimeSpan of 00:01:15.
                vItem._durationInSeconds = TimeSpan.FromSeconds(sqlReader("duration"))
                vItem._expirationDate = sqliteDBParser.polishSQLDateFrom1970(sqlReader("expiration"))
                vItem._trashedDate = sqliteDBParser.polishSQLDateFrom1970(sqlReader("trashed_date"))
                vItem._flags = sqlReader("flags")
                listOfVoicemails.Add(vItem)
            Loop
        Catch ex As Exception
            MsgBox(My.Resources.LocalizedResources.txtBackupsVoicemailErrorParsingDB & vbCrLf & vbCrLf & ex.ToString)
        Finally
            ' The reader is closed before its connection, and each is closed only when it is not
            ' Nothing.
            If sqlReader IsNot Nothing Then sqlReader.Close()
            If conn IsNot Nothing Then conn.Close()
        End Try
        Me.dg_Voicemail.DataSource = listOfVoicemails
        Me.dg_Voicemail.Refresh()
    End Sub
    Private Sub dg_Voicemail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dg_Voicemail.KeyPress
        ' Keys.Enter and Keys.Return share the same code, so Enter or Space plays the selected
        ' row.
        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Return) Or e.KeyChar = ChrW(Keys.Space) Then
            activateSelectedRow()
        End If
    End Sub
    Private Sub dg_Voicemail_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg_Voicemail.CellDoubleClick
        activateSelectedRow()
    End Sub
    ''' <summary>
    ''' Marks the first selected row as now playing, clears that mark on every other item, copies
    ''' the row's recording to a temporary .amr file and shows it in the preview panel. Nothing
    ''' plays when no row is selected or no list is bound.
    ''' </summary>
    Private Sub activateSelectedRow()
        If dg_Voicemail.SelectedRows.Count <= 0 Then
            Return
        End If
        Dim list As List(Of VoicemailItem) = dg_Voicemail.DataSource
        If list Is Nothing Then
            Return
        End If
        For Each i As VoicemailItem In list
            i._nowPlaying = False
        Next
        ' Rebinding and refreshing redraw every row, so the mark on the previously playing item
        ' disappears before the new one is set.
        dg_Voicemail.DataSource = list
        dg_Voicemail.Refresh()
        Dim item As VoicemailItem = dg_Voicemail.SelectedRows(0).DataBoundItem
        item._nowPlaying = True
        dg_Voicemail.UpdateCellValue(0, dg_Voicemail.SelectedRows(0).Index)
        ' The recording is named by the row's ROWID, e.g. ROWID 42 gives
        ' "/Library/Voicemail/42.amr".
        Dim vmVirtualFilePath As String = "/Library/Voicemail/" & item.ROWID.ToString & ".amr"
        Dim vmRealFilePath As String = DeviceBackups.realSystemFilePathFromVirtualFile(vmVirtualFilePath)
        ' With no recording in the backup the method returns without playing, and the now-playing
        ' mark set above stays on this item.
        If vmRealFilePath Is Nothing Then
            Return
        End If
        ' GetTempFileName creates an empty file at the base path, which is deleted; the audio goes
        ' to a separate path with ".amr" added.
        Dim tempFilePath As String = IO.Path.GetTempFileName
        Dim tempPath As String = tempFilePath & ".amr"
        IO.File.Delete(tempFilePath)
        IO.File.Copy(vmRealFilePath, tempPath, True)
        PreviewPanel.SharedInstance.ShowPreview(tempPath)
        PreviewPanel.SharedInstance.Label1.Text = item.ContactName
        PreviewPanel.SharedInstance.Label2.Text = item.DateCreated
    End Sub
    ''' <summary>
    ''' Builds a drag list from the clicked row or the current selection and starts a Move drag that
    ''' carries only the list file. A double click also plays the row, and header clicks (row -1)
    ''' are ignored.
    ''' </summary>
    Private Sub dg_Voicemail_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dg_Voicemail.CellMouseDown
        Try
            If e.RowIndex < 0 Then Return
            If e.Clicks = 2 Then
                activateSelectedRow()
            End If
            If e.RowIndex < 0 Then Return
            Dim list As List(Of VoicemailItem) = dg_Voicemail.DataSource
            Dim listOfSelected As New List(Of VoicemailItem)
            ' A click on a selected row drags the whole selection; a click elsewhere drags just
            ' that row, e.g. with three rows selected, clicking a fourth drags only the fourth.
            If dg_Voicemail.Rows(e.RowIndex).Selected Then
                For Each row As DataGridViewRow In dg_Voicemail.SelectedRows
                    listOfSelected.Add(list(row.Index))
                Next
            Else
                listOfSelected.Add(list(e.RowIndex))
            End If

            Dim transferFiles As New Collections.ArrayList
            ' After the header, each recording adds two lines, its path on disk and then its
            ' target file name.
            Dim dragFile As String = DragDropFileHeader & vbCrLf
            For Each voicemailItem As VoicemailItem In listOfSelected
                Dim voicemailVirtualFilePath As String = "/Library/Voicemail/" & voicemailItem.ROWID.ToString & ".amr"
                Dim voicemailRealFilePath As String = DeviceBackups.realSystemFilePathFromVirtualFile(voicemailVirtualFilePath)
                ' A voicemail whose recording is not in the backup is left out.
                If voicemailRealFilePath Is Nothing Then Continue For
                dragFile &= voicemailRealFilePath & vbCrLf
                ' Hyphens stand in for colons and for the characters of the contact's name that file
                ' names cannot hold, such as "/"; "%d" drops the day's leading zero, e.g. "Anna -
                ' 2013-04-5 09-07.amr".
                Dim contactName As String = voicemailItem.ContactName
                For Each c As Char In New String(IO.Path.GetInvalidFileNameChars()) & "\"
                    contactName = contactName.Replace(c, "-"c)
                Next
                dragFile &= contactName & " - " & voicemailItem._dateCreated.ToString("yyyy-MM-%d HH-mm") & ".amr" & vbCrLf
            Next
            ' The list is the only file in the FileDrop data, so the drop target receives the list
            ' file instead of the recordings themselves.
            Dim tempFilePath As String = IO.Path.GetTempFileName
            Dim tempPath As String = tempFilePath & ".podtopc_file"
            IO.File.Delete(tempFilePath)
            IO.File.WriteAllText(tempPath, dragFile)
            IO.File.SetAttributes(tempPath, IO.FileAttributes.Hidden)
            transferFiles.Add(tempPath)
            Dim dragDropObj As New DataObject(DataFormats.FileDrop, transferFiles.ToArray(GetType(String)))
            ' DoDragDrop does not return until the drag ends.
            dg_Voicemail.DoDragDrop(dragDropObj, DragDropEffects.Move)
        Catch ex As Exception
            MPCrashReporter.LogViewer.LogEvent("Error selecting voicemail: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Unregistered users get the registration dialog and nothing is copied. Each copy goes to the
    ''' folder holding filePath, and the first failure shows a message and stops the remaining
    ''' copies.
    ''' </summary>
    Public Sub ReadDragDropFile(ByVal filePath As String, ByVal lines() As String)
        If My.Settings.isRegistered = False Then
            Dim showDlg As New DLG_RegisterNow
            showDlg.showWithoutTimer()
            Return
        End If
        Dim directoryPath As String = IO.Path.GetDirectoryName(filePath)
        For i As Integer = 1 To lines.Length - 1 Step 2
            Dim destinationFilePath As String = IO.Path.Combine(directoryPath, lines(i + 1))
            ' If Cancel is chosen the old file stays, the copy below then fails without
            ' overwriting, and the error message ends the loop.
            If IO.File.Exists(destinationFilePath) Then
                Dim dr As DialogResult = MessageBox.Show(My.Resources.LocalizedResources.txtFileExistsAtPath & ": " & destinationFilePath & vbCrLf & vbCrLf & My.Resources.LocalizedResources.txtFileExistsAtPathOverwriteFile, My.Resources.LocalizedResources.txtFileExistsAtPathOverwriteExisting, MessageBoxButtons.OKCancel)
                If dr = Windows.Forms.DialogResult.OK Then
                    Try
                        IO.File.Delete(destinationFilePath)
                    Catch ex As Exception
                        MsgBox(My.Resources.LocalizedResources.txtFileExistsAtPathErrorUnableToRemove)
                        Return
                    End Try
                End If
            End If
            Try
                IO.File.Copy(lines(i), destinationFilePath)
            Catch ex As Exception
                MsgBox(My.Resources.LocalizedResources.txtErrorCopyingFile & destinationFilePath)
                Return
            End Try
        Next
        ' Reached only after every pair was copied.
        DeviceBackups.SHChangeNotify(&H8000000, 0, 0, 0)
    End Sub
    ''' <summary>
    ''' The last column sorted by; it starts as Nothing and becomes column 0 on the first header
    ''' click.
    ''' </summary>
    Dim sortCol As DataGridViewColumn
    Dim sortAscending As Boolean = True
    Private Sub dg_Voicemail_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dg_Voicemail.ColumnHeaderMouseClick
        If sortCol Is Nothing Then
            sortCol = dg_Voicemail.Columns(0)
        End If
        Dim list As List(Of VoicemailItem) = dg_Voicemail.DataSource
        ' A second click on the same column reverses the list instead of sorting again, e.g. dates
        ' sorted oldest first become newest first.
        If sortCol.Index = e.ColumnIndex Then
            sortAscending = Not sortAscending
            list.Reverse()
            Me.dg_Voicemail.DataSource = list
            Me.dg_Voicemail.Refresh()
            Return
        End If
        sortAscending = True
        sortCol = dg_Voicemail.Columns(e.ColumnIndex)
        ' A column not listed returns without sorting, yet it becomes sortCol, so a second click
        ' on it reverses the current order.
        Select Case sortCol.DataPropertyName
            Case "DateCreated"
                list.Sort(Function(p1 As VoicemailItem, p2 As VoicemailItem) p1._dateCreated.CompareTo(p2._dateCreated))
            Case "SenderPhoneNumber"
                ' Phone numbers and contact names compare as strings through String.CompareTo,
                ' which Option Compare Text does not change.
                list.Sort(Function(p1 As VoicemailItem, p2 As VoicemailItem) p1.SenderPhoneNumber.CompareTo(p2.SenderPhoneNumber))
            Case "CallbackPhoneNumber"
                list.Sort(Function(p1 As VoicemailItem, p2 As VoicemailItem) p1.CallbackPhoneNumber.CompareTo(p2.CallbackPhoneNumber))
            Case "DurationInSeconds"
                list.Sort(Function(p1 As VoicemailItem, p2 As VoicemailItem) p1._durationInSeconds.CompareTo(p2._durationInSeconds))
            Case "ExpirationDate"
                list.Sort(Function(p1 As VoicemailItem, p2 As VoicemailItem) p1._expirationDate.CompareTo(p2._expirationDate))
            Case "TrashedDate"
                list.Sort(Function(p1 As VoicemailItem, p2 As VoicemailItem) p1._trashedDate.CompareTo(p2._trashedDate))
            Case "Flags"
                list.Sort(Function(p1 As VoicemailItem, p2 As VoicemailItem) p1.Flags.CompareTo(p2.Flags))
            Case "ContactName"
                list.Sort(Function(p1 As VoicemailItem, p2 As VoicemailItem) p1.ContactName.CompareTo(p2.ContactName))
            Case Else
                Return
        End Select
        Me.dg_Voicemail.DataSource = list
        Me.dg_Voicemail.Refresh()
    End Sub
End Class
