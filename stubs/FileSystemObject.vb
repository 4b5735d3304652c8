' STAND-IN for the Windows Scripting Runtime's FileSystemObject (COM, ProgId
' "Scripting.FileSystemObject"), which frmFees.CreateNewFolder makes with CreateObject. There is no
' COM here: CreateObject finds this class, compiled into the program, by its ProgId. It holds only
' the two members the program calls, and they work on the real file system.
Imports System.Runtime.InteropServices

Namespace Global.Scripting
    <ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject
        Public Function FolderExists(ByVal FolderSpec As String) As Boolean
            Return System.IO.Directory.Exists(FolderSpec)
        End Function

        Public Sub CreateFolder(ByVal Path As String)
            System.IO.Directory.CreateDirectory(Path)
        End Sub
    End Class
End Namespace
