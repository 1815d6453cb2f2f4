' Event handlers for a form that edits one recurring email schedule: picking attachment files or a
' folder, creating or choosing an Outlook template, and saving the schedule. The template handlers
' set m_templateFilePath, m_subject, m_sendUsingAccount and the lblEditing caption, and the file
' chooser fills m_sreFileList. cmdOK then copies those fields and the checkbox states into a
' CScheduledEmail inside a freshly loaded CScheduledEmails, saves the whole set and raises
' RefreshGrid. A template must be set first, because OK refuses to save while lblEditing is empty.
' m_initializing keeps the checkbox handlers quiet while the form is being filled.
#Region "Imports statements"

Imports System.IO
Imports ElnetoShared.CYSUtil
Imports RecurringEmail.RecurringEmailShared
Imports RecurringEmail.RecurringEmailShared.GlobalShared

#End Region

Partial Friend Class frmEditOneSchedule
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Checking the box while no files are listed opens the file chooser at once; if the user
	''' cancels, the box is unchecked again. Setting CheckState here raises this event again, but
	''' that nested call stops at the outer test because the state is then Unchecked or the textbox
	''' is no longer empty.
	''' </summary>
	Private Sub chkSendFiles_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSendFiles.CheckStateChanged

		' Skipped during form setup, so loading a saved schedule that has this box checked does
		' not pop up a dialog.
		If (Not m_initializing) Then
			If (txtSendFiles.Text = "") And (chkSendFiles.CheckState = System.Windows.Forms.CheckState.Checked) Then
				cmdChooseFiles_Click(cmdChooseFiles, New System.EventArgs())
				If (txtSendFiles.Text = "") Then
					chkSendFiles.CheckState = System.Windows.Forms.CheckState.Unchecked
				Else
					chkSendFiles.CheckState = System.Windows.Forms.CheckState.Checked
				End If
			End If
		End If

	End Sub

	''' <summary>
	''' Same pattern as chkSendFiles: checking with an empty folder box opens the folder chooser,
	''' and cancelling it unchecks the box again.
	''' </summary>
	Private Sub chkSendFolder_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSendFolder.CheckStateChanged

		If (Not m_initializing) Then
			If (txtSendFolder.Text = "") And (chkSendFolder.CheckState = System.Windows.Forms.CheckState.Checked) Then
				cmdChooseFolder_Click(cmdChooseFolder, New System.EventArgs())
				If (txtSendFolder.Text = "") Then
					chkSendFolder.CheckState = System.Windows.Forms.CheckState.Unchecked
				Else
					chkSendFolder.CheckState = System.Windows.Forms.CheckState.Checked
				End If
			End If
		End If

	End Sub

	''' <summary>
	''' Shows a multi-select open dialog and, on OK, rebuilds m_sreFileList and the textbox from the
	''' selection. Cancel leaves the previous list and text untouched.
	''' </summary>
	Private Sub cmdChooseFiles_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdChooseFiles.Click

		On Error GoTo ErrHandler

		Dim sFileName As String
		Dim intFileCount As Integer
		Dim sMRUPath As String

		OpenFileDialog1.Multiselect = True
		OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath

		' Registry value with default "", so on first use the dialog opens in the application
		' directory set just above.
		sMRUPath = GetSetting(YSUtil_GetAppTitle(), "RecurringEmail", "MRUPath", "")
		If sMRUPath <> "" Then
			OpenFileDialog1.InitialDirectory = sMRUPath
		End If

		OpenFileDialog1.FileName = ""
		OpenFileDialog1.DefaultExt = ""
		OpenFileDialog1.Title = YSUtil_GetHelpForControl(m_langStrings, 130) 'Select the files to send
		OpenFileDialog1.Filter = YSUtil_GetHelpForControl(m_langStrings, 131) 'All files (*.*)|*.*
		OpenFileDialog1.CheckFileExists = True

		Select Case OpenFileDialog1.ShowDialog
			Case Windows.Forms.DialogResult.OK
				'Instantiate a 'new' collection object.  We need to do this
				' so that successive assignments to this object start with a
				' blank collect each time.
				m_sreFileList = Nothing
				' The new collection holds only the current selection; earlier picks are not
				' merged in.
				m_sreFileList = New System.Collections.ObjectModel.Collection(Of String)

				intFileCount = 1

				'Save all files selected to txtSendFiles.Text

				For Each sFileName In OpenFileDialog1.FileNames
					'For each file selected, save the filename in Collection object
					m_sreFileList.Add(sFileName)
					WriteToLog("cmdChooseFiles.Click", "Adding Filename " & sFileName)

					'For file #2 and beyond, append on to the textbox with vbCrlf at
					' the beginning so that it goes down to the next line
					If intFileCount = 1 Then
						' The first file replaces any old text and later files are appended after
						' a line break, e.g. picking a.txt and b.txt gives "a.txt" then "a.txt" +
						' CRLF + "b.txt". Only the first file's folder is stored as the MRU path.
						txtSendFiles.Text = sFileName
						'Save filepath to Registry
						sMRUPath = Path.GetDirectoryName(sFileName)
						SaveSetting(YSUtil_GetAppTitle(), "RecurringEmail", "MRUPath", sMRUPath)
					Else
						txtSendFiles.Text = txtSendFiles.Text & vbCrLf & sFileName
					End If
					intFileCount = intFileCount + 1
				Next sFileName

		End Select

		Exit Sub
