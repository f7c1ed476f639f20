' Stand-in for the XZip library, an outside unzip component that no package registry serves.
' It hands the work on to the framework's System.IO.Compression, reading its folder as a Windows path.
Imports System.IO
Imports System.IO.Compression

Namespace Global.XZip
    Public Class ZipClass
        ''' <summary>Unpacks every entry of the zip Source into DestFolder. A Password is not supported.</summary>
        Public Sub UnPack(ByVal Source As String, ByVal DestFolder As String, ByVal Password As String)
            Using obj_ARCHIVE As ZipArchive = ZipFile.OpenRead(Source)
                For Each obj_ENTRY As ZipArchiveEntry In obj_ARCHIVE.Entries
                    Dim str_TARGET As String = Path.Combine(DestFolder.Replace("\"c, Path.DirectorySeparatorChar), obj_ENTRY.FullName)
                    Directory.CreateDirectory(Path.GetDirectoryName(str_TARGET))
                    If obj_ENTRY.Name <> "" Then obj_ENTRY.ExtractToFile(str_TARGET, True)
                Next
            End Using
        End Sub
    End Class
End Namespace
