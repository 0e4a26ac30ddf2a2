''' <summary>
''' One SP37 exchange with the programmer board over the serial port: send a frame, wait for the
''' "AT:" reply line within the port's ReadTimeout and check it.
''' </summary>
Public Class SP37Communicate
    Private Port As SerialPort

    Public Sub New(ByVal serialPort As SerialPort)
        Port = serialPort
    End Sub

    ''' <summary>
    ''' Sends count bytes of frame and returns the reply with its CR LF, or Nothing when the port is
    ''' closed or no reply comes in time (the reason goes to log).
    ''' </summary>
    Private Function SP37Exchange(ByVal frame() As Byte, ByVal count As UShort, ByVal log As TextBox) As String
        If Not Port.IsOpen Then
            If log IsNot Nothing Then MyTextBox.TextBoxAddLine(log, "串口未打开")
            Return Nothing
        End If
        Try
            Port.DiscardInBuffer()
            Port.Write(frame, 0, count)
            Return Port.ReadTo(vbCrLf) & vbCrLf
        Catch ex As Exception
            If log IsNot Nothing Then MyTextBox.TextBoxAddLine(log, "烧录器无应答: " & ex.Message)
            Return Nothing
        End Try
    End Function

    Public Function SP37SendCmd2Slave(ByVal mode As SP37CmdMode, ByVal log As TextBox) As Boolean
        Dim frame(64) As Byte
        Dim reply As String = SP37Exchange(frame, GetSP37CmdData(mode, frame), log)
        Dim status As Boolean = reply IsNot Nothing AndAlso SP37ReceiveCmd(reply, mode)
        MyTextBox.TextBoxAddLine(log, SP37ReturnStatusStr(mode, status))
        Return status
    End Function

    Public Function SP37SendCmd2Slave(ByVal mode As SP37CmdMode, ByRef data() As Byte, ByRef count As UInt16, ByVal log As TextBox) As Boolean
        Dim frame(64) As Byte
        Dim reply As String = SP37Exchange(frame, GetSP37CmdData(mode, frame), log)
        Dim status As Boolean = reply IsNot Nothing AndAlso SP37ReceiveData(reply, mode, data, count)
        MyTextBox.TextBoxAddLine(log, SP37ReturnStatusStr(mode, status))
        Return status
    End Function

    ''' <summary>
    ''' Writes one 32-byte line (64 hex characters) at the address given as hex text.
    ''' </summary>
    Public Function SP37WriteLineData2Slave(ByVal mode As SP37CmdMode, ByVal addrStr As String, ByVal lineStr As String, ByVal log As TextBox) As Boolean
        Dim line(32) As Byte
        StrChangeToLine32BytesData(lineStr, line)
        Dim status As Boolean = SP37WriteLine(mode, DataConver.str2hexNoCal(addrStr), line, log)
        MyTextBox.TextBoxAddLine(log, addrStr & " " & SP37ReturnStatusStr(mode, status))
        Return status
    End Function

    ''' <summary>
    ''' Sends data(0..31) as the line, at address 0000.
    ''' </summary>
    Public Function SP37WriteLineData2Slave(ByVal mode As SP37CmdMode, ByVal data() As Byte) As Boolean
        Return SP37WriteLine(mode, 0, data, Nothing)
    End Function

    Private Function SP37WriteLine(ByVal mode As SP37CmdMode, ByVal addr As UInt32, ByVal data() As Byte, ByVal log As TextBox) As Boolean
        Dim reply As String = SP37ExchangeLine(mode, addr, data, log)
        Return reply IsNot Nothing AndAlso SP37ReceiveCmd(reply, mode)
    End Function

    ''' <summary>
    ''' Sends a line frame (address high, address low, 32 data bytes); the reply as SP37Exchange gives it.
    ''' </summary>
    Private Function SP37ExchangeLine(ByVal mode As SP37CmdMode, ByVal addr As UInt32, ByVal data() As Byte, ByVal log As TextBox) As String
        Dim frame(64) As Byte
        Return SP37Exchange(frame, GetSP37LineData(mode, New Byte() {(addr >> 8) And &HFF, addr And &HFF}, data, frame), log)
    End Function

    ''' <summary>
    ''' Reads the 32-byte line at the address given as hex text into data.
    ''' </summary>
    Public Function SP37ReadLineDataFromSlave(ByVal mode As SP37CmdMode, ByVal addrStr As String, ByRef data() As Byte, ByRef count As UInt16, ByVal log As TextBox) As Boolean
        Dim reply As String = SP37ExchangeLine(mode, DataConver.str2hexNoCal(addrStr), New Byte(31) {}, log)
        Dim status As Boolean = reply IsNot Nothing AndAlso SP37ReceiveData(reply, mode, data, count)
        If Not status Then MyTextBox.TextBoxAddLine(log, addrStr & " " & SP37ReturnStatusStr(mode, status))
        Return status
    End Function

    Public Function SP37ReturnStatusStr(ByVal str As String, ByVal status As Boolean) As String
        Return str & IIf(status, "...成功", "...失败")
    End Function

    Public Function SP37ReturnStatusStr(ByVal mode As SP37CmdMode, ByVal status As Boolean) As String
        Return SP37ReturnStatusStr(mode.ToString(), status)
    End Function

    Public Sub SP37ShowSwitchDownloadModeErr()
        MyMsgBox.MsgBoxInformation("Error:切换下载模式失败", "请检查串口与烧录器的连接")
    End Sub
End Class
