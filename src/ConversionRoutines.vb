' Reads recurring-email definitions from a dedicated Outlook calendar and turns each one into
' values for sending. GetRecurringEmailCalendar finds that calendar from an entry ID kept in the
' VB settings store. GetMasterAppointments gathers the calendar's series masters and its one-off
' appointments, keeping only one one-off per subject. GetRecurrencePattern maps an appointment's
' Outlook recurrence onto a RecurrenceGenerator settings object and returns that object's series
' description. The body parsers read numbered phrases through CKeywords and share the module-level
' m_phraseIndex cursor, so they must run in order: template path, files to send, folder, display,
' files exist, then delete after send.
Imports System.IO
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports Microsoft.Office.Interop.Outlook
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports ElnetoShared
Imports RecurrenceGenerator
Imports RecurringEmail.RecurringEmailShared.GlobalShared

Module ConversionRoutines

#Region "Constants"
    'Settings key of the calendar and current phrase position in the appointment body
    Private Const m_prefCalendarEntryId As String = "CalendarEntryId"
    ''' <summary>
    ''' Cursor into the numbered phrases of an appointment body, shared by the body parsers.
    ''' GetTemplateFilePath resets it to 1 and GetFilesToSend restarts it at 2. Each later parser
    ''' reads the phrase at the cursor and moves it on only when its own keyword matches, so an
    ''' absent option leaves the cursor on the same phrase for the next parser.
    ''' </summary>
    Private m_phraseIndex As Integer

    'Constants used as day masks for Outlook
    Private Const m_dayOfTheMonth As Integer = 127
    Private Const m_weekdayOfTheMonth As Integer = 62
    Private Const m_weekendDayOfTheMonth As Integer = 65
    Private Const m_dayOfTheYear As Integer = 127
    Private Const m_weekdayOfTheYear As Integer = 62
    Private Const m_weekendDayOfTheYear As Integer = 65

    'Constants used in the email templates
    Private Const m_key_email As String = "email: "
    ''' <summary>
    ''' All keys are found with case-sensitive InStr, and a key may sit anywhere in its phrase. For
    ''' the email, send file and send folder keys, the whole key, trailing space included, is
    ''' skipped and the rest of the phrase is trimmed to form the value. The three flag keys are
    ''' trimmed before matching, so their trailing space does not matter.
    ''' </summary>
    Private Const m_key_displayEmail As String = "display email: "
    Private Const m_key_sendFile As String = "send file: "
    Private Const m_key_sendFolder As String = "send folder: "
    Private Const m_key_onlySendIfFileExists As String = "files exist:"
    Private Const m_key_deleteAfterSend As String = "delete after send: "

#End Region

#Region "Find the appointments and convert into the template values"
    ''' <summary>
    ''' Find the calendar that has the appointments created
    ''' to set the email parameters
    ''' </summary>
    ''' <param name="olApp">The parent application</param>
    ''' <returns>The calendar containing the recurring emails</returns>
    Public Function GetRecurringEmailCalendar( _
            ByVal olApp As Microsoft.Office.Interop.Outlook.Application _
            ) As MAPIFolder
        ' Stays Nothing when there is no application, no stored ID, or no folder for that ID.
        Dim olCalendar As MAPIFolder = Nothing
        If olApp Is Nothing Then Return olCalendar

        ' From here an error shows a message naming the last iProgress marker and falls out of the
        ' function; the function's own return value was never set, so the result is Nothing.
        On Error GoTo ErrHandler
        Dim iProgress As Integer = 2
        ' GetSetting reads the ID saved under the application title and the RecurringEmail
        ' section; the empty default means no calendar has been chosen yet.
        Dim strCalendarEntryId As String = GetSetting(CYSUtil.YSUtil_GetAppTitle(), "RecurringEmail", _
                m_prefCalendarEntryId, "")

        'Exit if no calendar identified yet
        If strCalendarEntryId = "" Then Return olCalendar

        iProgress = 12
        ' The MAPI namespace is what resolves a folder from its stored entry ID.
        Dim olNamespace As Outlook.NameSpace = olApp.GetNamespace("MAPI")

        'Test for existence of the calendar
        iProgress = 14
        ' Resume Next lets an unknown or stale entry ID leave olUserCalendar as Nothing instead of
        ' jumping to the message box, so a missing calendar gives a silent Nothing result.
        On Error Resume Next
        Dim olUserCalendar As MAPIFolder = olNamespace.GetFolderFromID( _
                strCalendarEntryId, System.Reflection.Missing.Value)

        iProgress = 16
        If olUserCalendar Is Nothing Then
            iProgress = 18
            Return olCalendar
        End If

        iProgress = 22
        ' Normal error handling returns once the lookup has been checked.
        On Error GoTo ErrHandler
        olCalendar = olUserCalendar

        'Release memory
        iProgress = 26
        olUserCalendar = Nothing

        iProgress = 28
        olNamespace = Nothing

        Return olCalendar

