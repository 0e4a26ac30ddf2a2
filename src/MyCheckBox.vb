''' <summary>
''' An on/off option drawn as a picture.
''' </summary>
Public Class MyCheckBox
    Private Status As Boolean

    Public Sub New(ByVal st As Boolean, ByVal box As PictureBox)
        SetStatus(st, box)
    End Sub

    Public Function GetStatus() As Boolean
        Return Status
    End Function

    Public Sub ChangeStatus(ByVal box As PictureBox)
        SetStatus(Not Status, box)
    End Sub

    Public Sub SetStatus(ByVal st As Boolean, ByVal box As PictureBox)
        Status = st
        box.Image = IIf(st, My.Resources.CheckBoxOn, My.Resources.CheckBoxOff)
    End Sub
End Class
