' Stand-in for Outlook (Microsoft.Office.Interop.Outlook), a host program that can't be had here:
' MailItem with its Recipients and Attachments. Saved and sent items are item files (ItemFile.vb).

Public Class MailItem

    Public Sub New()
        Recipients = New Recipients(Me)
        Attachments = New Attachments()
    End Sub

    Public Property Subject As String = ""
    Public Property Body As String = ""

    ''' <summary>The recipients as text, "; "-separated.</summary>
    Public Property [To] As String = ""

    Public ReadOnly Property Recipients As Recipients
    Public ReadOnly Property Attachments As Attachments

    ''' <summary>Nothing means the default account (the first in the store's Accounts.txt).</summary>
    Public Property SendUsingAccount As Account

    Public Sub SaveAs(filePath As String, Optional type As Object = Nothing)
        ItemFile.Write(Me, filePath)
    End Sub

    ''' <summary>Shows the item in an ItemWindow; modal waits until it is closed.</summary>
    Public Sub Display(Optional modal As Boolean = False)
        Dim window As New ItemWindow(Me)
        If modal Then
            window.ShowDialog()
            window.Dispose()
        Else
            window.Show()
        End If
    End Sub

    ''' <summary>The stand-in keeps no items of its own, so there is nothing to drop; a file that
    ''' SaveAs wrote stays.</summary>
    Public Sub Delete()
    End Sub

    ''' <summary>Writes the message, with its account's address and its attachments, as a new
    ''' item file in the store's folder "Sent".</summary>
    Public Sub Send()
        Dim sentFolder As String = Path.Combine(ItemFile.StoreFolder(), "Sent")
        Directory.CreateDirectory(sentFolder)
        Dim address As String = ""
        If SendUsingAccount IsNot Nothing Then
            address = SendUsingAccount.SmtpAddress
        Else
            For Each acc As Account In New [NameSpace]().Accounts
                address = acc.SmtpAddress
                Exit For
            Next
        End If
        Dim stamp As String = Date.Now.ToString("yyyyMMdd-HHmmss-fffffff", CultureInfo.InvariantCulture)
        Dim filePath As String = Path.Combine(sentFolder, stamp & ".msg")
        Dim n As Integer = 1
        Do While File.Exists(filePath)
            n += 1
            filePath = Path.Combine(sentFolder, stamp & "-" & n & ".msg")
        Loop
        ItemFile.Write(Me, filePath, address)
    End Sub

End Class

''' <summary>A view of the item's To text.</summary>
Public Class Recipients

    Private ReadOnly m_mail As MailItem

    Friend Sub New(mail As MailItem)
        m_mail = mail
    End Sub

    Private Function Addresses() As List(Of String)
        Dim list As New List(Of String)
        For Each part As String In m_mail.To.Split(";"c)
            If part.Trim() <> "" Then list.Add(part.Trim())
        Next
        Return list
    End Function

    Public ReadOnly Property Count As Integer
        Get
            Return Addresses().Count
        End Get
    End Property

    ''' <summary>True when every recipient is an e-mail address (also when there are none).</summary>
    Public Function ResolveAll() As Boolean
        For Each address As String In Addresses()
            If Not System.Text.RegularExpressions.Regex.IsMatch(address, "^[^@\s]+@[^@\s]+$") Then Return False
        Next
        Return True
    End Function

End Class

Public Class Attachments

    Friend ReadOnly Paths As New List(Of String)

    Friend Sub New()
    End Sub

    ''' <summary>Keeps the path; the file itself is not read.</summary>
    Public Sub Add(source As String)
        Paths.Add(source)
    End Sub

End Class
