' Holds the repeat-pattern part of the schedule editing form: properties that give the form its
' Outlook application and scheduled email, and event handlers that keep the repeat choices
' consistent. The six repeat check boxes behave as a mutually exclusive group, and the shared
' m_initializing flag keeps their handlers from reacting to the changes they make themselves.
' Choosing the Random repeat, by its check box or by the tab at index 5, disables and greys the
' start and range controls, and leaving it enables them again. Opening or changing a month or year
' combo box selects its matching option button. Two date checks compare the end picker with the
' start picker and with today.
Imports ElnetoShared
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic
Imports RecurrenceGenerator
Imports RecurringEmail
Imports RecurringEmail.RecurringEmailShared
Imports ElnetoInterfaceEngine

Partial Friend Class frmEditOneSchedule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls for the random schedule: a date picker, a time picker, their labels, an add button
    ''' and a text box. WithEvents lets handlers bind to them through Handles clauses.
    ''' </summary>
    Private WithEvents lblRandomDates As System.Windows.Forms.Label
    Private WithEvents txtRandomDates As System.Windows.Forms.TextBox
    Private WithEvents cmdRandomAddDate As System.Windows.Forms.Button
    Private WithEvents dtpRandomTime As System.Windows.Forms.DateTimePicker
    Private WithEvents lblRandomlyNewTime As System.Windows.Forms.Label
    Private WithEvents dtpRandomDate As System.Windows.Forms.DateTimePicker
    Private WithEvents lblRandomlyNewDate As System.Windows.Forms.Label


#Region "Public Properties"

