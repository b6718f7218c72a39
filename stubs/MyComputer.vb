' Stand-in, off Windows only, for one member of the Visual Basic runtime: My.Computer.FileSystem.DeleteFile
' with a RecycleOption. Mono's runtime sends such a call to DeleteDirectory, which fails on a file. Here
' SendToRecycleBin moves the file to this desktop's trash (the freedesktop.org Trash under
' $XDG_DATA_HOME, else ~/.local/share), and DeletePermanently deletes it.

Imports System.IO
Imports Microsoft.VisualBasic.FileIO

Namespace My

    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property FileSystem As New TrashFileSystem
    End Class

    Friend Class TrashFileSystem
        Public Sub DeleteFile(file As String, showUI As UIOption, recycle As RecycleOption)
            ' Backslashes are Windows separators.
            Dim source As String = Path.GetFullPath(file.Replace("\"c, "/"c))
            If recycle = RecycleOption.DeletePermanently Then
                IO.File.Delete(source)
                Exit Sub
            End If
            If Not IO.File.Exists(source) Then Throw New FileNotFoundException("Could not find file.", source)
            Dim dataHome As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
            If String.IsNullOrEmpty(dataHome) Then
                dataHome = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".local", "share")
            End If
            Dim trash As String = Path.Combine(dataHome, "Trash")
            Directory.CreateDirectory(Path.Combine(trash, "files"))
            Directory.CreateDirectory(Path.Combine(trash, "info"))
            ' A name taken in the trash gets a number.
            Dim name As String = Path.GetFileName(source)
            Dim n As Integer = 1
            While IO.File.Exists(Path.Combine(trash, "info", name & ".trashinfo")) OrElse
                    IO.File.Exists(Path.Combine(trash, "files", name))
                name = Path.GetFileNameWithoutExtension(source) & "." & n & Path.GetExtension(source)
                n += 1
            End While
            IO.File.WriteAllText(Path.Combine(trash, "info", name & ".trashinfo"),
                                 "[Trash Info]" & vbLf & "Path=" & Uri.EscapeUriString(source) & vbLf &
                                 "DeletionDate=" & Date.Now.ToString("yyyy-MM-ddTHH:mm:ss") & vbLf)
            IO.File.Move(source, Path.Combine(trash, "files", name))
        End Sub
    End Class

End Namespace
