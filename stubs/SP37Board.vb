' STAND-IN for the FXTH87 programmer board, which is a device and cannot be had here.
' It opens one end of a serial line (a pty made by socat), reads SP37 frames
' (A5 03 04 05 21, LEN, MODE, payload, XOR, 0D 0A) and answers each with "AT:" + mode + status
' + data as hex, CR LF, from the state of a simulated chip and of the programmer's offline store.
' Run: mono SP37Board.exe /path/to/pty
Public Class SP37Board
    Public Const CODE_MIN As Integer = &HC000
    Public Const CODE_MAX As Integer = &HDFFF
    Private Shared ReadOnly Header() As Byte = {&HA5, &H3, &H4, &H5, &H21}

    ''' <summary>The 64 KiB chip image; erased bytes read FF.</summary>
    Public Chip(&HFFFF) As Byte
    Public DownloadMode As Boolean
    Public Locked As Boolean
    ''' <summary>The offline store: config bytes (Nothing when cleared) and rows of address + 32 bytes.</summary>
    Public OfflineConfig() As Byte
    Public OfflineRows As New List(Of Byte())
    Public LimitOn As Boolean
    Public LimitCount As Integer
    Public Log As IO.TextWriter = Console.Out

    Public Sub New()
        For i As Integer = 0 To &HFFFF
            Chip(i) = &HFF
        Next
    End Sub

    ''' <summary>Serves frames from the stream until it ends.</summary>
    Public Sub Serve(ByVal line As IO.Stream)
        Dim frame As New List(Of Byte)
        Dim b As Integer = line.ReadByte()
        While b >= 0
            frame.Add(b)
            ' Keep only a prefix of the header; anything else before it is dropped.
            While frame.Count > 0 AndAlso frame.Count <= Header.Length AndAlso frame(frame.Count - 1) <> Header(frame.Count - 1)
                Log.WriteLine("refused: bad header byte {0:X2}", frame(0))
                frame.RemoveAt(0)
            End While
            If frame.Count > Header.Length AndAlso frame.Count = frame(Header.Length) + 6 Then
                Dim reply As String = Answer(frame.ToArray())
                If reply IsNot Nothing Then
                    Dim bytes() As Byte = Text.Encoding.ASCII.GetBytes(reply)
                    line.Write(bytes, 0, bytes.Length)
                    line.Flush()
                End If
                frame.Clear()
            End If
            b = line.ReadByte()
        End While
    End Sub

    ''' <summary>The reply to one whole frame, or Nothing when the frame is refused.</summary>
    Public Overridable Function Answer(ByVal frame() As Byte) As String
        Dim len As Integer = frame(5)
        Dim check As Byte = 0
        For i As Integer = 5 To len + 2
            check = check Xor frame(i)
        Next
        If check <> frame(len + 3) OrElse frame(len + 4) <> &HD OrElse frame(len + 5) <> &HA Then
            Log.WriteLine("refused: bad checksum or tail")
            Return Nothing
        End If
        Dim mode As SP37CmdMode = frame(6)
        Dim payload(len - 5) As Byte
        Array.Copy(frame, 7, payload, 0, len - 4)
        Dim addr As Integer = 0
        If payload.Length >= 2 Then addr = payload(0) * 256 + payload(1)
        Dim ok As Boolean = True
        Dim data As New List(Of Byte)
        Select Case mode
            Case SP37CmdMode.Switch_Download_Mode
                DownloadMode = True
            Case SP37CmdMode.Switch_Normal_Mode
                DownloadMode = False
            Case SP37CmdMode.Check_Lock
                ok = DownloadMode And Not Locked
            Case SP37CmdMode.Erase_Ship
                ok = DownloadMode
                If ok Then
                    For i As Integer = CODE_MIN To CODE_MAX
                        Chip(i) = &HFF
                    Next
                End If
            Case SP37CmdMode.Lock_Ship
                ok = DownloadMode
                If ok Then Locked = True
            Case SP37CmdMode.Download_Line_Data
                ok = DownloadMode And Not Locked And payload.Length >= 34
                If ok Then Array.Copy(payload, 2, Chip, addr, Math.Min(32, &H10000 - addr))
            Case SP37CmdMode.GetBinLineData
                ok = DownloadMode And Not Locked
                If ok Then
                    For i As Integer = 0 To 31
                        data.Add(Chip((addr + i) And &HFFFF))
                    Next
                End If
            Case SP37CmdMode.DownloadOffline_Config
                ' The config rides at the line's data bytes; a first byte of No clears the store.
                If payload(2) = YesOrNo.No Then
                    OfflineConfig = Nothing
                    OfflineRows.Clear()
                Else
                    OfflineConfig = payload.Skip(2).ToArray()
                End If
            Case SP37CmdMode.DownloadOffline_Data
                OfflineRows.Add(payload.Take(34).ToArray())
            Case SP37CmdMode.DownloadOffline_WriteLimitTimes
                LimitOn = payload(2) = YesOrNo.Yes
                LimitCount = (CInt(payload(3)) << 16) Or (CInt(payload(4)) << 8) Or payload(5)
            Case SP37CmdMode.DownloadOffline_ReadLimitTimes
                data.Add(IIf(LimitOn, YesOrNo.Yes, YesOrNo.No))
                data.Add((LimitCount >> 16) And &HFF)
                data.Add((LimitCount >> 8) And &HFF)
                data.Add(LimitCount And &HFF)
            Case Else
                ok = False
        End Select
        Log.WriteLine("{0} {1:X4} -> {2}", mode, addr, IIf(ok, "done", "failed"))
        Dim reply As New Text.StringBuilder("AT:")
        reply.Append(Format(CByte(mode), "X2")).Append(IIf(ok, "01", "00"))
        For Each d As Byte In data
            reply.Append(Format(d, "X2"))
        Next
        Return reply.Append(vbCrLf).ToString()
    End Function
End Class

Module Program
    Sub Main(ByVal args() As String)
        Dim board As New SP37Board()
        Console.WriteLine("SP37 board stand-in on {0}", args(0))
        Using line As New IO.FileStream(args(0), IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite, 1)
            board.Serve(line)
        End Using
    End Sub
End Module
