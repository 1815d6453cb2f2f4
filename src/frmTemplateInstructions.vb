' Shows localized instruction labels and a check box, closes on OK, and when closed saves the
' check box state under the application title.
Option Strict Off
Option Explicit On

Imports ElnetoShared
Imports ElnetoShared.CYSUtil

Friend Class frmTemplateInstructions


    ''' <summary>
    ''' Key under which the check box state is stored in the "RecurringEmail" section.
    ''' </summary>
    Private Const m_showInstructions = "ShowInstructions"
    Dim m_langStrings As Dictionary(Of String, String)

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        Me.Close()
    End Sub

    Private Sub frmTemplateInstructions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' There is no error handler here, so a failure in theming or string loading propagates out
        ' of Load.
        YSUtil_SetTheme(Me)

        YSUtil_LoadLanguageStrings(m_langStrings, "RecurringEmail")
        SetControlsWithLocalStrings()
    End Sub
    Private Sub SetControlsWithLocalStrings()
        Me.Label1.Text = YSUtil_GetHelpForControl(m_langStrings, 70)
        Me.Label2.Text = YSUtil_GetHelpForControl(m_langStrings, 71)
        Me.Label3.Text = YSUtil_GetHelpForControl(m_langStrings, 72)
        Me.Label4.Text = YSUtil_GetHelpForControl(m_langStrings, 73)
        Me.Label5.Text = YSUtil_GetHelpForControl(m_langStrings, 74)
        Me.Check1.Text = YSUtil_GetHelpForControl(m_langStrings, 87)
        Me.Text = YSUtil_GetHelpForControl(m_langStrings, 75)
    End Sub
    Private Sub frmTemplateInstructions_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' This runs on every close, including the title bar, not only OK. CStr of the CheckState
        ' enum stores its number, so Checked is saved as "1" and Unchecked as "0".
        SaveSetting(CYSUtil.YSUtil_GetAppTitle(), "RecurringEmail", m_showInstructions, CStr(Check1.CheckState))

    End Sub

End Class
