' ElnetoShared: a folder's files that match a mask.
Namespace Global.ElnetoShared

    ''' <summary>
    ''' The names of the files in FolderName that match FileNameMask, in name order, numbered from 1.
    ''' </summary>
    Public Class CFileList

        Public Property FolderName As String
        Public Property FileNameMask As String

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
            Dim names As String() = IO.Directory.GetFiles(FolderName, FileNameMask).Select(Function(file) IO.Path.GetFileName(file)).ToArray()

            Array.Sort(names, StringComparer.Ordinal)
            Return names
        End Function

    End Class

End Namespace