ErrHandler:
        Dim strMsg As String = "Error occurred.  LastLineNumber: " & iProgress & _
                    "; Reason: " & Err.Description
        CYSUtil.YSUtil_MsgBox(strMsg, MsgBoxStyle.OkOnly, "RecurringEmail.GetRecurringEmailCalendar")

    End Function

    ''' <summary>
    ''' Find the appointments that designate when to send the messages
    ''' so they can be converted into the recurrence values
    ''' </summary>
    ''' <param name="olApp">The parent application</param>
    ''' <returns>Collection of email appointments</returns>
    Public Function GetMasterAppointments( _
            ByVal olApp As Microsoft.Office.Interop.Outlook.Application _
            ) As Collection(Of AppointmentItem)
        ' Stays Nothing when there is no application or no calendar, and becomes an empty
        ' collection when the calendar exists but holds nothing qualifying, so callers can tell
        ' the two apart.
        Dim olAppts As Collection(Of AppointmentItem) = Nothing
        If olApp Is Nothing Then Return olAppts

        On Error GoTo ErrHandler

        ' iProgress records the last step reached; the handler prints it.
        Dim iProgress As Integer = 2
        Dim strErr, strSubject As String
        Dim olItem As Object
        Dim olAppt As Outlook.AppointmentItem
        ' Subjects of the one-off appointments already taken, so only the first non-recurring item
        ' with a given subject is kept.
        Dim strOlAppts As New StringCollection
        Dim olSubfolder As MAPIFolder = GetRecurringEmailCalendar(olApp)
        iProgress = 4
        If Not olSubfolder Is Nothing Then
            'Found the calendar --
            'retrieve its items, and copy the appointments one-by-one
            iProgress = 6
            olAppts = New Collection(Of AppointmentItem)

            iProgress = 8
            Dim olItems As Items = olSubfolder.Items

            'Set this property so that if there are any recurring entries
            'that were created from older routines it won't get duplicated
            iProgress = 10
            olItems.IncludeRecurrences = False

            iProgress = 12
            Dim iCount As Integer
            Dim iIndex As Integer

            ' Items is indexed from 1, and the count is read once before the loop starts.
            iCount = olItems.Count
            For iIndex = 1 To iCount

                iProgress = 14
                olItem = olItems.Item(iIndex)

                iProgress = 16
                ' Items whose type name is not AppointmentItem are skipped without a message.
                If CYSUtil.OutlookTypeName(olItem) = "AppointmentItem" Then
                    ' Errors in the cast are caught under Resume Next and their text is kept in
                    ' strErr. Because olAppt is reset to Nothing after each item, a failed cast
                    ' leaves it Nothing, which leads to the message branch below.
                    On Error Resume Next
                    olAppt = olItem
                    System.Windows.Forms.Application.DoEvents()
                    olAppt = olItem

                    strErr = Err.Description
                    Err.Clear()

                    If Not olAppt Is Nothing Then

                        'Only add if the occurrence is either a recurring item 
                        'or an occurrence that has not yet been created
                        If olAppt.RecurrenceState = Outlook.OlRecurrenceState.olApptMaster Then
                            ' Series masters are always added, even when several share a subject.
                            ' Occurrences and exceptions match neither test and are dropped.
                            iProgress = 18
                            olAppts.Add(olAppt)
                            iProgress = 20
                        ElseIf olAppt.RecurrenceState = Outlook.OlRecurrenceState.olApptNotRecurring Then
                            '18 Apr 2014 - Use only unique emails so that there
                            'will not be extra emails when comparing
                            iProgress = 21
                            strSubject = olAppt.Subject
                            ' For example, two one-off appointments both titled Weekly report give
                            ' one entry: the one that comes first in Items order.
                            If Not strOlAppts.Contains(strSubject) Then
                                olAppts.Add(olAppt)
                                strOlAppts.Add(strSubject)
                            End If
                        End If
                    Else
                        strErr = "Error occurred setting olAppt.  TypeName: " _
                                & CYSUtil.OutlookTypeName(olItem) & ";  Reason: " & strErr
                        CYSUtil.YSUtil_MsgBox(strErr, MsgBoxStyle.OkOnly, "RecurringEmail.GetMasterAppointments")
                    End If

                    ' Restores the outer handler and clears olAppt so the next item starts from
                    ' Nothing.
                    On Error GoTo ErrHandler
                    olAppt = Nothing
                End If

                iProgress = 22
                olItem = Nothing
            Next

            'OK, now assign the new collection of appointments
            iProgress = 24
            ' The result is assigned to the function name rather than returned, so the clean-up
            ' below still runs before Exit Function.
            GetMasterAppointments = olAppts

            'Release memory
            iProgress = 26
            olItems = Nothing

        End If

        olSubfolder = Nothing

        Exit Function

