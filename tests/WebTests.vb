Imports System.IO.Compression

''' <summary>
''' Tests what the form takes from the web folder served by StartWeb: moon servers merged into the
''' favorites, news for the ticker with a local cache, and upgrades offered, downloaded and
''' unpacked. Several tests stop the server part way through to check the fallback behaviour.
''' </summary>
Public Class WebTests
    Inherits FormTest

    ''' <summary>
    ''' Builds the moon server list XML. When a version is given, a CURRENTVERSION element naming
    ''' upgrade.zip is spliced in before the closing root tag, so Nothing produces a list with no
    ''' upgrade offer.
    ''' </summary>
    Private Sub WriteMoonServers(ByVal str_VERSION As String, ByVal ParamArray servers() As String)
        Dim str_XML As String = ServersXml("MOONSERVERS", servers)
        If str_VERSION IsNot Nothing Then
            str_XML = str_XML.Replace("</MOONSERVERS>", "<CURRENTVERSION VERSION=""" & str_VERSION & """><FILENAME>upgrade.zip</FILENAME></CURRENTVERSION></MOONSERVERS>")
        End If
        WriteFiles(str_WEB, "moonlauncher/patchswitchservers.xml=" & str_XML)
    End Sub

    ''' <summary>
    ''' Packs the given files as moonlauncher/upgrade.zip, the file name that WriteMoonServers puts
    ''' in CURRENTVERSION.
    ''' </summary>
    Private Sub WriteUpgradeZip(ByVal ParamArray files() As String)
        Dim str_FILES As String = Path.Combine(str_WEB, "zip")
        WriteFiles(str_FILES, files)
        ZipFile.CreateFromDirectory(str_FILES, Path.Combine(str_WEB, "moonlauncher", "upgrade.zip"))
    End Sub

    Private Sub UpdateFromMenu()
        ' Single fails the test unless the tray menu has exactly one item with this text.
        Form.NotifyIcon1.ContextMenu.MenuItems.Cast(Of MenuItem).Single(Function(m) m.Text = "Update Moon Servers").PerformClick()
    End Sub

    <Fact>
    Public Sub MoonServers_MergedKeepingUserValues_RemovedWhenNoLongerListed_KeptWhenUnreachable()
        ' Moon A carries a user password and username that must survive the merge; Moon Old is
        ' absent from the new list.
        WriteFavorites("Own|COD2|1.1.1.1|28960|", "Moon A|COD2|2.2.2.2|28960|userpw|me|True", "Moon Old|COD2|3.3.3.3|28960|||True")
        ' Moon A comes back with a new address and port, and Moon B is added.
        WriteMoonServers(Nothing, "Moon A|COD2|2.2.2.9|28961|||True", "Moon B|BF2|4.4.4.4|16567|||True")
        StartWeb()
        StartForm()
        UpdateFromMenu()

        Assert.Equal(New Object() {"Moon A", "Moon B", "Own"}, Form.ServerList.Items.Cast(Of Object).ToArray())
        Dim str_SAVED As String = Favorites()
        ' Line breaks and four-space indents are stripped so the whole Moon A element can be
        ' matched as one string: the address and port come from the web, and the password and
        ' username come from the user.
        Assert.Contains("<SERVER SERVERNAME=""Moon A""><GAME>COD2</GAME><IPADDRESS>2.2.2.9</IPADDRESS><PORT>28961</PORT><PASSWORD>userpw</PASSWORD><USERNAME>me</USERNAME>", str_SAVED.Replace(vbCrLf, "").Replace(vbLf, "").Replace("    ", ""))
        Assert.Contains("<IPADDRESS>4.4.4.4</IPADDRESS>", str_SAVED)
        Assert.DoesNotContain("Moon Old", str_SAVED)

        ' With the server stopped, the update must report the failure and leave both the list and
        ' the saved file as they were.
        StopWeb()
        Dim str_MESSAGE As String = Nothing
        WhenMessage(Sub(m) str_MESSAGE = m)
        UpdateFromMenu()
        Assert.StartsWith("Unable to contact", str_MESSAGE)
        Assert.Equal(3, Form.ServerList.Items.Count)
        Assert.Equal(str_SAVED, Favorites())
    End Sub

    <Fact>
    Public Sub News_ReachTickerAndCache_FixedNewsWhenUnreachable()
        WriteFiles(str_WEB, "moonlauncher/patchswitchernews.xml=<NEWSLIST><NEWSITEM NEWS=""one""/><NEWSITEM NEWS=""two""/></NEWSLIST>")
        StartWeb()
        StartForm()
        ' Each news item is preceded by the same mark: one character with four spaces on either
        ' side.
        Dim str_MARK As String = "    " & ChrW(&H2666) & "    "
        Assert.Equal(str_MARK & "one" & str_MARK & "two", Form.ScrollingMarque1.Text)
        ' The fetched news is cached in xnews.xml in the program folder.
        Assert.Contains("NEWS=""two""", File.ReadAllText(Path.Combine(Folder, "xnews.xml")))

        ' A fresh form that cannot reach the server falls back to fixed news and writes it into
        ' the same cache file.
        Form.Dispose()
        StopWeb()
        StartForm()
        Assert.StartsWith("Join Calvarexs v1.3", Form.ScrollingMarque1.Text)
        Assert.Contains("Please visit us", File.ReadAllText(Path.Combine(Folder, "xnews.xml")))
    End Sub

    <Fact>
    Public Sub Upgrade_NewerVersionShowsButtonAtFirstCheck_FailedDownloadAndUnzipAreSaid()
        WriteMoonServers("v1.0.2")
        StartWeb()
        StartForm()
        UpdateFromMenu()
        ' The button appears only after the check finishes, so the test pumps messages until it
        ' shows or the wait runs out.
        Assert.True(PumpUntil(Function() Form.btn_UPGRADE.Visible, 3))
        Assert.StartsWith("v1.0.2 Available", Form.btn_UPGRADE.Text)

        Dim lst_MESSAGES As New List(Of String)
        WhenMessage(AddressOf lst_MESSAGES.Add)
        ' No upgrade.zip exists yet, so this click ends in one message and leaves the Add button
        ' enabled.
        Form.btn_UPGRADE.PerformClick()
        Assert.True(PumpUntil(Function() lst_MESSAGES.Count = 1))
        Assert.True(Form.btn_ADD.Enabled)

        WriteUpgradeZip("readme.txt=no setup here")
        WhenMessage(AddressOf lst_MESSAGES.Add)
        Form.btn_UPGRADE.PerformClick()
        Assert.True(PumpUntil(Function() lst_MESSAGES.Count = 2))
        ' The first entry comes from the click made without a zip; the second comes from this
        ' click, whose zip holds no setup even though readme.txt is still unpacked into Temp.
        Assert.Equal({"Failed to download new Version", "Failed to unzip new Version"}, lst_MESSAGES)
        Assert.True(File.Exists(Path.Combine(Folder, "Temp", "readme.txt")))
        Assert.True(Form.btn_ADD.Enabled)
    End Sub

    <Fact>
    Public Sub News_ReadAtLoadAndAtTheMinute_LeavesConnectionsForTheUpgrade()
        WriteFiles(str_WEB, "moonlauncher/patchswitchernews.xml=<NEWSLIST><NEWSITEM NEWS=""one""/></NEWSLIST>")
        WriteMoonServers("v1.0.2")
        WriteUpgradeZip("readme.txt=no setup here")
        StartWeb()
        StartForm()
        ' The collection that runs within the minute forgets an unclosed reader, not its connection.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        ' Raising the timer's tick reads the news a second time before the upgrade is tried.
        Raise(Form.tmr_LOAD, "OnTick")
        Assert.True(PumpUntil(Function() Form.btn_UPGRADE.Visible, 3))
        Dim str_MESSAGE As String = Nothing
        WhenMessage(Sub(m) str_MESSAGE = m)
        Form.btn_UPGRADE.PerformClick()
        Assert.True(PumpUntil(Function() str_MESSAGE IsNot Nothing, 5))
        ' Ending at the unzip step means the download got through after both news reads.
        Assert.Equal("Failed to unzip new Version", str_MESSAGE)
    End Sub

    <Fact>
    Public Sub Upgrade_SameVersion_ShowsNoButton()
        WriteMoonServers("v1.0.1")
        StartWeb()
        StartForm()
        UpdateFromMenu()
        ' v1.0.1 must not count as newer, so PumpUntil has to run out its whole wait without the
        ' button showing.
        Assert.False(PumpUntil(Function() Form.btn_UPGRADE.Visible, 2))
    End Sub

    <Fact>
    Public Sub Upgrade_DownloadsUnpacksAndStartsSetup_ThenEnds()
        WriteMoonServers("v2.0.0")
        ' This Setup.exe is a shell script that writes a .ran file beside itself, so its run can
        ' be seen from outside the driver.
        WriteUpgradeZip("Setup.exe=echo ""$0"" > ""$0.ran""")
        StartWeb()
        Try
            ' The form runs in a separate driver process, which must end on its own after starting
            ' the setup; if it does not, it is killed so the test leaves nothing running.
            Using obj_DRIVER As Process = StartDriver("", False)
                Dim bln_ENDED As Boolean = PumpUntil(Function() obj_DRIVER.HasExited, 30)
                If Not bln_ENDED Then obj_DRIVER.Kill()
                Assert.True(bln_ENDED)
            End Using
            Assert.True(PumpUntil(Function() File.Exists(Path.Combine(DriverFolder, "Temp", "Setup.exe.ran")), 5))
        Finally
            ' Temp under the driver folder is removed even when an assertion fails, so the next
            ' run does not find the unpacked setup.
            If Directory.Exists(Path.Combine(DriverFolder, "Temp")) Then Directory.Delete(Path.Combine(DriverFolder, "Temp"), True)
        End Try
    End Sub
End Class
