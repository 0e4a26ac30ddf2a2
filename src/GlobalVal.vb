''' <summary>
''' Holds program-wide constants and flags; module members are shared and visible project-wide
''' without qualification.
''' </summary>
Module GlobalVal
    Public Const MY_HOME_HTTP = "http:\\www.vendor-home.example"
    Public Const MY_TAOBAO_HTTP = "http:\\shop.vendor-store.example"
    Public Const BOARD_DEVICE_ID_PATH = "E:\CODE\VB\STM32 Active ID.txt"
    Public Const BOARD_DEVICE = "FXTH87"
    ''' <summary>
    ''' Byte(5) sets the upper bound, so the array has six elements, matching the six listed values.
    ''' </summary>
    Public UPDATE_FILE_SYMBOL() As Byte = New Byte(5) {&H3, &H4, &H5, &H21, &H0, &H6}
    Public GenuineStatus As Boolean = False
    Public GetDataThreadContinue As Boolean = False
End Module
