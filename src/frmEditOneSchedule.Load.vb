' Sets up the schedule-editing form when it opens: the Load handler applies theme and language
' strings, fills the recurrence combo boxes, sets defaults for a new schedule, then, when
' m_scheduledEmail is set, copies its file settings and decodes its SeriesInfo through
' RecurrenceHelper into the date pickers, option buttons, tabs and text boxes. The combo loaders
' each clear and refill one list and preselect today's day, weekday or month, and they must run
' before the schedule values set SelectedIndex on those lists. PrepareFilename finds an unused
' file path by appending a counter. GetFirstOccurrence joins the start date and time pickers into
' the first send time, asking RecurrenceHelper for the next date once that time has passed.
Option Strict Off
Option Explicit On

Imports System.Collections.ObjectModel
Imports RecurringEmail.RecurringEmailShared
Imports RecurringEmail.RecurringEmailShared.GlobalShared
Imports ElnetoShared
Imports RecurrenceGenerator

Partial Friend Class frmEditOneSchedule
	Inherits System.Windows.Forms.Form

	Private Sub frmEditOneSchedule_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo ErrHandler
		
		Dim i As Integer
        Dim seriesInfo As String

		' This stays True while the controls are filled and is reset only on the normal exit, not
		' when an error jumps to ErrHandler.
		m_initializing = True
        YSUtil_SetTheme(Me)
        ' The language strings must be loaded before LoadComboBoxes, because its occurrence and
        ' weekday loaders read their entries from m_langStrings by number.
        YSUtil_LoadLanguageStrings(m_langStrings, "RecurringEmail")
        SetControlsWithLocalStrings()

        ' The combos are filled before the schedule is read, because the recurrence branches below
        ' set SelectedIndex on them, which raises an error on an empty list.
        LoadComboBoxes()
		
		' DTPicker3 holds the start date and DTPicker2 the end date, while DTPicker1 shows only a
		' time of day; GetFirstOccurrence later combines DTPicker3's date with DTPicker1's time.
		DTPicker3.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		DTPicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		DTPicker1.Format = System.Windows.Forms.DateTimePickerFormat.Time
		
		' GetSetting falls back to 5 when no interval is stored, so at 10:00 with the default the
		' time picker shows 9:55; a loaded series replaces this value.
		Dim nMinutes As Integer = GetSetting(YSUtil_GetAppTitle, "RecurringEmail", "TimerInterval", 5)
		DTPicker1.Value = Now.AddMinutes(-nMinutes)
		
		' These are the defaults for a new schedule; a loaded series overwrites only the fields
		' its recurrence type uses, and every other control keeps these values.
		txtRandomDates.Text = ""
		optApptNoEndDate.Checked = True
		TabInterval.SelectedIndex = 0
		txtMonthlyAdjustment.Text = "0"
		txtYearlyAdjustment.Text = "0"
		txtDailyOccurrence.Text = "1"
		txtWeekOccurrence.Text = "1"
		txtMonthOccurrence.Text = "1"
		txtHourlyOccurrence.Text = "1"

        If Not m_scheduledEmail Is Nothing Then
            lblEditing.Text = m_scheduledEmail.Name
            m_templateFilePath = m_scheduledEmail.TemplateFilePath
            m_sreFileList = m_scheduledEmail.SendTheseFiles
            txtSendFolder.Text = m_scheduledEmail.SendThisFolder
            ' The folder checkbox is only switched on here, never off, so an empty folder leaves
            ' it in its designer state.
            If m_scheduledEmail.SendThisFolder <> "" Then chkSendFolder.Checked = True
            chkDisplayBeforeSending.Checked = m_scheduledEmail.DisplayBeforeSending
            chkOnlySendIfExists.Checked = m_scheduledEmail.OnlySendIfFileExists
            chkDeleteWanted.Checked = m_scheduledEmail.DeleteFilesAfterSend
            Dim sendTheseFiles As String = ""
            ' Each path is followed by a CRLF, so any non-empty list gives non-empty text with a
            ' trailing line break and checks the box; a Nothing or empty list leaves both controls
            ' unchanged.
            If Not m_sreFileList Is Nothing Then
                For i = 0 To m_sreFileList.Count - 1
                    sendTheseFiles = sendTheseFiles + m_sreFileList(i) + vbCrLf
                Next
                If sendTheseFiles <> "" Then
                    chkSendFiles.Checked = True
                    txtSendFiles.Text = sendTheseFiles
                End If
            End If
            seriesInfo = m_scheduledEmail.SeriesInfo
            ' An empty SeriesInfo skips all recurrence decoding and leaves the defaults set above.
            If seriesInfo <> "" Then
                Dim friendlyValues As RecurrenceGenerator.RecurrenceInfo = RecurrenceHelper.GetFriendlySeriesInfo(seriesInfo)
                DTPicker3.Value = friendlyValues.StartDate
                ' The same StartDate feeds both pickers; DTPicker3 displays its date and DTPicker1
                ' its time, replacing the timer-based default.
                DTPicker1.Value = friendlyValues.StartDate
                If friendlyValues.EndDateType = EndDateType.NoEndDate Then
                    optApptNoEndDate.Checked = True
                ElseIf friendlyValues.EndDateType = EndDateType.EndByDate Then
                    optApptEndDate.Checked = True
                    DTPicker2.Value = CDate(friendlyValues.EndDate)
                Else
                    optApptEndAfter.Checked = True
                    txtApptOccurrences.Text = friendlyValues.NumberOfOccurrences
                End If
                ' Each recurrence type checks its repeat box and switches TabInterval to its page:
                ' 0 daily, 1 weekly, 2 monthly, 3 yearly, 4 hourly, 5 random.
                If friendlyValues.RecurrenceType = RecurrenceGenerator.RecurrenceType.Daily Then
                    chkRepeatDaily.Checked = True
                    TabInterval.SelectedIndex = 0
                    If friendlyValues.DailyRegenType = DailyRegenType.EveryWeekday Then
                        Me.optDailyWeekday.Checked = True
                    ElseIf friendlyValues.DailyRegenType = DailyRegenType.EveryNumberOfDays Then
                        Me.optDailyDay.Checked = True
                        ' With Option Strict Off the numeric value is converted to text
                        ' implicitly.
                        txtDailyOccurrence.Text = friendlyValues.DailyRegenEveryXDays
                    End If
                ElseIf friendlyValues.RecurrenceType = RecurrenceGenerator.RecurrenceType.Weekly Then
                    chkRepeatWeekly.Checked = True
                    TabInterval.SelectedIndex = 1
                    ' Only EveryXWeeks fills the interval and day boxes; any other weekly
                    ' regeneration type leaves the defaults in place.
                    If friendlyValues.WeeklyRegenType = WeeklyRegenType.EveryXWeeks Then
                        txtWeekOccurrence.Text = friendlyValues.WeeklyRegenEveryXWeeks
                        chkWeekSunday.Checked = friendlyValues.WeeklySelectedDays.Sunday
                        chkWeekMonday.Checked = friendlyValues.WeeklySelectedDays.Monday
                        chkWeekTuesday.Checked = friendlyValues.WeeklySelectedDays.Tuesday
                        chkWeekWednesday.Checked = friendlyValues.WeeklySelectedDays.Wednesday
                        chkWeekThursday.Checked = friendlyValues.WeeklySelectedDays.Thursday
                        chkWeekFriday.Checked = friendlyValues.WeeklySelectedDays.Friday
                        chkWeekSaturday.Checked = friendlyValues.WeeklySelectedDays.Saturday
                    End If
                ElseIf friendlyValues.RecurrenceType = RecurrenceGenerator.RecurrenceType.Monthly Then
                    chkRepeatMonthly.Checked = True
                    TabInterval.SelectedIndex = 2
                    If friendlyValues.MonthlyRegenType = MonthlyRegenType.SpecificDate Then
                        optMonthDay.Checked = True
                        ' The day is matched by the combo's text, not its index, so a value of 12
                        ' selects the item "12" from the list LoadMonthDay built.
                        cboMonthDay.Text = friendlyValues.MonthlyRegenerateOnSpecificDateDayValue
                        txtMonthOccurrence.Text = friendlyValues.MonthlyRegenEveryXMonths
                    ElseIf friendlyValues.MonthlyRegenType = MonthlyRegenType.CustomDate Then
                        optMonthWeekday.Checked = True
                        ' PartOne indexes the five items from LoadMonthWeekdayOccurence directly;
                        ' PartTwo indexes cboMonthWeekday, whose items 0 to 2 are the fixed
                        ' language entries and 3 to 9 are Sunday to Saturday.
                        cboMonthWeekdayOccurrence.SelectedIndex = friendlyValues.MonthlySpecificDatePartOne
                        cboMonthWeekday.SelectedIndex = friendlyValues.MonthlySpecificDatePartTwo
                        txtMonthOccurrence.Text = friendlyValues.MonthlyRegenEveryXMonths
                        txtMonthlyAdjustment.Text = friendlyValues.AdjustmentValue
                    End If
                ElseIf friendlyValues.RecurrenceType = RecurrenceGenerator.RecurrenceType.Yearly Then
                    chkRepeatYearly.Checked = True
                    TabInterval.SelectedIndex = 3
                    If friendlyValues.YearlyRegenType = YearlyRegenType.SpecificDate Then
                        optYearDate.Checked = True
                        ' Day and month are 1-based while the combos are 0-based, so the 15th of
                        ' March becomes indexes 14 and 2.
                        cboYearDate.SelectedIndex = friendlyValues.SpecificDateDayValue - 1
                        cboYearDateMonth.SelectedIndex = friendlyValues.SpecificDateMonthValue - 1
                    ElseIf friendlyValues.YearlyRegenType = YearlyRegenType.CustomDate Then
                        optYearDay.Checked = True
                        ' As in the monthly case, the enums index the combos' items; the months
                        ' are 1-based.
                        cboYearDayOccurrence.SelectedIndex = friendlyValues.YearlySpecificDatePartOne
                        cboYearWeekday.SelectedIndex = friendlyValues.YearlySpecificDatePartTwo
                        cboYearDayMonth.SelectedIndex = friendlyValues.YearlySpecificDatePartThree - 1
                        txtYearlyAdjustment.Text = friendlyValues.AdjustmentValue
                    End If
                ElseIf friendlyValues.RecurrenceType = RecurrenceGenerator.RecurrenceType.Hourly Then
                    chkRepeatHourly.Checked = True
                    TabInterval.SelectedIndex = 4
                    If friendlyValues.HourlyRegenType = HourlyRegenType.EveryNumberOfHours Then
                        txtHourlyOccurrence.Text = friendlyValues.HourlyRegenEveryXHours
                    End If
                ElseIf friendlyValues.RecurrenceType = RecurrenceGenerator.RecurrenceType.Random Then
                    chkRepeatRandom.Checked = True
                    TabInterval.SelectedIndex = 5
                    ' The random regeneration type is logged before branching, so the log shows
                    ' which path was taken.
                    RecurringEmail.RecurringEmailShared.GlobalShared.WriteToLog("frmEditOneSchedule.Load", "RegenType: " + friendlyValues.RandomRegenType.ToString)
                    ' Only randomly generated series list their dates; any other random type
                    ' leaves txtRandomDates empty.
                    If friendlyValues.RandomRegenType = RandomRegenType.RandomlyGenerated Then
                        Dim randomValues As String = ""
                        ' The dates are regenerated from the stored series string rather than read
                        ' from friendlyValues.
                        Dim randomRecurrenceValues As RecurrenceGenerator.RecurrenceValues = RecurrenceGenerator.RecurrenceHelper.GetRecurrenceValues(seriesInfo)
                        If randomRecurrenceValues Is Nothing Then
                            RecurringEmail.RecurringEmailShared.GlobalShared.WriteToLog("frmEditOneSchedule.Load", "Warning: randomRecurrenceValues is Nothing!")
                        End If
                        ' The null-conditional gives Nothing when the values object is missing;
                        ' the empty list substituted below lets the count log and the loop run, so
                        ' the text box stays empty.
                        Dim randomDateValues As List(Of DateTime) = randomRecurrenceValues?.Values
                        If randomDateValues Is Nothing Then
                            RecurringEmail.RecurringEmailShared.GlobalShared.WriteToLog("frmEditOneSchedule.Load", "Warning: randomDateValues is Nothing!")
                            randomDateValues = New List(Of DateTime)
                        End If
                        RecurringEmail.RecurringEmailShared.GlobalShared.WriteToLog("frmEditOneSchedule.Load", "Values.Count: " & randomDateValues.Count)
                        ' The 1-based counter is shifted to a 0-based index, and each date becomes
                        ' one line of short date plus short time.
                        For count As Integer = 1 To randomDateValues.Count
                            Dim dateItem As Date = randomDateValues(count - 1)
                            randomValues += dateItem.ToShortDateString() + " " + dateItem.ToShortTimeString() + vbCrLf
                        Next
                        txtRandomDates.Text = randomValues
                    End If
                Else
                    ' After this message, loading continues, so the form still opens with the
                    ' defaults for the recurrence controls.
                    YSUtil_MsgBox("Error occurred.  Unrecognized recurrence type: " & friendlyValues.RecurrenceType, vbOK, "RecurringEmail.frmEditOneScheduleEvents.Load")
                End If
            End If
        End If

        ' Only the normal path reaches centering and the reset of m_initializing.
        YSUtil_CenterForm(Me)
		m_initializing = False
		Exit Sub
