' Offers a three-way choice reported through DialogResult: Replace closes with Yes, Append with
' No, Cancel with Cancel. On load it applies the shared theme, fills m_langStrings from the
' "RecurringEmail" language set, then sets each caption from numbered entries, so the dictionary
' must be loaded first.
Imports ElnetoShared
Imports ElnetoShared.CYSUtil

Public Class frmReplaceOrAppendWanted
    Dim m_langStrings As Dictionary(Of String, String)

    Private Sub cmdReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReplace.Click
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub cmdAppend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppend.Click
        ' Append is reported as No, so a caller must read No as append rather than as a refusal.
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmReplaceOrAppendWanted_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A failure in theming or string loading jumps to ErrHandler, which shows the reason and
        ' leaves the form open with any captions not yet set.
        On Error GoTo ErrHandler

        YSUtil_SetTheme(Me)

        YSUtil_LoadLanguageStrings(m_langStrings, "RecurringEmail")
        SetControlsWithLocalStrings()
        Exit Sub
ErrHandler:
        YSUtil_MsgBox("Error occurred loading form.  Reason: " & Err.Description, MsgBoxResult.Ok, "RecurringEmail.frmReplaceOrAppendWanted.Load")
    End Sub
    Private Sub SetControlsWithLocalStrings()
        Me.Text = YSUtil_GetHelpForControl(m_langStrings, 168)
        Me.GroupBox1.Text = YSUtil_GetHelpForControl(m_langStrings, 169)
        Me.C1SuperLabel1.Text = YSUtil_GetHelpForControl(m_langStrings, 170)
        Me.cmdReplace.Text = YSUtil_GetHelpForControl(m_langStrings, 171)
        Me.cmdAppend.Text = YSUtil_GetHelpForControl(m_langStrings, 172)
        Me.cmdCancel.Text = YSUtil_GetHelpForControl(m_langStrings, 67)
    End Sub
End Class
