Module FileOpt
    Public Function FileCheckExist(ByVal filePath As String) As Boolean
        Return IO.File.Exists(filePath)
    End Function

    Public Function FileOpen(ByVal filter As String, ByVal dialog As OpenFileDialog, ByRef filePath As String) As Boolean
        dialog.Filter = filter
        If dialog.ShowDialog() <> DialogResult.OK Then
            Return False
        End If
        filePath = dialog.FileName
        Return True
    End Function
End Module
