''' <summary>
''' Holds calendar events and the groups that contain them, and turns event dates and times into
''' short display strings. Callers fill the public fields directly, and the read-only properties
''' build text from them; a set display date takes priority over the start date. An unset Date
''' equals Nothing (its default value), and every property uses that test to detect a missing value.
''' Each group keeps its events in a list and starts out gray with display order -1.
''' </summary>
Class CalendarEventItem
    Public _dateStart As Date
    Public _dateFinish As Date
    Public _summary As String
    Public _location As String
    Public _description As String
    Public _isAllDayEvent As Boolean
    Public _calendarGroupID As String

    ''' <summary>
    ''' This overrides _dateStart only in DateStart and DateAndTimeStartStr; TimeStart still reads
    ''' _dateStart.
    ''' </summary>
    Public _displayDate As DateTime
    Public _locationID As Integer

    Public ReadOnly Property DateStart As String
        Get
            ' Comparing a Date with Nothing tests for the default value, midnight on the first day
            ' of year 1, so an event set to exactly that moment reads as unset.
            If _displayDate <> Nothing Then
                Return _displayDate.ToShortDateString
            ElseIf _dateStart <> Nothing Then
                Return _dateStart.ToShortDateString
            Else
                ' The empty case returns Nothing here and in TimeEnd, but an empty string in
                ' TimeStart, DateEnd and both combined strings.
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property TimeStart As String
        Get
            ' An all-day event shows a localized label in place of a time, even when _dateStart is
            ' set.
            If _isAllDayEvent Then
                Return My.Resources.LocalizedResources.txtBackupsCalendarEventIsAllDay
            ElseIf _dateStart <> Nothing Then
                Return _dateStart.ToShortTimeString
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property DateEnd As String
        Get
            If _dateFinish <> Nothing Then
                Return _dateFinish.ToShortDateString
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property TimeEnd As String
        Get
            If _dateFinish <> Nothing Then
                Return _dateFinish.ToShortTimeString
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property DateAndTimeStartStr As String
        Get
            If _displayDate <> Nothing Then
                ' Date and time both come from the same value, in the current culture's short
                ' formats, joined by a comma and a space.
                Return _displayDate.ToShortDateString & ", " & _displayDate.ToShortTimeString
            ElseIf _dateStart <> Nothing Then
                Return _dateStart.ToShortDateString & ", " & _dateStart.ToShortTimeString
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property DateAndTimeEndStr As String
        Get
            If _dateFinish <> Nothing Then
                Return _dateFinish.ToShortDateString & ", " & _dateFinish.ToShortTimeString
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property Summary As String
        Get
            Return _summary
        End Get
    End Property
    Public ReadOnly Property Location As String
        Get
            Return _location
        End Get
    End Property
    Public ReadOnly Property Description As String
        Get
            Return _description
        End Get
    End Property
    Public ReadOnly Property Duration As String
        Get
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' The copy gets seven fields; _displayDate and _locationID keep their defaults, so the clone's
    ''' DateStart falls back to _dateStart.
    ''' </summary>
    Function Clone() As CalendarEventItem
        Dim item As New CalendarEventItem
        item._dateStart = Me._dateStart
        item._dateFinish = Me._dateFinish
        item._calendarGroupID = Me._calendarGroupID
        item._description = Me._description
        item._isAllDayEvent = Me._isAllDayEvent
        item._location = Me._location
        item._summary = Me._summary
        Return item
    End Function
End Class

Class CalendarGroup
    Public _name As String
    Public _ID As String
    Public _color As Color = Color.Gray
    Public _displayOrder As Integer = -1
    ''' <summary>
    ''' The list is created with each group, so it starts empty rather than Nothing.
    ''' </summary>
    Public _children As New List(Of CalendarEventItem)
    Public _isAllGroup As Boolean = False

    ReadOnly Property CalGrpName As String
        Get
            Return _name
        End Get
    End Property
End Class
