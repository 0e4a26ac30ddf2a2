''' <summary>
''' Startup window: holds the serial port USART1 that every window uses and opens the three windows.
''' </summary>
Public Class Main

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MyForm.FormInit(Me)
        ' The list offers the machine's ports; any other port path can be typed in.
        PortComboBox.Items.AddRange(SerialPort.GetPortNames())
        If PortComboBox.Items.Count > 0 Then PortComboBox.SelectedIndex = 0
    End Sub

    Private Sub OpenPortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenPortButton.Click
        If USART1.IsOpen Then
            USART1.Close()
        Else
            Try
                USART1.PortName = PortComboBox.Text
                USART1.Open()
            Catch ex As Exception
                MyMsgBox.MsgBoxInformation("串口打开失败,", ex.Message)
            End Try
        End If
        OpenPortButton.Text = IIf(USART1.IsOpen, "关闭串口", "打开串口")
        PortComboBox.Enabled = Not USART1.IsOpen
    End Sub

    Private Sub DownloadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadButton.Click
        DownloadForm.Show()
    End Sub

    Private Sub DownloadOfflineButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadOfflineButton.Click
        DownloadOfflineForm.Show()
    End Sub

    Private Sub GetBinButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetBinButton.Click
        GetBinForm.Show()
    End Sub
End Class
