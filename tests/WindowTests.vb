''' <summary>
''' Checks the main window's behaviour: starting minimised with /INITIALIZE, hiding rather than
''' closing and coming back on a tray click, a tray menu rebuilt from the favorites, the release
''' notes link, and borders that follow the pointer. The start state is read from a separate driver
''' process because it depends on the command line.
''' </summary>
Public Class WindowTests
    Inherits FormTest

    ''' <summary>Starts the main form in a process of its own with the command line given and reads its window state.</summary>
    Private Function WindowStateAtStart(ByVal str_COMMAND_LINE As String) As String
        Using obj_DRIVER As Process = StartDriver(str_COMMAND_LINE, True)
            ' The driver writes the window state as its first line of output, so reading that line
            ' also waits for start-up.
            Dim str_STATE As String = obj_DRIVER.StandardOutput.ReadLine()
            obj_DRIVER.Kill()
            ' The news cache written by the driver is deleted so the next start does not find it.
            File.Delete(Path.Combine(DriverFolder, "xnews.xml"))
            Return str_STATE
        End Using
    End Function

    <Fact>
    Public Sub Start_WithInitializeIsMinimised_OtherwiseNormal()
        Assert.Equal("Minimized", WindowStateAtStart("/INITIALIZE"))
        Assert.Equal("Normal", WindowStateAtStart(""))
    End Sub

    <Fact>
    Public Sub Close_HidesWindowAndProgramGoesOn_TrayClickShowsIt()
        StartForm()
        Form.Close()
        Assert.False(Form.Visible)
        Assert.False(Form.IsDisposed)
        Raise(Form.NotifyIcon1, "OnClick")
        Assert.True(Form.Visible)
        Assert.Equal(FormWindowState.Normal, Form.WindowState)
    End Sub

    <Fact>
    Public Sub TrayMenu_ListsServersThenUpdateAndExit_NewSetAfterDelete()
        WriteFavorites("Alpha|COD2|10.0.0.1|28960|", "Bravo|BF2|10.0.0.2|16567|")
        StartForm()
        ' Servers come first in list order, followed by Update and Exit, each preceded by a
        ' separator.
        Assert.Equal({"Alpha", "Bravo", "-", "Update Moon Servers", "-", "Exit"}, Form.NotifyIcon1.ContextMenu.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text))
        ' Delete removes the selected server, which is Alpha since the first entry is selected at
        ' start, and the menu is rebuilt from the servers that remain.
        Form.btn_DELETE.PerformClick()
        Assert.Equal({"Bravo", "-", "Update Moon Servers", "-", "Exit"}, Form.NotifyIcon1.ContextMenu.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text))
    End Sub

    <Fact>
    Public Sub ReleaseNotes_MissingSaysSo_PresentOpensNoMessage()
        StartForm()
        Dim str_MESSAGE As String = Nothing
        WhenMessage(Sub(m) str_MESSAGE = m)
        Raise(Form.lbl_VERSION, "OnClick")
        Assert.StartsWith("Release.txt is missing.", str_MESSAGE)
        File.WriteAllText(Path.Combine(Folder, "release.txt"), "v1.0.1")
        Raise(Form.lbl_VERSION, "OnClick")
        ' The wait gives the second click time to run; a message from it would reach the handler
        ' registered above.
        PumpUntil(Function() False, 3)
    End Sub

    <Fact>
    Public Sub SponsorPictures_EnterDrawsBorderAndClearsOthers_LeaveClears()
        StartForm()
        Raise(Form.pic_PAYPAL, "OnMouseEnter")
        Assert.Equal(BorderStyle.Fixed3D, Form.pic_PAYPAL.BorderStyle)
        ' Entering one control also clears the border left on another.
        Raise(Form.lbl_VERSION, "OnMouseEnter")
        Assert.Equal(BorderStyle.Fixed3D, Form.lbl_VERSION.BorderStyle)
        Assert.Equal(BorderStyle.None, Form.pic_PAYPAL.BorderStyle)
        Raise(Form.lbl_VERSION, "OnMouseLeave")
        Assert.Equal(BorderStyle.None, Form.lbl_VERSION.BorderStyle)
    End Sub
End Class