#Region "olApp Property"
    ''' <summary>
    ''' Plain pass-through to m_olApp, with no checks on get or set.
    ''' </summary>
    Public Property olApp() As Outlook.Application
        Get
            olApp = m_olApp
        End Get
        Set(value As Outlook.Application)
            m_olApp = value
        End Set
    End Property
#End Region

#Region "ScheduledEmail Property"
    ''' <summary>
    ''' The setter copies the email's name, template path and file list into the form's own fields,
    ''' so later code reads those fields rather than the object.
    ''' </summary>
    Public Property ScheduledEmail() As CScheduledEmail
        Get
            ScheduledEmail = m_scheduledEmail
        End Get
        Set(value As CScheduledEmail)

            m_scheduledEmail = value

            ' Assigning Nothing clears m_scheduledEmail, but the copied subject, template path and
            ' file list keep their earlier values.
            If m_scheduledEmail IsNot Nothing Then

                m_subject = m_scheduledEmail.Name
                m_templateFilePath = m_scheduledEmail.TemplateFilePath
                m_sreFileList = m_scheduledEmail.SendTheseFiles

                RecurringEmail.RecurringEmailShared.GlobalShared.WriteToLog("SetScheduledEmail", "Template path: " & m_templateFilePath)

            End If
        End Set
    End Property

#End Region

#End Region

#Region "General Routines"

    ''' <summary>
    ''' Checking Daily clears the other five repeat boxes. Unchecking it changes nothing, so the
    ''' user can end up with no repeat box checked.
    ''' </summary>
    Private Sub chkRepeatDaily_CheckedStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRepeatDaily.CheckStateChanged
        If Not m_initializing Then
            If chkRepeatDaily.Checked Then
                ' The flag is raised before clearing the other boxes so that their
                ' CheckStateChanged handlers, fired by these assignments, return at once instead
                ' of clearing boxes in turn.
                m_initializing = True
                chkRepeatWeekly.Checked = False
                chkRepeatMonthly.Checked = False
                chkRepeatYearly.Checked = False

                chkRepeatRandom.Checked = False
                chkRepeatHourly.Checked = False
                m_initializing = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same exclusive-group rule as Daily: checking Weekly clears the other five boxes under the
    ''' m_initializing guard.
    ''' </summary>
    Private Sub chkRepeatWeekly_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRepeatWeekly.CheckStateChanged
        If Not m_initializing Then
            If chkRepeatWeekly.Checked Then
                m_initializing = True
                chkRepeatDaily.Checked = False
                chkRepeatMonthly.Checked = False
                chkRepeatYearly.Checked = False
                chkRepeatHourly.Checked = False
                chkRepeatRandom.Checked = False
                m_initializing = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking Monthly clears the other five repeat boxes, guarded the same way.
    ''' </summary>
    Private Sub chkRepeatMonthly_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRepeatMonthly.CheckStateChanged
        If Not m_initializing Then
            If chkRepeatMonthly.Checked Then
                m_initializing = True
                chkRepeatDaily.Checked = False
                chkRepeatWeekly.Checked = False
                chkRepeatYearly.Checked = False
                chkRepeatHourly.Checked = False
                chkRepeatRandom.Checked = False
                m_initializing = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking Yearly clears the other five repeat boxes, guarded the same way.
    ''' </summary>
    Private Sub chkRepeatYearly_CheckedStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRepeatYearly.CheckStateChanged
        If Not m_initializing Then
            If chkRepeatYearly.Checked Then
                m_initializing = True
                chkRepeatDaily.Checked = False
                chkRepeatWeekly.Checked = False
                chkRepeatMonthly.Checked = False
                chkRepeatHourly.Checked = False
                chkRepeatRandom.Checked = False
                m_initializing = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking Hourly clears the other five repeat boxes, guarded the same way.
    ''' </summary>
    Private Sub chkRepeatHourly_CheckedStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRepeatHourly.CheckStateChanged

        If Not m_initializing Then
            If chkRepeatHourly.Checked Then
                m_initializing = True
                chkRepeatDaily.Checked = False
                chkRepeatWeekly.Checked = False
                chkRepeatMonthly.Checked = False
                chkRepeatYearly.Checked = False
                chkRepeatRandom.Checked = False
                m_initializing = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Unlike the other repeat handlers, this one also acts on uncheck, switching the start and
    ''' range controls off or on. Because the other handlers raise m_initializing before clearing
    ''' this box, the re-enable branch runs only when Random itself is unchecked directly.
    ''' </summary>
    Private Sub chkRepeatRandom_CheckedStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRepeatRandom.CheckStateChanged

        If Not m_initializing Then
            If chkRepeatRandom.Checked Then
                m_initializing = True

                chkRepeatDaily.Checked = False
                chkRepeatWeekly.Checked = False
                chkRepeatMonthly.Checked = False
                chkRepeatYearly.Checked = False
                chkRepeatHourly.Checked = False

                ' A random schedule does not use the start time, start date, end options, end date
                ' or occurrence count. These are disabled, and labels that cannot be disabled are
                ' greyed.
                Frame1.Enabled = False
                Label3.ForeColor = System.Drawing.Color.LightGray
                DTPicker3.Enabled = False
                Label1.ForeColor = System.Drawing.Color.LightGray
                DTPicker1.Enabled = False
                Frame3.Enabled = False
                optApptNoEndDate.Enabled = False
                optApptEndDate.Enabled = False
                optApptEndAfter.Enabled = False
                DTPicker2.Enabled = False
                txtApptOccurrences.Enabled = False
                Label2.ForeColor = System.Drawing.Color.LightGray

                m_initializing = False
            Else

                ' This is the exact reverse of the disable list above. A control added to one list
                ' must also be added to the other, or it stays disabled after leaving Random.
                m_initializing = True

                ' now enable everything - general that was disabled
                Frame1.Enabled = True
                Label3.ForeColor = System.Drawing.Color.Black
                DTPicker3.Enabled = True
                Label1.ForeColor = System.Drawing.Color.Black
                DTPicker1.Enabled = True
                Frame3.Enabled = True
                optApptNoEndDate.Enabled = True
                optApptEndDate.Enabled = True
                optApptEndAfter.Enabled = True
                DTPicker2.Enabled = True
                txtApptOccurrences.Enabled = True
                Label2.ForeColor = System.Drawing.Color.Black
                m_initializing = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' The selected index is logged before the guard, so tab changes made while m_initializing is
    ''' set are still recorded.
    ''' </summary>
    Private Sub TabInterval_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabInterval.SelectedIndexChanged

        RecurringEmail.RecurringEmailShared.GlobalShared.WriteToLog("SelectedIndexChanged", "SelectedIndex: " & TabInterval.SelectedIndex)

        ' While m_initializing is set, for example while a repeat check box handler is running,
        ' tab changes leave the control states as they are.
        If Not m_initializing Then

            Select Case TabInterval.SelectedIndex

                ' Index 5 is the tab the code marks as Random. It applies the same disable list as
                ' checking the Random box.
                Case 5
                    m_initializing = True
                    ' Random 
                    Frame1.Enabled = False
                    Label3.ForeColor = System.Drawing.Color.LightGray
                    DTPicker3.Enabled = False
                    Label1.ForeColor = System.Drawing.Color.LightGray
                    DTPicker1.Enabled = False
                    Frame3.Enabled = False
                    optApptNoEndDate.Enabled = False
                    optApptEndDate.Enabled = False
                    optApptEndAfter.Enabled = False
                    DTPicker2.Enabled = False
                    txtApptOccurrences.Enabled = False
                    Label2.ForeColor = System.Drawing.Color.LightGray
                    m_initializing = False

                ' Any other tab index restores every control that the Random case disabled.
                Case Else
                    m_initializing = True
                    ' general that was disabled
                    Frame1.Enabled = True
                    Label3.ForeColor = System.Drawing.Color.Black
                    DTPicker3.Enabled = True
                    Label1.ForeColor = System.Drawing.Color.Black
                    DTPicker1.Enabled = True
                    Frame3.Enabled = True
                    optApptNoEndDate.Enabled = True
                    optApptEndDate.Enabled = True
                    optApptEndAfter.Enabled = True
                    DTPicker2.Enabled = True
                    txtApptOccurrences.Enabled = True
                    Label2.ForeColor = System.Drawing.Color.Black
                    m_initializing = False

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Opening a combo box selects its option button, so whichever pattern the user starts editing
    ''' becomes the active one. Both month-weekday combos select optMonthWeekday, and the three
    ''' year-day combos select optYearDay.
    ''' </summary>
    Private Sub cboMonthDay_DropDown(eventSender As Object, eventArgs As EventArgs) Handles cboMonthDay.DropDown
        optMonthDay.Checked = True
    End Sub
    Private Sub cboMonthWeekday_DropDown(eventSender As Object, eventArgs As EventArgs) Handles cboMonthWeekday.DropDown
        optMonthWeekday.Checked = True
    End Sub
    Private Sub cboMonthWeekdayOccurrence_DropDown(eventSender As Object, eventArgs As EventArgs) Handles cboMonthWeekdayOccurrence.DropDown
        optMonthWeekday.Checked = True
    End Sub
    Private Sub cboYearDate_DropDown(eventSender As Object, eventArgs As EventArgs) Handles cboYearDate.DropDown
        optYearDate.Checked = True
    End Sub
    Private Sub cboYearDateMonth_DropDown(eventSender As Object, eventArgs As EventArgs) Handles cboYearDateMonth.DropDown
        optYearDate.Checked = True
    End Sub
    Private Sub cboYearDayMonth_DropDown(eventSender As Object, eventArgs As EventArgs) Handles cboYearDayMonth.DropDown
        optYearDay.Checked = True
    End Sub
    Private Sub cboYearDayOccurrence_DropDown(eventSender As Object, eventArgs As EventArgs) Handles cboYearDayOccurrence.DropDown
        optYearDay.Checked = True
    End Sub
    Private Sub cboYearWeekday_DropDown(eventSender As Object, eventArgs As EventArgs) Handles cboYearWeekday.DropDown
        optYearDay.Checked = True
    End Sub

    ''' <summary>
    ''' The same mapping applies on selection changes. This includes changes made from code, so
    ''' filling a combo while loading also checks its option button.
    ''' </summary>
    Private Sub cboMonthDay_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cboMonthDay.SelectedIndexChanged
        optMonthDay.Checked = True
    End Sub
    Private Sub cboMonthWeekday_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cboMonthWeekday.SelectedIndexChanged
        optMonthWeekday.Checked = True
    End Sub
    Private Sub cboMonthWeekdayOccurrence_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cboMonthWeekdayOccurrence.SelectedIndexChanged
        optMonthWeekday.Checked = True
    End Sub
    Private Sub cboYearDate_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cboYearDate.SelectedIndexChanged
        optYearDate.Checked = True
    End Sub
    Private Sub cboYearDateMonth_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cboYearDateMonth.SelectedIndexChanged
        optYearDate.Checked = True
    End Sub
    Private Sub cboYearDayMonth_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cboYearDayMonth.SelectedIndexChanged
        optYearDay.Checked = True
    End Sub
    Private Sub cboYearDayOccurrence_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cboYearDayOccurrence.SelectedIndexChanged
        optYearDay.Checked = True
    End Sub
    Private Sub cboYearWeekday_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles cboYearWeekday.SelectedIndexChanged
        optYearDay.Checked = True
    End Sub

    ''' <summary>
    ''' Opening the end-date picker switches the range choice to "end by date".
    ''' </summary>
    Private Sub DTPicker2_DropDown(eventSender As Object, eventArgs As EventArgs) Handles DTPicker2.DropDown
        optApptEndDate.Checked = True
    End Sub
    ''' <summary>
    ''' This also fires when code assigns DTPicker2.Value, as validateStartDateIsBeforeEndDate does,
    ''' so that clamp selects optApptEndDate too.
    ''' </summary>
    Private Sub DTPicker2_Change(eventSender As Object, eventArgs As EventArgs) Handles DTPicker2.ValueChanged
        optApptEndDate.Checked = True
    End Sub

    ''' <summary>
    ''' Compares full date-time values, not just dates. If the start is day 10 and the end is day 5,
    ''' the user sees the help text for MsgStartDateLargerThanEndDate and the end is moved to day
    ''' 10. Equal values pass.
    ''' </summary>
    Private Sub validateStartDateIsBeforeEndDate()
        If DTPicker2.Value < DTPicker3.Value Then
            MsgBox(CYSUtil.YSUtil_GetHelpForControl(m_langStrings, YSUtil_Enum_Help.MsgStartDateLargerThanEndDate), MsgBoxStyle.OkOnly, "Schedule Recurring Email")
            ' The end is clamped to the start rather than rejected, so the form never keeps an end
            ' that is earlier than its start after this call.
            DTPicker2.Value = DTPicker3.Value
        End If
    End Sub

    ''' <summary>
    ''' Returns False only when the end picker's date is earlier than today. Times are dropped, so
    ''' an end date equal to today, at any time, returns True.
    ''' </summary>
    Private Function ValidateEndDateIsAfterTodaysDate() As Boolean

        Dim result As Boolean = True
        If DTPicker2.Value.Date < Now.Date Then
            result = False
        End If

        Return result
    End Function


#End Region

End Class
