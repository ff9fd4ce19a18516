Option Compare Text

Imports System.Data.SQLite
Imports System.IO
Imports MPCrashReporter
Imports System
Imports IDeviceLibrary

Public Class NotesBackupExplorer

	Private WithEvents deviceBackupsInstance As DeviceBackups

    Private _noteList As List(Of NoteBackupItem)

	Public Sub New()
		LogViewer.LogEvent("Initializing notes explorer...")
		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		'load datagridview with empty list to avoid databind problems
		dg_Documents.DataSource = New List(Of NoteBackupItem)

		loadNotesForBackup(DeviceBackups.currentlyActiveBackup)
	End Sub

	'Load notes from the specified backup into the data grid view.
	'Must be called on the main UI thread.
	Private Sub loadNotesForBackup(ByRef ibal As iPhoneBackupAppList)
		'Clear the web view etc
		lbl_DateCreated.Text = ""
		lbl_DateModified.Text = ""
		dg_Documents.DataSource = New List(Of NoteBackupItem)
		WebBrowser1.Navigate("")

		'Locate and parse notes files. Prefer the new database but fall back on older ones.
		Try
			Dim notesDBPath As String = DeviceBackups.realSystemFilePathFromVirtualFile("/Library/Notes/notes.sqlite", ibal)
			If Not notesDBPath Is Nothing Then
				'The file exists so parse it
				parseNotesDB(notesDBPath)
			Else
				'Try for an older path
				notesDBPath = DeviceBackups.realSystemFilePathFromVirtualFile("/Library/Notes/notes.db", ibal)
				parseOldNotesDB(notesDBPath)
			End If
		Catch ex As Exception
			LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, ex.ToString)
		End Try
	End Sub

    Private Sub backupSelectionChanged() Handles deviceBackupsInstance.selectedBackupChanged
        loadNotesForBackup(DeviceBackups.currentlyActiveBackup)
    End Sub

    Public Sub parseOldNotesDB(ByVal notesDBPath As String)
        If notesDBPath Is Nothing Then
            Throw New ApplicationException("The notes database cannot be nothing.")
        End If

        If IO.File.Exists(notesDBPath) = False Then
            Throw New ApplicationException("The notes database could not be found: " + notesDBPath.ToString())
        End If

        Dim tempNoteBodiesReader As SQLiteDataReader

        'open the notes database
        Dim sqlDBconn As SQLiteConnection = Nothing
        tempNoteBodiesReader = sqliteDBParser.loadSQLiteReader(notesDBPath, "note_bodies", sqlDBconn)

        'build dictionary of note bodies and the note they belong to
        Dim notesBodyDict As New Dictionary(Of UInt32, String)

        Try
            While tempNoteBodiesReader.Read()
                Dim noteid As UInt32 = tempNoteBodiesReader("note_id")
                Dim noteData As String = tempNoteBodiesReader("data")
                notesBodyDict.Add(noteid, noteData)
            End While
        Finally
            tempNoteBodiesReader.Close()
            sqlDBconn.Close()
        End Try

        'open the notes database
        Dim readerNotesTable As sqliteDataReader = sqliteDBParser.loadSQLiteReader(notesDBPath, "Note", sqlDBconn)

        'set up the note objects
        Dim itemList As New List(Of NoteBackupItem)

        'get column indexies to speed up parsing
        Dim dateCreatedColIndex As Integer = colIndexForName("creation_date", readerNotesTable)
        Dim dateModifiedColIndex As Integer = colIndexForName("modification_date", readerNotesTable)

        'read the rows into objects
        Try
            While readerNotesTable.Read()
                Dim newNote As NoteBackupItem = New NoteBackupItem
                newNote._title = readerNotesTable("title")
                Dim bodyID As UInt32 = CType(readerNotesTable("ROWID"), UInt32)
                newNote.body = notesBodyDict(bodyID)

                Dim unconvertedCreateDate As Double = readerNotesTable.GetDouble(dateCreatedColIndex)
                Dim unconvertedModifiedDate As Double = readerNotesTable.GetDouble(dateModifiedColIndex)
                newNote.dateCreated = sqliteDBParser.polishSQLDate(unconvertedCreateDate)
                newNote.dateModified = sqliteDBParser.polishSQLDate(unconvertedModifiedDate)

                itemList.Add(newNote)
            End While
        Finally
            readerNotesTable.Close()
            sqlDBconn.Close()
        End Try

        'Add the collection to the datagrid
        _noteList = itemList
        dg_Documents.DataSource = itemList

        If itemList.Count > 0 Then
            dg_Documents.Rows(0).Selected = True
        End If
    End Sub

	''' <summary>
	''' Given a path to a notes database, parse it and load the documents into the data grid view.
	''' </summary>
	''' <param name="notesDBPath"></param>
	''' <remarks></remarks>
	Public Sub parseNotesDB(ByVal notesDBPath As String)
		If notesDBPath Is Nothing Then
			Throw New ApplicationException("The notes database cannot be nothing.")
		End If

		If IO.File.Exists(notesDBPath) = False Then
			Throw New ApplicationException("The notes database could not be found: " + notesDBPath.ToString())
		End If

        Dim tempNoteBodiesReader As SQLiteDataReader

		'open the notes database
		Dim sqlDBconn As SQLiteConnection = Nothing
        tempNoteBodiesReader = sqliteDBParser.loadSQLiteReader(notesDBPath, "ZNOTEBODY", sqlDBconn)

		'build dictionary of note bodies and the note they belong to
		Dim notesBodyDict As New Dictionary(Of UInt32, String)

		Try
			While tempNoteBodiesReader.Read()
				Dim noteid As UInt32 = tempNoteBodiesReader("Z_PK")
				Dim noteData As String = tempNoteBodiesReader("ZCONTENT")
				notesBodyDict.Add(noteid, noteData)
			End While
		Finally
			tempNoteBodiesReader.Close()
			sqlDBconn.Close()
		End Try

        'open the notes database
        Dim readerNotesTable As sqliteDataReader = sqliteDBParser.loadSQLiteReader(notesDBPath, "ZNOTE", sqlDBconn)

        'set up the note objects
        Dim itemList As New List(Of NoteBackupItem)

        'get column indexies to speed up parsing
        Dim dateCreatedColIndex As Integer = colIndexForName("ZCREATIONDATE", readerNotesTable)
        Dim dateModifiedColIndex As Integer = colIndexForName("ZMODIFICATIONDATE", readerNotesTable)

        'read the rows into objects
        Try
            While readerNotesTable.Read()
                Dim newNote As NoteBackupItem = New NoteBackupItem
                newNote._title = readerNotesTable("ZTITLE")
                Dim bodyID As UInt32 = CType(readerNotesTable("ZBODY"), UInt32)
                newNote.body = notesBodyDict(bodyID)

                Dim unconvertedCreateDate As Double = readerNotesTable.GetDouble(dateCreatedColIndex)
                Dim unconvertedModifiedDate As Double = readerNotesTable.GetDouble(dateModifiedColIndex)
                newNote.dateCreated = sqliteDBParser.polishSQLDate(unconvertedCreateDate)
                newNote.dateModified = sqliteDBParser.polishSQLDate(unconvertedModifiedDate)

                itemList.Add(newNote)
            End While
        Finally
            readerNotesTable.Close()
            sqlDBconn.Close()
        End Try

        'Add the collection to the datagrid
        _noteList = itemList
        dg_Documents.DataSource = itemList

        If itemList.Count > 0 Then
            dg_Documents.Rows(0).Selected = True
        End If
    End Sub

    Private Sub dg_Documents_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg_Documents.SelectionChanged
		If dg_Documents.SelectedRows.Count = 0 Then
			Return
		End If

        Dim selectedRow As Integer = dg_Documents.SelectedRows(0).Index
        If Not _noteList Is Nothing Then
            displayNote(_noteList(selectedRow))
        End If
    End Sub

	Dim currentlyDisplayedNotePath As String

	Private Sub displayNote(ByRef thisNoteItem As PhoneToPC.NoteBackupItem)
		lbl_DateCreated.Text = My.Resources.LocalizedResources.txtBackupsNotesCreatedString + " " + thisNoteItem.dateCreated.ToShortDateString + " - " + thisNoteItem.dateCreated.ToShortTimeString
		lbl_DateModified.Text = My.Resources.LocalizedResources.txtBackupsNotesModifiedString + " " + thisNoteItem.dateModified.ToShortDateString + " - " + thisNoteItem.dateModified.ToShortTimeString

		'display the body
		Dim path As String = IO.Path.GetTempFileName
		Dim fullTempPath As String = path + ".html"

		Dim fileCounter As Integer = 0
		While IO.File.Exists(fullTempPath)
			fileCounter += 1
			fullTempPath = path + fileCounter.ToString + ".html"
		End While
		'the empty file GetTempFileName made is not used
		IO.File.Delete(path)

		IO.File.AppendAllText(fullTempPath, "<html><body><p>", System.Text.Encoding.Unicode)
		IO.File.AppendAllText(fullTempPath, thisNoteItem.body, System.Text.Encoding.Unicode)
		IO.File.AppendAllText(fullTempPath, "</p></html></body>", System.Text.Encoding.Unicode)
		WebBrowser1.Navigate(New Uri(fullTempPath))

		'the page of the note shown before is no longer used
		If currentlyDisplayedNotePath IsNot Nothing Then IO.File.Delete(currentlyDisplayedNotePath)
		currentlyDisplayedNotePath = fullTempPath
		btn_ExportTxt.Enabled = True
	End Sub

    Private Function colIndexForName(ByVal colName As String, ByRef sqlReader As SQLiteDataReader) As Integer
        For colIndex As Integer = 0 To sqlReader.FieldCount - 1
            Dim currentColName As String = sqlReader.GetName(colIndex)

            If currentColName = colName Then
                Return colIndex
            End If
        Next
        Return -1
    End Function

    Private Sub btn_ExportTxt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ExportTxt.Click
        If currentlyDisplayedNotePath Is Nothing Then
            Return
        End If

        If IO.File.Exists(currentlyDisplayedNotePath) = False Then
            Return
        End If

		'Get destination
		Dim sd As New SaveFileDialog
		sd.DefaultExt = ".html"
		sd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
		sd.Filter = "HTML Files|*.html;*.htm|All Files|*.*"
		sd.OverwritePrompt = True
		If sd.ShowDialog(P2PMainView.commonInstance) <> Windows.Forms.DialogResult.OK Then
			'user cancelled
			Return
		End If

		Try
			File.Copy(currentlyDisplayedNotePath, sd.FileName, True)
		Catch ex As Exception
			MsgBox(My.Resources.LocalizedResources.txtBackupsNotesErrorExportingMessage + vbCrLf + vbCrLf + vbCrLf + ex.ToString)
		End Try

	End Sub

	Private Sub NotesBackupExplorer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		deviceBackupsInstance = DeviceBackups.commonInstance
	End Sub
End Class
