Option Explicit On

Imports System.IO
Imports System.Text

''' <summary>
''' Byte level helpers for the MetaStock files: field readers, the MASTER, EMASTER and XMASTER
''' record encoders, quote records, and file access. MASTER dates and all quote fields are
''' Microsoft Binary Format (MBF) singles, EMASTER dates are IEEE singles, XMASTER dates are
''' 32-bit yyyymmdd integers. Dates passed in are CYYMMDD (yyyymmdd - 19000000).
''' </summary>
Friend Module Functions

#Region "Readers"
    ''' <summary>
    ''' Text of a fixed length field, trailing spaces and NULs removed.
    ''' </summary>
    Public Function readString(ByVal data() As Byte, ByVal offset As Integer, ByVal length As Integer) As String
        Return Encoding.Default.GetString(data, offset, length).TrimEnd(" "c, ChrW(0))
    End Function

    ''' <summary>
    ''' Text of a NUL terminated field.
    ''' </summary>
    Public Function readXString(ByVal data() As Byte, ByVal offset As Integer, ByVal length As Integer) As String
        Dim nul As Integer = Array.IndexOf(data, CByte(0), offset, length)
        If nul >= 0 Then length = nul - offset
        Return Encoding.Default.GetString(data, offset, length).Trim()
    End Function

    Public Function readShort(ByVal data() As Byte, ByVal offset As Integer) As Short
        Return BitConverter.ToInt16(data, offset)
    End Function

    Public Function readDateCVSLng(ByVal data() As Byte, ByVal offset As Integer) As Integer
        Return BitConverter.ToInt32(data, offset)
    End Function

    ''' <summary>
    ''' MBF single, as MASTER stores its dates.
    ''' </summary>
    Public Function readDate(ByVal data() As Byte, ByVal offset As Integer) As Single
        ' MBF keeps the exponent (bias 129) in the fourth byte and the sign in the top bit of
        ' the third; IEEE (bias 127) puts sign and exponent in front of the mantissa.
        Dim exponent As Integer = CInt(data(offset + 3)) - 2
        If exponent <= 0 Then Return 0
        Dim ieee() As Byte = {data(offset), data(offset + 1), _
            CByte(((exponent And 1) << 7) Or (data(offset + 2) And &H7F)), _
            CByte((data(offset + 2) And &H80) Or (exponent >> 1))}
        Return BitConverter.ToSingle(ieee, 0)
    End Function

    Public Function readMicrosoftBASICInteger(ByVal data() As Byte, ByVal offset As Integer) As Integer
        Return CInt(readDate(data, offset))
    End Function

    ''' <summary>
    ''' IEEE single, as EMASTER stores its dates and times.
    ''' </summary>
    Public Function CVStofloat(ByVal data() As Byte, ByVal offset As Integer) As Single
        Return BitConverter.ToSingle(data, offset)
    End Function
#End Region

