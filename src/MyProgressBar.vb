Module MyProgressBar
    Public Sub ProgressBarReSet(ByVal bar As ProgressBar)
        bar.Value = bar.Minimum
    End Sub

    Public Sub ProgressBarSet(ByVal bar As ProgressBar, ByVal value As Integer)
        bar.Value = value
        bar.Update()
    End Sub
End Module
