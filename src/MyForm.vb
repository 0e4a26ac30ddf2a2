Module MyForm
    Public Sub FormInit(ByVal form As Form)
        form.StartPosition = FormStartPosition.CenterScreen
        form.MaximizeBox = False
    End Sub
End Module