#Region "Encoders"
    Private Function SingleToMBF(ByVal value As Single) As Byte()
        Dim ieee() As Byte = BitConverter.GetBytes(value)
        Dim exponent As Integer = ((CInt(ieee(3)) And &H7F) << 1) Or (ieee(2) >> 7)
        If exponent = 0 Then Return New Byte(3) {}
        Return New Byte() {ieee(0), ieee(1), CByte((ieee(3) And &H80) Or (ieee(2) And &H7F)), CByte(exponent + 2)}
    End Function

    Public Function DatetoMBF(ByVal cyymmdd As Integer) As Byte()
        Return SingleToMBF(cyymmdd)
    End Function

    Public Function DatetoCVS(ByVal cyymmdd As Integer) As Byte()
        Return BitConverter.GetBytes(CSng(cyymmdd))
    End Function

    ''' <summary>
    ''' yyyymmdd as a 32-bit integer; a date not set (zero or less) is kept as it is.
    ''' </summary>
    Public Function DatetoCVSLng(ByVal cyymmdd As Integer) As Byte()
        Return BitConverter.GetBytes(If(cyymmdd > 0, cyymmdd + 19000000, cyymmdd))
    End Function

    ''' <summary>
    ''' Copies text into a field, padded with spaces and cut to the field length.
    ''' </summary>
    Private Sub PutString(ByVal record() As Byte, ByVal offset As Integer, ByVal length As Integer, ByVal text As String)
        Dim bytes() As Byte = Encoding.Default.GetBytes((If(text, "") & Space(length)))
        Array.Copy(bytes, 0, record, offset, length)
    End Sub

    Public Function MasterByteArray(ByVal mfr As MasterFileRecord) As Byte()
        Dim d As New MasterFileDescriptor()
        Dim record(d.MASTER_RECORD_LENGTH - 1) As Byte
        record(d.FILE_NUM) = CByte(mfr.fileNum)
        BitConverter.GetBytes(CShort(mfr.fileType)).CopyTo(record, d.FILE_TYPE_0)
        record(d.RECORD_LENGTH) = CByte(mfr.recordLength)
        record(d.RECORD_COUNT) = CByte(mfr.recordCount)
        PutString(record, d.ISSUE_NAME_0, d.ISSUE_NAME_LEN, mfr.issueName)
        If mfr.v28 Then record(d.CT_V2_8_FLAG) = 89
        DatetoMBF(mfr.firstDate).CopyTo(record, d.FIRST_DATE_0)
        DatetoMBF(mfr.lastDate).CopyTo(record, d.LAST_DATE_0)
        PutString(record, d.TIME_FRAME, 1, mfr.timeFrame)
        BitConverter.GetBytes(mfr.idaTime).CopyTo(record, d.IDA_TIME_0)
        PutString(record, d.SYMBOL_0, d.SYMBOL_LEN, mfr.symbol)
        Return record
    End Function

    Public Function EMasterByteArray(ByVal emfr As EMasterFileRecord) As Byte()
        Dim d As New EMasterFileDescriptor()
        Dim record(d.MASTER_RECORD_LENGTH - 1) As Byte
        ' The id code is kept as its digits ("66"), which the reader takes back one digit long.
        PutString(record, d.ID_CODE, d.FILE_NUM - d.ID_CODE, CStr(emfr.id_code))
        record(d.FILE_NUM) = CByte(emfr.fileNum)
        record(d.RECORD_COUNT) = CByte(emfr.recordCount)
        PutString(record, d.SYMBOL_0, d.SYMBOL_LEN, emfr.symbol)
        PutString(record, d.ISSUE_NAME_0, d.ISSUE_NAME_LEN, emfr.issueName)
        PutString(record, d.TIME_FRAME, 1, emfr.timeFrame)
        DatetoCVS(emfr.firstDate).CopyTo(record, d.FIRST_DATE_0)
        DatetoCVS(emfr.lastDate).CopyTo(record, d.LAST_DATE_0)
        BitConverter.GetBytes(emfr.Starttime).CopyTo(record, d.START_TIME)
        BitConverter.GetBytes(emfr.Stoptime).CopyTo(record, d.STOP_TIME)
        DatetoCVSLng(emfr.firstdatelng).CopyTo(record, d.FIRST_DATE_LNG_0)
        Return record
    End Function

    Public Function XMasterByteArray(ByVal xmfr As XMasterFileRecord) As Byte()
        Dim d As New XMasterFileDescriptor()
        Dim record(d.MASTER_RECORD_LENGTH - 1) As Byte
        PutString(record, d.SYMBOL_0, d.SYMBOL_LEN, xmfr.symbol)
        PutString(record, d.ISSUE_NAME_0, d.ISSUE_NAME_LEN, xmfr.issueName)
        PutString(record, d.TIME_FRAME, 1, xmfr.timeFrame)
        BitConverter.GetBytes(xmfr.fileNum).CopyTo(record, d.FILE_NUM_0)
        DatetoCVSLng(xmfr.firstDate).CopyTo(record, d.FIRST_DATE_0)
        DatetoCVSLng(xmfr.lastDate).CopyTo(record, d.LAST_DATE_0)
        Return record
    End Function

    ''' <summary>
    ''' One record of recCount MBF fields a quote: date, the time for intraday files, open, high,
    ''' low, close, volume and open interest (always 0).
    ''' </summary>
    Public Function QuoteByteArray(ByVal quotes As SortedList(Of Long, Quote), ByVal recCount As Integer, ByVal timeFrame As String) As Byte()
        Dim bytes(quotes.Count * recCount * 4 - 1) As Byte
        Dim position As Integer = 0
        For Each q As Quote In quotes.Values
            Dim fields As New List(Of Single) From {q.QDate}
            If timeFrame = "I" Then fields.Add(q.QTime)
            fields.AddRange({q.QOpen, q.QHigh, q.QLow, q.QClose, q.QVolume, 0})
            For i As Integer = 0 To recCount - 1
                SingleToMBF(fields(i)).CopyTo(bytes, position)
                position += 4
            Next
        Next
        Return bytes
    End Function
#End Region

#Region "Files"
    Public Function ReadFile(ByVal fileName As String) As Byte()
        Using stream As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim bytes(CInt(stream.Length) - 1) As Byte
            stream.Read(bytes, 0, bytes.Length)
            Return bytes
        End Using
    End Function

    ''' <summary>
    ''' Writes bytes at a 1-based position, or at the end when append is set. The file is created
    ''' when missing and a gap past its end is filled with zeros; it is never shortened.
    ''' </summary>
    Public Sub WriteTo(ByVal bytes() As Byte, ByVal folder As String, ByVal fileName As String, ByVal position As Integer, ByVal append As Boolean)
        Using stream As New FileStream(Path.Combine(folder, fileName), FileMode.OpenOrCreate, FileAccess.Write, FileShare.ReadWrite)
            If append Then
                stream.Seek(0, SeekOrigin.End)
            Else
                stream.Seek(position - 1, SeekOrigin.Begin)
            End If
            stream.Write(bytes, 0, bytes.Length)
        End Using
    End Sub

    Public Sub CreateFile(ByVal folder As String, ByVal fileName As String)
        File.Create(Path.Combine(folder, fileName)).Dispose()
    End Sub

    Private ReadOnly MasterFiles() As String = {"MASTER", "EMASTER", "XMASTER"}

    ''' <summary>
    ''' A folder is locked while one of its master files is read-only.
    ''' </summary>
    Public Function IsLocked(ByVal folder As String) As Boolean
        Return MasterFiles.Any(Function(f) File.Exists(Path.Combine(folder, f)) AndAlso _
            (File.GetAttributes(Path.Combine(folder, f)) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly)
    End Function

    Public Function UnLock(ByVal folder As String) As Boolean
        Try
            For Each f As String In MasterFiles
                Dim fileName As String = Path.Combine(folder, f)
                If File.Exists(fileName) Then File.SetAttributes(fileName, File.GetAttributes(fileName) And Not FileAttributes.ReadOnly)
            Next
        Catch ex As Exception
        End Try
        Return Not IsLocked(folder)
    End Function
#End Region

End Module
