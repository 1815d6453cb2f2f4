' Deleting a scheduled email and sending one now, with the send options.

Public Class SendTests
    Inherits JobTest

    ''' <summary>
    ''' The Sent folder under the store exists only after a send, so before that the list is empty.
    ''' </summary>
    Private Function SentFiles() As String()
        Dim sent As String = IO.Path.Combine(Store, "Sent")

        Return If(IO.Directory.Exists(sent), IO.Directory.GetFiles(sent), {})
    End Function

    ''' <summary>
    ''' The file's text is its own name, and subfolders such as outbox are created first.
    ''' </summary>
    Private Function WriteFile(ByVal name As String) As String
        Dim path As String = IO.Path.Combine(Root, name)

        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        IO.File.WriteAllText(path, name)
        Return path
    End Function

    <Fact>
    Public Sub DeleteRemovesTheSelectedEmailFromTheFileAndTheList()
        Dim panel As UC1

        StoreEmails(New CScheduledEmail With {.Name = "First"}, New CScheduledEmail With {.Name = "Second"}, New CScheduledEmail With {.Name = "Third"})
        panel = PanelOf(OpenHost())
        ' Row 2 is "Second"; these emails have no series, so the next-occurrence column stays
        ' empty.
        SelectRow(panel, 2)
        panel.cmdEmailDelete.PerformClick()
        Assert.Equal({"First", "Third"}, StoredEmails().Select(Function(email) email.Name))
        Assert.Equal({"|First", "|Third"}, GridRows(panel))

        ' After this click and the next, the store ends empty, so this click must also delete one
        ' of the two emails left.
        panel.cmdEmailDelete.PerformClick()
        SelectRow(panel, 1)
        panel.cmdEmailDelete.PerformClick()
        Assert.Empty(StoredEmails())
        ' With the list empty, Edit, Delete and Test are all disabled.
        Assert.False(panel.cmdEmailEdit.Enabled Or panel.cmdEmailDelete.Enabled Or panel.cmdTestButton.Enabled)
    End Sub

    <Fact>
    Public Sub SendTestNowSendsTheSelectedEmailWithItsFiles()
        Dim file As String = WriteFile("report.pdf")
        Dim panel As UC1

        StoreEmails(New CScheduledEmail With {.Name = "Other", .TemplateFilePath = WriteTemplate("Other.msg", "Other")},
                    New CScheduledEmail With {.Name = "Report", .TemplateFilePath = WriteTemplate("Report.msg", "Monthly report"),
                                              .SendTheseFiles = New Collections.ObjectModel.Collection(Of String) From {file}})
        panel = PanelOf(OpenHost())
        ' "Other" is stored first, so row 2 is "Report"; Single also checks that only one email
        ' went out.
        SelectRow(panel, 2)
        panel.cmdTestButton.PerformClick()

        Dim lines As String() = IO.File.ReadAllLines(SentFiles().Single())
        Assert.Contains("Subject: Monthly report", lines)
        Assert.Contains("Attachment: " & file, lines)
    End Sub

    <Fact>
    Public Sub SendOptionsDecideWhetherAndWhatIsSent()
        Dim olApp As New Microsoft.Office.Interop.Outlook.Application()
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(Root, "outbox")).FullName
        Dim listed As String = WriteFile("listed.txt")
        Dim email As New CScheduledEmail With {.Name = "Report", .TemplateFilePath = WriteTemplate("Report.msg", "Report"),
                                               .SendTheseFiles = New Collections.ObjectModel.Collection(Of String) From {listed, IO.Path.Combine(Root, "missing.txt")},
                                               .SendThisFolder = folder, .OnlySendIfFileExists = True}
        Dim lines As String()

        ' Only if the files exist: a listed file is missing, then the folder holds none.
        Assert.False(email.SendEmail(olApp))
        email.SendTheseFiles.RemoveAt(1)
        ' With only the existing file listed, the folder is still empty, so the send is refused
        ' again.
        Assert.False(email.SendEmail(olApp))
        Assert.Empty(SentFiles())

        ' The folder's files are attached too, from the named account, and deleted after sending.
        Dim inFolder As String = WriteFile("outbox/data.csv")
        ' The store lists both accounts, and SendUsingAccount names the second.
        IO.File.WriteAllLines(IO.Path.Combine(Store, "Accounts.txt"), {"first@example.com", "second@example.com"})
        email.SendUsingAccount = "second@example.com"
        email.DeleteFilesAfterSend = True
        Assert.True(email.SendEmail(olApp))
        lines = IO.File.ReadAllLines(SentFiles().Single())
        Assert.Contains("Attachment: " & listed, lines)
        Assert.Contains("Attachment: " & inFolder, lines)
        Assert.Contains("Account: second@example.com", lines)
        ' DeleteFilesAfterSend removed both the listed file and the file from the folder.
        Assert.False(IO.File.Exists(listed) Or IO.File.Exists(inFolder))

        ' Without the check, a missing file is left out; the email is shown before it is sent.
        email.OnlySendIfFileExists = False
        email.DisplayBeforeSending = True
        ' The answer types the new subject into the item window that DisplayBeforeSending opens
        ' and saves it; Single shows that exactly one modal window opened.
        Using modals As New Modals(Modals.TypeInto("Report, read"))
            Assert.True(email.SendEmail(olApp))
            Assert.Single(modals.Texts)
        End Using
        ' Two emails have now been sent, and this one is expected last by name.
        lines = IO.File.ReadAllLines(SentFiles().OrderBy(Function(name) name).Last())
        Assert.Contains("Subject: Report, read", lines)
        ' The listed file and the folder's file were deleted by the previous send, and missing.txt
        ' never existed, so no attachment is left to add.
        Assert.DoesNotContain(lines, Function(line) line.StartsWith("Attachment:"))
    End Sub

End Class
