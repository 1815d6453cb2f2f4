' Stand-in for ComponentOne's C1Zip (C1ZipFile, C1ZipEntry), which can't be had here: the same calls
' handed on to System.IO.Compression's ZipArchive.
Namespace C1.C1Zip

    Public Class C1ZipFile
        Friend m_archive As ZipArchive
        Private ReadOnly m_entries As C1ZipEntryCollection

        Public Sub New()
            m_entries = New C1ZipEntryCollection(Me)
        End Sub

        ' Starts a new zip file at the path, replacing a file that is there.
        Public Sub Create(ByVal fileName As String)
            If File.Exists(fileName) Then
                File.Delete(fileName)
            End If
            m_archive = ZipFile.Open(fileName, ZipArchiveMode.Update)
        End Sub

        ' Opens an existing zip file to read its entries.
        Public Sub Open(ByVal fileName As String)
            m_archive = ZipFile.Open(fileName, ZipArchiveMode.Read)
        End Sub

        Public ReadOnly Property Entries As C1ZipEntryCollection
            Get
                Return m_entries
            End Get
        End Property

        ' Writes what was added and closes the file.
        Public Sub Close()
            If m_archive IsNot Nothing Then
                m_archive.Dispose()
                m_archive = Nothing
            End If
        End Sub
    End Class

    Public Class C1ZipEntryCollection
        Private ReadOnly m_zipFile As C1ZipFile

        Friend Sub New(ByVal zipFile As C1ZipFile)
            m_zipFile = zipFile
        End Sub

        ' Stores the file under its own file name, without its folder.
        Public Sub Add(ByVal fileName As String)
            ZipFileExtensions.CreateEntryFromFile(m_zipFile.m_archive, fileName, Path.GetFileName(fileName))
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_zipFile.m_archive.Entries.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As C1ZipEntry
            Get
                Return New C1ZipEntry(m_zipFile.m_archive.Entries(index))
            End Get
        End Property
    End Class

    Public Class C1ZipEntry
        Private ReadOnly m_entry As ZipArchiveEntry

        Friend Sub New(ByVal entry As ZipArchiveEntry)
            m_entry = entry
        End Sub

        Public ReadOnly Property FileName As String
            Get
                Return m_entry.FullName
            End Get
        End Property

        ' Writes the entry to the path, replacing a file that is there.
        Public Sub Extract(ByVal destFileName As String)
            ZipFileExtensions.ExtractToFile(m_entry, destFileName, True)
        End Sub
    End Class

End Namespace
