' A Windows form that sets the intensity of four LED channels over a serial port. In mode 0 it
' builds AV text commands itself and writes them to the port. In mode 1 it hands the values to an
' RGB_LED object that wraps the same port. At load the form creates the port and that object and
' lists the serial ports as menu items. Choosing a port enables Open, and a successful open
' enables the scroll bars and check boxes. The limit menus reshape how scroll values map onto
' command numbers.
Imports SPortV
Imports RGB_LED

Public Class RGB_LED_UI

#Region "Data Declarations"
    ''' <summary>
    ''' Stays empty until a port is picked from the Ports menu; OptionClick fills it and only then
    ''' enables Open.
    ''' </summary>
    Dim COMName As String = ""                      ' Serial Port
    Dim TimeOut As Integer = 200                    ' ms
    Dim BaudRate As Integer = 9600                  ' For RFC-3
    Dim sport As SPortV.SPortV = Nothing
    ''' <summary>
    ''' Contr_Min and Contr_Max bound the part of the command range that scroll values are mapped
    ''' onto, and they are also passed to the RGB_LED object as its limits.
    ''' </summary>
    Dim Contr_Min As Integer = 70                   ' select minimum to control intensity
    Dim Contr_Max As Integer = 350                  ' select maximum to control intensity
    ''' <summary>
    ''' Full span of the numeric field in the AV direct commands; the check boxes send its two ends,
    ''' 000 and 500.
    ''' </summary>
    Dim Contr_Range As Integer = 500                ' range of Direct Control commands
    ''' <summary>
    ''' Contr_Max minus Contr_Min, recomputed by AdjustRanges whenever either limit changes.
    ''' </summary>
    Dim Current_Range As Single                     ' current range of Control commands
    ''' <summary>
    ''' Pads command and display numbers to three digits, so 70 is sent as 070.
    ''' </summary>
    Dim fmt As String = "D3"
    ''' <summary>
    ''' Milliseconds that SetAllColors sleeps after each channel write, so its four writes hold the
    ''' UI thread about 80 ms.
    ''' </summary>
    Dim delay As Integer = 20                       ' interval between intensity commands
    ''' <summary>
    ''' 0 builds AV command strings here and writes them to the port; 1 passes values to the RGB_LED
    ''' object instead. Only the Mode menu changes it.
    ''' </summary>
    Dim mode As Integer = 0                         ' direct to serial port


    Private rgbled As RGB_LED.RGB_LED
#End Region

#Region "Support"
    ''' <summary>
    ''' A return of 0 is shown together with the port's LastError text, and any other code is shown
    ''' alone; the open and close handlers treat a positive return as success.
    ''' </summary>
    Private Sub DisplayErrMsg(ByVal rv As Integer)
        If (rv = 0) Then
            DisplayMsg(Format(rv, "") + " " + sport.LastError)
        Else
            DisplayMsg(Format(rv, ""))
        End If
    End Sub

    ' display String in status bar
    Private Sub DisplayMsg(msg As String)
        lblMsg.Text = msg
    End Sub

    ' clear status bar
    Private Sub ClearErrMsg()
        lblMsg.Text = ""
    End Sub
#End Region

