' Adding and editing a scheduled email through the editor that the panel opens, and the editor's
' checks.

Public Class EditorTests
    Inherits JobTest

    ''' <summary>
    ''' Single fails unless exactly one editor is open after Settle, so each test must let an editor
    ''' close before the next one opens.
    ''' </summary>
    Private Shared Function OpenEditor() As frmEditOneSchedule
        Settle()
        Return Application.OpenForms.OfType(Of frmEditOneSchedule)().Single()
    End Function

    <Fact>
    Public Sub AddSavesANewEmailThatTheListShows()
        Dim panel = PanelOf(OpenHost())
        Dim editor As frmEditOneSchedule
        Dim email As CScheduledEmail
        ' Answers the instructions window by ticking Check1 and closing with OK; the second add
        ' shows that this stops the window from coming back.
        Dim neverAgain As Action(Of Form) = Sub(window)
                                                CType(window, frmTemplateInstructions).Check1.Checked = True
                                                window.DialogResult = DialogResult.OK
                                            End Sub

        panel.cmdEmailAdd.PerformClick()
        editor = OpenEditor()
        ' A new email opens with caption key 22, five entries in the yearly occurrence list and no
        ' end date chosen.
        Assert.Equal(Strings("22"), editor.Text)
        Assert.Equal(5, editor.cboYearDayOccurrence.Items.Count)
        Assert.True(editor.optApptNoEndDate.Checked)

        ' neverAgain handles the instructions and TypeInto the subject that becomes the email's
        ' name.
        Using modals As New Modals(neverAgain, Modals.TypeInto("Weekly report"))
            editor.cmdCreateTemplate.PerformClick()
            Assert.Equal(Strings("75"), modals.Texts(0))
        End Using
        Assert.Equal("Weekly report", editor.lblEditing.Text)
        ' The new template is written to the data folder as Template.msg.
        Assert.True(IO.File.Exists(DataFolder & "Template.msg"))

        editor.chkRepeatWeekly.CheckState = CheckState.Checked
        editor.chkWeekMonday.Checked = True
        editor.txtApptOccurrences.Text = "3"
        editor.cmdOk.PerformClick()
        Settle()

        Assert.True(editor.IsDisposed)
        email = StoredEmails().Single()
        Assert.Equal("Weekly report", email.Name)
        Assert.Equal(DataFolder & "Template.msg", email.TemplateFilePath)
        Assert.Equal(3, RecurrenceHelper.GetFriendlySeriesInfo(email.SeriesInfo).NumberOfOccurrences)
        ' A grid row is a date and the name joined by |; the date part must parse and fall on
        ' Monday, the one weekday chosen.
        Assert.EndsWith("|Weekly report", GridRows(panel).Single())
        Assert.Equal(DayOfWeek.Monday, Date.Parse(GridRows(panel).Single().Split("|"c)(0)).DayOfWeek)

        ' The instructions were not to be shown again, and the new template takes a free name.
        panel.cmdEmailAdd.PerformClick()
        editor = OpenEditor()
        Using modals As New Modals(Modals.TypeInto("Second report"))
            editor.cmdCreateTemplate.PerformClick()
            ' Only one dialog now, and not the instructions, so the tick in Check1 was kept.
            Assert.NotEqual(Strings("75"), modals.Texts.Single())
        End Using
        Assert.Equal("Second report", editor.lblEditing.Text)
        ' Template.msg is taken, so the second template gets the suffix -1.
        Assert.True(IO.File.Exists(DataFolder & "Template-1.msg"))
    End Sub

    <Fact>
    Public Sub EditReopensTheEmailAndSavesIntoTheSameEntry()
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(Root, "reports")).FullName
        ' A monthly series from 1 Jan 2027 9:30 to 31 Dec 2030 with adjustment 1; GetValues below
        ' sets the second Tuesday every 2 months.
        Dim series As New MonthlyRecurrenceSettings(#1/1/2027 9:30 AM#, #12/31/2030#) With {.AdjustmentValue = 1}
        Dim panel As UC1
        Dim editor As frmEditOneSchedule
        Dim email As CScheduledEmail
        Dim info As RecurrenceInfo

        StoreEmails(New CScheduledEmail With {.Name = "Other"},
                    New CScheduledEmail With {.Name = "Monthly report", .TemplateFilePath = WriteTemplate("Monthly.msg", "Monthly report", DataFolder),
                                              .SeriesInfo = series.GetValues(MonthlySpecificDatePartOne.Second, MonthlySpecificDatePartTwo.Tuesday, 2).GetSeriesInfo(),
                                              .SendTheseFiles = New Collections.ObjectModel.Collection(Of String) From {IO.Path.Combine(folder, "a.txt")},
                                              .SendThisFolder = folder, .DisplayBeforeSending = True})
        panel = PanelOf(OpenHost())
        ' Row 2 selects the second stored email, the monthly one.
        SelectRow(panel, 2)
        panel.cmdEmailEdit.PerformClick()
        editor = OpenEditor()

        Assert.Equal("Monthly report", editor.lblEditing.Text)
        Assert.True(editor.chkRepeatMonthly.Checked)
        ' Index 2 of TabInterval is the tab the monthly series opens on.
        Assert.Equal(2, editor.TabInterval.SelectedIndex)
        Assert.True(editor.optMonthWeekday.Checked)
        ' Second maps to index 1 of the occurrence list and Tuesday to index 5 of the weekday
        ' list.
        Assert.Equal(1, editor.cboMonthWeekdayOccurrence.SelectedIndex)
        Assert.Equal(5, editor.cboMonthWeekday.SelectedIndex)
        Assert.Equal("2", editor.txtMonthOccurrence.Text)
        Assert.Equal("1", editor.txtMonthlyAdjustment.Text)
        Assert.True(editor.optApptEndDate.Checked)
        ' DTPicker2 holds the end date, DTPicker3 the start date and DTPicker1 the time of day.
        Assert.Equal(#12/31/2030#, editor.DTPicker2.Value.Date)
        Assert.Equal(#1/1/2027#, editor.DTPicker3.Value.Date)
        Assert.Equal(New TimeSpan(9, 30, 0), editor.DTPicker1.Value.TimeOfDay)
        Assert.True(editor.chkSendFiles.Checked)
        Assert.True(editor.chkSendFolder.Checked)
        Assert.Equal(folder, editor.txtSendFolder.Text)
        Assert.True(editor.chkDisplayBeforeSending.Checked)

        ' Create/Edit Template reopens the template file, with no instructions first.
        Using modals As New Modals(Modals.TypeInto("Renamed report"))
            editor.cmdCreateTemplate.PerformClick()
            ' For an email that already has a template, the subject entry is the only dialog.
            Assert.Single(modals.Texts)
        End Using
        Assert.Equal("Renamed report", editor.lblEditing.Text)

        editor.txtMonthOccurrence.Text = "3"
        editor.cmdOk.PerformClick()
        Settle()

        ' Still two emails and ID 2, so saving wrote into the edited entry instead of adding one.
        email = StoredEmails()(1)
        info = RecurrenceHelper.GetFriendlySeriesInfo(email.SeriesInfo)
        Assert.Equal(2, StoredEmails().Count)
        Assert.Equal(2, email.ID)
        Assert.Equal("Renamed report", email.Name)
        Assert.Equal(3, info.MonthlyRegenEveryXMonths)
        Assert.Equal(1, info.AdjustmentValue)
        Assert.Equal(#12/31/2030#, CDate(info.EndDate).Date)
        Assert.Equal(folder, email.SendThisFolder)
        ' Renaming rewrites the Subject line inside the template file itself.
        Assert.Equal("Subject: Renamed report", IO.File.ReadAllLines(DataFolder & "Monthly.msg").Single(Function(line) line.StartsWith("Subject:")))
        Assert.EndsWith("|Renamed report", GridRows(panel)(1))
    End Sub

    <Fact>
    Public Sub EditorChecksShowTheirMessageAndKeepTheFormOpen()
        Dim panel = PanelOf(OpenHost())
        Dim editor As frmEditOneSchedule
        ' The chosen template stays outside the data folder, and the saved path keeps it there.
        Dim template As String = WriteTemplate("Chosen.msg", "Chosen report")

        panel.cmdEmailAdd.PerformClick()
        editor = OpenEditor()

        ' No template
        Using modals As New Modals()
            ' Each failed check raises one message and leaves the editor visible for another try:
            ' key 76 when no template is set.
            editor.cmdOk.PerformClick()
            Assert.Equal({Strings("76")}, modals.Texts)
        End Using
        Assert.True(editor.Visible)

        ' Choose Existing Template reads the subject; no repeat box is ticked yet.
        Using modals As New Modals(template)
            editor.cmdChooseExistingTemplate.PerformClick()
        End Using
        Assert.Equal("Chosen report", editor.lblEditing.Text)
        Using modals As New Modals()
            editor.cmdOk.PerformClick()
            ' Key 137 when a template is set but no repeat box is ticked.
            Assert.Equal({Strings("137")}, modals.Texts)
        End Using
        Assert.True(editor.Visible)

        ' An end date before today
        editor.chkRepeatDaily.CheckState = CheckState.Checked
        ' A daily series whose end is yesterday is refused with key 178.
        editor.DTPicker2.Value = Today.AddDays(-1)
        Using modals As New Modals()
            editor.cmdOk.PerformClick()
            Assert.Equal({Strings("178")}, modals.Texts)
        End Using
        Assert.True(editor.Visible)

        ' An end before the start is moved to the start, and the email is saved.
        editor.DTPicker3.Value = Today.AddDays(2)
        editor.DTPicker2.Value = Today.AddDays(1)
        Using modals As New Modals()
            editor.cmdOk.PerformClick()
            Assert.Equal({Strings("173")}, modals.Texts)
        End Using
        Assert.True(editor.IsDisposed)
        Assert.Equal(Today.AddDays(2), CDate(RecurrenceHelper.GetFriendlySeriesInfo(StoredEmails().Single().SeriesInfo).EndDate).Date)
        Assert.Equal(template, StoredEmails().Single().TemplateFilePath)

        ' Escape closes the editor.
        panel.cmdEmailAdd.PerformClick()
        editor = OpenEditor()
        ' KeyPreview lets the form see keys first; OnKeyPress is called directly with Escape,
        ' character 27, which disposes the editor.
        Assert.True(editor.KeyPreview)
        CallPrivate(editor, "OnKeyPress", New KeyPressEventArgs(ChrW(27)))
        Assert.True(editor.IsDisposed)
    End Sub

End Class
