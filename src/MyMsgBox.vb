Module MyMsgBox
    Public Sub MsgBoxInformation(ByVal line1 As String, Optional ByVal line2 As String = "", Optional ByVal line3 As String = "")
        Dim str As String = line1
        If line2 <> "" Then str = str & vbCrLf & line2
        If line3 <> "" Then str = str & vbCrLf & line3
        MsgBox(str, MsgBoxStyle.Information, BOARD_DEVICE)
    End Sub
End Module
