Imports FXTH87_ProgramV2._12客户定制.My

''' <summary>The start, and jobs 4, 7 and 12: the windows' options, their rules and the clear buttons.</summary>
Public Class OptionsTests
    ''' <summary>
    ''' The three clicks must open the default form instances, because the checks below read them
    ''' through MyProject.Forms rather than through new objects. Each window is closed at the end so
    ''' it does not stay open after the test.
    ''' </summary>
    <Fact>
    Public Sub MainOpensEachWindowWithItsImagesAndListIcons()
        MyProject.Forms.Main.Show()
        MyProject.Forms.Main.DownloadButton.PerformClick()
        MyProject.Forms.Main.DownloadOfflineButton.PerformClick()
        MyProject.Forms.Main.GetBinButton.PerformClick()
        Dim lists = {MyProject.Forms.DownloadForm.ImageList1, MyProject.Forms.DownloadOfflineForm.ImageList1, MyProject.Forms.GetBinForm.ImageList1}
        ' Assert.All fails at the first list whose image count is not exactly two.
        Assert.All(lists, Sub(l) Assert.Equal(2, l.Images.Count))
        Assert.NotNull(MyProject.Forms.DownloadForm.StartDownButton.Image)
        Assert.NotNull(MyProject.Forms.DownloadOfflineForm.GetLimitTimesLeftButton.Image)
        Assert.NotNull(MyProject.Forms.GetBinForm.GetBinLineDataButton.Image)
        MyProject.Forms.DownloadForm.Close()
        MyProject.Forms.DownloadOfflineForm.Close()
        MyProject.Forms.GetBinForm.Close()
    End Sub

    <Fact>
    Public Sub DownloadOptionsToggleAndLockAsksFirst()
        Using f As New DownloadForm
            f.Show()
            ' ResetImgButton starts on, and one mouse-down turns it off with no prompt. This shows
            ' how a plain option toggles.
            Assert.True(IsOn(f.ResetImgButton))
            Fire(f.ResetImgButton, "OnMouseDown")
            Assert.False(IsOn(f.ResetImgButton))
            ' The lock option asks before changing. Answering No must raise exactly one message
            ' and leave the lock off. Answering Yes turns it on.
            Using d As New Dialogs(DialogResult.No)
                Fire(f.LockImgButton, "OnMouseDown")
                Assert.Single(d.Messages)
            End Using
            Assert.False(IsOn(f.LockImgButton))
            Using d As New Dialogs(DialogResult.Yes)
                Fire(f.LockImgButton, "OnMouseDown")
            End Using
            Assert.True(IsOn(f.LockImgButton))
            ' With the lock on, both the ID box and the address box are disabled. Turning the ID
            ' option on enables both of them.
            Assert.False(f.IDTextBox.Enabled Or f.AddrTextBox.Enabled)
            Fire(f.IDImgButton, "OnMouseDown")
            Assert.True(f.IDTextBox.Enabled And f.AddrTextBox.Enabled)
            Using d As New Dialogs()
                ' This option must not toggle. Instead it shows exactly one message containing the
                ' given text.
                Fire(f.TirePosButton, "OnMouseDown")
                Assert.Contains("此功能已禁用", Assert.Single(d.Messages))
            End Using
            f.DownloadLog.Text = "log"
            f.CleanBuf.PerformClick()
            Assert.Equal("", f.DownloadLog.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Each row gives the typed ID and address, the text expected after focus leaves each box, and
    ''' the total message count. Lower-case hex is upper-cased with no message. A value that is too
    ''' short or not hex is reset to zeros and raises one message, so the second and third rows
    ''' expect two.
    ''' </summary>
    <Theory>
    <InlineData("12ab56cd", "12AB56CD", "de05", "DE05", 0)>
    <InlineData("123", "00000000", "DE0", "0000", 2)>
    <InlineData("1234567g", "00000000", "de0x", "0000", 2)>
    Public Sub IDAndAddressAreCheckedWhenLeft(ByVal id As String, ByVal idAfter As String, ByVal addr As String, ByVal addrAfter As String, ByVal messages As Integer)
        Using f As New DownloadOfflineForm, d As New Dialogs()
            f.Show()
            f.IDTextBox.Text = id
            Fire(f.IDTextBox, "OnLeave", EventArgs.Empty)
            f.IDAddrTextBox.Text = addr
            Fire(f.IDAddrTextBox, "OnLeave", EventArgs.Empty)
            Assert.Equal({idAfter, addrAfter}, {f.IDTextBox.Text, f.IDAddrTextBox.Text})
            Assert.Equal(messages, d.Messages.Count)
        End Using
    End Sub

    <Fact>
    Public Sub IDIncrementOnlyWhileIDIsOn()
        Using f As New DownloadOfflineForm, d As New Dialogs()
            f.Show()
            ' Pressing ID increment before the ID option is on gives one message and leaves its
            ' box disabled. Turning ID off again also switches the increment off, so the
            ' dependency holds in both directions.
            Fire(f.IDPlusImgButton, "OnMouseDown")
            Assert.Contains("请先打开烧录ID选项", Assert.Single(d.Messages))
            Assert.False(f.IDPlusTextBox.Enabled)
            Fire(f.IDImgButton, "OnMouseDown")
            Fire(f.IDPlusImgButton, "OnMouseDown")
            Assert.True(IsOn(f.IDPlusImgButton) And f.IDPlusTextBox.Enabled)
            Fire(f.IDImgButton, "OnMouseDown")
            Assert.False(IsOn(f.IDPlusImgButton))
            Assert.False(f.IDTextBox.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub LimitToggleOnlyWhileUpdateBoxIsTicked()
        Using f As New DownloadOfflineForm, d As New Dialogs()
            f.Show()
            ' The limit option is refused until the checkbox is ticked. Unticking the box alone,
            ' with no mouse-down, turns the option off and disables its box.
            Fire(f.LimitTimesButton, "OnMouseDown")
            Assert.Contains("请先勾选", Assert.Single(d.Messages))
            Assert.False(f.LimitTimesTextBox.Enabled)
            f.LimitTimesEnableCheckBox.Checked = True
            Fire(f.LimitTimesButton, "OnMouseDown")
            Assert.True(IsOn(f.LimitTimesButton) And f.LimitTimesTextBox.Enabled)
            f.LimitTimesEnableCheckBox.Checked = False
            Assert.False(IsOn(f.LimitTimesButton) Or f.LimitTimesTextBox.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' The value 600000 is the upper bound and is kept without a warning. The values 0 and 600001,
    ''' and any text that is not a number, are replaced by 1 with a warning. Setting Text directly
    ''' is enough to run the check.
    ''' </summary>
    <Theory>
    <InlineData("600000", "600000", False)>
    <InlineData("0", "1", True)>
    <InlineData("600001", "1", True)>
    <InlineData("abc", "1", True)>
    Public Sub BurnCountMustLieIn1To600000(ByVal typed As String, ByVal kept As String, ByVal warned As Boolean)
        Using f As New DownloadOfflineForm, d As New Dialogs()
            f.Show()
            f.LimitTimesTextBox.Text = typed
            Assert.Equal(kept, f.LimitTimesTextBox.Text)
            Assert.Equal(warned, d.Messages.Count > 0)
        End Using
    End Sub

    <Fact>
    Public Sub ReadBackClearEmptiesLogAndLabels()
        Using f As New GetBinForm
            f.Show()
            ' The log and labels are first given values that differ from their defaults. This
            ' proves that the clear button restores them: an empty log, the first and fourth
            ' addresses, and eight zero bytes.
            f.GetBinLog.Text = "log"
            f.Addr1Label.Text = "D000H:"
            f.AddrVal4Label.Text = "FF,FF,FF,FF,FF,FF,FF,FF,"
            f.CleanBufButton.PerformClick()
            Assert.Equal({"", "C000H:", "C018H:", "00,00,00,00,00,00,00,00,"}, {f.GetBinLog.Text, f.Addr1Label.Text, f.Addr4Label.Text, f.AddrVal4Label.Text})
        End Using
    End Sub
End Class
