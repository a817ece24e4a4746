Namespace Global.RGB_LED

    ' Drives the LED controller's channels 1 to 4 (A to D) through the SPortV it is handed.
    Public Class RGB_LED

        Private sport As SPortV.SPortV
        Private Contr_Range As Integer = 500            ' range of Direct Control commands

        Public Property LowLimit As Integer
        Public Property HighLimit As Integer

        Public Sub New(ByVal port As SPortV.SPortV)
            sport = port
        End Sub

        ' Sends "AV", the channel's letter and the value in three digits; returns sport.Write's result.
        Private Function Send(ByVal channel As Integer, ByVal cmd_value As Integer) As Integer
            Return sport.Write("AV" + "ABCD".Substring(channel - 1, 1) + cmd_value.ToString("D3"))
        End Function

        ' A slider value 0 to 100, mapped between LowLimit and HighLimit as the UI's mode 0 maps it.
        Public Function ChannelIntensity(ByVal channel As Integer, ByVal value As Integer) As Integer
            Return Send(channel, Contr_Range - (LowLimit + Convert.ToInt32(Convert.ToSingle(value) * (HighLimit - LowLimit) / 100)))
        End Function

        ' "on" sends the 000 end of the command scale, anything else the 500 end.
        Public Function ChannelIntensity(ByVal channel As Integer, ByVal state As String) As Integer
            If state = "on" Then
                Return Send(channel, 0)
            End If
            Return Send(channel, Contr_Range)
        End Function

    End Class

End Namespace
