''' <summary>
''' Builds outgoing SP37 frames, parses their ASCII replies and validates user-entered addresses and
''' IDs. Commands pass through GetSP37CmdData or GetSP37LineData to SP37DataCombine, which wraps a
''' 1-byte or 34-byte payload in a fixed header, a length byte, the mode, an XOR check byte and CR
''' LF. Replies start with "AT:" followed by the mode in hex. SP37DealReceiveStr converts the hex
''' pairs to bytes, and both public receive functions accept a reply only when its first data byte
''' is 1.
''' </summary>
Module SP37Protocol
    ''' <summary>
    ''' 0x2000 bytes from C000 to DFFF, matching the list view's 256 rows of 32 bytes.
    ''' </summary>
    Public Const S08CODEADDRMIN As UInteger = &HC000
    Public Const S08CODESIZE As UInteger = &H2000
    Public Const S08CODEADDRMAX As UInteger = &HDFFF

    Public Const S08READADDRMIN As UInteger = &H0
    Public Const S08READADDRMAX As UInteger = &HFFFF


    ''' <summary>
    ''' The payload comes from a zeroed buffer, so a single-byte command sends 0.
    ''' </summary>
    Public Function GetSP37CmdData(ByVal cmd As SP37CmdMode, ByRef result() As Byte) As UShort
        Dim data(64) As Byte
        Return SP37DataCombine(cmd, data, result)
    End Function

    Public Function GetSP37LineData(ByVal cmd As SP37CmdMode,
                                    ByVal addr() As Byte,
                                    ByVal data() As Byte,
                                    ByRef result() As Byte) As UShort
        ' Two address bytes in the caller's order, then exactly 32 data bytes, giving the 34 that
        ' SP37DataCombine uses for line modes; data must hold at least 32 bytes.
        Dim lineData(34) As Byte

        lineData(0) = addr(0)
        lineData(1) = addr(1)
        For i As UShort = 0 To &H20 - 1
            lineData(2 + i) = data(i)
        Next
        Return SP37DataCombine(cmd, lineData, result)
    End Function

    Private Function SP37DataCombine(ByVal mode As SP37CmdMode, ByVal data() As Byte, ByRef result() As Byte) As UShort
        Dim LineDataCount As UShort = 0
        Dim datacount As UShort = 0
        Dim totalCount As UShort = 0
        Dim crcData(64) As Byte

        ' Line-data modes, the ones sent through GetSP37LineData, carry 34 payload bytes (2 address
        ' + 32 data); every other mode carries one byte.
        If (mode = SP37CmdMode.Download_Line_Data) _
            Or (mode = SP37CmdMode.DownloadLargeQuantityHex) _
            Or (mode = SP37CmdMode.DownloadOffline_Config) _
            Or (mode = SP37CmdMode.DownloadOffline_Data) _
            Or (mode = SP37CmdMode.DownloadOffline_WriteLimitTimes) _
            Or (mode = SP37CmdMode.GetBinLineData) Then
            LineDataCount = 34
        Else
            LineDataCount = 1
        End If
        datacount = 2 + LineDataCount
        'V1.2 + 1个地址 + 1个数据长度 + 1个数据类型 + 2个CRC + tail 2Ascii
        totalCount = 5 + datacount + 1 + 1 + 1

        '头  V1.2
        result(0) = &HA5
        result(1) = &H3
        result(2) = &H4
        result(3) = &H5
        result(4) = &H21

        ' The length byte is payload + 4: 5 for a command, 38 for a line.
        result(5) = LineDataCount + 4

        result(6) = mode

        For i As UShort = 0 To LineDataCount - 1
            result(7 + i) = data(i)
        Next
        '二进制数据组合完成
        '生成crc
        For m As UShort = 0 To datacount - 1
            crcData(m) = result(5 + m)
        Next
        result(totalCount - 3) = CRCORCal(crcData, datacount)
        '生成结尾
        result(totalCount - 2) = &HD
        result(totalCount - 1) = &HA
        '返回要发送的数据的个数
        Return totalCount
    End Function

    ''' <summary>
    ''' Fails unless the reply matches mode and its first data byte is 1.
    ''' </summary>
    Public Function SP37ReceiveCmd(ByVal str As String, ByVal mode As SP37CmdMode) As Boolean
        Dim data(64) As Byte
        Dim count As UShort = 0
        If SP37DealReceiveStr(str, mode, data, count) = False Then
            Return False
        Else
            If 1 <> data(0) Then
                Return False
            End If
            Return True
        End If
    End Function

    Public Function GetSP37DownOfflineConfigData(ByVal configSt As Boolean,
                                                 ByVal hexLineCount As UInt16,
                                                 ByVal resetAndRun As Boolean,
                                                 ByVal lock As Boolean,
                                                 ByVal UseID As Boolean,
                                                 ByVal IDAutoPlus As Byte,
                                                 ByVal ID As UInteger,
                                                 ByVal tyreSt As Boolean,
                                                 ByVal tyrePos As Byte,
                                                 ByVal IdAddr As UInt16,
                                                 ByVal checkCRC As Boolean,
                                                 ByRef resultData() As Byte) As Boolean
        ' The 16-byte layout puts hexLineCount high byte first and ID and IdAddr low byte first:
        ' ID 0x12345678 fills bytes 7 to 10 as 78 56 34 12.
        resultData(0) = IIf(configSt, YesOrNo.Yes, YesOrNo.No)
        resultData(1) = (hexLineCount >> 8) And &HFF
        resultData(2) = (hexLineCount And &HFF)
        resultData(3) = IIf(resetAndRun, YesOrNo.Yes, YesOrNo.No)
        resultData(4) = IIf(lock, YesOrNo.Yes, YesOrNo.No)
        resultData(5) = IIf(UseID, YesOrNo.Yes, YesOrNo.No)
        resultData(6) = IDAutoPlus
        resultData(7) = (ID And &HFFUI)
        resultData(8) = (ID >> 8) And &HFFUI
        resultData(9) = (ID >> 16) And &HFFUI
        resultData(10) = (ID >> 24) And &HFFUI
        resultData(11) = IIf(tyreSt, YesOrNo.Yes, YesOrNo.No)
        resultData(12) = tyrePos
        resultData(13) = IdAddr And &HFF
        resultData(14) = (IdAddr >> 8) And &HFF
        resultData(15) = IIf(checkCRC, YesOrNo.Yes, YesOrNo.No)

        Return True
    End Function

    Public Function GetSP37DownOfflineLimitTimeData(ByVal status As Boolean,
                                                    ByVal times As UInt32,
                                                    ByRef resultData() As Byte) As Boolean
        ' Three bytes, high first, so only the low 24 bits of times are kept: 0x012345 becomes 01
        ' 23 45.
        resultData(0) = IIf(status, YesOrNo.Yes, YesOrNo.No)
        resultData(1) = (times >> 16) And &HFFUI
        resultData(2) = (times >> 8) And &HFFUI
        resultData(3) = (times) And &HFFUI
        Return True
    End Function

    Public Function SP37ReceiveData(ByVal str As String,
                                    ByVal mode As SP37CmdMode,
                                    ByRef rdata() As Byte,
                                    ByRef rdataCount As UInt16) As Boolean
        Dim tempRdata(64) As Byte
        Dim count As UInt16 = 0
        If SP37DealReceiveStr(str, mode, tempRdata, count) = False Then
            Return False
        Else
            If 1 <> tempRdata(0) Then
                Return False
            End If
            ' rdataCount leaves out the leading status byte, and rdata starts with the byte after
            ' it.
            rdataCount = count - 1
            For i As UInt16 = 0 To rdataCount
                rdata(i) = tempRdata(i + 1)
            Next
            Return True
        End If
    End Function

    Private Function SP37DealReceiveStr(ByVal str As String,
                                        ByVal mode As SP37CmdMode,
                                        ByRef data() As Byte,
                                        ByRef dataCount As UInt16) As Boolean
        Dim replyMode As UInt16

        If str.Length < 9 Then '表示获取到错误的指令
            Return False
        End If

        If StrComp("AT:", Mid(str, 1, 3), vbBinaryCompare) <> 0 Then '表示头标志错误
            Return False
        End If
        replyMode = DataConver.str2hexNoCal(Mid(str, 4, 2))
        If mode <> replyMode Then '表示指令类型错误
            Return False
        End If
        ' The reply is "AT:", two mode digits, data pairs and two trailing characters, so (length
        ' − 7) \ 2 data bytes: "AT:" & mode & "01" & CR LF has 9 characters and gives one byte, 1.
        dataCount = (str.Length - 3 - 2 - 2) \ 2 '头3byte 结尾(\r\n);
        For i As UInt16 = 0 To dataCount - 1
            data(i) = DataConver.str2hexNoCal(Mid(str, 6 + 2 * i, 2))
        Next
        Return True
    End Function

    Private Function CRCORCal(ByVal data() As Byte, ByVal count As UShort) As Byte
        Dim ans As UShort = 0
        For i As UShort = 0 To count - 1
            ans = ans Xor data(i)
        Next
        Return ans
    End Function

    Public Function SP37AddrRangeCheck(ByVal addr As UInt32, ByVal RangeMin As UInt32, ByVal RangeMax As UInt32)
        ' Both bounds are inclusive.
        If (addr >= (RangeMin)) And (addr <= (RangeMax)) Then
            Return True
        End If
        Return False
    End Function

    Public Function SP37AddrCheckAndAline(ByVal addr As UInt32, ByRef addrAline As UInt32) As Boolean
        If (addr < 0) Or (addr > S08READADDRMAX) Then
            MyMsgBox.MsgBoxInformation("输入的地址超限或有误,", "请重新输入!", "确保范围为[0x0000,0xFFFF]")
            Return False
        End If
        'A5 03 04 05 22 03 40 FF 00 B3 DF
        '对齐到32个字节
        addrAline = (addr >> 5) << 5
        Return True
    End Function

    Public Function SP37AddrCheckAndAline(ByVal addrStr As String, ByRef addrAline As UInt32) As Boolean
        Return SP37AddrCheckAndAline(DataConver.str2hexNoCal(addrStr), addrAline)
    End Function

    Public Function SP37AddrCheckAndAline(ByVal addrstr As String, ByRef addrAlineStr As String) As Boolean
        Dim addrAline As UInt32
        Dim st As Boolean = False
        st = SP37AddrCheckAndAline(addrstr, addrAline)
        If st Then
            ' "X4" gives at least four upper-case hex digits, so "1234" comes back as "1220".
            addrAlineStr = Format(addrAline, "X4")
            Return True
        Else
            Return False
        End If

    End Function

    Public Function CheckIDValidity(ByRef IDStr As String) As Boolean
        Dim Result As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(IDStr, "[a-f0-9]{8}", _
                                                               Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' Match alone also finds 8 hex digits inside a longer string, so the length check requires
        ' exactly 8. On failure IDStr becomes "00000000"; on success it is upper-cased.
        If (Result.Success = False) Or (IDStr.Length <> 8) Then
            MyMsgBox.MsgBoxInformation("用户ID输入超限或有误,请重新输入!", "ID范围[00000000,FFFFFFFF]", _
            "正确格式例如: 00000000,12345678,12FF55AA ...")
            IDStr = "00000000"
            Return False
        Else
            IDStr = UCase(IDStr)
            Return True
        End If
    End Function

    Public Function CheckAddrValidity(ByRef Str As String) As Boolean
        Dim Result As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(Str, "[a-f0-9]{4}", _
                                                               Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' Same rule with 4 digits: "aabb" becomes "AABB", and anything else is reset to "0000".
        If (Result.Success = False) Or (Str.Length <> 4) Then
            MyMsgBox.MsgBoxInformation("地址输入超限或有误,请重新输入!", "地址范围[0000,FFFF]", _
            "正确格式例如: 0000,1234,AABB ...")
            Str = "0000"
            Return False
        Else
            Str = UCase(Str)
            Return True
        End If
    End Function

End Module
