''' <summary>
'''传输文件的列表
'''STATUS     |ADDR | Data        |BinPos
'''已传输No.1|0000 | 04,00,02,FC |----------------->0000
'''已传输No.2|0001 | 04,00,02,F3 |----------------->0001
''' </summary>
''' <remarks></remarks>
Public Class DownloadOfflineForm

#Region "Member"
    ''' <summary>
    ''' Column indexes of each list row's subitems, matching the status, address and data columns in
    ''' the class summary; StartDownButton_Click reads the address and data through them and writes
    ''' the status column.
    ''' </summary>
    Const StatussubItemPos As UInt16 = &H0
    Const AddrsubItemPos As UInt16 = &H1
    Const LineDatasubItemPos As UInt16 = &H2
    ''' <summary>
    ''' Image-button toggles created in ButtonImageInit; their GetStatus values enable the matching
    ''' text boxes and feed the config that is sent after the file rows.
    ''' </summary>
    Dim ResetCheckBox As MyCheckBox
    Dim LockCheckBox As MyCheckBox
    Dim IDCheckBox As MyCheckBox
    Dim IDPlusCheckBox As MyCheckBox
    Dim TirePosCheckBox As MyCheckBox
    Dim LimitTimesCheckBox As MyCheckBox
    ''' <summary>
    ''' Tire position chosen by the four radio buttons; it starts at LF and is sent only as data,
    ''' with its enable flag taken from TirePosCheckBox.
    ''' </summary>
    Dim TirePosVal As TirePosition.TirePosVal_E = TirePosition.TirePosVal_E.TirePosLFVal