' At marker 16 the failure came from the type check, so the item's type name is also shown, and
' the subject as well if olAppt was set. The function returns whatever had been assigned to its
' name, which is Nothing before marker 24.
ErrHandler:
        strErr = "Error Occurred.  LastLineNumber: " & iProgress & _
                    "; Reason: " & Err.Description
        CYSUtil.YSUtil_MsgBox(strErr, MsgBoxStyle.OkOnly, "RecurringEmail.GetMasterAppointments")

        If iProgress = 16 Then
            'Provides additional feedback if running Outlook 2000
            strErr = "Type: " & CYSUtil.OutlookTypeName(olItem)
            CYSUtil.YSUtil_MsgBox(strErr, MsgBoxResult.Ok, "RecurringEmail.GetMasterAppointments")

            If Not olAppt Is Nothing Then
                strErr = "Subject: " & olAppt.Subject
                CYSUtil.YSUtil_MsgBox(strErr, MsgBoxResult.Ok, "RecurringEmail.GetMasterAppointments")
            End If
        End If

    End Function

    ''' <summary>
    ''' Get the template path, if any, that should be used
    ''' </summary>
    ''' <param name="olApptBody">The body of the Outlook appointment</param>
    ''' <returns>The file path as a String</returns>
    Public Function GetTemplateFilePath(ByVal olApptBody As String) As String

        On Error GoTo ErrHandler
        ' Preset so that the error path returns an empty string.
        GetTemplateFilePath = ""
        Dim iProgress As Integer = 2

        'Locate the file location
        Dim oKeywords As New CKeywords
        oKeywords.KeywordList = olApptBody
        ' Resets the shared cursor: the email key is read from phrase 1, and GetFilesToSend
        ' continues from phrase 2.
        m_phraseIndex = 1
        Dim strPhrase As String = oKeywords.PhraseItem(m_phraseIndex)
        '20 Apr 2011 - Make the comparison case sensitive
        Dim intStart As Integer = InStr(1, strPhrase, m_key_email, CompareMethod.Binary)

        ' A missing key is only logged; the extraction and file checks below still run.
        If intStart = 0 Then
            'No template file specified
            WriteToLog("ConvertFromAppointments", "There is no template email defined")
        End If

        iProgress = 4
        ' For example, the phrase "email: C:\T\a.oft" (17 characters) gives intStart 1, then 8
        ' after skipping the key, and intLen 17 - 8 + 1 = 10, so Mid returns "C:\T\a.oft".
        intStart += Len(m_key_email)
        Dim intLen As Integer = Len(strPhrase) - intStart + 1
        Dim strFilePath As String = Mid$(strPhrase, intStart, intLen)

        strFilePath = strFilePath.Trim
        ' When the named file does not exist, one fallback is tried: the same file name appended
        ' directly to the folder string from YSUtil_GetAppDataFolder. If that file is also
        ' missing, the result is an empty string, after a message box at each step.
        If Not My.Computer.FileSystem.FileExists(strFilePath) Then
            iProgress = 6
            Dim strTemplatePath As String
            Dim strMsg As String = "Error occurred.  No email template can be found at " _
                    & strFilePath
            CYSUtil.YSUtil_MsgBox(strMsg, MsgBoxStyle.OkOnly, "RecurringEmail.GetTemplateFilePath")

            strTemplatePath = CYSUtil.YSUtil_GetAppDataFolder(False) & Path.GetFileName(strFilePath)

            'No more tries
            iProgress = 8
            CYSUtil.YSUtil_MsgBox("Looking at " & strTemplatePath, MsgBoxStyle.OkOnly,
                                  "RecurringEmail.GetTemplateFilePath")
            If Not My.Computer.FileSystem.FileExists(strTemplatePath) Then
                strMsg = "Error occurred.  No email template can be found at " & strTemplatePath & _
                            ControlChars.NewLine & "Please edit this template to create it."
                CYSUtil.YSUtil_MsgBox(strMsg, MsgBoxStyle.OkOnly, "RecurringEmail.GetTemplateFilePath")
                strTemplatePath = ""
            End If

            strFilePath = strTemplatePath
        End If

        iProgress = 10
        WriteToLog("GetTemplatePath", "Template Path: " & strFilePath)

        Return strFilePath

ErrHandler:
        CYSUtil.YSUtil_MsgBox("Error occurred at line " & iProgress & ".  Reason: " _
                & Err.Description, MsgBoxResult.Ok, "RecurringEmail.GetTemplateFilePath")
    End Function

    ''' <summary>
    ''' Determine if there are any files to send
    ''' </summary>
    ''' <param name="olApptBody">The appointment body from Outlook</param>
    ''' <returns>The collection of files to send, if any</returns>
    Public Function GetFilesToSend(ByVal olApptBody As String) As Collection(Of String)
        On Error GoTo ErrHandler

        ' Returns Nothing when phrase 2 holds no send file key or when an error occurs; otherwise
        ' it returns a collection with at least one path.
        Dim colFilesToSend As Collection(Of String) = Nothing
        Dim iProgress As Integer = 14

        'See if there are any files to send; if so, put into a collection
        m_phraseIndex = 2
        Dim oKeywords As New CKeywords
        oKeywords.KeywordList = olApptBody
        Dim strPhrase As String = oKeywords.PhraseItem(m_phraseIndex)

        '20 Apr 2011 - Make the comparison case sensitive
        Dim intStart As Integer = InStr(1, strPhrase, m_key_sendFile, CompareMethod.Binary)
        If intStart = 0 Then
            Return Nothing
        End If

        colFilesToSend = New Collection(Of String)
        ' Consumes consecutive phrases that contain the key. The loop stops at the first phrase
        ' without it and leaves that index in m_phraseIndex for the next parser.
        Do While intStart <> 0

            ' Same extraction as for the template path: skip the whole key, take the rest of the
            ' phrase, and trim it.
            intStart += Len(m_key_sendFile)
            Dim intLen As Integer = Len(strPhrase) - intStart + 1
            Dim strFilePath As String = Mid$(strPhrase, intStart, intLen)
            strFilePath = strFilePath.Trim
            colFilesToSend.Add(strFilePath)

            WriteToLog("GetFilesToSend", "File Path: " & strFilePath)

            ' For example, phrases 2 and 3 "send file: a.txt" and "send file: b.txt" followed by
            ' phrase 4 "send folder: X" give {a.txt, b.txt} and leave the cursor at 4.
            m_phraseIndex += 1
            strPhrase = oKeywords.PhraseItem(m_phraseIndex)
            intStart = InStr(1, strPhrase, m_key_sendFile, CompareMethod.Binary)
        Loop

        Return colFilesToSend

