' Stand-in for Outlook (Microsoft.Office.Interop.Outlook), a host program that can't be had here:
' Application, NameSpace, Accounts, Account, MAPIFolder and Items (the store is described in ItemFile.vb).

Public Class Application

    Private ReadOnly m_session As New [NameSpace]()

    Public Function GetNamespace(type As String) As [NameSpace]
        Return m_session
    End Function

    Public ReadOnly Property Session As [NameSpace]
        Get
            Return m_session
        End Get
    End Property

    ''' <summary>An empty mail item (olMailItem).</summary>
    Public Function CreateItem(itemType As OlItemType) As Object
        Return New MailItem()
    End Function

    ''' <summary>Reads an item file (see ItemFile.vb) as a MailItem or an AppointmentItem.</summary>
    Public Function CreateItemFromTemplate(templatePath As String) As Object
        Return ItemFile.Read(templatePath)
    End Function

End Class

Public Class [NameSpace]

    Friend Sub New()
    End Sub

    ''' <summary>The store's folder named entryID, or Nothing when there is none.</summary>
    Public Function GetFolderFromID(entryID As String, Optional store As Object = Nothing) As MAPIFolder
        If String.IsNullOrEmpty(entryID) Then Return Nothing
        Dim folderPath As String = Path.Combine(ItemFile.StoreFolder(), entryID)
        If Not Directory.Exists(folderPath) Then Return Nothing
        Return New MAPIFolder(folderPath)
    End Function

    ''' <summary>The accounts listed in the store's Accounts.txt, one address a line.</summary>
    Public ReadOnly Property Accounts As Accounts
        Get
            Return New Accounts(Path.Combine(ItemFile.StoreFolder(), "Accounts.txt"))
        End Get
    End Property

End Class

Public Class Accounts
    Implements IEnumerable

    Private ReadOnly m_accounts As New List(Of Account)

    Friend Sub New(listPath As String)
        If Not File.Exists(listPath) Then Return
        For Each line As String In File.ReadAllLines(listPath, Encoding.UTF8)
            If line.Trim() <> "" Then m_accounts.Add(New Account(line.Trim()))
        Next
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return m_accounts.GetEnumerator()
    End Function

End Class

Public Class Account

    Friend Sub New(address As String)
        SmtpAddress = address
    End Sub

    Public ReadOnly Property SmtpAddress As String

End Class

Public Class MAPIFolder

    Friend Sub New(folder As String)
        FolderPath = folder
    End Sub

    ''' <summary>The folder's path on disk.</summary>
    Public ReadOnly Property FolderPath As String

    Public ReadOnly Property Items As Items
        Get
            Return New Items(FolderPath)
        End Get
    End Property

End Class

''' <summary>The item files of a folder, by file name order, as they were when it was made.</summary>
Public Class Items

    Private ReadOnly m_files As String()

    Friend Sub New(folder As String)
        m_files = Directory.GetFiles(folder)
        Array.Sort(m_files, StringComparer.Ordinal)
    End Sub

    Public Property IncludeRecurrences As Boolean

    Public ReadOnly Property Count As Integer
        Get
            Return m_files.Length
        End Get
    End Property

    ''' <summary>The item in the index-th file, from 1.</summary>
    Default Public ReadOnly Property Item(index As Integer) As Object
        Get
            Return ItemFile.Read(m_files(index - 1))
        End Get
    End Property

End Class