#End Region
    ''' <summary>
    '''界面初始化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DownloadOfflineForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.downloadOfflineIco
        '窗口初始化
        Call MyForm.FormInit(Me)
        ' Must run before any MouseDown or download handler, because those use the MyCheckBox
        ' fields it creates.
        Call ButtonImageInit()
        Call ListViewInit(FileListView, ImageList1)

    End Sub

    Private Function ButtonImageInit() As Boolean

        FilePathButton.Image = My.Resources.folder
        AnalysisFileButton.Image = My.Resources.Analysis

        ' Reset starts on and every other option starts off, so each dependent text box and radio
        ' button below begins disabled.
        ResetCheckBox = New MyCheckBox(True, ResetImgButton)
        LockCheckBox = New MyCheckBox(False, LockImgButton)
        IDCheckBox = New MyCheckBox(False, IDImgButton)
        IDPlusCheckBox = New MyCheckBox(False, IDPlusImgButton)
        TirePosCheckBox = New MyCheckBox(False, TirePosButton)
        LimitTimesCheckBox = New MyCheckBox(False, LimitTimesButton)


        IDTextBox.Enabled = IDCheckBox.GetStatus
        IDAddrTextBox.Enabled = IDCheckBox.GetStatus
        IDPlusTextBox.Enabled = IDPlusCheckBox.GetStatus
        LimitTimesTextBox.Enabled = LimitTimesCheckBox.GetStatus
        LimitTimesLeftTextBox.Enabled = False

        LFRadioButton.Select()
        LFRadioButton.Enabled = TirePosCheckBox.GetStatus
        RFRadioButton.Enabled = TirePosCheckBox.GetStatus
        LBRadioButton.Enabled = TirePosCheckBox.GetStatus
        RBRadioButton.Enabled = TirePosCheckBox.GetStatus


        GetLimitTimesLeftButton.Image = My.Resources.GetLimitTimesLeftButton
        StartDownButton.Image = My.Resources.startDownloadOffline
        CleanBuf.Image = My.Resources.startCleanBuf
        TireCarImg.Image = My.Resources.tireCar

        Return True
    End Function

    Private Sub FilePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilePathButton.Click
        Dim filename As String = ""

        ' The filter offers s19 and bin files; the path box changes only when a file was chosen,
        ' and the caret moves to the end so the file name stays in view.
        If FileOpt.FileOpen("s19文件(*.s19)|*.s19|bin文件(*.bin)|*.bin", OpenFileDialog1, filename) Then
            PathTextBox.Clear()
            PathTextBox.AppendText(filename)
            PathTextBox.SelectionStart = PathTextBox.Text.Length
        End If

    End Sub

    Private Sub AnalysisFileButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalysisFileButton.Click

        ' Only fills the list for preview; StartDownButton_Click parses the file again itself, so
        ' a path edited after analysis still takes effect.
        Call File2ListView(FileListView, PathTextBox.Text)

    End Sub

    Private Sub StartDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartDownButton.Click

        Dim LineData As String
        Dim AddrData As String
        Dim IDPlusStep As Byte
        Dim i As UInt16
        Dim Status As Boolean = False
        ' A config or limit-count write sends the first 32 bytes of its buffer as the line.
        Dim ConfigData(64) As Byte
        Dim LimitTimesData(64) As Byte
        ' Each click opens a new communicator on Main.USART1; every step below logs its result,
        ' and any failure jumps to SP37RawDataErr, skipping all later steps.
        Dim SP37Communicate As New SP37Communicate(Main.USART1)

        Status = File2ListView(FileListView, PathTextBox.Text)

        '检测文本解析是否OK
        TextBoxAddLine(DownloadLog, SP37Communicate.SP37ReturnStatusStr("文件解析", Status))
        If Status = False Then GoTo SP37RawDataErr
        FileListView.Update()

        '先发送清除配置信息
        Call SP37Protocol.GetSP37DownOfflineConfigData(False, 0, False, False, False, 0, 0, False, 0, 0, False, ConfigData)
        Status = SP37Communicate.SP37WriteLineData2Slave(SP37CmdMode.DownloadOffline_Config, ConfigData)
        TextBoxAddLine(DownloadLog, SP37Communicate.SP37ReturnStatusStr("清除配置信息", Status))
        If Status = False Then GoTo SP37RawDataErr

        ' Rows go out in list order; a row is marked 已传输 with image 1 only after its write
        ' succeeds, so after a failure the marked rows show how far the transfer got.
        For i = 0 To FileListView.Items.Count - 1
            AddrData = FileListView.Items(i).SubItems(AddrsubItemPos).Text
            LineData = FileListView.Items(i).SubItems(LineDatasubItemPos).Text

            Status = SP37Communicate.SP37WriteLineData2Slave(SP37CmdMode.DownloadOffline_Data, AddrData, LineData, DownloadLog)
            If Status = False Then GoTo SP37RawDataErr

            FileListView.Items(i).SubItems(StatussubItemPos).Text = "已传输"
            FileListView.Items(i).ImageIndex = 1
            FileListView.Items(i).EnsureVisible()
            FileListView.Update()
        Next

        ' The step stays zero unless the ID-plus toggle is on, and IDPlusImgButton_MouseDown turns
        ' that toggle on only while the ID toggle is on.
        IDPlusStep = &H0
        If IDPlusCheckBox.GetStatus Then IDPlusStep = str2hexNoCal(IDPlusTextBox.Text)
        ' This second config write sets the True flag and the number of rows just sent, plus the
        ' current option toggles; it is reached only after every row write succeeded.
        Call SP37Protocol.GetSP37DownOfflineConfigData(True,
                                               FileListView.Items.Count,
                                               ResetCheckBox.GetStatus,
                                               LockCheckBox.GetStatus,
                                               IDCheckBox.GetStatus,
                                               IDPlusStep,
                                               str2hexNoCal(IDTextBox.Text),
                                               TirePosCheckBox.GetStatus,
                                               str2hexNoCal(TirePosition.GetTirePosStr(TirePosVal)),
                                               str2hexNoCal(IDAddrTextBox.Text),
                                               False,
                                               ConfigData)

        Status = SP37Communicate.SP37WriteLineData2Slave(SP37CmdMode.DownloadOffline_Config, ConfigData)
        TextBoxAddLine(DownloadLog, SP37Communicate.SP37ReturnStatusStr("重新写配置", Status))
        If Status = False Then GoTo SP37RawDataErr


        ' The limit-count record is sent only when the enable box is ticked; with the box unticked
        ' this step is skipped. When the box is ticked, the record is sent even if the limit
        ' toggle is off, with the toggle's state passed in.
        If Me.LimitTimesEnableCheckBox.CheckState = Windows.Forms.CheckState.Checked Then
            Call GetSP37DownOfflineLimitTimeData(LimitTimesCheckBox.GetStatus, LimitTimesTextBox.Text, LimitTimesData)
            Status = SP37Communicate.SP37WriteLineData2Slave(SP37CmdMode.DownloadOffline_WriteLimitTimes, LimitTimesData)
            If Status = False Then
                If LimitTimesCheckBox.GetStatus = False Then
                    TextBoxAddLine(DownloadLog, SP37Communicate.SP37ReturnStatusStr("烧录次数限制关闭", Status))
                Else
                    TextBoxAddLine(DownloadLog, SP37Communicate.SP37ReturnStatusStr("烧录次数限制打开", Status))
                End If

                GoTo SP37RawDataErr
            Else
                If LimitTimesCheckBox.GetStatus = False Then
                    TextBoxAddLine(DownloadLog, SP37Communicate.SP37ReturnStatusStr("烧录次数限制关闭", Status))
                Else
                    ' Success with the limit on is logged under the command mode itself rather
                    ' than a text label.
                    TextBoxAddLine(DownloadLog, SP37Communicate.SP37ReturnStatusStr(SP37CmdMode.DownloadOffline_WriteLimitTimes, Status))
                End If

            End If
        End If


        ' Reached only when every step above succeeded; the failure path ends at the label without
        ' this summary line.
        TextBoxAddLine(DownloadLog, SP37Communicate.SP37ReturnStatusStr("脱机文件制作", True))
        TextBoxAddLine(DownloadLog, "******************************")

        Exit Sub