#Region "Menu Events"
    Private Sub mnuOpenPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenPort.Click

        ' open serial port
        Dim rv As Integer = sport.Open(COMName, TimeOut, BaudRate)
        ' Runs before the success check, so the status bar shows the result code whether or not
        ' the port opened.
        DisplayErrMsg(rv)
        ' Port-dependent controls come on only after a successful open, and the Ports menu is
        ' locked so COMName cannot change while the port is open.
        If rv > 0 Then
            ' Disable menu options, enable others
            mnuClosePort.Enabled = True
            mnuOpenPort.Enabled = False
            ' select an option
            btnExe.Enabled = True
            mnuLog.Enabled = True
            mnuPorts.Enabled = False
            ' enable LED controls
            scrR.Enabled = True
            scrG.Enabled = True
            scrB.Enabled = True
            scrA.Enabled = True
            chkR.Enabled = True
            chkG.Enabled = True
            chkB.Enabled = True
            chkA.Enabled = True
        End If

    End Sub

    Private Sub mnuClosePort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClosePort.Click

        ' Close serial port
        Dim rv As Integer = sport.Close()
        DisplayErrMsg(rv)
        ' Controls are disabled only if the close reports success; otherwise the form stays in its
        ' open state.
        If rv > 0 Then
            mnuClosePort.Enabled = False
            btnExe.Enabled = False
            mnuOpenPort.Enabled = True
            mnuLog.Enabled = False
            mnuPorts.Enabled = True
            ' disable LED controls
            scrR.Enabled = False
            scrG.Enabled = False
            scrB.Enabled = False
            scrA.Enabled = False
            chkR.Enabled = False
            chkG.Enabled = False
            chkB.Enabled = False
            chkA.Enabled = False

        End If

    End Sub

    ' execute direct command
    Private Sub btnExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExe.Click

        ClearErrMsg()
        ' The combo box text is sent unchanged, so it must already be a complete device command.
        Dim rv As Integer = sport.Write(cboCmd.Text)
        ' After this the text is inserted at the top of the history whatever the result, so a
        ' repeated command appears more than once.
        DisplayErrMsg(rv)
        ' save commands in history
        cboCmd.Items.Insert(0, cboCmd.Text)

    End Sub

    Private Sub lblMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMsg.Click
        lblMsg.Text = ""
    End Sub

    Private Sub StatusStrip1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusStrip1.Click
        lblMsg.Text = ""
    End Sub

    ' close and flush all drivers
    Private Sub RGB_LED_UI_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' The form's RGB_LED reference is dropped and the shared port closed when the form goes
        ' away.
        rgbled = Nothing
        sport.Close()
        sport = Nothing
    End Sub

    Private Sub RGB_LED_UI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The port is created first and passed to RGB_LED, so both modes write through the same
        ' port instance.
        sport = New SPortV.SPortV
        rgbled = New RGB_LED.RGB_LED(sport)

        Dim menu_item As ToolStripMenuItem
        Dim port_name As String

        ' Spool In Available Ports
        For Each port_name In My.Computer.Ports.SerialPortNames
            menu_item = New ToolStripMenuItem(port_name)
            mnuPorts.DropDownItems.Add(menu_item)
            AddHandler menu_item.Click, AddressOf OptionClick
        Next

        ' Must run after rgbled exists, because it writes the limits into it; it also sets the
        ' Current_Range that the scroll handlers use.
        AdjustRanges()

    End Sub

    Private Sub AdjustRanges()
        ' With the defaults this is 350 - 70 = 280.
        Current_Range = Contr_Max - Contr_Min
        rgbled.LowLimit = Contr_Min
        rgbled.HighLimit = Contr_Max
    End Sub

#End Region

