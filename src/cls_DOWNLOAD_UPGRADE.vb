Option Strict Off

Public Class cls_DOWNLOAD_UPGRADE
    Public Event DownloadError()
    Public Event DownloadComplete()
    Public Event DirectoryError()
    Public Event FileError()

    Private mstr_URL As String
    Private mstr_FILE_NAME As String

    ''' <summary>
    ''' Prepares the Temp folder under the startup path, then downloads URL plus file name into it;
    ''' directory and file errors raise their events but do not stop the download attempt.
    ''' </summary>
    Public Sub DownloadNewQuicklauncher()
        Dim wClient As New System.Net.WebClient

        If Dir(Application.StartupPath & "\Temp", vbDirectory) = "" Then
            Try
                MkDir(Application.StartupPath & "\Temp")
            Catch
                RaiseEvent DirectoryError()
            End Try

        Else
            Try
                ' Empties Temp of existing files before the new one arrives.
                If Dir(Application.StartupPath & "\Temp\*.*") <> "" Then Kill(Application.StartupPath & "\Temp\*.*")
            Catch
                RaiseEvent FileError()
            End Try
        End If

        Try
            Dim str_TEMP_DIR As String = System.IO.Path.GetFullPath(Application.StartupPath & "\Temp\")
            Dim str_TARGET As String = System.IO.Path.GetFullPath(str_TEMP_DIR & mstr_FILE_NAME)

            ' Rejects a name whose full path is not strictly inside Temp, compared
            ' case-insensitively; for example "..\x.exe" resolves above Temp and raises
            ' DownloadError with no download.
            If str_TARGET.Length <= str_TEMP_DIR.Length OrElse _
               String.Compare(str_TARGET, 0, str_TEMP_DIR, 0, str_TEMP_DIR.Length, True) <> 0 Then
                RaiseEvent DownloadError()
                Exit Sub
            End If

            wClient.DownloadFile(mstr_URL & mstr_FILE_NAME, str_TARGET)
            RaiseEvent DownloadComplete()
        Catch
            RaiseEvent DownloadError()
        Finally
            ' Finally also runs after Exit Sub, so the client is disposed on every path.
            wClient.Dispose()
        End Try
    End Sub

    Public Sub New(ByVal str_URL As String, ByVal str_FILE_NAME As String)
        Me.mstr_URL = str_URL
        Me.mstr_FILE_NAME = str_FILE_NAME
    End Sub
End Class
