' Stand-in for one member of My.Computer.FileSystem: under Mono, DeleteFile(file, UIOption,
' RecycleOption) throws, for there is no recycle bin here. This one deletes the file; every other
' member is the framework's own.
Namespace My

    Partial Friend Class MyComputer

        Public Shadows ReadOnly Property FileSystem() As FileSystemStandIn
            Get
                Return New FileSystemStandIn()
            End Get
        End Property

    End Class

    Friend Class FileSystemStandIn
        Inherits Microsoft.VisualBasic.FileIO.FileSystem

        Public Shared Shadows Sub DeleteFile(ByVal file As String, ByVal showUI As FileIO.UIOption, ByVal recycle As FileIO.RecycleOption)
            IO.File.Delete(file)
        End Sub

    End Class

End Namespace
