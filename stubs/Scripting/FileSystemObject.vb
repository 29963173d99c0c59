' Stands in for COM's Scripting.FileSystemObject, which this machine lacks: Visual Basic's CreateObject
' makes this class by its ProgId. Only the two members that the page calls, on this machine's file system.
<System.Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject
    Public Function FolderExists(ByVal folderSpec As String) As Boolean
        Return System.IO.Directory.Exists(folderSpec)
    End Function

    Public Sub CreateFolder(ByVal path As String)
        System.IO.Directory.CreateDirectory(path)
    End Sub
End Class
