' Lists scheduled recurring emails in a grid and lets the user add, edit, delete and test-send
' them, back them up to a zip and restore them, convert Outlook recurring appointments or zipped
' .msg files into the list, and edit the timer, prompt and backup settings. Each list action
' creates a fresh CScheduledEmails, calls Load, works on it and calls Save if it changed anything;
' FillGrid then rebuilds the grid from storage. Each grid row keeps the item's ID in hidden column
' 0, and edit, delete and test use that ID to find the selected item. The host must call SetHost
' first, because m_host and m_engine are used by later calls. Settings are stored under the
' application title and the "RecurringEmail" section: Apply writes them, and LoadValues,
' InitializeGrid and FillGrid read them.
Imports System.IO
Imports C1.C1Zip
Imports Microsoft.Office.Interop.Outlook
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports RecurringEmail
Imports ElnetoShared.CYSUtil
Imports RecurringEmailProp.ConversionRoutines

<System.Runtime.InteropServices.ProgId("UC1_NET.UC1")> Partial Public Class UC1
    Inherits System.Windows.Forms.UserControl
    Implements ElnetoInterfaceEngine.IModulePropAPI

    '************************************************************************************************
    '**  UC1 is the main user control in the DLL; it implements the IModulePropAPI to provide
    '**  a consistent interface to its functionality.  UC1 lists the recurring emails and provides
    '**  for editing, adding, and deleting items.  UC1 also provides for sending test emails and
    '**  for controlling the timer behavior.
    '************************************************************************************************

    Private m_host As Object
    ''' <summary>
    ''' Set in SetHost from the host's engine property. Add, Edit and Test get the Outlook
    ''' application from here, while the convert paths use m_host.OutlookApplication.
    ''' </summary>
    Private m_engine As ElnetoInterfaceEngine.IEngineAPI
    ''' <summary>
    ''' Unsaved-changes flag reported through Dirty. SetDirty sets it when the user changes a
    ''' control. Apply, SetHost and the Load handler clear it.
    ''' </summary>
    Private m_isDirty As Boolean
    ''' <summary>
    ''' True while code fills controls. The change handlers still fire at that time, but SetDirty
    ''' checks this flag, so values loaded by code do not count as user edits.
    ''' </summary>
    Private m_initializing As Boolean
    ''' <summary>
    ''' Name of the control whose hot help was sent last. HandleMouseMove compares against it so
    ''' repeated MouseMove events over the same control do not send the same text again. An empty
    ''' name or the "ResetHelpText" message clears it.
    ''' </summary>
    Private m_lastHotHelp As String
    ''' <summary>
    ''' Passed to the host with every hot-help call. The only assignment in this code, in
    ''' RefreshErrorState, sets it to an empty string.
    ''' </summary>
    Private m_errorState As String
    ''' <summary>
    ''' Hot-help texts keyed by control Name, built by LoadHelpText and read by HandleMouseMove.
    ''' </summary>
    Private m_helpTexts As Dictionary(Of String, String)
    ''' <summary>
    ''' Localized strings looked up by number through YSUtil_GetHelpForControl for captions, dialog
    ''' titles, filters and messages. It is filled in the Load handler, so anything that reads it
    ''' must run after that.
    ''' </summary>
    Private m_langStrings As Dictionary(Of String, String)

    ''' <summary>
    ''' Declared WithEvents so the open editor's RefreshGrid event reaches
    ''' m_frmEditOneSchedule_RefreshGrid. It holds only the most recently opened editor; Add and
    ''' Edit dispose the previous one before storing the new one.
    ''' </summary>
    Private WithEvents m_frmEditOneSchedule As frmEditOneSchedule

    ''' <summary>
    ''' Marks the control as changed and tells the host through a late-bound OnStatusChange call.
    ''' While m_initializing is True it does neither.
    ''' </summary>
    Private Sub SetDirty()

        ' This routine just sets the dirty flag if we aren't initializing'
        If m_initializing = False Then
            m_isDirty = True
            If m_host IsNot Nothing Then
                m_host.OnStatusChange()
            End If
        End If
        ' This runs even while initializing, so every change event clears the error state and the
        ' hot-help text shown by the host.
        RefreshErrorState()
    End Sub

    ''' <summary>
    ''' A column resize counts as a change because Apply saves the column widths.
    ''' </summary>
    Private Sub grdScheduledEmail_AfterResizeColumn(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles grdScheduledEmail.AfterResizeColumn
        SetDirty()
    End Sub

    Private Sub chkTimerEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTimerEnabled.CheckedChanged
        SetDirty()
    End Sub

    ''' <summary>
    ''' The text is not checked here. Apply stores it as typed, and FillGrid later converts it with
    ''' CInt.
    ''' </summary>
    Private Sub txtTimerGranularity_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTimerGranularity.TextChanged
        SetDirty()
    End Sub

    ''' <summary>
    ''' The editor opens only when Edit is enabled. FillGrid, LoadValues and the delete handler
    ''' enable Edit only when the grid has at least one data row.
    ''' </summary>
    Private Sub grdScheduledEmail_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles grdScheduledEmail.DoubleClick
        If cmdEmailEdit.Enabled Then
            cmdEmailEdit_Click(cmdEmailEdit, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Opens a non-modal editor with no item attached, for a new schedule. Show returns at once, so
    ''' this handler does not wait for the edit. The grid is refreshed later when the editor raises
    ''' RefreshGrid.
    ''' </summary>
    Private Sub cmdEmailAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEmailAdd.Click

        Dim myOlApp As Outlook.Application
        Dim myFrmEditOneSchedule As frmEditOneSchedule
        Dim lastLineNumber As Integer

        On Error GoTo ErrHandler

        ' lastLineNumber holds checkpoint values that ErrHandler includes in its message to show
        ' how far the handler got. The same pattern is used throughout the file.
        lastLineNumber = 12

        myFrmEditOneSchedule = New frmEditOneSchedule
        myOlApp = m_engine.olApp
        myFrmEditOneSchedule.olApp = myOlApp
        myFrmEditOneSchedule.ScheduledEmail = Nothing

        lastLineNumber = 14
        myFrmEditOneSchedule.Show()
        ' The new editor is already shown before the old one is disposed, which also closes the
        ' old form. Storing the new editor in the WithEvents field moves RefreshGrid handling to
        ' it.
        If m_frmEditOneSchedule IsNot Nothing Then
            m_frmEditOneSchedule.Dispose()
            m_frmEditOneSchedule = Nothing
        End If
        m_frmEditOneSchedule = myFrmEditOneSchedule
        ' Only the field keeps the editor referenced after this point.
        myFrmEditOneSchedule = Nothing
        myOlApp = Nothing

        Exit Sub

ErrHandler:
        YSUtil_MsgBox("Error occurred.  LastLineNumber: " & CStr(lastLineNumber) & ";  Reason: " & Err.Description, , "RecurringEmail.cmdEmailAdd_Click")
    End Sub

    ''' <summary>
    ''' Edits the selected row's item. It looks the item up by the ID in hidden column 0 in a
    ''' freshly loaded list, not in the grid's text, so it edits what is stored now.
    ''' </summary>
    Private Sub cmdEmailEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEmailEdit.Click

        Dim myIndex As Integer
        Dim myScheduledEmail As RecurringEmailShared.CScheduledEmail
        Dim myScheduledEmails As RecurringEmailShared.CScheduledEmails
        Dim myFrmEditOneSchedule As frmEditOneSchedule
        Dim myOlApp As Outlook.Application
        Dim myID As Integer
        Dim lastLineNumber As Integer

        On Error GoTo ErrHandler

        lastLineNumber = 2
        myScheduledEmail = Nothing
        ' Column 0 is typed Integer in InitializeGrid, so CInt reads back the stored ID. If the
        ' selected row is the header, whose caption is text, CInt raises and ErrHandler shows the
        ' checkpoint.
        myID = CInt(grdScheduledEmail(grdScheduledEmail.RowSel, 0))
        WriteToLog("cmdEmailEdit", "Looking for UniqueId: " & CStr(myID))

        lastLineNumber = 4
        myScheduledEmails = New RecurringEmailShared.CScheduledEmails()

        lastLineNumber = 6
        If myScheduledEmails.Load Then
            ' Linear search by ID. On a match the loop exits with myScheduledEmail set.
            For myIndex = 0 To myScheduledEmails.Count - 1

                myScheduledEmail = myScheduledEmails.Item(myIndex)
                WriteToLog("cmdEmailEdit", "Checking " & CStr(myScheduledEmail.ID))
                If myScheduledEmail.ID = myID Then
                    Exit For
                End If
                ' Clearing the item on every non-matching pass means the variable is Nothing if
                ' the loop ends without a match. The editor is then opened with no item, the same
                ' way Add opens it.
                myScheduledEmail = Nothing
            Next

            ' The editor opens only when Load succeeds. When Load fails, the click does nothing
            ' and shows no message.
            myFrmEditOneSchedule = New frmEditOneSchedule
            myOlApp = m_engine.olApp
            myFrmEditOneSchedule.olApp = myOlApp
            myFrmEditOneSchedule.ScheduledEmail = myScheduledEmail
            myFrmEditOneSchedule.Show()
            If m_frmEditOneSchedule IsNot Nothing Then
                m_frmEditOneSchedule.Dispose()
                m_frmEditOneSchedule = Nothing
            End If
            m_frmEditOneSchedule = myFrmEditOneSchedule
            myFrmEditOneSchedule = Nothing
            myOlApp = Nothing
        End If
        myScheduledEmails = Nothing

        Exit Sub