ErrHandler: 
        ' The handler ends the method after the message, so controls later in the sequence keep
        ' whatever state they had when the error occurred.
        YSUtil_MsgBox("Error occurred loading form.  Reason: " + Err.Description, vbOK, "RecurringEmail.frmEditOneSchedule.Load")
	End Sub

    ''' <summary>
    ''' Fills every recurrence combo in a fixed order; each loader clears its list first, so calling
    ''' this again does not duplicate items.
    ''' </summary>
    Private Sub LoadComboBoxes()
        On Error GoTo ErrHandler

        LoadMonthDay()
        LoadMonthWeekdayOccurence()
        LoadMonthWeekday()

        LoadYearDate()
        LoadYearDateMonth()

        LoadYearDayOccurrence()
        LoadYearWeekday()
        LoadYearDayMonth()

        ' Return keeps the normal path out of the handler.
        Return
ErrHandler:
        ' An error in any loader skips the loaders after it, leaving those combos empty.
        YSUtil_MsgBox("Error occurred.  Reason: " + Err.Description, vbOK, "RecurringEmail.LoadComboBoxes")
    End Sub

    ''' <summary>
    ''' Fills cboMonthDay with "1" to "31" and preselects today's day of the month.
    ''' </summary>
    Private Sub LoadMonthDay()
        Dim n As Integer, selectedIndex As Integer
        Dim currentDay As Integer
        Dim currentDateTime As Date = Now
        currentDay = currentDateTime.Day
        cboMonthDay.Items.Clear()
        For n = 1 To 31
            cboMonthDay.Items.Add(CStr(n))
            ' selectedIndex is 1-based here; on the 17th it becomes 17 and the selection lands on
            ' index 16, the item "17". Today's day is always in 1 to 31, so a match is always
            ' found.
            If n = currentDay Then selectedIndex = n
        Next
        cboMonthDay.SelectedIndex = selectedIndex - 1
    End Sub

    ''' <summary>
    ''' The five entries come from the language table in a fixed order, and that order is what
    ''' MonthlySpecificDatePartOne indexes when a schedule is loaded.
    ''' </summary>
    Private Sub LoadMonthWeekdayOccurence()
        cboMonthWeekdayOccurrence.Items.Clear()
        cboMonthWeekdayOccurrence.Items.Add(YSUtil_GetHelpForControl(Me.m_langStrings, 138))
        cboMonthWeekdayOccurrence.Items.Add(YSUtil_GetHelpForControl(Me.m_langStrings, 139))
        cboMonthWeekdayOccurrence.Items.Add(YSUtil_GetHelpForControl(Me.m_langStrings, 140))
        cboMonthWeekdayOccurrence.Items.Add(YSUtil_GetHelpForControl(Me.m_langStrings, 141))
        cboMonthWeekdayOccurrence.Items.Add(YSUtil_GetHelpForControl(Me.m_langStrings, 142))
        cboMonthWeekdayOccurrence.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Weekday with its default first day counts Sunday as 1, which lines up with WeekdayName
    ''' starting from Sunday below.
    ''' </summary>
    Private Sub LoadMonthWeekday()
        Dim n As Integer, selectedIndex As Integer
        Dim currentWeekday As Integer
        currentWeekday = Weekday(DateTime.Today)
        cboMonthWeekday.Items.Clear()
        cboMonthWeekday.Items.Add(YSUtil_GetHelpForControl(Me.m_langStrings, 143))
        cboMonthWeekday.Items.Add(YSUtil_GetHelpForControl(Me.m_langStrings, 144))
        cboMonthWeekday.Items.Add(YSUtil_GetHelpForControl(Me.m_langStrings, 145))
        For n = 1 To 7
            cboMonthWeekday.Items.Add(WeekdayName(n, False, FirstDayOfWeek.Sunday))
            ' After each add the count is n + 3, so the selection lands on the name just added: on
            ' a Tuesday, Weekday gives 3, the count is 6 and index 5 is Tuesday.
            If n = currentWeekday Then selectedIndex = cboMonthWeekday.Items.Count
        Next
        cboMonthWeekday.SelectedIndex = selectedIndex - 1
    End Sub

    ''' <summary>
    ''' Same logic as LoadMonthDay, for cboYearDate; all 31 days are listed whatever the month.
    ''' </summary>
    Private Sub LoadYearDate()
        Dim n As Integer, selectedIndex As Integer
        Dim currentDay As Integer
        Dim currentDateTime As Date = Now
        currentDay = currentDateTime.Day
        cboYearDate.Items.Clear()
        For n = 1 To 31
            cboYearDate.Items.Add(CStr(n))
            If n = currentDay Then selectedIndex = n
        Next
        cboYearDate.SelectedIndex = selectedIndex - 1
    End Sub

    ''' <summary>
    ''' MonthName gives the month's name for numbers 1 to 12; in June the selection lands on index
    ''' 5. The list order is what the loaded SpecificDateMonthValue - 1 indexes.
    ''' </summary>
    Private Sub LoadYearDateMonth()
        Dim n As Integer, selectedIndex As Integer
        Dim currentMonth As Integer
        currentMonth = Month(DateTime.Today)
        cboYearDateMonth.Items.Clear()
        For n = 1 To 12
            cboYearDateMonth.Items.Add(MonthName(n))
            If n = currentMonth Then selectedIndex = n
        Next
        cboYearDateMonth.SelectedIndex = selectedIndex - 1
    End Sub
    ''' <summary>
    ''' Same five entries as the monthly occurrence list, in the order YearlySpecificDatePartOne
    ''' indexes.
    ''' </summary>
    Private Sub LoadYearDayOccurrence()
        cboYearDayOccurrence.Items.Clear()
        cboYearDayOccurrence.Items.Add(YSUtil_GetHelpForControl(Me.m_langStrings, 138))
        cboYearDayOccurrence.Items.Add(YSUtil_GetHelpForControl(Me.m_langStrings, 139))
        cboYearDayOccurrence.Items.Add(YSUtil_GetHelpForControl(Me.m_langStrings, 140))
        cboYearDayOccurrence.Items.Add(YSUtil_GetHelpForControl(Me.m_langStrings, 141))
        cboYearDayOccurrence.Items.Add(YSUtil_GetHelpForControl(Me.m_langStrings, 142))
        cboYearDayOccurrence.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Same layout as cboMonthWeekday: three language entries, then Sunday to Saturday, with
    ''' today's weekday preselected.
    ''' </summary>
    Private Sub LoadYearWeekday()
        Dim n As Integer, selectedIndex As Integer
        Dim currentWeekday As Integer
        currentWeekday = Weekday(DateTime.Today)
        cboYearWeekday.Items.Clear()
        cboYearWeekday.Items.Add(YSUtil_GetHelpForControl(Me.m_langStrings, 143))
        cboYearWeekday.Items.Add(YSUtil_GetHelpForControl(Me.m_langStrings, 144))
        cboYearWeekday.Items.Add(YSUtil_GetHelpForControl(Me.m_langStrings, 145))
        For n = 1 To 7
            cboYearWeekday.Items.Add(WeekdayName(n, False, FirstDayOfWeek.Sunday))
            If n = currentWeekday Then selectedIndex = cboYearWeekday.Items.Count
        Next
        cboYearWeekday.SelectedIndex = selectedIndex - 1
    End Sub

    ''' <summary>
    ''' Month list for the custom-date yearly option; a loaded YearlySpecificDatePartThree of 1
    ''' selects index 0.
    ''' </summary>
    Private Sub LoadYearDayMonth()
        Dim n As Integer, selectedIndex As Integer
        Dim currentMonth As Integer
        currentMonth = Month(DateTime.Today)
        cboYearDayMonth.Items.Clear()
        For n = 1 To 12
            cboYearDayMonth.Items.Add(MonthName(n))
            If n = currentMonth Then selectedIndex = n
        Next
        cboYearDayMonth.SelectedIndex = selectedIndex - 1
    End Sub

    'Given a path and desired filename, if the given file
    'already exists, add a "-x" to the end of the filename, and increment x until a
    'non-existing file is found.
    'Returns a non-existing filepath
    Private Function PrepareFilename(path As String, suggestedFileName As String) As String
        On Error GoTo ErrHandler
        ' intLastLineNumber marks how far the function got and is reported in the error message.
        Dim intLastLineNumber As Integer = 2
        Dim retFile, file As String
        Dim periodPosition As Integer
        Dim partOne, partTwo As String

        Dim i As Integer

        retFile = path + suggestedFileName
        intLastLineNumber = 4
        ' Assigning the return value this early means the error path still returns the unsuffixed
        ' path.
        PrepareFilename = retFile

        i = 1
        intLastLineNumber = 6

        ' Dir returns an empty string when no file matches, so the loop stops at the first free
        ' name.
        Do While Dir(retFile) <> ""
            intLastLineNumber = 8
            ' The name is rebuilt from the original each pass, so suffixes replace rather than
            ' stack: report.txt, then report-1.txt, then report-2.txt.
            file = suggestedFileName

            'find the position of the final period
            periodPosition = InStrRev(file, ".")
            ' A name without a period gets the suffix at the end, so notes becomes notes-1.
            If periodPosition = 0 Then
                retFile = path + suggestedFileName + "-" + CStr(i)
            Else
                partOne = Mid(file, 1, periodPosition - 1)
                ' partTwo starts at the period, so the extension keeps its dot, as in report + -1
                ' + .txt.
                partTwo = Mid(file, periodPosition, Len(file) - periodPosition + 1)

                retFile = path + partOne + "-" + CStr(i) + partTwo
            End If
            i = i + 1
            intLastLineNumber = 10
        Loop

        Return retFile

