' Holds one voicemail row's raw values in public fields and exposes them through read-only
' properties that turn them into display text or 16x16 icons. ContactName looks up the callback
' number in the address book on first read and caches the result in _contactName. The shared
' formatPhoneNumber punctuates a stripped digit string and uses no instance state.
Option Compare Text
Option Explicit On
Imports System.Data.SQLite
Public Class VoicemailItem
    Public ROWID As Integer
    Public _dateCreated As Date
    Public _senderPhoneNumber As String
    Public _callbackPhoneNumber As String
    Public _durationInSeconds As TimeSpan
    Public _expirationDate As Date
    Public _trashedDate As Date
    Public _flags As UInt32
    Public _contactName As String
    ''' <summary>
    ''' Only chooses the icon returned by NowPlaying; callers set it directly.
    ''' </summary>
    Public _nowPlaying As Boolean

    Public ReadOnly Property NowPlaying As Image

        Get
            If _nowPlaying = True Then
                Return My.Resources.speaker_16x16
            End If
            Return My.Resources.blank_16x16
        End Get
    End Property

    Public ReadOnly Property Status As Image
        Get
            ' Only the exact values 2 and 75 pick an icon; any other value, including a different
            ' combination of bits, shows the blank image.
            If Flags = 2 Then
                Return My.Resources.blueDot_16x16
            ElseIf Flags = 75 Then '11 is the flag for trash...not sure about 75
                Return My.Resources.trash_16x16
            End If
            Return My.Resources.blank_16x16
        End Get
    End Property

    Public ReadOnly Property DateCreated As String
        Get
            Return _dateCreated.ToString
        End Get
    End Property
    Public ReadOnly Property SenderPhoneNumber As String
        Get
            Return _senderPhoneNumber
        End Get
    End Property
    Public ReadOnly Property CallbackPhoneNumber As String
        Get
            Return _callbackPhoneNumber
        End Get
    End Property
    Public ReadOnly Property DurationInSeconds As String
        Get
            Return _durationInSeconds.ToString
        End Get
    End Property

    Public ReadOnly Property ExpirationDate As String
        Get
            Return _expirationDate.ToString
        End Get
    End Property
    Public ReadOnly Property TrashedDate As String
        Get
            Return _trashedDate.ToString
        End Get
    End Property
    Public ReadOnly Property Flags As UInt32
        Get
            Return _flags
        End Get
    End Property
    ''' <summary>
    ''' A name is looked up at most once per item: a miss stores "", which is not Nothing, so later
    ''' reads return it without another lookup. When there is no callback number, the empty result
    ''' is not cached.
    ''' </summary>
    Public ReadOnly Property ContactName As String
        Get
            If Not _contactName Is Nothing Then
                Return _contactName
            ElseIf _callbackPhoneNumber Is Nothing Then
                Return ""
            Else
                Dim personWithThisPhoneNumber As ABPerson = AddressBookBackupExplorer.abPersonWithPhoneNumber(_callbackPhoneNumber)
                If Not personWithThisPhoneNumber Is Nothing Then
                    _contactName = personWithThisPhoneNumber.Name
                Else
                    _contactName = ""
                End If
                Return _contactName
            End If

        End Get
    End Property

    Public Shared Function formatPhoneNumber(ByVal unformattedPhoneNum As String)
        If unformattedPhoneNum Is Nothing Then Return Nothing
        If CObj(unformattedPhoneNum) Is DBNull.Value Then Return Nothing
        Dim formattedNumber As String = AddressBookBackupExplorer.removeSpecialCharsFromPhoneNumber(unformattedPhoneNum)
        ' Results shorter than seven characters come back stripped but with no punctuation.
        If formattedNumber.Length < 7 Then Return formattedNumber

        ' A dash goes before the last four characters. For example, 4155551234 becomes
        ' 415555-1234, which is eleven long, so the next branch turns it into (415) 555-1234.
        If formattedNumber.Length >= 7 Then
            formattedNumber = formattedNumber.Insert(formattedNumber.Length - 4, "-")
        End If
        If formattedNumber.Length = 11 Then
            formattedNumber = formattedNumber.Insert(formattedNumber.Length - 8, ") ")
            formattedNumber = formattedNumber.Insert(0, "(")
            Return formattedNumber
        ElseIf formattedNumber.Length = 12 And formattedNumber.Substring(0, 1) = "1" Then
            formattedNumber = formattedNumber.Insert(formattedNumber.Length - 8, ") ")
            formattedNumber = formattedNumber.Insert(1, " (")
            Return formattedNumber
        ElseIf formattedNumber.Length > 8 Then
            formattedNumber = formattedNumber.Insert(formattedNumber.Length - 8, "-")
            Return formattedNumber
        End If
        Return formattedNumber

    End Function

End Class
'http://theiphonewiki.com/wiki/index.php?title=VoicemailDB
'ROWID INTEGER PRIMARY KEY AUTOINCREMENT, 
'date INTEGER, flags INTEGER, 
'remote_uid INTEGER, sender TEXT, 
'callback_num TEXT, 
'duration INTEGER, 
'expiration INTEGER, 
'trashed_date INTEGER


'This date appears to be 11 hours, 58 minutes and 1.986000156 seconds before today's date on Windows 7:
'|96288982.0|
'This is from a different date, with a different value (On windows 7 it's 4 hours 4 min 14 sec after the actual date): 
'|96489194.000000|
