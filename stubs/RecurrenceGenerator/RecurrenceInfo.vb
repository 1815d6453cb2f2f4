' Stand-in for the RecurrenceGenerator library, which can't be had here: the whole pattern of a series,
' and its series-info string.

''' <summary>
''' The pattern of a series: kind, start, end and the values for its kind. Only the members of the
''' series' own kind are meaningful.
''' </summary>
''' <remarks>
''' The series-info string is key=value pairs joined by ";", for example
''' "Type=Monthly;Start=2024-01-31T09:30:00;EndType=EndByDate;End=2024-12-31T00:00:00;Occurrences=0;Regen=SpecificDate;Interval=1;Day=31;PartOne=First;PartTwo=DayOfTheMonth;Adjustment=0".
''' Only the keys of the series' kind are written. Dates are yyyy-MM-ddTHH:mm:ss (invariant);
''' enumeration values are written by name (by number when the value has no name).
''' </remarks>
Public Class RecurrenceInfo
    Private Const DateFormat As String = "yyyy-MM-ddTHH:mm:ss"

    Public Property RecurrenceType As RecurrenceType
    ''' <summary>The first moment of the series; every date keeps its time of day.</summary>
    Public Property StartDate As Date
    Public Property EndDateType As EndDateType
    ''' <summary>The last day of the series (the whole day counts) when EndDateType is EndByDate.</summary>
    Public Property EndDate As Date
    ''' <summary>The number of dates when EndDateType is SpecificNumberOfOccurrences.</summary>
    Public Property NumberOfOccurrences As Integer

    Public Property DailyRegenType As DailyRegenType
    Public Property DailyRegenEveryXDays As Integer

    Public Property WeeklyRegenType As WeeklyRegenType
    Public Property WeeklyRegenEveryXWeeks As Integer
    Public Property WeeklySelectedDays As New SelectedDayOfWeekValues

    Public Property MonthlyRegenType As MonthlyRegenType
    Public Property MonthlyRegenerateOnSpecificDateDayValue As Integer
    Public Property MonthlyRegenEveryXMonths As Integer
    Public Property MonthlySpecificDatePartOne As MonthlySpecificDatePartOne
    Public Property MonthlySpecificDatePartTwo As MonthlySpecificDatePartTwo

    ''' <summary>Days added to each monthly or yearly date (may be negative).</summary>
    Public Property AdjustmentValue As Integer

    Public Property YearlyRegenType As YearlyRegenType
    Public Property SpecificDateDayValue As Integer
    Public Property SpecificDateMonthValue As Integer
    Public Property YearlySpecificDatePartOne As YearlySpecificDatePartOne
    Public Property YearlySpecificDatePartTwo As YearlySpecificDatePartTwo
    Public Property YearlySpecificDatePartThree As YearlySpecificDatePartThree

    Public Property HourlyRegenType As HourlyRegenType
    Public Property HourlyRegenEveryXHours As Integer

    Public Property RandomRegenType As RandomRegenType
    ''' <summary>The listed dates of a random series, sorted.</summary>
    Friend Property RandomDates As New List(Of Date)

    ''' <summary>A pattern of the given kind with its start and end set.</summary>
    Friend Shared Function NewSeries(type As RecurrenceType, start As Date, endType As EndDateType,
                                     endDate As Date, occurrences As Integer) As RecurrenceInfo
        Dim info As New RecurrenceInfo
        info.RecurrenceType = type
        info.StartDate = start
        info.EndDateType = endType
        info.EndDate = endDate
        info.NumberOfOccurrences = occurrences
        Return info
    End Function

    ''' <summary>A copy that shares nothing with this one.</summary>
    Friend Function Copy() As RecurrenceInfo
        Dim info As RecurrenceInfo = CType(MemberwiseClone(), RecurrenceInfo)
        info.WeeklySelectedDays = New SelectedDayOfWeekValues With {
            .Sunday = WeeklySelectedDays.Sunday, .Monday = WeeklySelectedDays.Monday,
            .Tuesday = WeeklySelectedDays.Tuesday, .Wednesday = WeeklySelectedDays.Wednesday,
            .Thursday = WeeklySelectedDays.Thursday, .Friday = WeeklySelectedDays.Friday,
            .Saturday = WeeklySelectedDays.Saturday}
        info.RandomDates = New List(Of Date)(RandomDates)
        Return info
    End Function

    ''' <summary>The series-info string for this pattern.</summary>
    Friend Function ToSeriesInfo() As String
        Dim pairs As New List(Of String)
        pairs.Add("Type=" & RecurrenceType.ToString())
        pairs.Add("Start=" & FormatDate(StartDate))
        pairs.Add("EndType=" & EndDateType.ToString())
        pairs.Add("End=" & If(EndDateType = EndDateType.EndByDate, FormatDate(EndDate), ""))
        pairs.Add("Occurrences=" & NumberOfOccurrences)
        Select Case RecurrenceType
            Case RecurrenceType.Daily
                pairs.Add("Regen=" & DailyRegenType.ToString())
                pairs.Add("Interval=" & DailyRegenEveryXDays)
            Case RecurrenceType.Weekly
                pairs.Add("Regen=" & WeeklyRegenType.ToString())
                pairs.Add("Interval=" & WeeklyRegenEveryXWeeks)
                Dim days As New List(Of String)
                With WeeklySelectedDays
                    If .Sunday Then days.Add("Sunday")
                    If .Monday Then days.Add("Monday")
                    If .Tuesday Then days.Add("Tuesday")
                    If .Wednesday Then days.Add("Wednesday")
                    If .Thursday Then days.Add("Thursday")
                    If .Friday Then days.Add("Friday")
                    If .Saturday Then days.Add("Saturday")
                End With
                pairs.Add("Days=" & String.Join(",", days))
            Case RecurrenceType.Monthly
                pairs.Add("Regen=" & MonthlyRegenType.ToString())
                pairs.Add("Interval=" & MonthlyRegenEveryXMonths)
                pairs.Add("Day=" & MonthlyRegenerateOnSpecificDateDayValue)
                pairs.Add("PartOne=" & MonthlySpecificDatePartOne.ToString())
                pairs.Add("PartTwo=" & MonthlySpecificDatePartTwo.ToString())
                pairs.Add("Adjustment=" & AdjustmentValue)
            Case RecurrenceType.Yearly
                pairs.Add("Regen=" & YearlyRegenType.ToString())
                pairs.Add("Day=" & SpecificDateDayValue)
                pairs.Add("Month=" & SpecificDateMonthValue)
                pairs.Add("PartOne=" & YearlySpecificDatePartOne.ToString())
                pairs.Add("PartTwo=" & YearlySpecificDatePartTwo.ToString())
                pairs.Add("PartThree=" & YearlySpecificDatePartThree.ToString())
                pairs.Add("Adjustment=" & AdjustmentValue)
            Case RecurrenceType.Hourly
                pairs.Add("Regen=" & HourlyRegenType.ToString())
                pairs.Add("Interval=" & HourlyRegenEveryXHours)
            Case RecurrenceType.Random
                pairs.Add("Regen=" & RandomRegenType.ToString())
                pairs.Add("Dates=" & String.Join(",", RandomDates.Select(Function(d) FormatDate(d))))
        End Select
        Return String.Join(";", pairs)
    End Function

    ''' <summary>The pattern held by a series-info string made by ToSeriesInfo.</summary>
    Friend Shared Function Parse(seriesInfo As String) As RecurrenceInfo
        Dim values As New Dictionary(Of String, String)
        For Each pair As String In seriesInfo.Split(";"c)
            Dim at As Integer = pair.IndexOf("="c)
            If at > 0 Then values(pair.Substring(0, at)) = pair.Substring(at + 1)
        Next

        Dim info As New RecurrenceInfo
        info.RecurrenceType = ParseEnum(Of RecurrenceType)(values("Type"))
        info.StartDate = ParseDate(values("Start"))
        info.EndDateType = ParseEnum(Of EndDateType)(values("EndType"))
        If values("End") <> "" Then info.EndDate = ParseDate(values("End"))
        info.NumberOfOccurrences = CInt(values("Occurrences"))
        Select Case info.RecurrenceType
            Case RecurrenceType.Daily
                info.DailyRegenType = ParseEnum(Of DailyRegenType)(values("Regen"))
                info.DailyRegenEveryXDays = CInt(values("Interval"))
            Case RecurrenceType.Weekly
                info.WeeklyRegenType = ParseEnum(Of WeeklyRegenType)(values("Regen"))
                info.WeeklyRegenEveryXWeeks = CInt(values("Interval"))
                Dim days As String() = values("Days").Split(","c)
                With info.WeeklySelectedDays
                    .Sunday = days.Contains("Sunday")
                    .Monday = days.Contains("Monday")
                    .Tuesday = days.Contains("Tuesday")
                    .Wednesday = days.Contains("Wednesday")
                    .Thursday = days.Contains("Thursday")
                    .Friday = days.Contains("Friday")
                    .Saturday = days.Contains("Saturday")
                End With
            Case RecurrenceType.Monthly
                info.MonthlyRegenType = ParseEnum(Of MonthlyRegenType)(values("Regen"))
                info.MonthlyRegenEveryXMonths = CInt(values("Interval"))
                info.MonthlyRegenerateOnSpecificDateDayValue = CInt(values("Day"))
                info.MonthlySpecificDatePartOne = ParseEnum(Of MonthlySpecificDatePartOne)(values("PartOne"))
                info.MonthlySpecificDatePartTwo = ParseEnum(Of MonthlySpecificDatePartTwo)(values("PartTwo"))
                info.AdjustmentValue = CInt(values("Adjustment"))
            Case RecurrenceType.Yearly
                info.YearlyRegenType = ParseEnum(Of YearlyRegenType)(values("Regen"))
                info.SpecificDateDayValue = CInt(values("Day"))
                info.SpecificDateMonthValue = CInt(values("Month"))
                info.YearlySpecificDatePartOne = ParseEnum(Of YearlySpecificDatePartOne)(values("PartOne"))
                info.YearlySpecificDatePartTwo = ParseEnum(Of YearlySpecificDatePartTwo)(values("PartTwo"))
                info.YearlySpecificDatePartThree = ParseEnum(Of YearlySpecificDatePartThree)(values("PartThree"))
                info.AdjustmentValue = CInt(values("Adjustment"))
            Case RecurrenceType.Hourly
                info.HourlyRegenType = ParseEnum(Of HourlyRegenType)(values("Regen"))
                info.HourlyRegenEveryXHours = CInt(values("Interval"))
            Case RecurrenceType.Random
                info.RandomRegenType = ParseEnum(Of RandomRegenType)(values("Regen"))
                For Each text As String In values("Dates").Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
                    info.RandomDates.Add(ParseDate(text))
                Next
        End Select
        Return info
    End Function

    Private Shared Function FormatDate(d As Date) As String
        Return d.ToString(DateFormat, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function ParseDate(text As String) As Date
        Return Date.ParseExact(text, DateFormat, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function ParseEnum(Of T)(text As String) As T
        Return CType([Enum].Parse(GetType(T), text), T)
    End Function
End Class
