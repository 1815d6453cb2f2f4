' Answers the modal windows that a job opens, so that no test waits on one, and keeps their texts.

''' <summary>
''' Each modal window that opens takes the next answer: a DialogResult closes a message box or a form
''' with that result, a String picks that file in a file dialog, an Action(Of Form) does what it
''' does. With no answer left, a window is cancelled.
''' </summary>
Public Class Modals
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly m_answers As Queue(Of Object)
    Private ReadOnly m_answered As New HashSet(Of Form)
    Private WithEvents m_timer As New Timer With {.Interval = 50}

    Public Sub New(ByVal ParamArray answers As Object())
        m_answers = New Queue(Of Object)(answers)
        m_timer.Start()
    End Sub

    ''' <summary>
    ''' An answer for Outlook's item window: types the recipients and subject, then saves.
    ''' </summary>
    Public Shared Function TypeInto(ByVal subject As String, Optional ByVal recipients As String = "team@example.com") As Action(Of Form)
        Return Sub(window)
                   window.Controls.Find("To", True)(0).Text = recipients
                   window.Controls.Find("Subject", True)(0).Text = subject
                   CType(window.Controls.Find("Save", True)(0), Button).PerformClick()
               End Sub
    End Function

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles m_timer.Tick
        Dim hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

        For Each window As Form In Application.OpenForms.Cast(Of Form)().Where(Function(form) form.Modal AndAlso Not m_answered.Contains(form)).ToList()
            Dim answer As Object = If(m_answers.Count > 0, m_answers.Dequeue(), DialogResult.Cancel)
            Dim dialog As Object = window.GetType().GetField("owner", hidden)?.GetValue(window)

            m_answered.Add(window)
            Texts.Add(If(window.GetType().GetField("msgbox_text", hidden)?.GetValue(window), window.Text))
            If TypeOf answer Is String Then
                CType(GetType(FileDialog).GetField("fileNameComboBox", hidden).GetValue(dialog), ComboBox).Text = answer
                CType(GetType(FileDialog).GetField("openSaveButton", hidden).GetValue(dialog), Button).PerformClick()
            ElseIf TypeOf answer Is DialogResult Then
                window.DialogResult = answer
            Else
                CType(answer, Action(Of Form))(window)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_timer.Dispose()
    End Sub

End Class
