Module WarnLock
    ''' <summary>
    ''' A locked chip can no longer be read; True when the user confirms.
    ''' </summary>
    Public Function SP37WarnLock() As Boolean
        Return MsgBox("加密后芯片将无法读取,确定要加密吗?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, BOARD_DEVICE) = MsgBoxResult.Yes
    End Function
End Module
