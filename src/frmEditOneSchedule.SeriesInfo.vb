Imports C1.Win.C1Input
Imports RecurrenceGenerator
Imports ElnetoShared

Partial Friend Class frmEditOneSchedule
    Inherits System.Windows.Forms.Form

#Region " Variables "
#End Region

#Region " Internal "

    ''' <summary>
    ''' Returns an empty string when no repeat box is checked, after the user has been asked to
    ''' choose a pattern.
    ''' </summary>
    Private Function GetSeriesInfo() As String
        ' This function will generate the recurring dates (the result will be a list of dates separated by carriage-return/linefeed pairs).
        ' CAS-04-6408 - Because of memory usage, we'll only get one set of dates.
        Dim RANDOM_SEPARATORS() As String = {vbCrLf}  ' Separators that are in the list of specific random dates.

        Dim thisDailyRecurrence As DailyRecurrenceSettings = Nothing
        Dim thisWeeklyRecurrence As WeeklyRecurrenceSettings = Nothing
        Dim thisMonthlyRecurrence As MonthlyRecurrenceSettings = Nothing
        Dim thisYearlyRecurrence As YearlyRecurrenceSettings = Nothing
        Dim thisRandomRecurrence As RandomRecurrenceSettings = Nothing
        Dim thisHourlyRecurrence As HourlyRecurrenceSettings = Nothing
        Dim sValues As RecurrenceValues = Nothing

        Dim startDate As Date = DTPicker3.Value                         ' First date that recurrence can generate.
        Dim startTime As Date = DTPicker1.Value
        ' Takes the date from DTPicker3 and the time of day from DTPicker1; milliseconds are
        ' dropped. For example, a start date of the 5th and a start time of 14:30:15 give the 5th
        ' at 14:30:15.
        Dim transferTime As New Date(startDate.Year, _
                                     startDate.Month, _
                                     startDate.Day, _
                                     startTime.Hour, _
                                     startTime.Minute, _
                                     startTime.Second)

        Dim endDate As Date = Me.DTPicker2.Value                        ' Last date that recurrence can generate.
        Dim occurrences As Integer                                      ' Count for recurrence.
        Dim repeatOccurrence As Integer                                 ' Which repeat we want to use (ie. 2nd day or 2nd weekday).
        Dim monthlyAdjustment As Integer                                ' Daily, weekly, monthly, and yearly adjustment to apply to recurrence
        ' (1 - specified occurrence of weekday, 2 - weekday on or before nth day, 3 - next weekday).
        Dim selectedDays As RecurrenceGenerator.SelectedDayOfWeekValues

        ' Only the first checked repeat box is used, in the order Daily, Weekly, Monthly, Yearly,
        ' Hourly, Random. Any later checked boxes are ignored.
        If Me.chkRepeatDaily.Checked Then
            ' User selected "Daily-Type" recurrence.
            If Me.optApptEndDate.Checked Then
                ' Schedule ends on specified date.
                thisDailyRecurrence = New DailyRecurrenceSettings(transferTime, endDate)
            ElseIf Me.optApptEndAfter.Checked Then
                ' Schedule ends after specific occurrences.
                occurrences = CInt(Me.txtApptOccurrences.Text)
                ' CInt throws if the occurrences text is empty or not numeric, so this box must
                ' hold a whole number whenever "end after" is chosen.
                thisDailyRecurrence = New DailyRecurrenceSettings(transferTime, occurrences)
            ElseIf Me.optApptNoEndDate.Checked Then
                ' Schedule never ends.
                thisDailyRecurrence = New DailyRecurrenceSettings(transferTime)
            End If

            If Me.optDailyDay.Checked Then
                ' Recurrence will recur on specific days.
                repeatOccurrence = CInt(Me.txtDailyOccurrence.Text)
                ' A day interval is passed here; the other branch always uses an interval of 1
                ' with the EveryWeekday regeneration type.
                sValues = thisDailyRecurrence.GetValues(repeatOccurrence)
            Else
                ' Recurrence will recur on every weekday.
                sValues = thisDailyRecurrence.GetValues(1, RecurrenceGenerator.DailyRegenType.EveryWeekday)
            End If
        ElseIf Me.chkRepeatWeekly.Checked Then
            ' User selected "Weekly-Type" recurrence.
            If Me.optApptEndDate.Checked Then
                ' Schedule ends on specified date.
                thisWeeklyRecurrence = New WeeklyRecurrenceSettings(transferTime, endDate)
            ElseIf Me.optApptEndAfter.Checked Then
                ' Schedule ends after specific occurrences.
                occurrences = CInt(Me.txtApptOccurrences.Text)
                thisWeeklyRecurrence = New WeeklyRecurrenceSettings(transferTime, occurrences)
            ElseIf Me.optApptNoEndDate.Checked Then
                ' Schedule never ends.
                thisWeeklyRecurrence = New WeeklyRecurrenceSettings(transferTime)
            End If
            ' Add the chosen days of week and every x-week recurrence.
            selectedDays = New RecurrenceGenerator.SelectedDayOfWeekValues()
            selectedDays.Monday = Me.chkWeekMonday.Checked
            selectedDays.Tuesday = Me.chkWeekTuesday.Checked
            selectedDays.Wednesday = Me.chkWeekWednesday.Checked
            selectedDays.Thursday = Me.chkWeekThursday.Checked
            selectedDays.Friday = Me.chkWeekFriday.Checked
            selectedDays.Saturday = Me.chkWeekSaturday.Checked
            selectedDays.Sunday = Me.chkWeekSunday.Checked

            repeatOccurrence = CInt(Me.txtWeekOccurrence.Text)
            ' The checked weekdays and the week interval from txtWeekOccurrence are both required
            ' here; CInt throws on a non-numeric interval.
            sValues = thisWeeklyRecurrence.GetValues(repeatOccurrence, selectedDays)
        ElseIf Me.chkRepeatMonthly.Checked Then
            ' User selected "Monthly-Type" recurrence.
            If Me.optApptEndDate.Checked Then
                ' Schedule ends on specified date.
                thisMonthlyRecurrence = New MonthlyRecurrenceSettings(transferTime, endDate)
            ElseIf Me.optApptEndAfter.Checked Then
                ' Schedule ends after specific occurrences.
                occurrences = CInt(Me.txtApptOccurrences.Text)
                thisMonthlyRecurrence = New MonthlyRecurrenceSettings(transferTime, occurrences)
            ElseIf Me.optApptNoEndDate.Checked Then
                ' Schedule never ends.
                thisMonthlyRecurrence = New MonthlyRecurrenceSettings(transferTime)
            End If
            If Me.optMonthDay.Checked Then
                ' Recurrence will recur on the 1st, 2nd, 3rd, etc. day of the month every x-months.
                repeatOccurrence = CInt(Me.txtMonthOccurrence.Text)
                ' The day comes from the combo's text, not its index, so every item must parse as
                ' a whole number.
                Dim monDay As Integer = CInt(Me.cboMonthDay.Text)
                sValues = thisMonthlyRecurrence.GetValues(monDay, repeatOccurrence)
            Else
                ' Recurrence will recur on the next weekday specified after the nth day
                ' occurrence in every x-months.
                repeatOccurrence = CInt(Me.txtMonthOccurrence.Text)
                Dim monOccurrence As RecurrenceGenerator.MonthlySpecificDatePartOne
                ' SelectedIndex is cast straight to the enum, so the combo's item order must match
                ' the enum's order. An index of -1 (nothing selected) is passed on unchanged.
                monOccurrence = CType(Me.cboMonthWeekdayOccurrence.SelectedIndex, RecurrenceGenerator.MonthlySpecificDatePartOne)
                Dim monWeekday As RecurrenceGenerator.MonthlySpecificDatePartTwo
                monWeekday = CType(Me.cboMonthWeekday.SelectedIndex, RecurrenceGenerator.MonthlySpecificDatePartTwo)
                monthlyAdjustment = CInt(Me.txtMonthlyAdjustment.Text)
                ' The adjustment must be set before GetValues is called, since it is read when the
                ' dates are generated.
                thisMonthlyRecurrence.AdjustmentValue = monthlyAdjustment
                sValues = thisMonthlyRecurrence.GetValues(monOccurrence, monWeekday, repeatOccurrence)
            End If
        ElseIf Me.chkRepeatYearly.Checked Then
            ' User selected "Yearly-Type" recurrence.
            If Me.optApptEndDate.Checked Then
                ' Schedule ends on specified date.
                thisYearlyRecurrence = New YearlyRecurrenceSettings(transferTime, endDate)
            ElseIf Me.optApptEndAfter.Checked Then
                ' Schedule ends after specific occurrences.
                occurrences = CInt(Me.txtApptOccurrences.Text)
                thisYearlyRecurrence = New YearlyRecurrenceSettings(transferTime, occurrences)
            ElseIf Me.optApptNoEndDate.Checked Then
                ' Schedule never ends.
                thisYearlyRecurrence = New YearlyRecurrenceSettings(transferTime)
            End If
            If Me.optYearDate.Checked Then
                ' Recurrence will recur on specified month and day.
                Dim yearDate As Integer = Me.cboYearDate.SelectedIndex + 1
                ' Combo indexes are zero-based, while day and month are one-based. For example,
                ' index 0 gives the 1st, and month index 2 gives month 3.
                Dim yearMonth As Integer = Me.cboYearDateMonth.SelectedIndex + 1
                sValues = thisYearlyRecurrence.GetValues(yearDate, yearMonth)
            Else
                ' Recurrence will recur on specified nth weekday after specific month every x-years.
                Dim dayOccurrence As RecurrenceGenerator.YearlySpecificDatePartOne
                ' As in the monthly case, the occurrence and weekday combos must list their items
                ' in enum order. The month combo is offset by 1 so that index 0 maps to month 1.
                dayOccurrence = CType(Me.cboYearDayOccurrence.SelectedIndex, RecurrenceGenerator.YearlySpecificDatePartOne)
                Dim daySelection As RecurrenceGenerator.YearlySpecificDatePartTwo
                daySelection = CType(Me.cboYearWeekday.SelectedIndex, RecurrenceGenerator.YearlySpecificDatePartTwo)
                Dim dayMonth As RecurrenceGenerator.YearlySpecificDatePartThree
                dayMonth = CType(Me.cboYearDayMonth.SelectedIndex + 1, RecurrenceGenerator.YearlySpecificDatePartThree)
                monthlyAdjustment = CInt(Me.txtYearlyAdjustment.Text)
                thisYearlyRecurrence.AdjustmentValue = monthlyAdjustment
                sValues = thisYearlyRecurrence.GetValues(dayOccurrence, daySelection, dayMonth)
            End If
        ElseIf Me.chkRepeatHourly.Checked Then
            ' User selected "Hourly-Type" recurrence.
            If Me.optApptEndDate.Checked Then
                ' Schedule ends on specified date.
                thisHourlyRecurrence = New HourlyRecurrenceSettings(transferTime, endDate)
            ElseIf Me.optApptEndAfter.Checked Then
                ' Schedule ends after specific occurrences.
                occurrences = CInt(Me.txtApptOccurrences.Text)
                thisHourlyRecurrence = New HourlyRecurrenceSettings(transferTime, occurrences)
            ElseIf Me.optApptNoEndDate.Checked Then
                ' Schedule never ends.
                thisHourlyRecurrence = New HourlyRecurrenceSettings(transferTime)
            End If
            ' The hourly interval comes from its own text box, separate from the end-after
            ' occurrence count.
            repeatOccurrence = CInt(Me.txtHourlyOccurrence.Text)
            sValues = thisHourlyRecurrence.GetValues(repeatOccurrence)
        ElseIf Me.chkRepeatRandom.Checked Then
            ' User selected "Randomly-Selected-Day-Type" recurrence.
            If Me.optApptEndDate.Checked Then
                ' Schedule ends on specified date.
                thisRandomRecurrence = New RandomRecurrenceSettings(transferTime, endDate)
            ElseIf Me.optApptEndAfter.Checked Then
                ' Schedule ends after specific occurrences.
                occurrences = CInt(Me.txtApptOccurrences.Text)
                thisRandomRecurrence = New RandomRecurrenceSettings(transferTime, occurrences)
            ElseIf Me.optApptNoEndDate.Checked Then
                ' Schedule never ends.
                thisRandomRecurrence = New RandomRecurrenceSettings(transferTime)
            End If
            ' Add the list of random dates.
            Dim txtList As String = Me.txtRandomDates.Text
            ' Only CR/LF pairs split the list, so lines ending in a bare LF stay joined in one
            ' entry. RemoveEmptyEntries drops blank lines; for example, "A" CRLF CRLF "B" gives
            ' two entries.
            Dim dateList() As String = txtList.Split(RANDOM_SEPARATORS, StringSplitOptions.RemoveEmptyEntries)
            sValues = thisRandomRecurrence.GetValues(dateList)
        Else

            ' Reached only when no repeat box is checked. Entry 146 of the language strings holds
            ' the prompt, and sValues stays Nothing, so an empty string is returned.
            MsgBox(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 146), MsgBoxStyle.OkOnly, "Schedule Recurring Email")
        End If

        Dim ThisString As String = ""
        ' sValues is Nothing only when no repeat pattern was chosen.
        If sValues IsNot Nothing Then
            ThisString = sValues.GetSeriesInfo
        End If

        GetSeriesInfo = ThisString

        thisDailyRecurrence = Nothing
        selectedDays = Nothing
        thisWeeklyRecurrence = Nothing
        thisMonthlyRecurrence = Nothing
        thisYearlyRecurrence = Nothing
        thisRandomRecurrence = Nothing
        thisHourlyRecurrence = Nothing

        sValues = Nothing

        startDate = Nothing
        startTime = Nothing
        transferTime = Nothing

        endDate = Nothing

    End Function
#End Region

#Region " Private "
#End Region

End Class
