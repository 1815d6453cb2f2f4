' ElnetoShared: a folder's files that match a mask.
Namespace Global.ElnetoShared

    ''' <summary>
    ''' The names of the files in FolderName that match FileNameMask, in name order, numbered from 1.
    ''' The folder is listed once for a folder and mask, not at every call.
    ''' </summary>
    Public Class CFileList

        Private m_folderName As String
        Private m_fileNameMask As String
        Private m_fileNames As String()

        Public Property FolderName() As String
            Get
                Return m_folderName
            End Get
            Set(ByVal value As String)
                m_folderName = value
                m_fileNames = Nothing
            End Set
        End Property

        Public Property FileNameMask() As String
            Get
                Return m_fileNameMask
            End Get
            Set(ByVal value As String)
                m_fileNameMask = value
                m_fileNames = Nothing
            End Set
        End Property

        Public ReadOnly Property FileCount() As Integer
            Get
                Return FileNames().Length
            End Get
        End Property

        Public ReadOnly Property FileName(ByVal index As Integer) As String
            Get
                Return FileNames()(index - 1)
            End Get
        End Property

        Private Function FileNames() As String()
            If m_fileNames Is Nothing Then
                m_fileNames = IO.Directory.GetFiles(FolderName, FileNameMask).Select(Function(file) IO.Path.GetFileName(file)).ToArray()
                Array.Sort(m_fileNames, StringComparer.Ordinal)
            End If
            Return m_fileNames
        End Function

    End Class

End Namespace