ErrHandler:
        YSUtil_MsgBox("Error occurred.  LastLineNumber: " & CStr(lastLineNumber) & ";  Reason: " & Err.Description, , "RecurringEmail.cmdEmailEdit_Click")

    End Sub

    ''' <summary>
    ''' Deletes the selected item from storage and then removes its grid row directly, without
    ''' calling FillGrid. Load, Remove and Save each run only if the step before succeeded. A failed
    ''' Remove or Save is only logged, and the grid row stays.
    ''' </summary>
    Private Sub cmdEmailDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEmailDelete.Click
        Dim myID As Integer
        Dim myScheduledEmails As RecurringEmailShared.CScheduledEmails
        Dim lastLineNumber As Integer
        Dim myResult As Boolean

        On Error GoTo ErrHandler

        lastLineNumber = 2
        myID = CInt(grdScheduledEmail(grdScheduledEmail.RowSel, 0))

        lastLineNumber = 4
        myScheduledEmails = New RecurringEmailShared.CScheduledEmails()

        lastLineNumber = 6
        myResult = myScheduledEmails.Load()

        If (myResult) Then
            lastLineNumber = 8
            ' Remove is called with the ID from hidden column 0, not with a list index.
            myResult = myScheduledEmails.Remove(myID)

            If (myResult) Then

                ' Save the changes to disk
                myResult = myScheduledEmails.Save()

                If (myResult) Then
                    lastLineNumber = 10
                    ' The grid row is removed only after the save succeeds, so the grid does not
                    ' lose a row that is still stored.
                    grdScheduledEmail.RemoveItem(grdScheduledEmail.RowSel)
                    ' A count of 1 means only the fixed header row is left. The buttons that need
                    ' a selected item are then disabled, the same rule FillGrid and LoadValues
                    ' apply.
                    If (grdScheduledEmail.Rows.Count() = 1) Then
                        cmdTestButton.Enabled = False
                        cmdEmailDelete.Enabled = False
                        cmdEmailEdit.Enabled = False
                    End If
                Else
                    WriteToLog("cmdEmailDelete", "Warning: Failed to save the XML list")
                End If
            Else
                WriteToLog("cmdEmailDelete", "Warning: Failed to remove entry: " & myID)
            End If
        End If

        myScheduledEmails = Nothing
        Exit Sub

ErrHandler:
        YSUtil_MsgBox("Error occurred.  LastLineNumber: " & CStr(lastLineNumber) & ";  Reason: " & Err.Description, , "RecurringEmail.cmdEmailDelete_Click")

    End Sub

    ''' <summary>
    ''' The open editor raises this after it changes the stored list, and the grid is then rebuilt
    ''' from storage.
    ''' </summary>
    Private Sub m_frmEditOneSchedule_RefreshGrid() Handles m_frmEditOneSchedule.RefreshGrid
        FillGrid()
    End Sub


    ''' <summary>
    ''' Imports recurring schedules from one of two sources. It first asks whether to replace or
    ''' append, then tries the Outlook recurring-email calendar, then falls back to a backup zip the
    ''' user picks. The grid is refilled only when a conversion reports success.
    ''' </summary>
    Private Sub cmdConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConvert.Click
        Dim myOlApp As Outlook.Application
        Dim myCalendarFolder As MAPIFolder
        Dim myDialog As OpenFileDialog
        Dim myResult As Boolean
        Dim replaceWanted As Boolean
        Dim myReplaceOrAppendWantedForm As frmReplaceOrAppendWanted
        Dim myReply As MsgBoxResult

        On Error GoTo ErrHandler

        replaceWanted = False
        myReplaceOrAppendWantedForm = New frmReplaceOrAppendWanted
        ' ShowDialog returns a DialogResult, but it is compared against MsgBoxResult. This works
        ' because Cancel (2), Yes (6) and No (7) have the same numeric values in both
        ' enumerations.
        myReply = myReplaceOrAppendWantedForm.ShowDialog()
        ' Cancel stops here. Any other result that is neither Yes nor No also does nothing,
        ' because the block below requires Yes or No.
        If myReply = MsgBoxResult.Cancel Then
            Exit Sub
        Else
            If myReply = MsgBoxResult.Yes Then
                replaceWanted = True
            End If
        End If

        ' Everything below runs for a Yes (replace) or No (append) reply.
        If myReply = MsgBoxResult.Yes Or myReply = MsgBoxResult.No Then

            myResult = False
            ' Uses the host's late-bound OutlookApplication, not m_engine.olApp.
            myOlApp = m_host.OutlookApplication
            myCalendarFolder = RecurringEmailProp.ConversionRoutines.GetRecurringEmailCalendar(myOlApp)
            If (myCalendarFolder IsNot Nothing) Then
                WriteToLog("cmdConvert", "Calendar folder found: " & myCalendarFolder.FolderPath)
                ' ConvertFromAppointments returns False only when the stored list cannot be
                ' loaded. Its error path returns the True it sets at the start. So the zip
                ' fallback below runs when the calendar folder is missing or the list load fails.
                myResult = ConvertFromAppointments(replaceWanted)
            End If

            If Not myResult Then
                myDialog = New OpenFileDialog()
                myDialog.Multiselect = False
                ' This is only the suggested name in the picker; the user can select any zip.
                myDialog.FileName = "ScheduleRecurringEmailsBackup.zip"
                myDialog.Filter = YSUtil_GetHelpForControl(m_langStrings, 96)
                myDialog.InitialDirectory = YSUtil_GetAppDataFolder()
                myDialog.Title = YSUtil_GetHelpForControl(m_langStrings, 97)

                ' Cancelling the picker releases the references and returns without touching the
                ' list or the grid.
                If myDialog.ShowDialog <> Windows.Forms.DialogResult.OK Then
                    myDialog.Dispose()
                    myDialog = Nothing
                    myCalendarFolder = Nothing
                    myOlApp = Nothing
                    Exit Sub
                End If

                WriteToLog("cmdConvert", "Backup file found: " & myDialog.FileName)
                ' ConvertFromZipFile returns True on every path shown, so FillGrid runs after any
                ' zip conversion.
                myResult = ConvertFromZipFile(myDialog.FileName, replaceWanted)
                myDialog.Dispose()
                myDialog = Nothing
            End If


            ' Reload the Grid
            If myResult Then
                FillGrid()
            End If

            myCalendarFolder = Nothing
            myOlApp = Nothing
        End If

        Exit Sub

ErrHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "RecurringEmail.cmdConvert_Click")

    End Sub

    ''' <summary>
    ''' Runs on the control's Load event. Language strings must be loaded before LoadHelpText and
    ''' SetControlsWithLocalStrings, because both read m_langStrings. m_initializing is set first so
    ''' that caption and tab changes made here do not mark the control dirty.
    ''' </summary>
    Private Sub UserControl_Show() Handles MyBase.Load

        ' This sub is used to retrieve data values

        On Error GoTo ErrHandler

        m_initializing = True

        ' Set the theme of the toplevel controls
        YSUtil_SetTheme(Me)

        ' Get local strings that are displayed in controls.
        YSUtil_LoadLanguageStrings(m_langStrings, "RecurringEmail")

        LoadHelpText()

        SetControlsWithLocalStrings()

        C1DockingTab1.SelectedIndex = 0
        ' The dirty flag is cleared explicitly so that setup leaves the control unchanged in the
        ' host's view.
        m_isDirty = False
        m_initializing = False

        Exit Sub
ErrHandler:
        ' On an error m_initializing stays True, so later user changes do not call the host's
        ' OnStatusChange.
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, "RecurringEmail.UserControl_Show")
    End Sub

    Private Sub UserControl_Terminate()
        m_helpTexts = Nothing
        m_langStrings = Nothing
        m_host = Nothing
        m_engine = Nothing
    End Sub

    Private Sub InitializeGrid(ByVal rowCount As Integer)
        Dim myWidth As Integer

        ' Rows.Count = 1 drops every data row and keeps only row 0, which Rows.Fixed = 1 makes the
        ' header. FillGrid relies on this so it can append rows from an empty grid.
        grdScheduledEmail.Clear(C1.Win.C1FlexGrid.ClearFlags.UserData)
        grdScheduledEmail.Cols.Count = 3
        grdScheduledEmail.Rows.Count = 1
        grdScheduledEmail.Rows.Fixed = 1

        grdScheduledEmail.Cols(0).Caption = YSUtil_GetHelpForControl(m_langStrings, 98)
        grdScheduledEmail.Cols(0).Name = "Unique Id"
        ' Column 0 holds the item ID used by Edit, Delete and Test. Setting it invisible with
        ' width 0 hides it but keeps it readable through the grid indexer.
        grdScheduledEmail.Cols(0).Visible = False
        grdScheduledEmail.Cols(0).DataType = GetType(Integer)
        grdScheduledEmail.Cols(0).Width = 0

        grdScheduledEmail.Cols(1).Caption = YSUtil_GetHelpForControl(m_langStrings, 99)
        grdScheduledEmail.Cols(1).Name = "Next Occurrence"
        grdScheduledEmail.Cols(1).Visible = True
        grdScheduledEmail.Cols(1).DataType = GetType(String)
        ' A non-numeric width setting makes CInt raise. InitializeGrid has no handler of its own,
        ' so the error surfaces in FillGrid's ErrHandler.
        myWidth = CInt(GetSetting(YSUtil_GetAppTitle(), "RecurringEmail", "NextOccurrenceWidth", "110"))
        ' The Next Occurrence width comes from the value Apply saved, with a default of 110.
        grdScheduledEmail.Cols(1).Width = myWidth

        grdScheduledEmail.Cols(2).Caption = YSUtil_GetHelpForControl(m_langStrings, 100)
        grdScheduledEmail.Cols(2).Name = "Subject"
        grdScheduledEmail.Cols(2).Visible = True
        grdScheduledEmail.Cols(2).DataType = GetType(String)

        ' ExtendLastCol lets the Subject column fill the remaining width.
        grdScheduledEmail.ExtendLastCol = True

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from a freshly loaded list and is the only place rows are added. It resets
    ''' the grid, reads the timer interval, asks each item for its next occurrence, formats it and
    ''' appends one row per item. The item buttons follow the loaded count. If Load fails, the grid
    ''' shows only the header and the buttons keep their previous state. The wait cursor is restored
    ''' on both the normal and the error exit.
    ''' </summary>
    Public Sub FillGrid()
        Dim myIndex As Integer
        Dim myScheduledEmail As RecurringEmailShared.CScheduledEmail
        Dim myScheduledEmails As RecurringEmailShared.CScheduledEmails
        Dim myRow As String
        Dim lastLineNumber As Integer
        Dim myRepeatInterval As Integer
        Dim nextOccurrenceString As String

        On Error GoTo ErrHandler

        lastLineNumber = 2
        Cursor.Current = Cursors.WaitCursor

        lastLineNumber = 4
        ' Resetting first means every call starts from the header row alone, so repeated calls do
        ' not duplicate rows.
        InitializeGrid(1)

        lastLineNumber = 6
        ' Apply stores the interval text as typed. A non-numeric value makes CInt raise here,
        ' which jumps to ErrHandler and leaves only the header row in the grid.
        myRepeatInterval = CInt(GetSetting(YSUtil_GetAppTitle(), "RecurringEmail", "TimerInterval", "5"))


        ' while we are refreshing the grid, let's update all the NextDate's before any more processing

        ' Create a new CScheduledEmails object
        myScheduledEmails = New RecurringEmailShared.CScheduledEmails()

        ' Initialize it.
        If (myScheduledEmails.Load()) Then
            ' We got an initialized object
            ' First we have to update all the next run dates
            lastLineNumber = 8
            ' Each item produces exactly one row in load order, so row n+1 of the grid is item n
            ' of the list.
            For myIndex = 0 To myScheduledEmails.Count() - 1

                ' Add a row to the FlexGrid
                myScheduledEmail = myScheduledEmails.Item(myIndex)

                ' Update the NextSendDate
                nextOccurrenceString = myScheduledEmail.GetNextOccurrenceDate(myRepeatInterval)
                ' The timer interval is passed to GetNextOccurrenceDate, which returns text that
                ' is either "Series Ended", empty, or a date string handled below.
                lastLineNumber = 9
                ' "Series Ended" and empty strings are shown as they are. Anything else is parsed
                ' with Date.Parse and reformatted with a 12-hour clock, so 14:05 shows as 02:05:00
                ' PM. An unparsable string jumps to ErrHandler.
                If (nextOccurrenceString <> "Series Ended") Then
                    If (nextOccurrenceString <> "") Then
                        nextOccurrenceString = Date.Parse(nextOccurrenceString).ToString("MM/dd/yyyy hh:mm:ss tt")
                    End If
                End If

                ' Now we can start getting the grid refreshed
                myRow = myScheduledEmail.ID & vbTab &
                        nextOccurrenceString & vbTab &
                        myScheduledEmail.Name

                ' Loop through all scheduled emails, adding a row for each
                WriteToLog("FillGrid", "Loading row " & CStr(myIndex) & ": " & myRow)
                ' AddItem splits the string on tabs into successive columns of one new row at the
                ' bottom.
                grdScheduledEmail.AddItem(myRow)

                myScheduledEmail = Nothing
            Next

            lastLineNumber = 10
            ' Because each loaded item added one row, a count above zero means at least one
            ' selectable data row.
            If myScheduledEmails.Count() > 0 Then
                cmdTestButton.Enabled = True
                cmdEmailEdit.Enabled = True
                cmdEmailDelete.Enabled = True
            Else
                cmdTestButton.Enabled = False
                cmdEmailEdit.Enabled = False
                cmdEmailDelete.Enabled = False
            End If

        End If

        myScheduledEmails = Nothing

        ' Row heights are sized once, after all rows are in.
        grdScheduledEmail.AutoSizeRows()


        grdScheduledEmail.Refresh()
        ' The cursor is reset on this exit and in ErrHandler, so an error does not leave the wait
        ' cursor showing.
        Cursor.Current = Cursors.Default

        Exit Sub

