' Stand-in for the Windows Script Host's Scripting.FileSystemObject, the COM class that
' CreateObject("Scripting.FileSystemObject") makes: there is no COM under Mono, whose CreateObject
' finds this class by its ProgId in a referenced assembly. Only the members 003_GarleFen calls are
' here, over System.IO.
Imports System.IO
Imports System.Runtime.InteropServices

<ComVisible(True), ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject
    Public Function FolderExists(ByVal FolderSpec As String) As Boolean
        Return Directory.Exists(FolderSpec)
    End Function

    ''' <summary>
    ''' Makes one folder; like the COM class it fails where its parent is missing.
    ''' </summary>
    Public Sub CreateFolder(ByVal FolderSpec As String)
        If Not Directory.Exists(Path.GetDirectoryName(Path.GetFullPath(FolderSpec))) Then Throw New DirectoryNotFoundException("Path not found: " & FolderSpec)
        Directory.CreateDirectory(FolderSpec)
    End Sub
End Class
