''' <summary>
''' Holds one backed-up note; Title exposes the title field as an Object for display.
''' </summary>
Public Class NoteBackupItem
	Public _title As String
	Public body As String
	Public dateModified As DateTime
    Public dateCreated As DateTime

#Region "Properties"
    Public ReadOnly Property Title() As Object
        Get
            Return _title
        End Get
    End Property

#End Region
End Class
