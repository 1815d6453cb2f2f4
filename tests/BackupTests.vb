' Backup to a zip, restore from one, and the rule of the automatic backup prompt.

Public Class BackupTests
    Inherits JobTest

    ''' <summary>
    ''' Built by plain concatenation, as are the other DataFolder paths in these tests, so
    ''' DataFolder is expected to end with a separator.
    ''' </summary>
    Private Function BackupZip() As String
        Return DataFolder & "ScheduledEmailsBackup.zip"
    End Function

    ''' <summary>
    ''' Returns the entry names in the zip's own order, which matters because callers compare them
    ''' with Assert.Equal against an ordered array.
    ''' </summary>
    Private Shared Function EntriesOf(ByVal path As String) As List(Of String)
        Dim zip As New C1.C1Zip.C1ZipFile()
        Dim names As New List(Of String)

        zip.Open(path)
        For index As Integer = 0 To zip.Entries.Count - 1
            names.Add(zip.Entries(index).FileName)
        Next
        zip.Close()
        Return names
    End Function

    ''' <summary>
    ''' Each call opens a new host and returns its panel with docking tab index 1 selected, the tab
    ''' these tests click their buttons on.
    ''' </summary>
    Private Function SettingsTab() As UC1
        Dim panel As UC1 = PanelOf(OpenHost())

        panel.C1DockingTab1.SelectedIndex = 1
        Return panel
    End Function

    <Fact>
    Public Sub BackupTwiceLeavesOneZipWithTheTemplatesAndTheList()
        Dim panel As UC1

        ' The second email points at Gone.msg, which is never written, so the backup must go ahead
        ' with a template missing and leave it out of the zip.
        StoreEmails(New CScheduledEmail With {.Name = "Report", .TemplateFilePath = WriteTemplate("Report.msg", "Report")},
                    New CScheduledEmail With {.Name = "Gone", .TemplateFilePath = IO.Path.Combine(Root, "Gone.msg")})
        panel = SettingsTab()
        Using modals As New Modals(DialogResult.OK)
            panel.btnBackup.PerformClick()
            Assert.Equal({Strings("106") & BackupZip()}, modals.Texts)
        End Using
        ' When the zip already exists, an extra question with key 105 comes first; answering Yes
        ' lets the backup replace the zip.
        Using modals As New Modals(DialogResult.Yes, DialogResult.OK)
            panel.btnBackup.PerformClick()
            Assert.Equal({Strings("105"), Strings("106") & BackupZip()}, modals.Texts)
        End Using

        ' The wildcard also matches names with text after .zip, so any copy left beside the backup
        ' would fail this check.
        Assert.Equal({BackupZip()}, IO.Directory.GetFiles(DataFolder, "*.zip*"))
        Assert.Equal({"Report.msg", "ScheduledEmails.xml"}, EntriesOf(BackupZip()))

        ' A list that can't be read makes no backup, and the last one is put back.
        IO.File.WriteAllText(DataFolder & "ScheduledEmails.xml", "not a list")
        ' Three answers cover three dialogs; only the last text is checked, and it carries the zip
        ' path.
        Using modals As New Modals(DialogResult.Yes, DialogResult.OK, DialogResult.OK)
            panel.btnBackup.PerformClick()
            Assert.Equal(Strings("104") & BackupZip(), modals.Texts.Last())
        End Using
        ' The zip and its two entries match those of the successful backup, so the failed run left
        ' the earlier backup in place.
        Assert.Equal({BackupZip()}, IO.Directory.GetFiles(DataFolder, "*.zip*"))
        Assert.Equal({"Report.msg", "ScheduledEmails.xml"}, EntriesOf(BackupZip()))
    End Sub

    <Fact>
    Public Sub RestoreBringsTheListBackWithItsTemplatesInTheDataFolder()
        ' The template lives outside the data folder, so a restored path in the data folder shows
        ' that restore rewrote it.
        Dim template As String = WriteTemplate("old/Report.msg", "Report")
        Dim zipPath As String = IO.Path.Combine(Root, "Backup.zip")
        Dim panel As UC1

        StoreEmails(New CScheduledEmail With {.Name = "Report", .TemplateFilePath = template})
        panel = SettingsTab()
        Using modals As New Modals(DialogResult.OK)
            panel.btnBackup.PerformClick()
        End Using
        IO.File.Move(BackupZip(), zipPath)
        IO.Directory.Delete(DataFolder, True)
        IO.File.Delete(template)
        panel = SettingsTab()

        ' zipPath answers the first dialog, recorded under key 107, and OK answers the message
        ' naming the zip.
        Using modals As New Modals(zipPath, DialogResult.OK)
            panel.btnRestore.PerformClick()
            Assert.Equal({Strings("107"), Strings("108") & zipPath}, modals.Texts)
        End Using
        Assert.Single(GridRows(panel))
        Assert.Equal(DataFolder & "Report.msg", StoredEmails().Single().TemplateFilePath)
        Assert.Contains("Subject: Report", IO.File.ReadAllLines(DataFolder & "Report.msg"))
    End Sub

    <Fact>
    Public Sub LoadOffersABackupWhenThereIsNoneOrItIsAMonthOld()
        ' Switched on here and off near the end, this setting gates every prompt this test
        ' expects.
        SaveSetting(Title, "RecurringEmail", "AutomaticBackupWanted", "True")

        ' No emails, no backup: nothing to ask.
        Using modals As New Modals()
            OpenHost()
            Assert.Empty(modals.Texts)
        End Using

        ' Emails and no backup: asked; No makes none, Yes makes one.
        StoreEmails(New CScheduledEmail With {.Name = "Report", .TemplateFilePath = WriteTemplate("Report.msg", "Report")})
        Using modals As New Modals(DialogResult.No)
            OpenHost()
            Assert.Equal({Strings("101")}, modals.Texts)
        End Using
        Assert.False(IO.File.Exists(BackupZip()))
        Using modals As New Modals(DialogResult.Yes, DialogResult.OK)
            OpenHost()
            ' The automatic backup ends with key 103, not the 106 of the button, though both
            ' append the zip path.
            Assert.Equal({Strings("101"), Strings("103") & BackupZip()}, modals.Texts)
        End Using

        ' A fresh backup: nothing to ask; one 30 days old: asked, unless the prompt is off.
        Using modals As New Modals()
            OpenHost()
            Assert.Empty(modals.Texts)
        End Using
        ' Backdating the zip by 30 days is enough for the next load to ask again.
        IO.File.SetLastWriteTime(BackupZip(), Now.AddDays(-30))
        Using modals As New Modals(DialogResult.No)
            OpenHost()
            Assert.Equal({Strings("101")}, modals.Texts)
        End Using
        SaveSetting(Title, "RecurringEmail", "AutomaticBackupWanted", "False")
        Using modals As New Modals()
            OpenHost()
            Assert.Empty(modals.Texts)
        End Using
    End Sub

End Class
