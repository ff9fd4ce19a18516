' Models messages read from a phone backup and the conversations that hold them. SMSMessageItem
' carries one message's text, contact, flag words and raw pieces. SMSGroup gathers such items
' under a contact address or, for iMessage chats, under an SMSMadridChatItem. Both resolve a
' display name the same way: an address-book lookup, then a formatted phone number, cached in
' _contactName after the first read.
Option Compare Text

Public Class SMSMessageItem
    Public _date As Date
    Public _contactAddress As String
    Public _contactName As String
    Public _message As String
    Public _groupID As UInt32
    Public _flags As UInt32
    Private _outgoingMessage As Boolean
    Private _isIMessage As Boolean = False
    Private _madridRoomName As String
    Private _madridFlags As UInt32 = 0
    Private _UIFlags As UInt32 = 0
    ''' <summary>
    ''' Not created here, so it stays Nothing until a caller assigns a list.
    ''' </summary>
    Public _pieces As List(Of SMSMessagePiece)

    Public ReadOnly Property Message() As String
        Get
            ' Only Nothing gets the bracketed localized placeholder; an empty string is returned
            ' as is.
            If _message Is Nothing Then
                Return "[" & My.Resources.LocalizedResources.txtBackupsSMSErrorMessageNotAvailable & "]"
            End If

            Return _message
        End Get
    End Property
    Public ReadOnly Property Sender() As String
        Get
            ' Resolution runs once. A missing address sets the unknown-contact text, and any
            ' stored name is returned at once, so the lookup below never sees Nothing and later
            ' address changes do not refresh the name.
            If _contactAddress Is Nothing Then
                _contactName = My.Resources.LocalizedResources.txtBackupsUnknownContactName
            End If
            If _contactName IsNot Nothing Then
                Return _contactName
            End If

            Dim ab As ABPerson = AddressBookBackupExplorer.abPersonWithPhoneNumber(_contactAddress)
            If ab IsNot Nothing Then
                _contactName = ab.Name()
            Else
                _contactName = VoicemailItem.formatPhoneNumber(_contactAddress)
            End If
            Return _contactName
        End Get
    End Property
    Public ReadOnly Property Owner() As String
        Get
            Return ""
        End Get
    End Property
    Public Property IsIMessage() As Boolean
        Get
            Return _isIMessage
        End Get
        Set(ByVal value As Boolean)
            _isIMessage = value
        End Set
    End Property
    Public Property MadridRoomName() As String
        Get
            Return _madridRoomName
        End Get
        Set(ByVal value As String)
            ' Empty text is stored as Nothing, so IsChatRoomMessage is True only for a non-empty
            ' room name.
            If (Not value Is Nothing) Then
                _madridRoomName = value
                If _madridRoomName.Length = 0 Then
                    _madridRoomName = Nothing
                End If
            Else
                _madridRoomName = Nothing
            End If
        End Set
    End Property

    Public ReadOnly Property IsChatRoomMessage() As Boolean
        Get
            Return Not _madridRoomName Is Nothing
        End Get
    End Property
    Public Property MadridFlags() As UInt32
        Get
            Return _madridFlags
        End Get
        Set(ByVal value As UInt32)
            _madridFlags = value
        End Set
    End Property
    Public Property UIFlags() As UInt32
        Get
            Return _UIFlags
        End Get
        Set(ByVal value As UInt32)
            _UIFlags = value
        End Set
    End Property

    Public ReadOnly Property OutgoingMessage() As Boolean
        Get
            ' The value comes from OwnerIsSelf, not from the _outgoingMessage field.
            Return Me.OwnerIsSelf
        End Get
    End Property
    Public ReadOnly Property OwnerIsSelf() As Boolean
        Get
            ' True for a message that the contact wrote, as the callers read it. Nonzero MadridFlags
            ' take precedence over _flags; only when they are zero does _flags = 2 (a received SMS)
            ' give True.
            If _madridFlags > 0 Then
                ' Bit 4 marks a sent iMessage: a received one (12289) gives True, a sent one (36869)
                ' False.
                Return (_madridFlags And 4) = 0
            Else
                Return _flags = 2
            End If
        End Get
    End Property
End Class

''' <summary>
''' Plain holder for one raw part of a message: its type text, bytes, content location and message
''' ID.
''' </summary>
Public Class SMSMessagePiece
    Public messageID As UInt32
    Public type As String
    Public data As Byte()
    Public contentLoc As String
End Class

''' <summary>
''' One conversation: children holds its messages, and a non-Nothing _madridChat marks it as an
''' iMessage chat.
''' </summary>
Public Class SMSGroup
    Public _contactAddress As String
    Public _contactName As String
    Public _ID As String
    Public children As New List(Of SMSMessageItem)
    Public _madridChat As SMSMadridChatItem

    Public ReadOnly Property ID() As String
        Get
            ' The room name wins when the chat has one, then the chat identifier, and only a group
            ' with no chat falls back to _ID.
            If IsGroupMessage() Then
                Return _madridChat.roomName
            ElseIf IsMadridGroup Then
                Return _madridChat.chatIdentifier
            Else
                Return _ID
            End If
        End Get
    End Property
    Public ReadOnly Property Name()
        Get
            ' Any iMessage chat, even a room, is named by its chat identifier; the rest mirrors
            ' Sender's cached lookup.
            If IsMadridGroup Then
                Return _madridChat.chatIdentifier
            End If

            If _contactAddress Is Nothing Then
                _contactName = My.Resources.LocalizedResources.txtBackupsUnknownContactName
            End If
            If _contactName IsNot Nothing Then
                Return _contactName
            End If

            Dim ab As ABPerson = AddressBookBackupExplorer.abPersonWithPhoneNumber(_contactAddress)
            If ab IsNot Nothing Then
                _contactName = ab.Name()
            Else
                _contactName = VoicemailItem.formatPhoneNumber(_contactAddress)
            End If
            Return _contactName
        End Get
    End Property
    Public ReadOnly Property IsGroupMessage()
        Get
            If _madridChat IsNot Nothing Then
                ' roomName is not normalised as MadridRoomName is, so an empty string still counts
                ' as a group here.
                Return Not _madridChat.roomName Is Nothing
            End If
            Return False
        End Get
    End Property
    Public ReadOnly Property IsMadridGroup() As Boolean
        Get
            Return Not _madridChat Is Nothing
        End Get
    End Property
End Class

''' <summary>
''' SMSGroup treats a non-Nothing roomName on this holder as a group chat.
''' </summary>
Public Class SMSMadridChatItem
    Public chatIdentifier As String
    Public roomName As String
    Public participants As List(Of String)
End Class

''' <summary>
''' Plain holder for an attachment's GUID, creation date, file name and MIME type.
''' </summary>
Public Class SMSMadridAttachmentItem
    Public attachmentGUID As String
    Public createdDate As Date
    Public fileName As String
    Public mimeType As String
End Class
