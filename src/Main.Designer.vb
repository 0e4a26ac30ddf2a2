<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.USART1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PortComboBox = New System.Windows.Forms.ComboBox()
        Me.OpenPortButton = New System.Windows.Forms.Button()
        Me.DownloadButton = New System.Windows.Forms.Button()
        Me.DownloadOfflineButton = New System.Windows.Forms.Button()
        Me.GetBinButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'USART1
        '
        Me.USART1.BaudRate = 115200
        Me.USART1.ReadTimeout = 2000
        Me.USART1.WriteTimeout = 2000
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.Text = "串口:"
        '
        'PortComboBox
        '
        Me.PortComboBox.Location = New System.Drawing.Point(60, 12)
        Me.PortComboBox.Name = "PortComboBox"
        Me.PortComboBox.Size = New System.Drawing.Size(200, 20)
        '
        'OpenPortButton
        '
        Me.OpenPortButton.Location = New System.Drawing.Point(270, 10)
        Me.OpenPortButton.Name = "OpenPortButton"
        Me.OpenPortButton.Size = New System.Drawing.Size(90, 24)
        Me.OpenPortButton.Text = "打开串口"
        '
        'DownloadButton
        '
        Me.DownloadButton.Location = New System.Drawing.Point(12, 50)
        Me.DownloadButton.Name = "DownloadButton"
        Me.DownloadButton.Size = New System.Drawing.Size(110, 40)
        Me.DownloadButton.Text = "在线下载"
        '
        'DownloadOfflineButton
        '
        Me.DownloadOfflineButton.Location = New System.Drawing.Point(131, 50)
        Me.DownloadOfflineButton.Name = "DownloadOfflineButton"
        Me.DownloadOfflineButton.Size = New System.Drawing.Size(110, 40)
        Me.DownloadOfflineButton.Text = "离线文件"
        '
        'GetBinButton
        '
        Me.GetBinButton.Location = New System.Drawing.Point(250, 50)
        Me.GetBinButton.Name = "GetBinButton"
        Me.GetBinButton.Size = New System.Drawing.Size(110, 40)
        Me.GetBinButton.Text = "读取芯片"
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 104)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PortComboBox)
        Me.Controls.Add(Me.OpenPortButton)
        Me.Controls.Add(Me.DownloadButton)
        Me.Controls.Add(Me.DownloadOfflineButton)
        Me.Controls.Add(Me.GetBinButton)
        Me.Name = "Main"
        Me.Text = "FXTH87 Program"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents USART1 As System.IO.Ports.SerialPort
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PortComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents OpenPortButton As System.Windows.Forms.Button
    Friend WithEvents DownloadButton As System.Windows.Forms.Button
    Friend WithEvents DownloadOfflineButton As System.Windows.Forms.Button
    Friend WithEvents GetBinButton As System.Windows.Forms.Button
End Class
