' Reads flash contents from the target over the serial link in `Main.USART1`, through
' `SP37Communicate`, and saves them as a binary image or shows a single 32-byte line. Each device
' exchange switches the target into download mode, issues line-read requests, then switches it
' back to normal mode. `HexFileListView` is the shared table: column 1 holds each row's address,
' column 2 its hex text, and column 0 its read status. Reading the chip fills that table, and
' saving writes it back out as raw bytes. `GetBinLog` collects protocol messages from every
' operation.
Imports System.IO
Public Class GetBinForm

    Private Sub GetBin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.getdataIco
        FormInit(Me)
        '画窗体初始化控件
        ButtonImageInit()
        '初始化文件列表
        ListViewInit(HexFileListView, ImageList1)
        '列表总是清空
        ListViewReset(HexFileListView, "未读取")
    End Sub
    Private Function ButtonImageInit() As Boolean
        '文件选择
        FilePathButton.Image = My.Resources.folder
        '转换
        AnalysisHexButton.Image = My.Resources.Analysis
        '清除写Flash缓冲
        CleanBufButton.Image = My.Resources.startCleanBufSmall
        '获取一行数据
        GetBinLineDataButton.Image = My.Resources.GetBinButton

        Return True
    End Function

    ''' <summary>
    ''' Reads every row in the list from the device, using the address text in column 1 as the
    ''' request address. Each row gets its data in column 2, the status "已读取" and image 1.
    ''' </summary>
    Private Sub AnalysisHexButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalysisHexButton.Click
        Dim RxData(64) As Byte '接收数据
        Dim RxDataLen As UShort = 0 '接收数据个数
        Dim status As Boolean = False

        '分析之前清空列表所有数据
        ListViewReset(HexFileListView, "未读取")
        ProgressBarReSet(GetBinProgressBar)
        'SP37协议类
        Dim SP37 As New SP37Communicate(Main.USART1)
        '发送切换到下载模式
        status = SP37.SP37SendCmd2Slave(SP37CmdMode.Switch_Download_Mode, GetBinLog)
        If status = False Then
            '显示错误信息
            SP37.SP37ShowSwitchDownloadModeErr()
            Exit Sub
        End If
        Dim i As UShort
        ' Progress is computed as `i*100 \ (Count-1)`. With 5 rows, row 2 reports 200 \ 4 = 50 and
        ' the last row reports 100. The loop stops at the first failed read, and rows already read
        ' keep their data.
        For i = 0 To HexFileListView.Items.Count - 1
            '发送获取整行数据
            status = SP37.SP37ReadLineDataFromSlave(SP37CmdMode.GetBinLineData, HexFileListView.Items(i).SubItems(1).Text, RxData, RxDataLen, GetBinLog)
            If status = False Then
                '发送获取整行数据失败！
                Exit Sub
            End If
            '显示16进制数据到列表
            HexFileListView.Items(i).SubItems(2).Text = Line32BytesDataChangeToStr(RxData)
            '进度条
            ProgressBarSet(GetBinProgressBar, (i * 100) \ (HexFileListView.Items.Count - 1))
            '状态
            HexFileListView.Items(i).SubItems(0).Text = "已读取"
            HexFileListView.Items(i).ImageIndex = 1
            '定位最后一行
            HexFileListView.Items(i).EnsureVisible()
            '刷新ListView控件
            HexFileListView.Update()
        Next

        '发送切换到正常运行
        status = SP37.SP37SendCmd2Slave(SP37CmdMode.Switch_Normal_Mode, GetBinLog)
        ' The success lines are logged only if switching back to normal mode succeeds.
        If status = False Then
            Exit Sub
        End If
        '显示成功信息
        TextBoxAddLine(GetBinLog, SP37.SP37ReturnStatusStr("芯片读取", True))

        TextBoxAddLine(GetBinLog, "******************************")
    End Sub

    ''' <summary>
    ''' Converts each row's hex text in column 2 back to bytes and writes the rows back to back from
    ''' the start offset. This produces a .bin image of whatever the list currently holds.
    ''' </summary>
    Private Sub FilePathButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilePathButton.Click
        Dim FileFullName As String
        Dim index As UShort
        Dim bw As BinaryWriter
        Dim fs As FileStream
        '2进制写
        SaveFileDialog1.Filter = "|*.bin"
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            FileFullName = SaveFileDialog1.FileName '获取文件名
            ' FileMode.Create truncates any existing file. Writing then starts at 0xC000, so the
            ' image holds only the rows now in the list.
            fs = New FileStream(FileFullName, FileMode.Create, FileAccess.Write)
            '文件写入实例化
            bw = New BinaryWriter(fs)
            '定义文件起始地址
            fs.Position = S08CODEADDRMIN

            ' Rows land at consecutive 32-byte offsets in list order, so a row's file position
            ' depends on its place in the list, not on its address text.
            For index = 0 To HexFileListView.Items.Count - 1
                ' The array has 33 elements (0 to 32), but only the first 32 bytes are written for
                ' each row.
                Dim Line32Bytes(32) As Byte
                StrChangeToLine32BytesData(HexFileListView.Items(index).SubItems(2).Text, Line32Bytes)
                bw.Write(Line32Bytes, 0, 32)
                bw.Flush()
            Next index

            bw.Close()
            fs.Close()
            fs.Dispose()

            TextBoxAddLine(GetBinLog, "******************************")
        End If

    End Sub

    ''' <summary>
    ''' Validates and normalizes the typed address, then reads that one line from the device and
    ''' shows it in the four address/data label pairs.
    ''' </summary>
    Private Sub GetBinLineDataButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetBinLineDataButton.Click
        Dim RxData(64) As Byte '接收数据
        Dim RxDataLen As UShort = 0 '接收数据个数
        Dim status As Boolean = False
        Dim NewAddrStr As String = ""

        ' The normalized address replaces the user's text, so the request and the labels use the
        ' same form.
        If Not SP37AddrCheckAndAline(AddrTextBox.Text, NewAddrStr) Then
            TextBoxAddLine(GetBinLog, "地址输入错误...")
            Exit Sub
        End If
        AddrTextBox.Text = NewAddrStr
        Dim SP37 As New SP37Communicate(Main.USART1)
        '发送切换到下载模式
        status = SP37.SP37SendCmd2Slave(SP37CmdMode.Switch_Download_Mode, GetBinLog)
        If status = False Then
            '发送切换到下载模式失败！
            SP37.SP37ShowSwitchDownloadModeErr()
            Exit Sub
        End If
        '发送获取整行数据
        status = SP37.SP37ReadLineDataFromSlave(SP37CmdMode.GetBinLineData, NewAddrStr, RxData, RxDataLen, GetBinLog)
        If status = False Then
            '发送获取整行数据失败！
            Exit Sub
        End If
        '添加数据到label
        LineData2Label(NewAddrStr, RxData)

        '显示成功信息
        TextBoxAddLine(GetBinLog, SP37.SP37ReturnStatusStr("数据获取", True))
        '发送切换到正常运行
        status = SP37.SP37SendCmd2Slave(SP37CmdMode.Switch_Normal_Mode, GetBinLog)
        If status = False Then
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Clears the log and returns the labels to address C000 with all-zero data.
    ''' </summary>
    Private Sub CleanBufButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CleanBufButton.Click
        '清除日志
        GetBinLog.Clear()
        '清除label信息
        AddrAddToLabel("C000")
        ' A new `Byte` array is zero-filled, so each data label shows "00," eight times.
        Dim Bytedata(32) As Byte
        DataAddToLabel(Bytedata)
    End Sub

    Private Sub LineData2Label(ByVal addr As String, ByVal data As Byte())
        AddrAddToLabel(addr)
        DataAddToLabel(data)
    End Sub

    ''' <summary>
    ''' The labels are updated only if the address passes the check. For example, address C020
    ''' yields "C020H:", "C028H:", "C030H:" and "C038H:", one label per 8-byte group.
    ''' </summary>
    Private Sub AddrAddToLabel(ByVal addr As String)
        Dim Line32BytesAddr As UInt32
        If SP37AddrCheckAndAline(addr, Line32BytesAddr) Then
            Addr1Label.Text = Format(Line32BytesAddr, "X4") & "H:"
            Addr2Label.Text = Format(Line32BytesAddr + 8, "X4") & "H:"
            Addr3Label.Text = Format(Line32BytesAddr + 16, "X4") & "H:"
            Addr4Label.Text = Format(Line32BytesAddr + 24, "X4") & "H:"
        End If
    End Sub

    ''' <summary>
    ''' Splits the first 32 bytes into four groups of 8 and shows each byte as two hex digits
    ''' followed by a comma, for example "0A,FF,...,". The array must hold at least 32 elements.
    ''' </summary>
    Private Sub DataAddToLabel(ByVal data() As Byte)
        '定入接收数据
        Dim Datastr As String = ""
        Dim AddrCnt As UShort = 0
        For AddrCnt = 0 To 7        '数据读取
            Datastr = Datastr + Format(data(AddrCnt), "X2")
            Datastr = Datastr + ","
        Next
        AddrVal1Label.Text = Datastr

        Datastr = ""
        For AddrCnt = 8 To 15        '数据读取
            Datastr = Datastr + Format(data(AddrCnt), "X2")
            Datastr = Datastr + ","
        Next
        AddrVal2Label.Text = Datastr


        Datastr = ""
        For AddrCnt = 16 To 23        '数据读取
            Datastr = Datastr + Format(data(AddrCnt), "X2")
            Datastr = Datastr + ","
        Next
        AddrVal3Label.Text = Datastr

        Datastr = ""
        For AddrCnt = 24 To 31        '数据读取
            Datastr = Datastr + Format(data(AddrCnt), "X2")
            Datastr = Datastr + ","
        Next
        AddrVal4Label.Text = Datastr
    End Sub
End Class
