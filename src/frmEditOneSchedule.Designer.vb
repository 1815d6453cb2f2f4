Partial Class frmEditOneSchedule
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditOneSchedule))
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.C1SuperLabel2 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cmdChooseExistingTemplate = New C1.Win.C1Input.C1Button()
        Me.lblEditing = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cmdCreateTemplate = New C1.Win.C1Input.C1Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.DTPicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.DTPicker3 = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtApptOccurrences = New C1.Win.C1Input.C1TextBox()
        Me.optApptEndAfter = New System.Windows.Forms.RadioButton()
        Me.optApptEndDate = New System.Windows.Forms.RadioButton()
        Me.optApptNoEndDate = New System.Windows.Forms.RadioButton()
        Me.DTPicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.chkDeleteWanted = New System.Windows.Forms.CheckBox()
        Me.chkOnlySendIfExists = New System.Windows.Forms.CheckBox()
        Me.cmdChooseFolder = New C1.Win.C1Input.C1Button()
        Me.cmdChooseFiles = New C1.Win.C1Input.C1Button()
        Me.txtSendFolder = New C1.Win.C1Input.C1TextBox()
        Me.txtSendFiles = New C1.Win.C1Input.C1TextBox()
        Me.chkDisplayBeforeSending = New System.Windows.Forms.CheckBox()
        Me.chkSendFolder = New System.Windows.Forms.CheckBox()
        Me.chkSendFiles = New System.Windows.Forms.CheckBox()
        Me.cmdOk = New C1.Win.C1Input.C1Button()
        Me.cmdCancel = New C1.Win.C1Input.C1Button()
        Me.chkWeekMondayOLD = New System.Windows.Forms.CheckBox()
        Me.chkWeekTuesdayOLD = New System.Windows.Forms.CheckBox()
        Me.chkWeekWednesdayOLD = New System.Windows.Forms.CheckBox()
        Me.chkWeekThursdayOLD = New System.Windows.Forms.CheckBox()
        Me.chkWeekFridayOLD = New System.Windows.Forms.CheckBox()
        Me.TabInterval = New C1.Win.C1Command.C1DockingTab()
        Me.TabPageDaily = New C1.Win.C1Command.C1DockingTabPage()
        Me.optDailyWeekday = New System.Windows.Forms.RadioButton()
        Me.chkRepeatDaily = New System.Windows.Forms.CheckBox()
        Me.lblDailyDay = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtDailyOccurrence = New C1.Win.C1Input.C1TextBox()
        Me.optDailyDay = New System.Windows.Forms.RadioButton()
        Me.TabPageWeekly = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblWeeklyEvery = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.chkRepeatWeekly = New System.Windows.Forms.CheckBox()
        Me.chkWeekWednesday = New System.Windows.Forms.CheckBox()
        Me.chkWeekThursday = New System.Windows.Forms.CheckBox()
        Me.chkWeekMonday = New System.Windows.Forms.CheckBox()
        Me.chkWeekFriday = New System.Windows.Forms.CheckBox()
        Me.chkWeekTuesday = New System.Windows.Forms.CheckBox()
        Me.chkWeekSunday = New System.Windows.Forms.CheckBox()
        Me.chkWeekSaturday = New System.Windows.Forms.CheckBox()
        Me.lblWeeklyWeeksOn = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtWeekOccurrence = New C1.Win.C1Input.C1TextBox()
        Me.TabPageMonthly = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblMonthlyDays = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtMonthlyAdjustment = New C1.Win.C1Input.C1TextBox()
        Me.lblMonthlyPlusMinus = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cboMonthDay = New System.Windows.Forms.ComboBox()
        Me.cboMonthWeekday = New System.Windows.Forms.ComboBox()
        Me.cboMonthWeekdayOccurrence = New System.Windows.Forms.ComboBox()
        Me.lblMonthlyRegen2 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtMonthOccurrence = New C1.Win.C1Input.C1TextBox()
        Me.lblMonthlyRegen = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.Label10 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.optMonthDay = New System.Windows.Forms.RadioButton()
        Me.Label11 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.optMonthWeekday = New System.Windows.Forms.RadioButton()
        Me.chkRepeatMonthly = New System.Windows.Forms.CheckBox()
        Me.TabPageYearly = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblYearlyDays = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtYearlyAdjustment = New C1.Win.C1Input.C1TextBox()
        Me.lblYearlyPlusMinus = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.cboYearDayMonth = New System.Windows.Forms.ComboBox()
        Me.cboYearWeekday = New System.Windows.Forms.ComboBox()
        Me.cboYearDayOccurrence = New System.Windows.Forms.ComboBox()
        Me.cboYearDateMonth = New System.Windows.Forms.ComboBox()
        Me.cboYearDate = New System.Windows.Forms.ComboBox()
        Me.Label13 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.Label12 = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.optYearDay = New System.Windows.Forms.RadioButton()
        Me.optYearDate = New System.Windows.Forms.RadioButton()
        Me.chkRepeatYearly = New System.Windows.Forms.CheckBox()
        Me.TabPageHourly = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblHourlyEmailOccursEvery = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblHourlyHours = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.txtHourlyOccurrence = New C1.Win.C1Input.C1TextBox()
        Me.chkRepeatHourly = New System.Windows.Forms.CheckBox()
        Me.TabPageRandom = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblRandomInstructions = New C1.Win.C1SuperTooltip.C1SuperLabel()
        Me.lblRandomDates = New System.Windows.Forms.Label()
        Me.txtRandomDates = New System.Windows.Forms.TextBox()
        Me.cmdRandomAddDate = New System.Windows.Forms.Button()
        Me.dtpRandomTime = New System.Windows.Forms.DateTimePicker()
        Me.lblRandomlyNewTime = New System.Windows.Forms.Label()
        Me.dtpRandomDate = New System.Windows.Forms.DateTimePicker()
        Me.lblRandomlyNewDate = New System.Windows.Forms.Label()
        Me.chkRepeatRandom = New System.Windows.Forms.CheckBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Frame5.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        CType(Me.txtApptOccurrences, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame4.SuspendLayout()
        CType(Me.txtSendFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSendFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabInterval.SuspendLayout()
        Me.TabPageDaily.SuspendLayout()
        CType(Me.txtDailyOccurrence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageWeekly.SuspendLayout()
        CType(Me.txtWeekOccurrence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageMonthly.SuspendLayout()
        CType(Me.txtMonthlyAdjustment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMonthOccurrence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageYearly.SuspendLayout()
        CType(Me.txtYearlyAdjustment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageHourly.SuspendLayout()
        CType(Me.txtHourlyOccurrence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageRandom.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame5
        '
        Me.Frame5.Controls.Add(Me.C1SuperLabel2)
        Me.Frame5.Controls.Add(Me.cmdChooseExistingTemplate)
        Me.Frame5.Controls.Add(Me.lblEditing)
        Me.Frame5.Controls.Add(Me.cmdCreateTemplate)
        Me.Frame5.Location = New System.Drawing.Point(10, 8)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Size = New System.Drawing.Size(510, 78)
        Me.Frame5.TabIndex = 0
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Email Template To Be Sent"
        '
        'C1SuperLabel2
        '
        Me.C1SuperLabel2.Location = New System.Drawing.Point(22, 18)
        Me.C1SuperLabel2.Name = "C1SuperLabel2"
        Me.C1SuperLabel2.Size = New System.Drawing.Size(69, 20)
        Me.C1SuperLabel2.TabIndex = 4
        Me.C1SuperLabel2.Text = "Subject:"
        Me.C1SuperLabel2.UseMnemonic = True
        '
        'cmdChooseExistingTemplate
        '
        Me.cmdChooseExistingTemplate.Location = New System.Drawing.Point(207, 45)
        Me.cmdChooseExistingTemplate.Name = "cmdChooseExistingTemplate"
        Me.cmdChooseExistingTemplate.Size = New System.Drawing.Size(170, 22)
        Me.cmdChooseExistingTemplate.TabIndex = 3
        Me.cmdChooseExistingTemplate.Text = "Choose Existing Template..."
        Me.cmdChooseExistingTemplate.UseVisualStyleBackColor = True
        Me.cmdChooseExistingTemplate.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'lblEditing
        '
        Me.lblEditing.Location = New System.Drawing.Point(93, 18)
        Me.lblEditing.Name = "lblEditing"
        Me.lblEditing.Size = New System.Drawing.Size(408, 20)
        Me.lblEditing.TabIndex = 1
        Me.lblEditing.Text = "No Email Template Yet"
        Me.lblEditing.UseMnemonic = True
        '
        'cmdCreateTemplate
        '
        Me.cmdCreateTemplate.Location = New System.Drawing.Point(24, 45)
        Me.cmdCreateTemplate.Name = "cmdCreateTemplate"
        Me.cmdCreateTemplate.Size = New System.Drawing.Size(170, 22)
        Me.cmdCreateTemplate.TabIndex = 0
        Me.cmdCreateTemplate.Text = "Create/Edit Template..."
        Me.cmdCreateTemplate.UseVisualStyleBackColor = True
        Me.cmdCreateTemplate.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.DTPicker1)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.DTPicker3)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Location = New System.Drawing.Point(10, 90)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(512, 54)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Starting Date/Time"
        '
        'DTPicker1
        '
        Me.DTPicker1.CustomFormat = "hh:mm tt"
        Me.DTPicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPicker1.Location = New System.Drawing.Point(402, 26)
        Me.DTPicker1.Name = "DTPicker1"
        Me.DTPicker1.ShowUpDown = True
        Me.DTPicker1.Size = New System.Drawing.Size(88, 20)
        Me.DTPicker1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(260, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Time for the email to go out:"
        Me.Label1.UseMnemonic = True
        '
        'DTPicker3
        '
        Me.DTPicker3.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPicker3.Location = New System.Drawing.Point(148, 26)
        Me.DTPicker3.Name = "DTPicker3"
        Me.DTPicker3.Size = New System.Drawing.Size(98, 20)
        Me.DTPicker3.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Starting date for the email:"
        Me.Label3.UseMnemonic = True
        '
        'Frame3
        '
        Me.Frame3.Controls.Add(Me.Label2)
        Me.Frame3.Controls.Add(Me.txtApptOccurrences)
        Me.Frame3.Controls.Add(Me.optApptEndAfter)
        Me.Frame3.Controls.Add(Me.optApptEndDate)
        Me.Frame3.Controls.Add(Me.optApptNoEndDate)
        Me.Frame3.Controls.Add(Me.DTPicker2)
        Me.Frame3.Location = New System.Drawing.Point(10, 340)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(512, 52)
        Me.Frame3.TabIndex = 3
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Ending Date"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(426, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 22)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "occurrences"
        Me.Label2.UseMnemonic = True
        '
        'txtApptOccurrences
        '
        Me.txtApptOccurrences.Location = New System.Drawing.Point(396, 22)
        Me.txtApptOccurrences.Name = "txtApptOccurrences"
        Me.txtApptOccurrences.Size = New System.Drawing.Size(26, 20)
        Me.txtApptOccurrences.TabIndex = 5
        Me.txtApptOccurrences.Tag = Nothing
        Me.txtApptOccurrences.TextDetached = True
        '
        'optApptEndAfter
        '
        Me.optApptEndAfter.AutoSize = True
        Me.optApptEndAfter.Location = New System.Drawing.Point(324, 24)
        Me.optApptEndAfter.Name = "optApptEndAfter"
        Me.optApptEndAfter.Size = New System.Drawing.Size(68, 17)
        Me.optApptEndAfter.TabIndex = 3
        Me.optApptEndAfter.TabStop = True
        Me.optApptEndAfter.Text = "End after"
        Me.optApptEndAfter.UseVisualStyleBackColor = True
        '
        'optApptEndDate
        '
        Me.optApptEndDate.AutoSize = True
        Me.optApptEndDate.Location = New System.Drawing.Point(126, 24)
        Me.optApptEndDate.Name = "optApptEndDate"
        Me.optApptEndDate.Size = New System.Drawing.Size(71, 17)
        Me.optApptEndDate.TabIndex = 1
        Me.optApptEndDate.TabStop = True
        Me.optApptEndDate.Text = "End date:"
        Me.optApptEndDate.UseVisualStyleBackColor = True
        '
        'optApptNoEndDate
        '
        Me.optApptNoEndDate.AutoSize = True
        Me.optApptNoEndDate.Location = New System.Drawing.Point(12, 24)
        Me.optApptNoEndDate.Name = "optApptNoEndDate"
        Me.optApptNoEndDate.Size = New System.Drawing.Size(84, 17)
        Me.optApptNoEndDate.TabIndex = 0
        Me.optApptNoEndDate.TabStop = True
        Me.optApptNoEndDate.Text = "No end date"
        Me.optApptNoEndDate.UseVisualStyleBackColor = True
        '
        'DTPicker2
        '
        Me.DTPicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPicker2.Location = New System.Drawing.Point(200, 22)
        Me.DTPicker2.Name = "DTPicker2"
        Me.DTPicker2.Size = New System.Drawing.Size(98, 20)
        Me.DTPicker2.TabIndex = 2
        '
        'Frame4
        '
        Me.Frame4.Controls.Add(Me.chkDeleteWanted)
        Me.Frame4.Controls.Add(Me.chkOnlySendIfExists)
        Me.Frame4.Controls.Add(Me.cmdChooseFolder)
        Me.Frame4.Controls.Add(Me.cmdChooseFiles)
        Me.Frame4.Controls.Add(Me.txtSendFolder)
        Me.Frame4.Controls.Add(Me.txtSendFiles)
        Me.Frame4.Controls.Add(Me.chkDisplayBeforeSending)
        Me.Frame4.Controls.Add(Me.chkSendFolder)
        Me.Frame4.Controls.Add(Me.chkSendFiles)
        Me.Frame4.Location = New System.Drawing.Point(10, 396)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Size = New System.Drawing.Size(512, 192)
        Me.Frame4.TabIndex = 4
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Options"
        '
        'chkDeleteWanted
        '
        Me.chkDeleteWanted.AutoSize = True
        Me.chkDeleteWanted.Location = New System.Drawing.Point(10, 146)
        Me.chkDeleteWanted.Name = "chkDeleteWanted"
        Me.chkDeleteWanted.Size = New System.Drawing.Size(166, 17)
        Me.chkDeleteWanted.TabIndex = 6
        Me.chkDeleteWanted.Text = "Delete the file(s) after sending"
        Me.chkDeleteWanted.UseVisualStyleBackColor = True
        '
        'chkOnlySendIfExists
        '
        Me.chkOnlySendIfExists.AutoSize = True
        Me.chkOnlySendIfExists.Location = New System.Drawing.Point(10, 126)
        Me.chkOnlySendIfExists.Name = "chkOnlySendIfExists"
        Me.chkOnlySendIfExists.Size = New System.Drawing.Size(155, 17)
        Me.chkOnlySendIfExists.TabIndex = 5
        Me.chkOnlySendIfExists.Text = "Only send if the file(s) exists"
        Me.chkOnlySendIfExists.UseVisualStyleBackColor = True
        '
        'cmdChooseFolder
        '
        Me.cmdChooseFolder.Location = New System.Drawing.Point(422, 92)
        Me.cmdChooseFolder.Name = "cmdChooseFolder"
        Me.cmdChooseFolder.Size = New System.Drawing.Size(84, 28)
        Me.cmdChooseFolder.TabIndex = 1
        Me.cmdChooseFolder.Text = "Choose Folder"
        Me.cmdChooseFolder.UseVisualStyleBackColor = True
        Me.cmdChooseFolder.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'cmdChooseFiles
        '
        Me.cmdChooseFiles.Location = New System.Drawing.Point(422, 42)
        Me.cmdChooseFiles.Name = "cmdChooseFiles"
        Me.cmdChooseFiles.Size = New System.Drawing.Size(84, 22)
        Me.cmdChooseFiles.TabIndex = 0
        Me.cmdChooseFiles.Text = "Choose File"
        Me.cmdChooseFiles.UseVisualStyleBackColor = True
        Me.cmdChooseFiles.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'txtSendFolder
        '
        Me.txtSendFolder.Location = New System.Drawing.Point(32, 100)
        Me.txtSendFolder.Name = "txtSendFolder"
        Me.txtSendFolder.Size = New System.Drawing.Size(384, 20)
        Me.txtSendFolder.TabIndex = 4
        Me.txtSendFolder.Tag = Nothing
        Me.txtSendFolder.TextDetached = True
        '
        'txtSendFiles
        '
        Me.txtSendFiles.Location = New System.Drawing.Point(32, 36)
        Me.txtSendFiles.Multiline = True
        Me.txtSendFiles.Name = "txtSendFiles"
        Me.txtSendFiles.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSendFiles.Size = New System.Drawing.Size(386, 40)
        Me.txtSendFiles.TabIndex = 3
        Me.txtSendFiles.Tag = Nothing
        Me.txtSendFiles.TextDetached = True
        '
        'chkDisplayBeforeSending
        '
        Me.chkDisplayBeforeSending.AutoSize = True
        Me.chkDisplayBeforeSending.Location = New System.Drawing.Point(10, 166)
        Me.chkDisplayBeforeSending.Name = "chkDisplayBeforeSending"
        Me.chkDisplayBeforeSending.Size = New System.Drawing.Size(160, 17)
        Me.chkDisplayBeforeSending.TabIndex = 2
        Me.chkDisplayBeforeSending.Text = "Display email before sending"
        Me.chkDisplayBeforeSending.UseVisualStyleBackColor = True
        '
        'chkSendFolder
        '
        Me.chkSendFolder.AutoSize = True
        Me.chkSendFolder.Location = New System.Drawing.Point(10, 80)
        Me.chkSendFolder.Name = "chkSendFolder"
        Me.chkSendFolder.Size = New System.Drawing.Size(181, 17)
        Me.chkSendFolder.TabIndex = 1
        Me.chkSendFolder.Text = "Always send all files in this folder:"
        Me.chkSendFolder.UseVisualStyleBackColor = True
        '
        'chkSendFiles
        '
        Me.chkSendFiles.AutoSize = True
        Me.chkSendFiles.Location = New System.Drawing.Point(10, 18)
        Me.chkSendFiles.Name = "chkSendFiles"
        Me.chkSendFiles.Size = New System.Drawing.Size(213, 17)
        Me.chkSendFiles.TabIndex = 0
        Me.chkSendFiles.Text = "Always send these files as attachments:"
        Me.chkSendFiles.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(334, 600)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(88, 22)
        Me.cmdOk.TabIndex = 5
        Me.cmdOk.Text = "&Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        Me.cmdOk.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(434, 600)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(88, 22)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        Me.cmdCancel.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'chkWeekMondayOLD
        '
        Me.chkWeekMondayOLD.AutoSize = True
        Me.chkWeekMondayOLD.Location = New System.Drawing.Point(126, 2)
        Me.chkWeekMondayOLD.Name = "chkWeekMondayOLD"
        Me.chkWeekMondayOLD.Size = New System.Drawing.Size(64, 17)
        Me.chkWeekMondayOLD.TabIndex = 10
        Me.chkWeekMondayOLD.Text = "Monday"
        Me.chkWeekMondayOLD.UseVisualStyleBackColor = True
        '
        'chkWeekTuesdayOLD
        '
        Me.chkWeekTuesdayOLD.AutoSize = True
        Me.chkWeekTuesdayOLD.Location = New System.Drawing.Point(126, 24)
        Me.chkWeekTuesdayOLD.Name = "chkWeekTuesdayOLD"
        Me.chkWeekTuesdayOLD.Size = New System.Drawing.Size(67, 17)
        Me.chkWeekTuesdayOLD.TabIndex = 11
        Me.chkWeekTuesdayOLD.Text = "Tuesday"
        Me.chkWeekTuesdayOLD.UseVisualStyleBackColor = True
        '
        'chkWeekWednesdayOLD
        '
        Me.chkWeekWednesdayOLD.AutoSize = True
        Me.chkWeekWednesdayOLD.Location = New System.Drawing.Point(126, 46)
        Me.chkWeekWednesdayOLD.Name = "chkWeekWednesdayOLD"
        Me.chkWeekWednesdayOLD.Size = New System.Drawing.Size(83, 17)
        Me.chkWeekWednesdayOLD.TabIndex = 12
        Me.chkWeekWednesdayOLD.Text = "Wednesday"
        Me.chkWeekWednesdayOLD.UseVisualStyleBackColor = True
        '
        'chkWeekThursdayOLD
        '
        Me.chkWeekThursdayOLD.AutoSize = True
        Me.chkWeekThursdayOLD.Location = New System.Drawing.Point(224, 2)
        Me.chkWeekThursdayOLD.Name = "chkWeekThursdayOLD"
        Me.chkWeekThursdayOLD.Size = New System.Drawing.Size(70, 17)
        Me.chkWeekThursdayOLD.TabIndex = 13
        Me.chkWeekThursdayOLD.Text = "Thursday"
        Me.chkWeekThursdayOLD.UseVisualStyleBackColor = True
        '
        'chkWeekFridayOLD
        '
        Me.chkWeekFridayOLD.AutoSize = True
        Me.chkWeekFridayOLD.Location = New System.Drawing.Point(224, 24)
        Me.chkWeekFridayOLD.Name = "chkWeekFridayOLD"
        Me.chkWeekFridayOLD.Size = New System.Drawing.Size(54, 17)
        Me.chkWeekFridayOLD.TabIndex = 14
        Me.chkWeekFridayOLD.Text = "Friday"
        Me.chkWeekFridayOLD.UseVisualStyleBackColor = True
        '
        'TabInterval
        '
        Me.TabInterval.Controls.Add(Me.TabPageDaily)
        Me.TabInterval.Controls.Add(Me.TabPageWeekly)
        Me.TabInterval.Controls.Add(Me.TabPageMonthly)
        Me.TabInterval.Controls.Add(Me.TabPageYearly)
        Me.TabInterval.Controls.Add(Me.TabPageHourly)
        Me.TabInterval.Controls.Add(Me.TabPageRandom)
        Me.TabInterval.Location = New System.Drawing.Point(14, 14)
        Me.TabInterval.Name = "TabInterval"
        Me.TabInterval.SelectedIndex = 5
        Me.TabInterval.Size = New System.Drawing.Size(490, 164)
        Me.TabInterval.TabIndex = 17
        Me.TabInterval.TabsSpacing = 5
        Me.TabInterval.TabStyle = CType(4, C1.Win.C1Command.TabStyleEnum)
        Me.TabInterval.VisualStyle = CType(5, C1.Win.C1Command.VisualStyle)
        Me.TabInterval.VisualStyleBase = CType(5, C1.Win.C1Command.VisualStyle)
        '
        'TabPageDaily
        '
        Me.TabPageDaily.Controls.Add(Me.optDailyWeekday)
        Me.TabPageDaily.Controls.Add(Me.chkRepeatDaily)
        Me.TabPageDaily.Controls.Add(Me.lblDailyDay)
        Me.TabPageDaily.Controls.Add(Me.txtDailyOccurrence)
        Me.TabPageDaily.Controls.Add(Me.optDailyDay)
        Me.TabPageDaily.Location = New System.Drawing.Point(1, 24)
        Me.TabPageDaily.Name = "TabPageDaily"
        Me.TabPageDaily.Size = New System.Drawing.Size(488, 139)
        Me.TabPageDaily.TabIndex = 0
        Me.TabPageDaily.Text = "Daily"
        '
        'optDailyWeekday
        '
        Me.optDailyWeekday.AutoSize = True
        Me.optDailyWeekday.Location = New System.Drawing.Point(32, 82)
        Me.optDailyWeekday.Name = "optDailyWeekday"
        Me.optDailyWeekday.Size = New System.Drawing.Size(160, 17)
        Me.optDailyWeekday.TabIndex = 21
        Me.optDailyWeekday.TabStop = True
        Me.optDailyWeekday.Text = "Email occurs every weekday"
        Me.optDailyWeekday.UseVisualStyleBackColor = True
        '
        'chkRepeatDaily
        '
        Me.chkRepeatDaily.AutoSize = True
        Me.chkRepeatDaily.Location = New System.Drawing.Point(10, 11)
        Me.chkRepeatDaily.Name = "chkRepeatDaily"
        Me.chkRepeatDaily.Size = New System.Drawing.Size(164, 17)
        Me.chkRepeatDaily.TabIndex = 0
        Me.chkRepeatDaily.Text = "Email repeats on a daily basis"
        Me.chkRepeatDaily.UseVisualStyleBackColor = True
        '
        'lblDailyDay
        '
        Me.lblDailyDay.Location = New System.Drawing.Point(180, 44)
        Me.lblDailyDay.Name = "lblDailyDay"
        Me.lblDailyDay.Size = New System.Drawing.Size(34, 20)
        Me.lblDailyDay.TabIndex = 19
        Me.lblDailyDay.Text = "day(s)"
        Me.lblDailyDay.UseMnemonic = True
        '
        'txtDailyOccurrence
        '
        Me.txtDailyOccurrence.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtDailyOccurrence.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDailyOccurrence.Location = New System.Drawing.Point(151, 44)
        Me.txtDailyOccurrence.Name = "txtDailyOccurrence"
        Me.txtDailyOccurrence.Size = New System.Drawing.Size(22, 18)
        Me.txtDailyOccurrence.TabIndex = 1
        Me.txtDailyOccurrence.Tag = Nothing
        Me.txtDailyOccurrence.TextDetached = True
        '
        'optDailyDay
        '
        Me.optDailyDay.AutoSize = True
        Me.optDailyDay.Location = New System.Drawing.Point(32, 45)
        Me.optDailyDay.Name = "optDailyDay"
        Me.optDailyDay.Size = New System.Drawing.Size(114, 17)
        Me.optDailyDay.TabIndex = 17
        Me.optDailyDay.TabStop = True
        Me.optDailyDay.Text = "Email occurs every"
        Me.optDailyDay.UseVisualStyleBackColor = True
        '
        'TabPageWeekly
        '
        Me.TabPageWeekly.Controls.Add(Me.lblWeeklyEvery)
        Me.TabPageWeekly.Controls.Add(Me.chkRepeatWeekly)
        Me.TabPageWeekly.Controls.Add(Me.chkWeekWednesday)
        Me.TabPageWeekly.Controls.Add(Me.chkWeekThursday)
        Me.TabPageWeekly.Controls.Add(Me.chkWeekMonday)
        Me.TabPageWeekly.Controls.Add(Me.chkWeekFriday)
        Me.TabPageWeekly.Controls.Add(Me.chkWeekTuesday)
        Me.TabPageWeekly.Controls.Add(Me.chkWeekSunday)
        Me.TabPageWeekly.Controls.Add(Me.chkWeekSaturday)
        Me.TabPageWeekly.Controls.Add(Me.lblWeeklyWeeksOn)
        Me.TabPageWeekly.Controls.Add(Me.txtWeekOccurrence)
        Me.TabPageWeekly.Location = New System.Drawing.Point(1, 24)
        Me.TabPageWeekly.Name = "TabPageWeekly"
        Me.TabPageWeekly.Size = New System.Drawing.Size(488, 139)
        Me.TabPageWeekly.TabIndex = 1
        Me.TabPageWeekly.Text = "Weekly"
        '
        'lblWeeklyEvery
        '
        Me.lblWeeklyEvery.Location = New System.Drawing.Point(33, 41)
        Me.lblWeeklyEvery.Name = "lblWeeklyEvery"
        Me.lblWeeklyEvery.Size = New System.Drawing.Size(47, 20)
        Me.lblWeeklyEvery.TabIndex = 34
        Me.lblWeeklyEvery.Text = "Every"
        Me.lblWeeklyEvery.UseMnemonic = True
        '
        'chkRepeatWeekly
        '
        Me.chkRepeatWeekly.AutoSize = True
        Me.chkRepeatWeekly.Location = New System.Drawing.Point(10, 11)
        Me.chkRepeatWeekly.Name = "chkRepeatWeekly"
        Me.chkRepeatWeekly.Size = New System.Drawing.Size(176, 17)
        Me.chkRepeatWeekly.TabIndex = 33
        Me.chkRepeatWeekly.Text = "Email repeats on a weekly basis"
        Me.chkRepeatWeekly.UseVisualStyleBackColor = True
        '
        'chkWeekWednesday
        '
        Me.chkWeekWednesday.AutoSize = True
        Me.chkWeekWednesday.Location = New System.Drawing.Point(210, 70)
        Me.chkWeekWednesday.Name = "chkWeekWednesday"
        Me.chkWeekWednesday.Size = New System.Drawing.Size(83, 17)
        Me.chkWeekWednesday.TabIndex = 28
        Me.chkWeekWednesday.Text = "Wednesday"
        Me.chkWeekWednesday.UseVisualStyleBackColor = True
        '
        'chkWeekThursday
        '
        Me.chkWeekThursday.AutoSize = True
        Me.chkWeekThursday.Location = New System.Drawing.Point(50, 90)
        Me.chkWeekThursday.Name = "chkWeekThursday"
        Me.chkWeekThursday.Size = New System.Drawing.Size(70, 17)
        Me.chkWeekThursday.TabIndex = 25
        Me.chkWeekThursday.Text = "Thursday"
        Me.chkWeekThursday.UseVisualStyleBackColor = True
        '
        'chkWeekMonday
        '
        Me.chkWeekMonday.AutoSize = True
        Me.chkWeekMonday.Location = New System.Drawing.Point(50, 70)
        Me.chkWeekMonday.Name = "chkWeekMonday"
        Me.chkWeekMonday.Size = New System.Drawing.Size(64, 17)
        Me.chkWeekMonday.TabIndex = 24
        Me.chkWeekMonday.Text = "Monday"
        Me.chkWeekMonday.UseVisualStyleBackColor = True
        '
        'chkWeekFriday
        '
        Me.chkWeekFriday.AutoSize = True
        Me.chkWeekFriday.Location = New System.Drawing.Point(130, 90)
        Me.chkWeekFriday.Name = "chkWeekFriday"
        Me.chkWeekFriday.Size = New System.Drawing.Size(54, 17)
        Me.chkWeekFriday.TabIndex = 27
        Me.chkWeekFriday.Text = "Friday"
        Me.chkWeekFriday.UseVisualStyleBackColor = True
        '
        'chkWeekTuesday
        '
        Me.chkWeekTuesday.AutoSize = True
        Me.chkWeekTuesday.Location = New System.Drawing.Point(130, 70)
        Me.chkWeekTuesday.Name = "chkWeekTuesday"
        Me.chkWeekTuesday.Size = New System.Drawing.Size(67, 17)
        Me.chkWeekTuesday.TabIndex = 26
        Me.chkWeekTuesday.Text = "Tuesday"
        Me.chkWeekTuesday.UseVisualStyleBackColor = True
        '
        'chkWeekSunday
        '
        Me.chkWeekSunday.AutoSize = True
        Me.chkWeekSunday.Location = New System.Drawing.Point(327, 90)
        Me.chkWeekSunday.Name = "chkWeekSunday"
        Me.chkWeekSunday.Size = New System.Drawing.Size(62, 17)
        Me.chkWeekSunday.TabIndex = 30
        Me.chkWeekSunday.Text = "Sunday"
        Me.chkWeekSunday.UseVisualStyleBackColor = True
        '
        'chkWeekSaturday
        '
        Me.chkWeekSaturday.AutoSize = True
        Me.chkWeekSaturday.Location = New System.Drawing.Point(327, 70)
        Me.chkWeekSaturday.Name = "chkWeekSaturday"
        Me.chkWeekSaturday.Size = New System.Drawing.Size(68, 17)
        Me.chkWeekSaturday.TabIndex = 29
        Me.chkWeekSaturday.Text = "Saturday"
        Me.chkWeekSaturday.UseVisualStyleBackColor = True
        '
        'lblWeeklyWeeksOn
        '
        Me.lblWeeklyWeeksOn.Location = New System.Drawing.Point(107, 41)
        Me.lblWeeklyWeeksOn.Name = "lblWeeklyWeeksOn"
        Me.lblWeeklyWeeksOn.Size = New System.Drawing.Size(66, 20)
        Me.lblWeeklyWeeksOn.TabIndex = 32
        Me.lblWeeklyWeeksOn.Text = "week(s) on:"
        Me.lblWeeklyWeeksOn.UseMnemonic = True
        '
        'txtWeekOccurrence
        '
        Me.txtWeekOccurrence.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtWeekOccurrence.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWeekOccurrence.Location = New System.Drawing.Point(80, 43)
        Me.txtWeekOccurrence.Name = "txtWeekOccurrence"
        Me.txtWeekOccurrence.Size = New System.Drawing.Size(22, 18)
        Me.txtWeekOccurrence.TabIndex = 23
        Me.txtWeekOccurrence.Tag = Nothing
        Me.txtWeekOccurrence.TextDetached = True
        '
        'TabPageMonthly
        '
        Me.TabPageMonthly.Controls.Add(Me.lblMonthlyDays)
        Me.TabPageMonthly.Controls.Add(Me.txtMonthlyAdjustment)
        Me.TabPageMonthly.Controls.Add(Me.lblMonthlyPlusMinus)
        Me.TabPageMonthly.Controls.Add(Me.cboMonthDay)
        Me.TabPageMonthly.Controls.Add(Me.cboMonthWeekday)
        Me.TabPageMonthly.Controls.Add(Me.cboMonthWeekdayOccurrence)
        Me.TabPageMonthly.Controls.Add(Me.lblMonthlyRegen2)
        Me.TabPageMonthly.Controls.Add(Me.txtMonthOccurrence)
        Me.TabPageMonthly.Controls.Add(Me.lblMonthlyRegen)
        Me.TabPageMonthly.Controls.Add(Me.Label10)
        Me.TabPageMonthly.Controls.Add(Me.optMonthDay)
        Me.TabPageMonthly.Controls.Add(Me.Label11)
        Me.TabPageMonthly.Controls.Add(Me.optMonthWeekday)
        Me.TabPageMonthly.Controls.Add(Me.chkRepeatMonthly)
        Me.TabPageMonthly.Location = New System.Drawing.Point(1, 24)
        Me.TabPageMonthly.Name = "TabPageMonthly"
        Me.TabPageMonthly.Size = New System.Drawing.Size(488, 139)
        Me.TabPageMonthly.TabIndex = 2
        Me.TabPageMonthly.Text = "Monthly"
        '
        'lblMonthlyDays
        '
        Me.lblMonthlyDays.Location = New System.Drawing.Point(249, 112)
        Me.lblMonthlyDays.Name = "lblMonthlyDays"
        Me.lblMonthlyDays.Size = New System.Drawing.Size(34, 20)
        Me.lblMonthlyDays.TabIndex = 46
        Me.lblMonthlyDays.Text = "day(s)"
        Me.lblMonthlyDays.UseMnemonic = True
        '
        'txtMonthlyAdjustment
        '
        Me.txtMonthlyAdjustment.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtMonthlyAdjustment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMonthlyAdjustment.Location = New System.Drawing.Point(220, 112)
        Me.txtMonthlyAdjustment.Name = "txtMonthlyAdjustment"
        Me.txtMonthlyAdjustment.Size = New System.Drawing.Size(22, 18)
        Me.txtMonthlyAdjustment.TabIndex = 45
        Me.txtMonthlyAdjustment.Tag = Nothing
        Me.txtMonthlyAdjustment.TextDetached = True
        '
        'lblMonthlyPlusMinus
        '
        Me.lblMonthlyPlusMinus.Location = New System.Drawing.Point(148, 112)
        Me.lblMonthlyPlusMinus.Name = "lblMonthlyPlusMinus"
        Me.lblMonthlyPlusMinus.Size = New System.Drawing.Size(59, 19)
        Me.lblMonthlyPlusMinus.TabIndex = 44
        Me.lblMonthlyPlusMinus.Text = "Plus/Minus"
        Me.lblMonthlyPlusMinus.UseMnemonic = True
        '
        'cboMonthDay
        '
        Me.cboMonthDay.FormattingEnabled = True
        Me.cboMonthDay.Location = New System.Drawing.Point(112, 60)
        Me.cboMonthDay.Name = "cboMonthDay"
        Me.cboMonthDay.Size = New System.Drawing.Size(44, 21)
        Me.cboMonthDay.TabIndex = 6
        '
        'cboMonthWeekday
        '
        Me.cboMonthWeekday.FormattingEnabled = True
        Me.cboMonthWeekday.Location = New System.Drawing.Point(186, 88)
        Me.cboMonthWeekday.Name = "cboMonthWeekday"
        Me.cboMonthWeekday.Size = New System.Drawing.Size(96, 21)
        Me.cboMonthWeekday.TabIndex = 4
        '
        'cboMonthWeekdayOccurrence
        '
        Me.cboMonthWeekdayOccurrence.FormattingEnabled = True
        Me.cboMonthWeekdayOccurrence.Location = New System.Drawing.Point(113, 88)
        Me.cboMonthWeekdayOccurrence.Name = "cboMonthWeekdayOccurrence"
        Me.cboMonthWeekdayOccurrence.Size = New System.Drawing.Size(62, 21)
        Me.cboMonthWeekdayOccurrence.TabIndex = 43
        '
        'lblMonthlyRegen2
        '
        Me.lblMonthlyRegen2.Location = New System.Drawing.Point(173, 35)
        Me.lblMonthlyRegen2.Name = "lblMonthlyRegen2"
        Me.lblMonthlyRegen2.Size = New System.Drawing.Size(54, 18)
        Me.lblMonthlyRegen2.TabIndex = 42
        Me.lblMonthlyRegen2.Text = "month(s)"
        Me.lblMonthlyRegen2.UseMnemonic = True
        '
        'txtMonthOccurrence
        '
        Me.txtMonthOccurrence.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtMonthOccurrence.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMonthOccurrence.Location = New System.Drawing.Point(142, 36)
        Me.txtMonthOccurrence.Name = "txtMonthOccurrence"
        Me.txtMonthOccurrence.Size = New System.Drawing.Size(28, 18)
        Me.txtMonthOccurrence.TabIndex = 2
        Me.txtMonthOccurrence.Tag = Nothing
        Me.txtMonthOccurrence.TextDetached = True
        '
        'lblMonthlyRegen
        '
        Me.lblMonthlyRegen.Location = New System.Drawing.Point(42, 35)
        Me.lblMonthlyRegen.Name = "lblMonthlyRegen"
        Me.lblMonthlyRegen.Size = New System.Drawing.Size(99, 19)
        Me.lblMonthlyRegen.TabIndex = 1
        Me.lblMonthlyRegen.Text = "Email occurs every"
        Me.lblMonthlyRegen.UseMnemonic = True
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(156, 60)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(98, 19)
        Me.Label10.TabIndex = 39
        Me.Label10.Text = "of the month"
        Me.Label10.UseMnemonic = True
        '
        'optMonthDay
        '
        Me.optMonthDay.AutoSize = True
        Me.optMonthDay.Location = New System.Drawing.Point(52, 61)
        Me.optMonthDay.Name = "optMonthDay"
        Me.optMonthDay.Size = New System.Drawing.Size(59, 17)
        Me.optMonthDay.TabIndex = 5
        Me.optMonthDay.TabStop = True
        Me.optMonthDay.Text = "On day"
        Me.optMonthDay.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(285, 87)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(98, 19)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "of the month"
        Me.Label11.UseMnemonic = True
        '
        'optMonthWeekday
        '
        Me.optMonthWeekday.AutoSize = True
        Me.optMonthWeekday.Location = New System.Drawing.Point(52, 88)
        Me.optMonthWeekday.Name = "optMonthWeekday"
        Me.optMonthWeekday.Size = New System.Drawing.Size(57, 17)
        Me.optMonthWeekday.TabIndex = 3
        Me.optMonthWeekday.TabStop = True
        Me.optMonthWeekday.Text = "On the"
        Me.optMonthWeekday.UseVisualStyleBackColor = True
        '
        'chkRepeatMonthly
        '
        Me.chkRepeatMonthly.AutoSize = True
        Me.chkRepeatMonthly.Location = New System.Drawing.Point(10, 11)
        Me.chkRepeatMonthly.Name = "chkRepeatMonthly"
        Me.chkRepeatMonthly.Size = New System.Drawing.Size(179, 17)
        Me.chkRepeatMonthly.TabIndex = 0
        Me.chkRepeatMonthly.Text = "Email repeats on a monthly basis"
        Me.chkRepeatMonthly.UseVisualStyleBackColor = True
        '
        'TabPageYearly
        '
        Me.TabPageYearly.Controls.Add(Me.lblYearlyDays)
        Me.TabPageYearly.Controls.Add(Me.txtYearlyAdjustment)
        Me.TabPageYearly.Controls.Add(Me.lblYearlyPlusMinus)
        Me.TabPageYearly.Controls.Add(Me.cboYearDayMonth)
        Me.TabPageYearly.Controls.Add(Me.cboYearWeekday)
        Me.TabPageYearly.Controls.Add(Me.cboYearDayOccurrence)
        Me.TabPageYearly.Controls.Add(Me.cboYearDateMonth)
        Me.TabPageYearly.Controls.Add(Me.cboYearDate)
        Me.TabPageYearly.Controls.Add(Me.Label13)
        Me.TabPageYearly.Controls.Add(Me.Label12)
        Me.TabPageYearly.Controls.Add(Me.optYearDay)
        Me.TabPageYearly.Controls.Add(Me.optYearDate)
        Me.TabPageYearly.Controls.Add(Me.chkRepeatYearly)
        Me.TabPageYearly.Location = New System.Drawing.Point(1, 24)
        Me.TabPageYearly.Name = "TabPageYearly"
        Me.TabPageYearly.Size = New System.Drawing.Size(488, 139)
        Me.TabPageYearly.TabIndex = 3
        Me.TabPageYearly.Text = "Yearly"
        '
        'lblYearlyDays
        '
        Me.lblYearlyDays.Location = New System.Drawing.Point(311, 99)
        Me.lblYearlyDays.Name = "lblYearlyDays"
        Me.lblYearlyDays.Size = New System.Drawing.Size(34, 20)
        Me.lblYearlyDays.TabIndex = 53
        Me.lblYearlyDays.Text = "day(s)"
        Me.lblYearlyDays.UseMnemonic = True
        '
        'txtYearlyAdjustment
        '
        Me.txtYearlyAdjustment.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtYearlyAdjustment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtYearlyAdjustment.Location = New System.Drawing.Point(282, 99)
        Me.txtYearlyAdjustment.Name = "txtYearlyAdjustment"
        Me.txtYearlyAdjustment.Size = New System.Drawing.Size(22, 18)
        Me.txtYearlyAdjustment.TabIndex = 52
        Me.txtYearlyAdjustment.Tag = Nothing
        Me.txtYearlyAdjustment.TextDetached = True
        '
        'lblYearlyPlusMinus
        '
        Me.lblYearlyPlusMinus.Location = New System.Drawing.Point(210, 99)
        Me.lblYearlyPlusMinus.Name = "lblYearlyPlusMinus"
        Me.lblYearlyPlusMinus.Size = New System.Drawing.Size(59, 19)
        Me.lblYearlyPlusMinus.TabIndex = 51
        Me.lblYearlyPlusMinus.Text = "Plus/Minus"
        Me.lblYearlyPlusMinus.UseMnemonic = True
        '
        'cboYearDayMonth
        '
        Me.cboYearDayMonth.FormattingEnabled = True
        Me.cboYearDayMonth.Location = New System.Drawing.Point(284, 74)
        Me.cboYearDayMonth.Name = "cboYearDayMonth"
        Me.cboYearDayMonth.Size = New System.Drawing.Size(76, 21)
        Me.cboYearDayMonth.TabIndex = 50
        '
        'cboYearWeekday
        '
        Me.cboYearWeekday.FormattingEnabled = True
        Me.cboYearWeekday.Location = New System.Drawing.Point(182, 74)
        Me.cboYearWeekday.Name = "cboYearWeekday"
        Me.cboYearWeekday.Size = New System.Drawing.Size(80, 21)
        Me.cboYearWeekday.TabIndex = 49
        '
        'cboYearDayOccurrence
        '
        Me.cboYearDayOccurrence.FormattingEnabled = True
        Me.cboYearDayOccurrence.Location = New System.Drawing.Point(112, 74)
        Me.cboYearDayOccurrence.Name = "cboYearDayOccurrence"
        Me.cboYearDayOccurrence.Size = New System.Drawing.Size(58, 21)
        Me.cboYearDayOccurrence.TabIndex = 48
        '
        'cboYearDateMonth
        '
        Me.cboYearDateMonth.FormattingEnabled = True
        Me.cboYearDateMonth.Location = New System.Drawing.Point(188, 44)
        Me.cboYearDateMonth.Name = "cboYearDateMonth"
        Me.cboYearDateMonth.Size = New System.Drawing.Size(136, 21)
        Me.cboYearDateMonth.TabIndex = 47
        '
        'cboYearDate
        '
        Me.cboYearDate.FormattingEnabled = True
        Me.cboYearDate.Location = New System.Drawing.Point(113, 45)
        Me.cboYearDate.Name = "cboYearDate"
        Me.cboYearDate.Size = New System.Drawing.Size(50, 21)
        Me.cboYearDate.TabIndex = 46
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(266, 73)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(22, 18)
        Me.Label13.TabIndex = 44
        Me.Label13.Text = "of"
        Me.Label13.UseMnemonic = True
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(169, 45)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(22, 18)
        Me.Label12.TabIndex = 40
        Me.Label12.Text = "of"
        Me.Label12.UseMnemonic = True
        '
        'optYearDay
        '
        Me.optYearDay.AutoSize = True
        Me.optYearDay.Location = New System.Drawing.Point(52, 73)
        Me.optYearDay.Name = "optYearDay"
        Me.optYearDay.Size = New System.Drawing.Size(57, 17)
        Me.optYearDay.TabIndex = 34
        Me.optYearDay.TabStop = True
        Me.optYearDay.Text = "On the"
        Me.optYearDay.UseVisualStyleBackColor = True
        '
        'optYearDate
        '
        Me.optYearDate.AutoSize = True
        Me.optYearDate.Location = New System.Drawing.Point(52, 46)
        Me.optYearDate.Name = "optYearDate"
        Me.optYearDate.Size = New System.Drawing.Size(59, 17)
        Me.optYearDate.TabIndex = 33
        Me.optYearDate.TabStop = True
        Me.optYearDate.Text = "On day"
        Me.optYearDate.UseVisualStyleBackColor = True
        '
        'chkRepeatYearly
        '
        Me.chkRepeatYearly.AutoSize = True
        Me.chkRepeatYearly.Location = New System.Drawing.Point(10, 11)
        Me.chkRepeatYearly.Name = "chkRepeatYearly"
        Me.chkRepeatYearly.Size = New System.Drawing.Size(170, 17)
        Me.chkRepeatYearly.TabIndex = 32
        Me.chkRepeatYearly.Text = "Email repeats on a yearly basis"
        Me.chkRepeatYearly.UseVisualStyleBackColor = True
        '
        'TabPageHourly
        '
        Me.TabPageHourly.Controls.Add(Me.lblHourlyEmailOccursEvery)
        Me.TabPageHourly.Controls.Add(Me.lblHourlyHours)
        Me.TabPageHourly.Controls.Add(Me.txtHourlyOccurrence)
        Me.TabPageHourly.Controls.Add(Me.chkRepeatHourly)
        Me.TabPageHourly.Location = New System.Drawing.Point(1, 24)
        Me.TabPageHourly.Name = "TabPageHourly"
        Me.TabPageHourly.Size = New System.Drawing.Size(488, 139)
        Me.TabPageHourly.TabIndex = 4
        Me.TabPageHourly.Text = "Hourly"
        '
        'lblHourlyEmailOccursEvery
        '
        Me.lblHourlyEmailOccursEvery.Location = New System.Drawing.Point(39, 43)
        Me.lblHourlyEmailOccursEvery.Name = "lblHourlyEmailOccursEvery"
        Me.lblHourlyEmailOccursEvery.Size = New System.Drawing.Size(113, 20)
        Me.lblHourlyEmailOccursEvery.TabIndex = 38
        Me.lblHourlyEmailOccursEvery.Text = "Email occurs every"
        Me.lblHourlyEmailOccursEvery.UseMnemonic = True
        '
        'lblHourlyHours
        '
        Me.lblHourlyHours.Location = New System.Drawing.Point(181, 43)
        Me.lblHourlyHours.Name = "lblHourlyHours"
        Me.lblHourlyHours.Size = New System.Drawing.Size(43, 20)
        Me.lblHourlyHours.TabIndex = 37
        Me.lblHourlyHours.Text = "hour(s)"
        Me.lblHourlyHours.UseMnemonic = True
        '
        'txtHourlyOccurrence
        '
        Me.txtHourlyOccurrence.BorderColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.txtHourlyOccurrence.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHourlyOccurrence.Location = New System.Drawing.Point(152, 45)
        Me.txtHourlyOccurrence.Name = "txtHourlyOccurrence"
        Me.txtHourlyOccurrence.Size = New System.Drawing.Size(22, 18)
        Me.txtHourlyOccurrence.TabIndex = 35
        Me.txtHourlyOccurrence.Tag = Nothing
        Me.txtHourlyOccurrence.TextDetached = True
        '
        'chkRepeatHourly
        '
        Me.chkRepeatHourly.AutoSize = True
        Me.chkRepeatHourly.Location = New System.Drawing.Point(10, 11)
        Me.chkRepeatHourly.Name = "chkRepeatHourly"
        Me.chkRepeatHourly.Size = New System.Drawing.Size(177, 17)
        Me.chkRepeatHourly.TabIndex = 34
        Me.chkRepeatHourly.Text = "Email repeats on an hourly basis"
        Me.chkRepeatHourly.UseVisualStyleBackColor = True
        '
        'TabPageRandom
        '
        Me.TabPageRandom.Controls.Add(Me.lblRandomInstructions)
        Me.TabPageRandom.Controls.Add(Me.lblRandomDates)
        Me.TabPageRandom.Controls.Add(Me.txtRandomDates)
        Me.TabPageRandom.Controls.Add(Me.cmdRandomAddDate)
        Me.TabPageRandom.Controls.Add(Me.dtpRandomTime)
        Me.TabPageRandom.Controls.Add(Me.lblRandomlyNewTime)
        Me.TabPageRandom.Controls.Add(Me.dtpRandomDate)
        Me.TabPageRandom.Controls.Add(Me.lblRandomlyNewDate)
        Me.TabPageRandom.Controls.Add(Me.chkRepeatRandom)
        Me.TabPageRandom.Location = New System.Drawing.Point(1, 24)
        Me.TabPageRandom.Name = "TabPageRandom"
        Me.TabPageRandom.Size = New System.Drawing.Size(488, 139)
        Me.TabPageRandom.TabIndex = 5
        Me.TabPageRandom.Text = "Random Dates"
        '
        'lblRandomInstructions
        '
        Me.lblRandomInstructions.Location = New System.Drawing.Point(363, 32)
        Me.lblRandomInstructions.Name = "lblRandomInstructions"
        Me.lblRandomInstructions.Size = New System.Drawing.Size(121, 101)
        Me.lblRandomInstructions.TabIndex = 45
        Me.lblRandomInstructions.Text = "Add new dates with the button to the left, and remove them by simply editing them" &
    " in the textbox on the right."
        Me.lblRandomInstructions.UseMnemonic = True
        '
        'lblRandomDates
        '
        Me.lblRandomDates.AutoSize = True
        Me.lblRandomDates.Location = New System.Drawing.Point(207, 17)
        Me.lblRandomDates.Name = "lblRandomDates"
        Me.lblRandomDates.Size = New System.Drawing.Size(38, 13)
        Me.lblRandomDates.TabIndex = 27
        Me.lblRandomDates.Text = "Dates:"
        '
        'txtRandomDates
        '
        Me.txtRandomDates.Location = New System.Drawing.Point(210, 33)
        Me.txtRandomDates.Multiline = True
        Me.txtRandomDates.Name = "txtRandomDates"
        Me.txtRandomDates.Size = New System.Drawing.Size(146, 100)
        Me.txtRandomDates.TabIndex = 26
        '
        'cmdRandomAddDate
        '
        Me.cmdRandomAddDate.Location = New System.Drawing.Point(23, 95)
        Me.cmdRandomAddDate.Name = "cmdRandomAddDate"
        Me.cmdRandomAddDate.Size = New System.Drawing.Size(134, 23)
        Me.cmdRandomAddDate.TabIndex = 25
        Me.cmdRandomAddDate.Text = "Add Date"
        Me.cmdRandomAddDate.UseVisualStyleBackColor = True
        '
        'dtpRandomTime
        '
        Me.dtpRandomTime.CustomFormat = "HHmmss"
        Me.dtpRandomTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpRandomTime.Location = New System.Drawing.Point(80, 66)
        Me.dtpRandomTime.Name = "dtpRandomTime"
        Me.dtpRandomTime.ShowUpDown = True
        Me.dtpRandomTime.Size = New System.Drawing.Size(112, 20)
        Me.dtpRandomTime.TabIndex = 24
        '
        'lblRandomlyNewTime
        '
        Me.lblRandomlyNewTime.AutoSize = True
        Me.lblRandomlyNewTime.Location = New System.Drawing.Point(10, 68)
        Me.lblRandomlyNewTime.Name = "lblRandomlyNewTime"
        Me.lblRandomlyNewTime.Size = New System.Drawing.Size(58, 13)
        Me.lblRandomlyNewTime.TabIndex = 23
        Me.lblRandomlyNewTime.Text = "New Time:"
        '
        'dtpRandomDate
        '
        Me.dtpRandomDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpRandomDate.Location = New System.Drawing.Point(79, 36)
        Me.dtpRandomDate.Name = "dtpRandomDate"
        Me.dtpRandomDate.Size = New System.Drawing.Size(113, 20)
        Me.dtpRandomDate.TabIndex = 21
        '
        'lblRandomlyNewDate
        '
        Me.lblRandomlyNewDate.AutoSize = True
        Me.lblRandomlyNewDate.Location = New System.Drawing.Point(10, 40)
        Me.lblRandomlyNewDate.Name = "lblRandomlyNewDate"
        Me.lblRandomlyNewDate.Size = New System.Drawing.Size(58, 13)
        Me.lblRandomlyNewDate.TabIndex = 22
        Me.lblRandomlyNewDate.Text = "New Date:"
        '
        'chkRepeatRandom
        '
        Me.chkRepeatRandom.AutoSize = True
        Me.chkRepeatRandom.Location = New System.Drawing.Point(10, 11)
        Me.chkRepeatRandom.Name = "chkRepeatRandom"
        Me.chkRepeatRandom.Size = New System.Drawing.Size(171, 17)
        Me.chkRepeatRandom.TabIndex = 1
        Me.chkRepeatRandom.Text = "Email repeats on random dates"
        Me.chkRepeatRandom.UseVisualStyleBackColor = True
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.TabInterval)
        Me.Frame2.Location = New System.Drawing.Point(10, 150)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(512, 186)
        Me.Frame2.TabIndex = 2
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Repeat Interval"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmEditOneSchedule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(532, 629)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame5)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmEditOneSchedule"
        Me.Text = "Configure a Recurring Email"
        Me.Frame5.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        CType(Me.txtApptOccurrences, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        CType(Me.txtSendFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSendFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabInterval.ResumeLayout(False)
        Me.TabPageDaily.ResumeLayout(False)
        Me.TabPageDaily.PerformLayout()
        CType(Me.txtDailyOccurrence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageWeekly.ResumeLayout(False)
        Me.TabPageWeekly.PerformLayout()
        CType(Me.txtWeekOccurrence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageMonthly.ResumeLayout(False)
        Me.TabPageMonthly.PerformLayout()
        CType(Me.txtMonthlyAdjustment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMonthOccurrence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageYearly.ResumeLayout(False)
        Me.TabPageYearly.PerformLayout()
        CType(Me.txtYearlyAdjustment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageHourly.ResumeLayout(False)
        Me.TabPageHourly.PerformLayout()
        CType(Me.txtHourlyOccurrence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageRandom.ResumeLayout(False)
        Me.TabPageRandom.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
