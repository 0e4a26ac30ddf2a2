''' <summary>Jobs 1, 2, 5 and 10: picking, analysing and saving burn files, and the file rules.</summary>
Public Class AnalysisTests
    ''' <summary>One S19 record with its count and checksum worked out.</summary>
    Private Shared Function Rec(ByVal type As Integer, ByVal addr As String, ByVal data As String) As String
        Dim body As String = Format((addr.Length + data.Length) \ 2 + 1, "X2") & addr & data
        Dim sum As Integer = 0
        For i As Integer = 1 To body.Length Step 2
            sum += CInt("&H" & Mid(body, i, 2))
        Next
        Return "S" & type & body & Format(255 - (sum And 255), "X2") & vbCrLf
    End Function

    Private Const Bytes0To15 As String = "000102030405060708090A0B0C0D0E0F"
    Private Const Bytes16To31 As String = "101112131415161718191A1B1C1D1E1F"

    Private Shared Function Analyse(ByVal path As String, ByRef messages As List(Of String)) As String()
        Using f As New DownloadForm, d As New Dialogs()
            f.Show()
            f.PathTextBox.Text = path
            f.AnalysisFileButton.PerformClick()
            messages = d.Messages
            Return Rows(f.FileListView)
        End Using
    End Function

    <Fact>
    Public Sub FolderButtonPutsThePickedFileInThePathBox()
        Dim path As String = TempFile("pick.s19", GoodS19)
        Using f As New DownloadForm
            f.Show()
            Using New Dialogs(dialog:=f.OpenFileDialog1, fileName:=path)
                f.FilePathButton.PerformClick()
            End Using
            Assert.Equal(path, f.PathTextBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub GoodS19FillsRowsAndSplitsARecordAcrossTwoLines()
        Dim messages As List(Of String) = Nothing
        Dim rows = Analyse(TempFile("good.s19", GoodS19), messages)
        Assert.Empty(messages)
        Assert.Equal({"C000:" & Bytes0To15 & New String("0"c, 24) & "10111213",
                      "C020:" & "1415161718191A1B1C1D1E1F" & New String("0"c, 40)}, rows)
    End Sub

    <Fact>
    Public Sub S2S3RecordsLandAndS7EndsTheFile()
        Dim text As String = Rec(2, "00C040", Bytes0To15) & Rec(3, "0000DFE0", Bytes16To31) & Rec(7, "00000000", "")
        Dim messages As List(Of String) = Nothing
        Dim rows = Analyse(TempFile("types.s19", text), messages)
        Assert.Empty(messages)
        Assert.Equal({"C040:" & Bytes0To15 & New String("0"c, 32), "DFE0:" & Bytes16To31 & New String("0"c, 32)}, rows)
    End Sub

    <Fact>
    Public Sub GoodBinFillsRowsFromOffsetC000()
        Dim image(&HE000 - 1) As Byte
        For i As Integer = 0 To 31
            image(&HC000 + i) = i
        Next
        image(&HDFFF) = &HAA
        Dim path As String = TempFile("good.bin")
        IO.File.WriteAllBytes(path, image)
        Dim messages As List(Of String) = Nothing
        Dim rows = Analyse(path, messages)
        Assert.Empty(messages)
        Assert.Equal({"C000:" & Bytes0To15 & Bytes16To31, "DFE0:" & New String("0"c, 62) & "AA"}, rows)
    End Sub

    <Theory>
    <InlineData("missing.s19", Nothing, "文件不存在")>
    <InlineData("noend.s19", "S113C000000102030405060708090A0B0C0D0E0FB4", "文件未检测到结束标记")>
    <InlineData("checksum.s19", "S113C000000102030405060708090A0B0C0D0E0FB5|S9030000FC", "解析存在错误")>
    <InlineData("low.s19", "S113BFF0000102030405060708090A0B0C0D0E0FC5|S9030000FC", "文件地址超限")>
    <InlineData("other.hex", ":00000001FF", "文件格式错误")>
    Public Sub BadFileGivesItsMessageAndLeavesTheListEmpty(ByVal name As String, ByVal text As String, ByVal message As String)
        Dim path As String = TempFile(name)
        IO.File.Delete(path)
        If text IsNot Nothing Then IO.File.WriteAllText(path, text.Replace("|", vbCrLf) & vbCrLf)
        Dim messages As List(Of String) = Nothing
        Assert.Empty(Analyse(path, messages))
        Assert.Contains(message, Assert.Single(messages))
    End Sub

    <Theory>
    <InlineData(&HBFFF, False)>
    <InlineData(&HC000, True)>
    <InlineData(&HE000, True)>
    <InlineData(&HE001, False)>
    Public Sub BinSizeMustLieInC000ToE000(ByVal size As Integer, ByVal accepted As Boolean)
        Dim path As String = TempFile("size.bin")
        IO.File.WriteAllBytes(path, New Byte(size - 1) {})
        Dim messages As List(Of String) = Nothing
        Assert.Empty(Analyse(path, messages))
        Assert.Equal(If(accepted, 0, 1), messages.Count)
    End Sub

    <Fact>
    Public Sub OfflineWindowAnalysesTheSameWay()
        Using f As New DownloadOfflineForm, d As New Dialogs()
            f.Show()
            f.PathTextBox.Text = TempFile("offline.s19", GoodS19)
            f.AnalysisFileButton.PerformClick()
            Assert.Equal({"C000", "C020"}, f.FileListView.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
        End Using
    End Sub

    <Fact>
    Public Sub SavedReadBackListAnalysesAgain()
        Dim path As String = TempFile("saved.bin")
        IO.File.Delete(path)
        Using f As New GetBinForm
            f.Show()
            f.HexFileListView.Items(1).SubItems(2).Text = Bytes0To15 & Bytes16To31
            Using New Dialogs(dialog:=f.SaveFileDialog1, fileName:=path)
                f.FilePathButton.PerformClick()
            End Using
        End Using
        Assert.Equal(&HE000, New IO.FileInfo(path).Length)
        Dim messages As List(Of String) = Nothing
        Assert.Equal({"C020:" & Bytes0To15 & Bytes16To31}, Analyse(path, messages))
    End Sub
End Class
