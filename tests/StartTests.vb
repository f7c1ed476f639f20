''' <summary>
''' Checks what the main form shows right after it starts: favorites with the first entry selected
''' and its address and port displayed, the CoD2 version setting reflected in the radio buttons, and
''' a news ticker that restores its own text.
''' </summary>
Public Class StartTests
    Inherits FormTest

    <Fact>
    Public Sub Start_ShowsFavoritesFirstSelectedAndCoD2Version()
        ' Zulu is written before Alpha, so the expected order Alpha, Zulu shows the list is not
        ' kept in file order.
        WriteFavorites("Zulu|COD2|10.0.0.2|28960|", "Alpha|BF2|10.0.0.1|16567|")
        SetCoD2("Version", "1.3")
        StartForm()
        Assert.Equal(New Object() {"Alpha", "Zulu"}, Form.ServerList.Items.Cast(Of Object).ToArray())
        Assert.Equal(0, Form.ServerList.SelectedIndex)
        Assert.Equal("10.0.0.1", Form.lbl_IP.Text)
        Assert.Equal("16567", Form.lbl_PORT.Text)
        Assert.True(Form.rdo_VERSION_1_3.Checked)
    End Sub

    <Fact>
    Public Sub Ticker_TextIsSetAgainAfterEachPass()
        StartForm()
        Dim str_NEWS As String = Form.ScrollingMarque1.Text
        Assert.NotEqual("", str_NEWS)
        Form.ScrollingMarque1.Text = "x"
        Form.ScrollingMarque1.ScrollSpeed = 200
        Assert.True(PumpUntil(Function() Form.ScrollingMarque1.Text = str_NEWS))
    End Sub
End Class
