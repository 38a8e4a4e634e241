' Stand-in for the Scripting.FileSystemObject COM class of the Windows script runtime, which can't
' be had here; CreateObject("Scripting.FileSystemObject") makes it through its ProgId. It holds only
' the members that the program calls, and takes each path string as given: here a Windows-style
' path names one file or folder whose name holds the backslashes.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.Scripting

    <ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject

        Public Function FileExists(ByVal path As String) As Boolean
            Return IO.File.Exists(path)
        End Function

        Public Function FolderExists(ByVal path As String) As Boolean
            Return Directory.Exists(path)
        End Function

        Public Function CreateFolder(ByVal path As String) As DirectoryInfo
            Return Directory.CreateDirectory(path)
        End Function

        Public Function GetFile(ByVal path As String) As File
            If Not IO.File.Exists(path) Then Throw New FileNotFoundException("File not found", path)
            Return New File(path)
        End Function

        Public Sub MoveFile(ByVal source As String, ByVal destination As String)
            IO.File.Move(source, destination)
        End Sub

        ''' <summary>
        ''' The program only reads (ioMode 1) files that exist.
        ''' </summary>
        Public Function OpenTextFile(ByVal path As String, ByVal ioMode As Integer, ByVal create As Boolean) As TextReader
            Return New StreamReader(path)
        End Function

        Public Function CreateTextFile(ByVal path As String) As TextWriter
            Return New StreamWriter(path)
        End Function
    End Class

    Public Class File
        Private ReadOnly path As String

        Friend Sub New(ByVal path As String)
            Me.path = path
        End Sub

        Public Sub Copy(ByVal destination As String, Optional ByVal overwrite As Boolean = True)
            IO.File.Copy(path, destination, overwrite)
        End Sub

        Public Sub Delete()
            IO.File.Delete(path)
        End Sub
    End Class

End Namespace
