Option Compare Text

Imports System.ComponentModel

''' <summary>
''' One call record, whose CH properties turn the raw fields into display text and a status icon.
''' </summary>
Public Class CallHistoryItem
    Public _date As DateTime
    Public _contactAddress As String
    Public _duration As TimeSpan
    Public _flags As Integer
    Public _contactName As String


    Public ReadOnly Property CHDate() As String
        Get
            ' The DateTime is converted implicitly to a string in the current culture's date and
            ' time format.
            Return _date
        End Get
    End Property

    Public ReadOnly Property CHDuration() As String
        Get
            ' For example, 1 h 5 min 7 s gives "1:05:07" and 3 min 9 s gives "03:09"; the hour is
            ' unpadded, while minutes and seconds always take two digits.
            If _duration.Hours > 0 Then
                Return _duration.Hours.ToString("0") + ":" + _duration.Minutes.ToString("00") + ":" + _
                    _duration.Seconds.ToString("00")
            Else
                Return _duration.Minutes.ToString("00") + ":" + _duration.Seconds.ToString("00")
            End If
        End Get
    End Property

    Public ReadOnly Property CHContact() As String
        Get
            ' A Nothing address forces the unknown-contact text. A cached or empty name is
            ' returned without a lookup. Otherwise the address book name, or the formatted number,
            ' is stored in _contactName for later calls.
            If _contactAddress Is Nothing Then
                _contactName = My.Resources.LocalizedResources.txtBackupsUnknownContactName
            End If
            If _contactName IsNot Nothing Then
                If _contactName = "" Then _contactName = My.Resources.LocalizedResources.txtBackupsUnknownContactName
                Return _contactName
            Else
                Dim person As ABPerson = AddressBookBackupExplorer.abPersonWithPhoneNumber(_contactAddress)

                If person IsNot Nothing Then
                    _contactName = person.Name()
                Else
                    _contactName = VoicemailItem.formatPhoneNumber(_contactAddress)
                End If
                Return _contactName
            End If
        End Get
    End Property

    'Return the image that indicates whether the call was incoming, outgoing or missed.
    Public ReadOnly Property CHStatus() As Image
        Get
            ' The whole flag value is compared: 4 means incoming, 5 means outgoing, and every
            ' other value shows the missed icon.
            If _flags = 4 Then
                Return My.Resources.incomingCall_16x16
            ElseIf _flags = 5 Then
                Return My.Resources.outgoingCall_16x16
            Else
                Return My.Resources.missedCall_16x16
            End If

        End Get
    End Property
End Class
