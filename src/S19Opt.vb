''' <summary>
''' Parses one Motorola S-record line into public fields read by the list view loader. AnalysisALine
''' first calls CheckALineData to verify the prefix, the type digit and the checksum, then decodes
''' the address width, the address and the data bytes. Types from S4_Reserved through S9 return
''' early with only RecordType updated.
''' </summary>
Public Class S19Opt
    Private Const S19LineStrLengthMin As UInt16 = 10

    Private Const StartCodePos As UInt16 = 1
    Private Const RecordTypePos As UInt16 = 2
    Private Const DatacountPos As UInt16 = 3
    Private Const AddressPos As UInt16 = 5

    Public Datacount As UInt16
    Public Address As UInt32
    Public AddLength As UInt16
    Public RecordType As S19RecordType
    Public Data(128) As Byte
    Public Checksum As Byte
    Public DataStr As String

    Public Function AnalysisALine(ByVal strLine As String) As Boolean
        Dim DataIndex As UInt16
        If CheckALineData(strLine) = False Then
            Return False
        End If
        RecordType = DataConver.str2hexNoCal(Mid(strLine, RecordTypePos, 1))
        If ((RecordType >= S19RecordType.S4_Reserved) And (RecordType <= S19RecordType.S9_Based16BitAddress)) Then
            Return True
        End If
        Datacount = DataConver.str2hexNoCal(Mid(strLine, DatacountPos, 2))
        Select Case DataConver.str2hexNoCal(Mid(strLine, RecordTypePos, 1))
            Case 0 : AddLength = 2
            Case 1 : AddLength = 2
            Case 2 : AddLength = 3
            Case 3 : AddLength = 4
        End Select
        Address = DataConver.str2hexNoCal(Mid(strLine, AddressPos, AddLength * 2))
        ' The count includes the address and the checksum byte: for "S113C000…", 0x13 = 19 minus 1
        ' minus 2 leaves 16 data bytes, read as 32 characters starting at character 9.
        Datacount = Datacount - 1 - AddLength
        DataStr = Mid(strLine, AddressPos + (AddLength * 2), Datacount * 2) '5 + (4 *2)
        If (Datacount >= 1) Then
            For DataIndex = 0 To Datacount - 1
                Data(DataIndex) = DataConver.str2hexNoCal(Mid(DataStr, 1 + (DataIndex * 2), 2))
            Next
        End If
        Return True
    End Function

    Private Function CheckALineData(ByVal strLine As String) As Boolean
        Dim Datalength As UInt16
        Dim DataIndex As UInt16
        Dim tempStr As String
        Dim tempData(128) As Byte
        If strLine.Length < S19LineStrLengthMin Then  '表示获取到错误的指令
            Return False
        End If
        If StrComp(Mid(strLine, StartCodePos, 1), "S", vbBinaryCompare) <> 0 Then   '表示头标志错误
            Return False
        End If

        ' Subtracting 0x30 from the character code accepts only '0' to '9'.
        If ((Asc(Mid(strLine, RecordTypePos, 1)) - &H30) < 0 Or ((Asc(Mid(strLine, RecordTypePos, 1)) - &H30) > 9)) Then
            '表示记录类型错误
            Return False
        End If
        tempStr = strLine.Remove(0, 2)
        Datalength = DataConver.str2hexNoCal(Mid(tempStr, 1, 2))  '表示Datalength
        ' tempData(0) is the count byte, tempData(1 to count-1) are the address and data bytes,
        ' and tempData(count) is the checksum.
        For DataIndex = 0 To Datalength
            tempData(DataIndex) = DataConver.str2hexNoCal(Mid(tempStr, DataIndex * 2 + 1, 2))
        Next
        If CheckCRC(tempData, Datalength, tempData(Datalength)) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The line passes when the low byte of the summed count, address and data bytes plus the
    ''' checksum is 0xFF: for S1 03 00 00 FC, 3 + 0xFC = 0xFF.
    ''' </summary>
    Private Function CheckCRC(ByVal val() As Byte, ByVal dataLength As UInt16, ByVal crcVal As Byte) As Boolean
        Dim sum As Integer
        For i As UInt16 = 0 To dataLength - 1
            sum += val(i)
        Next
        sum = sum And &HFF
        If (sum + crcVal = &HFF) Then
            Return True
        End If
        Return False
    End Function


End Class
