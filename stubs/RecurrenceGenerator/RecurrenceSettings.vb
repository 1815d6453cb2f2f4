' Stand-in for the RecurrenceGenerator library, which can't be had here: the settings classes that
' build a series of each kind. Each takes the start (date and time) and optionally an occurrence
' count or an end date; GetValues then fixes the rest of the pattern.

''' <summary>A series every N days or every weekday (Monday to Friday).</summary>
Public Class DailyRecurrenceSettings
    Private ReadOnly m_series As RecurrenceInfo

    Public Sub New(start As Date)
        m_series = RecurrenceInfo.NewSeries(RecurrenceType.Daily, start, EndDateType.NoEndDate, Nothing, 0)
    End Sub

    Public Sub New(start As Date, occurrences As Integer)
        m_series = RecurrenceInfo.NewSeries(RecurrenceType.Daily, start, EndDateType.SpecificNumberOfOccurrences, Nothing, occurrences)
    End Sub

    Public Sub New(start As Date, endDate As Date)
        m_series = RecurrenceInfo.NewSeries(RecurrenceType.Daily, start, EndDateType.EndByDate, endDate, 0)
    End Sub

    ''' <summary>Every <paramref name="everyXDays"/> days from the start.</summary>
    Public Function GetValues(everyXDays As Integer) As RecurrenceValues
        Return GetValues(everyXDays, DailyRegenType.EveryNumberOfDays)
    End Function

    ''' <summary>Every N days, or with EveryWeekday every Monday to Friday.</summary>
    Public Function GetValues(everyXDays As Integer, regenType As DailyRegenType) As RecurrenceValues
        Dim info As RecurrenceInfo = m_series.Copy()
        info.DailyRegenType = regenType
        info.DailyRegenEveryXDays = everyXDays
        Return New RecurrenceValues(info)
    End Function
End Class

''' <summary>A series every N weeks on the chosen days.</summary>
Public Class WeeklyRecurrenceSettings
    Private ReadOnly m_series As RecurrenceInfo

    Public Sub New(start As Date)
        m_series = RecurrenceInfo.NewSeries(RecurrenceType.Weekly, start, EndDateType.NoEndDate, Nothing, 0)
    End Sub

    Public Sub New(start As Date, occurrences As Integer)
        m_series = RecurrenceInfo.NewSeries(RecurrenceType.Weekly, start, EndDateType.SpecificNumberOfOccurrences, Nothing, occurrences)
    End Sub

    Public Sub New(start As Date, endDate As Date)
        m_series = RecurrenceInfo.NewSeries(RecurrenceType.Weekly, start, EndDateType.EndByDate, endDate, 0)
    End Sub

    ''' <summary>
    ''' Every <paramref name="everyXWeeks"/> weeks (Sunday to Saturday, counted from the week holding
    ''' the start) on the chosen days; with no day chosen, on the start's weekday.
    ''' </summary>
    Public Function GetValues(everyXWeeks As Integer, days As SelectedDayOfWeekValues) As RecurrenceValues
        Dim info As RecurrenceInfo = m_series.Copy()
        info.WeeklyRegenType = WeeklyRegenType.EveryXWeeks
        info.WeeklyRegenEveryXWeeks = everyXWeeks
        info.WeeklySelectedDays = days
        Return New RecurrenceValues(info.Copy())
    End Function
End Class

''' <summary>A series on a day of the month every N months, counted from the start's month.</summary>
Public Class MonthlyRecurrenceSettings
    Private ReadOnly m_series As RecurrenceInfo

    ''' <summary>Days added to each computed date (may be negative). Set it before GetValues.</summary>
    Public Property AdjustmentValue As Integer

    Public Sub New(start As Date)
        m_series = RecurrenceInfo.NewSeries(RecurrenceType.Monthly, start, EndDateType.NoEndDate, Nothing, 0)
    End Sub

    Public Sub New(start As Date, occurrences As Integer)
        m_series = RecurrenceInfo.NewSeries(RecurrenceType.Monthly, start, EndDateType.SpecificNumberOfOccurrences, Nothing, occurrences)
    End Sub

    Public Sub New(start As Date, endDate As Date)
        m_series = RecurrenceInfo.NewSeries(RecurrenceType.Monthly, start, EndDateType.EndByDate, endDate, 0)
    End Sub

    ''' <summary>On day <paramref name="dayOfMonth"/> (or the month's last day, if shorter).</summary>
    Public Function GetValues(dayOfMonth As Integer, everyXMonths As Integer) As RecurrenceValues
        Dim info As RecurrenceInfo = m_series.Copy()
        info.MonthlyRegenType = MonthlyRegenType.SpecificDate
        info.MonthlyRegenerateOnSpecificDateDayValue = dayOfMonth
        info.MonthlyRegenEveryXMonths = everyXMonths
        info.AdjustmentValue = AdjustmentValue
        Return New RecurrenceValues(info)
    End Function

    ''' <summary>On the first ... last day / weekday / weekend day / named day of the month.</summary>
    Public Function GetValues(partOne As MonthlySpecificDatePartOne, partTwo As MonthlySpecificDatePartTwo,
                              everyXMonths As Integer) As RecurrenceValues
        Dim info As RecurrenceInfo = m_series.Copy()
        info.MonthlyRegenType = MonthlyRegenType.CustomDate
        info.MonthlySpecificDatePartOne = partOne
        info.MonthlySpecificDatePartTwo = partTwo
        info.MonthlyRegenEveryXMonths = everyXMonths
        info.AdjustmentValue = AdjustmentValue
        Return New RecurrenceValues(info)
    End Function
End Class

''' <summary>A series on a day of a month every year.</summary>
Public Class YearlyRecurrenceSettings
    Private ReadOnly m_series As RecurrenceInfo

    ''' <summary>Days added to each computed date (may be negative). Set it before GetValues.</summary>
    Public Property AdjustmentValue As Integer

    Public Sub New(start As Date)
        m_series = RecurrenceInfo.NewSeries(RecurrenceType.Yearly, start, EndDateType.NoEndDate, Nothing, 0)
    End Sub

    Public Sub New(start As Date, occurrences As Integer)
        m_series = RecurrenceInfo.NewSeries(RecurrenceType.Yearly, start, EndDateType.SpecificNumberOfOccurrences, Nothing, occurrences)
    End Sub

    Public Sub New(start As Date, endDate As Date)
        m_series = RecurrenceInfo.NewSeries(RecurrenceType.Yearly, start, EndDateType.EndByDate, endDate, 0)
    End Sub

    ''' <summary>On day <paramref name="dayOfMonth"/> of <paramref name="month"/> (Feb 29 falls on Feb 28 in other years).</summary>
    Public Function GetValues(dayOfMonth As Integer, month As Integer) As RecurrenceValues
        Dim info As RecurrenceInfo = m_series.Copy()
        info.YearlyRegenType = YearlyRegenType.SpecificDate
        info.SpecificDateDayValue = dayOfMonth
        info.SpecificDateMonthValue = month
        info.AdjustmentValue = AdjustmentValue
        Return New RecurrenceValues(info)
    End Function

    ''' <summary>On the first ... last day / weekday / weekend day / named day of a month.</summary>
    Public Function GetValues(partOne As YearlySpecificDatePartOne, partTwo As YearlySpecificDatePartTwo,
                              partThree As YearlySpecificDatePartThree) As RecurrenceValues
        Dim info As RecurrenceInfo = m_series.Copy()
        info.YearlyRegenType = YearlyRegenType.CustomDate
        info.YearlySpecificDatePartOne = partOne
        info.YearlySpecificDatePartTwo = partTwo
        info.YearlySpecificDatePartThree = partThree
        info.AdjustmentValue = AdjustmentValue
        Return New RecurrenceValues(info)
    End Function
End Class

''' <summary>A series every N hours from the start.</summary>
Public Class HourlyRecurrenceSettings
    Private ReadOnly m_series As RecurrenceInfo

    Public Sub New(start As Date)
        m_series = RecurrenceInfo.NewSeries(RecurrenceType.Hourly, start, EndDateType.NoEndDate, Nothing, 0)
    End Sub

    Public Sub New(start As Date, occurrences As Integer)
        m_series = RecurrenceInfo.NewSeries(RecurrenceType.Hourly, start, EndDateType.SpecificNumberOfOccurrences, Nothing, occurrences)
    End Sub

    Public Sub New(start As Date, endDate As Date)
        m_series = RecurrenceInfo.NewSeries(RecurrenceType.Hourly, start, EndDateType.EndByDate, endDate, 0)
    End Sub

    Public Function GetValues(everyXHours As Integer) As RecurrenceValues
        Dim info As RecurrenceInfo = m_series.Copy()
        info.HourlyRegenType = HourlyRegenType.EveryNumberOfHours
        info.HourlyRegenEveryXHours = everyXHours
        Return New RecurrenceValues(info)
    End Function
End Class

''' <summary>A series on listed dates.</summary>
Public Class RandomRecurrenceSettings
    Private ReadOnly m_series As RecurrenceInfo

    Public Sub New(start As Date)
        m_series = RecurrenceInfo.NewSeries(RecurrenceType.Random, start, EndDateType.NoEndDate, Nothing, 0)
    End Sub

    Public Sub New(start As Date, occurrences As Integer)
        m_series = RecurrenceInfo.NewSeries(RecurrenceType.Random, start, EndDateType.SpecificNumberOfOccurrences, Nothing, occurrences)
    End Sub

    Public Sub New(start As Date, endDate As Date)
        m_series = RecurrenceInfo.NewSeries(RecurrenceType.Random, start, EndDateType.EndByDate, endDate, 0)
    End Sub

    ''' <summary>
    ''' On the listed dates, each read with Date.Parse in the current culture. The series holds
    ''' them sorted, whatever the start and the end.
    ''' </summary>
    Public Function GetValues(dates As String()) As RecurrenceValues
        Dim info As RecurrenceInfo = m_series.Copy()
        info.RandomRegenType = RandomRegenType.RandomlyGenerated
        For Each text As String In dates
            info.RandomDates.Add(Date.Parse(text))
        Next
        info.RandomDates.Sort()
        Return New RecurrenceValues(info)
    End Function
End Class
