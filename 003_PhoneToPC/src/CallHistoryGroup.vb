Option Compare Text

Imports System.ComponentModel

''' <summary>
''' Holds the call entries of one contact address, or of all calls when _isAllGroup is set.
''' </summary>
Public Class CallHistoryGroup
    Public _groupName As String
    Public _children As New List(Of CallHistoryItem) 'child media (CallHistoryItem)
    Public _isAllGroup As Boolean = False 'is this an 'all' group
    Public _groupAddress As String

    ''' <summary>
    ''' Resolves the name once and caches it in _groupName, so the address book lookup runs only
    ''' while that field is Nothing. A Nothing address replaces any name with the unknown-contact
    ''' text, an empty name becomes that text too, and an unmatched number falls back to its
    ''' formatted form.
    ''' </summary>
    Public ReadOnly Property CHContact()
        Get
            If _isAllGroup Then
                Return My.Resources.LocalizedResources.txtBackupsCalendarGroupAll
            End If

            If _groupAddress Is Nothing Then
                _groupName = My.Resources.LocalizedResources.txtBackupsUnknownContactName
            End If

            If _groupName IsNot Nothing Then
                If _groupName = "" Then _groupName = My.Resources.LocalizedResources.txtBackupsUnknownContactName
                Return _groupName
            Else
                Dim person As ABPerson = AddressBookBackupExplorer.abPersonWithPhoneNumber(_groupAddress)

                If person IsNot Nothing Then
                    _groupName = person.Name()
                Else
                    _groupName = VoicemailItem.formatPhoneNumber(_groupAddress)
                End If
                Return _groupName
            End If
        End Get
    End Property
End Class
