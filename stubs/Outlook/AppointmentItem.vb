' Stand-in for Outlook (Microsoft.Office.Interop.Outlook), a host program that can't be had here:
' AppointmentItem and its RecurrencePattern, read from item files (ItemFile.vb).

Public Class AppointmentItem

    ''' <summary>Nothing when the appointment does not recur.</summary>
    Friend Pattern As RecurrencePattern

    Public Property Subject As String = ""
    Public Property Body As String = ""
    Public Property Start As Date
    Public Property [End] As Date

    Public ReadOnly Property IsRecurring As Boolean
        Get
            Return Pattern IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property RecurrenceState As OlRecurrenceState
        Get
            Return If(IsRecurring, OlRecurrenceState.olApptMaster, OlRecurrenceState.olApptNotRecurring)
        End Get
    End Property

    ''' <summary>The pattern; for an appointment that does not recur, a default one (which does
    ''' not make it recur).</summary>
    Public Function GetRecurrencePattern() As RecurrencePattern
        If Pattern Is Nothing Then Return New RecurrencePattern(Start)
        Return Pattern
    End Function

End Class

Public Class RecurrencePattern

    ''' <summary>A default pattern for an appointment starting at start: daily, no end.</summary>
    Friend Sub New(start As Date)
        PatternStartDate = start.Date
        StartTime = start
        DayOfMonth = start.Day
        Instance = (start.Day - 1) \ 7 + 1
        MonthOfYear = start.Month
    End Sub

    Public Property RecurrenceType As OlRecurrenceType = OlRecurrenceType.olRecursDaily
    Public Property PatternStartDate As Date
    Public Property PatternEndDate As Date = New Date(4501, 12, 31)
    Public Property StartTime As Date
    Public Property NoEndDate As Boolean = True
    Public Property Occurrences As Integer
    Public Property Interval As Integer = 1
    Public Property DayOfWeekMask As OlDaysOfWeek
    Public Property DayOfMonth As Integer
    ''' <summary>1-5</summary>
    Public Property Instance As Integer
    ''' <summary>1-12</summary>
    Public Property MonthOfYear As Integer

End Class
