''' <summary>
''' Flashes an s19 or bin image into a chip over Main.USART1 through SP37Communicate, with options
''' to write a user ID, lock the chip and reset it afterwards. The file is parsed into FileListView
''' rows, with column 1 holding a page address and column 2 the line's hex data.
''' StartDownButton_Click walks those rows in order, sends each one and marks it downloaded. Four
''' MyCheckBox toggles hold the options and are created in ButtonImageInit, which the Load handler
''' runs before any button handler can read them. The ID and address boxes are enabled only while
''' the ID toggle is on.
''' </summary>
Public Class DownloadForm

    Private ResetCheckBox, LockCheckBox, IDCheckBox, TirePosCheckBox As MyCheckBox
    ''' <summary>
    ''' Holds the wheel chosen by the radio-button click handlers; it starts at LF to match
    ''' LFRadioButton.Select in ButtonImageInit.
    ''' </summary>
    Private TirePosVal As TirePosition.TirePosVal_E = TirePosition.TirePosVal_E.TirePosLFVal
    Private Sub DownloadForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.downloadIco

        MyForm.FormInit(Me)
        ButtonImageInit()

        S19FileToListView.ListViewInit(FileListView, ImageList1)
    End Sub

    Private Function ButtonImageInit() As Boolean
        FilePathButton.Image = My.Resources.folder
        AnalysisFileButton.Image = My.Resources.Analysis

        ' Only the reset toggle starts on, so by default a download ends by switching the chip
        ' back to normal mode, without locking or writing an ID.
        ResetCheckBox = New MyCheckBox(True, ResetImgButton)
        LockCheckBox = New MyCheckBox(False, LockImgButton)
        IDCheckBox = New MyCheckBox(False, IDImgButton)
        TirePosCheckBox = New MyCheckBox(False, TirePosButton)

        ' The ID toggle starts off, so both text boxes start disabled.
        IDTextBox.Enabled = IDCheckBox.GetStatus
        AddrTextBox.Enabled = IDCheckBox.GetStatus

        LFRadioButton.Select()
        ' TirePosCheckBox starts off and its handler never changes it, so these radio buttons stay
        ' disabled.
        LFRadioButton.Enabled = TirePosCheckBox.GetStatus
        RFRadioButton.Enabled = TirePosCheckBox.GetStatus
        LBRadioButton.Enabled = TirePosCheckBox.GetStatus
        RBRadioButton.Enabled = TirePosCheckBox.GetStatus

        StartDownButton.Image = My.Resources.startDownload
        CleanBuf.Image = My.Resources.startCleanBuf

        TireCarImg.Image = My.Resources.tireCar
        Return True
    End Function
    Private Sub FilePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilePathButton.Click
        Dim Str As String = ""
        ' The chosen path comes back in Str; the text box is replaced only when FileOpen reports
        ' True.
        If (FileOpt.FileOpen("s19文件(*.s19)|*.s19|bin文件(*.bin)|*.bin", OpenFileDialog1, Str) = True) Then
            PathTextBox.Clear()
            PathTextBox.AppendText(Str)
            ' Moving the caret to the end keeps the file-name end of a long path in view.
            PathTextBox.SelectionStart = PathTextBox.Text.Length
        End If

    End Sub

    Private Sub AnalysisButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalysisFileButton.Click
        ' Parses and shows the file without talking to the chip.
        S19FileToListView.File2ListView(FileListView, PathTextBox.Text)
    End Sub

    Private Sub StartDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartDownButton.Click
        Dim IDAddr As UShort
        Dim IDAddrPage As String
        Dim IDLineNum As UShort
        Dim DataAddrPage, DataLine As String
        Dim Status As Boolean = False
        Dim Communicate As New SP37Communicate(Main.USART1)

        ' The file is parsed again here, so the list always matches the current path even if
        ' Analysis was never pressed; a parse failure is logged and stops the run before any
        ' command is sent.
        Status = S19FileToListView.File2ListView(FileListView, PathTextBox.Text)
        If (Status = False) Then
            MyTextBox.TextBoxAddLine(DownloadLog, Communicate.SP37ReturnStatusStr("文件解析", Status))
            Exit Sub
        End If
        MyTextBox.TextBoxAddLine(DownloadLog, Communicate.SP37ReturnStatusStr("文件解析", Status))
        FileListView.Update()

        ' The mode switch, lock check and erase run in this order, and any failure aborts before a
        ' single line is written.
        Status = Communicate.SP37SendCmd2Slave(SP37CmdMode.Switch_Download_Mode, DownloadLog)
        If (Status = False) Then
            Communicate.SP37ShowSwitchDownloadModeErr()
            Exit Sub
        End If

        Status = Communicate.SP37SendCmd2Slave(SP37CmdMode.Check_Lock, DownloadLog)
        If (Status = False) Then
            MyMsgBox.MsgBoxInformation("Error:芯片被加密", "无法执行操作")
            Exit Sub
        End If

        Status = Communicate.SP37SendCmd2Slave(SP37CmdMode.Erase_Ship, DownloadLog)
        If (Status = False) Then
            MyMsgBox.MsgBoxInformation("Error:擦除芯片失败")
            Exit Sub
        End If

        '' 11111000 00000
        IDAddr = (DataConver.str2hexNoCal(AddrTextBox.Text) >> 5) << 5
        ' The low 5 bits of the parsed address are cleared to get its 32-byte page. For example,
        ' &H1234 becomes &H1220, formatted as "1220", and that string is compared with column 1 of
        ' each row.
        IDAddrPage = Format(IDAddr, "X4")

        '' 11111
        IDLineNum = ((DataConver.str2hexNoCal(AddrTextBox.Text) And &H1F) * 2) + 1      ''每行4字节，每两个字符为1字节
        ' Records whether the file already had a row on the ID page, so the ID is not written a
        ' second time.
        Dim IDSearched As Boolean = False
        ''搜索ID是否存在数据
        For i As UShort = 0 To (FileListView.Items.Count - 1)
            DataAddrPage = FileListView.Items.Item(i).SubItems.Item(1).Text
            DataLine = FileListView.Items.Item(i).SubItems.Item(2).Text
            If (IDCheckBox.GetStatus() = True) Then
                ' The Mid statement overwrites DataLine in place without growing it; only the
                ' string sent to the chip is patched, and the list cell keeps the file's data.
                If (StrComp(DataAddrPage, IDAddrPage) = 0) Then
                    ''相等
                    ''用户数据替换
                    Mid(DataLine, IDLineNum, IDTextBox.Text.Length) = IDTextBox.Text
                    IDSearched = True
                End If
            End If
            ' The first failed write aborts the run, leaving the erased chip partly written and
            ' the rest of the rows unmarked.
            Status = Communicate.SP37WriteLineData2Slave(SP37CmdMode.Download_Line_Data, DataAddrPage, DataLine, DownloadLog)
            If (Status = False) Then
                MyMsgBox.MsgBoxInformation("Error:当前数据烧录失败")
                Exit Sub
            End If
            ' EnsureVisible and Update repaint each row as it is done, because this loop runs on
            ' the UI thread.
            FileListView.Items.Item(i).SubItems.Item(0).Text = "已下载"
            FileListView.Items.Item(i).ImageIndex = 1       ''已下载
            FileListView.Items.Item(i).EnsureVisible()
            FileListView.Update()
        Next

        ''用户ID设置
        Dim UserIDAddrPage, UserIDLine As String
        UserIDAddrPage = IDAddrPage
        ' If the file has no row on the ID page, a 64-character line (one 32-byte page) from
        ' GetAllZeroStr gets the ID patched in and is written as its own page.
        UserIDLine = DataConver.GetAllZeroStr(64)
        If (IDCheckBox.GetStatus() And (IDSearched = False)) Then
            Mid(UserIDLine, IDLineNum, IDTextBox.Text.Length) = IDTextBox.Text
            Status = Communicate.SP37WriteLineData2Slave(SP37CmdMode.Download_Line_Data, UserIDAddrPage, UserIDLine, DownloadLog)
            MyTextBox.TextBoxAddLine(DownloadLog, Communicate.SP37ReturnStatusStr("添加ID", Status))
            If (Status = False) Then
                MyMsgBox.MsgBoxInformation("Error:用户ID写入失败")
                Exit Sub
            End If
        End If

        ' Success is logged before locking and reset, so a later failure shows up after this
        ' entry.
        MyTextBox.TextBoxAddLine(DownloadLog, Communicate.SP37ReturnStatusStr("芯片烧录", True))

        ''加密
        If (LockCheckBox.GetStatus() = True) Then
            Status = Communicate.SP37SendCmd2Slave(SP37CmdMode.Lock_Ship, DownloadLog)
            If (Status = False) Then
                MyMsgBox.MsgBoxInformation("Error:芯片锁定失败")
                Exit Sub
            End If
        End If

        ''自动复位
        If (ResetCheckBox.GetStatus = True) Then
            Status = Communicate.SP37SendCmd2Slave(SP37CmdMode.Switch_Normal_Mode, DownloadLog)
            If (Status = False) Then
                Exit Sub
            End If
        End If
        MyTextBox.TextBoxAddLine(DownloadLog, "******************************")

    End Sub

    Private Sub IDTextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IDTextBox.Leave
        ' The check's result is not used here, and the text is kept as typed.
        SP37Protocol.CheckIDValidity(IDTextBox.Text)
    End Sub

    Private Sub AddrTextBox_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles AddrTextBox.Leave
        SP37Protocol.CheckAddrValidity(AddrTextBox.Text)
    End Sub

    Private Sub CleanBuf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CleanBuf.Click
        DownloadLog.Clear()
    End Sub

    Private Sub ResetImgButton_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ResetImgButton.MouseDown
        ResetCheckBox.ChangeStatus(ResetImgButton)
    End Sub

    Private Sub LockImgButton_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LockImgButton.MouseDown
        ' Turning lock on needs confirmation from SP37WarnLock; turning it off does not.
        If (LockCheckBox.GetStatus() = False) Then
            If (WarnLock.SP37WarnLock() = True) Then
                LockCheckBox.ChangeStatus(LockImgButton)
            End If
        Else
            LockCheckBox.ChangeStatus(LockImgButton)
        End If
    End Sub

    Private Sub IDImgButton_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles IDImgButton.MouseDown
        ' Keeps both text boxes enabled only while the ID toggle is on, so an ID is entered only
        ' when it will be used.
        IDCheckBox.ChangeStatus(IDImgButton)
        IDTextBox.Enabled = IDCheckBox.GetStatus
        AddrTextBox.Enabled = IDCheckBox.GetStatus
    End Sub

    Private Sub TirePosButton_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TirePosButton.MouseDown
        ' The toggle's state is never changed, so the wheel radio buttons stay disabled.
        MyMsgBox.MsgBoxInformation("此功能已禁用")
    End Sub

    Private Sub LFRadioButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LFRadioButton.Click
        ' Each radio click records its wheel in TirePosVal.
        Me.TirePosVal = TirePosition.TirePosVal_E.TirePosLFVal
    End Sub

    Private Sub RFRadioButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RFRadioButton.Click
        Me.TirePosVal = TirePosition.TirePosVal_E.TirePosRFVal
    End Sub

    Private Sub LBRadioButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBRadioButton.Click
        Me.TirePosVal = TirePosition.TirePosVal_E.TirePosLBVal
    End Sub

    Private Sub RBRadioButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBRadioButton.Click
        Me.TirePosVal = TirePosition.TirePosVal_E.TirePosRBVal

    End Sub
End Class
