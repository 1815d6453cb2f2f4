' What every test starts from: its own data folder, Outlook store and settings, and the ways in
' that the host and the panel offer.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public MustInherit Class JobTest
    Implements IDisposable

    Protected Const Title As String = "RecurringEmail"
    Protected ReadOnly Root As String = IO.Path.Combine(IO.Path.GetTempPath(), "RecurringEmailTests", Guid.NewGuid().ToString("N"))
    Protected ReadOnly DataFolder As String
    Protected ReadOnly Store As String
    Protected ReadOnly Strings As Dictionary(Of String, String)
    ' The settings of whoever runs the tests, put back when a test ends.
    Private ReadOnly m_userSettings As String(,) = GetAllSettings(Title, "RecurringEmail")

    Protected Sub New()
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", IO.Path.Combine(Root, "config"))
        Environment.SetEnvironmentVariable("OUTLOOK_STORE", IO.Path.Combine(Root, "store"))
        ClearSettings()
        SaveSetting(Title, "RecurringEmail", "AutomaticBackupWanted", "False")
        DataFolder = ElnetoShared.YSUtil_GetAppDataFolder()
        Store = IO.Directory.CreateDirectory(IO.Path.Combine(Root, "store")).FullName
        ElnetoShared.YSUtil_LoadLanguageStrings(Strings, Title)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each window As Form In Application.OpenForms.Cast(Of Form)().ToList()
            window.Dispose()
        Next
        IO.Directory.Delete(Root, True)
        ClearSettings()
        For row As Integer = 0 To If(m_userSettings Is Nothing, -1, m_userSettings.GetUpperBound(0))
            SaveSetting(Title, "RecurringEmail", m_userSettings(row, 0), m_userSettings(row, 1))
        Next
    End Sub

    Private Shared Sub ClearSettings()
        Try
            DeleteSetting(Title)
        Catch ex As ArgumentException
        End Try
    End Sub

    ''' <summary>
    ''' Opens the example host with the panel, as its start does, and waits until it is shown.
    ''' </summary>
    Protected Function OpenHost() As RecurringEmailHost.HostForm
        Dim host As New RecurringEmailHost.HostForm()

        host.Show()
        Settle()
        Return host
    End Function

    Protected Shared Function PanelOf(ByVal host As RecurringEmailHost.HostForm) As UC1
        Return host.Panel
    End Function

    Protected Shared Sub Settle()
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
    End Sub

    ''' <summary>
    ''' The texts of the list's data rows: each row's next occurrence and name.
    ''' </summary>
    Protected Shared Function GridRows(ByVal panel As UC1) As List(Of String)
        Return Enumerable.Range(1, panel.grdScheduledEmail.Rows.Count - 1).Select(Function(row) CStr(panel.grdScheduledEmail(row, 1)) & "|" & CStr(panel.grdScheduledEmail(row, 2))).ToList()
    End Function

    Protected Shared Sub SelectRow(ByVal panel As UC1, ByVal row As Integer)
        Dim grid As DataGridView = panel.grdScheduledEmail

        grid.CurrentCell = grid.Rows(row - 1).Cells(1)
    End Sub

    Protected Shared Function StoredEmails() As List(Of CScheduledEmail)
        Dim emails As New CScheduledEmails()

        Assert.True(emails.Load())
        Return Enumerable.Range(0, emails.Count).Select(Function(index) emails.Item(index)).ToList()
    End Function

    Protected Shared Sub StoreEmails(ByVal ParamArray entries As CScheduledEmail())
        Dim emails As New CScheduledEmails()

        emails.Load()
        For Each entry In entries
            emails.Add(entry)
        Next
        Assert.True(emails.Save())
    End Sub

    ''' <summary>
    ''' Writes a template file, as Outlook saves one, and gives its path.
    ''' </summary>
    Protected Function WriteTemplate(ByVal name As String, ByVal subject As String, Optional ByVal folder As String = Nothing) As String
        Dim path As String = IO.Path.Combine(If(folder, Root), name)

        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        IO.File.WriteAllText(path, "Type: Mail" & vbLf & "To: team@example.com" & vbLf & "Subject: " & subject & vbLf & "Body:" & vbLf & "Hello" & vbLf)
        Return path
    End Function

    ''' <summary>
    ''' Calls a member that the program keeps private, such as a button's handler.
    ''' </summary>
    Protected Shared Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray arguments As Object()) As Object
        Return target.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, arguments)
    End Function

End Class
