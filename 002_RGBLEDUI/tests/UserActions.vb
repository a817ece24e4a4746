<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives the real form as a user does, against the LED controller stand-in
' (stubs/led-controller/run.sh), which sets LED_PORT and LED_LOG.
Public Class UserActions
    Implements IDisposable

    Public Shared ReadOnly PortName As String = Environment.GetEnvironmentVariable("LED_PORT")
    Protected ReadOnly Form As New RGB_LED_UI.RGB_LED_UI
    Private Shared ReadOnly DeviceLog As String = Environment.GetEnvironmentVariable("LED_LOG")
    Private ReadOnly LogStart As Long = New IO.FileInfo(DeviceLog).Length

    Public Sub New()
        Form.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Form.IsDisposed Then
            Form.Close()
        End If
        Application.DoEvents()
    End Sub

    Protected Sub ChoosePort(ByVal name As String)
        Dim item = Form.mnuPorts.DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text = name)
        item.PerformClick()
    End Sub

    Protected Sub OpenPort()
        ChoosePort(PortName)
        Form.mnuOpenPort.PerformClick()
    End Sub

    ' Moves the slider as a drag does: Value changes, then Scroll is raised.
    Protected Shared Sub Slide(ByVal bar As ScrollBar, ByVal value As Integer)
        bar.Value = value
        Dim onScroll = GetType(ScrollBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        onScroll.Invoke(bar, {New ScrollEventArgs(ScrollEventType.ThumbPosition, value)})
    End Sub

    ' Clicks the menu item and answers the InputBox it opens with text, then OK.
    Protected Shared Sub AnswerInputBox(ByVal item As ToolStripItem, ByVal text As String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.AcceptButton IsNot Nothing)
                If box IsNot Nothing Then
                    timer.Stop()
                    box.Controls.OfType(Of TextBox)().First().Text = text
                    box.AcceptButton.PerformClick()
                End If
            End Sub
        timer.Start()
        item.PerformClick()
        timer.Dispose()
    End Sub

    ' Waits up to a second for the device to receive these lines, and no others, since the test began.
    Protected Sub AssertDeviceReceived(ParamArray lines As String())
        Dim received As String() = {}
        For i = 1 To 50
            Using log As New IO.FileStream(DeviceLog, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                log.Seek(LogStart, IO.SeekOrigin.Begin)
                received = New IO.StreamReader(log).ReadToEnd().Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            End Using
            If received.Length >= lines.Length Then
                Exit For
            End If
            Threading.Thread.Sleep(20)
        Next
        Assert.Equal(lines, received)
    End Sub
End Class