ErrHandler:
		' Errors are swallowed, so a failure part way through leaves the list and textbox partly
		' filled.
		Exit Sub

	End Sub

	''' <summary>
	''' An empty result from the folder chooser leaves the textbox unchanged, which lets
	''' chkSendFolder_CheckStateChanged detect a cancel and uncheck itself.
	''' </summary>
	Private Sub cmdChooseFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdChooseFolder.Click
		Dim sFolderPath As String

		sFolderPath = YSUtil_ChooseFolder_Display(Me.Handle.ToInt32, YSUtil_GetHelpForControl(m_langStrings, 79), True, "") 'Choose Folder
		If sFolderPath <> "" Then
			txtSendFolder.Text = sFolderPath
		End If

	End Sub

	''' <summary>
	''' Works in two modes, chosen by whether m_templateFilePath is empty. If it is empty, a blank
	''' Outlook mail item is created and saved as Template.msg in the app data folder. Otherwise the
	''' existing template is opened, and an .oft is first converted to .msg. In both modes the item
	''' is shown modally until its recipients resolve or the user gives up. Then the subject and
	''' sending account are captured, the item is saved back to m_templateFilePath and it is deleted
	''' from Outlook.
	''' </summary>
	Private Sub cmdCreateTemplate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCreateTemplate.Click

		On Error GoTo ErrHandler

		Dim sMsg As String
		Dim olItem As Object
		Dim sAppDataFolder As String
		Dim sFilename As String
		Dim intLastLineNumber As Integer
		Dim sSubject As String
		Dim frmTemplateInstructions As frmTemplateInstructions
		Dim bDoNotShowAgain As String

		' intLastLineNumber is a progress marker that ErrHandler reports; e.g. a failure in the
		' final SaveAs shows 32.
		intLastLineNumber = 2
		sSubject = ""

		'If template file does not exist, then create a copy
		' of the input file to be used as the template

		If m_templateFilePath = "" Then
			'Determine if user wants to see the template instructions

			bDoNotShowAgain = GetSetting(YSUtil_GetAppTitle(), "RecurringEmail", m_showInstructions, "")
			' The instructions dialog appears unless the per-user setting named by
			' m_showInstructions holds "1".
			If bDoNotShowAgain <> "1" Then
				frmTemplateInstructions = New frmTemplateInstructions
				frmTemplateInstructions.ShowDialog()
			End If

			Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

			intLastLineNumber = 4
			olItem = m_olApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
			intLastLineNumber = 10

			sAppDataFolder = YSUtil_GetAppDataFolder(False)

			intLastLineNumber = 12
			sFilename = "Template.msg"

			intLastLineNumber = 14
			' An empty result from PrepareFilename makes the branch below exit before anything is
			' saved.
			m_templateFilePath = PrepareFilename(sAppDataFolder, sFilename)
			WriteToLog("cmdCreateTemplate", "Template path: " & m_templateFilePath)

			intLastLineNumber = 16
			If olItem Is Nothing Then
				'The user clicked Cancel / did not select any template
				Cursor.Current = System.Windows.Forms.Cursors.Default
				Me.Activate()
				Exit Sub
			Else
				If m_templateFilePath = "" Then
					Cursor.Current = System.Windows.Forms.Cursors.Default
					Me.Activate()
					Exit Sub
				End If

				olItem.SaveAs(m_templateFilePath, Microsoft.Office.Interop.Outlook.OlSaveAsType.olMSGUnicode)
			End If
		Else
			'Template marked previously, so we're treating this as the
			' case when the user is viewing the template for editing.

			Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

			intLastLineNumber = 18
			'Load contents of template file into form
			sFilename = m_templateFilePath

			' An .oft is turned once into a .msg with the same base name, e.g. Weekly.oft becomes
			' Weekly.msg in the same folder. m_templateFilePath then points at the .msg, so later
			' edits open the .msg directly.
			If sFilename.EndsWith(".oft", StringComparison.OrdinalIgnoreCase) Then
				intLastLineNumber = 20
				If My.Computer.FileSystem.FileExists(sFilename) = False Then
					'Template file does not exist!
					MsgBox(YSUtil_GetHelpForControl(m_langStrings, 132) & sFilename, , "Schedule Recurring Email") 'Error - template file not found.
					Exit Sub
				End If

				olItem = m_olApp.CreateItemFromTemplate(sFilename)

				sFilename = Path.ChangeExtension(sFilename, ".msg")
				m_templateFilePath = sFilename

				intLastLineNumber = 21
				olItem.SaveAs(sFilename, Microsoft.Office.Interop.Outlook.OlSaveAsType.olMSGUnicode)

				olItem = Nothing

			End If

			intLastLineNumber = 22
			' Both branches end with olItem holding a fresh item loaded from the .msg file.
			olItem = m_olApp.CreateItemFromTemplate(sFilename)
		End If

		intLastLineNumber = 28
		Cursor.Current = System.Windows.Forms.Cursors.Default

		'Display the template to the user. and allow user to make changes
		Call SaveSetting(YSUtil_GetAppTitle(), YSUtil_GetAppTitle(), "YPTemporarilyDisabled", True)

		' Display(True) is modal, so execution resumes only after the user closes the Outlook
		' window.
		olItem.Display(True)

		Me.Activate()

		Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		intLastLineNumber = 29
		Dim bDoneReadyToSend As Boolean
		Dim msgboxResult As Microsoft.VisualBasic.MsgBoxResult
		' ResolveAll is False while any recipient cannot be resolved. OK shows the item again and
		' re-checks it, and Cancel exits the loop and keeps the template as it is.
		bDoneReadyToSend = olItem.Recipients.ResolveAll
		Do While bDoneReadyToSend = False

			' A single recipient gets message 133; any other count gets message 134.
			If olItem.Recipients.Count = 1 Then
				msgboxResult = MsgBox(YSUtil_GetHelpForControl(m_langStrings, 133), MsgBoxStyle.OkCancel, "Schedule Recurring Email") 'Template not complete - need to add a Recipient.
			Else
				msgboxResult = MsgBox(YSUtil_GetHelpForControl(m_langStrings, 134), MsgBoxStyle.OkCancel, "Schedule Recurring Email") 'The template is not complete
			End If
			If msgboxResult = Microsoft.VisualBasic.MsgBoxResult.Ok Then
				olItem.Display(True)
				Me.Activate()
				Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
				bDoneReadyToSend = olItem.Recipients.ResolveAll
			Else
				bDoneReadyToSend = True
			End If
		Loop

		intLastLineNumber = 30
		sSubject = olItem.subject
		m_subject = sSubject

		' A template with no explicit sending account is stored as an empty string, meaning the
		' default account.
		If olItem.SendUsingAccount Is Nothing = False Then
			sMsg = olItem.SendUsingAccount.SmtpAddress
			m_sendUsingAccount = sMsg
			WriteToLog("cmdCreateTemplate", "SendFromAccount: " & sMsg)
		Else
			m_sendUsingAccount = String.Empty
			WriteToLog("cmdCreateTemplate", "SendFromAccount: (using default)")
		End If

		intLastLineNumber = 31
		lblEditing.Font = New System.Drawing.Font(lblEditing.Font, System.Drawing.FontStyle.Regular)
		' The subject becomes the caption that cmdOK tests, so a template saved with an empty
		' subject leaves lblEditing empty and OK refuses to save.
		lblEditing.Text = sSubject

		intLastLineNumber = 32
		' Saving after the display keeps the user's edits in the template file. The Delete that
		' follows then removes the working item from Outlook.
		olItem.SaveAs(m_templateFilePath, Microsoft.Office.Interop.Outlook.OlSaveAsType.olMSGUnicode)

		intLastLineNumber = 34

		' Remove the message from Outlook App
		olItem.Delete()
		Cursor.Current = System.Windows.Forms.Cursors.Default

		Exit Sub

