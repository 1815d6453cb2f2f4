' The recurrence rules, through the editor's own code: the series that GetSeriesInfo makes of its
' tabs, the dates of that series, and the tabs that Load shows for it again.

Public Class RecurrenceTests
    Inherits JobTest

    ''' <summary>
    ''' An empty series skips setting ScheduledEmail, so the form opens blank; Show raises the
    ''' form's Load, which fills the tabs from a given series.
    ''' </summary>
    Private Shared Function Editor(Optional ByVal series As String = "") As frmEditOneSchedule
        Dim form As New frmEditOneSchedule With {.olApp = New Microsoft.Office.Interop.Outlook.Application()}

        If series <> "" Then
            form.ScheduledEmail = New CScheduledEmail With {.Name = "Report", .SeriesInfo = series}
        End If
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Sets the start, an end (a Date, a count, or Nothing for none), and gives the series.
    ''' </summary>
    Private Shared Function SeriesOf(ByVal form As frmEditOneSchedule, ByVal start As Date, ByVal ending As Object) As String
        ' Both start pickers take the full start, because the tests read the time of day back from
        ' DTPicker1.
        form.DTPicker3.Value = start
        form.DTPicker1.Value = start
        ' A Date ending goes to the end-date picker, any other value goes into the count box as
        ' text, and Nothing picks no end.
        If TypeOf ending Is Date Then
            form.DTPicker2.Value = ending
        ElseIf ending IsNot Nothing Then
            form.txtApptOccurrences.Text = ending
        Else
            form.optApptNoEndDate.Checked = True
        End If
        ' GetSeriesInfo is private, so reflection calls it to get the series string built from the
        ' current tabs.
        Return CallPrivate(form, "GetSeriesInfo")
    End Function

    ''' <summary>
    ''' The helper expands a series string into its dates, which the asserts compare in order.
    ''' </summary>
    Private Shared Function DatesOf(ByVal series As String) As List(Of Date)
        Return RecurrenceHelper.GetRecurrenceValues(series).Values
    End Function

    <Fact>
    Public Sub DailyEveryNDaysOrEveryWeekday()
        Dim form = Editor()
        Dim series As String

        form.chkRepeatDaily.CheckState = CheckState.Checked
        form.txtDailyOccurrence.Text = "2"
        series = SeriesOf(form, #1/30/2028 8:15:00 AM#, 3)
        ' From January 30 every second day, three times: January has 31 days, so the dates are Jan
        ' 30, Feb 1 and Feb 3.
        Assert.Equal({#1/30/2028 8:15:00 AM#, #2/1/2028 8:15:00 AM#, #2/3/2028 8:15:00 AM#}, DatesOf(series))
        ' Reloading the series must restore every control that produced it.
        form = Editor(series)
        Assert.True(form.chkRepeatDaily.Checked)
        Assert.True(form.optDailyDay.Checked)
        Assert.Equal("2", form.txtDailyOccurrence.Text)
        Assert.True(form.optApptEndAfter.Checked)
        Assert.Equal("3", form.txtApptOccurrences.Text)
        Assert.Equal(New TimeSpan(8, 15, 0), form.DTPicker1.Value.TimeOfDay)

        ' Every weekday, ending on a Tuesday, from a Friday
        form.chkRepeatDaily.CheckState = CheckState.Checked
        ' The form still holds the reloaded daily series; only the option changes to weekdays.
        form.optDailyWeekday.Checked = True
        series = SeriesOf(form, #1/28/2028 10:00:00 AM#, #2/1/2028#)
        ' January 28, 2028 is a Friday, so the weekend of the 29th and 30th is skipped; the end
        ' date has no time, yet February 1 at 10:00 is still included.
        Assert.Equal({#1/28/2028 10:00:00 AM#, #1/31/2028 10:00:00 AM#, #2/1/2028 10:00:00 AM#}, DatesOf(series))
        form = Editor(series)
        Assert.True(form.optDailyWeekday.Checked)
        Assert.True(form.optApptEndDate.Checked)
        Assert.Equal(#2/1/2028#, form.DTPicker2.Value.Date)

        ' The first occurrence: a start still ahead is itself, else the series' next date after it.
        Assert.Equal(#1/28/2028 10:00:00 AM#, Date.Parse(CallPrivate(form, "GetFirstOccurrence", series)))
        ' January 6, 2020 is a Monday in the past, so the first occurrence is the series' next
        ' weekday after it, Tuesday the 7th.
        form.DTPicker3.Value = #1/6/2020#
        form.DTPicker1.Value = #1/6/2020 10:00:00 AM#
        Assert.Equal(#1/7/2020 10:00:00 AM#, Date.Parse(CallPrivate(form, "GetFirstOccurrence", SeriesOf(form, #1/6/2020 10:00:00 AM#, Nothing))))
    End Sub

    <Fact>
    Public Sub WeeklyOnChosenDaysEveryNWeeks()
        Dim form = Editor()
        Dim series As String

        form.chkRepeatWeekly.CheckState = CheckState.Checked
        form.chkWeekMonday.Checked = True
        form.chkWeekFriday.Checked = True
        form.txtWeekOccurrence.Text = "2"
        series = SeriesOf(form, #3/1/2028 7:00:00 AM#, 4)
        ' March 1, 2028 is a Wednesday, so that week's Monday, Feb 28, falls before the start; the
        ' first date is Friday Mar 3, then every second week brings Mon Mar 13, Fri Mar 17 and Mon
        ' Mar 27.
        Assert.Equal({#3/3/2028 7:00:00 AM#, #3/13/2028 7:00:00 AM#, #3/17/2028 7:00:00 AM#, #3/27/2028 7:00:00 AM#}, DatesOf(series))

        form = Editor(series)
        ' Loading a weekly series selects tab 1.
        Assert.Equal(1, form.TabInterval.SelectedIndex)
        Assert.Equal({False, True, False, False, False, True, False},
                     {form.chkWeekSunday.Checked, form.chkWeekMonday.Checked, form.chkWeekTuesday.Checked, form.chkWeekWednesday.Checked,
                      form.chkWeekThursday.Checked, form.chkWeekFriday.Checked, form.chkWeekSaturday.Checked})
        Assert.Equal("2", form.txtWeekOccurrence.Text)

        ' One repeat box at a time, weekly too.
        form.chkRepeatMonthly.CheckState = CheckState.Checked
        ' Checking one repeat box clears the other, in both directions.
        Assert.False(form.chkRepeatWeekly.Checked)
        form.chkRepeatWeekly.CheckState = CheckState.Checked
        Assert.False(form.chkRepeatMonthly.Checked)
    End Sub

    <Fact>
    Public Sub MonthlyOnADayOrOnTheNthWeekday()
        Dim form = Editor()
        Dim series As String

        ' Day 31: a shorter month takes its last day, February of a leap year its 29th.
        form.chkRepeatMonthly.CheckState = CheckState.Checked
        form.cboMonthDay.Text = "31"
        series = SeriesOf(form, #1/31/2028 9:00:00 AM#, 4)
        ' The 31st becomes Feb 29 in leap year 2028 and Apr 30 in April.
        Assert.Equal({#1/31/2028 9:00:00 AM#, #2/29/2028 9:00:00 AM#, #3/31/2028 9:00:00 AM#, #4/30/2028 9:00:00 AM#}, DatesOf(series))
        form = Editor(series)
        Assert.True(form.optMonthDay.Checked)
        Assert.Equal("31", form.cboMonthDay.Text)
        ' A loaded monthly-day series shows an interval of 1.
        Assert.Equal("1", form.txtMonthOccurrence.Text)

        ' The last Friday, one day earlier, until an end date
        form.chkRepeatMonthly.CheckState = CheckState.Checked
        form.cboMonthWeekdayOccurrence.SelectedIndex = 4
        form.cboMonthWeekday.SelectedIndex = 8
        form.txtMonthlyAdjustment.Text = "-1"
        series = SeriesOf(form, #1/1/2028 9:00:00 AM#, #3/31/2028#)
        ' The last Fridays of January, February and March 2028 are the 28th, 25th and 31st; one
        ' day earlier gives the 27th, 24th and 30th, all within the March 31 end.
        Assert.Equal({#1/27/2028 9:00:00 AM#, #2/24/2028 9:00:00 AM#, #3/30/2028 9:00:00 AM#}, DatesOf(series))
        form = Editor(series)
        Assert.True(form.optMonthWeekday.Checked)
        Assert.Equal(4, form.cboMonthWeekdayOccurrence.SelectedIndex)
        Assert.Equal(8, form.cboMonthWeekday.SelectedIndex)
        Assert.Equal("-1", form.txtMonthlyAdjustment.Text)
    End Sub

    <Fact>
    Public Sub YearlyOnADateOrOnTheNthWeekdayOfAMonth()
        Dim form = Editor()
        Dim series As String

        ' February 29th falls on the 28th in other years.
        form.chkRepeatYearly.CheckState = CheckState.Checked
        ' Index 28 is day 29 and month index 1 is February.
        form.cboYearDate.SelectedIndex = 28
        form.cboYearDateMonth.SelectedIndex = 1
        series = SeriesOf(form, #2/29/2028 6:00:00 AM#, 3)
        ' 2029 and 2030 are not leap years, so their dates fall on the 28th.
        Assert.Equal({#2/29/2028 6:00:00 AM#, #2/28/2029 6:00:00 AM#, #2/28/2030 6:00:00 AM#}, DatesOf(series))
        form = Editor(series)
        Assert.True(form.optYearDate.Checked)
        Assert.Equal(28, form.cboYearDate.SelectedIndex)
        Assert.Equal(1, form.cboYearDateMonth.SelectedIndex)

        ' The day after the first Monday of September: the yearly box sets the adjustment.
        form.chkRepeatYearly.CheckState = CheckState.Checked
        form.cboYearDayOccurrence.SelectedIndex = 0
        form.cboYearWeekday.SelectedIndex = 4
        form.cboYearDayMonth.SelectedIndex = 8
        ' The monthly adjustment of 5 must not count here; the yearly box's 1 is the one used.
        form.txtMonthlyAdjustment.Text = "5"
        form.txtYearlyAdjustment.Text = "1"
        series = SeriesOf(form, #1/1/2028 8:00:00 AM#, 2)
        ' September 1 is a Friday in 2028 and a Saturday in 2029, so the first Mondays are the 4th
        ' and the 3rd; one day later gives the 5th and the 4th.
        Assert.Equal({#9/5/2028 8:00:00 AM#, #9/4/2029 8:00:00 AM#}, DatesOf(series))
        form = Editor(series)
        Assert.True(form.optYearDay.Checked)
        Assert.Equal({"First", "Monday", "September", "1"}, {form.cboYearDayOccurrence.Text, form.cboYearWeekday.Text, form.cboYearDayMonth.Text, form.txtYearlyAdjustment.Text})

        ' Where the week begins on Monday and the names are German, Montag is still Monday.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' In de-DE the week starts on Monday, so a weekday matched by position rather than by
            ' name would pick the wrong day.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            form = Editor()
            form.chkRepeatYearly.CheckState = CheckState.Checked
            form.cboYearDayOccurrence.SelectedIndex = 0
            form.cboYearWeekday.Text = "Montag"
            form.cboYearDayMonth.SelectedIndex = 8
            series = SeriesOf(form, #1/1/2028 8:00:00 AM#, 1)
            ' The first Monday of September 2028 is the 4th.
            Assert.Equal({#9/4/2028 8:00:00 AM#}, DatesOf(series))
            form = Editor(series)
            Assert.Equal({"Montag", "September"}, {form.cboYearWeekday.Text, form.cboYearDayMonth.Text})
        Finally
            ' The culture is put back even when an assert fails, so the tests that follow run
            ' under the original culture.
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub HourlyAndRandomDates()
        Dim form = Editor()
        Dim series As String

        form.chkRepeatHourly.CheckState = CheckState.Checked
        form.txtHourlyOccurrence.Text = "6"
        ' Every six hours from 10 PM: 10 PM, then 4 AM and 10 AM on the next day.
        series = SeriesOf(form, #1/1/2028 10:00:00 PM#, 3)
        Assert.Equal({#1/1/2028 10:00:00 PM#, #1/2/2028 4:00:00 AM#, #1/2/2028 10:00:00 AM#}, DatesOf(series))
        form = Editor(series)
        ' Tab 4 holds the hourly settings.
        Assert.Equal(4, form.TabInterval.SelectedIndex)
        Assert.Equal("6", form.txtHourlyOccurrence.Text)

        form.TabInterval.SelectedIndex = 5
        form.chkRepeatRandom.CheckState = CheckState.Checked
        ' The dates are added out of order; the series gives them sorted.
        For Each day As Date In {#3/9/2028 2:30:00 PM#, #2/1/2028 9:00:00 AM#}
            CType(form.Controls.Find("dtpRandomDate", True)(0), DateTimePicker).Value = day
            CType(form.Controls.Find("dtpRandomTime", True)(0), DateTimePicker).Value = day
            CType(form.Controls.Find("cmdRandomAddDate", True)(0), Button).PerformClick()
        Next
        series = SeriesOf(form, #1/1/2028#, Nothing)
        Assert.Equal({#2/1/2028 9:00:00 AM#, #3/9/2028 2:30:00 PM#}, DatesOf(series))
        ' The greyed start and end don't cut the listed dates.
        Assert.Equal({#2/1/2028 9:00:00 AM#, #3/9/2028 2:30:00 PM#}, DatesOf(SeriesOf(form, #3/1/2028#, 1)))
        form = Editor(series)
        Assert.True(form.chkRepeatRandom.Checked)
        Assert.Equal(5, form.TabInterval.SelectedIndex)
        ' The loaded random dates are listed one per line and parsed back.
        Assert.Equal({#2/1/2028 9:00:00 AM#, #3/9/2028 2:30:00 PM#}, form.Controls.Find("txtRandomDates", True)(0).Text.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Select(AddressOf Date.Parse))
    End Sub

End Class
