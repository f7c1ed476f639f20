''' <summary>
''' Drives the main form's server list and its AddServer dialog: adding, checking, editing, deleting
''' and selecting servers, and typing into the IP box. Each dialog is handled through WhenShown,
''' which is set up before the button that opens the dialog. The asserts inside the dialog run while
''' PerformClick has not yet returned; the list and FavoriteServers.xml are checked after it
''' returns. Fill sets the name and, through SetEditIp, the address.
''' </summary>
Public Class ServerListTests
    Inherits FormTest

    Private Sub Fill(ByVal obj_DIALOG As AddServer, ByVal str_NAME As String, ByVal str_IP As String)
        obj_DIALOG.txt_SERVER_NAME.Text = str_NAME
        obj_DIALOG.Ipbox1.SetEditIp(str_IP)
    End Sub

    <Fact>
    Public Sub Add_TwoServersByRadioAndPicture_SavedListedAndSelected()
        StartForm()
        ' Checking radio_COD2 fills in the port 28960 before anything is typed.
        WhenShown(Of AddServer)(Sub(d)
                                    d.radio_COD2.Checked = True
                                    Assert.Equal("28960", d.txt_GAME_PORT.Text)
                                    Fill(d, "Alpha", "10.0.0.1")
                                    d.txt_PASSWORD.Text = "pw"
                                    d.btn_SAVE.PerformClick()
                                End Sub)
        Form.btn_ADD.PerformClick()
        WhenShown(Of AddServer)(Sub(d)
                                    ' OnClick is protected, so Raise reaches it by reflection; the
                                    ' click on the picture checks radio_BF2 and sets the port to
                                    ' 16567.
                                    Raise(d.pic_BF2, "OnClick")
                                    Assert.True(d.radio_BF2.Checked)
                                    Assert.Equal("16567", d.txt_GAME_PORT.Text)
                                    Fill(d, "Bravo", "10.0.0.2")
                                    d.btn_SAVE.PerformClick()
                                End Sub)
        Form.btn_ADD.PerformClick()

        ' The servers are listed in the order they were added, and the one saved last is selected.
        Assert.Equal(New Object() {"Alpha", "Bravo"}, Form.ServerList.Items.Cast(Of Object).ToArray())
        Assert.Equal("Bravo", Form.ServerList.SelectedItem)
        Assert.Contains("<SERVER SERVERNAME=""Alpha"">", Favorites())
        Assert.Contains("<GAME>COD2</GAME>", Favorites())
        Assert.Contains("<PORT>16567</PORT>", Favorites())
        Assert.Contains("<PASSWORD>pw</PASSWORD>", Favorites())
    End Sub

    <Fact>
    Public Sub Save_RefusesPlaceholderBlankNoIpPortOutOfRangeAndExistingName()
        ' One saved server gives the duplicate-name check a name to hit.
        WriteFavorites("Alpha|COD2|10.0.0.1|28960|")
        StartForm()
        Dim str_BEFORE As String = Favorites()
        Dim lst_MESSAGES As New List(Of String)
        WhenShown(Of AddServer)(Sub(d)
                                    ' Each WhenShown timer acts once and then disposes itself, so
                                    ' every Save click that should show a box needs a new
                                    ' WhenMessage first.
                                    WhenMessage(AddressOf lst_MESSAGES.Add)
                                    d.btn_SAVE.PerformClick()
                                    d.txt_SERVER_NAME.Text = "  "
                                    WhenMessage(AddressOf lst_MESSAGES.Add)
                                    ' The untouched name field and a name of only spaces both give
                                    ' the same message, so a blank name counts as empty.
                                    d.btn_SAVE.PerformClick()
                                    d.txt_SERVER_NAME.Text = "Bravo"
                                    WhenMessage(AddressOf lst_MESSAGES.Add)
                                    d.btn_SAVE.PerformClick()
                                    d.Ipbox1.SetEditIp("10.0.0.2")
                                    ' 70000 is refused with a message that names the range 0 to
                                    ' 65535, and the port box is then set to 65535.
                                    d.txt_GAME_PORT.Text = "70000"
                                    WhenMessage(AddressOf lst_MESSAGES.Add)
                                    d.btn_SAVE.PerformClick()
                                    Assert.Equal("65535", d.txt_GAME_PORT.Text)
                                    ' "alpha" differs from the saved Alpha only in case, yet it is
                                    ' refused as an existing name.
                                    d.txt_SERVER_NAME.Text = "alpha"
                                    WhenMessage(AddressOf lst_MESSAGES.Add)
                                    d.btn_SAVE.PerformClick()
                                    ' Cancel closes the dialog, and the list and file must still
                                    ' match str_BEFORE, so none of the refused saves wrote
                                    ' anything.
                                    d.btn_CANCEL.PerformClick()
                                End Sub)
        Form.btn_ADD.PerformClick()

        Assert.Equal({"Please enter a unique server name.", "Please enter a unique server name.", "Please enter an IP Address.",
                      "70000 is not a valid value. Please enter a value between 0 and 65535.", "Server name exists"}, lst_MESSAGES)
        Assert.Equal(New Object() {"Alpha"}, Form.ServerList.Items.Cast(Of Object).ToArray())
        Assert.Equal(str_BEFORE, Favorites())
    End Sub

    <Fact>
    Public Sub Edit_OpensFilledRefusesAnotherNameAndSavesRename()
        ' Alpha's port 28961 differs from COD2's 28960, and it has a password, so the asserts show
        ' that the dialog was filled from the saved entry and not from defaults.
        WriteFavorites("Alpha|COD2|10.0.0.1|28961|secret", "Bravo|BF2|10.0.0.2|16567|")
        StartForm()
        Dim str_MESSAGE As String = Nothing
        ' No selection is made, yet Edit opens Alpha, so the first item is selected after the form
        ' starts.
        WhenShown(Of AddServer)(Sub(d)
                                    Assert.True(d.radio_COD2.Checked)
                                    Assert.Equal("28961", d.txt_GAME_PORT.Text)
                                    Assert.Equal("10.0.0.1", d.Ipbox1.IPText)
                                    Assert.Equal("secret", d.txt_PASSWORD.Text)
                                    Assert.Equal("Alpha", d.txt_SERVER_NAME.Text)
                                    d.txt_SERVER_NAME.Text = "Bravo"
                                    WhenMessage(Sub(m) str_MESSAGE = m)
                                    d.btn_SAVE.PerformClick()
                                    ' After the refused rename the dialog is still open, and this
                                    ' second Save in the same dialog succeeds.
                                    Fill(d, "Charlie", "10.0.0.9")
                                    d.btn_SAVE.PerformClick()
                                End Sub)
        Form.btn_EDIT.PerformClick()

        Assert.Equal("Server name exists", str_MESSAGE)
        ' The renamed entry ends up after Bravo, not in Alpha's old place.
        Assert.Equal(New Object() {"Bravo", "Charlie"}, Form.ServerList.Items.Cast(Of Object).ToArray())
        Assert.Equal("Charlie", Form.ServerList.SelectedItem)
        Assert.Contains("<SERVER SERVERNAME=""Charlie"">", Favorites())
        Assert.Contains("<IPADDRESS>10.0.0.9</IPADDRESS>", Favorites())
        Assert.DoesNotContain("Alpha", Favorites())
    End Sub

    <Fact>
    Public Sub Delete_MovesSelectionToNeighbourAndLastDeletesFile()
        WriteFavorites("Alpha|COD2|10.0.0.1|28960|", "Bravo|BF2|10.0.0.2|16567|", "Charlie|BF2|10.0.0.3|16567|")
        StartForm()
        Form.ServerList.SelectedIndex = 1
        ' Deleting the middle entry selects the next one (Charlie); deleting Charlie, now the
        ' last, selects the one before it (Alpha); deleting the only entry empties the list and
        ' removes the file.
        Form.btn_DELETE.PerformClick()
        Assert.Equal(New Object() {"Alpha", "Charlie"}, Form.ServerList.Items.Cast(Of Object).ToArray())
        Assert.Equal("Charlie", Form.ServerList.SelectedItem)
        Assert.DoesNotContain("Bravo", Favorites())
        Form.btn_DELETE.PerformClick()
        Assert.Equal("Alpha", Form.ServerList.SelectedItem)
        Form.btn_DELETE.PerformClick()
        Assert.Empty(Form.ServerList.Items)
        Assert.Null(Favorites())
    End Sub

    <Fact>
    Public Sub Select_ShowsItsIpAndPort()
        WriteFavorites("Alpha|COD2|10.0.0.1|28960|", "Bravo|BF2|10.0.0.2|16567|")
        StartForm()
        Form.ServerList.SelectedIndex = 1
        Assert.Equal("10.0.0.2", Form.lbl_IP.Text)
        Assert.Equal("16567", Form.lbl_PORT.Text)
    End Sub

    <Fact>
    Public Sub IpBox_DigitsOnlyDotAndEnterMoveClampAndFill()
        StartForm()
        Dim str_IP As String = Nothing
        WhenShown(Of AddServer)(Sub(d)
                                    Dim obj_BOX As IPBOX = d.Ipbox1
                                    obj_BOX.txt_OCTET1.Focus()
                                    ' The letter "a" is dropped and "." moves the focus on, so
                                    ' octet 1 holds "12".
                                    Type(obj_BOX.Panel1, "1a2.")
                                    Assert.Equal("12", obj_BOX.txt_OCTET1.Text)
                                    Assert.True(obj_BOX.txt_OCTET2.Focused)
                                    ' "300" is cut to 255 and all three characters are selected,
                                    ' while the focus stays in octet 2.
                                    Type(obj_BOX.Panel1, "300")
                                    Assert.Equal("255", obj_BOX.txt_OCTET2.Text)
                                    Assert.Equal(3, obj_BOX.txt_OCTET2.SelectionLength)
                                    Assert.True(obj_BOX.txt_OCTET2.Focused)
                                    ' Enter moves to octet 3, "7" fills it, Enter moves to octet
                                    ' 4, and a further Enter leaves the IP box for the port field;
                                    ' the empty octet 4 reads as 0, giving 12.255.7.0.
                                    Type(obj_BOX.Panel1, vbCr & "7" & vbCr & vbCr)
                                    str_IP = obj_BOX.IPText
                                    Assert.True(d.txt_GAME_PORT.Focused)
                                    ' SetEditIp keeps 300 as it is but turns the eleven-digit
                                    ' octet into 0; ValidateIP then returns False and cuts 300 to
                                    ' 255.
                                    obj_BOX.SetEditIp("1.300.3.12345678901")
                                    Assert.Equal("1.300.3.0", obj_BOX.IPText)
                                    Assert.False(obj_BOX.ValidateIP())
                                    Assert.Equal("1.255.3.0", obj_BOX.IPText)
                                    d.btn_CANCEL.PerformClick()
                                End Sub)
        Form.btn_ADD.PerformClick()
        ' str_IP is kept from inside the dialog so it can be checked after the dialog has closed.
        Assert.Equal("12.255.7.0", str_IP)
    End Sub
End Class
