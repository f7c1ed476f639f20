Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the real main form in the test's own process. The program's folder (Application.StartupPath)
''' is then the test host's folder; what a test leaves there is removed after it.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Protected Shared ReadOnly Folder As String = Application.StartupPath
    Protected Form As frm_MAIN

    Shared Sub New()
        Dim str_REGISTRY As String = Path.Combine(Path.GetTempPath(), "moonlauncher-tests-registry")
        If Directory.Exists(str_REGISTRY) Then Directory.Delete(str_REGISTRY, True)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", str_REGISTRY)
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:9")
    End Sub

    Protected Sub SetCoD2(ByVal str_NAME As String, ByVal str_VALUE As String)
        Using obj_KEY As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Activision\Call of Duty 2")
            obj_KEY.SetValue(str_NAME, str_VALUE)
        End Using
    End Sub

    ''' <summary>Each server as "name|game|ip|port|password".</summary>
    Protected Sub WriteFavorites(ByVal ParamArray servers() As String)
        Dim str_XML As String = "<FavoriteServers>"
        For Each str_SERVER As String In servers
            str_XML &= String.Format("<SERVER SERVERNAME=""{0}""><GAME>{1}</GAME><IPADDRESS>{2}</IPADDRESS><PORT>{3}</PORT><PASSWORD>{4}</PASSWORD><USERNAME /><USERPASSWORD /><MOONSERVER>False</MOONSERVER></SERVER>", str_SERVER.Split("|"c))
        Next
        File.WriteAllText(Path.Combine(Folder, "FavoriteServers.xml"), str_XML & "</FavoriteServers>")
    End Sub

    Protected Sub StartForm()
        Form = New frm_MAIN
        Form.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>Runs the message loop until the condition holds or the seconds run out.</summary>
    Protected Function PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim dte_END As Date = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > dte_END Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing Then Form.Dispose()
        For Each str_FILE As String In {"FavoriteServers.xml", "xnews.xml"}
            File.Delete(Path.Combine(Folder, str_FILE))
        Next
    End Sub
End Class
