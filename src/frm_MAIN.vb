Imports XZip
Imports System.IO
Imports System.Xml
Imports Microsoft.Win32

''' <summary>
''' Main window of a tray-resident game-server launcher. It keeps a keyed collection of cls_SERVER
''' entries that is saved to FavoriteServers.xml in the startup folder, and shows those entries in
''' both the list box and the tray context menu. It runs a countdown before shelling the chosen game
''' with connect arguments, merges a downloaded server list and news feed into local state, and can
''' copy patch files into a game folder.
''' </summary>
Public Class frm_MAIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' btn_UPGRADE_Click has no Handles clause, so it is attached here, after InitializeComponent
    ''' has created the button.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AddHandler btn_UPGRADE.Click, AddressOf btn_UPGRADE_Click
    End Sub

    Private WithEvents ExitMenuItem As System.Windows.Forms.MenuItem
    Private WithEvents UpdateMoonServers As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Declared WithEvents so that DownloadComplete and DownloadError reach
    ''' DownloadUpgrade_DownloadComplete. btn_UPGRADE_Click assigns a new instance on each click,
    ''' which moves the handlers to that instance.
    ''' </summary>
    Private WithEvents DownloadUpgrade As cls_DOWNLOAD_UPGRADE
    ''' <summary>
    ''' Microsoft.VisualBasic.Collection of cls_SERVER, keyed by ServerName and indexed from 1. Key
    ''' lookups ignore case, and adding a key that already exists raises error 457, which
    ''' GetMoonServers relies on.
    ''' </summary>
    Private mcol_IP_LIST As New Collection
    Private mbln_SHELL_ON_LAUNCH As Boolean
    Private mbln_LOADING As Boolean = True
    ''' <summary>
    ''' Counts tmr_LAUNCH ticks since the countdown started. It is reset to 0 on launch, on cancel
    ''' and after the game is shelled.
    ''' </summary>
    Private mint_TIMER_COUNT As Integer
    ''' <summary>
    ''' Rebuilt by PropagateServers and handed to NotifyIcon1; every other assignment is replaced
    ''' again before it is shown.
    ''' </summary>
    Private mobj_CONTEXT_MENU As ContextMenu
    ''' <summary>
    ''' Both separators are reused across rebuilds; PropagateServers only resets their text and adds
    ''' them to the new menu.
    ''' </summary>
    Private mobj_SEPARATOR1 As New MenuItem
    Private mobj_SEPARATOR2 As New MenuItem
    Private mobj_CONNECT_MENU_ITEM As MenuItem
    Private mobj_UPGRADE As New MenuItem
    ''' <summary>
    ''' Upgrade state written only by GetMoonServers. tmr_UPDATE_Tick reads the flag and text to
    ''' show the button, and btn_UPGRADE_Click reads the URL and file name.
    ''' </summary>
    Private mbln_NEW_VERSION As Boolean
    Private mstr_NEW_UPGRADE_URL As String
    Private mstr_NEW_FILENAME As String
    Private mstr_NEW_VERSION As String
    ''' <summary>
    ''' The release-notes editor process, if one is open. It is killed before another is started and
    ''' on every launch-timer tick.
    ''' </summary>
    Private mobj_RELEASE_NOTES As System.Diagnostics.Process

    Public Declare Function api_SHOW_WINDOW Lib "user32" Alias "ShowWindow" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    ''' <summary>
    ''' With a null operation the default verb is used, and lpDirectory is the working directory, so
    ''' the relative executable names passed by ShellServer and Upgrade are looked for in the game
    ''' or temp folder.
    ''' </summary>
    Private Declare Function api_SHELL_EXECUTE Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    Private Const SW_NORMAL As Integer = 1
    Private Const SW_MAXIMIZE As Integer = 3
    ''' <summary>
    ''' Takes Integer handles, so callers convert with ToInt32.
    ''' </summary>
    Public Declare Function api_SET_PARENT Lib "user32" Alias "SetParent" (ByVal hWndChild As Integer, ByVal hWndNewParent As Integer) As Integer

    ''' <summary>
    ''' Used by EnumWinds to post WM_USER to a running copy. The copy restores itself only when
    ''' wParam also equals WM_USER.
    ''' </summary>
    Public Declare Function api_POST_MESSAGE Lib "user32" Alias "PostMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Public Const WM_USER As Integer = 1024
    Public Const WM_CLOSE As Integer = 16
    ''' <summary>
    ''' On this message WndProc ends the process at once, so the cancelling Closing handler cannot
    ''' stop a logoff or shutdown.
    ''' </summary>
    Public Const WM_QUERYENDSESSION As Integer = 17

    ''' <summary>
    ''' Untyped on purpose, because they hold raw registry values. Load compares the version with
    ''' strings, and btn_SWITCH_PATCH_Click turns the path into a folder.
    ''' </summary>
    Private mobj_COD2_VERSION
    Private mobj_PATH
    ''' <summary>
    ''' Marquee text, built as items joined by a spaced diamond separator; reset by GetMoonNews and
    ''' GetMoonNewsLocal.
    ''' </summary>
    Private mstr_NEWS_ITEMS As String
    Private mint_MARQUEE_COUNT As Integer = 0
    ''' <summary>
    ''' Lets Upgrade re-queue itself on the UI thread through BeginInvoke.
    ''' </summary>
    Private Delegate Sub NoParametersSubDelegate()
    ''' <summary>
    ''' Signature of the EnumWindows callback; returning True asks Windows to continue with the next
    ''' top-level window.
    ''' </summary>
    Public Delegate Function api_ENUM_WIND_PROC(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean
    Declare Function api_ENUM_WINDOWS Lib "user32" Alias "EnumWindows" (ByVal lpEnumProc As api_ENUM_WIND_PROC, ByVal lParam As IntPtr) As Boolean
    ''' <summary>
    ''' lpString must already hold cch characters of space, which EnumWinds creates with Space
    ''' before calling.
    ''' </summary>
    Declare Function api_GET_WINDOW_TEXT Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As IntPtr, ByVal lpString As String, ByVal cch As Integer) As Integer
    Declare Function api_GET_WINDOW_TEXT_LENGTH Lib "user32" Alias "GetWindowTextLengthA" (ByVal hwnd As IntPtr) As Integer

    Shared Sub Main()
        Application.Run(New frm_MAIN)
    End Sub
    ''' <summary>
    ''' Called once for each top-level window. It reads the window title, compares it, upper-cased,
    ''' with this application's title, and posts the restore message to any match that is not this
    ''' form. It always returns True, so every matching window is visited.
    ''' </summary>
    Private Function EnumWinds(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean
        Dim int_LENGTH As Integer
        Dim str_TEXT As String
        Dim str_TEMP_TITLE As String

        int_LENGTH = api_GET_WINDOW_TEXT_LENGTH(hWnd)
        ' Buffer of exactly the title length. Passing length + 1 leaves room for the terminating
        ' null; for example a 24-character title uses a 24-space buffer and cch 25.
        str_TEXT = Space(int_LENGTH)
        api_GET_WINDOW_TEXT(hWnd, str_TEXT, int_LENGTH + 1)
        str_TEMP_TITLE = UCase(str_TEXT)
        If str_TEMP_TITLE = "CALVAREX'S PATCH SWITCHER" Then
            ' During Load this form's own window already carries the same title, so it is skipped
            ' here.
            If hWnd.ToInt32 <> Me.Handle.ToInt32 Then
                api_POST_MESSAGE(hWnd, WM_USER, WM_USER, 0)
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' The base class runs first so normal message handling is kept. Only WM_USER with wParam
    ''' WM_USER restores the form, which keeps other WM_USER traffic from bringing it back.
    ''' </summary>
    Protected Overloads Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)

        Select Case m.Msg
            Case WM_USER
                If m.WParam.ToInt32 = WM_USER Then
                    Me.Show()
                    Me.WindowState = FormWindowState.Normal
                    Me.Activate()
                End If

            Case WM_QUERYENDSESSION
                End
        End Select
    End Sub
    ''' <summary>
    ''' Hides the countdown, gets the install folder from GameLocation and starts the game with
    ''' arguments for its game key. The IP shape is checked against lbl_IP, not the server object,
    ''' so the label must already show the selected server, which DisplayIP does on selection.
    ''' </summary>
    Private Sub ShellServer(ByRef obj_SERVER As cls_SERVER)
        Dim str_LOCATION As String
        Dim str_GAME As String
        Dim str_MOVIES_DIR As String

        LaunchState(0, False)

        str_LOCATION = GameLocation(obj_SERVER.Game)
        ' GameLocation returns "Missing" on any failure, so the comparison is done upper-case.
        If UCase(str_LOCATION) <> "MISSING" Then

            ' The Like pattern needs four dot-separated groups, each ending in a digit, so a
            ' dotted numeric address passes and a host name with letters at the group ends does
            ' not. On a failed check nothing starts and the form stays visible.
            If lbl_IP.Text Like "*#.*#.*#.*#" Then

                ' A game key outside these cases starts nothing, but the form is still hidden at
                ' the end of this block.
                str_GAME = UCase(obj_SERVER.Game)
                Select Case str_GAME
                    Case "CS:SOURCE"
                        ' These three keys share one launcher executable and differ only by
                        ' application id. The address goes in as ip:port, and no password is
                        ' passed.
                        api_SHELL_EXECUTE(0, Nothing, "steam.exe", "-applaunch 240" & " +connect " & obj_SERVER.IPAddress & ":" & obj_SERVER.Port, str_LOCATION, SW_NORMAL)
                    Case "HL2DM"
                        api_SHELL_EXECUTE(0, Nothing, "steam.exe", "-applaunch 320" & " +connect " & obj_SERVER.IPAddress & ":" & obj_SERVER.Port, str_LOCATION, SW_NORMAL)
                    Case "BF1942"
                        ' Lower-casing first lets the case-sensitive Replace match the literal. It
                        ' turns a registry path that points at the server-install folder into the
                        ' client folder.
                        str_LOCATION = LCase(str_LOCATION)
                        str_LOCATION = str_LOCATION.Replace("battlefield 1942 server", "battlefield 1942")
                        ' This key joins by IP alone, with no port. The password option is added
                        ' only when the password is non-empty.
                        api_SHELL_EXECUTE(0, Nothing, "bf1942.exe", "+restart 1 +joinServer " & obj_SERVER.IPAddress & IIf(obj_SERVER.Password <> "", " +password " & obj_SERVER.Password, ""), str_LOCATION, SW_NORMAL)
                    Case "DESERTCOMBAT"
                        str_LOCATION = LCase(str_LOCATION)
                        str_LOCATION = str_LOCATION.Replace("battlefield 1942 server", "battlefield 1942")
                        ' Same executable as BF1942, but with the +game option and ip:port in the
                        ' join argument.
                        api_SHELL_EXECUTE(0, Nothing, "bf1942.exe", "+restart 1 +game DC_Final" & " +joinServer " & obj_SERVER.IPAddress & ":" & obj_SERVER.Port & IIf(obj_SERVER.Password <> "", " +password " & obj_SERVER.Password, ""), str_LOCATION, SW_NORMAL)
                    Case "BF2"
                        str_LOCATION = LCase(str_LOCATION)
                        ' Each intro movie found is renamed with a Quicklaunch_ prefix so the game
                        ' does not find it. The existence checks make later launches skip files
                        ' already renamed.
                        str_MOVIES_DIR = LCase(str_LOCATION) & "\mods\bf2\Movies"
                        If File.Exists(str_MOVIES_DIR & "\Dice.bik") Then
                            Rename(str_MOVIES_DIR & "\Dice.bik", str_MOVIES_DIR & "\Quicklaunch_dice.bik")
                        End If
                        If File.Exists(str_MOVIES_DIR & "\EA.bik") Then
                            Rename(str_MOVIES_DIR & "\EA.bik", str_MOVIES_DIR & "\Quicklaunch_EA.bik")
                        End If
                        If File.Exists(str_MOVIES_DIR & "\Intro.bik") Then
                            Rename(str_MOVIES_DIR & "\Intro.bik", str_MOVIES_DIR & "\Quicklaunch_Intro.bik")
                        End If
                        If File.Exists(str_MOVIES_DIR & "\Legal.bik") Then
                            Rename(str_MOVIES_DIR & "\Legal.bik", str_MOVIES_DIR & "\Quicklaunch_Legal.bik")
                        End If

                        ' This key takes the port as a separate +port option rather than ip:port.
                        api_SHELL_EXECUTE(0, Nothing, "BF2.exe", "+fullscreen 1 +joinServer " & obj_SERVER.IPAddress & " +port " & obj_SERVER.Port & IIf(obj_SERVER.Password <> "", " +password " & obj_SERVER.Password, ""), str_LOCATION, SW_NORMAL)

                    Case "DOD:SOURCE"
                        api_SHELL_EXECUTE(0, Nothing, "steam.exe", "-applaunch 300" & " +connect " & obj_SERVER.IPAddress & ":" & obj_SERVER.Port, str_LOCATION, SW_NORMAL)
                    Case "COD2"
                        ' The password here is passed through +set rather than its own option.
                        api_SHELL_EXECUTE(0, Nothing, "CoD2MP_s.exe", "+connect " & obj_SERVER.IPAddress & ":" & obj_SERVER.Port & IIf(obj_SERVER.Password <> "", " +set password " & obj_SERVER.Password, ""), str_LOCATION, SW_NORMAL)
                End Select

                ' Sends the launcher to the tray. NotifyIcon1 clicks or another instance's WM_USER
                ' bring it back.
                Me.Hide()
            End If
        Else
            MessageBox.Show("Unable to locate this game. Please get support from www.calvarexs.com.", "Game Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub
    ''' <summary>
    ''' The dialog is only closed; nothing in the list changes.
    ''' </summary>
    Private Sub AddServer_Canceled(ByRef obj_FORM As Form)
        obj_FORM.Close()
    End Sub
    ''' <summary>
    ''' Rejects a name already present, ignoring case, and returns without closing the dialog so the
    ''' user can change it. Otherwise it adds the entry, saves to disk, reloads from disk and
    ''' rebuilds the list box and tray menu. If the save fails, the reload reads the old file, so
    ''' the new entry is not kept.
    ''' </summary>
    Private Sub AddServer_Accepted(ByRef obj_FORM As Form, ByVal str_SERVER_NAME As String, ByVal str_IP As String, ByVal str_GAME_PORT As String, _
    ByVal str_GAME As String, ByVal str_PASSWORD As String, ByVal MoonServer As Boolean)
        Dim obj_SERVER As cls_SERVER

        For Each obj_SERVER In mcol_IP_LIST
            With obj_SERVER
                If UCase(.ServerName) = UCase(str_SERVER_NAME) Then
                    MessageBox.Show("Server name exists", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End With
        Next

        obj_SERVER = New cls_SERVER
        With obj_SERVER
            .ServerName = str_SERVER_NAME
            .IPAddress = str_IP
            .Port = str_GAME_PORT
            .Game = str_GAME
            .Password = str_PASSWORD
            .MoonServer = MoonServer
        End With

        ' The name is used as the key, which is why the duplicate check above must run first;
        ' otherwise Add would raise.
        mcol_IP_LIST.Add(obj_SERVER, obj_SERVER.ServerName)

        SaveFavoriteServersXML()
        ClearServers()
        LoadFavoriteServersXML()
        ' PropagateServers only appends, so the list box is cleared first to avoid duplicate rows
        ' and menu items.
        ServerList.Items.Clear()
        PropagateServers()

        ' Setting the selection raises SelectedIndexChanged, which fills the IP and port labels.
        ServerList.SelectedItem = str_SERVER_NAME

        obj_FORM.Close()

    End Sub
    ''' <summary>
    ''' The duplicate check ignores the entry being edited. For example, renaming "Alpha" to "ALPHA"
    ''' matches the Alpha entry, but the new name equals the selected item ignoring case, so it is
    ''' allowed. The old entry is then removed and the new values go through AddServer_Accepted.
    ''' </summary>
    Private Sub EditServer_Accepted(ByRef obj_FORM As Form, ByVal str_SERVER_NAME As String, ByVal str_IP As String, ByVal str_GAME_PORT As String, _
ByVal str_GAME As String, ByVal str_PASSWORD As String, ByVal MoonServer As Boolean)

        Dim obj_EXISTING_SERVER As cls_SERVER

        For Each obj_EXISTING_SERVER In mcol_IP_LIST
            With obj_EXISTING_SERVER
                If (UCase(.ServerName) = UCase(str_SERVER_NAME) And (UCase(str_SERVER_NAME) <> UCase(ServerList.SelectedItem))) Then
                    MessageBox.Show("Server name exists", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End With
        Next

        ' Removal must come before the add, or AddServer_Accepted's own duplicate check would find
        ' the old entry under an unchanged name.
        mcol_IP_LIST.Remove(ServerList.SelectedItem)

        AddServer_Accepted(obj_FORM, str_SERVER_NAME, str_IP, str_GAME_PORT, str_GAME, str_PASSWORD, MoonServer)

    End Sub
    Private Sub EditServer_Canceled(ByRef obj_FORM As Form)
        obj_FORM.Close()
    End Sub
    ''' <summary>
    ''' Every hover or leave handler on the form and panels resets all advertisement borders, so no
    ''' control stays raised once the pointer has left it.
    ''' </summary>
    Private Sub panel_LAUNCH_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles panel_LAUNCH.MouseHover
        Advertisement3dOff()
    End Sub
    ''' <summary>
    ''' Opens release.txt from the startup folder in an editor and embeds that window inside this
    ''' form. Any earlier copy is killed first so only one stays open. Any failure while starting or
    ''' embedding is ignored.
    ''' </summary>
    Private Sub lbl_VERSION_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_VERSION.Click
        Dim obj_SHELL As System.Diagnostics.ProcessStartInfo
        Try
            obj_SHELL = New System.Diagnostics.ProcessStartInfo()
            If File.Exists(Application.StartupPath & "\release.txt") Then
                If Not mobj_RELEASE_NOTES Is Nothing Then
                    Try
                        mobj_RELEASE_NOTES.Kill()
                        mobj_RELEASE_NOTES.WaitForExit(2000)
                    Catch ex As Exception
                    Finally
                        mobj_RELEASE_NOTES = Nothing
                    End Try
                End If

                obj_SHELL.WindowStyle = ProcessWindowStyle.Minimized
                obj_SHELL.FileName = "notepad.exe"
                obj_SHELL.UseShellExecute = True
                obj_SHELL.Arguments = Application.StartupPath & "\release.txt"

                mobj_RELEASE_NOTES = System.Diagnostics.Process.Start(obj_SHELL)

                ' MainWindowHandle can be zero until the new process has created its window and
                ' gone idle, so the wait comes before reparenting.
                mobj_RELEASE_NOTES.WaitForInputIdle()

                ' Once reparented, the editor window is maximized within this form's client area,
                ' not over the whole screen.
                api_SET_PARENT(mobj_RELEASE_NOTES.MainWindowHandle.ToInt32, Me.Handle.ToInt32)
                api_SHOW_WINDOW(mobj_RELEASE_NOTES.MainWindowHandle, SW_MAXIMIZE)
            Else
                MessageBox.Show("Release.txt is missing. Please visit www.calvarexs.com for version information.", "Release.txt missing", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception

        End Try
    End Sub
    Private Sub ServerList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ServerList.SelectedIndexChanged
        DisplayIP(ServerList.SelectedItem)

    End Sub


    Private Sub frm_MAIN_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        Advertisement3dOff()
    End Sub

    Private Sub frm_MAIN_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseHover
        Advertisement3dOff()
    End Sub

    ''' <summary>
    ''' Enforces a single instance: if another process with this name exists, the running copy is
    ''' told to restore itself and this one exits. Otherwise it loads the favourites, builds the
    ''' list and tray menu, applies the /INITIALIZE argument, reads the registry and fetches the
    ''' news.
    ''' </summary>
    Private Sub frm_MAIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim int_INDEX As Integer
        Dim int_HANDLE As Integer
        Dim obj_WINDOW_PROCESS As IntPtr
        Dim str_COMMAND_LINE As String = Command()
        Dim obj_PROCESSES() As Process
        Dim obj_API As api_ENUM_WIND_PROC

        ' Counts processes by name, so any two copies of the same executable name are treated as
        ' one application.
        If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1 Then
            obj_PROCESSES = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)
            For int_INDEX = 0 To UBound(obj_PROCESSES)
                int_HANDLE = Process.GetCurrentProcess.Handle.ToInt32
                obj_WINDOW_PROCESS = obj_PROCESSES(int_INDEX).Handle
                If (obj_WINDOW_PROCESS.ToInt32 <> int_HANDLE) Then
                    ' The first other process found triggers the window enumeration; End below
                    ' stops the loop after that one.
                    obj_API = New api_ENUM_WIND_PROC(AddressOf Me.EnumWinds)
                    api_ENUM_WINDOWS(obj_API, IntPtr.Zero)

                    ' The tray icon is hidden before End, because End terminates without the
                    ' normal form teardown that would remove it.
                    NotifyIcon1.Visible = False
                    End
                End If
            Next int_INDEX
        End If

        ' ServerList is still empty here, so no Items.Clear is needed before PropagateServers.
        LoadFavoriteServersXML()
        PropagateServers()
        NotifyIcon1.Visible = True

        ' Stays hidden until tmr_UPDATE_Tick sets its visibility from mbln_NEW_VERSION.
        btn_UPGRADE.Visible = False

        If ServerList.Items.Count > 0 Then
            ServerList.SelectedIndex = 0
        End If

        ' The whole argument string must equal /INITIALIZE, ignoring case; any other text,
        ' including extra arguments, opens the window normally.
        Select Case UCase(str_COMMAND_LINE)
            Case "/INITIALIZE"
                Me.WindowState = FormWindowState.Minimized

            Case Else
                Me.WindowState = FormWindowState.Normal
        End Select

        GetRegistryInfo()
        ' Runs synchronously during Load. On failure GetMoonNews uses its built-in items, so the
        ' marquee is never left without text from this call.
        GetMoonNews()
        ScrollingMarque1.MarqueeText = mstr_NEWS_ITEMS

        ' Only "1.0" and "1.3" set the radio buttons; any other stored version leaves them as the
        ' designer set them.
        If Not mobj_COD2_VERSION Is Nothing Then
            Select Case mobj_COD2_VERSION
                Case "1.0"
                    rdo_VERSION_1_3.Checked = False
                    rdo_VERSION_1_0.Checked = True
                Case "1.3"
                    rdo_VERSION_1_0.Checked = False
                    rdo_VERSION_1_3.Checked = True
            End Select

        End If

    End Sub
    Private Sub pic_ACTIVISION_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_ACTIVISION.Click
        ' Process.Start hands the site name to the shell, which opens it with the default handler.
        Process.Start("www.activision.com")
        Advertisement3dOff()
    End Sub
    Private Sub pic_INFINITYWARD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_INFINITYWARD.Click
        Process.Start("www.iwnation.com")
        Advertisement3dOff()
    End Sub
    Private Sub NotifyIcon1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotifyIcon1.Click
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        Me.Activate()
    End Sub
    Private Sub NotifyIcon1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        Me.Activate()
    End Sub
    ''' <summary>
    ''' Every close request is cancelled and the window only hides. The process ends only through
    ''' the tray Exit item, WM_QUERYENDSESSION, a second instance at startup or an upgrade.
    ''' </summary>
    Private Sub frm_MAIN_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Me.Visible = False
        e.Cancel = True
    End Sub
    Private Sub ServerList_SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DisplayIP(ServerList.SelectedItem)
    End Sub
    Private Sub btn_ADD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ADD.Click
        Dim obj_ADD As AddServer
        ' Nothing means a blank dialog. The Accepted and Canceled events call back into this form
        ' while the modal dialog is open.
        obj_ADD = New AddServer(Nothing)
        obj_ADD.Text = "Add Server"
        AddHandler obj_ADD.Accepted, AddressOf AddServer_Accepted
        AddHandler obj_ADD.Canceled, AddressOf AddServer_Canceled
        obj_ADD.ShowDialog(Me)
    End Sub
    Private Sub btn_EDIT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_EDIT.Click
        Dim obj_EDIT As AddServer

        ' An empty selection compares equal to "", so the dialog opens only when a server is
        ' selected, and the collection lookup by name cannot miss.
        If ServerList.SelectedItem <> "" Then
            obj_EDIT = New AddServer(mcol_IP_LIST.Item(ServerList.SelectedItem))
            obj_EDIT.Text = "Edit Server"
            AddHandler obj_EDIT.Accepted, AddressOf EditServer_Accepted
            AddHandler obj_EDIT.Canceled, AddressOf EditServer_Canceled
            obj_EDIT.ShowDialog(Me)
        End If
    End Sub
    ''' <summary>
    ''' Remembers the selected position, removes the matching entry, then saves, reloads and
    ''' rebuilds. It reselects the same position or the new last one. For example, deleting the
    ''' third of three servers leaves two, and index 2 is past the end, so index 1 is selected.
    ''' </summary>
    Private Sub btn_DELETE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DELETE.Click
        Dim obj_SERVER As cls_SERVER
        Dim int_INDEX As Integer

        int_INDEX = ServerList.SelectedIndex

        For Each obj_SERVER In mcol_IP_LIST
            If UCase(obj_SERVER.ServerName) = UCase(ServerList.SelectedItem) Then
                mcol_IP_LIST.Remove(obj_SERVER.ServerName)
                ' The loop stops right after Remove so enumeration does not continue over the
                ' changed collection.
                Exit For
            End If
        Next
        mobj_CONTEXT_MENU = New ContextMenu
        ServerList.Items.Clear()
        ServerList.Text = ""
        ' An empty collection makes SaveFavoriteServersXML delete the file, so the reload below
        ' then finds nothing.
        SaveFavoriteServersXML()
        ClearServers()

        lbl_IP.Text = ""

        LoadFavoriteServersXML()
        PropagateServers()

        If ServerList.Items.Count - 1 >= 0 Then
            If int_INDEX <= ServerList.Items.Count - 1 Then
                ServerList.SelectedIndex = int_INDEX
            Else
                ServerList.SelectedIndex = ServerList.Items.Count - 1
            End If
        End If

    End Sub
    ''' <summary>
    ''' The button's caption decides its role. EnableControls switches it between &amp;Launch and
    ''' &amp;Cancel, so one button both starts and cancels the countdown.
    ''' </summary>
    Private Sub btn_LAUNCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_LAUNCH.Click
        Dim str_BUTTON_TEXT As String

        str_BUTTON_TEXT = UCase(btn_LAUNCH.Text)

        Select Case str_BUTTON_TEXT
            Case "&LAUNCH"
                If ServerList.SelectedItem <> "" Then
                    mint_TIMER_COUNT = 0
                    LaunchState(5, True)
                    tmr_LAUNCH.Enabled = True
                    ' Passing False switches the caption to &Cancel and keeps the button enabled
                    ' while everything else is disabled.
                    EnableControls(False, False)
                End If


            Case "&CANCEL"
                mint_TIMER_COUNT = 0
                LaunchState(0, False)
                tmr_LAUNCH.Enabled = False
                EnableControls(True, False)

        End Select

    End Sub
    ''' <summary>
    ''' End terminates without going through Closing, which would otherwise cancel the exit.
    ''' </summary>
    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        Me.Visible = False
        NotifyIcon1.Visible = False
        End
    End Sub
    ''' <summary>
    ''' Tray-menu item for a server. It brings the form forward, selects the server named by the
    ''' item's text and starts the same countdown as btn_LAUNCH.
    ''' </summary>
    Private Sub Menu_Item_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Show()
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If
        Me.Activate()
        ' Late-bound access to the sender's text; the item text equals the list entry because
        ' PropagateServers builds the menu from the list box.
        ServerList.SelectedItem = sender.text
        EnableControls(False, False)

        If ServerList.SelectedItem <> "" Then
            mint_TIMER_COUNT = 0
            LaunchState(5, True)
            tmr_LAUNCH.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Manual refresh: passing True makes GetMoonServers report a network failure. The merged list
    ''' is then saved, reloaded and shown again, with the first entry selected.
    ''' </summary>
    Private Sub UpdateMoonServers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateMoonServers.Click
        GetMoonServers(True)
        PropagateServers()


        SaveFavoriteServersXML()
        ClearServers()
        LoadFavoriteServersXML()
        ServerList.Items.Clear()
        PropagateServers()

        If ServerList.Items.Count > 0 Then
            ServerList.SelectedIndex = 0
        End If


    End Sub
    ''' <summary>
    ''' Each tick shows 5 minus the tick count, so ticks 1 to 5 show 4, 3, 2, 1 and 0. On tick 6 it
    ''' launches, and ShellServer's LaunchState(0, False) hides the counter. Any error in a tick,
    ''' including the launch, is shown in a message box.
    ''' </summary>
    Private Sub tmr_LAUNCH_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_LAUNCH.Tick
        Try
            ' The release-notes window is closed on every tick so it is not left embedded in the
            ' form when the game starts.
            If Not mobj_RELEASE_NOTES Is Nothing Then
                Try
                    mobj_RELEASE_NOTES.Kill()
                    mobj_RELEASE_NOTES.WaitForExit(1000)
                Catch ex As Exception
                Finally
                    mobj_RELEASE_NOTES = Nothing
                End Try
            End If

            mint_TIMER_COUNT += 1
            If mint_TIMER_COUNT >= 6 Then
                LaunchState(5 - mint_TIMER_COUNT, True)
                mint_TIMER_COUNT = 0

                tmr_LAUNCH.Enabled = False

                ' The lookup is by the selected name; if that entry no longer exists, the Catch
                ' below shows the error.
                ShellServer(mcol_IP_LIST.Item(ServerList.SelectedItem))

                EnableControls(True, False)

            Else
                EnableControls(False, False)

                LaunchState(5 - mint_TIMER_COUNT, True)
            End If
        Catch obj_EX As Exception
            MessageBox.Show(Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
    Private Sub tmr_UPDATE_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_UPDATE.Tick

        ' Static, so the count survives between ticks. Each tick refreshes the upgrade button, and
        ' every 3600th tick refreshes the downloaded servers.
        Static lng_SECONDS As Long


        lng_SECONDS += 1

        With btn_UPGRADE
            .Text = mstr_NEW_VERSION & " Available" & vbCrLf & "Click Me to Upgrade"
            .Visible = mbln_NEW_VERSION
        End With

        If lng_SECONDS >= 3600 Then
            lng_SECONDS = 0

            GetMoonServers()


            ' An empty collection after the merge skips the save, so the favourites file is not
            ' deleted.
            If mcol_IP_LIST.Count > 0 Then
                PropagateServers()

                SaveFavoriteServersXML()
                ClearServers()
                LoadFavoriteServersXML()
                ServerList.Items.Clear()
                PropagateServers()

                If ServerList.Items.Count > 0 Then
                    ServerList.SelectedIndex = 0
                End If

            End If
        End If


    End Sub
    ''' <summary>
    ''' One-shot: the timer disables itself first so the network fetch runs once, after the form is
    ''' up.
    ''' </summary>
    Private Sub tmr_LOAD_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_LOAD.Tick
        tmr_LOAD.Enabled = False

        GetMoonServers()
        GetMoonNews()

        If mcol_IP_LIST.Count > 0 Then

            PropagateServers()

            SaveFavoriteServersXML()
            ClearServers()
            LoadFavoriteServersXML()
            ServerList.Items.Clear()
            PropagateServers()

            If ServerList.Items.Count > 0 Then
                ServerList.SelectedIndex = 0
            End If

        End If


    End Sub
    Private Sub lbl_VERSION_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_VERSION.MouseLeave
        Advertisement3dOff()
    End Sub
    Private Sub lbl_VERSION_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_VERSION.MouseEnter
        ' All borders are cleared before this one is raised, so only one control looks raised at a
        ' time.
        Advertisement3dOff()
        Advertisement3D(lbl_VERSION)
    End Sub
    Private Sub lbl_VERSION_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_VERSION.MouseHover
        Advertisement3D(lbl_VERSION)

    End Sub
    Private Sub panel_ADVERTISEMENTS_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles panel_ADVERTISEMENTS.MouseLeave
        Advertisement3dOff()
    End Sub
    Private Sub pic_DATEIT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_DATEIT.Click
        Process.Start("www.obsatro.com")
        Advertisement3dOff()
    End Sub
    Private Sub pic_WOLF_SERVERS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Process.Start("www.wolfservers.com")
        Advertisement3dOff()
    End Sub

    Private Sub pic_PAYPAL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_PAYPAL.Click
        Process.Start("www.calvarexs.com/payments.htm")
        Advertisement3dOff()
    End Sub
    Private Sub pic_DATEIT_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_DATEIT.MouseEnter
        Advertisement3dOff()
        Advertisement3D(pic_DATEIT)
    End Sub
    Private Sub pic_CALVAREXS_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_CALVAREXS.MouseEnter
        Advertisement3dOff()
        Advertisement3D(pic_CALVAREXS)
    End Sub
    Private Sub pic_PAYPAL_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_PAYPAL.MouseEnter
        Advertisement3dOff()
        Advertisement3D(pic_PAYPAL)
    End Sub
    Private Sub pic_PAYPAL_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_PAYPAL.MouseHover
        Advertisement3D(pic_PAYPAL)
    End Sub
    Private Sub pic_DATEIT_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_DATEIT.MouseHover
        Advertisement3D(pic_DATEIT)
    End Sub
    Private Sub pic_INFINITYWARD_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_INFINITYWARD.MouseHover
        Advertisement3D(pic_INFINITYWARD)
    End Sub
    Private Sub pic_CALVAREXS_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_CALVAREXS.MouseHover
        Advertisement3D(pic_CALVAREXS)
    End Sub
    Private Sub pic_ACTIVISION_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_ACTIVISION.MouseHover
        Advertisement3D(pic_ACTIVISION)
    End Sub
    Private Sub pic_DATEIT_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_DATEIT.MouseLeave
        Advertisement3dOff()
    End Sub
    Private Sub pic_INFINITYWARD_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_INFINITYWARD.MouseLeave
        Advertisement3dOff()
    End Sub
    Private Sub pic_ACTIVISION_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_ACTIVISION.MouseLeave
        Advertisement3dOff()
    End Sub
    Private Sub pic_PAYPAL_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_PAYPAL.MouseLeave
        Advertisement3dOff()
    End Sub
    Private Sub pic_CALVAREXS_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_CALVAREXS.MouseLeave
        Advertisement3dOff()
    End Sub
    Private Sub pic_CALVAREXS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_CALVAREXS.Click
        Process.Start("www.calvarexs.com")
        Advertisement3dOff()
    End Sub
    ''' <summary>
    ''' BorderStyle is not on Control, so the type is tested and cast; any control that is neither a
    ''' PictureBox nor a Label is left unchanged.
    ''' </summary>
    Private Sub Advertisement3D(ByRef obj_CONTROL As Control)

        If TypeOf obj_CONTROL Is PictureBox Then
            With CType(obj_CONTROL, PictureBox)
                .BorderStyle = BorderStyle.Fixed3D
                .Refresh()
            End With
        Else
            If TypeOf obj_CONTROL Is Label Then
                With CType(obj_CONTROL, Label)
                    .BorderStyle = BorderStyle.Fixed3D
                    .Refresh()
                End With
            End If
        End If

    End Sub
    ''' <summary>
    ''' Resets the six controls that Advertisement3D can raise; a new advertised control must be
    ''' added here too.
    ''' </summary>
    Private Sub Advertisement3dOff()
        With lbl_VERSION
            .BorderStyle = BorderStyle.None
            .Refresh()
        End With

        With pic_DATEIT
            .BorderStyle = BorderStyle.None
            .Refresh()
        End With

        With pic_PAYPAL
            .BorderStyle = BorderStyle.None
            .Refresh()
        End With

        With pic_CALVAREXS
            .BorderStyle = BorderStyle.None
            .Refresh()
        End With

        With pic_ACTIVISION
            .BorderStyle = BorderStyle.None
            .Refresh()
        End With

        With pic_INFINITYWARD
            .BorderStyle = BorderStyle.None
            .Refresh()
        End With


    End Sub

    Private Sub pic_EA_GAMES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Process.Start("www.EA.com")
        Advertisement3dOff()
    End Sub

    Private Sub pic_INFINITYWARD_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_INFINITYWARD.MouseEnter
        Advertisement3dOff()
        Advertisement3D(pic_INFINITYWARD)
    End Sub

    Private Sub pic_EA_GAMES_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Advertisement3dOff()
    End Sub

    ''' <summary>
    ''' Finds the entry by name, ignoring case, and shows its IP and port. A name with no match
    ''' leaves the labels as they were.
    ''' </summary>
    Private Sub DisplayIP(ByVal str_SERVER_NAME As String)
        Dim obj_SERVER As cls_SERVER

        For Each obj_SERVER In mcol_IP_LIST
            With obj_SERVER
                If UCase(.ServerName) = UCase(str_SERVER_NAME) Then
                    lbl_IP.Text = .IPAddress
                    lbl_PORT.Text = .Port
                    Select Case .Game
                        Case "BF1942"
                        Case "DESERTCOMBAT"
                        Case "CS:SOURCE"
                        Case "HL2DM"
                        Case "DOD:SOURCE"
                        Case "BF2"
                        Case "COD2"
                    End Select
                End If
            End With
        Next

    End Sub
    ''' <summary>
    ''' With bln_INCLUDE_CANCEL False, the launch button stays enabled and its caption shows the
    ''' action not in progress: True gives &amp;Launch and False gives &amp;Cancel. With True it is
    ''' only enabled or disabled.
    ''' </summary>
    Private Sub EnableControls(ByVal bln_STATE As Boolean, Optional ByVal bln_INCLUDE_CANCEL As Boolean = False)
        If Not bln_INCLUDE_CANCEL Then
            btn_LAUNCH.Text = IIf(bln_STATE, "&Launch", "&Cancel")
            btn_LAUNCH.Enabled = True
        Else
            btn_LAUNCH.Enabled = bln_STATE
        End If
        ServerList.Enabled = bln_STATE

        btn_ADD.Enabled = bln_STATE
        btn_EDIT.Enabled = bln_STATE
        btn_DELETE.Enabled = bln_STATE


        btn_UPGRADE.Enabled = bln_STATE

    End Sub
    Private Sub LaunchState(ByVal int_NUMBER As Integer, ByVal bln_STATE As Boolean)
        ' The integer is converted to text implicitly; tmr_LAUNCH_Tick passes -1 just before
        ' ShellServer hides the label.
        lbl_COUNT_DOWN.Text = int_NUMBER
        lbl_COUNT_DOWN.Visible = bln_STATE
        lbl_LAUNCHING.Visible = bln_STATE

    End Sub

    ''' <summary>
    ''' Returns the install folder for a game key, or "Missing" for an unknown key or any failure. A
    ''' missing registry key leaves the key variable Nothing, so GetValue raises and the Catch
    ''' returns "Missing". Finally closes whatever key was opened.
    ''' </summary>
    Private Function GameLocation(ByVal str_GAME As String) As String
        Dim obj_REGISTRY_KEY As RegistryKey
        Dim str_LOCATION As String


        Try
            Select Case str_GAME
                Case "CS:SOURCE", "HL2DM", "DOD:SOURCE"
                    obj_REGISTRY_KEY = Registry.CurrentUser.OpenSubKey("SOFTWARE\Valve\Steam", True)

                    ' The stored value is the executable's path, not its folder. For example,
                    ' c:/a/b/steam.exe becomes C:\A\B after the slashes are flipped, the text is
                    ' upper-cased and the file name is cut off.
                    str_LOCATION = obj_REGISTRY_KEY.GetValue("SteamExe", "Missing")
                    str_LOCATION = str_LOCATION.Replace("/", "\")
                    ' Upper-casing first lets the case-sensitive Replace below match the file name
                    ' whatever its case.
                    str_LOCATION = UCase(str_LOCATION)
                    str_LOCATION = str_LOCATION.Replace("\STEAM.EXE", "")
                    Return str_LOCATION

                Case "BF1942", "DESERTCOMBAT"
                    obj_REGISTRY_KEY = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\BF1942.exe", True)
                    ' This value already holds a folder, so it is returned unchanged.
                    Return obj_REGISTRY_KEY.GetValue("Path", "Missing")

                Case "BF2"
                    obj_REGISTRY_KEY = Registry.LocalMachine.OpenSubKey("SOFTWARE\Electronic Arts\EA Games\Battlefield 2", True)

                    str_LOCATION = obj_REGISTRY_KEY.GetValue("InstallDir", "Missing")
                    Return str_LOCATION

                Case "COD2"
                    obj_REGISTRY_KEY = Registry.LocalMachine.OpenSubKey("SOFTWARE\Activision\Call of Duty 2", True)

                    str_LOCATION = obj_REGISTRY_KEY.GetValue("InstallPath", "Missing")
                    ' A trailing backslash is dropped so this key's folder has the same form as
                    ' the others.
                    str_LOCATION = str_LOCATION.TrimEnd("\")
                    Return str_LOCATION

            End Select
            Return "Missing"

        Catch obj_EXCEPTION As Exception
            Return "Missing"

        Finally
            If Not obj_REGISTRY_KEY Is Nothing Then
                obj_REGISTRY_KEY.Close()
            End If
            obj_REGISTRY_KEY = Nothing

        End Try

    End Function
    ''' <summary>
    ''' Returns the name of the first entry whose IP matches exactly, or Nothing when none does,
    ''' since the function falls off its end.
    ''' </summary>
    Private Function GetServerNameFromIP(ByVal str_IP As String) As String
        Dim obj_SERVER As cls_SERVER

        For Each obj_SERVER In mcol_IP_LIST
            If obj_SERVER.IPAddress = str_IP Then
                Return obj_SERVER.ServerName
            End If
        Next
    End Function
    ''' <summary>
    ''' Count is read once when the loop starts, and each Remove(1) moves the rest down; three
    ''' entries means three removals of index 1.
    ''' </summary>
    Private Sub ClearServers()
        Dim int_COUNT As Integer

        For int_COUNT = 1 To mcol_IP_LIST.Count
            mcol_IP_LIST.Remove(1)
        Next

    End Sub

    ''' <summary>
    ''' Appends every name to the list box in collection order without clearing it, then builds a
    ''' new tray menu from the list box. The menu has one item per name, then a separator, the
    ''' refresh item, a separator and Exit.
    ''' </summary>
    Private Sub PropagateServers()
        Dim int_COUNT As Integer
        Dim obj_SERVER As cls_SERVER

        For int_COUNT = 1 To mcol_IP_LIST.Count
            obj_SERVER = mcol_IP_LIST.Item(int_COUNT)
            With obj_SERVER
                ServerList.Items.Add(.ServerName)
            End With
        Next

        mobj_CONTEXT_MENU = New ContextMenu

        For int_COUNT = 0 To ServerList.Items.Count - 1
            mobj_CONNECT_MENU_ITEM = New MenuItem()
            mobj_CONTEXT_MENU.MenuItems.Add(mobj_CONNECT_MENU_ITEM)
            mobj_CONNECT_MENU_ITEM.Text = ServerList.Items.Item(int_COUNT)
            ' Every server item shares Menu_Item_Click, which tells them apart by their text.
            AddHandler mobj_CONNECT_MENU_ITEM.Click, AddressOf Me.Menu_Item_Click
        Next

        mobj_SEPARATOR1.Text = "-"
        mobj_CONTEXT_MENU.MenuItems.Add(mobj_SEPARATOR1)

        ' Because these fields are WithEvents, assigning a new MenuItem moves their Handles
        ' subscriptions to the new item, so only the latest menu's refresh and Exit items respond.
        UpdateMoonServers = New MenuItem
        mobj_CONTEXT_MENU.MenuItems.Add(UpdateMoonServers)
        UpdateMoonServers.Text = "Update Moon Servers"

        mobj_SEPARATOR2.Text = "-"
        mobj_CONTEXT_MENU.MenuItems.Add(mobj_SEPARATOR2)

        ExitMenuItem = New MenuItem
        mobj_CONTEXT_MENU.MenuItems.Add(ExitMenuItem)
        ExitMenuItem.Text = "Exit"

        NotifyIcon1.ContextMenu = mobj_CONTEXT_MENU
    End Sub
    ''' <summary>
    ''' Writes every entry to FavoriteServers.xml, or deletes the file when the collection is empty.
    ''' Errors are reported in a message box and leave the previous file as it was.
    ''' </summary>
    Private Sub SaveFavoriteServersXML()
        Dim obj_XML As XmlTextWriter
        Dim obj_SERVER As cls_SERVER
        Dim str_DIRECTORY As String
        Dim int_COUNT As Integer

        Try
            str_DIRECTORY = Application.StartupPath

            If mcol_IP_LIST.Count > 0 Then

                ' The list goes into a new file first, so that the old one stays until the new one is whole.
                obj_XML = New XmlTextWriter(str_DIRECTORY & "\FavoriteServers.xml.new", Nothing)

                With obj_XML

                    .Indentation = 4
                    .IndentChar = " "c
                    .Formatting = Formatting.Indented

                    .WriteStartDocument()

                    .WriteComment("Favorite Server List")
                    .WriteStartElement("FavoriteServers")

                    For int_COUNT = 1 To mcol_IP_LIST.Count
                        obj_SERVER = CType(mcol_IP_LIST.Item(int_COUNT), cls_SERVER)

                        .WriteStartElement("SERVER")
                        ' An empty name is stored as a single space, so the attribute always has
                        ' text.
                        .WriteAttributeString("SERVERNAME", IIf(obj_SERVER.ServerName <> "", obj_SERVER.ServerName, " "))

                        ' LoadFavoriteServersXML and GetMoonServers read these children by
                        ' position with ReadElementString, so this order must stay in step with
                        ' theirs.
                        .WriteElementString("GAME", obj_SERVER.Game)
                        .WriteElementString("IPADDRESS", obj_SERVER.IPAddress)
                        .WriteElementString("PORT", obj_SERVER.Port)
                        .WriteElementString("PASSWORD", obj_SERVER.Password)
                        .WriteElementString("USERNAME", obj_SERVER.UserName)
                        .WriteElementString("USERPASSWORD", obj_SERVER.UserPassword)
                        ' The Boolean is written as its text form; the loader's CBool turns that
                        ' back into the value.
                        .WriteElementString("MOONSERVER", obj_SERVER.MoonServer)
                        .WriteEndElement()
                    Next

                    .WriteEndElement()
                    .WriteEndDocument()
                    obj_XML.Flush()
                    obj_XML.Close()
                End With

                ' Dir returns an empty string when the file is absent, so Kill runs only on an
                ' existing file.
                If Dir(str_DIRECTORY & "\FavoriteServers.xml") <> "" Then
                    Kill(str_DIRECTORY & "\FavoriteServers.xml")
                End If
                Rename(str_DIRECTORY & "\FavoriteServers.xml.new", str_DIRECTORY & "\FavoriteServers.xml")

            Else
                If Dir(str_DIRECTORY & "\FavoriteServers.xml") <> "" Then
                    Kill(str_DIRECTORY & "\FavoriteServers.xml")
                End If
            End If

        Catch obj_EX As Exception
            MessageBox.Show("Error saving FavoriteServers.xml" & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            If Not obj_XML Is Nothing Then
                ' A write that failed fails again here; the Catch above has had it.
                Try
                    obj_XML.Close()
                Catch obj_CLOSE_EX As Exception
                End Try
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Empties the collection and rebuilds it from FavoriteServers.xml. A missing file leaves it
    ''' empty. A malformed entry or duplicate name stops loading with a message, and the entries
    ''' read before it are kept.
    ''' </summary>
    Private Function LoadFavoriteServersXML() As String
        Dim str_DIRECTORY As String
        Dim obj_XML As XmlTextReader
        Dim obj_SERVER As cls_SERVER

        Try

            str_DIRECTORY = Application.StartupPath
            mobj_CONTEXT_MENU = New ContextMenu

            ClearServers()

            If File.Exists(str_DIRECTORY & "\FavoriteServers.xml") Then

                obj_XML = New XmlTextReader(str_DIRECTORY & "\FavoriteServers.xml")
                Dim str_TREE_ROOT As String

                With obj_XML
                    ' With no resolver, external references in the file are not fetched.
                    .XmlResolver = Nothing
                    .WhitespaceHandling = WhitespaceHandling.None

                    Do While .Read()
                        Select Case .NodeType
                            Case XmlNodeType.Element
                                str_TREE_ROOT = UCase(.Name)
                                Select Case str_TREE_ROOT
                                    Case "SERVER"

                                        ' After the SERVERNAME attribute is found, Read moves from
                                        ' the attribute past the element start to its first child.
                                        ' The next MoveToNextAttribute on that child fails and
                                        ' ends the loop, leaving the reader on GAME.
                                        Do While .MoveToNextAttribute
                                            Select Case UCase(.Name)
                                                Case "SERVERNAME"
                                                    obj_SERVER = New cls_SERVER
                                                    obj_SERVER.ServerName = .Value
                                                    .Read()

                                            End Select
                                        Loop

                                        ' Each ReadElementString checks the element name, reads
                                        ' its text and moves to the next sibling; a missing or
                                        ' out-of-order child raises and ends the load.
                                        obj_SERVER.Game = .ReadElementString("GAME")
                                        obj_SERVER.IPAddress = .ReadElementString("IPADDRESS")
                                        obj_SERVER.Port = .ReadElementString("PORT")
                                        obj_SERVER.Password = .ReadElementString("PASSWORD")
                                        obj_SERVER.UserName = .ReadElementString("USERNAME")
                                        obj_SERVER.UserPassword = .ReadElementString("USERPASSWORD")
                                        obj_SERVER.MoonServer = CBool(.ReadElementString("MOONSERVER"))

                                        ' Adding by name raises if the file holds two entries
                                        ' whose names differ only in case.
                                        mcol_IP_LIST.Add(obj_SERVER, obj_SERVER.ServerName)



                                End Select
                        End Select
                    Loop
                End With
            End If

        Catch obj_EX As Exception
            MessageBox.Show("Error reading FavoriteServers.xml" & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            If Not obj_XML Is Nothing Then
                obj_XML.Close()
            End If

        End Try


    End Function
    ''' <summary>
    ''' Rebuilds the marquee string from the cached xnews.xml written by WriteMoonNews. Any read
    ''' error is ignored and keeps whatever text was built before it.
    ''' </summary>
    Private Sub GetMoonNewsLocal()

        Dim obj_XML As XmlTextReader
        Dim str_DIRECTORY As String

        Try

            str_DIRECTORY = Application.StartupPath
            mstr_NEWS_ITEMS = ""

            obj_XML = New XmlTextReader(str_DIRECTORY & "\xnews.xml")

            With obj_XML
                .XmlResolver = Nothing
                .WhitespaceHandling = WhitespaceHandling.None
                Dim str_TREE_ROOT As String

                Do While .Read()
                    Select Case .NodeType
                        Case XmlNodeType.Element
                            str_TREE_ROOT = UCase(.Name)
                            Select Case str_TREE_ROOT
                                Case "NEWSITEM"

                                    Do While .MoveToNextAttribute
                                        Select Case UCase(.Name)
                                            Case "NEWS"
                                                ' Every item is preceded by four spaces, a diamond
                                                ' and four spaces; two items A and B give "    ♦
                                                ' A    ♦    B".
                                                mstr_NEWS_ITEMS &= "    " & "♦" & "    " & .Value
                                                .Read()
                                        End Select
                                    Loop
                            End Select
                    End Select
                Loop
            End With

        Catch obj_EX As Exception

        End Try



    End Sub

    ''' <summary>
    ''' Reads the news feed from the network into both the marquee string and a 1-based array, then
    ''' caches the array with WriteMoonNews. On any failure it uses two built-in items and caches
    ''' those instead.
    ''' </summary>
    Private Sub GetMoonNews(Optional ByVal bln_FROM_MENU_CLICK As Boolean = False)
        Dim obj_XML As XmlTextReader
        ' Slot 0 is never filled; WriteMoonNews reads from index 1, and an upper bound of 0 means
        ' no items.
        Dim str_LIST(0) As String

        Try

            mstr_NEWS_ITEMS = ""

            obj_XML = New XmlTextReader("http://www.calvarexs.com/moonlauncher/patchswitchernews.xml")

            With obj_XML

                .XmlResolver = Nothing
                .WhitespaceHandling = WhitespaceHandling.None
                Dim str_TREE_ROOT As String

                Do While .Read()
                    Select Case .NodeType
                        Case XmlNodeType.Element
                            str_TREE_ROOT = UCase(.Name)
                            Select Case str_TREE_ROOT

                                Case "NEWSITEM"

                                    Do While .MoveToNextAttribute
                                        Select Case UCase(.Name)
                                            Case "NEWS"
                                                ' The array grows by one per item, so after two
                                                ' items the upper bound is 2 and the items sit at 1
                                                ' and 2.
                                                ReDim Preserve str_LIST(UBound(str_LIST) + 1)
                                                str_LIST(UBound(str_LIST)) = .Value
                                                mstr_NEWS_ITEMS &= "    " & "♦" & "    " & .Value
                                                .Read()
                                        End Select
                                    Loop
                            End Select
                    End Select
                Loop
            End With

            ' Called even when no items were found, which makes WriteMoonNews delete the cached
            ' file.
            WriteMoonNews(str_LIST)

        Catch obj_EX As Exception

            ' Size 2 leaves index 0 empty to match the 1-based layout WriteMoonNews expects.
            Dim SomeNews(2) As String
            SomeNews(1) = "Join Calvarexs v1.3 w/stats. Our servers have in-game, persistent stats tracking that you can access with chat commands."
            SomeNews(2) = "Please visit us at www.calvarexs.com...3500+ members and growing"

            ' Unlike the downloaded news, this fallback string does not start with the separator.
            mstr_NEWS_ITEMS = SomeNews(1) & "    " & "♦" & "    " & SomeNews(2)
            WriteMoonNews(SomeNews)

        Finally
            If Not obj_XML Is Nothing Then
                obj_XML.Close()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Caches news items 1 onward as NEWSITEM elements in xnews.xml, or deletes the file when there
    ''' are none. Any error is ignored.
    ''' </summary>
    Private Sub WriteMoonNews(ByVal str_LIST As String())

        Dim obj_XML As XmlTextWriter
        Dim int_COUNT As Integer
        Dim str_DIRECTORY As String

        Try

            str_DIRECTORY = Application.StartupPath

            If UBound(str_LIST) > 0 Then

                If Dir(str_DIRECTORY & "\xnews.xml") <> "" Then
                    Kill(str_DIRECTORY & "\xnews.xml")
                End If

                obj_XML = New XmlTextWriter(str_DIRECTORY & "\xnews.xml", Nothing)

                With obj_XML

                    .Indentation = 4
                    .IndentChar = " "c
                    .Formatting = Formatting.Indented

                    .WriteStartDocument()

                    .WriteComment("Calvarexs News")
                    .WriteStartElement("NEWSLIST")

                    For int_COUNT = 1 To UBound(str_LIST)

                        .WriteStartElement("NEWSITEM")
                        .WriteAttributeString("NEWS", str_LIST(int_COUNT))
                        .WriteEndElement()
                    Next


                    .WriteEndElement()
                    .WriteEndDocument()
                    obj_XML.Flush()
                    obj_XML.Close()
                End With
            Else
                If Dir(str_DIRECTORY & "\xnews.xml") <> "" Then
                    Kill(str_DIRECTORY & "\xnews.xml")
                End If
            End If

        Catch obj_EX As Exception

        Finally
            If Not obj_XML Is Nothing Then
                ' A write that failed fails again here; the Catch above has had it.
                Try
                    obj_XML.Close()
                Catch obj_CLOSE_EX As Exception
                End Try
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Downloads the server list and the current version. Local entries flagged MoonServer are then
    ''' updated from it: their user name and passwords carry over, and entries no longer listed are
    ''' removed. A network or parse failure changes nothing and is reported only when
    ''' bln_FROM_MENU_CLICK is True.
    ''' </summary>
    Private Sub GetMoonServers(Optional ByVal bln_FROM_MENU_CLICK As Boolean = False)
        Dim obj_XML As XmlTextReader
        Dim str_DIRECTORY As String
        Dim obj_SERVER As cls_SERVER
        Dim obj_MOON_SERVER_COPY As cls_SERVER
        Dim obj_MOON_SERVER As cls_SERVER
        Dim obj_MOON_NEW_SERVERS As Collection

        Dim lng_COUNT As Long
        Dim str_VERSION() As String
        Dim str_VERSION_TEMP As String
        Dim obj_VERSION_XML As System.Version
        Dim obj_VERSION_RUNNING As System.Version

        Try
            str_DIRECTORY = Application.StartupPath

            obj_MOON_NEW_SERVERS = New Collection

            mobj_CONTEXT_MENU = New ContextMenu

            obj_XML = New XmlTextReader("http://www.calvarexs.com/moonlauncher/patchswitchservers.xml")

            With obj_XML

                .XmlResolver = Nothing
                .WhitespaceHandling = WhitespaceHandling.None
                Dim str_TREE_ROOT As String

                Do While .Read()
                    Select Case .NodeType
                        Case XmlNodeType.Element
                            str_TREE_ROOT = UCase(.Name)
                            Select Case str_TREE_ROOT
                                Case "SERVER"

                                    Do While .MoveToNextAttribute
                                        Select Case UCase(.Name)
                                            Case "SERVERNAME"
                                                obj_SERVER = New cls_SERVER
                                                obj_SERVER.ServerName = .Value
                                                .Read()
                                        End Select
                                    Loop

                                    obj_SERVER.Game = .ReadElementString("GAME")
                                    obj_SERVER.IPAddress = .ReadElementString("IPADDRESS")
                                    obj_SERVER.Port = .ReadElementString("PORT")
                                    obj_SERVER.Password = .ReadElementString("PASSWORD")
                                    obj_SERVER.UserName = .ReadElementString("USERNAME")
                                    obj_SERVER.UserPassword = .ReadElementString("USERPASSWORD")
                                    obj_SERVER.MoonServer = CBool(.ReadElementString("MOONSERVER"))

                                    obj_MOON_NEW_SERVERS.Add(obj_SERVER, obj_SERVER.ServerName)

                                Case "CURRENTVERSION"
                                    Do While .MoveToNextAttribute
                                        Select Case UCase(.Name)
                                            Case "VERSION"
                                                ' Needs exactly three numeric parts after a leading
                                                ' v. For example, "v1.2.10" gives Version 1.2.10,
                                                ' and against a label of "v1.2.9" it compares
                                                ' greater, because Version compares each part as a
                                                ' number. A non-numeric part makes CInt raise, which
                                                ' ends the whole read in the outer Catch.
                                                str_VERSION_TEMP = .Value.TrimStart("v")
                                                str_VERSION_TEMP = str_VERSION_TEMP.TrimStart("V")
                                                str_VERSION = str_VERSION_TEMP.Split(".")
                                                If UBound(str_VERSION) = 2 Then
                                                    obj_VERSION_XML = New System.Version(CInt(str_VERSION(0)), CInt(str_VERSION(1)), CInt(str_VERSION(2)))
                                                    str_VERSION_TEMP = lbl_VERSION.Text.TrimStart("v")
                                                    str_VERSION_TEMP = str_VERSION_TEMP.TrimStart("V")
                                                    str_VERSION = str_VERSION_TEMP.Split(".")
                                                    If UBound(str_VERSION) = 2 Then
                                                        obj_VERSION_RUNNING = New System.Version(CInt(str_VERSION(0)), CInt(str_VERSION(1)), CInt(str_VERSION(2)))
                                                        ' Keeps the attribute text as received, including
                                                        ' any leading v, because tmr_UPDATE_Tick shows it on
                                                        ' the upgrade button.
                                                        mstr_NEW_VERSION = .Value
                                                        mbln_NEW_VERSION = obj_VERSION_XML.CompareTo(obj_VERSION_RUNNING) > 0 And mstr_NEW_VERSION <> ""

                                                    Else
                                                        mbln_NEW_VERSION = False
                                                        mstr_NEW_VERSION = ""

                                                    End If

                                                Else
                                                    mbln_NEW_VERSION = False
                                                    mstr_NEW_VERSION = ""

                                                End If
                                                ' Moves past the CURRENTVERSION start onto its first
                                                ' child; FILENAME is read from there only when an
                                                ' upgrade is flagged.
                                                .Read()
                                                If mbln_NEW_VERSION Then
                                                    mstr_NEW_UPGRADE_URL = "http://www.calvarexs.com/moonlauncher/"
                                                    mstr_NEW_FILENAME = .ReadElementString("FILENAME")

                                                End If

                                        End Select
                                    Loop


                            End Select
                    End Select
                Loop

            End With

            ' An empty download leaves the local list untouched, so a feed with no servers does
            ' not remove the local MoonServer entries.
            If obj_MOON_NEW_SERVERS.Count > 0 Then


                ' First pass: the user name and passwords of each local MoonServer entry are
                ' copied onto the downloaded entry with the same name. A name not in the download
                ' makes Item raise, and that error is ignored.
                For lng_COUNT = 1 To mcol_IP_LIST.Count
                    obj_SERVER = CType(mcol_IP_LIST.Item(lng_COUNT), cls_SERVER)
                    If obj_SERVER.MoonServer Then
                        With obj_SERVER
                            Try
                                obj_MOON_SERVER = CType(obj_MOON_NEW_SERVERS.Item(.ServerName), cls_SERVER)
                                With obj_MOON_SERVER
                                    .Password = obj_SERVER.Password
                                    .UserPassword = obj_SERVER.UserPassword
                                    .UserName = obj_SERVER.UserName
                                End With

                            Catch obj_Ex As Exception

                            End Try
                        End With
                    End If
                Next

                ' Second pass: a clone of each downloaded entry is added. A name already present,
                ' ignoring case, raises error 457, and the local entry is replaced by the clone.
                ' The clone then moves to the end of the collection, and a local non-MoonServer
                ' entry with that name loses its user name and passwords.
                For Each obj_SERVER In obj_MOON_NEW_SERVERS
                    obj_MOON_SERVER_COPY = obj_SERVER.Clone
                    Try
                        mcol_IP_LIST.Add(obj_MOON_SERVER_COPY, obj_MOON_SERVER_COPY.ServerName)
                    Catch obj_EX As Exception
                        If Err.Number = 457 Then
                            With obj_MOON_SERVER_COPY
                                .Password = obj_SERVER.Password
                                .UserPassword = obj_SERVER.UserPassword
                                .UserName = obj_SERVER.UserName
                            End With
                            mcol_IP_LIST.Remove(obj_MOON_SERVER_COPY.ServerName)
                            mcol_IP_LIST.Add(obj_MOON_SERVER_COPY, obj_MOON_SERVER_COPY.ServerName)
                        End If
                    End Try
                Next

                ' Third pass: local MoonServer entries whose names are missing from the download
                ' are removed.
                For Each obj_SERVER In mcol_IP_LIST

                    If obj_SERVER.MoonServer Then
                        With obj_SERVER
                            Try
                                obj_MOON_SERVER = CType(obj_MOON_NEW_SERVERS.Item(.ServerName), cls_SERVER)

                            Catch obj_EX As Exception
                                mcol_IP_LIST.Remove(obj_SERVER.ServerName)
                            End Try
                        End With
                    End If

                Next


            End If

        Catch obj_EX As Exception
            If bln_FROM_MENU_CLICK Then
                MessageBox.Show("Unable to contact www.calvarexs.com. Check your internet connect.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            End If


        Finally

            If Not obj_XML Is Nothing Then
                obj_XML.Close()
            End If

        End Try


    End Sub
    ''' <summary>
    ''' Disables the controls and starts the download on a worker thread, so its completion events
    ''' fire off the UI thread.
    ''' </summary>
    Private Sub btn_UPGRADE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EnableControls(False, False)
        DownloadUpgrade = New cls_DOWNLOAD_UPGRADE(mstr_NEW_UPGRADE_URL, mstr_NEW_FILENAME)
        Dim obj_THREAD As New System.Threading.Thread(AddressOf DownloadUpgrade.DownloadNewQuicklauncher)
        obj_THREAD.Start()
    End Sub
    ''' <summary>
    ''' Success and failure both go to Upgrade, which decides between them by whether the downloaded
    ''' file exists.
    ''' </summary>
    Private Sub DownloadUpgrade_DownloadComplete() Handles DownloadUpgrade.DownloadComplete, DownloadUpgrade.DownloadError
        Upgrade()
    End Sub
    Private Sub Upgrade()

        ' Events arrive on the download thread, so the call is re-queued on the UI thread with
        ' BeginInvoke before any control is touched.
        If Not Me.InvokeRequired Then

            If File.Exists(Application.StartupPath & "\Temp\" & mstr_NEW_FILENAME) Then
                ' The archive is extracted into the same Temp folder, and a Setup.exe must then
                ' exist there. Upgrade starts it and ends this process at once.
                Unzip(Application.StartupPath & "\Temp\" & mstr_NEW_FILENAME, Application.StartupPath & "\Temp\")
                If File.Exists(Application.StartupPath & "\Temp\Setup.exe") Then
                    api_SHELL_EXECUTE(0, Nothing, "Setup.exe", "", Application.StartupPath & "\temp\", SW_NORMAL)
                    End
                Else
                    MessageBox.Show("Failed to unzip new Version", "Unzip Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    EnableControls(True, False)
                End If


            Else
                MessageBox.Show("Failed to download new Version", "Download Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                EnableControls(True, False)
            End If


        Else
            Dim d As New NoParametersSubDelegate(AddressOf Upgrade)
            Me.BeginInvoke(d)
        End If

    End Sub

    Private Sub Unzip(ByVal Source As String, ByVal DestFolder As String)
        ' Extraction is handed to the XZip ZipClass.
        Dim obj_ZIP As New ZipClass

        obj_ZIP.UnPack(Source, DestFolder, "")

    End Sub
    Private Sub ScrollingMarque1_TextScrollComplete() Handles ScrollingMarque1.TextScrollComplete
        ' Resetting the text after each full scroll makes news fetched later appear on the next
        ' pass.
        ScrollingMarque1.Text = mstr_NEWS_ITEMS
    End Sub

    ''' <summary>
    ''' Reads the version and executable-path values into the untyped fields. When the key is
    ''' absent, the fields keep their earlier values.
    ''' </summary>
    Private Sub GetRegistryInfo()
        Dim obj_REGISTRY_KEY As RegistryKey

        Try
            obj_REGISTRY_KEY = Registry.LocalMachine.OpenSubKey("SOFTWARE\Activision\Call of Duty 2")
            If Not obj_REGISTRY_KEY Is Nothing Then
                mobj_COD2_VERSION = obj_REGISTRY_KEY.GetValue("Version")
                mobj_PATH = obj_REGISTRY_KEY.GetValue("MultiEXEString")
            End If
        Catch obj_EX As Exception
            MessageBox.Show(Err.Description, "Error")

        End Try
    End Sub
    Private Sub WriteCoD2Version(ByVal str_VERSION As String)
        Dim obj_REGISTRY_KEY As RegistryKey

        Try
            ' CreateSubKey opens the key, or creates it if absent, with write access; a failure is
            ' shown in a message box.
            obj_REGISTRY_KEY = Registry.LocalMachine.CreateSubKey("SOFTWARE\Activision\Call of Duty 2")
            If Not obj_REGISTRY_KEY Is Nothing Then
                obj_REGISTRY_KEY.SetValue("Version", str_VERSION)
            End If
            obj_REGISTRY_KEY.Close()
        Catch obj_EX As Exception
            MessageBox.Show(Err.Description, "Error")

        End Try
    End Sub

    ''' <summary>
    ''' Re-reads the registry, turns the stored executable path into its folder, and copies the
    ''' chosen patch set from a subfolder of the startup folder over it. It then records the
    ''' version. Nothing happens and no message appears when the path value or the patch subfolder
    ''' is missing.
    ''' </summary>
    Private Sub btn_SWITCH_PATCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SWITCH_PATCH.Click
        ' The COM FileSystemObject is used because its copy methods accept wildcards and an
        ' overwrite flag.
        Dim obj_FileSystem As Scripting.FileSystemObject

        obj_FileSystem = New Scripting.FileSystemObject

        GetRegistryInfo()


        Dim str_CURRENT As String
        Dim str_PATH As String

        str_CURRENT = Application.StartupPath
        ' CStr of Nothing gives an empty string, so the folder trim below is skipped when the
        ' value was never read.
        str_PATH = CStr(mobj_PATH)
        If Len(str_PATH) > 0 Then
            ' Cuts at the last backslash, so C:\G\X\game.exe gives C:\G\X.
            str_PATH = str_PATH.Substring(0, str_PATH.LastIndexOf("\"))
        End If


        If Not mobj_PATH Is Nothing Then

            If rdo_VERSION_1_3.Checked Then

                If System.IO.Directory.Exists(str_CURRENT & "\CoD1.3") Then

                    Try
                        obj_FileSystem.CopyFile(str_CURRENT & "\CoD1.3\*.*", str_PATH, True)
                        ' CopyFile copies only the files at the top level, so CopyFolder is needed
                        ' for the subfolders.
                        obj_FileSystem.CopyFolder(str_CURRENT & "\CoD1.3\*.*", str_PATH, True)
                        WriteCoD2Version("1.3")
                        MessageBox.Show("CoD2 switch to v1.3 successful.", "Patch switch successful", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Catch ex As Exception
                        MessageBox.Show(Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    End Try
                End If


            Else
                If System.IO.Directory.Exists(str_CURRENT & "\CoD1.0") Then

                    Try
                        ' These two files are removed before the 1.0 files are copied. Each
                        ' deletion has its own Try, so one failure only warns and the switch
                        ' continues; File.Delete does not raise for a file that is already absent.
                        Try
                            File.Delete(str_PATH & "\main\iw_15.iwd")
                        Catch ex2 As Exception
                            MessageBox.Show("Error deleting iw_15.iwd", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Try

                        Try
                            File.Delete(str_PATH & "\main\localized_english_iw11.iwd")
                        Catch ex2 As Exception
                            MessageBox.Show("Error deleting localized_english_iw11.iwd", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Try

                        ' Only top-level files are copied for this version; no folders are copied.
                        obj_FileSystem.CopyFile(str_CURRENT & "\CoD1.0\*.*", str_PATH, True)
                        WriteCoD2Version("1.0")
                        MessageBox.Show("CoD2 switch to v1.0 successful.", "Patch switch successful", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Catch ex As Exception
                        MessageBox.Show(Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End Try
                End If
            End If


        End If


    End Sub
End Class