ErrHandler:
        Cursor.Current = Cursors.Default
        YSUtil_MsgBox("Error occurred at line " & lastLineNumber & ".  Reason: " & Err.Description, , "RecurringEmail.FillGrid")
    End Sub

    ''' <summary>
    ''' Writes one entry to a new log object under the "RecurringEmail" source, with the caller's
    ''' name as the title. The object is released right after.
    ''' </summary>
    Private Sub WriteToLog(ByRef title As String, ByRef msg As String)

        Dim myLog As New ElnetoShared.CLog

        myLog.SaveMessage("RecurringEmail", title, msg, False)
        myLog = Nothing

    End Sub

    ''' <summary>
    ''' Entry point the host calls to attach itself. It stores the host and its engine, then loads
    ''' the grid and settings with m_initializing set, so that loading does not mark the control
    ''' dirty. After this the control reports itself clean.
    ''' </summary>
    Public Sub SetHost(ByRef theHost As Object) Implements ElnetoInterfaceEngine.IModulePropAPI.SetHost
        On Error GoTo ErrHandler

        m_host = theHost
        ' The engine is read from the host through a late-bound property. Add, Edit and Test use
        ' it later.
        m_engine = m_host.engine

        ' If we have a host, then get the settings
        m_initializing = True
        If Not m_host Is Nothing Then
            ' LoadValues sets and clears m_initializing itself, so after it returns the flag is
            ' set again here until the end of SetHost.
            LoadValues()
            RefreshErrorState()
        End If

        m_isDirty = False
        m_initializing = False

        Exit Sub
ErrHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, "RecurringEmail.SetHost")
    End Sub

    Public ReadOnly Property Dirty() As Boolean Implements ElnetoInterfaceEngine.IModulePropAPI.Dirty
        Get
            Return m_isDirty
        End Get
    End Property

    ''' <summary>
    ''' Sets Enabled on every direct child control through late binding. When the grid has only the
    ''' header row, it then turns Test, Edit and Delete back off, so enabling the control never
    ''' offers item actions with nothing to select.
    ''' </summary>
    Public WriteOnly Property Enabled() As Boolean Implements ElnetoInterfaceEngine.IModulePropAPI.Enabled
        Set(ByVal Value As Boolean)

            Dim myVar As Object
            For Each myVar In Controls
                myVar.enabled = Value
            Next

            If (grdScheduledEmail.Rows.Count() = 1) Then
                cmdTestButton.Enabled = False
                cmdEmailEdit.Enabled = False
                cmdEmailDelete.Enabled = False
            End If

        End Set
    End Property

    ''' <summary>
    ''' Saves every setting as text under the application title and the "RecurringEmail" section,
    ''' then clears the dirty flag. CStr turns each Boolean into "True" or "False", which LoadValues
    ''' reads back with CBool. The timer interval is stored exactly as typed.
    ''' </summary>
    Public Sub Apply() Implements ElnetoInterfaceEngine.IModulePropAPI.Apply

        SaveSetting(YSUtil_GetAppTitle(), "RecurringEmail", "TimerEnabled", CStr(chkTimerEnabled.Checked))
        SaveSetting(YSUtil_GetAppTitle(), "RecurringEmail", "TimerInterval", txtTimerGranularity.Text)
        SaveSetting(YSUtil_GetAppTitle(), "RecurringEmail", "NextOccurrenceWidth", CStr(grdScheduledEmail.Cols(1).Width))
        SaveSetting(YSUtil_GetAppTitle(), "RecurringEmail", "SubjectWidth", CStr(grdScheduledEmail.Cols(2).Width))
        SaveSetting(YSUtil_GetAppTitle(), "RecurringEmail", "DoNotPrompt", CStr(chkDoNotPrompt.Checked))
        SaveSetting(YSUtil_GetAppTitle(), "RecurringEmail", "LateEmailSendOptions", cboLateEmailSendOptions.Text)
        SaveSetting(YSUtil_GetAppTitle(), "RecurringEmail", "AutomaticBackupWanted", CStr(chkPromptForBackup.Checked))

        m_isDirty = False

    End Sub

    ''' <summary>
    ''' Fills the grid and then sets each control from its stored value, using defaults when nothing
    ''' is stored: timer on, interval "5", no do-not-prompt, "Always", backup prompt on. Because
    ''' m_initializing is True, the change events this causes do not mark the control dirty. Last,
    ''' it may offer an automatic backup.
    ''' </summary>
    Public Sub LoadValues() Implements ElnetoInterfaceEngine.IModulePropAPI.LoadValues

        On Error GoTo ErrHandler

        Dim backupFullPathName As String
        Dim myReply As MsgBoxResult

        m_initializing = True

        ' FillGrid is a private method that loads the list
        FillGrid()
        ' More than one row means at least one data row below the header. For example, two stored
        ' emails give three rows, and the item buttons are enabled.
        If grdScheduledEmail.Rows.Count() > 1 Then
            cmdTestButton.Enabled = True
            cmdEmailEdit.Enabled = True
            cmdEmailDelete.Enabled = True
        Else
            cmdTestButton.Enabled = False
            cmdEmailEdit.Enabled = False
            cmdEmailDelete.Enabled = False
        End If

        ' A stored value that is not "True" or "False" makes CBool raise and sends control to
        ' ErrHandler, skipping the settings that follow.
        chkTimerEnabled.Checked = CBool(GetSetting(YSUtil_GetAppTitle(), "RecurringEmail", "TimerEnabled", "True"))
        txtTimerGranularity.Text = GetSetting(YSUtil_GetAppTitle(), "RecurringEmail", "TimerInterval", "5")
        chkDoNotPrompt.Checked = CBool(GetSetting(YSUtil_GetAppTitle(), "RecurringEmail", "DoNotPrompt", "False"))
        cboLateEmailSendOptions.Text = GetSetting(YSUtil_GetAppTitle(), "RecurringEmail", "LateEmailSendOptions", "Always")

        chkPromptForBackup.Checked = CBool(GetSetting(YSUtil_GetAppTitle(), "RecurringEmail", "AutomaticBackupWanted", "True"))
        ' The backup offer appears only when the setting is on and AutomaticBackupNeeded agrees.
        ' The backup goes to the same fixed app-data path that btnBackup uses, and the user can
        ' decline it.
        If chkPromptForBackup.Checked Then
            backupFullPathName = YSUtil_GetAppDataFolder() & "ScheduledEmailsBackup.zip"
            If AutomaticBackupNeeded(backupFullPathName) Then
                WriteToLog("LoadValues", "Automatic backup needed")
                ' A No answer skips the backup without changing any setting, so the offer appears
                ' again on the next load while the backup is still needed.
                myReply = MsgBox(YSUtil_GetHelpForControl(m_langStrings, 101), MsgBoxStyle.YesNo, "Schedule Recurring Email " & YSUtil_GetHelpForControl(m_langStrings, 102))
                If (myReply = MsgBoxResult.Yes) Then
                    If BackupToZipFile(backupFullPathName) Then
                        MsgBox(YSUtil_GetHelpForControl(m_langStrings, 103) & backupFullPathName, , "Schedule Recurring Email")
                    Else
                        MsgBox(YSUtil_GetHelpForControl(m_langStrings, 104) & backupFullPathName, , "Schedule Recurring Email")
                    End If
                End If
            End If
        End If

        ' m_initializing is cleared only on this path; ErrHandler does not clear it.
        m_initializing = False
        Exit Sub

ErrHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "RecurringEmail.LoadValues")
    End Sub

    '**********************************************
    '*  Handle messages received from the Shell Window
    '**********************************************
    Public Function SendPropMessage(ByRef theMessage As String, ByRef theData As String) As String Implements ElnetoInterfaceEngine.IModulePropAPI.SendPropMessage
        '
        ' This routine is our way to handle messages from the Shell window
        '
        If theMessage = "ResetHelpText" Then
            ' Clearing the remembered control makes the next mouse-over send its help text again,
            ' even if it is the same control as before. Every message gets the reply "ok".
            m_lastHotHelp = ""
        End If
        Return "ok"
    End Function

    ''' <summary>
    ''' Each time the control becomes visible, the grid is rebuilt from storage so it shows the
    ''' stored list as it is now.
    ''' </summary>
    Private Sub UC1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        On Error GoTo ErrHandler

        If Me.Visible = True Then
            WriteToLog("UC1_VisibleChanged", "Prop is now visible")
            FillGrid()
        Else
            WriteToLog("UC1_VisibleChanged", "Prop is now invisible")
        End If

        Exit Sub

ErrHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, "RecurringEmail.UC1.VisibleChanged")

    End Sub

    ''' <summary>
    ''' Sends the selected item's email at once through the engine's Outlook application. The item
    ''' is found by the hidden ID in the same way Edit finds it. The send result is only written to
    ''' the log; no message tells the user whether it succeeded.
    ''' </summary>
    Private Sub cmdTestButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestButton.Click
        Dim myIndex As Integer
        Dim myResult As Boolean
        Dim myScheduledEmail As RecurringEmailShared.CScheduledEmail
        Dim myScheduledEmails As RecurringEmailShared.CScheduledEmails
        Dim myID As Integer
        Dim myOlApp As Outlook.Application
        Dim lastLineNumber As Integer

        On Error GoTo ErrHandler

        lastLineNumber = 2
        myScheduledEmail = Nothing
        myID = CInt(grdScheduledEmail(grdScheduledEmail.RowSel, 0))

        lastLineNumber = 4
        myScheduledEmails = New RecurringEmailShared.CScheduledEmails()

        lastLineNumber = 6
        myResult = myScheduledEmails.Load()

        If (myResult) Then

            lastLineNumber = 8
            For myIndex = 0 To myScheduledEmails.Count - 1

                myScheduledEmail = myScheduledEmails.Item(myIndex)

                If (myScheduledEmail.ID = myID) Then
                    Exit For
                End If

                myScheduledEmail = Nothing

            Next

            ' If no stored item has the selected ID, nothing is sent and nothing is reported.
            If Not (myScheduledEmail Is Nothing) Then

                myOlApp = m_engine.olApp
                myResult = myScheduledEmail.SendEmail(myOlApp)
                WriteToLog("cmdTestButton", "Succesfully sent email: " & myResult.ToString)

                myOlApp = Nothing
            End If
        End If

        myScheduledEmails = Nothing

        Exit Sub

ErrHandler:
        YSUtil_MsgBox("Error occurred.  LastLineNumber: " & CStr(lastLineNumber) & ";  Reason: " & Err.Description, , "RecurringEmail.cmdTestButton_Click")
    End Sub

    ''' <summary>
    ''' Writes the backup to a fixed name in the app data folder. If that file already exists, the
    ''' user must confirm first, and No leaves the existing backup untouched.
    ''' </summary>
    Private Sub btnBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackup.Click
        Dim backupFullPathName As String
        Dim myReply As Microsoft.VisualBasic.MsgBoxResult

        On Error GoTo ErrHandler

        backupFullPathName = YSUtil_GetAppDataFolder() & "ScheduledEmailsBackup.zip"

        If My.Computer.FileSystem.FileExists(backupFullPathName) Then
            myReply = MsgBox(YSUtil_GetHelpForControl(m_langStrings, 105), MsgBoxStyle.YesNo, "Schedule Recurring Email " & YSUtil_GetHelpForControl(m_langStrings, 102))
            If (myReply = MsgBoxResult.No) Then
                Exit Sub
            End If
        End If

        ' The message depends on BackupToZipFile's return value. BackupToZipFile has already shown
        ' its own error message before it returns False.
        If BackupToZipFile(backupFullPathName) Then
            MsgBox(YSUtil_GetHelpForControl(m_langStrings, 106) & backupFullPathName, , "Schedule Recurring Email")
        Else
            MsgBox(YSUtil_GetHelpForControl(m_langStrings, 104) & backupFullPathName, , "Schedule Recurring Email")
        End If

        Exit Sub

ErrHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, "RecurringEmail.Backup")

    End Sub

    ''' <summary>
    ''' Builds a fresh zip while keeping the previous backup until the new one is closed. The old
    ''' file is then sent to the Recycle Bin. If Load fails, the previous backup is kept and the
    ''' function returns False.
    ''' </summary>
    Private Function BackupToZipFile(ByVal myZipFileName As String) As Boolean
        Dim myZipFile As C1ZipFile
        Dim myScheduledEmails As RecurringEmailShared.CScheduledEmails
        Dim myScheduledEmail As RecurringEmailShared.CScheduledEmail
        Dim myIndex As Integer
        Dim myDefaultXmlFile As String
        Dim myXmlFile As String
        Dim lastLineNumber As Integer

        On Error GoTo ErrHandler

        BackupToZipFile = False

        lastLineNumber = 2

        ' RenameFile takes only the new file name, so the old backup becomes
        ' "ScheduledEmailsBackup.zip.ToBeDeleted" in the same folder. Later steps find it by
        ' appending ".ToBeDeleted" to the full path.
        If My.Computer.FileSystem.FileExists(myZipFileName) Then
            My.Computer.FileSystem.RenameFile(myZipFileName, Path.GetFileName(myZipFileName) & ".ToBeDeleted")
        End If


        ' Create a new zip file
        lastLineNumber = 4
        myZipFile = New C1ZipFile()
        ' Create starts a new archive at the original path, which the rename above has just freed.
        myZipFile.Create(myZipFileName)

        lastLineNumber = 6
        myScheduledEmails = New RecurringEmailShared.CScheduledEmails()
        If myScheduledEmails.Load Then

            For myIndex = 0 To myScheduledEmails.Count() - 1

                lastLineNumber = 8
                myScheduledEmail = myScheduledEmails.Item(myIndex)

                ' Only template files that exist on disk are added. A missing template is skipped
                ' without a message.
                If My.Computer.FileSystem.FileExists(myScheduledEmail.TemplateFilePath) Then
                    myZipFile.Entries.Add(myScheduledEmail.TemplateFilePath)
                End If

                myScheduledEmail = Nothing

            Next

            ' Add the ScheduledEmails.xml file
            myDefaultXmlFile = YSUtil_GetAppDataFolder() & "ScheduledEmails.xml" ' default
            ' The list file is located through the FileSettingsLocation setting, which falls back
            ' to ScheduledEmails.xml in the app data folder.
            myXmlFile = GetSetting(YSUtil_GetAppTitle(), "RecurringEmail", "FileSettingsLocation", myDefaultXmlFile) ' stated location
            lastLineNumber = 10
            myZipFile.Entries.Add(myXmlFile)

        Else
            ' Raising here sends a load failure through ErrHandler, which removes the partial zip
            ' and restores the previous backup.
            Err.Raise(vbObjectError, , "Could not load scheduled emails")
        End If

        lastLineNumber = 12
        ' The new archive is closed before the old backup is removed, so a complete backup exists
        ' on disk at every step.
        myZipFile.Close()
        myZipFile = Nothing

        lastLineNumber = 14
        If My.Computer.FileSystem.FileExists(myZipFileName & ".ToBeDeleted") Then
            ' The old backup goes to the Recycle Bin, not a permanent delete. OnlyErrorDialogs
            ' shows UI only if the delete fails.
            My.Computer.FileSystem.DeleteFile(myZipFileName & ".ToBeDeleted", Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
        End If

        BackupToZipFile = True

        Exit Function

ErrHandler:
        YSUtil_MsgBox("Error occurred at line " & CStr(lastLineNumber) & ".  Reason: " & Err.Description, MsgBoxResult.Ok, "RecurringEmail.BackupToZipFile")

        ' Cleanup order: close the partial archive, recycle it, then rename the old backup back to
        ' its original name. The result stays False from the start of the function.
        If myZipFile IsNot Nothing Then
            myZipFile.Close()
            myZipFile = Nothing
        End If

        If My.Computer.FileSystem.FileExists(myZipFileName) Then
            My.Computer.FileSystem.DeleteFile(myZipFileName, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
        End If

        If My.Computer.FileSystem.FileExists(myZipFileName & ".ToBeDeleted") Then
            My.Computer.FileSystem.RenameFile(myZipFileName & ".ToBeDeleted", Path.GetFileName(myZipFileName))
        End If


        Exit Function
    End Function

    ''' <summary>
    ''' Decides whether the automatic backup offer should appear. With no backup file, it returns
    ''' True only when the list loads and holds at least one email. With a backup file, it returns
    ''' True when the file's last write is backupIntervalInDays or more days old; for example, 31
    ''' days gives True and 29 gives False with the default of 30. Any error shows a message and
    ''' returns False, because the result is set before the handler is installed.
    ''' </summary>
    Private Function AutomaticBackupNeeded(ByVal backupFileName As String, Optional ByVal backupIntervalInDays As Integer = 30) As Boolean
        Dim myScheduledEmails As RecurringEmailShared.CScheduledEmails
        Dim fileInfo As FileInfo
        Dim fileModifiedDate As Date
        Dim daysSinceBackup As Integer
        Dim functionName As String

        AutomaticBackupNeeded = False
        On Error GoTo ErrHandler

        If Not My.Computer.FileSystem.FileExists(backupFileName) Then

            ' Only backup if there are any scheduled emails
            myScheduledEmails = New RecurringEmailShared.CScheduledEmails()
            If myScheduledEmails.Load Then
                If myScheduledEmails.Count() > 0 Then
                    AutomaticBackupNeeded = True
                End If

            End If
            myScheduledEmails = Nothing

        Else

            ' Determine if it's been more than 30 days since the last backup
            fileInfo = New FileInfo(backupFileName)
            fileModifiedDate = fileInfo.LastWriteTime

            ' DateDiff with DateInterval.Day counts whole days from the file's last write time to
            ' now.
            daysSinceBackup = CInt(DateDiff(DateInterval.Day, fileModifiedDate, Now))
            If daysSinceBackup >= backupIntervalInDays Then
                AutomaticBackupNeeded = True
            End If
            fileInfo = Nothing

        End If

        Exit Function
ErrHandler:
        YSUtil_MsgBox("Error occurred checking " & backupFileName & ".  Reason: " & Err.Description, , functionName & ".AutomaticBackupNeeded")
        Exit Function

    End Function

    ''' <summary>
    ''' Restores from a user-chosen zip. Every entry is extracted, flattened, into the app data
    ''' folder, which is created if needed. Each stored template path that no longer exists is then
    ''' pointed at the app data folder with the same file name, and the list is saved only if at
    ''' least one path changed. Finally the grid is rebuilt.
    ''' </summary>
    Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click
        Dim myZipFile As C1ZipFile
        Dim myZipFileName As String
        Dim myScheduledEmails As RecurringEmailShared.CScheduledEmails
        Dim myScheduledEmail As RecurringEmailShared.CScheduledEmail
        Dim myDialog As OpenFileDialog = New OpenFileDialog
        Dim myIndex As Integer
        Dim myZipEntry As C1.C1Zip.C1ZipEntry
        Dim extractToFullPath As String
        Dim extractFileName As String
        Dim appDataFolder As String
        Dim updateXmlWanted As Boolean

        On Error GoTo ErrHandler

        myDialog.Multiselect = False
        myDialog.FileName = "ScheduledEmailsBackup.zip"
        myDialog.Filter = YSUtil_GetHelpForControl(m_langStrings, 96)
        myDialog.InitialDirectory = YSUtil_GetAppDataFolder()
        myDialog.Title = YSUtil_GetHelpForControl(m_langStrings, 107)

        If myDialog.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        appDataFolder = YSUtil_GetAppDataFolder()
        If Not My.Computer.FileSystem.DirectoryExists(appDataFolder) Then
            My.Computer.FileSystem.CreateDirectory(appDataFolder)
        End If

        myZipFileName = myDialog.FileName

        ' Open the zip file and extract its entries
        myZipFile = New C1ZipFile()
        myZipFile.Open(myZipFileName)
        For myIndex = 0 To myZipFile.Entries.Count - 1
            myZipEntry = myZipFile.Entries(myIndex)
            extractFileName = Path.GetFileName(myZipEntry.FileName)
            ' Directory parts of entry names are dropped, so two entries with the same file name
            ' extract to one path, and the later entry is extracted last.
            extractToFullPath = appDataFolder & extractFileName
            myZipEntry.Extract(extractToFullPath)
            myZipEntry = Nothing
        Next
        myZipFile.Close()
        myZipFile = Nothing

        myScheduledEmails = New RecurringEmailShared.CScheduledEmails()
        If myScheduledEmails.Load Then
            WriteToLog("btnRestore.Click", "Updating XML to folder '" & appDataFolder & "'")
            updateXmlWanted = False
            For myIndex = 0 To myScheduledEmails.Count() - 1

                myScheduledEmail = myScheduledEmails.Item(myIndex)

                If Not My.Computer.FileSystem.FileExists(myScheduledEmail.TemplateFilePath) Then
                    ' For example, a template stored as ...\old\Weekly.msg that no longer exists
                    ' becomes the app data folder plus "Weekly.msg", where the extraction above
                    ' placed it.
                    myScheduledEmail.TemplateFilePath = appDataFolder & Path.GetFileName(myScheduledEmail.TemplateFilePath)
                    updateXmlWanted = True
                End If

                myScheduledEmail = Nothing

            Next

            ' The list is saved only when a path was repaired, so a restore that needs no repair
            ' does not write the list again.
            If (updateXmlWanted) Then
                myScheduledEmails.Save()
                WriteToLog("btnRestore.Click", "Saved new ScheduledEmails.xml")
            End If

        End If

        ' The grid refresh and the success message run even when Load fails; only the path repair
        ' is skipped.
        FillGrid()
        MsgBox(YSUtil_GetHelpForControl(m_langStrings, 108) & myZipFileName, , "Schedule Recurring Email")

        myDialog = Nothing

        Exit Sub

ErrHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, "RecurringEmail.Restore")
        ' myZipFile is Nothing when the error happens before Open or after the archive was closed
        ' and released, so Close runs only on an archive this handler may still hold.
        If myZipFile IsNot Nothing Then
            myZipFile.Close()
        End If

    End Sub

    ''' <summary>
    ''' Imports master recurring appointments from Outlook into the stored list. It loads the list
    ''' and, for a replace, empties it. For each appointment it builds a CScheduledEmail from the
    ''' subject, the settings the ConversionRoutines parse from the body, and the recurrence
    ''' pattern. An appointment is skipped when no template path is found in its body or when it
    ''' yields no recurrence info. The list is saved once at the end and a summary is shown.
    ''' </summary>
    Private Function ConvertFromAppointments(Optional ByVal replaceWanted As Boolean = True) As Boolean
        Dim mySEList As RecurringEmailShared.CScheduledEmails
        Dim mySE As RecurringEmailShared.CScheduledEmail
        Dim myResult As Boolean
        Dim myOlApp As Outlook.Application
        Dim myOlAppts As Collections.ObjectModel.Collection(Of AppointmentItem)
        Dim myOlAppt As AppointmentItem
        Dim myOlPattern As RecurrencePattern
        Dim myIndex As Integer
        Dim myOlText As String
        Dim lastLineNumber As Integer
        Dim myEmailIndex As Integer
        Dim myString As String

        On Error GoTo ErrHandler

        lastLineNumber = 2

        ConvertFromAppointments = True
        mySEList = New RecurringEmailShared.CScheduledEmails
        myResult = mySEList.Load
        ' A list that cannot be loaded returns False. This is the only False result, and it makes
        ' cmdConvert fall back to a zip file.
        If Not myResult Then
            ConvertFromAppointments = False
            mySEList = Nothing
            Exit Function
        End If

        lastLineNumber = 3
        If replaceWanted Then
            ' Removing from the last index down keeps the indices of items not yet visited stable.
            ' For example, with three items the loop removes indices 2, 1 and 0.
            For myEmailIndex = mySEList.Count - 1 To 0 Step -1
                mySEList.Remove(mySEList.Item(myEmailIndex).ID)
            Next
        End If

        lastLineNumber = 4
        myOlApp = m_host.OutlookApplication
        lastLineNumber = 6
        myOlAppts = GetMasterAppointments(myOlApp)

        ' Loop through all master apppointments
        lastLineNumber = 8
        For myIndex = 0 To myOlAppts.Count - 1

            ' The loop index is zero-based, so the first appointment of five shows 0 against the
            ' total of 5. Refresh repaints the label because the loop keeps the UI thread busy.
            lblConvertStatus.Text = YSUtil_GetHelpForControl(m_langStrings, 109) & myIndex & YSUtil_GetHelpForControl(m_langStrings, 110) & myOlAppts.Count

            lblConvertStatus.Refresh()

            lastLineNumber = 10
            myOlAppt = myOlAppts(myIndex)

            ' Get the Body text
            lastLineNumber = 12
            myOlText = myOlAppt.Body

            lastLineNumber = 14
            mySE = New RecurringEmailShared.CScheduledEmail
            lastLineNumber = 16
            mySE.Name = myOlAppt.Subject
            WriteToLog("ConvertFromAppointments", "Working on " & myOlAppt.Subject)
            lastLineNumber = 18
            mySE.TemplateFilePath = GetTemplateFilePath(myOlText)
            ' An appointment whose body yields no template path adds nothing; the loop moves on to
            ' the next appointment.
            If (mySE.TemplateFilePath <> "") Then

                lastLineNumber = 20
                mySE.SendTheseFiles = GetFilesToSend(myOlText)
                lastLineNumber = 22
                mySE.SendThisFolder = GetFolderToSend(myOlText)
                lastLineNumber = 24
                mySE.DisplayBeforeSending = GetDisplayBeforeSending(myOlText)
                lastLineNumber = 26
                mySE.OnlySendIfFileExists = GetOnlySendIfFileExists(myOlText)
                lastLineNumber = 28
                mySE.DeleteFilesAfterSend = GetDeleteFilesAfterSend(myOlText)

                lastLineNumber = 30
                myOlPattern = myOlAppt.GetRecurrencePattern()

                lastLineNumber = 32
                mySE.SeriesInfo = GetRecurrencePattern(myOlAppt)
                If (mySE.SeriesInfo <> "") Then
                    lastLineNumber = 34
                    ' The first send date is computed by RecurrenceHelper from the current time
                    ' and the series string just stored.
                    mySE.FirstSendDate = RecurrenceGenerator.RecurrenceHelper.GetNextDateIfNotExpired(Now(), mySE.SeriesInfo)
                    lastLineNumber = 36
                    ' A failed Add is only logged, and the conversion continues with the next
                    ' appointment.
                    myResult = mySEList.Add(mySE)
                    If Not myResult Then
                        WriteToLog("ConvertFromAppointments", "Warning: Could not add scheduled email to the list")
                    End If

                End If
            End If
            mySE = Nothing

            myOlAppt = Nothing

        Next

        lastLineNumber = 40
        ' Save runs even if nothing was converted. After a replace with no usable appointments,
        ' this writes an empty list.
        myResult = mySEList.Save
        If myResult Then
            ' The count shown is the whole list after conversion. When appending, it includes the
            ' items that already existed.
            myString = YSUtil_GetHelpForControl(m_langStrings, 111) & mySEList.Count & YSUtil_GetHelpForControl(m_langStrings, 112)
        Else
            myString = YSUtil_GetHelpForControl(m_langStrings, 113)
        End If
        WriteToLog("ConvertFromAppointments", myString)
        MsgBox(myString, , "Schedule Recurring Email")

        mySEList = Nothing
        myOlAppts = Nothing
        myOlApp = Nothing
        Exit Function

ErrHandler:
        ' The result stays the True set at the start, so after an error cmdConvert does not also
        ' try a zip file.
        YSUtil_MsgBox("Error occurred at line " & lastLineNumber & ".  Reason: " & Err.Description, MsgBoxResult.Ok, "RecurringEmail.ConvertFromAppointments")
        Exit Function
    End Function


    ''' <summary>
    ''' Extracts the zip flat into an SRETemp folder beside it, deleting any earlier SRETemp first.
    ''' It then opens each "Recurrence - *.msg" file as an appointment and converts it. The result
    ''' is set True up front, so the ErrHandler path also returns True.
    ''' </summary>
    Public Function ConvertFromZipFile(ByVal myZipFileName As String, Optional ByVal replaceWanted As Boolean = True) As Boolean
        Dim myZipFile As C1ZipFile
        Dim myZipEntry As C1ZipEntry
        Dim myIndex As Integer
        Dim fullFileName As String
        Dim myFileName As String
        Dim myFolderName As String
        Dim myFileList As ElnetoShared.CFileList
        Dim thisMsgFile As String
        Dim myOlApp As Outlook.Application
        Dim myOlAppt As AppointmentItem
        Dim myOlText As String
        Dim myOlPattern As RecurrencePattern
        Dim mySEList As RecurringEmailShared.CScheduledEmails
        Dim mySE As RecurringEmailShared.CScheduledEmail
        Dim myResult As Boolean
        Dim myString As String
        Dim lastLineNumber As Integer
        Dim myEmailIndex As Integer
        Dim myFileIndex As Integer

        On Error GoTo ErrHandler

        ConvertFromZipFile = True
        WriteToLog("ConvertFromZipFile", "Converting from " + myZipFileName)

        lblConvertStatus.Text = YSUtil_GetHelpForControl(m_langStrings, 114) & Path.GetFileName(myZipFileName)
        lblConvertStatus.Refresh()

        lastLineNumber = 2
        ' For example, a zip in folder F is extracted to F plus a separator plus "SRETemp".
        myFolderName = Path.GetDirectoryName(myZipFileName)
        myFolderName = myFolderName & Path.DirectorySeparatorChar & "SRETemp"

        If My.Computer.FileSystem.DirectoryExists(myFolderName) Then
            ' Any earlier SRETemp folder is deleted with all its contents so that .msg files from
            ' a previous zip are not converted again.
            My.Computer.FileSystem.DeleteDirectory(myFolderName, FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If
        My.Computer.FileSystem.CreateDirectory(myFolderName)
        WriteToLog("ConvertFromZipFile", "Initialized " & myFolderName)

        lastLineNumber = 4
        myZipFile = New C1ZipFile()
        myZipFile.Open(myZipFileName)
        For myIndex = 0 To myZipFile.Entries.Count - 1
            myZipEntry = myZipFile.Entries(myIndex)
            ' As in restore, entry paths are flattened to bare file names inside SRETemp.
            myFileName = Path.GetFileName(myZipEntry.FileName)
            fullFileName = myFolderName & Path.DirectorySeparatorChar & myFileName
            myZipEntry.Extract(fullFileName)
            WriteToLog("ConvertFromZipFile", "Extracting " & fullFileName)
            myZipEntry = Nothing
        Next
        myZipFile.Close()
        myZipFile = Nothing

        lastLineNumber = 6
        mySEList = New RecurringEmailShared.CScheduledEmails
        myResult = mySEList.Load
        If myResult Then

            ' A replace empties the loaded list before converting, removing from the end in the
            ' same way as ConvertFromAppointments.
            If replaceWanted Then
                For myEmailIndex = mySEList.Count - 1 To 0 Step -1
                    mySEList.Remove(mySEList.Item(myEmailIndex).ID)
                Next
            End If

            lastLineNumber = 8
            myOlApp = m_host.OutlookApplication

            myFileList = New ElnetoShared.CFileList

            myFileList.FolderName = myFolderName
            ' The mask narrows the listing, and StartsWith below narrows it further. For example,
            ' "RecurrenceOld.msg" matches the mask but is skipped because it lacks the "Recurrence
            ' - " prefix. File names are read with indices from 1 to FileCount.
            myFileList.FileNameMask = "Recurrence*.msg"
            lastLineNumber = 10
            For myFileIndex = 1 To myFileList.FileCount

                thisMsgFile = myFileList.FileName(myFileIndex)
                If thisMsgFile.StartsWith("Recurrence - ") Then
                    lastLineNumber = 12

                    ' The .msg file is opened as an Outlook item from the extracted copy. A
                    ' Nothing result skips the file.
                    myOlAppt = myOlApp.CreateItemFromTemplate(myFolderName & Path.DirectorySeparatorChar & thisMsgFile)

                    If myOlAppt IsNot Nothing Then

                        ' Here the counter is the 1-based file index, so the first file of five
                        ' shows 1 against 5, unlike the zero-based counter in
                        ' ConvertFromAppointments.
                        lblConvertStatus.Text = YSUtil_GetHelpForControl(m_langStrings, 109) & myFileIndex & YSUtil_GetHelpForControl(m_langStrings, 110) & myFileList.FileCount

                        lblConvertStatus.Refresh()

                        ' Get the Body text
                        myOlText = myOlAppt.Body

                        lastLineNumber = 14
                        mySE = New RecurringEmailShared.CScheduledEmail
                        lastLineNumber = 16
                        mySE.Name = myOlAppt.Subject
                        WriteToLog("ConvertFromZipFile", "Working on " & myOlAppt.Subject)
                        lastLineNumber = 18
                        ' The template is resolved from the path in the body or from a file of the
                        ' same name inside SRETemp, and is copied into the app data folder where
                        ' needed. An empty result skips this appointment.
                        mySE.TemplateFilePath = GetEmailTemplatePath(myFolderName, thisMsgFile, myOlText, replaceWanted)

                        If (mySE.TemplateFilePath <> "") Then
                            lastLineNumber = 20
                            mySE.SendTheseFiles = GetFilesToSend(myOlText)
                            lastLineNumber = 22
                            mySE.SendThisFolder = GetFolderToSend(myOlText)
                            lastLineNumber = 24
                            mySE.DisplayBeforeSending = GetDisplayBeforeSending(myOlText)
                            lastLineNumber = 26
                            mySE.OnlySendIfFileExists = GetOnlySendIfFileExists(myOlText)
                            lastLineNumber = 28
                            mySE.DeleteFilesAfterSend = GetDeleteFilesAfterSend(myOlText)

                            lastLineNumber = 30
                            myOlPattern = myOlAppt.GetRecurrencePattern()

                            lastLineNumber = 32
                            mySE.SeriesInfo = GetRecurrencePattern(myOlAppt)
                            If (mySE.SeriesInfo <> "") Then
                                lastLineNumber = 34
                                mySE.FirstSendDate = RecurrenceGenerator.RecurrenceHelper.GetNextDateIfNotExpired(Now(), mySE.SeriesInfo)
                                lastLineNumber = 36
                                myResult = mySEList.Add(mySE)
                                If Not myResult Then
                                    WriteToLog("ConvertFromZipFile", "Warning: Could not add scheduled email to the list")
                                End If

                            End If
                        End If

                        mySE = Nothing


                    End If
                    myOlAppt = Nothing
                End If
            Next
        End If

        ' Save runs only if Load succeeded, so a list that could not be read is not overwritten.
        lastLineNumber = 40
        If myResult Then myResult = mySEList.Save
        If myResult Then
            ' As in ConvertFromAppointments, the count is the whole saved list, not only the items
            ' converted from this zip.
            myString = YSUtil_GetHelpForControl(m_langStrings, 111) & mySEList.Count & YSUtil_GetHelpForControl(m_langStrings, 112)
        Else
            myString = YSUtil_GetHelpForControl(m_langStrings, 115)
        End If
        WriteToLog("ConvertFromZipFile", myString)
        MsgBox(myString, , "Schedule Recurring Email")

        mySEList = Nothing
        Return True

ErrHandler:
        YSUtil_MsgBox("Error occurred at line " & lastLineNumber & ". Reason: " & Err.Description, , "RecurringEmail.ConvertFromZipFile")
        If myZipFile IsNot Nothing Then
            myZipFile.Close()
        End If
        Return ConvertFromZipFile
    End Function

    ''' <summary>
    ''' Finds the template for one converted appointment and returns its final path, or an empty
    ''' string when none is found or an error occurs. It first tries the path parsed from the body.
    ''' If that file is in the msg folder it is returned as is; if it is already in the app data
    ''' folder it is returned as is; otherwise it is copied there. If the body path does not exist,
    ''' it looks for the same file name inside msgFolderPath and copies that file. When copying, an
    ''' append gets a unique name, while a replace keeps the name and overwrites.
    ''' </summary>
    Private Function GetEmailTemplatePath(ByVal msgFolderPath As String, ByVal olApptFileName As String, ByVal olApptBody As String, ByVal replaceWanted As Boolean) As String
        Dim mySourceFullPathName As String
        Dim myFolderPath As String
        Dim mySourceFileName As String
        Dim myTargetFullPathName As String
        Dim myTargetFolderPath As String
        Dim lastLineNumber As Integer

        On Error GoTo ErrHandler

        GetEmailTemplatePath = "" ' failure default
        WriteToLog("GetEmailTemplatePath", "msgFolderPath: " + msgFolderPath)
        WriteToLog("GetEmailTemplatePath", "olApptFileName: " + olApptFileName)
        WriteToLog("GetEmailTemplatePath", "olApptBody: " + olApptBody)

        lastLineNumber = 2
        mySourceFullPathName = GetTemplateFilePath(olApptBody)
        WriteToLog("GetEmailTemplatePath", "myTemplateFilePath: " + mySourceFullPathName)
        If My.Computer.FileSystem.FileExists(mySourceFullPathName) Then
            myFolderPath = Path.GetDirectoryName(mySourceFullPathName)
            WriteToLog("GetEmailTemplatePath", "myFolderPath: " + myFolderPath)
            If (myFolderPath <> msgFolderPath) Then
                lastLineNumber = 4

                ' Copy the existing template file to our app settings folder
                myTargetFolderPath = Path.GetDirectoryName(YSUtil_GetAppDataFolder())
                myTargetFullPathName = mySourceFullPathName
                If (myFolderPath = myTargetFolderPath) Then
                    ' Nothing to do -- it's already been copied 
                    WriteToLog("GetEmailTemplatePath", "Already found: " + mySourceFullPathName)
                Else
                    If Not replaceWanted Then
                        ' When appending, a template that already exists in the app data folder is
                        ' kept, and the copy gets a free name from GetUniqueTemplateFilename.
                        myTargetFullPathName = GetUniqueTemplateFilename(myTargetFolderPath & Path.DirectorySeparatorChar & Path.GetFileName(mySourceFullPathName))
                        WriteToLog("GetEmailTemplatePath", "Copying to unique file " & myTargetFullPathName)
                    Else
                        myTargetFullPathName = myTargetFolderPath & Path.DirectorySeparatorChar & Path.GetFileName(mySourceFullPathName)
                        WriteToLog("GetEmailTemplatePath", "Copying to folder " & myTargetFolderPath)
                    End If
                    ' Overwrite is allowed, so a replace writes over an existing template of the
                    ' same name.
                    My.Computer.FileSystem.CopyFile(mySourceFullPathName, myTargetFullPathName, True)
                End If
                Return myTargetFullPathName

            Else
                lastLineNumber = 6
                Return mySourceFullPathName
            End If


        Else
            lastLineNumber = 8
            ' Only the file name is kept from the body path and looked up beside the extracted
            ' .msg files. For example, a body path ending in Weekly.msg is checked as
            ' msgFolderPath plus "Weekly.msg".
            mySourceFileName = msgFolderPath & Path.DirectorySeparatorChar & Path.GetFileName(mySourceFullPathName)
            WriteToLog("GetEmailTemplatePath", "Checking " + mySourceFileName)
            If My.Computer.FileSystem.FileExists(mySourceFileName) Then
                lastLineNumber = 10

                ' Copy the .msg file to our app settings folder
                myTargetFolderPath = Path.GetDirectoryName(YSUtil_GetAppDataFolder())
                WriteToLog("GetEmailTemplatePath", "It exists; copying to " + myTargetFolderPath)
                If Not replaceWanted Then
                    myTargetFullPathName = GetUniqueTemplateFilename(myTargetFolderPath & Path.DirectorySeparatorChar & Path.GetFileName(mySourceFullPathName))
                    WriteToLog("GetEmailTemplatePath", "Copying to unique file " & myTargetFullPathName)
                Else
                    myTargetFullPathName = myTargetFolderPath & Path.DirectorySeparatorChar & Path.GetFileName(mySourceFullPathName)
                    WriteToLog("GetEmailTemplatePath", "Copying to folder " & myTargetFolderPath)
                End If

                My.Computer.FileSystem.CopyFile(mySourceFileName, myTargetFullPathName, True)

                Return myTargetFullPathName

            Else
                ' Let the calling routine handle this case
                Return GetEmailTemplatePath
            End If
        End If

ErrHandler:
        ' After the message, the function returns the empty string assigned at the start, so the
        ' caller skips this appointment.
        YSUtil_MsgBox("Error occurred at " & CStr(lastLineNumber) & ".  Reason: " & Err.Description, , "RecurringEmail.GetEmailTemplatePath")
        Exit Function
    End Function

    ''' <summary>
    ''' Returns the candidate path unchanged if no file exists there. Otherwise it tries
    ''' Template-1.msg, Template-2.msg and so on in the same folder until it finds a free name. For
    ''' example, if Weekly.msg and Template-1.msg both exist, the result is Template-2.msg; the
    ''' original base name is not kept after the first collision. On an error it returns the
    ''' candidate itself.
    ''' </summary>
    Private Function GetUniqueTemplateFilename(ByVal candidateFullPathName As String) As String
        Dim myCounter As Integer
        Dim myFolderName As String
        Dim myFileName As String
        Dim myFullPathName As String

        On Error GoTo ErrHandler

        myFullPathName = candidateFullPathName
        myFolderName = Path.GetDirectoryName(candidateFullPathName)
        myCounter = 1
        Do While File.Exists(myFullPathName)
            myFileName = "Template-" & CStr(myCounter) & ".msg"
            myFullPathName = myFolderName & Path.DirectorySeparatorChar & myFileName
            myCounter = myCounter + 1
        Loop

        Return myFullPathName

ErrHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, "RecurringEmail.GetUniqueTemplateFilename")
        Return candidateFullPathName
    End Function

    ''' <summary>
    ''' Clears the error text and, by passing an empty control name, makes HandleMouseMove clear the
    ''' host's hot help.
    ''' </summary>
    Private Sub RefreshErrorState()

        m_errorState = ""
        HandleMouseMove("")

    End Sub

    ''' <summary>
    ''' Sends hot help to the host, and does nothing until SetHost has stored a host. An empty name
    ''' clears the text and forgets the last control. A different control name looks up its text in
    ''' m_helpTexts and sends it. The same name as last time sends nothing.
    ''' </summary>
    Private Sub HandleMouseMove(ByRef theControlName As String)
        Dim myHotHelpText As String

        myHotHelpText = ""
        If Not m_host Is Nothing Then

            If theControlName = "" Then
                m_lastHotHelp = ""
                m_host.SetHotHelp(myHotHelpText, m_errorState)
            ElseIf m_lastHotHelp <> theControlName Then
                m_lastHotHelp = theControlName
                myHotHelpText = YSUtil_GetHelpForControl(m_helpTexts, theControlName)

                ' show the newly selected text
                m_host.SetHotHelp(myHotHelpText, m_errorState)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Sets every caption from m_langStrings by fixed numeric keys, so it must run after the
    ''' language strings are loaded. The grid headers are not set here; InitializeGrid sets them.
    ''' </summary>
    Private Sub SetControlsWithLocalStrings()
        cmdEmailEdit.Text = YSUtil_GetHelpForControl(m_langStrings, 1)
        cmdEmailDelete.Text = YSUtil_GetHelpForControl(m_langStrings, 3)
        cmdEmailAdd.Text = YSUtil_GetHelpForControl(m_langStrings, 5)
        vsIndexTab1.Text = YSUtil_GetHelpForControl(m_langStrings, 21)
        C1DockingTabPage2.Text = YSUtil_GetHelpForControl(m_langStrings, 116)
        cmdTestButton.Text = YSUtil_GetHelpForControl(m_langStrings, 117)
        grpTimerControl.Text = YSUtil_GetHelpForControl(m_langStrings, 118)
        grpBackupAndRestore.Text = YSUtil_GetHelpForControl(m_langStrings, 119)
        grpConvert.Text = YSUtil_GetHelpForControl(m_langStrings, 120)
        chkTimerEnabled.Text = YSUtil_GetHelpForControl(m_langStrings, 121)
        lblTimerGranularity.Text = YSUtil_GetHelpForControl(m_langStrings, 122)
        lblTimerGranularityUnits.Text = YSUtil_GetHelpForControl(m_langStrings, 123)
        lblInstructionsBackup.Text = YSUtil_GetHelpForControl(m_langStrings, 124)
        btnBackup.Text = YSUtil_GetHelpForControl(m_langStrings, 125)
        lblInstructionsRestore.Text = YSUtil_GetHelpForControl(m_langStrings, 126)
        btnRestore.Text = YSUtil_GetHelpForControl(m_langStrings, 127)
        lblConvertInstructions.Text = YSUtil_GetHelpForControl(m_langStrings, 128)
        cmdConvert.Text = YSUtil_GetHelpForControl(m_langStrings, 129)

        chkDoNotPrompt.Text = YSUtil_GetHelpForControl(m_langStrings, 179)
        lblSendLateEmail.Text = YSUtil_GetHelpForControl(m_langStrings, 180)

    End Sub

    ''' <summary>
    ''' A new dictionary is created on each call, so Add never meets a key left from an earlier
    ''' call. The keys are the controls' Name values, which the MouseMove handlers pass to
    ''' HandleMouseMove, so only these four controls show hot help.
    ''' </summary>
    Private Sub LoadHelpText()
        m_helpTexts = New Dictionary(Of String, String)
        m_helpTexts.Add(cmdEmailEdit.Name, YSUtil_GetHelpForControl(m_langStrings, 0))
        m_helpTexts.Add(cmdEmailDelete.Name, YSUtil_GetHelpForControl(m_langStrings, 2))
        m_helpTexts.Add(cmdEmailAdd.Name, YSUtil_GetHelpForControl(m_langStrings, 4))
        m_helpTexts.Add(grdScheduledEmail.Name, YSUtil_GetHelpForControl(m_langStrings, 6))
    End Sub

    Private Sub cmdEmailEdit_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdEmailEdit.MouseMove
        HandleMouseMove(cmdEmailEdit.Name)
    End Sub

    Private Sub cmdEmailDelete_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdEmailDelete.MouseMove
        HandleMouseMove(cmdEmailDelete.Name)
    End Sub

    Private Sub cmdEmailAdd_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdEmailAdd.MouseMove
        HandleMouseMove(cmdEmailAdd.Name)
    End Sub

    Private Sub grdScheduledEmail_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdScheduledEmail.MouseMove
        HandleMouseMove(grdScheduledEmail.Name)
    End Sub


    Private Sub chkDoNotPrompt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDoNotPrompt.CheckedChanged
        ' Apply saves this checkbox, so changing it makes the control dirty.
        SetDirty()
    End Sub

    Private Sub cboLateEmailSendOptions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLateEmailSendOptions.SelectedIndexChanged
        ' Apply saves the combo's text, so a new selection makes the control dirty.
        SetDirty()
    End Sub

    Private Sub chkPromptForBackup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPromptForBackup.CheckedChanged
        ' Apply saves this checkbox, and LoadValues reads it to decide whether to offer an
        ' automatic backup.
        SetDirty()
    End Sub

    Private Sub ChkForceHTML_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetDirty()
    End Sub
End Class
