''' <summary>
''' Each test drives a freshly shown form through UserActions: it picks the port named by LED_PORT,
''' opens it, then clicks, slides or answers input boxes, checks lblMsg and the controls, and reads
''' what the device log gained since the test began. Opening a port returns status "1", and a failed
''' open shows "0" and the reason. The slider values expected here fit RGB_LED's mapping with
''' LowLimit 70 and HighLimit 350: 50 gives 500-(70+140)=290, and 100 gives 500-350=150.
''' </summary>
Public Class RGB_LED_UITests
    Inherits UserActions

    ' Checks the controls that Open enables and Close disables.
    Private Sub AssertPortControlsEnabled(ByVal enabled As Boolean)
        For Each control In {Form.mnuClosePort, Form.btnExe, Form.mnuLog, Form.scrR, Form.scrG, Form.scrB, Form.scrA, Form.chkR, Form.chkG, Form.chkB, Form.chkA}
            Assert.Equal(enabled, control.Enabled)
        Next
    End Sub

    <Fact>
    Public Sub StartListsTheSerialPorts()
        Assert.Contains(PortName, Form.mnuPorts.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text))
    End Sub

    <Fact>
    Public Sub ChoosingAPortNamesItAndEnablesOpen()
        ChoosePort(PortName)

        Assert.Equal("Port-" + PortName, Form.mnuPorts.Text)
        Assert.True(Form.mnuOpenPort.Enabled)
    End Sub

    <Fact>
    Public Sub OpenEnablesTheControls()
        OpenPort()

        Assert.Equal("1", Form.lblMsg.Text)
        Assert.False(Form.mnuOpenPort.Enabled)
        Assert.False(Form.mnuPorts.Enabled)
        AssertPortControlsEnabled(True)
    End Sub

    <Fact>
    Public Sub OpenOnAPortThatIsGoneShowsTheErrorAndEnablesNothing()
        ' The item is renamed to a path with no device behind it, so Open fails.
        Form.mnuPorts.DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text = PortName).Text = "/dev/ttyUSB-gone"
        ChoosePort("/dev/ttyUSB-gone")
        Form.mnuOpenPort.PerformClick()

        Assert.Equal("0 Can't open Port /dev/ttyUSB-gone", Form.lblMsg.Text)
        Assert.True(Form.mnuOpenPort.Enabled)
        AssertPortControlsEnabled(False)
    End Sub

    <Fact>
    Public Sub CloseDisablesTheControlsAgain()
        OpenPort()
        Form.mnuClosePort.PerformClick()

        Assert.Equal("1", Form.lblMsg.Text)
        Assert.True(Form.mnuOpenPort.Enabled)
        Assert.True(Form.mnuPorts.Enabled)
        AssertPortControlsEnabled(False)
    End Sub

    <Fact>
    Public Sub ExecuteSendsTheTypedCommandAndKeepsItInHistory()
        OpenPort()
        Form.cboCmd.Text = "AVB123"
        Form.btnExe.PerformClick()

        AssertDeviceReceived("AVB123")
        Assert.Equal("1", Form.lblMsg.Text)
        Assert.Equal("AVB123", Form.cboCmd.Items(0))
    End Sub

    <Fact>
    Public Sub ErrorLogShowsThePortsLogAndAClickOnTheStatusClearsIt()
        OpenPort()
        Form.mnuLog.PerformClick()

        Assert.Equal("Port " + PortName + " is now open" + vbCrLf, Form.lblMsg.Text)
        Form.lblMsg.PerformClick()
        Assert.Equal("", Form.lblMsg.Text)
    End Sub

    <Fact>
    Public Sub EachSliderSendsItsChannelsMappedValue()
        OpenPort()
        Dim bars = {Form.scrR, Form.scrG, Form.scrB, Form.scrA}
        Dim boxes = {Form.txtR, Form.txtG, Form.txtB, Form.txtA}
        For channel = 0 To 3
            Slide(bars(channel), 50)

            Assert.Equal("050", boxes(channel).Text)
            ' After each slide, lblMsg holds just the command sent for that channel, and the
            ' device receives the commands in slider order.
            Assert.Equal("AV" + "ABCD"(channel) + "290", Form.lblMsg.Text)
        Next
        AssertDeviceReceived("AVA290", "AVB290", "AVC290", "AVD290")
    End Sub

    <Fact>
    Public Sub TieMovesAllFourChannels()
        OpenPort()
        Form.chkTie.Checked = True
        Slide(Form.scrG, 100)

        For Each bar In {Form.scrR, Form.scrG, Form.scrB, Form.scrA}
            Assert.Equal(100, bar.Value)
        Next
        For Each box In {Form.txtR, Form.txtG, Form.txtB, Form.txtA}
            Assert.Equal("100", box.Text)
        Next
        AssertDeviceReceived("AVA150", "AVB150", "AVC150", "AVD150")
        ' With the tie box checked, one slide moves all four bars and text boxes, sends a command
        ' per channel, and lists them in lblMsg.
        Assert.Equal("AVA150, AVB150, AVC150, AVD150", Form.lblMsg.Text)
    End Sub

    <Fact>
    Public Sub ChannelBoxesSendOnAndOff()
        OpenPort()
        For Each box In {Form.chkR, Form.chkG, Form.chkB, Form.chkA}
            box.Checked = True
            box.Checked = False
        Next

        ' A box being checked sends 000 and being unchecked sends 500, so each box adds two lines.
        AssertDeviceReceived("AVA000", "AVA500", "AVB000", "AVB500", "AVC000", "AVC500", "AVD000", "AVD500")
        Assert.Equal("AVD500", Form.lblMsg.Text)
    End Sub

    <Fact>
    Public Sub LowAndHighLimitChangeWhatTheSlidersSend()
        OpenPort()
        AnswerInputBox(Form.mnuLowLimit, "100")
        Assert.Equal("100", Form.lblMsg.Text)
        AnswerInputBox(Form.mnuHighLimit, "400")
        Assert.Equal("400", Form.lblMsg.Text)
        Slide(Form.scrR, 50)

        ' With limits 100 and 400, slider 50 gives 500-(100+150)=250.
        AssertDeviceReceived("AVA250")
    End Sub

    <Fact>
    Public Sub LimitsAndModeIgnoreInputTheyCannotTake()
        OpenPort()
        For Each answer In {"", "abc", "0"}
            AnswerInputBox(Form.mnuLowLimit, answer)
            AnswerInputBox(Form.mnuHighLimit, answer)
            ' Empty, non-numeric and zero answers leave lblMsg empty, and the later slide still
            ' sends 290, so neither limit changed.
            Assert.Equal("", Form.lblMsg.Text)
        Next
        ' Mode 2 is refused in the same way.
        AnswerInputBox(Form.mnuMode, "2")
        Assert.Equal("", Form.lblMsg.Text)
        Slide(Form.scrR, 50)

        AssertDeviceReceived("AVA290")
        Assert.Equal("AVA290", Form.lblMsg.Text)
    End Sub

    <Fact>
    Public Sub ModeOneSendsThroughRGB_LEDWhatModeZeroSends()
        OpenPort()
        AnswerInputBox(Form.mnuMode, "1")
        Assert.Equal("1", Form.lblMsg.Text)
        Slide(Form.scrR, 50)
        AnswerInputBox(Form.mnuLowLimit, "100")
        Slide(Form.scrA, 50)
        Form.chkB.Checked = True
        Form.chkB.Checked = False
        Form.chkTie.Checked = True
        Slide(Form.scrG, 0)

        ' Mode 1 sends the values mode 0 would: LowLimit 100 with HighLimit 350 turns slider 50
        ' into 275 and slider 0 into 400.
        AssertDeviceReceived("AVA290", "AVD275", "AVC000", "AVC500", "AVA400", "AVB400", "AVC400", "AVD400")
    End Sub

    <Fact>
    Public Sub ClosingTheWindowClosesThePort()
        OpenPort()
        ' The form's private port object is read by reflection so it can be checked after the form
        ' is gone.
        Dim sport = CType(GetType(RGB_LED_UI.RGB_LED_UI).GetField("sport", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Form), SPortV.SPortV)
        Form.Close()

        ' Opening the same port again returns 1 only if closing the form released it.
        Assert.Equal(1, sport.Open(PortName))
        sport.Close()
    End Sub
End Class
