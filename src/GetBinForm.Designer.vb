<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GetBinForm
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GetBinForm))
        Me.GetBinLog = New System.Windows.Forms.TextBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.CleanBufButton = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Addr4Label = New System.Windows.Forms.Label()
        Me.Addr3Label = New System.Windows.Forms.Label()
        Me.Addr2Label = New System.Windows.Forms.Label()
        Me.Addr1Label = New System.Windows.Forms.Label()
        Me.AddrVal4Label = New System.Windows.Forms.Label()
        Me.AddrVal3Label = New System.Windows.Forms.Label()
        Me.AddrVal2Label = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.AddrTextBox = New System.Windows.Forms.TextBox()
        Me.AddrVal1Label = New System.Windows.Forms.Label()
        Me.GetBinLineDataButton = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GetBinProgressBar = New System.Windows.Forms.ProgressBar()
        Me.AnalysisHexButton = New System.Windows.Forms.Button()
        Me.FilePathButton = New System.Windows.Forms.Button()
        Me.HexFileListView = New System.Windows.Forms.ListView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GetBinLog
        '
        Me.GetBinLog.Location = New System.Drawing.Point(541, 115)
        Me.GetBinLog.Multiline = True
        Me.GetBinLog.Name = "GetBinLog"
        Me.GetBinLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GetBinLog.Size = New System.Drawing.Size(210, 352)
        Me.GetBinLog.TabIndex = 47
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.Tag = "0"
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "errorIco.png")
        Me.ImageList1.Images.SetKeyName(1, "rightIco.png")
        '
        'CleanBufButton
        '
        Me.CleanBufButton.Location = New System.Drawing.Point(541, 473)
        Me.CleanBufButton.Name = "CleanBufButton"
        Me.CleanBufButton.Size = New System.Drawing.Size(210, 45)
        Me.CleanBufButton.TabIndex = 61
        Me.CleanBufButton.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Addr4Label)
        Me.GroupBox1.Controls.Add(Me.Addr3Label)
        Me.GroupBox1.Controls.Add(Me.Addr2Label)
        Me.GroupBox1.Controls.Add(Me.Addr1Label)
        Me.GroupBox1.Controls.Add(Me.AddrVal4Label)
        Me.GroupBox1.Controls.Add(Me.AddrVal3Label)
        Me.GroupBox1.Controls.Add(Me.AddrVal2Label)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.AddrTextBox)
        Me.GroupBox1.Controls.Add(Me.AddrVal1Label)
        Me.GroupBox1.Controls.Add(Me.GetBinLineDataButton)
        Me.GroupBox1.Location = New System.Drawing.Point(541, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(210, 101)
        Me.GroupBox1.TabIndex = 62
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "获取一行数据(32Byte)"
        '
        'Addr4Label
        '
        Me.Addr4Label.AutoSize = True
        Me.Addr4Label.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Addr4Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Addr4Label.Location = New System.Drawing.Point(8, 81)
        Me.Addr4Label.Name = "Addr4Label"
        Me.Addr4Label.Size = New System.Drawing.Size(41, 12)
        Me.Addr4Label.TabIndex = 85
        Me.Addr4Label.Text = "C018H:"
        '
        'Addr3Label
        '
        Me.Addr3Label.AutoSize = True
        Me.Addr3Label.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Addr3Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Addr3Label.Location = New System.Drawing.Point(8, 69)
        Me.Addr3Label.Name = "Addr3Label"
        Me.Addr3Label.Size = New System.Drawing.Size(41, 12)
        Me.Addr3Label.TabIndex = 84
        Me.Addr3Label.Text = "C010H:"
        '
        'Addr2Label
        '
        Me.Addr2Label.AutoSize = True
        Me.Addr2Label.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Addr2Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Addr2Label.Location = New System.Drawing.Point(8, 57)
        Me.Addr2Label.Name = "Addr2Label"
        Me.Addr2Label.Size = New System.Drawing.Size(41, 12)
        Me.Addr2Label.TabIndex = 83
        Me.Addr2Label.Text = "C008H:"
        '
        'Addr1Label
        '
        Me.Addr1Label.AutoSize = True
        Me.Addr1Label.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Addr1Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Addr1Label.Location = New System.Drawing.Point(8, 45)
        Me.Addr1Label.Name = "Addr1Label"
        Me.Addr1Label.Size = New System.Drawing.Size(41, 12)
        Me.Addr1Label.TabIndex = 82
        Me.Addr1Label.Text = "C000H:"
        '
        'AddrVal4Label
        '
        Me.AddrVal4Label.AutoSize = True
        Me.AddrVal4Label.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.AddrVal4Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AddrVal4Label.Location = New System.Drawing.Point(55, 81)
        Me.AddrVal4Label.Name = "AddrVal4Label"
        Me.AddrVal4Label.Size = New System.Drawing.Size(149, 12)
        Me.AddrVal4Label.TabIndex = 81
        Me.AddrVal4Label.Text = "00,00,00,00,00,00,00,00,"
        '
        'AddrVal3Label
        '
        Me.AddrVal3Label.AutoSize = True
        Me.AddrVal3Label.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.AddrVal3Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AddrVal3Label.Location = New System.Drawing.Point(55, 69)
        Me.AddrVal3Label.Name = "AddrVal3Label"
        Me.AddrVal3Label.Size = New System.Drawing.Size(149, 12)
        Me.AddrVal3Label.TabIndex = 80
        Me.AddrVal3Label.Text = "00,00,00,00,00,00,00,00,"
        '
        'AddrVal2Label
        '
        Me.AddrVal2Label.AutoSize = True
        Me.AddrVal2Label.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.AddrVal2Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AddrVal2Label.Location = New System.Drawing.Point(55, 57)
        Me.AddrVal2Label.Name = "AddrVal2Label"
        Me.AddrVal2Label.Size = New System.Drawing.Size(149, 12)
        Me.AddrVal2Label.TabIndex = 79
        Me.AddrVal2Label.Text = "00,00,00,00,00,00,00,00,"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(6, 23)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(41, 12)
        Me.Label15.TabIndex = 78
        Me.Label15.Text = "Addr :"
        '
        'AddrTextBox
        '
        Me.AddrTextBox.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.AddrTextBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AddrTextBox.Location = New System.Drawing.Point(53, 20)
        Me.AddrTextBox.Name = "AddrTextBox"
        Me.AddrTextBox.Size = New System.Drawing.Size(114, 21)
        Me.AddrTextBox.TabIndex = 77
        Me.AddrTextBox.Text = "C000"
        Me.AddrTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AddrVal1Label
        '
        Me.AddrVal1Label.AutoSize = True
        Me.AddrVal1Label.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.AddrVal1Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AddrVal1Label.Location = New System.Drawing.Point(55, 45)
        Me.AddrVal1Label.Name = "AddrVal1Label"
        Me.AddrVal1Label.Size = New System.Drawing.Size(149, 12)
        Me.AddrVal1Label.TabIndex = 76
        Me.AddrVal1Label.Text = "00,00,00,00,00,00,00,00,"
        '
        'GetBinLineDataButton
        '
        Me.GetBinLineDataButton.Location = New System.Drawing.Point(173, 14)
        Me.GetBinLineDataButton.Name = "GetBinLineDataButton"
        Me.GetBinLineDataButton.Size = New System.Drawing.Size(32, 30)
        Me.GetBinLineDataButton.TabIndex = 75
        Me.GetBinLineDataButton.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.GetBinProgressBar)
        Me.GroupBox2.Controls.Add(Me.AnalysisHexButton)
        Me.GroupBox2.Controls.Add(Me.FilePathButton)
        Me.GroupBox2.Controls.Add(Me.HexFileListView)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(532, 510)
        Me.GroupBox2.TabIndex = 63
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "获取整个FALSH"
        '
        'GetBinProgressBar
        '
        Me.GetBinProgressBar.BackColor = System.Drawing.SystemColors.Highlight
        Me.GetBinProgressBar.Location = New System.Drawing.Point(6, 20)
        Me.GetBinProgressBar.Name = "GetBinProgressBar"
        Me.GetBinProgressBar.Size = New System.Drawing.Size(429, 31)
        Me.GetBinProgressBar.Step = 1
        Me.GetBinProgressBar.TabIndex = 58
        Me.GetBinProgressBar.Tag = ""
        '
        'AnalysisHexButton
        '
        Me.AnalysisHexButton.Location = New System.Drawing.Point(441, 20)
        Me.AnalysisHexButton.Name = "AnalysisHexButton"
        Me.AnalysisHexButton.Size = New System.Drawing.Size(40, 31)
        Me.AnalysisHexButton.TabIndex = 57
        Me.AnalysisHexButton.UseVisualStyleBackColor = True
        '
        'FilePathButton
        '
        Me.FilePathButton.Location = New System.Drawing.Point(487, 20)
        Me.FilePathButton.Name = "FilePathButton"
        Me.FilePathButton.Size = New System.Drawing.Size(40, 31)
        Me.FilePathButton.TabIndex = 56
        Me.FilePathButton.UseVisualStyleBackColor = True
        '
        'HexFileListView
        '
        Me.HexFileListView.Alignment = System.Windows.Forms.ListViewAlignment.[Default]
        Me.HexFileListView.Location = New System.Drawing.Point(6, 55)
        Me.HexFileListView.Name = "HexFileListView"
        Me.HexFileListView.Size = New System.Drawing.Size(520, 450)
        Me.HexFileListView.TabIndex = 55
        Me.HexFileListView.UseCompatibleStateImageBehavior = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(447, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 83
        Me.Label1.Text = "刷新"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(493, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 84
        Me.Label2.Text = "保存"
        '
        'GetBinForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(754, 522)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CleanBufButton)
        Me.Controls.Add(Me.GetBinLog)
        Me.Name = "GetBinForm"
        Me.Text = "GetBin"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GetBinLog As System.Windows.Forms.TextBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents CleanBufButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Addr4Label As System.Windows.Forms.Label
    Friend WithEvents Addr3Label As System.Windows.Forms.Label
    Friend WithEvents Addr2Label As System.Windows.Forms.Label
    Friend WithEvents Addr1Label As System.Windows.Forms.Label
    Friend WithEvents AddrVal4Label As System.Windows.Forms.Label
    Friend WithEvents AddrVal3Label As System.Windows.Forms.Label
    Friend WithEvents AddrVal2Label As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents AddrTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AddrVal1Label As System.Windows.Forms.Label
    Friend WithEvents GetBinLineDataButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GetBinProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents AnalysisHexButton As System.Windows.Forms.Button
    Friend WithEvents FilePathButton As System.Windows.Forms.Button
    Friend WithEvents HexFileListView As System.Windows.Forms.ListView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