ErrHandler:
		' The reported number is the last progress marker reached, not a source line.
		sMsg = "Error occurred.  LastLineNumber: " & intLastLineNumber & ";  Reason: " & Err.Description
		YSUtil_MsgBox(
			sMsg,
			MsgBoxStyle.OkOnly,
			"RecurringEmail.cmdCreateTemplate_Click")
		Cursor.Current = System.Windows.Forms.Cursors.Default
		Exit Sub

	End Sub


	''' <summary>
	''' Lets the user pick one existing .oft or .msg file instead of building one. The file is
	''' loaded without being displayed, only to read its subject and sending account into the form
	''' state.
	''' </summary>
	Private Sub cmdChooseExistingTemplate_Click(sender As System.Object, e As System.EventArgs) Handles cmdChooseExistingTemplate.Click

		On Error GoTo ErrHandler

		Dim sMsg As String
		Dim olItem As Object
		Dim sFileName As String
		Dim sFullPath As String
		Dim intLastLineNumber As Integer
		Dim sSubject As String

		intLastLineNumber = 2
		sSubject = ""

		OpenFileDialog1.Multiselect = False
		OpenFileDialog1.InitialDirectory = YSUtil_GetAppDataFolder(False)
		OpenFileDialog1.FileName = ""
		OpenFileDialog1.DefaultExt = ""
		OpenFileDialog1.Title = YSUtil_GetHelpForControl(m_langStrings, 135) ' "Choose a template .oft file or existing .msg template file"
		OpenFileDialog1.Filter = YSUtil_GetHelpForControl(m_langStrings, 136) 'Template files (*.*)|*.oft; *.msg
		OpenFileDialog1.CheckFileExists = True

		Select Case OpenFileDialog1.ShowDialog
			Case System.Windows.Forms.DialogResult.OK
				sFileName = OpenFileDialog1.FileName
				' This file-name caption is overwritten by the item's subject further down.
				sSubject = Path.GetFileName(sFileName)
				sFullPath = Path.GetFullPath(sFileName)
				WriteToLog("cmdChooseFiles.Click", "Reassigning to filename " & sFileName)
			Case Else 'Cancel
				Exit Sub
		End Select

		Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		intLastLineNumber = 14

		' Set to the chosen path; for an .oft it is replaced by the converted .msg path below.
		m_templateFilePath = sFileName

		intLastLineNumber = 18

		'Load contents of template file into form
		sFilename = sFullPath

		If sFilename.EndsWith(".oft", StringComparison.OrdinalIgnoreCase) Then
			intLastLineNumber = 20
			olItem = m_olApp.CreateItemFromTemplate(sFilename)

			sFilename = Path.ChangeExtension(sFilename, ".msg")
			m_templateFilePath = sFilename

			intLastLineNumber = 21
			olItem.SaveAs(sFilename, Microsoft.Office.Interop.Outlook.OlSaveAsType.olMSGUnicode)

		Else
			intLastLineNumber = 22
			' A chosen .msg is opened as is and not written back.
			olItem = m_olApp.CreateItemFromTemplate(sFilename)
		End If

		intLastLineNumber = 28
		Cursor.Current = System.Windows.Forms.Cursors.Default

		intLastLineNumber = 310
		sSubject = olItem.subject
		m_subject = sSubject

		If olItem.SendUsingAccount Is Nothing = False Then
			sMsg = olItem.SendUsingAccount.SmtpAddress
			m_sendUsingAccount = sMsg
		Else
			m_sendUsingAccount = String.Empty
		End If

		intLastLineNumber = 312
		lblEditing.Font = New System.Drawing.Font(lblEditing.Font, System.Drawing.FontStyle.Regular)

		intLastLineNumber = 314
		lblEditing.Text = sSubject

		Cursor.Current = System.Windows.Forms.Cursors.Default

		Exit Sub

ErrHandler:
		sMsg = "Error occurred.  LastLineNumber: " & intLastLineNumber & ";  Reason: " & Err.Description
		YSUtil_MsgBox(
			sMsg,
			MsgBoxStyle.OkOnly,
			"RecurringEmail.cmdChooseExistingTemplate_Click")
		Cursor.Current = System.Windows.Forms.Cursors.Default
		Exit Sub


	End Sub

	''' <summary>
	''' Appends one line made of the short date, a space and the short time, with a newline. There
	''' is no duplicate or range check here.
	''' </summary>
	Private Sub cmdRandomAddDate_Click(sender As System.Object, e As System.EventArgs) Handles cmdRandomAddDate.Click
		txtRandomDates.Text = txtRandomDates.Text & dtpRandomDate.Value.ToShortDateString & " " & dtpRandomTime.Value.ToShortTimeString & vbNewLine
	End Sub

	''' <summary>
	''' Checks that a template is set and that at least one repeat option is ticked. It validates
	''' the end date, reloads every schedule, then adds a new entry or finds the edited one by ID.
	''' Next it fills in the form values, saves all schedules, raises RefreshGrid and closes.
	''' </summary>
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click

		On Error GoTo ErrHandler

		Dim scheduledEmails As CScheduledEmails
		Dim scheduledEmail As CScheduledEmail
		Dim sMsg As String
		Dim intLastLineNumber As Integer

		intLastLineNumber = 2
		scheduledEmail = Nothing

		If lblEditing.Text = "" Then
			MsgBox(YSUtil_GetHelpForControl(m_langStrings, 76), , "Schedule Recurring Email") 'You must select a template .OFT file or open an item in the Outlook Inbox.
		Else
			If chkRepeatDaily.Checked Or chkRepeatWeekly.Checked Or chkRepeatMonthly.Checked Or chkRepeatYearly.Checked Or chkRepeatHourly.Checked Or chkRepeatRandom.Checked Then
				'Make sure the last end date is later than the final date
				If (optApptEndDate.Checked) Then
					If m_scheduledEmail Is Nothing Then
						If ValidateEndDateIsAfterTodaysDate() = False Then
							MsgBox(YSUtil_GetHelpForControl(m_langStrings, 178), , "Schedule Recurring Email")
							Exit Sub
						End If
					Else
						Dim sNextDate As String
						Dim intTimerInterval As Integer
						' Registry setting with a default of 5, passed to GetNextOccurrenceDate.
						intTimerInterval = GetSetting(YSUtil_GetAppTitle(), "RecurringEmail", "TimerInterval", 5)
						sNextDate = m_scheduledEmail.GetNextOccurrenceDate(intTimerInterval)
						' A series that has already ended skips the end-date check, so it can
						' still be saved with an end date in the past.
						If sNextDate <> "Series Ended" Then
							If ValidateEndDateIsAfterTodaysDate() = False Then
								MsgBox(YSUtil_GetHelpForControl(m_langStrings, 178), , "Schedule Recurring Email")
								Exit Sub
							End If
						End If
					End If
				End If


				intLastLineNumber = 6
				If optApptEndDate.Checked Then
					validateStartDateIsBeforeEndDate()
				End If

				intLastLineNumber = 8
				scheduledEmails = New CScheduledEmails
				' The whole stored set is loaded and saved again, so the other schedules are kept
				' alongside the one being edited.
				If scheduledEmails.Load Then
					intLastLineNumber = 10

					If m_scheduledEmail Is Nothing Then
						scheduledEmail = New CScheduledEmail
						scheduledEmails.Add(scheduledEmail)
						WriteToLog("frmEditOneSchedule.cmdOK", "scheduledEmails.Count: " & scheduledEmails.Count())
					Else
						intLastLineNumber = 12
						Dim intIndex As Integer
						' Linear search by ID. scheduledEmail is reset to Nothing after each miss,
						' so if no ID matches it ends as Nothing and the block at the next test
						' does not save.
						For intIndex = 0 To scheduledEmails.Count - 1
							scheduledEmail = scheduledEmails.Item(intIndex)
							If scheduledEmail.ID = m_scheduledEmail.ID Then
								Exit For
							End If

							scheduledEmail = Nothing
						Next intIndex
					End If

					intLastLineNumber = 14
					If Not scheduledEmail Is Nothing Then

						scheduledEmail.Name = m_subject
						intLastLineNumber = 400
						' SeriesInfo must be assigned first because FirstSendDate is computed from
						' it.
						scheduledEmail.SeriesInfo = GetSeriesInfo()

						intLastLineNumber = 410
						scheduledEmail.FirstSendDate = GetFirstOccurrence(scheduledEmail.SeriesInfo)

						intLastLineNumber = 420
						scheduledEmail.TemplateFilePath = m_templateFilePath
						intLastLineNumber = 430
						' An unchecked box clears the stored files or folder even if the textbox
						' still has text.
						If chkSendFiles.Checked = True Then
							scheduledEmail.SendTheseFiles = m_sreFileList
						Else
							scheduledEmail.SendTheseFiles = Nothing
						End If

						intLastLineNumber = 440
						If chkSendFolder.Checked = True Then
							scheduledEmail.SendThisFolder = txtSendFolder.Text
						Else
							scheduledEmail.SendThisFolder = ""
						End If
						intLastLineNumber = 450
						scheduledEmail.DisplayBeforeSending = chkDisplayBeforeSending.Checked
						intLastLineNumber = 460
						scheduledEmail.OnlySendIfFileExists = chkOnlySendIfExists.Checked
						intLastLineNumber = 470
						scheduledEmail.DeleteFilesAfterSend = chkDeleteWanted.Checked
						intLastLineNumber = 480
						scheduledEmail.SendUsingAccount = m_sendUsingAccount

						intLastLineNumber = 490
						If scheduledEmails.Save Then
							WriteToLog("frmEditOneSchedule.Ok", "Successfully saved scheduled email: " & scheduledEmail.Name)
							intLastLineNumber = 16
							RaiseEvent RefreshGrid()
						Else
							YSUtil_MsgBox("Error occurred.  Reason: Could not save scheduled emails", MsgBoxStyle.OkOnly, "RecurringEmail.frmEditOnSchedule.Ok")
						End If
					End If
				Else
					YSUtil_MsgBox("Error occurred.  Reason: Could not load scheduled emails", MsgBoxStyle.OkOnly, "RecurringEmail.frmEditOnSchedule.Ok")
				End If

				intLastLineNumber = 18

				' Reached after a load or save error message as well, so the form closes in every
				' path past the two validation checks.
				Me.Close()
			Else
				MsgBox(YSUtil_GetHelpForControl(m_langStrings, 137), , "Schedule Recurring Email") 'You must select at least one schedule option at the right.
			End If
		End If

		Exit Sub

ErrHandler:
		sMsg = "Error occurred at line " & intLastLineNumber & ".  Reason: " & Err.Description
		YSUtil_MsgBox(
			sMsg,
			MsgBoxStyle.OkOnly,
			"RecurringEmail.frmEditOnSchedule.Ok")
		Exit Sub

	End Sub

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

		Me.Close()

	End Sub

	''' <summary>
	''' Drops the form's references to the edited schedule and the Outlook application whenever the
	''' form closes, including through OK and Cancel.
	''' </summary>
	Private Sub frmEditOneSchedule_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

		m_scheduledEmail = Nothing
		m_olApp = Nothing

	End Sub

End Class
