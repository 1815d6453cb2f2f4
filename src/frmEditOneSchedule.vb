' Declares the controls and private state of a designer-generated partial Windows Forms dialog for
' editing one schedule. The controls cover hourly, weekly, monthly, yearly and random recurrence,
' plus choosing an existing template. Each control is declared WithEvents, so Handles clauses
' elsewhere in the class can attach to it. The private fields hold an Outlook application, the
' schedule object, and the subject, template path, file list, language strings and sending account
' that the class's other members share.
#Region " Imports "
Imports System.Collections.ObjectModel
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports RecurringEmail.RecurringEmailShared
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmEditOneSchedule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Typed as IContainer so designer-created components can go into one container, and it stays
    ''' Nothing until something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cboYearDayOccurrence As System.Windows.Forms.ComboBox
    Friend WithEvents cboYearDateMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cboYearDate As System.Windows.Forms.ComboBox
    Friend WithEvents cmdChooseExistingTemplate As C1.Win.C1Input.C1Button
    Friend WithEvents chkDeleteWanted As System.Windows.Forms.CheckBox
    Friend WithEvents chkOnlySendIfExists As System.Windows.Forms.CheckBox
    Friend WithEvents TabPageRandom As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents chkRepeatRandom As System.Windows.Forms.CheckBox
    Friend WithEvents C1SuperLabel2 As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents optDailyWeekday As System.Windows.Forms.RadioButton
    Friend WithEvents TabPageWeekly As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents lblWeeklyEvery As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents chkRepeatWeekly As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Each weekday has its own CheckBox rather than sharing one selector, so several days can be
    ''' ticked at once for a weekly repeat.
    ''' </summary>
    Friend WithEvents chkWeekWednesday As System.Windows.Forms.CheckBox
    Friend WithEvents chkWeekThursday As System.Windows.Forms.CheckBox
    Friend WithEvents chkWeekMonday As System.Windows.Forms.CheckBox
    Friend WithEvents chkWeekFriday As System.Windows.Forms.CheckBox
    Friend WithEvents chkWeekTuesday As System.Windows.Forms.CheckBox
    Friend WithEvents chkWeekSunday As System.Windows.Forms.CheckBox
    Friend WithEvents chkWeekSaturday As System.Windows.Forms.CheckBox
    Friend WithEvents lblWeeklyWeeksOn As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents txtWeekOccurrence As C1.Win.C1Input.C1TextBox
    Friend WithEvents lblMonthlyDays As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents txtMonthlyAdjustment As C1.Win.C1Input.C1TextBox
    Friend WithEvents lblMonthlyPlusMinus As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents lblYearlyDays As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents txtYearlyAdjustment As C1.Win.C1Input.C1TextBox
    Friend WithEvents lblYearlyPlusMinus As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents TabPageHourly As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents lblHourlyEmailOccursEvery As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents lblHourlyHours As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents txtHourlyOccurrence As C1.Win.C1Input.C1TextBox
    Friend WithEvents chkRepeatHourly As System.Windows.Forms.CheckBox
    Friend WithEvents lblRandomInstructions As C1.Win.C1SuperTooltip.C1SuperLabel

#Region " Private variables "
    ''' <summary>
    ''' Raised after OK has saved the schedule; UC1 handles it to refill its list.
    ''' </summary>
    Public Event RefreshGrid As RefreshGridEventHandler

    ''' <summary>
    ''' Kept as a Const so every use of this text within the class shares one spelling.
    ''' </summary>
    Private Const m_showInstructions As String = _
        "ShowInstructions"
    Private m_initializing As Boolean
    Private m_olApp As Outlook.Application ' Outlook.Application 
    Private m_scheduledEmail As CScheduledEmail

    Private m_subject As String
    Private m_templateFilePath As String
    ''' <summary>
    ''' This is the ObjectModel Collection(Of String) from the imports above, and it is Nothing
    ''' until assigned, so readers must allow for that.
    ''' </summary>
    Private m_sreFileList As Collection(Of String)
    ''' <summary>
    ''' Lookups are case-sensitive under the default comparer unless the dictionary is created with
    ''' another one.
    ''' </summary>
    Private m_langStrings As Dictionary(Of String, String)
    Private m_sendUsingAccount As String

#End Region

End Class
