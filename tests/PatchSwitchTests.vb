''' <summary>
''' Switches the game between patch versions 1.3 and 1.0 through the main form, taking the patch
''' files from the CoD1.3 and CoD1.0 folders under the program's folder and the game's folder from
''' the MultiEXEString registry value. Each Switch call opens a new form, so a test disposes the
''' first form before it switches again.
''' </summary>
Public Class PatchSwitchTests
    Inherits FormTest

    Private Function Switch(ByVal bln_TO_1_3 As Boolean) As String
        Dim str_MESSAGE As String = Nothing
        StartForm()
        ' Both radio buttons are set, in opposite states, so the choice holds whatever state the
        ' form starts in.
        Form.rdo_VERSION_1_3.Checked = bln_TO_1_3
        Form.rdo_VERSION_1_0.Checked = Not bln_TO_1_3
        ' This is set up before the click so that the result box is closed and read while the
        ' click's handling waits on it. If no box shows, the click returns and Switch gives
        ' Nothing.
        WhenMessage(Sub(m) str_MESSAGE = m)
        Form.btn_SWITCH_PATCH.PerformClick()
        Return str_MESSAGE
    End Function

    Private Function GameFile(ByVal str_NAME As String) As String
        Dim str_PATH As String = Path.Combine(str_GAME, str_NAME)
        Return If(File.Exists(str_PATH), File.ReadAllText(str_PATH), Nothing)
    End Function

    <Fact>
    Public Sub SwitchTo13_CopiesFilesAndFoldersOverOlderOnes_ThenTo10_DeletesThe13Files()
        ' iw_15.iwd is already in the game folder with the text "old", so the switch must
        ' overwrite it; localized_english_iw11.iwd exists only in the 1.3 set.
        WriteFiles(str_GAME, "main/iw_15.iwd=old", "CoD2MP_s.exe=game")
        WriteFiles(Path.Combine(Folder, "CoD1.3"), "CoD2MP_s.exe=1.3 exe", "main/iw_15.iwd=1.3", "main/localized_english_iw11.iwd=1.3 loc")
        WriteFiles(Path.Combine(Folder, "CoD1.0"), "CoD2MP_s.exe=1.0 exe")
        SetCoD2("MultiEXEString", str_GAME & "\CoD2MP_s.exe")

        Assert.Equal("CoD2 switch to v1.3 successful.", Switch(True))
        Assert.Equal("1.3 exe", GameFile("CoD2MP_s.exe"))
        Assert.Equal("1.3", GameFile("main/iw_15.iwd"))
        Assert.Equal("1.3 loc", GameFile("main/localized_english_iw11.iwd"))
        Assert.Equal("1.3", GetCoD2("Version"))
        Form.Dispose()

        Assert.Equal("CoD2 switch to v1.0 successful.", Switch(False))
        Assert.Equal("1.0 exe", GameFile("CoD2MP_s.exe"))
        ' Switching back removes iw_15.iwd as well, although it was there before version 1.3: the
        ' "old" copy does not come back.
        Assert.Null(GameFile("main/iw_15.iwd"))
        Assert.Null(GameFile("main/localized_english_iw11.iwd"))
        Assert.Equal("1.0", GetCoD2("Version"))
    End Sub

    <Fact>
    Public Sub Switch_WithoutPatchFolderOrGamePath_DoesNothing()
        WriteFiles(str_GAME, "CoD2MP_s.exe=game")
        SetCoD2("Version", "1.0")
        Assert.Null(Switch(True))
        Form.Dispose()
        WriteFiles(Path.Combine(Folder, "CoD1.3"), "CoD2MP_s.exe=1.3 exe")
        SetCoD2("MultiEXEString", str_GAME & "\CoD2MP_s.exe")
        ' The patch folder is deleted after the registry value is set, so this second switch finds
        ' a game path but no patch folder.
        Directory.Delete(Path.Combine(Folder, "CoD1.3"), True)
        Assert.Null(Switch(True))
        Assert.Equal("game", GameFile("CoD2MP_s.exe"))
        Assert.Equal("1.0", GetCoD2("Version"))
    End Sub
End Class
