' Stand-in for the RecurrenceGenerator library, which can't be had here: reads series-info strings
' back and works out the dates of a series.

''' <summary>Reads series-info strings made by RecurrenceValues.GetSeriesInfo.</summary>
Public Class RecurrenceHelper

    ''' <summary>The pattern held by a series-info string.</summary>
    Public Shared Function GetFriendlySeriesInfo(seriesInfo As String) As RecurrenceInfo
        Return RecurrenceInfo.Parse(seriesInfo)
    End Function

    ''' <summary>The series held by a series-info string, with its dates.</summary>
    Public Shared Function GetRecurrenceValues(seriesInfo As String) As RecurrenceValues
        Return New RecurrenceValues(RecurrenceInfo.Parse(seriesInfo))
    End Function

    ''' <summary>
    ''' The first date of the series strictly after <paramref name="from"/>, as short date, a space
    ''' and short time (current culture); "" when the series has no date left.
    ''' </summary>
    Public Shared Function GetNextDateIfNotExpired(from As Date, seriesInfo As String) As String
        For Each d As Date In SeriesDates(RecurrenceInfo.Parse(seriesInfo))
            If d > from Then Return d.ToShortDateString() & " " & d.ToShortTimeString()
        Next
        Return ""
    End Function

    ''' <summary>
    ''' The dates of a series in order: from the start on, up to the end date (whole day) or the
    ''' occurrence count. Endless for a series with no end. Listed (random) dates carry their own
    ''' times, so the start and the end don't cut them.
    ''' </summary>
    Friend Shared Iterator Function SeriesDates(info As RecurrenceInfo) As IEnumerable(Of Date)
        Dim count As Integer = 0
        For Each d As Date In Candidates(info)
            If info.RecurrenceType = RecurrenceType.Random Then
                Yield d
                Continue For
            End If
            If d < info.StartDate Then Continue For
            If info.EndDateType = EndDateType.EndByDate AndAlso d.Date > info.EndDate.Date Then Return
            If info.EndDateType = EndDateType.SpecificNumberOfOccurrences AndAlso count >= info.NumberOfOccurrences Then Return
            count += 1
            Yield d
        Next
    End Function

    ''' <summary>The dates the pattern gives, in order, beginning at or shortly before the start.</summary>
    Private Shared Iterator Function Candidates(info As RecurrenceInfo) As IEnumerable(Of Date)
        Dim start As Date = info.StartDate
        Dim time As TimeSpan = start.TimeOfDay
        Dim adjustment As Integer = info.AdjustmentValue
        Dim d As Date = start
        Select Case info.RecurrenceType
            Case RecurrenceType.Daily
                Do
                    If info.DailyRegenType = DailyRegenType.EveryWeekday Then
                        If d.DayOfWeek <> DayOfWeek.Saturday AndAlso d.DayOfWeek <> DayOfWeek.Sunday Then Yield d
                        d = d.AddDays(1)
                    Else
                        Yield d
                        d = d.AddDays(info.DailyRegenEveryXDays)
                    End If
                Loop

            Case RecurrenceType.Weekly
                Dim days As New List(Of Integer)
                For weekday As Integer = 0 To 6
                    If IsChosen(info.WeeklySelectedDays, CType(weekday, DayOfWeek)) Then days.Add(weekday)
                Next
                If days.Count = 0 Then days.Add(CInt(start.DayOfWeek))
                ' The Sunday that begins the start's week, at the start's time.
                Dim week As Date = start.AddDays(-CInt(start.DayOfWeek))
                Do
                    For Each weekday As Integer In days
                        Yield week.AddDays(weekday)
                    Next
                    week = week.AddDays(7 * info.WeeklyRegenEveryXWeeks)
                Loop

            Case RecurrenceType.Monthly
                Dim firstOfMonth As New Date(start.Year, start.Month, 1)
                ' A positive adjustment can move a date of an earlier period past the start.
                Dim k As Integer = If(adjustment > 0, -(adjustment \ 28) - 2, 0)
                Do
                    Dim month As Date = firstOfMonth.AddMonths(k * info.MonthlyRegenEveryXMonths)
                    If info.MonthlyRegenType = MonthlyRegenType.SpecificDate Then
                        d = DayOfMonth(month.Year, month.Month, info.MonthlyRegenerateOnSpecificDateDayValue)
                    Else
                        d = NthDayOfMonth(month.Year, month.Month, info.MonthlySpecificDatePartOne, info.MonthlySpecificDatePartTwo)
                    End If
                    Yield d.AddDays(adjustment).Add(time)
                    k += 1
                Loop

            Case RecurrenceType.Yearly
                Dim year As Integer = start.Year + If(adjustment > 0, -(adjustment \ 365) - 2, 0)
                Do
                    If info.YearlyRegenType = YearlyRegenType.SpecificDate Then
                        d = DayOfMonth(year, info.SpecificDateMonthValue, info.SpecificDateDayValue)
                    Else
                        d = NthDayOfMonth(year, info.YearlySpecificDatePartThree, info.YearlySpecificDatePartOne, info.YearlySpecificDatePartTwo)
                    End If
                    Yield d.AddDays(adjustment).Add(time)
                    year += 1
                Loop

            Case RecurrenceType.Hourly
                Do
                    Yield d
                    d = d.AddHours(info.HourlyRegenEveryXHours)
                Loop

            Case RecurrenceType.Random
                For Each listed As Date In info.RandomDates
                    Yield listed
                Next
        End Select
    End Function

    Private Shared Function IsChosen(days As SelectedDayOfWeekValues, weekday As DayOfWeek) As Boolean
        Select Case weekday
            Case DayOfWeek.Sunday : Return days.Sunday
            Case DayOfWeek.Monday : Return days.Monday
            Case DayOfWeek.Tuesday : Return days.Tuesday
            Case DayOfWeek.Wednesday : Return days.Wednesday
            Case DayOfWeek.Thursday : Return days.Thursday
            Case DayOfWeek.Friday : Return days.Friday
            Case Else : Return days.Saturday
        End Select
    End Function

    ''' <summary>Day <paramref name="day"/> of the month, or its last day if the month is shorter.</summary>
    Private Shared Function DayOfMonth(year As Integer, month As Integer, day As Integer) As Date
        Return New Date(year, month, Math.Min(day, Date.DaysInMonth(year, month)))
    End Function

    ''' <summary>
    ''' The first (0) ... fourth (3) or last (4) day of the month of a kind: any day (0), weekday (1),
    ''' weekend day (2), Sunday (3) ... Saturday (9); the numbers of both the monthly and yearly parts.
    ''' </summary>
    Private Shared Function NthDayOfMonth(year As Integer, month As Integer, which As Integer, kind As Integer) As Date
        Dim matches As New List(Of Date)
        For day As Integer = 1 To Date.DaysInMonth(year, month)
            Dim d As New Date(year, month, day)
            Dim weekend As Boolean = d.DayOfWeek = DayOfWeek.Saturday OrElse d.DayOfWeek = DayOfWeek.Sunday
            Select Case kind
                Case 0 : matches.Add(d)
                Case 1 : If Not weekend Then matches.Add(d)
                Case 2 : If weekend Then matches.Add(d)
                Case Else : If CInt(d.DayOfWeek) = kind - 3 Then matches.Add(d)
            End Select
        Next
        If which = 4 Then Return matches(matches.Count - 1)
        Return matches(which)
    End Function
End Class