#Region "Click Events"
    Private Sub OptionClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only port menu items are wired to this handler, so sender is always a ToolStripMenuItem.
        Dim clicked_item As ToolStripMenuItem = sender
        COMName = clicked_item.Text
        mnuPorts.Text = "Port-" + COMName
        mnuOpenPort.Enabled = True

    End Sub

    Private Sub mnuLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLog.Click

        DisplayMsg(sport.ErrorLog)

    End Sub

    Private Sub scrR_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles scrR.Scroll

        Dim value As Integer = scrR.Value
        ' When Tie is checked, this value goes to all four channels through SetAllColors and the
        ' single-channel path below is skipped.
        If chkTie.Checked Then
            SetAllColors(value)
        Else
            txtR.Text = value.ToString(fmt)
            If mode = 0 Then

                ' Inverted mapping: with the defaults, a value of 50 gives 50 * 280 / 100 = 140,
                ' then 500 - (70 + 140) = 290, sent as AVA290. A value of 0 gives 430 and 100
                ' gives 150, so a larger scroll value sends a smaller number.
                Dim cmd_value As Integer = Contr_Range - (Contr_Min + Convert.ToInt32(value * Current_Range / 100))
                Dim cmd As String = "AVA" + cmd_value.ToString(fmt)
                sport.Write(cmd)
                DisplayMsg(cmd)

            Else

                ' Mode 1 passes the raw scroll value; channels 1 to 4 match the letters A to D of
                ' the direct commands.
                rgbled.ChannelIntensity(1, value)

            End If
        End If

    End Sub

    Private Sub scrG_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles scrG.Scroll

        Dim value As Integer = scrG.Value
        If chkTie.Checked Then
            SetAllColors(value)
        Else
            txtG.Text = value.ToString(fmt)
            If mode = 0 Then

                ' Same mapping as the red handler, with letter B for channel 2.
                Dim cmd_value As Integer = Contr_Range - (Contr_Min + Convert.ToInt32(value * Current_Range / 100))
                Dim cmd As String = "AVB" + cmd_value.ToString(fmt)
                sport.Write(cmd)
                DisplayMsg(cmd)

            Else

                rgbled.ChannelIntensity(2, value)

            End If
        End If

    End Sub

    Private Sub scrB_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles scrB.Scroll

        Dim value As Integer = scrB.Value
        If chkTie.Checked Then
            SetAllColors(value)
        Else
            txtB.Text = value.ToString(fmt)
            If mode = 0 Then

                ' Same mapping, with letter C for channel 3.
                Dim cmd_value As Integer = Contr_Range - (Contr_Min + Convert.ToInt32(value * Current_Range / 100))
                Dim cmd As String = "AVC" + cmd_value.ToString(fmt)
                sport.Write(cmd)
                DisplayMsg(cmd)

            Else

                rgbled.ChannelIntensity(3, value)

            End If
        End If

    End Sub

    Private Sub scrA_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles scrA.Scroll

        Dim value As Integer = scrA.Value
        If chkTie.Checked Then
            SetAllColors(value)
        Else
            txtA.Text = value.ToString(fmt)
            If mode = 0 Then

                ' Same mapping, with letter D for channel 4.
                Dim cmd_value As Integer = Contr_Range - (Contr_Min + Convert.ToInt32(value * Current_Range / 100))
                Dim cmd As String = "AVD" + cmd_value.ToString(fmt)
                sport.Write(cmd)
                DisplayMsg(cmd)

            Else

                rgbled.ChannelIntensity(4, value)

            End If
        End If
    End Sub

    ' send command to control all colors
    Private Sub SetAllColors(ByVal scrv As Integer)

        ' These stay empty in mode 1; they are filled and shown only in mode 0.
        Dim red As String = ""
        Dim green As String = ""
        Dim blue As String = ""
        Dim all As String = ""

        ' Computed once and reused, so all four channels receive the identical command number.
        Dim value As Integer = Contr_Range - (Contr_Min + Convert.ToInt32(scrv * Current_Range / 100))
        Dim cmd_value As String = value.ToString(fmt)
        Dim value_str As String = scrv.ToString(fmt)

        txtR.Text = value_str
        ' Setting Value from code does not raise the Scroll event, so moving the other bars here
        ' does not re-enter their handlers.
        scrR.Value = scrv
        If mode = 0 Then
            red = "AVA" + cmd_value
            sport.Write(red)
        Else
            rgbled.ChannelIntensity(1, scrv)
        End If
        ' Each write is followed by a pause of delay ms on the UI thread before the next channel
        ' is sent.
        Threading.Thread.Sleep(delay)

        txtG.Text = value_str
        scrG.Value = scrv
        If mode = 0 Then
            green = "AVB" + cmd_value
            sport.Write(green)
        Else
            rgbled.ChannelIntensity(2, scrv)
        End If
        Threading.Thread.Sleep(delay)

        txtB.Text = value_str
        scrB.Value = scrv
        If mode = 0 Then
            blue = "AVC" + cmd_value
            sport.Write(blue)
        Else
            rgbled.ChannelIntensity(3, scrv)
        End If
        Threading.Thread.Sleep(delay)

        txtA.Text = value_str
        scrA.Value = scrv
        If mode = 0 Then
            all = "AVD" + cmd_value
            sport.Write(all)
        Else
            rgbled.ChannelIntensity(4, scrv)
        End If
        Threading.Thread.Sleep(delay)
        ' The combined status line is shown only in mode 0, where the four command strings were
        ' built.
        If mode = 0 Then
            DisplayMsg(red + ", " + green + ", " + blue + ", " + all)
        End If

    End Sub

    Private Sub mnuLowLimit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLowLimit.Click

        ClearErrMsg()
        ' The prompt is pre-filled with the current limit.
        Dim s As String = InputBox("Enter new Low Limit.", "Low Limit", Contr_Min.ToString)
        If s Is "" Then
            Exit Sub
        End If
        If Not IsNumeric(s) Then
            Exit Sub
        End If
        ' CInt rounds a decimal entry, for example 70.5 becomes 70.
        Dim value As Integer = CInt(s)
        ' Zero and negative entries leave the limit unchanged.
        If value <= 0 Then
            Exit Sub
        End If

        Contr_Min = value
        DisplayMsg(Contr_Min.ToString)
        ' Recomputes Current_Range and pushes the new limit into rgbled, so both modes use it on
        ' the next scroll.
        AdjustRanges()

    End Sub

    Private Sub mnuHighLimit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHighLimit.Click

        ClearErrMsg()
        Dim s As String = InputBox("Enter new High Limit.", "High Limit", Contr_Max.ToString)
        If s Is "" Then
            Exit Sub
        End If
        If Not IsNumeric(s) Then
            Exit Sub
        End If
        Dim value As Integer = CInt(s)
        If value <= 0 Then
            Exit Sub
        End If

        ' Same path as the low limit: store it, show it, then rescale through AdjustRanges.
        Contr_Max = value
        DisplayMsg(Contr_Max.ToString)
        AdjustRanges()


    End Sub
