' Stand-in for the one member of My.Computer.FileSystem that Mono can't run: DeleteFile with
' RecycleOption.SendToRecycleBin needs the Windows shell. Here the file goes to the user's trash
' folder (~/.local/share/Trash), so it can still be restored. The other members the program calls
' are handed on unchanged.
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.MyServices

Namespace My

    Partial Friend Class MyComputer
        Private TrashingFileSystem As FileSystemWithTrash

        Public Shadows ReadOnly Property FileSystem As FileSystemWithTrash
            Get
                If TrashingFileSystem Is Nothing Then TrashingFileSystem = New FileSystemWithTrash(MyBase.FileSystem)
                Return TrashingFileSystem
            End Get
        End Property
    End Class

    Friend Class FileSystemWithTrash
        Private ReadOnly Proxy As FileSystemProxy

        Public Sub New(proxy As FileSystemProxy)
            Me.Proxy = proxy
        End Sub

        Public Sub DeleteFile(file As String, showUI As UIOption, recycle As RecycleOption)
            If recycle = RecycleOption.DeletePermanently Then
                Proxy.DeleteFile(file, showUI, recycle)
                Return
            End If
            ' showUI is never read on this path: on Windows, UIOption.AllDialogs shows the shell's
            ' delete dialogs and a cancel throws OperationCanceledException, but here no dialog
            ' appears and nothing can be cancelled.
            Dim Trash = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Trash")
            Dim FullPath = IO.Path.GetFullPath(file.Replace("\", "/"))
            Dim Name = IO.Path.GetFileName(FullPath)
            Dim Number = 1
            While IO.File.Exists(IO.Path.Combine(Trash, "files", Name))
                Number += 1
                Name = IO.Path.GetFileNameWithoutExtension(FullPath) & "." & Number & IO.Path.GetExtension(FullPath)
            End While
            IO.Directory.CreateDirectory(IO.Path.Combine(Trash, "info"))
            IO.Directory.CreateDirectory(IO.Path.Combine(Trash, "files"))
            IO.File.WriteAllText(IO.Path.Combine(Trash, "info", Name & ".trashinfo"), "[Trash Info]" & vbLf & "Path=" & Uri.EscapeUriString(FullPath) & vbLf & "DeletionDate=" & Date.Now.ToString("yyyy-MM-ddTHH:mm:ss") & vbLf)
            IO.File.Move(FullPath, IO.Path.Combine(Trash, "files", Name))
        End Sub

        Public Sub DeleteFile(file As String)
            Proxy.DeleteFile(file)
        End Sub

        Public Sub CopyFile(sourceFileName As String, destinationFileName As String, overwrite As Boolean)
            Proxy.CopyFile(sourceFileName, destinationFileName, overwrite)
        End Sub

        Public Sub MoveFile(sourceFileName As String, destinationFileName As String, overwrite As Boolean)
            Proxy.MoveFile(sourceFileName, destinationFileName, overwrite)
        End Sub

        Public Function FileExists(file As String) As Boolean
            Return Proxy.FileExists(file)
        End Function

        Public Function DirectoryExists(directory As String) As Boolean
            Return Proxy.DirectoryExists(directory)
        End Function

        Public Sub CreateDirectory(directory As String)
            Proxy.CreateDirectory(directory)
        End Sub

        Public Function GetFileInfo(file As String) As IO.FileInfo
            Return Proxy.GetFileInfo(file)
        End Function

        Public Function ReadAllText(file As String) As String
            Return Proxy.ReadAllText(file)
        End Function

        Public Sub WriteAllText(file As String, text As String, append As Boolean)
            Proxy.WriteAllText(file, text, append)
        End Sub

        Public ReadOnly Property SpecialDirectories As SpecialDirectoriesProxy
            Get
                Return Proxy.SpecialDirectories
            End Get
        End Property
    End Class

End Namespace
