' Fills the schedule editor's captions from a loaded language string table and adds small input
' behaviours: typing an occurrence count selects its matching option, and pressing Escape runs the
' same path as the Cancel button. SetControlsWithLocalStrings reads m_langStrings, so that table
' has to be filled before the call. It gives each control the string found at a fixed numeric
' index. The TextChanged handlers keep each count box and its option in step. The KeyPress handler
' sends the Escape character to cmdCancel_Click.
Partial Friend Class frmEditOneSchedule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each caption is looked up by its fixed index through YSUtil_GetHelpForControl, and no lookup
    ''' depends on another, so the order of the assignments doesn't matter. Several indices are
    ''' shared: 34 feeds lblDailyDay, lblMonthlyDays and lblYearlyDays; 155 feeds both plus-minus
    ''' labels; 163 feeds both random new-date and new-time labels; 44 feeds lblMonthlyRegen and
    ''' lblHourlyEmailOccursEvery. Editing one table entry therefore changes every control that uses
    ''' it.
    ''' </summary>
    Private Sub SetControlsWithLocalStrings()
        ' ----- Form -----
        Me.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 22)
        Frame5.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 23)
        cmdCreateTemplate.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 24)
        lblEditing.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 25)
        Frame1.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 26)
        Label3.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 27)
        Label1.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 28)
        Frame2.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 29)
        optDailyDay.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 33)
        lblDailyDay.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 34)
        optDailyWeekday.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 35)
        lblWeeklyWeeksOn.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 36)
        chkWeekMonday.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 37)
        chkWeekTuesday.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 38)
        chkWeekWednesday.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 39)
        chkWeekThursday.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 40)
        chkWeekFriday.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 41)
        chkWeekSaturday.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 42)
        chkWeekSunday.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 43)
        lblMonthlyRegen.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 44)
        lblMonthlyRegen2.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 45)
        optMonthWeekday.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 46)
        Label11.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 47)
        optMonthDay.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 48)
        Label10.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 49)
        optYearDate.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 51)
        Label12.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 52)
        optYearDay.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 53)
        Label13.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 54)
        Frame3.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 55)
        optApptNoEndDate.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 56)
        optApptEndDate.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 57)
        optApptEndAfter.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 58)
        Label2.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 59)
        Frame4.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 60)
        chkSendFiles.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 61)
        cmdChooseFiles.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 62)
        chkSendFolder.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 63)
        cmdChooseFolder.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 64)
        chkDisplayBeforeSending.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 65)
        cmdOk.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 66)
        cmdCancel.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 67)
        ' The tab pages and repeat controls below take their strings from the 147 to 167 block,
        ' except the monthly and yearly tabs, which use 31 and 32 from the earlier block.
        C1SuperLabel2.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 147)
        cmdChooseExistingTemplate.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 148)
        TabPageDaily.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 149)
        chkRepeatDaily.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 150)
        TabPageWeekly.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 151)
        chkRepeatWeekly.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 152)
        lblWeeklyEvery.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 153)
        TabPageMonthly.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 31)
        chkRepeatMonthly.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 154)
        lblMonthlyPlusMinus.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 155)
        lblMonthlyDays.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 34)
        TabPageYearly.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 32)
        chkRepeatYearly.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 156)
        lblYearlyPlusMinus.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 155)
        lblYearlyDays.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 34)
        TabPageHourly.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 157)
        chkRepeatHourly.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 158)
        lblHourlyEmailOccursEvery.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 44)
        lblHourlyHours.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 159)
        TabPageRandom.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 160)
        chkRepeatRandom.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 161)
        lblRandomDates.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 162)
        lblRandomlyNewDate.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 163)
        lblRandomlyNewTime.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 163)
        cmdRandomAddDate.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 164)
        lblRandomInstructions.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 165)
        chkOnlySendIfExists.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 166)
        chkDeleteWanted.Text = ElnetoShared.CYSUtil.YSUtil_GetHelpForControl(m_langStrings, 167)
    End Sub

    ''' <summary>
    ''' TextChanged fires for any change to Text, including assignments from code, so filling
    ''' txtApptOccurrences while loading a schedule also checks optApptEndAfter; code that restores
    ''' a different end rule has to set its option after the text.
    ''' </summary>
    Private Sub txtApptOccurrences_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtApptOccurrences.TextChanged
        optApptEndAfter.Checked = True
    End Sub

    ''' <summary>
    ''' Typing a day count checks optDailyDay, which keeps the count and the chosen daily rule in
    ''' step.
    ''' </summary>
    Private Sub txtDailyOccurrence_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDailyOccurrence.TextChanged
        optDailyDay.Checked = True
    End Sub

    ''' <summary>
    ''' A change in txtWeekOccurrence checks optDailyWeekday; like the other handlers, it also fires
    ''' when code sets the text.
    ''' </summary>
    Private Sub txtWeekOccurrence_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtWeekOccurrence.TextChanged
        optDailyWeekday.Checked = True
    End Sub

    Private Sub frmEditOneSchedule_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Asc turns the typed character into its code so it can be compared with Keys.Escape,
        ' whose value is 27; pressing Esc gives 27 and runs the cancel path.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = Keys.Escape Then
            ' Calls the Cancel button's handler directly with cmdCancel as sender, so Escape and a
            ' click on Cancel share one exit path.
            Call cmdCancel_Click(cmdCancel, New System.EventArgs())
        End If
        ' KeyAscii is not changed above, so the same character is written back. Handled is set
        ' only when the incoming character is NUL (code 0), which stops further processing of that
        ' key.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Parameterless delegate type nested in the form; any method matching it takes no arguments
    ''' and returns nothing.
    ''' </summary>
    Public Delegate Sub RefreshGridEventHandler()

End Class
