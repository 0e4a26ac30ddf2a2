Module DataConver
    ''' <summary>
    ''' Hex text (up to 8 digits) to a number; "" or text that is not hex gives 0.
    ''' </summary>
    Public Function str2hexNoCal(ByVal str As String) As UInt32
        Dim val As UInt32 = 0
        UInt32.TryParse(str, Globalization.NumberStyles.HexNumber, Nothing, val)
        Return val
    End Function

    Public Function GetAllZeroStr(ByVal count As Integer) As String
        Return New String("0"c, count)
    End Function

    ''' <summary>
    ''' The first 32 bytes as 64 hex characters.
    ''' </summary>
    Public Function Line32BytesDataChangeToStr(ByVal data() As Byte) As String
        Dim str As New Text.StringBuilder(64)
        For i As Integer = 0 To 31
            str.Append(Format(data(i), "X2"))
        Next
        Return str.ToString()
    End Function

    Public Function StrChangeToLine32BytesData(ByVal str As String, ByRef data() As Byte) As Boolean
        For i As Integer = 0 To 31
            data(i) = str2hexNoCal(Mid(str, i * 2 + 1, 2))
        Next
        Return True
    End Function
End Module
