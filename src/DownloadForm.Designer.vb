<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DownloadForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DownloadForm))
        Me.FileListView = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PathTextBox = New System.Windows.Forms.TextBox()
        Me.FilePathButton = New System.Windows.Forms.Button()
        Me.AnalysisFileButton = New System.Windows.Forms.Button()
        Me.DownloadLog = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ResetImgButton = New System.Windows.Forms.PictureBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ResetLabel = New System.Windows.Forms.Label()
        Me.CleanBuf = New System.Windows.Forms.Button()
        Me.StartDownButton = New System.Windows.Forms.Button()
        Me.LockImgButton = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.IDImgButton = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.IDTextBox = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.AddrTextBox = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.RBRadioButton = New System.Windows.Forms.RadioButton()
        Me.RFRadioButton = New System.Windows.Forms.RadioButton()
        Me.LBRadioButton = New System.Windows.Forms.RadioButton()
        Me.LFRadioButton = New System.Windows.Forms.RadioButton()
        Me.TireCarImg = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TirePosButton = New System.Windows.Forms.PictureBox()
        CType(Me.ResetImgButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.LockImgButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.IDImgButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.TireCarImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TirePosButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FileListView
        '
        Me.FileListView.Alignment = System.Windows.Forms.ListViewAlignment.[Default]
        Me.FileListView.Location = New System.Drawing.Point(12, 45)
        Me.FileListView.Name = "FileListView"
        Me.FileListView.Size = New System.Drawing.Size(520, 454)
        Me.FileListView.SmallImageList = Me.ImageList1
        Me.FileListView.TabIndex = 25
        Me.FileListView.UseCompatibleStateImageBehavior = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.Tag = "0"
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "errorIco.png")
        Me.ImageList1.Images.SetKeyName(1, "rightIco.png")
        '
        'PathTextBox
        '
        Me.PathTextBox.Font = New System.Drawing.Font("宋体", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.PathTextBox.Location = New System.Drawing.Point(12, 12)
        Me.PathTextBox.Multiline = True
        Me.PathTextBox.Name = "PathTextBox"
        Me.PathTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PathTextBox.Size = New System.Drawing.Size(429, 29)
        Me.PathTextBox.TabIndex = 26
        Me.PathTextBox.Text = "请选择烧录文档..."
        '
        'FilePathButton
        '
        Me.FilePathButton.Location = New System.Drawing.Point(447, 10)
        Me.FilePathButton.Name = "FilePathButton"
        Me.FilePathButton.Size = New System.Drawing.Size(40, 31)
        Me.FilePathButton.TabIndex = 27
        Me.FilePathButton.UseVisualStyleBackColor = True
        '
        'AnalysisFileButton
        '
        Me.AnalysisFileButton.Location = New System.Drawing.Point(493, 10)
        Me.AnalysisFileButton.Name = "AnalysisFileButton"
        Me.AnalysisFileButton.Size = New System.Drawing.Size(40, 31)
        Me.AnalysisFileButton.TabIndex = 28
        Me.AnalysisFileButton.UseVisualStyleBackColor = True
        '
        'DownloadLog
        '
        Me.DownloadLog.Location = New System.Drawing.Point(533, 329)
        Me.DownloadLog.Multiline = True
        Me.DownloadLog.Name = "DownloadLog"
        Me.DownloadLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DownloadLog.Size = New System.Drawing.Size(240, 170)
        Me.DownloadLog.TabIndex = 29
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ResetImgButton
        '
        Me.ResetImgButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ResetImgButton.Location = New System.Drawing.Point(163, 14)
        Me.ResetImgButton.Name = "ResetImgButton"
        Me.ResetImgButton.Size = New System.Drawing.Size(70, 32)
        Me.ResetImgButton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.ResetImgButton.TabIndex = 2
        Me.ResetImgButton.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ResetImgButton)
        Me.GroupBox3.Controls.Add(Me.ResetLabel)
        Me.GroupBox3.Location = New System.Drawing.Point(533, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(239, 52)
        Me.GroupBox3.TabIndex = 32
        Me.GroupBox3.TabStop = False
        '
        'ResetLabel
        '
        Me.ResetLabel.AutoSize = True
        Me.ResetLabel.Font = New System.Drawing.Font("宋体", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ResetLabel.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.ResetLabel.Location = New System.Drawing.Point(6, 20)
        Me.ResetLabel.Name = "ResetLabel"
        Me.ResetLabel.Size = New System.Drawing.Size(133, 19)
        Me.ResetLabel.TabIndex = 4
        Me.ResetLabel.Text = "自动复位执行:"
        '
        'CleanBuf
        '
        Me.CleanBuf.Location = New System.Drawing.Point(697, 248)
        Me.CleanBuf.Name = "CleanBuf"
        Me.CleanBuf.Size = New System.Drawing.Size(75, 80)
        Me.CleanBuf.TabIndex = 34
        Me.CleanBuf.UseVisualStyleBackColor = True
        '
        'StartDownButton
        '
        Me.StartDownButton.Location = New System.Drawing.Point(533, 248)
        Me.StartDownButton.Name = "StartDownButton"
        Me.StartDownButton.Size = New System.Drawing.Size(163, 80)
        Me.StartDownButton.TabIndex = 33
        Me.StartDownButton.UseVisualStyleBackColor = True
        '
        'LockImgButton
        '
        Me.LockImgButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LockImgButton.Location = New System.Drawing.Point(163, 14)
        Me.LockImgButton.Name = "LockImgButton"
        Me.LockImgButton.Size = New System.Drawing.Size(70, 32)
        Me.LockImgButton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LockImgButton.TabIndex = 2
        Me.LockImgButton.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.Label1.Location = New System.Drawing.Point(6, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(133, 19)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "自动加密芯片:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.LockImgButton)
        Me.GroupBox2.Location = New System.Drawing.Point(533, 45)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(239, 52)
        Me.GroupBox2.TabIndex = 31
        Me.GroupBox2.TabStop = False
        '
        'IDImgButton
        '
        Me.IDImgButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IDImgButton.Location = New System.Drawing.Point(163, 14)
        Me.IDImgButton.Name = "IDImgButton"
        Me.IDImgButton.Size = New System.Drawing.Size(70, 32)
        Me.IDImgButton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.IDImgButton.TabIndex = 2
        Me.IDImgButton.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("宋体", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.Label2.Location = New System.Drawing.Point(6, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 19)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "烧录用户ID:"
        '
        'IDTextBox
        '
        Me.IDTextBox.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.IDTextBox.Location = New System.Drawing.Point(163, 52)
        Me.IDTextBox.Name = "IDTextBox"
        Me.IDTextBox.Size = New System.Drawing.Size(70, 23)
        Me.IDTextBox.TabIndex = 7
        Me.IDTextBox.Text = "00000000"
        Me.IDTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("宋体", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.Label4.Location = New System.Drawing.Point(6, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "用户ID:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.AddrTextBox)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.IDTextBox)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.IDImgButton)
        Me.GroupBox4.Location = New System.Drawing.Point(533, 87)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(239, 86)
        Me.GroupBox4.TabIndex = 30
        Me.GroupBox4.TabStop = False
        '
        'AddrTextBox
        '
        Me.AddrTextBox.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.AddrTextBox.Location = New System.Drawing.Point(117, 52)
        Me.AddrTextBox.Name = "AddrTextBox"
        Me.AddrTextBox.Size = New System.Drawing.Size(42, 23)
        Me.AddrTextBox.TabIndex = 40
        Me.AddrTextBox.Text = "DE00"
        Me.AddrTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.RBRadioButton)
        Me.GroupBox5.Controls.Add(Me.RFRadioButton)
        Me.GroupBox5.Controls.Add(Me.LBRadioButton)
        Me.GroupBox5.Controls.Add(Me.LFRadioButton)
        Me.GroupBox5.Controls.Add(Me.TireCarImg)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.TirePosButton)
        Me.GroupBox5.Location = New System.Drawing.Point(533, 163)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(239, 86)
        Me.GroupBox5.TabIndex = 36
        Me.GroupBox5.TabStop = False
        '
        'RBRadioButton
        '
        Me.RBRadioButton.AutoSize = True
        Me.RBRadioButton.Location = New System.Drawing.Point(217, 55)
        Me.RBRadioButton.Name = "RBRadioButton"
        Me.RBRadioButton.Size = New System.Drawing.Size(14, 13)
        Me.RBRadioButton.TabIndex = 11
        Me.RBRadioButton.TabStop = True
        Me.RBRadioButton.UseVisualStyleBackColor = True
        '
        'RFRadioButton
        '
        Me.RFRadioButton.AutoSize = True
        Me.RFRadioButton.Location = New System.Drawing.Point(217, 22)
        Me.RFRadioButton.Name = "RFRadioButton"
        Me.RFRadioButton.Size = New System.Drawing.Size(14, 13)
        Me.RFRadioButton.TabIndex = 10
        Me.RFRadioButton.TabStop = True
        Me.RFRadioButton.UseVisualStyleBackColor = True
        '
        'LBRadioButton
        '
        Me.LBRadioButton.AutoSize = True
        Me.LBRadioButton.Location = New System.Drawing.Point(174, 55)
        Me.LBRadioButton.Name = "LBRadioButton"
        Me.LBRadioButton.Size = New System.Drawing.Size(14, 13)
        Me.LBRadioButton.TabIndex = 9
        Me.LBRadioButton.TabStop = True
        Me.LBRadioButton.UseVisualStyleBackColor = True
        '
        'LFRadioButton
        '
        Me.LFRadioButton.AutoSize = True
        Me.LFRadioButton.Location = New System.Drawing.Point(174, 22)
        Me.LFRadioButton.Name = "LFRadioButton"
        Me.LFRadioButton.Size = New System.Drawing.Size(14, 13)
        Me.LFRadioButton.TabIndex = 8
        Me.LFRadioButton.TabStop = True
        Me.LFRadioButton.UseVisualStyleBackColor = True
        '
        'TireCarImg
        '
        Me.TireCarImg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TireCarImg.Enabled = False
        Me.TireCarImg.Location = New System.Drawing.Point(184, 14)
        Me.TireCarImg.Name = "TireCarImg"
        Me.TireCarImg.Size = New System.Drawing.Size(35, 66)
        Me.TireCarImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.TireCarImg.TabIndex = 7
        Me.TireCarImg.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("宋体", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.Label6.Location = New System.Drawing.Point(6, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(161, 19)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "轮胎位置识别码："
        '
        'TirePosButton
        '
        Me.TirePosButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TirePosButton.Location = New System.Drawing.Point(10, 47)
        Me.TirePosButton.Name = "TirePosButton"
        Me.TirePosButton.Size = New System.Drawing.Size(70, 32)
        Me.TirePosButton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.TirePosButton.TabIndex = 2
        Me.TirePosButton.TabStop = False
        '
        'DownloadForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(774, 502)
        Me.Controls.Add(Me.FileListView)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.CleanBuf)
        Me.Controls.Add(Me.StartDownButton)
        Me.Controls.Add(Me.DownloadLog)
        Me.Controls.Add(Me.AnalysisFileButton)
        Me.Controls.Add(Me.FilePathButton)
        Me.Controls.Add(Me.PathTextBox)
        Me.Name = "DownloadForm"
        Me.Text = "Download"
        CType(Me.ResetImgButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.LockImgButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.IDImgButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.TireCarImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TirePosButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FileListView As System.Windows.Forms.ListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PathTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FilePathButton As System.Windows.Forms.Button
    Friend WithEvents AnalysisFileButton As System.Windows.Forms.Button
    Friend WithEvents DownloadLog As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ResetImgButton As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CleanBuf As System.Windows.Forms.Button
    Friend WithEvents StartDownButton As System.Windows.Forms.Button
    Friend WithEvents ResetLabel As System.Windows.Forms.Label
    Friend WithEvents LockImgButton As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents IDImgButton As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents IDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TirePosButton As System.Windows.Forms.PictureBox
    Friend WithEvents TireCarImg As System.Windows.Forms.PictureBox
    Friend WithEvents LFRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents RBRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents RFRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents LBRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents AddrTextBox As System.Windows.Forms.TextBox
End Class