ErrHandler:
        CYSUtil.YSUtil_MsgBox("Error occurred at line " & iProgress & ".  Reason: " _
                & Err.Description, MsgBoxResult.Ok, "RecurringEmail.GetFilesToSend")
    End Function

    ''' <summary>
    ''' Determine if there is a folder, and if so if there are any files to send
    ''' </summary>
    ''' <param name="olApptBody">The appointment body from Outlook</param>
    ''' <returns>The folder path</returns>
    Public Function GetFolderToSend(ByVal olApptBody As String) As String
        On Error GoTo ErrHandler

        ' Preset so that the error path returns an empty string.
        GetFolderToSend = ""
        Dim iProgress As Integer = 16

        'See if there is a folder to work with
        Dim oKeywords As New CKeywords
        Dim strPhrase As String
        Dim strFolderPath As String = ""
        oKeywords.KeywordList = olApptBody

        iProgress = 18
        ' Reads the phrase at the cursor left by GetFilesToSend, so this must run after it.
        strPhrase = oKeywords.PhraseItem(m_phraseIndex)
        WriteToLog("GetFolderToSend", "Comparing " & strPhrase & " and send folder: ")

        Dim intStart As Integer = InStr(1, strPhrase, m_key_sendFolder, CompareMethod.Binary)
        ' On a match the cursor moves past this phrase; otherwise it stays put, so the display
        ' check examines the same phrase. For example, "send folder: C:\Out" yields "C:\Out" and
        ' advances the cursor by one.
        If intStart <> 0 Then
            m_phraseIndex += 1
            intStart += Len(m_key_sendFolder)
            Dim intLen As Integer = Len(strPhrase) - intStart + 1
            strFolderPath = Mid$(strPhrase, intStart, intLen)
            strFolderPath = strFolderPath.Trim
        End If

        WriteToLog("GetFolderToSend", "Folder Path: " & strFolderPath)

        ' An empty string means the phrase at the cursor held no folder key.
        Return strFolderPath

ErrHandler:
        CYSUtil.YSUtil_MsgBox("Error occurred at line " & iProgress & ".  Reason: " _
                & Err.Description, MsgBoxResult.Ok, "RecurringEmail.GetFolderToSend")

    End Function

    ''' <summary>
    ''' Reports whether the phrase at the cursor contains the display key; only its presence
    ''' matters, and any text after it is ignored. It must run after GetFolderToSend, and a match
    ''' advances the cursor for GetOnlySendIfFileExists. The error path returns False.
    ''' </summary>
    Public Function GetDisplayBeforeSending(ByVal olApptBody As String) As Boolean
        On Error GoTo ErrHandler

        Dim blnDisplayBeforeSend As Boolean = False
        Dim iProgress As Integer = 18

        Dim oKeywords As New CKeywords
        Dim strPhrase As String
        oKeywords.KeywordList = olApptBody
        iProgress = 20
        strPhrase = oKeywords.PhraseItem(m_phraseIndex)
        WriteToLog("GetDisplayBeforeSending", "Comparing " & strPhrase & " and display email: ")

        ' Trimming the key lets a phrase that lacks the trailing space after the colon still
        ' match.
        Dim intStart As Integer = InStr(1, strPhrase, Trim(m_key_displayEmail), CompareMethod.Binary)
        If intStart <> 0 Then
            m_phraseIndex += 1
            blnDisplayBeforeSend = True
        End If

        WriteToLog("GetDisplayBeforeSending", "Display Wanted: " & blnDisplayBeforeSend.ToString)

        Return blnDisplayBeforeSend

ErrHandler:
        CYSUtil.YSUtil_MsgBox("Error occurred at line " & iProgress & ".  Reason: " _
                & Err.Description, MsgBoxResult.Ok, "RecurringEmail.GetDisplayBeforeSending")


    End Function

    ''' <summary>
    ''' Applies the display check's cursor logic to the files-exist key, between
    ''' GetDisplayBeforeSending and GetDeleteFilesAfterSend. A missing key returns False without
    ''' moving the cursor, and so does an error.
    ''' </summary>
    Public Function GetOnlySendIfFileExists(ByVal olApptBody As String) As Boolean

        On Error GoTo ErrHandler
        Dim blnOnlySendIfFileExists As Boolean = False
        Dim iProgress As Integer = 18

        Dim oKeywords As New CKeywords
        Dim strPhrase As String
        oKeywords.KeywordList = olApptBody
        iProgress = 20
        strPhrase = oKeywords.PhraseItem(m_phraseIndex)
        WriteToLog("GetOnlySendIfFileExists", "Comparing " & strPhrase & " and files exist:")

        Dim intStart As Integer = InStr(1, strPhrase, Trim(m_key_onlySendIfFileExists), CompareMethod.Binary)
        If intStart <> 0 Then
            m_phraseIndex += 1
            blnOnlySendIfFileExists = True
        End If

        WriteToLog("GetOnlySendIfFileExists", "Only Send If Files Exist: " & blnOnlySendIfFileExists.ToString)

        Return blnOnlySendIfFileExists

ErrHandler:
        CYSUtil.YSUtil_MsgBox("Error occurred at line " & iProgress & ".  Reason: " _
                & Err.Description, MsgBoxResult.Ok, "RecurringEmail.GetOnlySendIfFileExists")

    End Function

    ''' <summary>
    ''' The last of the flag parsers. Each flag consumes its phrase only when present, so all three
    ''' flags are seen only if the body lists them in this order: display, files exist, delete. A
    ''' flag placed after a later one in that sequence is read as absent.
    ''' </summary>
    Public Function GetDeleteFilesAfterSend(ByVal olApptBody As String) As Boolean
        On Error GoTo ErrHandler
        Dim blnDeleteFilesAfterSend As Boolean = False
        Dim iProgress As Integer = 18

        Dim oKeywords As New CKeywords
        Dim strPhrase As String
        oKeywords.KeywordList = olApptBody
        iProgress = 20
        strPhrase = oKeywords.PhraseItem(m_phraseIndex)
        WriteToLog("GetDeleteFilesAfterSend", "Comparing " & strPhrase & " and delete after send: ")

        Dim intStart As Integer = InStr(1, strPhrase, Trim(m_key_deleteAfterSend), CompareMethod.Binary)
        If intStart <> 0 Then
            m_phraseIndex += 1
            blnDeleteFilesAfterSend = True
        End If

        WriteToLog("GetDeleteFilesAfterSend", "Delete Files After Send: " & blnDeleteFilesAfterSend.ToString)

        Return blnDeleteFilesAfterSend

