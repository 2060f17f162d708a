' Decodes one record of a master file from a byte buffer and builds the name of the data file that
' the record points to. Initialize uses the descriptor's offsets to pull bytes and strings out of
' the buffer into public fields, and getFileName builds a name from the stored file number.
Option Strict Off
Option Explicit On
#Region "Imports block"
Imports VB = Microsoft.VisualBasic
#End Region

Friend Class EMasterFileRecord
    Private Const FPREFIX As String = "F"
    Private Const FSUFFIX As String = ".DAT"
    Public id_code As Short
    Public fileNum As Short 'file_num stored in master file record
    Public fileType As String 'same as timeFrame, "I" intraday, "D" daily, "W" weekly, etc.
    Public recordCount As Short 'record_count stored in master file record
    Public issueName As String 'name of ticker quote
    Public v28 As Boolean
    Public firstDate As Integer
    Public lastDate As Integer
    Public firstdatelng As Integer
    'time frame is stored as a single ascii character
    Public timeFrame As String
    Public idaTime As Short
    Public symbol As String
    Public Starttime As Single
    Public Stoptime As Single
    Public Sub New()
    End Sub

    ''' <summary>
    ''' data must hold the whole file. For example, recNum 2 gives base 3 * 192 = 576, so the symbol
    ''' is read from byte 587.
    ''' </summary>
    Public Sub Initialize(ByRef data() As Byte, ByRef recNum As Short)
        Dim base As Long
        Dim desc As EMasterFileDescriptor
        desc = New EMasterFileDescriptor

        base = (recNum + 1) * desc.MASTER_RECORD_LENGTH
        id_code = Functions.readString(data, base + desc.ID_CODE, desc.ID_CODE_LEN)
        ' One byte only, so fileNum ranges from 0 to 255.
        fileNum = data(base + desc.FILE_NUM)
        recordCount = data(base + desc.RECORD_COUNT)
        symbol = Functions.readString(data, base + desc.SYMBOL_0, desc.SYMBOL_LEN)
        issueName = Functions.readString(data, base + desc.ISSUE_NAME_0, desc.ISSUE_NAME_LEN)
        timeFrame = Chr(data(base + desc.TIME_FRAME))
        ' These calls receive the offset of the first of four bytes, and Option Strict Off lets
        ' the result be assigned to an Integer field.
        firstDate = Functions.CVStofloat(data, (base + desc.FIRST_DATE_0))
        lastDate = Functions.CVStofloat(data, (base + desc.LAST_DATE_0))
        firstdatelng = Functions.readDateCVSLng(data, (base + desc.FIRST_DATE_LNG_0))
        Starttime = Functions.CVStofloat(data, (base + desc.START_TIME))
        Stoptime = Functions.CVStofloat(data, (base + desc.STOP_TIME))
    End Sub

    ''' <summary>
    ''' For example, fileNum 5 gives "F5.DAT".
    ''' </summary>
    Public Function getFileName() As String
        Return FPREFIX & CStr(fileNum) & FSUFFIX
    End Function
End Class
