' The panel in its host: the list as stored, the hot help, and the settings kept by Apply.

Public Class HostTests
    Inherits JobTest

    <Fact>
    Public Sub PanelShowsTheStoredEmailsWithTheirNextOccurrenceAndHelp()
        ' Twelve hours from now's hour keeps the daily time away from the current hour; at 15:20,
        ' hour is 3.
        Dim hour As Integer = (Now.Hour + 12) Mod 24
        Dim start As Date = Today.AddDays(-1).AddHours(hour)
        ' Yesterday's start means the series has begun, so the next date is today's slot if it is
        ' still ahead, else tomorrow's; at 15:20, today's 03:00 is past, so the next date is
        ' tomorrow at 03:00.
        Dim nextDate As Date = If(Today.AddHours(hour) > Now, Today.AddHours(hour), Today.AddDays(1).AddHours(hour))

        ' The second series starts in 2020 and is expected to show as ended.
        StoreEmails(New CScheduledEmail With {.Name = "Daily report", .SeriesInfo = New DailyRecurrenceSettings(start).GetValues(1).GetSeriesInfo()},
                    New CScheduledEmail With {.Name = "Old notice", .SeriesInfo = New DailyRecurrenceSettings(#1/1/2020 9:00 AM#, 1).GetValues(1).GetSeriesInfo()})

        Dim host = OpenHost()
        Dim panel = PanelOf(host)

        ' Each data row joins its next occurrence, in this exact format, and its name with "|", in
        ' the order stored.
        Assert.Equal({nextDate.ToString("MM/dd/yyyy hh:mm:ss tt") & "|Daily report", "Series Ended|Old notice"}, GridRows(panel))
        ' Row 0 is the header row, whose column 1 takes the language string "99"; column 0 is
        ' hidden.
        Assert.Equal(Strings("99"), panel.grdScheduledEmail(0, 1))
        Assert.False(panel.grdScheduledEmail.Cols(0).Visible)
        Assert.True(panel.cmdEmailEdit.Enabled)

        ' The handler is private, so it is reached by reflection; hovering over Add puts string
        ' "4" into the host's hot help.
        CallPrivate(panel, "cmdEmailAdd_MouseMove", panel.cmdEmailAdd, New MouseEventArgs(MouseButtons.None, 0, 1, 1, 0))
        Assert.Equal(Strings("4"), host.HotHelp.Text)
    End Sub

    <Fact>
    Public Sub ChangedSettingsEnableApplyAndANewPanelShowsThem()
        Dim host = OpenHost()
        Dim panel = PanelOf(host)

        Assert.False(host.ApplyButton.Enabled)
        panel.chkTimerEnabled.Checked = False
        panel.txtTimerGranularity.Text = "10"
        panel.cboLateEmailSendOptions.Text = "Never"
        panel.chkDoNotPrompt.Checked = True
        Assert.True(panel.Dirty)
        Assert.True(host.ApplyButton.Enabled)

        host.ApplyButton.PerformClick()
        Assert.False(panel.Dirty)
        Assert.False(host.ApplyButton.Enabled)

        ' A fresh host can only show these values if Apply saved them to the settings.
        panel = PanelOf(OpenHost())
        Assert.False(panel.chkTimerEnabled.Checked)
        Assert.Equal("10", panel.txtTimerGranularity.Text)
        Assert.Equal("Never", panel.cboLateEmailSendOptions.Text)
        Assert.True(panel.chkDoNotPrompt.Checked)
    End Sub

End Class
