Imports System.Linq
Imports System.Windows.Forms
Imports MoonLauncher

''' <summary>
''' Test helper: runs the program's main form in a process of its own, for what a test can't do in
''' its own process (the command line; an upgrade ends the process with End). It prints the window
''' state once the form is shown, checks the moon servers through the tray menu's "Update Moon
''' Servers", then presses the upgrade button once it shows.
''' </summary>
Module FormDriver
    Sub Main()
        Dim obj_FORM As New frm_MAIN
        Dim tmr_WAIT As New Timer With {.Interval = 100}
        AddHandler obj_FORM.Shown, Sub()
                                       Console.WriteLine(obj_FORM.WindowState.ToString())
                                       obj_FORM.NotifyIcon1.ContextMenu.MenuItems.Cast(Of MenuItem).Single(Function(m) m.Text = "Update Moon Servers").PerformClick()
                                       tmr_WAIT.Start()
                                   End Sub
        AddHandler tmr_WAIT.Tick, Sub()
                                      If Not obj_FORM.btn_UPGRADE.Visible Then Exit Sub
                                      tmr_WAIT.Stop()
                                      obj_FORM.btn_UPGRADE.PerformClick()
                                  End Sub
        Application.Run(obj_FORM)
    End Sub
End Module