ErrHandler:
        CYSUtil.YSUtil_MsgBox("Error occurred at line " & iProgress & ".  Reason: " _
                & Err.Description, MsgBoxResult.Ok, "RecurringEmail.GetDeleteFilesAfterSend")
    End Function

    ''' <summary>
    ''' Convert the recurrence information into template usable values
    ''' </summary>
    ''' <param name="olAppt">The Outlook Appointment item</param>
    ''' <returns>The recurrence pattern as a descriptive string</returns>
    Public Function GetRecurrencePattern(ByVal olAppt As AppointmentItem) As String
        ' Any error reports the marker and returns Nothing, because the result is only assigned
        ' near the end.
        On Error GoTo ErrHandler

        Dim dailyRecurrenceSettings As DailyRecurrenceSettings = Nothing
        Dim weeklyRecurrenceSettings As WeeklyRecurrenceSettings = Nothing
        Dim monthlyRecurrenceSettings As MonthlyRecurrenceSettings = Nothing
        Dim yearlyRecurrenceSettings As YearlyRecurrenceSettings = Nothing
        Dim randomRecurrenceSettings As RandomRecurrenceSettings = Nothing
        Dim hourlyRecurrenceSettings As HourlyRecurrenceSettings = Nothing

        Dim tempStartDate, tempEndDate, tempStartDateWithTime, tempEndRepeatDate As Date
        Dim tempInterval, tempOccurrences As Integer
        Dim dayOfWeekMask As SelectedDayOfWeekValues
        Dim dayOfMonth As Integer
        Dim monthlySpecificFirstPart As MonthlySpecificDatePartOne
        Dim monthlySpecificSecondPart As MonthlySpecificDatePartTwo
        Dim yearlySpecificFirstPart As YearlySpecificDatePartOne
        Dim yearlySpecificSecondPart As YearlySpecificDatePartTwo
        Dim yearlySpecificThirdPart As YearlySpecificDatePartThree
        Dim sItem As String
        ' Separator used to split the one-off start text into date strings; a single date normally
        ' yields one element.
        Dim arrItems() As String = {ControlChars.NewLine}
        Dim iProgress As Integer = 2

        Dim recurrenceValues As RecurrenceValues = Nothing
        Dim seriesInfo As String
        ' Recurring items are mapped by Outlook RecurrenceType onto a RecurrenceGenerator settings
        ' class. Non-recurring items go to the one-time branch at the end.
        If olAppt.IsRecurring Then
            'Retrieve the appropriate values
            Dim recurrencePattern As Microsoft.Office.Interop.Outlook.RecurrencePattern = olAppt.GetRecurrencePattern()
            iProgress = 4
            ' The start joins the pattern's start day with the time of day from StartTime. For
            ' example, a start day D with StartTime 09:30 gives D at 09:30:00. The end keeps only
            ' the date part.
            tempStartDate = recurrencePattern.PatternStartDate.Date
            With recurrencePattern.StartTime
                tempStartDateWithTime = New Date(tempStartDate.Year, tempStartDate.Month, tempStartDate.Day, .Hour, .Minute, .Second)
            End With
            tempEndDate = recurrencePattern.PatternEndDate.Date
            tempEndRepeatDate = tempEndDate

            Dim intOutlookRepeatType As Integer = recurrencePattern.RecurrenceType

            If _
                    intOutlookRepeatType = Microsoft.Office.Interop.Outlook.OlRecurrenceType.olRecursDaily Then
                iProgress = 60

                ' Every recurring branch uses the same three constructors: start only when there
                ' is no end date, start plus count when Occurrences is positive, and start plus
                ' end date otherwise.
                If recurrencePattern.NoEndDate Then
                    'Open ended
                    dailyRecurrenceSettings = New DailyRecurrenceSettings(tempStartDateWithTime)
                ElseIf recurrencePattern.Occurrences > 0 Then
                    'Has occurrences
                    tempOccurrences = recurrencePattern.Occurrences
                    dailyRecurrenceSettings = New DailyRecurrenceSettings(tempStartDateWithTime, tempOccurrences)
                Else
                    dailyRecurrenceSettings = New DailyRecurrenceSettings(tempStartDateWithTime, tempEndRepeatDate)
                End If

                tempInterval = recurrencePattern.Interval
                WriteToLog("GetRecurrencePattern", "Interval: " & tempInterval)
                recurrenceValues = dailyRecurrenceSettings.GetValues(tempInterval)
                    ElseIf _
                            intOutlookRepeatType = Microsoft.Office.Interop.Outlook.OlRecurrenceType.olRecursWeekly Then

                        iProgress = 70
                        If recurrencePattern.NoEndDate Then
                            'Open ended
                            weeklyRecurrenceSettings = New WeeklyRecurrenceSettings(tempStartDateWithTime)
                        ElseIf recurrencePattern.Occurrences > 0 Then
                            'Has occurrences
                            tempOccurrences = recurrencePattern.Occurrences
                            weeklyRecurrenceSettings = New WeeklyRecurrenceSettings(tempStartDateWithTime, tempOccurrences)
                        Else
                            weeklyRecurrenceSettings = New WeeklyRecurrenceSettings(tempStartDateWithTime, tempEndRepeatDate)
                        End If

                        ' A weekly pattern can select several days, so each bit of Outlook's mask
                        ' is tested on its own. For example, a mask with olMonday and olWednesday
                        ' sets exactly those two flags.
                        dayOfWeekMask = New SelectedDayOfWeekValues
                        Dim tempMask As Microsoft.Office.Interop.Outlook.OlDaysOfWeek = recurrencePattern.DayOfWeekMask
                        If CInt(tempMask And Microsoft.Office.Interop.Outlook.OlDaysOfWeek.olMonday) > 0 Then
                            dayOfWeekMask.Monday = True
                        End If
                        If CInt(tempMask And Microsoft.Office.Interop.Outlook.OlDaysOfWeek.olTuesday) > 0 Then
                            dayOfWeekMask.Tuesday = True
                        End If
                        If CInt(tempMask And Microsoft.Office.Interop.Outlook.OlDaysOfWeek.olWednesday) > 0 Then
                            dayOfWeekMask.Wednesday = True
                        End If
                        If CInt(tempMask And Microsoft.Office.Interop.Outlook.OlDaysOfWeek.olThursday) > 0 Then
                            dayOfWeekMask.Thursday = True
                        End If
                        If CInt(tempMask And Microsoft.Office.Interop.Outlook.OlDaysOfWeek.olFriday) > 0 Then
                            dayOfWeekMask.Friday = True
                        End If
                        If CInt(tempMask And Microsoft.Office.Interop.Outlook.OlDaysOfWeek.olSaturday) > 0 Then
                            dayOfWeekMask.Saturday = True
                        End If
                        If CInt(tempMask And Microsoft.Office.Interop.Outlook.OlDaysOfWeek.olSunday) > 0 Then
                            dayOfWeekMask.Sunday = True
                        End If

                        tempInterval = recurrencePattern.Interval
                        recurrenceValues = weeklyRecurrenceSettings.GetValues(tempInterval, dayOfWeekMask)

                    ElseIf _
                            intOutlookRepeatType = Microsoft.Office.Interop.Outlook.OlRecurrenceType.olRecursMonthNth OrElse _
                            intOutlookRepeatType = Microsoft.Office.Interop.Outlook.OlRecurrenceType.olRecursMonthly Then

                        iProgress = 80
                        If recurrencePattern.NoEndDate Then
                            'Open ended
                            monthlyRecurrenceSettings = New MonthlyRecurrenceSettings(tempStartDateWithTime)
                        ElseIf recurrencePattern.Occurrences > 0 Then
                            'Has occurrences
                            tempOccurrences = recurrencePattern.Occurrences
                            monthlyRecurrenceSettings = New MonthlyRecurrenceSettings(tempStartDateWithTime, tempOccurrences)
                        Else
                            monthlyRecurrenceSettings = New MonthlyRecurrenceSettings(tempStartDateWithTime, tempEndRepeatDate)
                        End If

                        ' olRecursMonthly means a fixed day number, passed with the interval.
                        ' olRecursMonthNth means the nth-weekday form handled in the Else part.
                        If intOutlookRepeatType = Microsoft.Office.Interop.Outlook.OlRecurrenceType.olRecursMonthly Then
                            iProgress = 85
                            tempInterval = recurrencePattern.Interval
                            dayOfMonth = recurrencePattern.DayOfMonth
                            recurrenceValues = monthlyRecurrenceSettings.GetValues(dayOfMonth, tempInterval)
                        Else
                            iProgress = 90
                            tempInterval = recurrencePattern.Interval

                            ' Instance (1 to 5) is shifted down by one before the cast here, as in
                            ' the yearly branch: both enums number First to Last from 0.
                            monthlySpecificFirstPart = CType((recurrencePattern.Instance - 1),  _
                                    MonthlySpecificDatePartOne)

                            ' Unlike the weekly branch, this compares the whole mask for equality,
                            ' so it matches a single day or exactly one of the three module
                            ' constants. Any other combination leaves monthlySpecificSecondPart at
                            ' its default zero value.
                            If recurrencePattern.DayOfWeekMask = Microsoft.Office.Interop.Outlook.OlDaysOfWeek.olMonday Then
                                monthlySpecificSecondPart = MonthlySpecificDatePartTwo.Monday
                            ElseIf recurrencePattern.DayOfWeekMask = Outlook.OlDaysOfWeek.olTuesday Then
                                monthlySpecificSecondPart = MonthlySpecificDatePartTwo.Tuesday
                            ElseIf recurrencePattern.DayOfWeekMask = Outlook.OlDaysOfWeek.olWednesday Then
                                monthlySpecificSecondPart = MonthlySpecificDatePartTwo.Wednesday
                            ElseIf recurrencePattern.DayOfWeekMask = Outlook.OlDaysOfWeek.olThursday Then
                                monthlySpecificSecondPart = MonthlySpecificDatePartTwo.Thursday
                            ElseIf recurrencePattern.DayOfWeekMask = Outlook.OlDaysOfWeek.olFriday Then
                                monthlySpecificSecondPart = MonthlySpecificDatePartTwo.Friday
                            ElseIf recurrencePattern.DayOfWeekMask = Outlook.OlDaysOfWeek.olSaturday Then
                                monthlySpecificSecondPart = MonthlySpecificDatePartTwo.Saturday
                            ElseIf recurrencePattern.DayOfWeekMask = Outlook.OlDaysOfWeek.olSunday Then
                                monthlySpecificSecondPart = MonthlySpecificDatePartTwo.Sunday
                            ElseIf recurrencePattern.DayOfWeekMask = _
                                    m_dayOfTheMonth Then
                                monthlySpecificSecondPart = _
                                        MonthlySpecificDatePartTwo.DayOfTheMonth
                            ElseIf recurrencePattern.DayOfWeekMask = _
                                    m_weekdayOfTheMonth Then
                                monthlySpecificSecondPart = _
                                        MonthlySpecificDatePartTwo.WeekDayOfTheMonth
                            ElseIf recurrencePattern.DayOfWeekMask = _
                                    m_weekendDayOfTheMonth Then
                                monthlySpecificSecondPart = _
                                        MonthlySpecificDatePartTwo.WeekendDayOfTheMonth
                            End If

                            'if a user selects a specific nth month of the year and a month previous to today's date, 
                            'the recurrence pattern will automatically be set to the following year, but occurs in the following month
                            'of that particular year (a user wants the 2nd tuesday of January, 2013, but enters the recurrence pattern
                            'as 9/13/2013 until 10/20//2013, resulting in the 2nd tuesday of Janurary of 2014 not showing.  Outlook 
                            'sets the actual month and year, when saved, to the initial date within the set recurrence pattern.  The adjustmentvalue
                            'is used to determine the correction of the 10/13/2013 date to an amount needed to subtract it to 2/13/2013, so the
                            'month will save as 2/9/2013 until 3/20/2013 instead of 9/13/2013 until 10/20/2013 for the recurrence pattern.
                            monthlyRecurrenceSettings.AdjustmentValue = 0
                            recurrenceValues = monthlyRecurrenceSettings.GetValues(monthlySpecificFirstPart, monthlySpecificSecondPart, tempInterval)
                        End If
                    ElseIf _
                            intOutlookRepeatType = Microsoft.Office.Interop.Outlook.OlRecurrenceType.olRecursYearly Then

                        iProgress = 100

                        If recurrencePattern.NoEndDate Then
                            'Open ended
                            yearlyRecurrenceSettings = New YearlyRecurrenceSettings(tempStartDateWithTime)
                        ElseIf recurrencePattern.Occurrences > 0 Then
                            'Has occurrences
                            tempOccurrences = recurrencePattern.Occurrences
                            yearlyRecurrenceSettings = New YearlyRecurrenceSettings(tempStartDateWithTime, tempOccurrences)
                        Else
                            yearlyRecurrenceSettings = New YearlyRecurrenceSettings(tempStartDateWithTime, tempEndRepeatDate)
                        End If

                        ' A fixed yearly date is passed as a day number and a month number.
                        dayOfMonth = recurrencePattern.DayOfMonth
                        Dim monthOfYear As Integer = recurrencePattern.MonthOfYear
                        recurrenceValues = yearlyRecurrenceSettings.GetValues(dayOfMonth, monthOfYear)
                    ElseIf _
                            intOutlookRepeatType = Microsoft.Office.Interop.Outlook.OlRecurrenceType.olRecursYearNth Then

                        iProgress = 110

                        If recurrencePattern.NoEndDate Then
                            'Open ended
                            yearlyRecurrenceSettings = New YearlyRecurrenceSettings(tempStartDateWithTime)
                        ElseIf recurrencePattern.Occurrences > 0 Then
                            'Has occurrences
                            tempOccurrences = recurrencePattern.Occurrences
                            yearlyRecurrenceSettings = New YearlyRecurrenceSettings(tempStartDateWithTime, tempOccurrences)
                        Else
                            yearlyRecurrenceSettings = New YearlyRecurrenceSettings(tempStartDateWithTime, tempEndRepeatDate)
                        End If

                        iProgress = 115
                        tempInterval = recurrencePattern.Interval

                        ' Instance is shifted down by one, as in the monthly branch, while
                        ' MonthOfYear further down is cast unchanged.
                        yearlySpecificFirstPart = CType((recurrencePattern.Instance - 1),  _
                                YearlySpecificDatePartOne)

                        ' Same equality mapping as the monthly branch, using the yearly constants
                        ' and enum.
                        If recurrencePattern.DayOfWeekMask = Microsoft.Office.Interop.Outlook.OlDaysOfWeek.olMonday Then
                            yearlySpecificSecondPart = YearlySpecificDatePartTwo.Monday
                        ElseIf recurrencePattern.DayOfWeekMask = Microsoft.Office.Interop.Outlook.OlDaysOfWeek.olTuesday Then
                            yearlySpecificSecondPart = YearlySpecificDatePartTwo.Tuesday
                        ElseIf recurrencePattern.DayOfWeekMask = Microsoft.Office.Interop.Outlook.OlDaysOfWeek.olWednesday Then
                            yearlySpecificSecondPart = YearlySpecificDatePartTwo.Wednesday
                        ElseIf recurrencePattern.DayOfWeekMask = Microsoft.Office.Interop.Outlook.OlDaysOfWeek.olThursday Then
                            yearlySpecificSecondPart = YearlySpecificDatePartTwo.Thursday
                        ElseIf recurrencePattern.DayOfWeekMask = Microsoft.Office.Interop.Outlook.OlDaysOfWeek.olFriday Then
                            yearlySpecificSecondPart = YearlySpecificDatePartTwo.Friday
                        ElseIf recurrencePattern.DayOfWeekMask = Microsoft.Office.Interop.Outlook.OlDaysOfWeek.olSaturday Then
                            yearlySpecificSecondPart = YearlySpecificDatePartTwo.Saturday
                        ElseIf recurrencePattern.DayOfWeekMask = Microsoft.Office.Interop.Outlook.OlDaysOfWeek.olSunday Then
                            yearlySpecificSecondPart = YearlySpecificDatePartTwo.Sunday
                        ElseIf recurrencePattern.DayOfWeekMask = _
                                m_dayOfTheYear Then
                            yearlySpecificSecondPart = _
                                    YearlySpecificDatePartTwo.DayOfTheYear
                        ElseIf recurrencePattern.DayOfWeekMask = _
                                m_weekdayOfTheYear Then
                            yearlySpecificSecondPart = _
                                    YearlySpecificDatePartTwo.WeekDayOfTheYear
                        ElseIf recurrencePattern.DayOfWeekMask = _
                                m_weekendDayOfTheYear Then
                            yearlySpecificSecondPart = _
                                    YearlySpecificDatePartTwo.WeekendDayOfTheYear
                        End If

                        yearlySpecificThirdPart = CType(recurrencePattern.MonthOfYear, _
                                YearlySpecificDatePartThree)

                        yearlyRecurrenceSettings.AdjustmentValue = 0
                        recurrenceValues = _
                                yearlyRecurrenceSettings.GetValues(yearlySpecificFirstPart, _
                                        yearlySpecificSecondPart, yearlySpecificThirdPart)

                    End If
        Else
            'Non-recurring appointments (a one-time email)
            iProgress = 120

            ' A one-time appointment becomes a RandomRecurrenceSettings built from the item's
            ' start and the date part of its end.
            tempStartDateWithTime = olAppt.Start
            tempEndRepeatDate = olAppt.End.Date

            iProgress = 122

            randomRecurrenceSettings = New RandomRecurrenceSettings(tempStartDateWithTime, _
                    tempEndRepeatDate)
            ' Assigning the Date to a String converts it with the current culture's format, and
            ' that text is split into the date strings passed below.
            sItem = tempStartDateWithTime
            iProgress = 124
            Dim arrDates() As String = sItem.Split(arrItems, StringSplitOptions.RemoveEmptyEntries)

            iProgress = 126
            WriteToLog("GetRecurrencePattern", "StartDateWithTime: " & tempStartDateWithTime & _
                    "; End: " & tempEndRepeatDate)
            ' For example, a single start value shows bounds (0, 0) in the log and gives a
            ' one-element list to GetValues.
            WriteToLog("GetRecurrencePattern", "RandomDates (" & arrDates.GetLowerBound(0) & _
                    ", " & arrDates.GetUpperBound(0) & "): " & arrDates.GetValue(0))

            recurrenceValues = randomRecurrenceSettings.GetValues(arrDates)
        End If

        iProgress = 130
        ' The RecurrenceValues from the chosen branch supplies the descriptive text returned to
        ' the caller.
        seriesInfo = recurrenceValues.GetSeriesInfo()
        GetRecurrencePattern = seriesInfo

        'Clean-up, since leaving
        dailyRecurrenceSettings = Nothing
        ' Locals are cleared before leaving; the function result was already set above.
        dayOfWeekMask = New SelectedDayOfWeekValues
        weeklyRecurrenceSettings = Nothing
        monthlyRecurrenceSettings = Nothing
        yearlyRecurrenceSettings = Nothing
        randomRecurrenceSettings = Nothing
        hourlyRecurrenceSettings = Nothing
        recurrenceValues = Nothing
        tempStartDate = Nothing
        tempEndDate = Nothing
        tempStartDateWithTime = Nothing
        tempEndRepeatDate = Nothing

        Exit Function

ErrHandler:
        Dim strMsg As String = "Error occurred at line " & iProgress & ".  Reason: " _
                    & Err.Description
        ' Reports the last marker reached; GetRecurrencePattern was not yet assigned if the
        ' failure came before marker 130, so the result is Nothing.
        CYSUtil.YSUtil_MsgBox(strMsg, MsgBoxResult.Ok, "RecurringEmail.GetRecurrencePattern")

    End Function
#End Region

End Module
