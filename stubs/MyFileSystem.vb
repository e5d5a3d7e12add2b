' Stand-in for My.Computer.FileSystem, with only the two members that TDE calls.
' Mono's DeleteFile(file, UIOption, RecycleOption) hands a file on to DeleteDirectory
' and throws DirectoryNotFoundException, so these do the work with System.IO.File.
Namespace My
    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property FileSystem As New MyFileSystem
    End Class

    Friend Class MyFileSystem
        Public Function FileExists(file As String) As Boolean
            Return IO.File.Exists(file)
        End Function

        Public Sub DeleteFile(file As String, showUI As FileIO.UIOption, recycle As FileIO.RecycleOption)
            IO.File.Delete(file)
        End Sub
    End Class
End Namespace
