' Stand-in for Outlook (Microsoft.Office.Interop.Outlook), a host program that can't be had here:
' ItemWindow, the plain stand-in of Outlook's window for a mail item, shown by MailItem.Display.
' Its TextBoxes "To", "Subject" and "Body" edit the item; the Button "Save" takes the edits and
' closes; closing it otherwise leaves the item as it was.

Public Class ItemWindow
    Inherits Form

    Private ReadOnly m_item As MailItem
    Private ReadOnly m_to As New TextBox()
    Private ReadOnly m_subject As New TextBox()
    Private ReadOnly m_body As New TextBox()

    Friend Sub New(item As MailItem)
        m_item = item
        Text = "Message - Outlook stand-in"
        ClientSize = New Size(520, 360)
        StartPosition = FormStartPosition.CenterScreen

        AddRow("To:", m_to, "To", 12)
        AddRow("Subject:", m_subject, "Subject", 42)
        m_to.Text = item.To
        m_subject.Text = item.Subject

        m_body.Name = "Body"
        m_body.Multiline = True
        m_body.ScrollBars = ScrollBars.Vertical
        m_body.AcceptsReturn = True
        m_body.Text = item.Body
        m_body.SetBounds(12, 74, 496, 236)
        m_body.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Controls.Add(m_body)

        Dim save As New Button()
        save.Name = "Save"
        save.Text = "Save && Close"
        save.SetBounds(388, 320, 120, 28)
        save.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        AddHandler save.Click, AddressOf Save_Click
        Controls.Add(save)
    End Sub

    Private Sub AddRow(caption As String, box As TextBox, name As String, top As Integer)
        Dim label As New Label()
        label.Text = caption
        label.SetBounds(12, top + 3, 70, 20)
        Controls.Add(label)
        box.Name = name
        box.SetBounds(86, top, 422, 22)
        box.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Controls.Add(box)
    End Sub

    Private Sub Save_Click(sender As Object, e As EventArgs)
        m_item.To = m_to.Text
        m_item.Subject = m_subject.Text
        m_item.Body = m_body.Text
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
