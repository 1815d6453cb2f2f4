' Stand-in for Outlook (Microsoft.Office.Interop.Outlook), a host program that can't be had here:
' the stand-in's store and its item files: it reads mail items and appointments, and writes mail
' items.
'
' The store is a folder: the one named by the environment variable OUTLOOK_STORE, or, when that is
' unset, "OutlookStandIn" under the ApplicationData folder. It is created when first needed.
'   <store>/Accounts.txt   the accounts, one SMTP address a line; the first is the default account
'   <store>/<name>/        a folder; its EntryID is <name>; its items are the files in it
'   <store>/Sent/          Send() writes each message sent here, as a new item file
'
' Item file format (UTF-8 text). Header lines "Key: value", one a line; keys are not case
' sensitive, unknown keys and lines without a colon are ignored. Then a line "Body:"; everything
' after it, to the end of the file, is the body, exactly as it stands (text on the "Body:" line
' itself is ignored).
'   Type: Mail | Appointment          (missing: Mail)
' A mail item:
'   To: a@example.com; b@example.com   the recipients, "; "-separated
'   Subject: ...
'   Account: me@example.com            the sending account's address; empty = the default account
'   Attachment: /path/to/file          one line for each attachment
' An appointment:
'   Subject: ...
'   Start: 2024-01-01T08:30:00         dates are invariant ("2024-01-01", "2024-01-01T08:30:00")
'   End: 2024-01-01T09:00:00           (missing: Start; missing Start: today)
'   RecurrenceType: olRecursWeekly     only when it recurs: with this line it has a pattern, and the
'                                      lines below belong to it. Enum values by name or number.
'   PatternStartDate: 2024-01-01T00:00:00   (missing: the date of Start)
'   PatternEndDate: 2024-03-01T00:00:00     (missing: 4501-12-31)
'   StartTime: 2024-01-01T08:30:00     only its time of day counts (missing: Start)
'   NoEndDate: False                   (missing: True unless Occurrences or PatternEndDate is given)
'   Occurrences: 5                     (missing: 0)
'   Interval: 2                        (missing: 1)
'   DayOfWeekMask: olMonday, olWednesday    (or 10; missing: 0)
'   DayOfMonth: 1                      (missing: the day of Start)
'   Instance: 1                        1-5 (missing: the week of the month of Start)
'   MonthOfYear: 1                     1-12 (missing: the month of Start)
'   Body:
'   the body text...