#End Region

#Region "Check Box Events"
    Private Sub chkR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkR.CheckedChanged
        ' Checked sends 000 and unchecked sends 500, the two ends of Contr_Range, without the
        ' Contr_Min/Contr_Max mapping. Mode 1 passes the strings "on" and "off" instead.
        If mode = 0 Then
            Dim cmd As String
            If chkR.Checked Then
                cmd = "AVA000"
            Else
                cmd = "AVA500"
            End If
            sport.Write(cmd)
            DisplayMsg(cmd)
        Else
            If chkR.Checked Then
                rgbled.ChannelIntensity(1, "on")
            Else
                rgbled.ChannelIntensity(1, "off")
            End If
        End If
    End Sub

    Private Sub chkG_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkG.CheckedChanged
        If mode = 0 Then
            Dim cmd As String
            ' Same on/off pair as red, for channel B.
            If chkG.Checked Then
                cmd = "AVB000"
            Else
                cmd = "AVB500"
            End If
            sport.Write(cmd)
            DisplayMsg(cmd)
        Else
            If chkG.Checked Then
                rgbled.ChannelIntensity(2, "on")
            Else
                rgbled.ChannelIntensity(2, "off")
            End If
        End If
    End Sub

    Private Sub chkB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkB.CheckedChanged
        If mode = 0 Then
            Dim cmd As String
            ' Same on/off pair, for channel C.
            If chkB.Checked Then
                cmd = "AVC000"
            Else
                cmd = "AVC500"
            End If
            sport.Write(cmd)
            DisplayMsg(cmd)
        Else
            If chkB.Checked Then
                rgbled.ChannelIntensity(3, "on")
            Else
                rgbled.ChannelIntensity(3, "off")
            End If
        End If

    End Sub

    Private Sub chkA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkA.CheckedChanged
        If mode = 0 Then
            Dim cmd As String
            ' Same on/off pair, for channel D.
            If chkA.Checked Then
                cmd = "AVD000"
            Else
                cmd = "AVD500"
            End If
            sport.Write(cmd)
            DisplayMsg(cmd)
        Else
            If chkA.Checked Then
                rgbled.ChannelIntensity(4, "on")
            Else
                rgbled.ChannelIntensity(4, "off")
            End If
        End If
    End Sub

#End Region

    Private Sub mnuMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMode.Click
        ClearErrMsg()
        ' The prompt is pre-filled with the current mode.
        Dim s As String = InputBox("Enter new Mode: 0-directly to serial port, 1-to RGB_LED object", "Mode", mode)
        If s Is "" Then
            Exit Sub
        End If
        If Not IsNumeric(s) Then
            Exit Sub
        End If
        Dim value As Integer = CInt(s)
        ' Only 0 or 1 is accepted; anything else leaves the mode as it was.
        If value <> 0 And value <> 1 Then
            Exit Sub
        End If

        ' Takes effect on the next scroll or check-box event; nothing is resent when the mode
        ' changes.
        mode = value
        DisplayMsg(mode.ToString)

    End Sub

End Class
