' RecurringEmail.RecurringEmailShared: one scheduled email.
Namespace Global.RecurringEmail.RecurringEmailShared

    ''' <summary>
    ''' A template to send on a recurrence series, with the files to attach and the send options.
    ''' </summary>
    Public Class CScheduledEmail

        Public Property ID As Integer
        Public Property Name As String = ""
        Public Property TemplateFilePath As String = ""
        Public Property SendTheseFiles As Collections.ObjectModel.Collection(Of String)
        Public Property SendThisFolder As String = ""
        Public Property DisplayBeforeSending As Boolean
        Public Property OnlySendIfFileExists As Boolean
        Public Property DeleteFilesAfterSend As Boolean
        Public Property SeriesInfo As String = ""
        Public Property FirstSendDate As String = ""
        ''' <summary>
        ''' The SMTP address of the Outlook account to send from; "" for the default account.
        ''' </summary>
        Public Property SendUsingAccount As String = ""

        ''' <summary>
        ''' The next date of the series that is not yet past, where one due within the last timer
        ''' interval still counts; "Series Ended" when none is left, "" when there is no series.
        ''' </summary>
        Public Function GetNextOccurrenceDate(ByVal timerIntervalMinutes As Integer) As String
            Dim nextDate As String

            If SeriesInfo = "" Then
                Return ""
            End If
            nextDate = RecurrenceGenerator.RecurrenceHelper.GetNextDateIfNotExpired(Now.AddMinutes(-timerIntervalMinutes), SeriesInfo)
            If nextDate = "" Then
                Return "Series Ended"
            End If
            Return nextDate
        End Function

        ''' <summary>
        ''' Sends the template now, with the listed files and the files of the folder attached. With
        ''' OnlySendIfFileExists, nothing is sent and False comes back when a listed file is missing
        ''' or the folder holds no file.
        ''' </summary>
        Public Function SendEmail(ByVal olApp As Microsoft.Office.Interop.Outlook.Application) As Boolean
            Dim files As New List(Of String)
            Dim folderFiles As String() = {}
            Dim mail As Microsoft.Office.Interop.Outlook.MailItem
            Dim account As Microsoft.Office.Interop.Outlook.Account

            If SendTheseFiles IsNot Nothing Then
                files.AddRange(SendTheseFiles)
            End If
            If SendThisFolder <> "" AndAlso IO.Directory.Exists(SendThisFolder) Then
                folderFiles = IO.Directory.GetFiles(SendThisFolder)
            End If
            If OnlySendIfFileExists AndAlso (files.Exists(Function(file) Not IO.File.Exists(file)) OrElse (SendThisFolder <> "" AndAlso folderFiles.Length = 0)) Then
                GlobalShared.WriteToLog("SendEmail", "Not sent, a file is missing: " & Name)
                Return False
            End If
            files = files.Where(Function(file) IO.File.Exists(file)).Concat(folderFiles).ToList()

            mail = olApp.CreateItemFromTemplate(TemplateFilePath)
            For Each file As String In files
                mail.Attachments.Add(file)
            Next
            If SendUsingAccount <> "" Then
                For Each account In olApp.Session.Accounts
                    If account.SmtpAddress = SendUsingAccount Then
                        mail.SendUsingAccount = account
                    End If
                Next
            End If
            If DisplayBeforeSending Then
                mail.Display(True)
            End If
            mail.Send()

            If DeleteFilesAfterSend Then
                files.ForEach(AddressOf IO.File.Delete)
            End If
            Return True
        End Function

    End Class

End Namespace
