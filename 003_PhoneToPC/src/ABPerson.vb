''' <summary>
''' One contact of a backed-up address book. Image, Description and ImageFullSize are bound by
''' the persons grid of AddressBookBackupExplorer; the rest are fields and functions, so that the
''' grid generates no columns for them.
''' </summary>
Public Class ABPerson
    Public ID As UInteger
    Public _firstName, _lastName, _middleName, _prefix, _suffix As String
    Public _organization, _department, _jobTitle, _nickName, _note As String
    Public _creationDate, _modifiedDate As String
    Public _kind As UInteger
    Public _birthday As DateTime
    Public _image As Image
    Public _multiValue As New List(Of ABMultiValue)

    ''' <summary>
    ''' Prefix, first, middle, last name and suffix joined by spaces; "" when all are empty.
    ''' </summary>
    Function Name() As String
        Return String.Join(" ", New String() {_prefix, _firstName, _middleName, _lastName, _suffix}.Where(Function(s) Not String.IsNullOrEmpty(s)))
    End Function

    Function sortName() As String
        Dim lastFirst As String = (_lastName & " " & _firstName).Trim
        Return If(lastFirst = "", Name() & _organization, lastFirst)
    End Function

    ''' <summary>
    ''' The 60x60 thumbnail read from the backup, or the default face.
    ''' </summary>
    ReadOnly Property Image As Image
        Get
            Return If(_image, My.Resources.defaultFaceIcon60x60)
        End Get
    End Property

    ''' <summary>
    ''' The backup holds only the thumbnail, so this is the same image as Image.
    ''' </summary>
    ReadOnly Property ImageFullSize As Image
        Get
            Return Image
        End Get
    End Property

    ReadOnly Property Description As String
        Get
            Return (Name() & vbCrLf & _organization).Trim
        End Get
    End Property

    ''' <summary>
    ''' Writes the contact as a vCard 3.0 file (name, organization, phone numbers and e-mail
    ''' addresses) to the temp folder and returns its path.
    ''' </summary>
    Function vCardAsFilePath() As String
        Dim displayName As String = If(Name() = "", _organization, Name())
        Dim card As New System.Text.StringBuilder
        card.Append("BEGIN:VCARD" & vbCrLf & "VERSION:3.0" & vbCrLf)
        card.Append("N:" & String.Join(";", New String() {_lastName, _firstName, _middleName, _prefix, _suffix}.Select(Function(s) vCardText(s))) & vbCrLf)
        card.Append("FN:" & vCardText(displayName) & vbCrLf)
        If _organization IsNot Nothing Then card.Append("ORG:" & vCardText(_organization) & vbCrLf)
        For Each mv As ABMultiValue In _multiValue
            ' Property 3 holds phone numbers and 4 e-mail addresses.
            If mv.value IsNot Nothing And (mv.propertyValue = 3 Or mv.propertyValue = 4) Then
                card.Append(If(mv.propertyValue = 3, "TEL:", "EMAIL:") & vCardText(mv.value) & vbCrLf)
            End If
        Next
        card.Append("END:VCARD" & vbCrLf)

        Dim fileName As String = displayName
        For Each c As Char In IO.Path.GetInvalidFileNameChars
            fileName = fileName.Replace(c, "_"c)
        Next
        Dim filePath As String = IO.Path.Combine(IO.Path.GetTempPath, fileName & ".vcf")
        IO.File.WriteAllText(filePath, card.ToString)
        Return filePath
    End Function

    Private Shared Function vCardText(ByVal text As String) As String
        Return If(text, "").Replace("\", "\\").Replace(";", "\;").Replace(",", "\,")
    End Function
End Class

''' <summary>
''' An address book group; Name is bound by the groups grid.
''' </summary>
Public Class ABGroup
    Public ID As UInteger
    Public _name As String
    Public isMaster As Boolean
    Public members As New List(Of ABPerson)

    ReadOnly Property Name As String
        Get
            Return _name
        End Get
    End Property
End Class

''' <summary>
''' One labelled value of a person (phone number, e-mail, ...). When value is Nothing, its parts
''' are in multiEntries. MVKey and MVValue are bound by the details grid.
''' </summary>
Public Class ABMultiValue
    Public UID As UInteger
    Public identifier As Integer
    Public label As Integer
    Public propertyValue As Integer
    Public value As String
    Public multiEntries As List(Of ABMultiValueEntry)

    Overridable ReadOnly Property MVKey As String
        Get
            If label > 0 AndAlso AddressBookBackupExplorer.multiValueLabels.ContainsKey(label) Then Return AddressBookBackupExplorer.multiValueLabels(label)
            Return ""
        End Get
    End Property

    ReadOnly Property MVValue As String
        Get
            Return value
        End Get
    End Property
End Class

''' <summary>
''' One part (street, city, ...) of a multi value.
''' </summary>
Public Class ABMultiValueEntry
    Inherits ABMultiValue
    Public b_isMultiValueLabelEntry As Boolean
    Public parentID As UInteger
    Public key As UInteger

    Overrides ReadOnly Property MVKey As String
        Get
            If AddressBookBackupExplorer.multiValueEntryLabels.ContainsKey(key) Then Return AddressBookBackupExplorer.multiValueEntryLabels(key)
            Return ""
        End Get
    End Property
End Class

''' <summary>
''' A single person field shown among the multi values, such as the birthday or the note.
''' </summary>
Public Class ABSingleValueProperty
    Inherits ABMultiValue
    Public keyName As String

    Overrides ReadOnly Property MVKey As String
        Get
            Return keyName
        End Get
    End Property
End Class
