''' <summary>
''' Loads a firmware image from an .s19 or .bin file into a ListView of 256 rows, each holding 32
''' bytes, covering the code region from S08CODEADDRMIN. ListViewInit sets up the columns once.
''' File2ListView then rebuilds zero-filled rows with ListViewReset and passes the file to the
''' S-record or binary loader, and each loader overwrites the data column in place. After a
''' successful load, rows whose data is still the all-zero text are dropped. A failed load empties
''' the list and returns False.
''' </summary>
Module S19FileToListView

    ''' <summary>
    ''' Sub-item indexes of the columns added by ListViewInit; the loaders below address the data
    ''' column with the literal 2.
    ''' </summary>
    Public Const StatussubItemPos As UShort = 0
    Public Const AddrsubItemPos As UShort = 1
    Public Const LineDatasubItemPos As UShort = 2
    Public FileCRCVal As UShort
    Public FileCRCLineDataStr As String = ""
    Public Function ListViewInit(ByVal list As ListView, ByVal correlateImageList As ImageList) As Boolean
        list.View = View.Details
        list.GridLines = True
        list.Width = 520
        list.Columns.Add("Status", 70, HorizontalAlignment.Center)
        list.Columns.Add("addr", 50, HorizontalAlignment.Center)
        list.Columns.Add("data", 400, HorizontalAlignment.Center)
        list.SmallImageList = correlateImageList
        Return True
    End Function

    ''' <summary>
    ''' Row i shows address S08CODEADDRMIN + 0x20*i in hex, so the rows run C000, C020 … DFE0 and
    ''' together cover the 0x2000-byte code region, with the zero text from GetAllZeroStr(&amp;H40)
    ''' as the data.
    ''' </summary>
    Public Function ListViewReset(ByVal list As ListView, ByVal str As String) As Boolean
        Dim item As ListViewItem
        list.Items.Clear()
        For i As UInt16 = 0 To &HFF
            item = list.Items.Add(str)
            list.Items(i).ImageIndex = 0
            item.SubItems.Add(Hex(S08CODEADDRMIN + (&H20 * i)))
            item.SubItems.Add(DataConver.GetAllZeroStr(&H40))
        Next
        Return True
    End Function

    Private Function ListViewSet(ByVal list As ListView, ByVal addr As UInt32, ByVal str As String) As Boolean
        Dim lineNum As UInt16
        Dim iteminsidepos As UInt16
        Dim lineDataLength As UInt16
        ' Row and byte offset within it: addr C01C goes to row 0 at byte 0x1C, which is character
        ' 57 of the data text, two hex characters per byte.
        lineNum = (addr - S08CODEADDRMIN) \ &H20
        iteminsidepos = (addr - S08CODEADDRMIN) Mod &H20
        lineDataLength = str.Length \ 2
        ' The Mid statement replaces characters without changing the string length, so each row
        ' keeps its width.
        If ((iteminsidepos + lineDataLength) <= &H20) Then
            Dim sourceDataStr As String = list.Items(lineNum).SubItems(2).Text
            Mid(sourceDataStr, iteminsidepos * 2 + 1, str.Length) = str
            list.Items(lineNum).SubItems(2).Text = sourceDataStr
        Else
            ' A record spanning two rows is split: with offset 0x1C and 8 data bytes, line1len and
            ' line2len are both 4, so 8 characters finish row lineNum and the next 8 start row
            ' lineNum + 1.
            Dim line1len As UInt16
            Dim line2len As UInt16
            Dim line1Str, line2Str As String
            Dim sourceLine1Str, sourceLine2Str As String
            line1len = &H20 - iteminsidepos
            line2len = lineDataLength - line1len
            line1Str = Mid(str, 1, line1len * 2)
            line2Str = Mid(str, line1len * 2 + 1, line2len * 2)
            sourceLine1Str = list.Items(lineNum).SubItems(2).Text
            sourceLine2Str = list.Items(lineNum + 1).SubItems(2).Text
            Mid(sourceLine1Str, iteminsidepos * 2 + 1, line1Str.Length) = line1Str
            Mid(sourceLine2Str, 1, line2Str.Length) = line2Str

            list.Items(lineNum).SubItems(2).Text = sourceLine1Str
            list.Items(lineNum + 1).SubItems(2).Text = sourceLine2Str
        End If
        Return True
    End Function

    ''' <summary>
    ''' Removes rows whose data text matches the all-zero string exactly. i advances only when a row
    ''' is kept, because Remove shifts the next row into index i.
    ''' </summary>
    Private Function ListCleanAllZeroLine(ByVal list As ListView) As Boolean
        Dim dataAllZeroStr As String
        dataAllZeroStr = DataConver.GetAllZeroStr(&H40)
        Dim i As UInt16 = 0
        While True
            If (i > (list.Items.Count - 1)) Then
                Exit While
            End If
            If (StrComp(list.Items(i).SubItems(2).Text, dataAllZeroStr, vbBinaryCompare) = 0) Then
                list.Items(i).Remove()
            Else
                i += 1
            End If
        End While
        Return True
    End Function

    Private Function S19File2ListView(ByVal list As ListView, ByVal filePath As String) As Boolean
        Dim s19File As IO.StreamReader = New IO.StreamReader(filePath)
        Dim s19Opera As New S19Opt
        Dim RecordStr As String
        Dim st As Boolean
        Dim errorSt As Boolean = True

        While True
            RecordStr = s19File.ReadLine()
            ' ReadLine returns Nothing at end of file, which equals "" here, so a missing
            ' terminator and a blank line both end in this error.
            If RecordStr = "" Then
                MyMsgBox.MsgBoxInformation("文件未检测到结束标记，", "请选择正确的文件！")
                errorSt = True
                Exit While
            End If
            st = s19Opera.AnalysisALine(RecordStr)
            If st = False Then
                MyMsgBox.MsgBoxInformation("解析存在错误，", "请选择正确的文件！")
                errorSt = True
                Exit While
            End If
            If (s19Opera.RecordType = S19RecordType.S0_Record) Then
                '第一行 开始读取头行
            ElseIf ((s19Opera.RecordType >= S19RecordType.S7_Based32BitAddress) _
                   And (s19Opera.RecordType <= S19RecordType.S9_Based16BitAddress)) Then
                '结尾行
                errorSt = False
                Exit While
            Else
                '记录一行行
                If ((s19Opera.Address < S08CODEADDRMIN) Or (s19Opera.Address > S08CODEADDRMAX)) Then
                    MyMsgBox.MsgBoxInformation("文件地址超限，", "请选择正确的烧录文件！")
                    errorSt = True
                    Exit While
                End If
                ListViewSet(list, s19Opera.Address, s19Opera.DataStr)
            End If
        End While
        s19File.Close()
        If (errorSt) Then
            list.Items.Clear()
            Return False
        End If
        ListCleanAllZeroLine(list)
        Return True
    End Function

    Private Function BinFile2ListView(ByVal list As ListView, ByVal filePath As String) As Boolean
        Dim fs As IO.FileStream = New IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read)
        Dim br As IO.BinaryReader = New IO.BinaryReader(fs)
        ' The .bin file is a flat image starting at address 0, so its length must lie between
        ' 0xC000 and 0xE000 inclusive.
        If (fs.Length < S08CODEADDRMIN Or (fs.Length > (S08CODEADDRMAX + 1))) Then
            br.Close()
            fs.Close()
            fs.Dispose()
            list.Items.Clear()
            MyMsgBox.MsgBoxInformation("Bin文件地址超限，", "请选择正确的Bin文件！")
            Return False
        End If
        ' Rows are filled 32 bytes at a time from offset 0xC000. data is a fresh zeroed buffer on
        ' each pass, so bytes past the end of the file stay zero.
        fs.Position = S08CODEADDRMIN
        For i As UInt16 = 0 To (list.Items.Count - 1)
            Dim data(32) As Byte
            br.Read(data, 0, 32)
            list.Items(i).SubItems(2).Text = DataConver.Line32BytesDataChangeToStr(data)
        Next
        br.Close()
        fs.Close()
        fs.Dispose()
        ListCleanAllZeroLine(list)
        Return True
    End Function

    Public Function File2ListView(ByVal list As ListView, ByVal filePath As String) As Boolean
        ' A missing file returns before ListViewReset, so the current rows stay untouched.
        If FileOpt.FileCheckExist(filePath) = False Then
            MyMsgBox.MsgBoxInformation("文件不存在,", "请重新选择文件！")
            Return False
        End If

        ' Both loaders write into these fresh rows. The extension is matched in lower case, and
        ' any other extension empties the list and returns False.
        ListViewReset(list, "未下载")
        Dim fileExtName As String
        fileExtName = IO.Path.GetExtension(filePath)
        fileExtName = LCase(fileExtName)
        If StrComp(fileExtName, ".s19", vbBinaryCompare) = 0 Then
            Return S19File2ListView(list, filePath)
        ElseIf StrComp(fileExtName, ".bin", vbBinaryCompare) = 0 Then
            Return BinFile2ListView(list, filePath)
        End If

        list.Items.Clear()
        MyMsgBox.MsgBoxInformation("文件格式错误,", "请选择.s19或.bin文件！")
        Return False
    End Function

End Module
