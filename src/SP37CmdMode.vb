''' <summary>
''' Mode byte of an SP37 frame; the board echoes it in its "AT:" reply.
''' </summary>
Public Enum SP37CmdMode As Byte
    Switch_Download_Mode = &H1
    Switch_Normal_Mode = &H2
    Check_Lock = &H3
    Erase_Ship = &H4
    Lock_Ship = &H5
    Download_Line_Data = &H6
    DownloadLargeQuantityHex = &H7
    GetBinLineData = &H8
    DownloadOffline_Config = &H9
    DownloadOffline_Data = &HA
    DownloadOffline_WriteLimitTimes = &HB
    DownloadOffline_ReadLimitTimes = &HC
End Enum

Public Enum YesOrNo As Byte
    No = 0
    Yes = 1
End Enum

''' <summary>
''' S19 record type, the digit after "S".
''' </summary>
Public Enum S19RecordType As Byte
    S0_Record = 0
    S4_Reserved = 4
    S7_Based32BitAddress = 7
    S9_Based16BitAddress = 9
End Enum

Module TirePosition
    Public Enum TirePosVal_E As Byte
        TirePosLFVal = 0
        TirePosRFVal = 1
        TirePosLBVal = 2
        TirePosRBVal = 3
    End Enum

    ''' <summary>
    ''' Tyre position as the hex text of the config's tyre byte.
    ''' </summary>
    Public Function GetTirePosStr(ByVal pos As TirePosVal_E) As String
        Return CByte(pos).ToString("X2")
    End Function
End Module