Friend Module ItemFile

    Friend Function StoreFolder() As String
        Dim folder As String = Environment.GetEnvironmentVariable("OUTLOOK_STORE")
        If String.IsNullOrEmpty(folder) Then
            folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "OutlookStandIn")
        End If
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>Reads an item file as a MailItem or an AppointmentItem.</summary>
    Friend Function Read(filePath As String) As Object
        Dim text As String = File.ReadAllText(filePath, Encoding.UTF8)
        Dim fields As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim attachments As New List(Of String)
        Dim body As String = ""
        Dim pos As Integer = 0
        Do While pos < text.Length
            Dim lineEnd As Integer = text.IndexOf(ControlChars.Lf, pos)
            If lineEnd < 0 Then lineEnd = text.Length
            Dim line As String = text.Substring(pos, lineEnd - pos).TrimEnd(ControlChars.Cr)
            Dim colon As Integer = line.IndexOf(":"c)
            If colon >= 0 Then
                Dim key As String = line.Substring(0, colon).Trim()
                Dim value As String = line.Substring(colon + 1).Trim()
                If String.Equals(key, "Body", StringComparison.OrdinalIgnoreCase) Then
                    ' The body starts right after the line "Body:".
                    body = If(lineEnd < text.Length, text.Substring(lineEnd + 1), "")
                    Exit Do
                ElseIf String.Equals(key, "Attachment", StringComparison.OrdinalIgnoreCase) Then
                    attachments.Add(value)
                Else
                    fields(key) = value
                End If
            End If
            pos = lineEnd + 1
        Loop

        If String.Equals(Field(fields, "Type"), "Appointment", StringComparison.OrdinalIgnoreCase) Then
            Dim appt As New AppointmentItem()
            appt.Subject = Field(fields, "Subject")
            appt.Body = body
            appt.Start = DateField(fields, "Start", Date.Today)
            appt.End = DateField(fields, "End", appt.Start)
            If fields.ContainsKey("RecurrenceType") Then
                Dim p As New RecurrencePattern(appt.Start)
                p.RecurrenceType = CType([Enum].Parse(GetType(OlRecurrenceType), fields("RecurrenceType"), True), OlRecurrenceType)
                p.PatternStartDate = DateField(fields, "PatternStartDate", p.PatternStartDate)
                p.PatternEndDate = DateField(fields, "PatternEndDate", p.PatternEndDate)
                p.StartTime = DateField(fields, "StartTime", p.StartTime)
                If fields.ContainsKey("NoEndDate") Then
                    p.NoEndDate = CBool(fields("NoEndDate"))
                Else
                    p.NoEndDate = Not (fields.ContainsKey("Occurrences") OrElse fields.ContainsKey("PatternEndDate"))
                End If
                p.Occurrences = IntField(fields, "Occurrences", p.Occurrences)
                p.Interval = IntField(fields, "Interval", p.Interval)
                If fields.ContainsKey("DayOfWeekMask") Then
                    p.DayOfWeekMask = CType([Enum].Parse(GetType(OlDaysOfWeek), fields("DayOfWeekMask"), True), OlDaysOfWeek)
                End If
                p.DayOfMonth = IntField(fields, "DayOfMonth", p.DayOfMonth)
                p.Instance = IntField(fields, "Instance", p.Instance)
                p.MonthOfYear = IntField(fields, "MonthOfYear", p.MonthOfYear)
                appt.Pattern = p
            End If
            Return appt
        End If

        Dim mail As New MailItem()
        mail.To = Field(fields, "To")
        mail.Subject = Field(fields, "Subject")
        mail.Body = body
        If Field(fields, "Account") <> "" Then mail.SendUsingAccount = New Account(fields("Account"))
        For Each attachment As String In attachments
            mail.Attachments.Add(attachment)
        Next
        Return mail
    End Function

    ''' <summary>Writes a mail item as an item file; its Account line is sentFrom when that is
    ''' given.</summary>
    Friend Sub Write(mail As MailItem, filePath As String, Optional sentFrom As String = Nothing)
        Dim sb As New StringBuilder()
        If sentFrom Is Nothing Then
            sentFrom = If(mail.SendUsingAccount Is Nothing, "", mail.SendUsingAccount.SmtpAddress)
        End If
        sb.AppendLine("Type: Mail")
        sb.AppendLine("To: " & mail.To)
        sb.AppendLine("Subject: " & mail.Subject)
        sb.AppendLine("Account: " & sentFrom)
        For Each attachment As String In mail.Attachments.Paths
            sb.AppendLine("Attachment: " & attachment)
        Next
        sb.AppendLine("Body:")
        sb.Append(mail.Body)
        File.WriteAllText(filePath, sb.ToString(), New UTF8Encoding(False))
    End Sub

    Private Function Field(fields As Dictionary(Of String, String), key As String) As String
        Dim value As String = Nothing
        If fields.TryGetValue(key, value) Then Return value
        Return ""
    End Function

    Private Function DateField(fields As Dictionary(Of String, String), key As String, fallback As Date) As Date
        If Not fields.ContainsKey(key) Then Return fallback
        Return Date.Parse(fields(key), CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind)
    End Function

    Private Function IntField(fields As Dictionary(Of String, String), key As String, fallback As Integer) As Integer
        If Not fields.ContainsKey(key) Then Return fallback
        Return Integer.Parse(fields(key), CultureInfo.InvariantCulture)
    End Function

End Module
