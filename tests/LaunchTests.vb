Imports Microsoft.Win32

Public Class LaunchTests
    Inherits FormTest

    ''' <summary>A game stand-in: a script with the game's file name that writes down its arguments.</summary>
    Private Sub WriteGame(ByVal str_FILE As String)
        ' The script writes all of its arguments, then a newline, into a file named after itself
        ' plus ".args" beside it (for example str_GAME/CoD2MP_s.exe.args), which is where
        ' Arguments looks. Its lines end with vbLf only, because a trailing carriage return would
        ' become part of the interpreter's name.
        WriteFiles(str_GAME, str_FILE & "=#!/bin/sh" & vbLf & "echo ""$*"" > ""$0.args""" & vbLf)
        ' The execute bit lets the form start the script as a program; WaitForExit makes sure
        ' chmod has finished before the test goes on.
        Process.Start("chmod", "+x """ & Path.Combine(str_GAME, str_FILE) & """").WaitForExit()
    End Sub

    Private Function Arguments(ByVal str_FILE As String) As String
        Dim str_ARGS As String = Path.Combine(str_GAME, str_FILE & ".args")
        ' The file counts only once it ends with echo's newline, so a half-written file is never
        ' read. After 5 seconds without it the result is Nothing, so tests that expect no launch
        ' always wait the full 5 seconds.
        If Not PumpUntil(Function() File.Exists(str_ARGS) AndAlso File.ReadAllText(str_ARGS).EndsWith(vbLf), 5) Then Return Nothing
        ' TrimEnd removes echo's newline so the text compares equal to the expected argument
        ' string.
        Return File.ReadAllText(str_ARGS).TrimEnd()
    End Function

    Private Sub Launch(ByVal str_SERVER As String)
        ' The favorites file is written before StartForm so that the form's list holds this one
        ' server when the launch button is clicked.
        WriteFavorites(str_SERVER)
        StartForm()
        ' A 10 ms interval makes the delay before the game starts pass almost at once.
        Form.tmr_LAUNCH.Interval = 10
        Form.btn_LAUNCH.PerformClick()
        ' This waits up to PumpUntil's 10 seconds and does not check the result; a timer that is
        ' still running shows up later as a failed assertion.
        PumpUntil(Function() Not Form.tmr_LAUNCH.Enabled)
    End Sub

    <Fact>
    Public Sub Launch_CoD2WithPassword_StartsGameWithConnectAndHidesWindow()
        WriteGame("CoD2MP_s.exe")
        ' The install path is given with a trailing backslash here and without one in the later
        ' CoD2 tests, so both spellings of the path are run.
        SetCoD2("InstallPath", str_GAME & "\")
        Launch("Alpha|COD2|10.0.0.1|28960|pw")
        Assert.Equal("+connect 10.0.0.1:28960 +set password pw", Arguments("CoD2MP_s.exe"))
        Assert.False(Form.Visible)
    End Sub

    <Fact>
    Public Sub Launch_SteamGame_StartsSteamFromUpperCasedFolder()
        WriteGame("steam.exe")
        SetRegistry(Registry.CurrentUser, "SOFTWARE\Valve\Steam", "SteamExe", str_GAME & "/steam.exe")
        ' The password field is empty, so no "+set password" appears in the expected arguments;
        ' compare the CoD2 test, where "pw" gives "+set password pw".
        Launch("Alpha|CS:SOURCE|10.0.0.1|27015|")
        Assert.Equal("-applaunch 240 +connect 10.0.0.1:27015", Arguments("steam.exe"))
    End Sub

    <Fact>
    Public Sub Launch_BF2_RenamesIntroMovies()
        WriteGame("BF2.exe")
        WriteFiles(str_GAME, "mods/bf2/Movies/Dice.bik=1", "mods/bf2/Movies/EA.bik=1", "mods/bf2/Movies/Intro.bik=1", "mods/bf2/Movies/Legal.bik=1")
        SetRegistry(Registry.LocalMachine, "SOFTWARE\Electronic Arts\EA Games\Battlefield 2", "InstallDir", str_GAME)
        Launch("Alpha|BF2|10.0.0.1|16567|")
        Assert.Equal("+fullscreen 1 +joinServer 10.0.0.1 +port 16567", Arguments("BF2.exe"))
        ' Dice.bik is expected back as Quicklaunch_dice.bik, with a lower-case d, while the other
        ' three keep their case. The names are sorted before the compare because GetFiles gives no
        ' set order.
        Assert.Equal({"Quicklaunch_dice.bik", "Quicklaunch_EA.bik", "Quicklaunch_Intro.bik", "Quicklaunch_Legal.bik"},
                     Directory.GetFiles(Path.Combine(str_GAME, "mods/bf2/Movies")).Select(AddressOf Path.GetFileName).OrderBy(Function(f) f))
    End Sub

    <Fact>
    Public Sub Launch_GameNotInRegistry_SaysGameNotFound()
        ' The script exists, but no registry value for this game is set, so only the missing
        ' install location can stop the launch.
        WriteGame("bf1942.exe")
        Dim str_MESSAGE As String = Nothing
        ' WhenMessage is set up before Launch so that its timer is already running when the box
        ' appears. It closes the box and keeps its text, so the launch is not blocked and Dispose
        ' does not count the box as unexpected.
        WhenMessage(Sub(m) str_MESSAGE = m)
        Launch("Alpha|BF1942|10.0.0.1|14567|")
        Assert.StartsWith("Unable to locate this game.", str_MESSAGE)
        Assert.Null(Arguments("bf1942.exe"))
    End Sub

    <Fact>
    Public Sub Cancel_DuringCountdown_StartsNothingAndGivesButtonsBack()
        WriteGame("CoD2MP_s.exe")
        SetCoD2("InstallPath", str_GAME)
        WriteFavorites("Alpha|COD2|10.0.0.1|28960|")
        StartForm()
        Form.tmr_LAUNCH.Interval = 10
        Form.btn_LAUNCH.PerformClick()
        Assert.False(Form.btn_ADD.Enabled)
        ' A second click while the countdown runs cancels the launch; the first click has disabled
        ' btn_ADD.
        Form.btn_LAUNCH.PerformClick()
        ' Arguments waits 5 seconds, long past the 10 ms timer, so a launch that had not really
        ' been cancelled would have written its file by then.
        Assert.Null(Arguments("CoD2MP_s.exe"))
        Assert.True(Form.btn_ADD.Enabled)
        Assert.Equal("&Launch", Form.btn_LAUNCH.Text)
    End Sub

    <Fact>
    Public Sub TrayMenuItem_LaunchesThatServer()
        WriteGame("CoD2MP_s.exe")
        SetCoD2("InstallPath", str_GAME)
        WriteFavorites("Alpha|COD2|10.0.0.1|28960|", "Bravo|COD2|10.0.0.2|28961|")
        StartForm()
        Form.tmr_LAUNCH.Interval = 10
        Form.NotifyIcon1.ContextMenu.MenuItems(1).PerformClick()
        Assert.Equal("+connect 10.0.0.2:28961", Arguments("CoD2MP_s.exe"))
    End Sub

    Public Overrides Sub Dispose()
        MyBase.Dispose()
        ' The Steam value is outside what the base Dispose clears. Passing False means that tests
        ' which never set the value don't fail here.
        Using obj_KEY As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\Valve\Steam")
            obj_KEY.DeleteValue("SteamExe", False)
        End Using
    End Sub
End Class
