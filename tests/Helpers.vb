Imports System.Reflection
Imports FXTH87_ProgramV2._12客户定制.My

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the modal windows that the program opens while it is alive: each message box gets
''' Answer and its text is kept in Messages; a file dialog gets FileName typed and confirmed.
''' </summary>
Public Class Dialogs
    Implements IDisposable
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Answer As DialogResult
    Private ReadOnly FileDialog As FileDialog
    Private ReadOnly FileName As String
    Private WithEvents Ticker As New Timer With {.Interval = 50}

    Public Sub New(Optional ByVal answer As DialogResult = DialogResult.OK, Optional ByVal dialog As FileDialog = Nothing, Optional ByVal fileName As String = "")
        Me.Answer = answer
        Me.FileDialog = dialog
        Me.FileName = fileName
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(Field(f, "msgbox_text"))
                f.DialogResult = Answer
            ElseIf f.GetType().Name = "DialogForm" Then
                Field(FileDialog, "fileNameComboBox").Text = FileName
                Field(FileDialog, "openSaveButton").PerformClick()
            End If
        Next
    End Sub

    Private Shared Function Field(ByVal owner As Object, ByVal name As String) As Object
        Dim info As FieldInfo = Nothing
        Dim t As Type = owner.GetType()
        While info Is Nothing
            info = t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
            t = t.BaseType
        End While
        Return info.GetValue(owner)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Stop()
    End Sub
End Class

Public Module Ui
    ''' <summary>A good burn file: 16 bytes at C000 and 16 at C01C, which run into the next row.</summary>
    Public ReadOnly GoodS19 As String =
        "S00600004844521B" & vbCrLf &
        "S113C000000102030405060708090A0B0C0D0E0FB4" & vbCrLf &
        "S113C01C101112131415161718191A1B1C1D1E1F98" & vbCrLf &
        "S9030000FC" & vbCrLf

    ''' <summary>Raises a control's event the way a user's action does, e.g. "OnMouseDown" or "OnLeave".</summary>
    Public Sub Fire(ByVal target As Control, ByVal method As String, Optional ByVal args As EventArgs = Nothing)
        If args Is Nothing Then
            args = New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)
        End If
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
    End Sub

    Public Function TempFile(ByVal name As String, Optional ByVal text As String = Nothing) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "fxth87-" & Process.GetCurrentProcess().Id & "-" & name)
        If text IsNot Nothing Then IO.File.WriteAllText(path, text)
        Return path
    End Function

    Public Function Rows(ByVal list As ListView) As String()
        Return list.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text & ":" & i.SubItems(2).Text).ToArray()
    End Function

    Public ReadOnly Property Port As IO.Ports.SerialPort
        Get
            Return MyProject.Forms.Main.USART1
        End Get
    End Property
End Module

''' <summary>
''' A virtual serial pair made by socat: the program's port USART1 on one end and the board
''' stand-in serving the other end from a background thread.
''' </summary>
Public Class BoardLine
    Implements IDisposable
    Public ReadOnly Board As SP37Board
    Private ReadOnly Socat As Process

    Public Sub New(Optional ByVal board As SP37Board = Nothing, Optional ByVal answer As Boolean = True)
        Me.Board = If(board, New SP37Board())
        Me.Board.Log = IO.TextWriter.Null
        Dim dir As String = TempFile(IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(dir)
        Dim args As String = String.Format("pty,raw,echo=0,link={0}/board pty,raw,echo=0,link={0}/port", dir)
        Socat = Process.Start(New ProcessStartInfo("socat", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        While Not (IO.File.Exists(dir & "/board") And IO.File.Exists(dir & "/port"))
            Threading.Thread.Sleep(50)
        End While
        If answer Then
            Dim serve As New Threading.Thread(
                Sub()
                    Try
                        Using line As New IO.FileStream(dir & "/board", IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite, 1)
                            Me.Board.Serve(line)
                        End Using
                    Catch
                    End Try
                End Sub)
            serve.IsBackground = True
            serve.Start()
        End If
        Port.PortName = dir & "/port"
        Port.Open()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Port.Close()
        Socat.Kill()
        Socat.WaitForExit()
    End Sub
End Class

Public Module Pictures
    ''' <summary>An option picture shows on as a green fill and off as a grey one.</summary>
    Public Function IsOn(ByVal box As PictureBox) As Boolean
        Dim c As Color = CType(box.Image, Bitmap).GetPixel(0, 0)
        Return c.G > c.R
    End Function
End Module
