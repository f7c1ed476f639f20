Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the real main form in the test's own process. The program's folder (Application.StartupPath)
''' is then the test host's folder; what a test leaves there is removed after it.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Protected Shared ReadOnly Folder As String = Application.StartupPath
    ''' <summary>Spelled as the program spells it: Mono keeps one cached key for each spelling.</summary>
    Private Const COD2_KEY As String = "SOFTWARE\Activision\Call of Duty 2"
    Private ReadOnly lst_TIMERS As New List(Of Timer)
    Private ReadOnly lst_UNEXPECTED As New List(Of String)
    Protected Form As frm_MAIN

    Shared Sub New()
        Dim str_REGISTRY As String = Path.Combine(Path.GetTempPath(), "moonlauncher-tests-registry")
        If Directory.Exists(str_REGISTRY) Then Directory.Delete(str_REGISTRY, True)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", str_REGISTRY)
        Dim obj_PROBE As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        obj_PROBE.Start()
        int_WEB_PORT = CType(obj_PROBE.LocalEndpoint, Net.IPEndPoint).Port
        obj_PROBE.Stop()
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & int_WEB_PORT)
    End Sub

    ''' <summary>The web stand-in's port: the program reaches the web through it as its proxy. Nothing listens there until a test starts the stand-in.</summary>
    Protected Shared ReadOnly int_WEB_PORT As Integer
    Protected ReadOnly str_WEB As String = Path.Combine(Path.GetTempPath(), "moonlauncher-web-" & Guid.NewGuid().ToString("N"))
    ''' <summary>A game's folder of the test's own, removed after it.</summary>
    Protected ReadOnly str_GAME As String = Path.Combine(Path.GetTempPath(), "moonlauncher-game-" & Guid.NewGuid().ToString("N"))
    ''' <summary>The folder of the program that tests/FormDriver runs.</summary>
    Protected Shared ReadOnly DriverFolder As String = Path.GetDirectoryName(GetType(FormTest).Assembly.Location)
    Private obj_WEB As Net.Sockets.TcpListener

    ''' <summary>Runs the main form in a process of its own through tests/FormDriver, with the command line given.</summary>
    Protected Shared Function StartDriver(ByVal str_COMMAND_LINE As String, ByVal bln_READ_OUTPUT As Boolean) As Process
        Return Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(DriverFolder, "FormDriver.exe") & """ " & str_COMMAND_LINE) With {.UseShellExecute = False, .RedirectStandardOutput = bln_READ_OUTPUT})
    End Function

    ''' <summary>Starts the web stand-in on the files that WriteFiles put into str_WEB.</summary>
    Protected Sub StartWeb()
        obj_WEB = New Net.Sockets.TcpListener(Net.IPAddress.Loopback, int_WEB_PORT)
        Dim obj_THREAD As New Threading.Thread(Sub() WebStandIn.WebStandIn.Serve(obj_WEB, str_WEB)) With {.IsBackground = True}
        obj_THREAD.Start()
        PumpUntil(Function() obj_WEB.Server.IsBound)
    End Sub

    Protected Sub StopWeb()
        If obj_WEB IsNot Nothing Then obj_WEB.Stop()
    End Sub

    Protected Function GetCoD2(ByVal str_NAME As String) As String
        Using obj_KEY As RegistryKey = Registry.LocalMachine.OpenSubKey(COD2_KEY)
            Return If(obj_KEY Is Nothing, Nothing, obj_KEY.GetValue(str_NAME))
        End Using
    End Function

    ''' <summary>Writes each file ("relative/path=text") under the folder.</summary>
    Protected Shared Sub WriteFiles(ByVal str_FOLDER As String, ByVal ParamArray files() As String)
        For Each str_FILE As String In files
            Dim int_AT As Integer = str_FILE.IndexOf("="c)
            Dim str_PATH As String = Path.Combine(str_FOLDER, str_FILE.Substring(0, int_AT))
            Directory.CreateDirectory(Path.GetDirectoryName(str_PATH))
            File.WriteAllText(str_PATH, str_FILE.Substring(int_AT + 1))
        Next
    End Sub

    Protected Sub SetCoD2(ByVal str_NAME As String, ByVal str_VALUE As String)
        SetRegistry(Registry.LocalMachine, COD2_KEY, str_NAME, str_VALUE)
    End Sub

    Protected Shared Sub SetRegistry(ByVal obj_ROOT As RegistryKey, ByVal str_KEY As String, ByVal str_NAME As String, ByVal str_VALUE As String)
        Using obj_KEY As RegistryKey = obj_ROOT.CreateSubKey(str_KEY)
            obj_KEY.SetValue(str_NAME, str_VALUE)
        End Using
    End Sub

    ''' <summary>Each server as "name|game|ip|port|password[|username|True for a moon server]".</summary>
    Protected Shared Function ServersXml(ByVal str_ROOT As String, ByVal servers() As String) As String
        Dim str_XML As String = "<" & str_ROOT & ">"
        For Each str_SERVER As String In servers
            Dim str_PART() As String = (str_SERVER & "||").Split("|"c)
            str_XML &= String.Format("<SERVER SERVERNAME=""{0}""><GAME>{1}</GAME><IPADDRESS>{2}</IPADDRESS><PORT>{3}</PORT><PASSWORD>{4}</PASSWORD><USERNAME>{5}</USERNAME><USERPASSWORD /><MOONSERVER>{6}</MOONSERVER></SERVER>",
                                     str_PART(0), str_PART(1), str_PART(2), str_PART(3), str_PART(4), str_PART(5), str_PART(6) = "True")
        Next
        Return str_XML & "</" & str_ROOT & ">"
    End Function

    Protected Sub WriteFavorites(ByVal ParamArray servers() As String)
        File.WriteAllText(Path.Combine(Folder, "FavoriteServers.xml"), ServersXml("FavoriteServers", servers))
    End Sub

    ''' <summary>
    ''' Starts the main form. A message box that no test step waits for is closed after a few seconds
    ''' and fails the test, so that it cannot block the run.
    ''' </summary>
    Protected Sub StartForm()
        Dim lst_SEEN As New List(Of Form)
        Dim tmr_WATCH As New Timer With {.Interval = 2000}
        lst_TIMERS.Add(tmr_WATCH)
        AddHandler tmr_WATCH.Tick, Sub()
                                       For Each obj_BOX As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible).ToArray()
                                           If lst_SEEN.Contains(obj_BOX) Then lst_UNEXPECTED.Add(MessageText(obj_BOX)) : obj_BOX.Close() Else lst_SEEN.Add(obj_BOX)
                                       Next
                                   End Sub
        tmr_WATCH.Start()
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

    ''' <summary>Runs the action from the message loop on the first shown form of type T (and type name), e.g. a modal dialog.</summary>
    Protected Sub WhenShown(Of T As Form)(ByVal action As Action(Of T), Optional ByVal str_TYPE_NAME As String = Nothing)
        Dim tmr_WAIT As New Timer With {.Interval = 50}
        lst_TIMERS.Add(tmr_WAIT)
        AddHandler tmr_WAIT.Tick, Sub()
                                      Dim obj_SHOWN As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso (str_TYPE_NAME Is Nothing OrElse f.GetType().Name = str_TYPE_NAME))
                                      If obj_SHOWN Is Nothing Then Exit Sub
                                      tmr_WAIT.Dispose()
                                      action(obj_SHOWN)
                                  End Sub
        tmr_WAIT.Start()
    End Sub

    ''' <summary>Closes the next message box once it is shown and hands on its text.</summary>
    Protected Sub WhenMessage(ByVal action As Action(Of String))
        WhenShown(Of Form)(Sub(f)
                               f.Close()
                               action(MessageText(f))
                           End Sub, "MessageBoxForm")
    End Sub

    Private Shared Function MessageText(ByVal obj_BOX As Form) As String
        Return CStr(obj_BOX.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(obj_BOX))
    End Function

    ''' <summary>Raises an event as the pointer would, e.g. Raise(pic, "OnMouseEnter").</summary>
    Protected Shared Sub Raise(ByVal obj_TARGET As Object, ByVal str_METHOD As String)
        obj_TARGET.GetType().GetMethod(str_METHOD, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(EventArgs)}, Nothing).Invoke(obj_TARGET, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Types the text (vbCr for Enter) into whichever box of the container has the focus, key by key,
    ''' through the box's own message handling: the X server here has no window manager, so SendKeys
    ''' reaches no window.
    ''' </summary>
    Protected Shared Sub Type(ByVal obj_CONTAINER As Control, ByVal str_TEXT As String)
        Dim obj_WNDPROC As Reflection.MethodInfo = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each chr_KEY As Char In str_TEXT
            Dim obj_BOX As Control = obj_CONTAINER.Controls.Cast(Of Control).Single(Function(c) c.Focused)
            Dim int_KEY As Integer = If(chr_KEY = "."c, Keys.OemPeriod, AscW(Char.ToUpper(chr_KEY)))
            For Each obj_MESSAGE As Message In {Message.Create(obj_BOX.Handle, &H100, New IntPtr(int_KEY), IntPtr.Zero),
                                                 Message.Create(obj_BOX.Handle, &H102, New IntPtr(AscW(chr_KEY)), IntPtr.Zero),
                                                 Message.Create(obj_BOX.Handle, &H101, New IntPtr(int_KEY), IntPtr.Zero)}
                If Not obj_BOX.PreProcessMessage(obj_MESSAGE) Then obj_WNDPROC.Invoke(obj_BOX, New Object() {obj_MESSAGE})
            Next
            Application.DoEvents()
        Next
    End Sub

    Protected Function Favorites() As String
        Dim str_FILE As String = Path.Combine(Folder, "FavoriteServers.xml")
        Return If(File.Exists(str_FILE), File.ReadAllText(str_FILE), Nothing)
    End Function

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        lst_TIMERS.ForEach(Sub(t) t.Dispose())
        StopWeb()
        For Each str_FOLDER As String In {str_WEB, str_GAME}
            If Directory.Exists(str_FOLDER) Then Directory.Delete(str_FOLDER, True)
        Next
        For Each obj_FORM As Form In Application.OpenForms.Cast(Of Form).ToArray()
            obj_FORM.Dispose()
        Next
        For Each str_FILE As String In {"FavoriteServers.xml", "xnews.xml", "release.txt"}
            File.Delete(Path.Combine(Folder, str_FILE))
        Next
        For Each str_FOLDER As String In {"CoD1.3", "CoD1.0", "Temp"}
            If Directory.Exists(Path.Combine(Folder, str_FOLDER)) Then Directory.Delete(Path.Combine(Folder, str_FOLDER), True)
        Next
        Using obj_KEY As RegistryKey = Registry.LocalMachine.CreateSubKey(COD2_KEY)
            For Each str_VALUE As String In obj_KEY.GetValueNames()
                obj_KEY.DeleteValue(str_VALUE)
            Next
        End Using
        Assert.Empty(lst_UNEXPECTED)
    End Sub
End Class
