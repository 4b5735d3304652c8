' STAND-IN for one member of the VB run-time's My.Computer.FileSystem: DeleteFile, which frmArchive's
' Delete calls with RecycleOption.SendToRecycleBin and which throws DirectoryNotFoundException under
' Mono even for a file that exists. My.Computer's class is partial, so this FileSystem takes the
' run-time's place for the program without a change of the call. Sending to the recycle bin moves
' the file to the desktop's trash (freedesktop.org: $XDG_DATA_HOME/Trash, files/ and info/).
Imports Microsoft.VisualBasic.FileIO

Namespace My
    Partial Friend Class MyComputer
        Private ReadOnly m_fileSystem As New RecycleBinFileSystem()

        Public Shadows ReadOnly Property FileSystem() As RecycleBinFileSystem
            Get
                Return m_fileSystem
            End Get
        End Property
    End Class

    Friend Class RecycleBinFileSystem
        Public Sub DeleteFile(ByVal file As String, ByVal showUI As UIOption, ByVal recycle As RecycleOption)
            Dim full = IO.Path.GetFullPath(file.Replace("\"c, IO.Path.DirectorySeparatorChar))
            If recycle = RecycleOption.DeletePermanently Then
                IO.File.Delete(full)
                Return
            End If
            Dim dataHome = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
            If String.IsNullOrEmpty(dataHome) Then dataHome = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".local", "share")
            Dim files = IO.Path.Combine(dataHome, "Trash", "files")
            Dim info = IO.Path.Combine(dataHome, "Trash", "info")
            IO.Directory.CreateDirectory(files)
            IO.Directory.CreateDirectory(info)
            ' A name already in the trash gets a number, as desktops do: A.xml, A.2.xml, ...
            Dim name = IO.Path.GetFileName(full)
            Dim count = 1
            Do While IO.File.Exists(IO.Path.Combine(files, name)) OrElse IO.File.Exists(IO.Path.Combine(info, name & ".trashinfo"))
                count += 1
                name = IO.Path.GetFileNameWithoutExtension(full) & "." & count & IO.Path.GetExtension(full)
            Loop
            IO.File.WriteAllText(IO.Path.Combine(info, name & ".trashinfo"), "[Trash Info]" & vbLf & "Path=" & Uri.EscapeUriString(full) & vbLf & "DeletionDate=" & DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss") & vbLf)
            IO.File.Move(full, IO.Path.Combine(files, name))
        End Sub
    End Class
End Namespace
