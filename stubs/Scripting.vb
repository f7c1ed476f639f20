' Stand-in for the Windows Scripting runtime's FileSystemObject, a COM component that is not to be had
' here. It copies files and folders for real, reading its paths as Windows paths.
Imports System.IO

Namespace Global.Scripting
    Public Class FileSystemObject
        ''' <summary>Copies the files that Source names (its last part may be a wildcard) into the folder Destination.</summary>
        Public Sub CopyFile(ByVal Source As String, ByVal Destination As String, Optional ByVal OverWriteFiles As Boolean = True)
            Dim str_SOURCE As String = Source.Replace("\"c, Path.DirectorySeparatorChar)
            Dim str_DESTINATION As String = Destination.Replace("\"c, Path.DirectorySeparatorChar)
            For Each str_FILE As String In Directory.GetFiles(Path.GetDirectoryName(str_SOURCE), Path.GetFileName(str_SOURCE))
                File.Copy(str_FILE, Path.Combine(str_DESTINATION, Path.GetFileName(str_FILE)), OverWriteFiles)
            Next
        End Sub

        ''' <summary>Copies the folders that Source names (its last part may be a wildcard), with all they hold, into the folder Destination.</summary>
        Public Sub CopyFolder(ByVal Source As String, ByVal Destination As String, Optional ByVal OverWriteFiles As Boolean = True)
            Dim str_SOURCE As String = Source.Replace("\"c, Path.DirectorySeparatorChar)
            Dim str_DESTINATION As String = Destination.Replace("\"c, Path.DirectorySeparatorChar)
            For Each str_FOLDER As String In Directory.GetDirectories(Path.GetDirectoryName(str_SOURCE), Path.GetFileName(str_SOURCE))
                Dim str_TARGET As String = Path.Combine(str_DESTINATION, Path.GetFileName(str_FOLDER))
                Directory.CreateDirectory(str_TARGET)
                CopyFile(Path.Combine(str_FOLDER, "*"), str_TARGET, OverWriteFiles)
                CopyFolder(Path.Combine(str_FOLDER, "*"), str_TARGET, OverWriteFiles)
            Next
        End Sub
    End Class
End Namespace
