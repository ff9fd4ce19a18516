' Reads the SMS database of the active phone backup and shows it as a list of conversations plus a
' message view drawn as speech bubbles. On construction, and again whenever the selected backup
' changes, the grids are emptied and the database is parsed. Message pieces are read first and
' attached to each message row, and the messages are sorted by date. Conversations are then built
' from group members and chats, each message is routed into one, and the conversations are sorted
' by message count. Selecting a conversation binds its messages to the bubble grid, and the button
' exports that conversation to a text file.
Option Compare Text

Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Data.SQLite
Imports MPCrashReporter
Imports PhoneToPC.My.Resources

''' <summary>
''' The four lists in the parse region hold the state of the last loaded backup, and each reload
''' replaces all of them.
''' </summary>
Public Class SMSBackupExplorer

    '---device backup handling---
	Private WithEvents deviceBackupsInstance As DeviceBackups


#Region "backup selection handling"
    ''' <summary>
    ''' InitializeComponent must run before loadSMSBackups, because loading sets the grids'
    ''' DataSource.
    ''' </summary>
    Public Sub New()
        LogViewer.LogEvent("Initializing Backup Explorer...")
        InitializeComponent()
        loadSMSBackups(DeviceBackups.currentlyActiveBackup)
    End Sub
    ''' <summary>
    ''' Assigning the WithEvents field is what hooks backupSelectionChanged to the backup list's
    ''' change event.
    ''' </summary>
    Private Sub SMSBackupExplorer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        deviceBackupsInstance = DeviceBackups.commonInstance
    End Sub

    ''' <summary>
    ''' The grids are emptied first so that a failed parse leaves empty grids rather than the
    ''' previous backup's data.
    ''' </summary>
    Private Sub loadSMSBackups(ByRef ibal As iPhoneBackupAppList)
        'set everything to empty in case something goes to hell on us.
        dg_Contact.DataSource = New List(Of SMSGroup)
        dg_SMSDisplay.DataSource = New List(Of SMSMessageItem)

        Dim smsDBPath As String = CStr(DeviceBackups.realSystemFilePathFromVirtualFile("/Library/SMS/sms.db", ibal))
        ' A missing database, or a failure while reading the message or group_member tables, ends
        ' up here and is only logged; failures inside the pieces, attachment and chat readers are
        ' caught and logged by those readers themselves.
        Try
            parseSMSDatabase(smsDBPath)
        Catch ex As Exception
            LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Error, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads from whichever backup is now active, discarding the previous lists.
    ''' </summary>
    Private Sub backupSelectionChanged() Handles deviceBackupsInstance.selectedBackupChanged
        'Update everything
        loadSMSBackups(DeviceBackups.currentlyActiveBackup)
    End Sub
#End Region

#Region "parse database"
    ''' <summary>
    ''' Filled in date order by parseSMSDatabase; parseMsgGroups relies on that order when it adds
    ''' messages to groups.
    ''' </summary>
    Dim _smsList As List(Of SMSMessageItem)
    Dim _groupList As List(Of SMSGroup)
    Dim _madridAttachmentList As List(Of SMSMadridAttachmentItem)
    Dim _madridChatList As List(Of SMSMadridChatItem)

    ''' <summary>
    ''' Sorting _smsList before calling parseMsgGroups makes each group's children arrive in date
    ''' order, because messages are added in list order.
    ''' </summary>
    Public Sub parseSMSDatabase(ByVal smsDBPath As String)
        If smsDBPath Is Nothing Then
            Throw New ApplicationException("SMS Database cannot be nothing.")
        End If
        If Not File.Exists(smsDBPath) Then
            Throw New ApplicationException("SMS Database not found.")
        End If

        ' The pieces are read once up front and matched to messages by message_id below; a failed
        ' read yields a partial or empty list rather than an exception.
        Dim pieces As List(Of SMSMessagePiece) = parseMsgPieces(smsDBPath)

        Dim conn As SQLiteConnection = Nothing
        ' conn starts as Nothing and is passed along with the table name; the Finally below closes
        ' it together with the reader.
        Dim reader As SQLiteDataReader = sqliteDBParser.loadSQLiteReader(smsDBPath, "message", conn)
        _smsList = New List(Of SMSMessageItem)
        Try
            While reader.Read()
                Dim msg As New SMSMessageItem()
                msg._flags = sqliteDBParser.polishSQLUInt(reader("flags"))
                Dim rowID As UInteger = CUInt(reader("ROWID"))
                msg._groupID = CUInt(reader("group_id"))
                msg._message = sqliteDBParser.polishSQLStr(reader("text"))
                msg._contactAddress = sqliteDBParser.polishSQLStr(reader("address"))
                ' An SMS row (one with an address) holds Unix time; an iMessage row, seconds from 2001.
                If msg._contactAddress Is Nothing Then
                    msg._date = sqliteDBParser.polishSQLDate(reader("date")).ToLocalTime()
                Else
                    msg._date = sqliteDBParser.polishSQLDateFrom1970(reader("date")).ToLocalTime()
                End If
                msg.MadridRoomName = sqliteDBParser.polishSQLStr(reader("madrid_roomname"))
                msg.MadridFlags = sqliteDBParser.polishSQLUInt(reader("madrid_flags"))
                msg.UIFlags = CUInt(reader("UIFlags"))

                ' A row with no address is marked as iMessage. If reading madrid_handle fails, the
                ' address stays Nothing and parseMsgGroups then routes the message by group_id.
                If msg._contactAddress Is Nothing Then
                    msg.IsIMessage = True
                    Try
                        msg._contactAddress = sqliteDBParser.polishSQLStr(reader("madrid_handle"))
                    Catch ex As Exception
                    End Try
                End If

                ' Each message scans the whole pieces list, so the cost grows with messages ×
                ' pieces. _pieces stays Nothing for a message that has no pieces.
                For Each piece As SMSMessagePiece In pieces
                    If piece.messageID = rowID Then
                        If msg._pieces Is Nothing Then
                            msg._pieces = New List(Of SMSMessagePiece)
                        End If
                        msg._pieces.Add(piece)
                    End If
                Next

                _smsList.Add(msg)
            End While
        Finally
            reader.Close()
            conn.Close()
        End Try

        ' The order is ascending by date. List.Sort is not stable, so messages with equal dates
        ' may swap places.
        _smsList.Sort(New Comparison(Of SMSMessageItem)(AddressOf compareMsgsByDate))
        parseMsgGroups(smsDBPath)
    End Sub

    ''' <summary>
    ''' Errors are logged and swallowed, and whatever was read before the failure is returned.
    ''' </summary>
    Private Function parseMsgPieces(ByVal smsDBPath As String) As List(Of SMSMessagePiece)
        Dim pieces As New List(Of SMSMessagePiece)
        Dim conn As SQLiteConnection = Nothing
        Dim reader As SQLiteDataReader = Nothing
        Try
            LogViewer.LogEvent("Parsing message pieces")
            reader = sqliteDBParser.loadSQLiteReader(smsDBPath, "msg_pieces", conn)
            While reader.Read()
                Dim piece As New SMSMessagePiece()
                piece.messageID = CUInt(reader("message_id"))
                piece.contentLoc = sqliteDBParser.polishSQLStr(reader("content_loc"))
                piece.type = sqliteDBParser.polishSQLStr(reader("content_type"))
                piece.data = sqliteDBParser.polishSQLData(reader("data"))
                pieces.Add(piece)
            End While
            LogViewer.LogEvent("done")
        Catch ex As Exception
            LogViewer.LogEvent("Error parsing pieces: " + ex.ToString())
        Finally
            If reader IsNot Nothing Then reader.Close()
            If conn IsNot Nothing Then conn.Close()
        End Try
        Return pieces
    End Function

    ''' <summary>
    ''' Produces the attachment rows; the dates go through the same polishSQLDate conversion used
    ''' for iMessage dates.
    ''' </summary>
    Private Function parseMadridAttachment(ByVal smsDBPath As String) As List(Of SMSMadridAttachmentItem)
        Dim attachments As New List(Of SMSMadridAttachmentItem)
        Dim conn As SQLiteConnection = Nothing
        Dim reader As SQLiteDataReader = Nothing
        Try
            LogViewer.LogEvent("Parsing Madrid Attachments")
            reader = sqliteDBParser.loadSQLiteReader(smsDBPath, "madrid_attachment", conn)
            While reader.Read()
                Dim attachment As New SMSMadridAttachmentItem()
                attachment.attachmentGUID = sqliteDBParser.polishSQLStr(reader("attachment_guid"))
                attachment.createdDate = sqliteDBParser.polishSQLDate(reader("created_date"))
                attachment.fileName = sqliteDBParser.polishSQLStr(reader("filename"))
                attachment.mimeType = sqliteDBParser.polishSQLStr(reader("mime_type"))
                attachments.Add(attachment)
            End While
            LogViewer.LogEvent("done")
        Catch ex As Exception
            LogViewer.LogEvent("Error parsing madrid attachments: " + ex.ToString())
        Finally
            If reader IsNot Nothing Then reader.Close()
            If conn IsNot Nothing Then conn.Close()
        End Try
        Return attachments
    End Function

    ''' <summary>
    ''' Builds one item per madrid_chat row; each item later becomes its own conversation group.
    ''' </summary>
    Private Function parseMadridChat(ByVal smsDBPath As String) As List(Of SMSMadridChatItem)
        Dim chats As New List(Of SMSMadridChatItem)
        Dim conn As SQLiteConnection = Nothing
        Dim reader As SQLiteDataReader = Nothing
        Try
            LogViewer.LogEvent("parsing madrid chats")
            reader = sqliteDBParser.loadSQLiteReader(smsDBPath, "madrid_chat", conn)
            While reader.Read()
                Dim chat As New SMSMadridChatItem()
                chat.chatIdentifier = sqliteDBParser.polishSQLStr(reader("chat_identifier"))
                chat.roomName = sqliteDBParser.polishSQLStr(reader("room_name"))
                Dim participants As Byte() = sqliteDBParser.polishSQLData(reader("participants"))
                chats.Add(chat)
                LogViewer.LogEvent("done.")
            End While
        Catch ex As Exception
            LogViewer.LogEvent("Error parsing madrid chats: " + ex.ToString())
        Finally
            If reader IsNot Nothing Then reader.Close()
            If conn IsNot Nothing Then conn.Close()
        End Try
        Return chats
    End Function

    ''' <summary>
    ''' The group_member read is not wrapped in a Try, so its failures propagate to loadSMSBackups.
    ''' Attachments and chats are read first so that their groups can join the list.
    ''' </summary>
    Private Function parseMsgGroups(ByVal smsDBPath As String) As List(Of SMSGroup)
        _madridAttachmentList = parseMadridAttachment(smsDBPath)
        _madridChatList = parseMadridChat(smsDBPath)
        _groupList = New List(Of SMSGroup)

        Dim conn As SQLiteConnection = Nothing
        Dim reader As SQLiteDataReader = sqliteDBParser.loadSQLiteReader(smsDBPath, "group_member", conn)
        While reader.Read()
            Dim memberGroup As New SMSGroup()
            ' The group ID is kept as a string so that it can be matched against
            ' CStr(msg._groupID) keys in the dictionary below.
            memberGroup._ID = CStr(reader("group_id"))
            memberGroup._contactAddress = CStr(reader("address"))
            _groupList.Add(memberGroup)
        End While
        reader.Close()
        conn.Close()

        ' Each chat becomes a group of its own. Chat-room iMessages reach one of these only if its
        ' ID equals the message's MadridRoomName.
        For Each chat As SMSMadridChatItem In _madridChatList
            Dim chatGroup As New SMSGroup()
            chatGroup._madridChat = chat
            _groupList.Add(chatGroup)
        Next

        ' Only the first group with a given ID is indexed. For example, two group_member rows with
        ' group_id 5 give two groups, but only the first gets messages through this dictionary.
        ' The Dictionary compares keys case-sensitively, unaffected by Option Compare Text.
        Dim groupsByID As New Dictionary(Of String, SMSGroup)
        For Each grp As SMSGroup In _groupList
            If Not groupsByID.ContainsKey(grp.ID) Then
                groupsByID.Add(grp.ID, grp)
            End If
        Next

        ' Chat-room iMessages go by room name, other iMessages by address (or by group_id when the
        ' address is Nothing), and SMS by group_id. A message whose key is missing is left out of
        ' this pass.
        For Each msg As SMSMessageItem In _smsList
            If msg.IsIMessage Then
                If msg.IsChatRoomMessage Then
                    If groupsByID.ContainsKey(msg.MadridRoomName) Then
                        groupsByID(msg.MadridRoomName).children.Add(msg)
                    End If
                Else
                    If msg._contactAddress IsNot Nothing Then
                        If groupsByID.ContainsKey(msg._contactAddress) Then
                            groupsByID(msg._contactAddress).children.Add(msg)
                        End If
                    Else
                        If groupsByID.ContainsKey(CStr(msg._groupID)) Then
                            groupsByID(CStr(msg._groupID)).children.Add(msg)
                        End If
                    End If
                End If
            Else
                If groupsByID.ContainsKey(CStr(msg._groupID)) Then
                    groupsByID(CStr(msg._groupID)).children.Add(msg)
                End If
            End If
        Next

        ' Ordering by descending message count puts the busiest conversations first and also
        ' decides which group the group-0 pass below finds first.
        _groupList.Sort(New Comparison(Of SMSGroup)(AddressOf compareGroupCounts))

        ' Messages with group_id 0 join the first group, in count order, whose address matches;
        ' Option Compare Text makes that match case-insensitive. Otherwise a new group is appended
        ' after the sorted ones. A group that gets messages from both passes can hold this pass's
        ' messages after the earlier ones, whatever their dates.
        For Each msg As SMSMessageItem In _smsList
            If msg._groupID = 0 Then
                Dim found As Boolean = False
                For Each grp As SMSGroup In _groupList
                    If grp._contactAddress = msg._contactAddress Then
                        found = True
                        grp.children.Add(msg)
                        Exit For
                    End If
                Next
                If Not found Then
                    Dim newGroup As New SMSGroup()
                    newGroup.children.Add(msg)
                    newGroup._contactAddress = msg._contactAddress
                    newGroup._contactName = msg._contactName
                    _groupList.Add(newGroup)
                End If
            End If
        Next

        ' Binding here is what fills the contact grid; the caller does not bind the result itself.
        dg_Contact.DataSource = _groupList
        Return _groupList
    End Function

    ''' <summary>
    ''' Only the message column is custom-painted. The header row paints its content and leaves
    ''' Handled False, so the grid still draws it normally.
    ''' </summary>
    Private Sub dg_SMSDisplay_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dg_SMSDisplay.CellPainting
        'handle special cases
        If col_SMSMessage.Index = e.ColumnIndex And e.RowIndex < 0 Then
            e.PaintContent(e.ClipBounds)
            e.Handled = False
        ElseIf col_SMSMessage.Index = e.ColumnIndex And e.RowIndex >= 0 Then
            'make the rows the correct size
            Dim sz As SizeF = e.Graphics.MeasureString(CStr(e.Value), e.CellStyle.Font, 250)
            ' The row only ever grows. The text is measured at the 250-pixel bubble width, and 50
            ' pixels are added for padding and the date line; text measuring 40 px high makes the
            ' row at least 90 high.
            If dg_SMSDisplay.Rows(e.RowIndex).Height < sz.Height + 50 Then
                dg_SMSDisplay.Rows(e.RowIndex).Height = CInt(sz.Height + 50)
                e.Handled = False
            End If

            'paint our background
            e.PaintBackground(e.ClipBounds, False)
            ' The bubble is 250 pixels wide and centred in the cell: a 600-wide cell at X 0 gives
            ' a bubble from 175 to 425. Its height leaves 35 pixels for the margins and the date
            ' line beneath.
            Dim contentClipRect As New Rectangle(CInt(e.CellBounds.X + e.CellBounds.Width / 2 - 125), e.CellBounds.Y + 15, 250, e.CellBounds.Height - 35)
            Dim dateStringRectangle As New Rectangle(CInt(e.CellBounds.X + e.CellBounds.Width / 2 - 125), e.CellBounds.Y + e.CellBounds.Height - 18, 250, 25)

            ' A cell under 35 pixels high leaves no room for a bubble, so painting stops after the
            ' background.
            If contentClipRect.Height < 0 Then
                Return
            End If

            Dim clipRect As New Rectangle(e.CellBounds.X + 1, e.CellBounds.Y + 1, e.CellBounds.Width - 4, e.CellBounds.Height - 4)
            Dim bkBrush As New SolidBrush(e.CellStyle.BackColor)
            Dim frcBrush As New SolidBrush(dg_Contact.GridColor)
            Dim frcPen As New Pen(frcBrush)
            Try
                e.Graphics.FillRectangle(bkBrush, e.CellBounds)
                ' The text is inset 5 pixels on each side of the bubble.
                Dim rect As New Rectangle(contentClipRect.X + 5, contentClipRect.Y + 5, contentClipRect.Width - 10, contentClipRect.Height - 10)
                Dim drv As SMSMessageItem = CType(dg_SMSDisplay.Rows.Item(e.RowIndex).DataBoundItem, SMSMessageItem)
                Dim messageBrush As Brush = Brushes.LightGray
                Dim messagePrn As Pen = Pens.LightGray
                ' Outgoing messages are gray and others light green; the same flag picks the
                ' triangle side and, below, the text alignment.
                If Not drv.OutgoingMessage Then
                    messageBrush = Brushes.LightGreen
                    messagePrn = Pens.LightGreen
                End If

                DataGridViewImageAndTextCell.DrawRoundedRectangle(e.Graphics, contentClipRect, 30, messagePrn)
                DataGridViewImageAndTextCell.FillRoundedRectangle(e.Graphics, contentClipRect, 30, messageBrush)
                DataGridViewImageAndTextCell.DrawSpeechTriangle(e.Graphics, contentClipRect, 30, messagePrn, messageBrush, Not drv.OutgoingMessage)

                Dim fmt As StringFormat = StringFormat.GenericDefault
                If drv.OutgoingMessage Then
                    fmt.Alignment = StringAlignment.Near
                Else
                    fmt.Alignment = StringAlignment.Far
                End If

                e.Graphics.DrawString(CStr(e.Value), e.CellStyle.Font, Brushes.Black, rect, fmt)

                'date string
                Dim dateStr As String = drv._date.ToShortDateString() + " - " + drv._date.ToShortTimeString()
                Using smallFont As New Font(e.CellStyle.Font, FontStyle.Italic)
                    e.Graphics.DrawString(dateStr, smallFont, Brushes.Gray, dateStringRectangle, fmt)
                End Using

                ' Marking the cell handled stops the grid's default painting from drawing over the
                ' bubble.
                e.Handled = True
            Finally
                frcPen.Dispose()
                frcBrush.Dispose()
                bkBrush.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The selected group's own children list is bound, so the message grid shows that same list,
    ''' with the group's name as the column header.
    ''' </summary>
    Private Sub dg_Contact_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg_Contact.SelectionChanged
        If dg_Contact.SelectedRows.Count <= 0 Then
            Return
        End If

        Dim newVal As SMSGroup = CType(dg_Contact.SelectedRows.Item(0).DataBoundItem, SMSGroup)
        dg_SMSDisplay.DataSource = newVal.children
        dg_SMSDisplay.Columns("col_SMSMessage").HeaderText = CStr(newVal.Name)
    End Sub

    ''' <summary>
    ''' Nothing is written when no conversation is selected or the dialog is cancelled, and
    ''' OverwritePrompt asks before replacing an existing file.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		If dg_Contact.SelectedRows.Count <= 0 Then
			MsgBox(LocalizedResources.txtBackupsSMSErrMsgNoConversationSelected)
			Return
		End If

		'raise a file selection dialog
		Dim fileSelector As New SaveFileDialog()
		fileSelector.DefaultExt = ".txt"
		fileSelector.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
		fileSelector.Filter = "TXT Files|*.txt|All Files|*.*"
		fileSelector.OverwritePrompt = True

		'make sure we got OK 
		If fileSelector.ShowDialog(P2PMainView.commonInstance) <> DialogResult.OK Then
			Return
		End If

		Dim selectedComp As SMSGroup = CType(dg_Contact.SelectedRows.Item(0).DataBoundItem, SMSGroup)

		'a file that cannot be written, e.g. in a folder without write access, is reported
		Dim output As System.IO.StreamWriter = Nothing
		Try
			output = New System.IO.StreamWriter(fileSelector.FileName)
		Catch ex As Exception
			MsgBox(ex.Message)
			Return
		End Try
		output.WriteLine(LocalizedResources.txtBackupsSMSConversationWith + ": " + selectedComp.Name + vbCrLf)
		' Each line reads "sender: date - time:  message", in the group's children order.
		For Each msg As SMSMessageItem In selectedComp.children
			Dim senderName As String
			If msg.OutgoingMessage Then
				senderName = CStr(selectedComp.Name + ": ")
			Else
				senderName = LocalizedResources.txtBackupsSMSYou + ": "
			End If

			output.WriteLine(senderName + msg._date.ToShortDateString + " - " + msg._date.ToShortTimeString + ":  " + msg.Message)
		Next
		output.Close()
	End Sub

    ''' <summary>
    ''' Gives the ascending date order used to sort _smsList.
    ''' </summary>
    Private Shared Function compareMsgsByDate(ByVal p1 As SMSMessageItem, ByVal p2 As SMSMessageItem) As Integer
        Return p1._date.CompareTo(p2._date)
    End Function
    ''' <summary>
    ''' p2 is compared with p1, so larger groups come first: counts 3 and 10 sort as 10, then 3.
    ''' </summary>
    Private Shared Function compareGroupCounts(ByVal p1 As SMSGroup, ByVal p2 As SMSGroup) As Integer
        Return p2.children.Count.CompareTo(p1.children.Count)
    End Function

#End Region

End Class