ErrHandler:
        YSUtil_MsgBox("Error occurred.  LastLineNumber: " + CType(intLastLineNumber, String) + "; Reason: " + Err.Description, MsgBoxStyle.OkOnly, "RecurringEmail.PrepareFilename")
        ' After clearing the error, the function falls out with the value assigned before the
        ' loop.
        Err.Clear()
    End Function
	
	''' <summary>
	''' Returns the first send time for the schedule as text, built from the start-date and time
	''' pickers.
	''' </summary>
	Private Function GetFirstOccurrence(ByVal seriesInfo As String) As String
		On Error GoTo ErrHandler
		
		Dim dateAdded As Date
		Dim datePart As Date
		Dim timePart As Date
		
		datePart = DTPicker3.Value
		timePart = DTPicker1.Value
		
		' The date comes from DTPicker3 and the hour, minute and second from DTPicker1; the time
		' picker's own date part is ignored.
		dateAdded = New Date(datePart.Year, datePart.Month, datePart.Day, timePart.Hour, timePart.Minute, timePart.Second)

		' A start still in the future is returned as is, formatted as short date plus short time.
		If dateAdded > Now Then
            Return dateAdded.ToShortDateString & " " & dateAdded.ToShortTimeString
        End If

        ' Once the start has passed, RecurrenceHelper works out the next date from the series
        ' string; with Option Strict Off its result is converted implicitly to the String return
        ' type.
        Return RecurrenceHelper.GetNextDateIfNotExpired(dateAdded, seriesInfo)

ErrHandler: 
        ' On error both the reason and the inputs are shown, and the function returns Nothing, the
        ' default for a String.
        YSUtil_MsgBox("Error occurred.  Reason: " + Err.Description, vbOK, "RecurringEmail.GetFirstOccurrence")
        YSUtil_MsgBox("Parameters: " & dateAdded & "; " & seriesInfo, vbOK, "RecurringEmail.GetFirstOccurrence")
	End Function
	
End Class
