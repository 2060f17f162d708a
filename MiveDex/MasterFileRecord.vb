' Decodes one fixed-length entry of a master file from a byte buffer into public fields, and
' builds the name of that entry's data file. MasterFileDescriptor holds the byte offsets and
' widths. Initialize creates one to find each field within the chosen entry. getFileName then uses
' the file number that Initialize decoded.
Option Explicit On

''' <summary>
''' Initialize does not read the first five values. The rest are offsets from the start of an entry,
''' and the _LEN values give string widths in bytes.
''' </summary>
Friend Class MasterFileDescriptor
    Public MASTER_RECORD_LENGTH As Short = 53
    Public NUM_FILES_0 As Short = 0
    Public NUM_FILES_1 As Short = 1
    Public NEXT_FILE_0 As Short = 2
    Public NEXT_FILE_1 As Short = 3
    Public ZEROES_49 As Short = 4
    Public FILE_NUM As Short = 0
    Public FILE_TYPE_0 As Short = 1
    Public FILE_TYPE_1 As Short = 2
    Public RECORD_LENGTH As Short = 3
    Public RECORD_COUNT As Short = 4
    Public RESERVED1_0 As Short = 5
    Public RESERVED1_1 As Short = 6
    Public ISSUE_NAME_0 As Short = 7
    Public ISSUE_NAME_LEN As Short = 16
    Public RESERVED2 As Short = 23
    Public CT_V2_8_FLAG As Short = 24
    Public FIRST_DATE_0 As Short = 25
    Public FIRST_DATE_1 As Short = 26
    Public FIRST_DATE_2 As Short = 27
    Public FIRST_DATE_3 As Short = 28
    Public LAST_DATE_0 As Short = 29
    Public LAST_DATE_1 As Short = 30
    Public LAST_DATE_2 As Short = 31
    Public LAST_DATE_3 As Short = 32
    Public TIME_FRAME As Short = 33
    Public IDA_TIME_0 As Short = 34
    Public IDA_TIME_1 As Short = 35
    Public SYMBOL_0 As Short = 36
    Public SYMBOL_LEN As Short = 14
    Public RESERVED3 As Short = 50
    Public FLAG As Short = 51
    Public RESERVED4 As Short = 52
End Class
Friend Class MasterFileRecord

    Private Const FPREFIX As String = "F"
    Private Const FSUFFIX As String = ".DAT"

    Public fileNum As Short
    Public fileType As Integer
    Public recordLength As Short
    Public recordCount As Short
    Public issueName As String
    Public v28 As Boolean
    Public firstDate As Integer
    Public lastDate As Integer
    Public timeFrame As String
    Public idaTime As Short
    Public symbol As String

    Public Sub Initialize(ByRef data() As Byte, ByRef recNum As Short)

        'Master file info
        Dim mstDesc As New MasterFileDescriptor
        ' Entries follow a leading 53-byte block, so recNum 0 starts at byte 53 and recNum 2 at
        ' byte 159. CShort throws OverflowException once recNum reaches 618.
        Dim start As Short = CShort((recNum + 1) * mstDesc.MASTER_RECORD_LENGTH)

        ' Single bytes widen into Short fields, so these values range from 0 to 255.
        fileNum = data(start + mstDesc.FILE_NUM)
        fileType = readShort(data, start + mstDesc.FILE_TYPE_0)
        recordLength = data(start + mstDesc.RECORD_LENGTH)
        recordCount = data(start + mstDesc.RECORD_COUNT)
        recordLength = CShort(recordCount * 4)
        issueName = readString(data, start + mstDesc.ISSUE_NAME_0, mstDesc.ISSUE_NAME_LEN)
        ' Only the exact byte value 89 sets v28; any other value clears it.
        If data(start + mstDesc.CT_V2_8_FLAG) = 89 Then
            v28 = True
        Else
            v28 = False
        End If
        firstDate = CInt(readDate(data, start + mstDesc.FIRST_DATE_0))
        lastDate = CInt(readDate(data, start + mstDesc.LAST_DATE_0))
        ' Chr turns the single byte into a one-character string.
        timeFrame = Chr(data(start + mstDesc.TIME_FRAME))
        idaTime = data(start + mstDesc.IDA_TIME_0)
        symbol = readString(data, start + mstDesc.SYMBOL_0, mstDesc.SYMBOL_LEN)
    End Sub

    Public Function getFileName() As String
        ' A fileNum of 7 gives F7.DAT, with no zero padding.
        Return FPREFIX & fileNum & FSUFFIX
    End Function
End Class