SP37RawDataErr:
    End Sub

    Private Sub IDTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles IDTextBox.Leave

        SP37Protocol.CheckIDValidity(IDTextBox.Text)

    End Sub

    Private Sub AddrTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles IDAddrTextBox.Leave

        SP37Protocol.CheckAddrValidity(IDAddrTextBox.Text)

    End Sub

    Private Sub LimitTimesTextBox_TextChanged(sender As Object, e As EventArgs) Handles LimitTimesTextBox.TextChanged
        ' The implicit string-to-UInt32 conversion throws on empty, negative or non-numeric text,
        ' for example when the box is cleared, and the catch then falls back to 1.
        Dim LimitTimes As UInt32 = 1
        Try
            LimitTimes = LimitTimesTextBox.Text
        Catch ex As Exception
            MsgBox(ex.Message)
            LimitTimes = 1
        End Try

        ' Accepted values are 1 to 600000; for example "0" or "700000" shows the range message and
        ' becomes 1.
        If LimitTimes < 1 Or LimitTimes > 600000 Then
            MyMsgBox.MsgBoxInformation("烧录次数超出范围", "请确保范围[0-600000]")
            LimitTimes = 1
        End If

        ' Writing the value back normalises the text, so "007" becomes "7", and a rejected entry
        ' becomes "1".
        LimitTimesTextBox.Text = LimitTimes.ToString


    End Sub

    Private Sub CleanBuf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CleanBuf.Click
        DownloadLog.Clear()
    End Sub


    Private Sub ResetImgButton_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ResetImgButton.MouseDown
        ResetCheckBox.ChangeStatus(ResetImgButton)
    End Sub

    Private Sub LockImgButton_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles LockImgButton.MouseDown
        ' Turning the lock on needs WarnLock.SP37WarnLock to return True; turning it off needs no
        ' confirmation.
        If LockCheckBox.GetStatus = False Then
            If WarnLock.SP37WarnLock Then
                LockCheckBox.ChangeStatus(LockImgButton)
            End If
        Else
            LockCheckBox.ChangeStatus(LockImgButton)
        End If
    End Sub

    Private Sub IDImgButton_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles IDImgButton.MouseDown
        IDCheckBox.ChangeStatus(IDImgButton)
        If IDCheckBox.GetStatus = True Then
            Me.IDTextBox.Enabled = True
            Me.IDAddrTextBox.Enabled = True
        Else
            Me.IDTextBox.Enabled = False
            Me.IDAddrTextBox.Enabled = False

            ' ID plus depends on ID, so switching ID off also switches ID plus off.
            If IDPlusCheckBox.GetStatus Then
                IDPlusCheckBox.ChangeStatus(IDPlusImgButton)
            End If

        End If


    End Sub

    Private Sub IDPlusImgButton_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles IDPlusImgButton.MouseDown
        ' Only switching ID plus on is blocked while ID is off; switching it off is always
        ' allowed.
        If IDPlusCheckBox.GetStatus = False Then
            If IDCheckBox.GetStatus = False Then
                MyMsgBox.MsgBoxInformation("请先打开烧录ID选项!")
                Exit Sub
            End If
        End If

        IDPlusCheckBox.ChangeStatus(IDPlusImgButton)


        IDPlusTextBox.Enabled = IDPlusCheckBox.GetStatus
    End Sub

    Private Sub TirePosButton_MouseDown(sender As Object, e As System.EventArgs) Handles TirePosButton.MouseDown

        ' The handler never changes TirePosCheckBox, so the tire-position flag stays off and the
        ' radio buttons stay disabled as set in ButtonImageInit.
        MyMsgBox.MsgBoxInformation("此功能已禁用")
    End Sub

    Private Sub LimitTimesEnableCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles LimitTimesEnableCheckBox.CheckedChanged

        If Me.LimitTimesEnableCheckBox.CheckState = Windows.Forms.CheckState.Checked Then
            MyMsgBox.MsgBoxInformation("更新此配置需要重新烧录一次离线文件", "即此配置是连同离线文件一起被烧录的")
        Else
            ' Unticking the enable box forces the limit toggle off and disables its text box, so
            ' the two cannot disagree.
            LimitTimesCheckBox.SetStatus(False, LimitTimesButton)
            LimitTimesTextBox.Enabled = LimitTimesCheckBox.GetStatus
        End If

    End Sub

    Private Sub LimitTimesButton_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles LimitTimesButton.MouseDown

        ' The limit toggle can change only while the enable box is ticked.
        If Me.LimitTimesEnableCheckBox.CheckState = Windows.Forms.CheckState.Checked Then
            LimitTimesCheckBox.ChangeStatus(LimitTimesButton)
            LimitTimesTextBox.Enabled = LimitTimesCheckBox.GetStatus
        Else
            MyMsgBox.MsgBoxInformation("请先勾选 更新烧录次数配置选项")
        End If

    End Sub

    Private Sub GetLimitTimesLeftButton_Click(sender As Object, e As EventArgs) Handles GetLimitTimesLeftButton.Click
        Dim RxData(64) As Byte
        Dim RxDataLen As UInt16 = 0
        Dim Status As Boolean = False
        Dim SP37Communicate As New SP37Communicate(Main.USART1)

        ' The reply buffer is read only when the command succeeds; RxData(0) equal to zero means
        ' no limit, and otherwise bytes 1 to 3 hold the remaining count, high byte first.
        Status = SP37Communicate.SP37SendCmd2Slave(SP37CmdMode.DownloadOffline_ReadLimitTimes, RxData, RxDataLen, DownloadLog)
        If Status Then
            If RxData(0) = 0 Then
                LimitTimesLeftTextBox.Text = "无限制"
            Else
                ' For example, bytes 00, 02, 58 give 0*65536 + 2*256 + &H58 = 600; the Byte values
                ' widen to Integer in the multiplication, so counts up to 16777215 fit without
                ' overflow.
                LimitTimesLeftTextBox.Text = (RxData(1) * 256 * 256 + RxData(2) * 256 + RxData(3)).ToString
            End If

        Else
            LimitTimesLeftTextBox.Text = "未知"
        End If

    End Sub

    Private Sub LFRadioButton_Click(sender As Object, e As EventArgs) Handles LFRadioButton.Click
        ' Each radio click only stores the position; StartDownButton_Click reads it when it builds
        ' the final config.
        TirePosVal = TirePosition.TirePosVal_E.TirePosLFVal

    End Sub

    Private Sub RFRadioButton_Click(sender As Object, e As EventArgs) Handles RFRadioButton.Click
        TirePosVal = TirePosition.TirePosVal_E.TirePosRFVal
    End Sub

    Private Sub LBRadioButton_Click(sender As Object, e As EventArgs) Handles LBRadioButton.Click
        TirePosVal = TirePosition.TirePosVal_E.TirePosLBVal
    End Sub

    Private Sub RBRadioButton_Click(sender As Object, e As EventArgs) Handles RBRadioButton.Click
        TirePosVal = TirePosition.TirePosVal_E.TirePosRBVal
    End Sub


End Class
