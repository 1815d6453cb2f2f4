' Converting the schedules of an older version: the phrases of an appointment's body, the mapping of
' Outlook's patterns, and Convert... from a calendar or from a zip of appointment files.

Public Class ConversionTests
    Inherits JobTest

    ''' <summary>
    ''' One Outlook Application serves the whole class; PatternDates reads each appointment file
    ''' back through its CreateItemFromTemplate.
    ''' </summary>
    Private ReadOnly m_olApp As New Microsoft.Office.Interop.Outlook.Application()

    ''' <summary>
    ''' Writes an appointment file in the Outlook stand-in's format and gives its path.
    ''' </summary>
    Private Shared Function WriteAppointment(ByVal path As String, ByVal subject As String, ByVal body As String, ByVal ParamArray headers As String()) As String
        ' Creates the parent folder first so nested paths such as the calendar or appointments
        ' folders can be written.
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        ' Lines run Type, Subject, the given headers, then a Body: marker with the body after it,
        ' so every header must come before Body:.
        IO.File.WriteAllLines(path, {"Type: Appointment", "Subject: " & subject}.Concat(headers).Concat({"Body:", body}))
        Return path
    End Function

    ''' <summary>
    ''' Each call overwrites the same appointment.msg with an empty body, maps it with
    ''' GetRecurrencePattern and expands the series through RecurrenceHelper, so the dates cover the
    ''' whole round trip.
    ''' </summary>
    Private Function PatternDates(ByVal ParamArray headers As String()) As List(Of Date)
        Dim path As String = WriteAppointment(IO.Path.Combine(Root, "appointment.msg"), "Report", "", headers)

        Return RecurrenceHelper.GetRecurrenceValues(ConversionRoutines.GetRecurrencePattern(m_olApp.CreateItemFromTemplate(path))).Values
    End Function

    ''' <summary>
    ''' Reads a body with the phrase readers in the order that the conversion calls them.
    ''' </summary>
    Private Shared Function Phrases(ByVal ParamArray lines As String()) As Object()
        ' Lines are joined with vbCrLf here, while the calendar test builds its body with vbLf, so
        ' the readers meet both line endings.
        Dim body As String = String.Join(vbCrLf, lines)

        ' Results sit in a fixed order: template path, files, folder, display, only-if-exists,
        ' delete-after; the asserts rely on this order.
        Return {ConversionRoutines.GetTemplateFilePath(body), ConversionRoutines.GetFilesToSend(body), ConversionRoutines.GetFolderToSend(body),
                ConversionRoutines.GetDisplayBeforeSending(body), ConversionRoutines.GetOnlySendIfFileExists(body), ConversionRoutines.GetDeleteFilesAfterSend(body)}
    End Function

    <Fact>
    Public Sub PhraseReadersTakeEachPhraseOfABodyInTurn()
        Dim template As String = WriteTemplate("Weekly.msg", "Weekly")
        Dim inDataFolder As String = WriteTemplate("Moved.msg", "Moved", DataFolder)

        ' A bare phrase with nothing after its colon is enough to set each of the three flags to
        ' True.
        Assert.Equal({template, New Collections.ObjectModel.Collection(Of String) From {"/data/a.csv", "/data/b.csv"}, "/data/out", True, True, True},
                     Phrases("email: " & template, "send file: /data/a.csv", "send file: /data/b.csv", "send folder: /data/out", "display email:", "files exist:", "delete after send:"))
        ' With no send file line the files come back as Nothing, yet a missing folder comes back
        ' as an empty string, and an absent files exist phrase gives False.
        Assert.Equal({template, Nothing, "", True, False, True}, Phrases("email: " & template, "", "display email: yes", "delete after send: yes"))
        Assert.Equal({template, Nothing, "/data/out", False, True, False}, Phrases("email: " & template, "send folder: /data/out", "files exist:"))

        ' A template that is gone from its path is looked for in the data folder, after a message.
        Using modals As New Modals()
            ' /gone/Moved.msg does not exist, so the reader falls back to the file of the same
            ' name in the data folder, with two messages on the way.
            Assert.Equal(inDataFolder, Phrases("email: /gone/Moved.msg")(0))
            Assert.Equal(2, modals.Texts.Count)
        End Using
    End Sub

    <Fact>
    Public Sub GetRecurrencePatternMapsEachOutlookPattern()
        ' Every second day from 30 January rolls into February: 30 Jan, 1 Feb, 3 Feb, stopping at
        ' three occurrences.
        Assert.Equal({#1/30/2028 8:15:00 AM#, #2/1/2028 8:15:00 AM#, #2/3/2028 8:15:00 AM#},
                     PatternDates("Start: 2028-01-30T08:15:00", "RecurrenceType: olRecursDaily", "Interval: 2", "Occurrences: 3"))
        ' 1 March 2028 is a Wednesday, so the first date is Friday 3 March; the week of 6 March is
        ' skipped for interval 2, and Monday 27 March is kept, so the end date is inclusive.
        Assert.Equal({#3/3/2028 7:00:00 AM#, #3/13/2028 7:00:00 AM#, #3/17/2028 7:00:00 AM#, #3/27/2028 7:00:00 AM#},
                     PatternDates("Start: 2028-03-01T07:00:00", "RecurrenceType: olRecursWeekly", "Interval: 2", "DayOfWeekMask: olMonday, olFriday", "PatternEndDate: 2028-03-27"))
        ' Day 31 in a shorter month falls on its last day, 29 February in the leap year 2028.
        Assert.Equal({#1/31/2028 9:00:00 AM#, #2/29/2028 9:00:00 AM#, #3/31/2028 9:00:00 AM#},
                     PatternDates("Start: 2028-01-31T09:00:00", "RecurrenceType: olRecursMonthly", "DayOfMonth: 31", "Occurrences: 3"))
        ' Instance 5 gives the last Friday of each month: 28 Jan, 25 Feb, 31 Mar.
        Assert.Equal({#1/28/2028 9:00:00 AM#, #2/25/2028 9:00:00 AM#, #3/31/2028 9:00:00 AM#},
                     PatternDates("Start: 2028-01-01T09:00:00", "RecurrenceType: olRecursMonthNth", "Instance: 5", "DayOfWeekMask: olFriday", "Occurrences: 3"))
        ' A mask given as a number rather than day names is accepted as well.
        Assert.Equal({#1/4/2028 9:00:00 AM#, #2/2/2028 9:00:00 AM#},
                     PatternDates("Start: 2028-01-01T09:00:00", "RecurrenceType: olRecursMonthNth", "Instance: 2", "DayOfWeekMask: 62", "Occurrences: 2"))
        ' 2029 has no 29 February, so the second yearly date falls back to the 28th.
        Assert.Equal({#2/29/2028 6:00:00 AM#, #2/28/2029 6:00:00 AM#},
                     PatternDates("Start: 2028-02-29T06:00:00", "RecurrenceType: olRecursYearly", "DayOfMonth: 29", "MonthOfYear: 2", "Occurrences: 2"))
        ' The first Monday of September, 4 Sep 2028 and 3 Sep 2029; the series starts in the first
        ' September after the January start.
        Assert.Equal({#9/4/2028 8:00:00 AM#, #9/3/2029 8:00:00 AM#},
                     PatternDates("Start: 2028-01-01T08:00:00", "RecurrenceType: olRecursYearNth", "Instance: 1", "DayOfWeekMask: olMonday", "MonthOfYear: 9", "Occurrences: 2"))
        ' With no RecurrenceType the appointment gives a single date at its start.
        Assert.Equal({#5/5/2028 10:00:00 AM#}, PatternDates("Start: 2028-05-05T10:00:00", "End: 2028-05-05T11:00:00"))
    End Sub

    <Fact>
    Public Sub ConvertFromTheCalendarReplacesAppendsOrCancels()
        ' The saved CalendarEntryId, set below, names this folder under Store, so conversion reads
        ' both appointments from it.
        Dim calendar As String = IO.Path.Combine(Store, "Calendar")
        Dim file As String = IO.Path.Combine(Root, "figures.xls")
        Dim panel As UC1
        Dim converted As List(Of CScheduledEmail)

        WriteAppointment(IO.Path.Combine(calendar, "1.msg"), "Weekly report", "email: " & WriteTemplate("Weekly.msg", "Weekly") & vbLf & "send file: " & file & vbLf & "display email:",
                         "Start: 2028-03-01T07:00:00", "RecurrenceType: olRecursWeekly", "DayOfWeekMask: olMonday", "Occurrences: 2")
        WriteAppointment(IO.Path.Combine(calendar, "2.msg"), "Reminder", "email: " & WriteTemplate("Reminder.msg", "Reminder") & vbLf & "files exist:",
                         "Start: 2028-05-05T10:00:00")
        SaveSetting(Title, "RecurringEmail", "CalendarEntryId", "Calendar")
        StoreEmails(New CScheduledEmail With {.Name = "Old"})
        panel = PanelOf(OpenHost())
        panel.C1DockingTab1.SelectedIndex = 1

        ' Yes to the question with key 168 replaces the list, dropping Old; the closing message
        ' embeds the count, 2.
        Using modals As New Modals(DialogResult.Yes, DialogResult.OK)
            panel.cmdConvert.PerformClick()
            Assert.Equal({Strings("168"), Strings("111") & "2" & Strings("112")}, modals.Texts)
        End Using
        converted = StoredEmails()
        Assert.Equal({"Weekly report", "Reminder"}, converted.Select(Function(email) email.Name))
        Assert.Equal({file}, converted(0).SendTheseFiles)
        Assert.True(converted(0).DisplayBeforeSending And converted(1).OnlySendIfFileExists)
        ' Mondays only, starting from Wednesday 1 March, so the first is 6 March and two
        ' occurrences end at 13 March.
        Assert.Equal({#3/6/2028 7:00:00 AM#, #3/13/2028 7:00:00 AM#}, RecurrenceHelper.GetRecurrenceValues(converted(0).SeriesInfo).Values)
        Assert.Equal({#5/5/2028 10:00:00 AM#}, RecurrenceHelper.GetRecurrenceValues(converted(1).SeriesInfo).Values)
        Assert.Equal(2, GridRows(panel).Count)

        ' No appends the same two appointments again; the distinct ID count shows each copy got
        ' its own ID.
        Using modals As New Modals(DialogResult.No, DialogResult.OK)
            panel.cmdConvert.PerformClick()
        End Using
        Assert.Equal({"Weekly report", "Reminder", "Weekly report", "Reminder"}, StoredEmails().Select(Function(email) email.Name))
        Assert.Equal(4, StoredEmails().Select(Function(email) email.ID).Distinct().Count())

        ' Cancel ends after the first question, and the list keeps its four entries.
        Using modals As New Modals(DialogResult.Cancel)
            panel.cmdConvert.PerformClick()
            Assert.Single(modals.Texts)
        End Using
        Assert.Equal(4, StoredEmails().Count)
    End Sub

    <Fact>
    Public Sub ConvertFromAZipAppendsWithTemplatesCopiedUnderFreeNames()
        Dim zipPath As String = IO.Path.Combine(Root, "old", "Backup.zip")
        Dim zip As New C1.C1Zip.C1ZipFile()
        Dim panel As UC1
        Dim converted As List(Of CScheduledEmail)

        ' Weekly.msg already exists in the data folder, so the converted Weekly template must be
        ' copied under another name.
        StoreEmails(New CScheduledEmail With {.Name = "Existing", .TemplateFilePath = WriteTemplate("Weekly.msg", "Existing", DataFolder)})
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(zipPath))
        zip.Create(zipPath)
        zip.Entries.Add(WriteAppointment(IO.Path.Combine(Root, "appointments", "Recurrence - Weekly.msg"), "Weekly report", "email: " & WriteTemplate("old/Weekly.msg", "Weekly"),
                                         "Start: 2028-03-01T07:00:00", "RecurrenceType: olRecursWeekly", "DayOfWeekMask: olMonday", "Occurrences: 2"))
        zip.Entries.Add(WriteAppointment(IO.Path.Combine(Root, "appointments", "Recurrence - Single.msg"), "Reminder", "email: " & WriteTemplate("old/Single.msg", "Reminder"),
                                         "Start: 2028-05-05T10:00:00"))
        ' This entry's name lacks the ' - ' of the other two, and no email named Other is stored.
        zip.Entries.Add(WriteAppointment(IO.Path.Combine(Root, "appointments", "RecurrenceOther.msg"), "Other", "email: " & WriteTemplate("old/Other.msg", "Other"),
                                         "Start: 2028-05-05T10:00:00"))
        zip.Close()
        panel = PanelOf(OpenHost())
        panel.C1DockingTab1.SelectedIndex = 1

        ' No means append; zipPath answers the dialog with key 97, and the count in the last
        ' message is 3.
        Using modals As New Modals(DialogResult.No, zipPath, DialogResult.OK)
            panel.cmdConvert.PerformClick()
            Assert.Equal({Strings("168"), Strings("97"), Strings("111") & "3" & Strings("112")}, modals.Texts)
        End Using
        converted = StoredEmails()
        Assert.Equal({"Existing", "Reminder", "Weekly report"}, converted.Select(Function(email) email.Name))
        ' Single.msg is free and keeps its name, while Weekly.msg is taken and the copy becomes
        ' Template-1.msg.
        Assert.Equal({DataFolder & "Weekly.msg", DataFolder & "Single.msg", DataFolder & "Template-1.msg"}, converted.Select(Function(email) email.TemplateFilePath))
        Assert.Contains("Subject: Weekly", IO.File.ReadAllLines(DataFolder & "Template-1.msg"))
        Assert.Contains("Subject: Existing", IO.File.ReadAllLines(DataFolder & "Weekly.msg"))
        Assert.Equal({#3/6/2028 7:00:00 AM#, #3/13/2028 7:00:00 AM#}, RecurrenceHelper.GetRecurrenceValues(converted(2).SeriesInfo).Values)

        ' A list that can't be read is not overwritten.
        IO.File.WriteAllText(DataFolder & "ScheduledEmails.xml", "not a list")
        ' With the list unreadable, the last message has key 115 in place of the count.
        Using modals As New Modals(DialogResult.No, zipPath, DialogResult.OK)
            panel.cmdConvert.PerformClick()
            Assert.Equal({Strings("168"), Strings("97"), Strings("115")}, modals.Texts)
        End Using
        Assert.Equal("not a list", IO.File.ReadAllText(DataFolder & "ScheduledEmails.xml"))
    End Sub

End Class
