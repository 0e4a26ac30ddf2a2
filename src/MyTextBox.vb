Module MyTextBox
    Public Sub TextBoxAddLine(ByVal box As TextBox, ByVal str As String)
        box.AppendText(str & vbCrLf)
    End Sub
End Module
