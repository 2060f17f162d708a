Option Explicit On
Option Infer On

Imports System.IO
Imports System.Threading
Imports System.Runtime.InteropServices

''' <summary>
''' This class represents a Metastock data file.  It allows for
''' manipulating the security price and volume data.
''' </summary>
''' 
Public Class Metafile

#Region "Public data members"
    ''' <summary>
    ''' Name of the Metastock data file
    ''' </summary>
    ''' <remarks></remarks>
    Public Name As String = ""
    ''' <summary>
    ''' Symbol used in prices file
    ''' </summary>
    ''' <remarks></remarks>
    Public Symbol As String = ""
    ''' <summary>
    ''' First historical date in the data file
    ''' </summary>
    ''' <remarks></remarks>
    Public FDate As Integer
    ''' <summary>
    ''' Last historical date in the data file
    ''' </summary>
    ''' <remarks></remarks>
    Public LDate As Integer
    Friend FileNum As Integer
    ''' <summary>
    ''' 1 min, 15 min, 30 min, D = Daily
    ''' </summary>
    ''' <remarks></remarks>
    Public TimeFrame As String
    ''' <summary>
    ''' Pending quotes keyed by date for daily data, or date * 1000000 + time for intraday data.
    ''' Save writes them and then clears them.
    ''' </summary>
    Friend QuoteData As SortedList(Of Long, Quote)
    ''' <summary>
    ''' Number of fields in each record. I-minute has 8 fields, Daily has 7 fields.
    ''' </summary>
    ''' <remarks></remarks>
    Public RecCount As Int16
    ''' <summary>
    ''' The code in this parameter specifies the amount of aggregation between data records.
    ''' </summary>
    ''' <remarks></remarks>
    Public FileType As String
    Public FirstDateLng As String
    Public v28 As Boolean
    Public Starttime As Single
    Public Stoptime As Single
    Public LastVolume As Single
#End Region

#Region "private data members"
    Private File As String = ""
    Private RecLen As Integer = 0
    Private Quotecount As Integer = -1
    ''' <summary>
    ''' Selects XMASTER addressing instead of MASTER and EMASTER in RecordNumber and Save.
    ''' </summary>
    Private IsX As Boolean = False
    Private RecNumber As Integer = -1  'Index of the security
    ''' <summary>
    ''' Number of minutes after midnight. Based on the clock timer for data files.
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Public IDATime As Int16
#End Region

#Region "Imports user32 Methods"
    <DllImport("user32")> _
    Public Shared Function GetWindowThreadProcessId(ByVal hWnd As IntPtr, ByRef processId As UInt32) As Int32
    End Function

    <DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Shared Function GetWindowText(ByVal hWnd As IntPtr, ByVal lpString As System.Text.StringBuilder, ByVal nMaxCount As Int32) As Int32
    End Function

    <DllImport("user32")> _
    Public Shared Function GetWindowTextLength(ByVal hWnd As IntPtr) As Int32
    End Function

    <DllImport("user32")> _
    Public Shared Function SendMessage(ByVal hwnd As IntPtr, ByVal msg As Int32, ByVal wparam As IntPtr, ByVal lparam As IntPtr) As Boolean
    End Function

    <DllImport("user32")> _
    Public Shared Function GetDlgItem(ByVal hWnd As IntPtr, ByVal nIDDlgItem As Int32) As IntPtr
    End Function


    Public Delegate Function EnumWindowProcess(ByVal Handle As IntPtr, ByVal Parameter As IntPtr) As Boolean
    <DllImport("User32.dll")> _
        Public Shared Function EnumChildWindows(ByVal WindowHandle As IntPtr, ByVal Callback As EnumWindowProcess, ByVal lParam As IntPtr) As Boolean
    End Function
#End Region

#Region "Constructors"

    ''' <summary>
    ''' Create internal use only instance of Metafile class.
    ''' IMPORTANT NOTE:  The first 4 parameters in the Metafile record, Name, Symbol, FDate, and LDate, 
    ''' are NOT updated when the data in the file is added via the Metafile instance methods.  
    ''' This is because those fields are not updated when the data is added via a 3rd party.  
    ''' However, the LDate reflects the date of the last quote record added.  
    ''' FDate cannot be easily determined for a large file as the containing file must 
    ''' be searched from the beginning.  Name points to the description in the  EMASTER file.
    ''' You may have to read the file directly in order to determine those parameters.
    ''' 
    ''' </summary>
    ''' <param name="filename">represents the full path of a Metastock Data file</param>
    ''' <param name="mfr">represents a MasterFileRecord structure that can be populated by calling the MasterFile' readRecord method.</param>
    ''' <param name="emfr">represents an EMasterFileRecord structure that can be populated by calling the EMasterFileReadRecord method.</param>
    ''' <remarks></remarks>
    ''' 

    Friend Sub New(ByVal filename As String, ByRef mfr As MasterFileRecord, ByRef emfr As EMasterFileRecord)
        If Not System.IO.File.Exists(filename) Then
            Throw New Exception("File not found: " & filename)
        End If
        ' Every record offset in this class multiplies or divides by RecLen, so it must be
        ' positive.
        If mfr.recordLength <= 0 Then
            Throw New Exception("RecordLength must bu greater or equal to zero")
        End If

        File = filename
        RecLen = mfr.recordLength
        RecCount = mfr.recordCount
        Name = mfr.issueName
        Symbol = mfr.symbol
        FDate = mfr.firstDate
        LDate = mfr.lastDate
        FileNum = mfr.fileNum
        TimeFrame = mfr.timeFrame
        IDATime = mfr.idaTime
        FileType = mfr.fileType
        FirstDateLng = emfr.firstdatelng
        Starttime = emfr.Starttime
        Stoptime = emfr.Stoptime
        v28 = mfr.v28
        IsX = False
    End Sub


    ''' <summary>
    ''' XMASTER entries supply no EMASTER fields, so FirstDateLng, Starttime and Stoptime keep
    ''' their defaults.
    ''' </summary>
    Friend Sub New(ByVal filename As String, ByRef xmfr As XMasterFileRecord)
        If Not System.IO.File.Exists(filename) Then
            Throw New Exception("File not found: " & filename)
        End If
        If xmfr.recordLength <= 0 Then
            Throw New Exception("RecordLength must bu greater or equal to zero")
        End If
        IsX = True
        File = filename
        RecLen = xmfr.recordLength
        RecCount = xmfr.recordCount
        Name = xmfr.issueName
        Symbol = xmfr.symbol
        FDate = xmfr.firstDate
        LDate = xmfr.lastDate
        FileNum = xmfr.fileNum
        TimeFrame = xmfr.timeFrame
        IDATime = xmfr.idaTime
        FileType = xmfr.fileType
        v28 = xmfr.v28
    End Sub

    ''' <summary>
    ''' Create a new entry in the Master file and Emaster file then Allocate the file for data.  
    ''' It is recommended that a corresponding Metafile record be created using this method instead of
    ''' attaching an existing Metastock file as there are several parameters missing from the file.
    ''' IMPORTANT NOTE:  The first 4 parameters in the Metafile record, Name, Symbol, FDate, and LDate, 
    ''' are NOT updated when the data in the file is added via the Metafile instance methods.  
    ''' This is because those fields are not updated when the data is added via a 3rd party.  
    ''' However, the LDate reflects the date of the last quote record added.  
    ''' FDate cannot be easily determined for a large file as the containing file must 
    ''' be searched from the beginning.  Name points to the description in the  EMASTER file.
    ''' You may have to read the file directly in order to determine those parameters.
    ''' </summary>
    ''' <param name="path">represents the full path of a Metastock database to create the new data file</param>
    ''' <param name="Symbol">represents the symbol to use in the new data file</param>
    ''' <param name="Desc">represent the Description of the symbol</param>
    ''' <param name="interval">represents the data timeframe to use for the datafile, 
    ''' Valid values are “1min”, “15min”, “30min” or “daily”</param>
    ''' <param name="LastRecNum">Last record is the last record number used in the Master file and equates to the number 
    ''' that the data file is named</param>
    ''' <remarks></remarks>
    Friend Sub New(ByVal path As String, ByVal Symbol As String, ByVal Desc As String, ByVal interval As String, ByVal LastRecNum As Integer)
        Dim mfr As MasterFileRecord
        Dim emfr As EMasterFileRecord

        ' GetDirectoryName drops the last path segment. The trailing backslash makes it return
        ' the database folder itself, so "x\db\" yields "x\db".
        If path(path.Length - 1) <> "\" Then
            path = path + "\"
        End If
        ' File numbers up to 255 fit the one-byte field of MASTER and EMASTER. Larger numbers
        ' are registered in XMASTER instead.
        If LastRecNum <= 255 Then  ' Master File
            mfr = New MasterFileRecord
            emfr = New EMasterFileRecord()
            Dim bytes(0) As Byte
            bytes(0) = CByte(LastRecNum)
            mfr.fileNum = bytes(0)
            emfr.fileNum = mfr.fileNum
            mfr.symbol = Symbol
            emfr.symbol = Symbol
            mfr.firstDate = -1
            mfr.lastDate = -1
            emfr.firstDate = mfr.firstDate
            emfr.firstdatelng = mfr.firstDate
            emfr.lastDate = mfr.lastDate
            mfr.issueName = Desc
            emfr.issueName = mfr.issueName
            mfr.fileType = &H6500S
            emfr.fileType = CStr(&H6500S)
            ' interval must match one of these four strings exactly. Any other value leaves
            ' idaTime, timeFrame, recordCount and recordLength at their defaults.
            Select Case interval
                Case "1min"
                    mfr.idaTime = 1
                Case "15min"
                    mfr.idaTime = 15
                Case "30min"
                    mfr.idaTime = 30
                Case "daily"
                    mfr.idaTime = 0
            End Select
            emfr.idaTime = mfr.idaTime
            Select Case interval
                Case "1min", "15min", "30min"
                    mfr.timeFrame = "I"
                Case "daily"
                    mfr.timeFrame = "D"
            End Select
            emfr.timeFrame = mfr.timeFrame
            mfr.v28 = False
            emfr.v28 = False
            emfr.id_code = 66S
            Select Case interval
                Case "1min", "15min", "30min"
                    mfr.recordCount = 8
                    mfr.recordLength = 32
                Case "daily"
                    mfr.recordCount = 7
                    mfr.recordLength = 28
            End Select
            emfr.recordCount = mfr.recordCount
            Dim ByteArray() As Byte = MasterByteArray(mfr)
            WriteTo(ByteArray, IO.Path.GetDirectoryName(path), "MASTER", 0, True)
            ByteArray = EMasterByteArray(emfr)
            WriteTo(ByteArray, IO.Path.GetDirectoryName(path), "EMASTER", 0, True)
            ' The file count is the number of records, which is below the file number when a
            ' deleted security left a gap.
            Dim fileCount() As Byte = {CByte(ReadFile(path & "MASTER").Length \ New MasterFileDescriptor().MASTER_RECORD_LENGTH - 1)}
            WriteTo(fileCount, IO.Path.GetDirectoryName(path), "MASTER", 1, False)
            WriteTo(bytes, IO.Path.GetDirectoryName(path), "MASTER", 3, False)
            WriteTo(fileCount, IO.Path.GetDirectoryName(path), "EMASTER", 1, False)
            WriteTo(bytes, IO.Path.GetDirectoryName(path), "EMASTER", 3, False)
            CreateFile(path, mfr.getFileName)
            Select Case interval
                Case "1min", "15min", "30min"
                    ' ReDim without Preserve yields a zero-filled buffer one record long: 32
                    ' bytes for intraday and 28 for daily. It is written as the new file's
                    ' header record.
                    ReDim bytes(&H1F)
                Case "daily"
                    ReDim bytes(&H1B)
            End Select
            WriteTo(bytes, IO.Path.GetDirectoryName(path), mfr.getFileName, 0, True)
            File = IO.Path.GetDirectoryName(path) & "\" & mfr.getFileName
            RecLen = mfr.recordLength
            RecCount = mfr.recordCount
            Name = mfr.issueName
            Me.Symbol = mfr.symbol
            FDate = mfr.firstDate
            LDate = mfr.lastDate
            FileNum = mfr.fileNum
            TimeFrame = mfr.timeFrame
            FileType = mfr.fileType
            FirstDateLng = emfr.firstdatelng
            v28 = mfr.v28
            IsX = False
        Else
            Dim xmfr As XMasterFileRecord
            xmfr = New XMasterFileRecord
            Dim ndx As New XMasterFileDescriptor()
            Dim XMASTER() As Byte = ReadFile(path & "XMASTER")
            Dim nextFileBytes(1) As Byte
            Dim fileCountBytes(1) As Byte
            ' CShort throws OverflowException when LastRecNum is above 32767.
            Dim nlastrec As Long = CShort(LastRecNum)
            ' The file count is stored little-endian in two header bytes, hence low byte +
            ' high byte * 256.
            Dim nfiles As Long = CShort(XMASTER(ndx.NUM_FILES_0) + XMASTER(ndx.NUM_FILES_1) * 256.0)
            xmfr.firstDate = -1
            xmfr.lastDate = -1
            xmfr.issueName = Desc
            xmfr.symbol = Symbol
            Select Case interval
                Case "1min", "15min", "30min"
                    xmfr.timeFrame = "I"
                Case "daily"
                    xmfr.timeFrame = "D"
            End Select
            xmfr.fileNum = nlastrec
            ' The record number is split into low and high bytes so it can be written
            ' little-endian.
            nextFileBytes(0) = CByte(nlastrec And &HFFL)
            nextFileBytes(1) = CByte((nlastrec And &HFF00L) >> 8)
            fileCountBytes(0) = CByte(nfiles And &HFFL)
            fileCountBytes(1) = CByte((nfiles And &HFF00L) >> 8)
            Dim ByteArray() As Byte = XMasterByteArray(xmfr)
            WriteTo(ByteArray, path, "XMASTER", 0, True)
            WriteTo(fileCountBytes, path, "XMASTER", ndx.NUM_FILES_0 + 1, False)
            WriteTo(fileCountBytes, path, "XMASTER", ndx.NNUM_FILES_0 + 1, False)
            WriteTo(nextFileBytes, path, "XMASTER", ndx.NEXT_FILE_0 + 1, False)
            CreateFile(path, xmfr.getFileName)
            Select Case interval
                Case "1min", "15min", "30min"
                    ReDim XMASTER(&H1F)
                Case "daily"
                    ReDim XMASTER(&H1B)
            End Select
            WriteTo(XMASTER, path, xmfr.getFileName, 0, True)
            File = IO.Path.GetDirectoryName(path) & "\" & xmfr.getFileName
            Select Case interval
                Case "1min", "15min", "30min"
                    RecCount = 8
                    RecLen = &H20
                Case "daily"
                    RecCount = 7
                    RecLen = &H1C
            End Select
            Name = xmfr.issueName
            Me.Symbol = xmfr.symbol
            FDate = xmfr.firstDate
            LDate = xmfr.lastDate
            FileNum = xmfr.fileNum
            TimeFrame = xmfr.timeFrame
            ' &H6500 is 25856, so FileType holds the text "25856".
            FileType = CStr(&H6500S)
            v28 = False
            IsX = True
        End If
    End Sub

#End Region

#Region "Public Functions and methods"
    Public Function RecordNumber() As Integer
        Dim fileindex As Integer = 0

        If IsX Then
            Dim buf() As Byte = ReadFile(IO.Path.GetDirectoryName(File) & "\" & "XMASTER")
            Dim xsymbol_exists As Integer = -1
            Dim xndx As New XMasterFileDescriptor()
            ' Record 0 of the master file is its header, so it is not counted. The symbol of
            ' entry i is read from record i + 1.
            Dim records As Integer = buf.Length / xndx.MASTER_RECORD_LENGTH - 1
            While xsymbol_exists < 0 AndAlso fileindex < records
                If Symbol = readXString(buf, (fileindex + 1) * xndx.MASTER_RECORD_LENGTH + xndx.SYMBOL_0, xndx.SYMBOL_LEN) Then
                    xsymbol_exists = fileindex
                End If
                fileindex += 1
            End While
            If xsymbol_exists > -1 Then
                RecNumber = xsymbol_exists
                Return xsymbol_exists
            Else
                Return -1
            End If
        Else
            Dim buf() As Byte = ReadFile(IO.Path.GetDirectoryName(File) & "\" & "MASTER")
            Dim symbol_exists As Integer = -1
            Dim ndx As New MasterFileDescriptor()

            ' An empty or unreadable MASTER returns 0, not -1, so the caller sees the first
            ' entry index.
            If Not buf Is Nothing AndAlso buf.Length > 0 Then
                Dim records As Integer = buf.Length / ndx.MASTER_RECORD_LENGTH - 1
                While symbol_exists < 0 AndAlso fileindex < records
                    If Symbol = readString(buf, (fileindex + 1) * ndx.MASTER_RECORD_LENGTH + ndx.SYMBOL_0, ndx.SYMBOL_LEN) Then
                        symbol_exists = fileindex
                    End If
                    fileindex += 1
                End While
                If symbol_exists > -1 Then
                    Return symbol_exists
                Else
                    Return -1
                End If
            Else
                Return fileindex
            End If
        End If
    End Function

    Public Function AddDailyQuote(ByVal QDate As Integer, ByVal QOpen As Single, ByVal QHigh As Single, ByVal QLow As Single, ByVal QClose As Single, ByVal QVolume As Single)
        ' Callers pass 8-digit dates and the file stores them minus 19000000. A date in 2000
        ' therefore becomes 1000000 + MMDD, and one in 1999 becomes 990000 + MMDD.
        QDate -= 19000000
        Dim quote As New Quote(QDate, 0, QOpen, QHigh, QLow, QClose, QVolume)
        If Me.QuoteData Is Nothing Then
            Me.QuoteData = New SortedList(Of Long, Quote)
        End If
        Dim lngdate As Long = QDate
        ' A quote for an existing key replaces the pending one, so each date, or each date and
        ' time, occurs once.
        If Not Me.QuoteData.Keys.Contains(lngdate) Then
            Me.QuoteData.Add(lngdate, quote)
        Else
            QuoteData.Item(lngdate) = quote
        End If
        ' LDate comes from the last entry in key order. It is the latest pending date, which
        ' is not necessarily the quote just added.
        Me.LDate = Me.QuoteData.Values(Me.QuoteData.Count - 1).QDate
        Return Me.QuoteData.Count
    End Function

    Public Sub UpdateLastDailyQuote(ByVal QDate As Integer, ByVal QOpen As Single, ByVal QHigh As Single, ByVal QLow As Single, ByVal QClose As Single, ByVal QVolume As Single)
        ' The last physical record is cut from the file before the quote is added. Save(True)
        ' then appends every pending quote, so the new one takes the removed record's place.
        Me.DeleteLastSecRecord()
        Me.AddDailyQuote(QDate, QOpen, QHigh, QLow, QClose, QVolume)
        Me.Save(True)
    End Sub


    Public Function AddIntradayQuote(ByVal QDate As Integer, ByVal QTime As Integer, ByVal QOpen As Single, ByVal QHigh As Single, ByVal QLow As Single, ByVal QClose As Single, ByVal QVolume As Single)
        QDate -= 19000000
        Dim quote As New Quote(QDate, QTime, QOpen, QHigh, QLow, QClose, QVolume)
        If Me.QuoteData Is Nothing Then
            Me.QuoteData = New SortedList(Of Long, Quote)
        End If
        ' Intraday keys pack date and time into one Long so the list sorts by date, then time.
        ' For example, date 1000101 and time 93000 give 1000101093000. This only holds while
        ' QTime stays below 1000000, and the product needs Long because it overflows Integer.
        Dim lngdate As Long = QDate * 1000000L + QTime
        If Not Me.QuoteData.Keys.Contains(lngdate) Then
            Me.QuoteData.Add(lngdate, quote)
        Else
            QuoteData.Item(lngdate) = quote
        End If
        Me.LDate = Me.QuoteData.Values(Me.QuoteData.Count - 1).QDate
        Return Me.QuoteData.Count
    End Function

    Public Sub UpdateLastIntradayQuote(ByVal QDate As Integer, ByVal QTime As Integer, ByVal QOpen As Single, ByVal QHigh As Single, ByVal QLow As Single, ByVal QClose As Single, ByVal QVolume As Single)
        ' Same order as the daily version: truncate the last record, queue the quote, then
        ' append everything pending with Save(True).
        Me.DeleteLastSecRecord()
        Me.AddIntradayQuote(QDate, QTime, QOpen, QHigh, QLow, QClose, QVolume)
        Me.Save(True)
    End Sub

    Public Sub Split(ByVal splitRatio As Single, ByVal splitDate As Integer)
        Dim quoteDt As Integer
        Dim lngdate As Long

        If Not Me.QuoteData Is Nothing Then
            If Me.QuoteData.Count < 1 Then Exit Sub

            ' splitDate uses the same 8-digit form as AddDailyQuote and is converted the same
            ' way before comparing with stored QDate values.
            splitDate -= 19000000

            ' Keys ascend, so the loop stops at the first quote on or after the split date.
            ' Only the earlier quotes are adjusted. With ratio 2, a close of 50 becomes 25 and
            ' a volume of 1000 becomes 2000. This changes pending quotes only, not records
            ' already in the file, and takes effect on disk only through Save.
            For Each lngdate In Me.QuoteData.Keys
                quoteDt = Me.QuoteData.Item(lngdate).QDate
                If quoteDt < splitDate Then
                    With QuoteData.Item(lngdate)
                        .QOpen = .QOpen / splitRatio
                        .QHigh = .QHigh / splitRatio
                        .QLow = .QLow / splitRatio
                        .QClose = .QClose / splitRatio
                        .QVolume = .QVolume * splitRatio
                    End With
                Else
                    Exit For
                End If
            Next
        End If
    End Sub

    Public Sub Save(ByVal isAppend As Boolean)
        Dim dateMasterAddress As Integer
        Dim dateEMasterAddress As Integer
        Dim timeMasterAddress As Integer
        Dim timeEMasterAddress As Integer
        Dim quoteBytes() As Byte
        Dim newFileLast() As Byte
        Dim newFileFirst() As Byte
        Dim newEFileLast() As Byte
        Dim newEFileFirst() As Byte
        Dim newSymFirst() As Byte
        Dim newSymLast() As Byte
        Dim newFileRecordCount() As Byte

        Dim FileIn As String = ""
        Dim canUnlock As Boolean = True
        Dim locked As Boolean
        Dim recordIndex As Integer
        recordIndex = Me.RecordNumber()
        locked = True
        If FileIn = "" Then
            FileIn = File
        End If
        Dim folder As String = IO.Path.GetDirectoryName(FileIn)
        If IsLocked(folder) And canUnlock = False Then
            Throw New Exception("The Master and EMaster Are Currently Locked for Symbol:" & Me.Symbol)
        Else
            ' Save continues only when the folder is not locked or UnLock returns True.
            ' Otherwise it throws before touching any file.
            If IsLocked(IO.Path.GetDirectoryName(FileIn)) Then
                locked = UnLock(IO.Path.GetDirectoryName(FileIn))
            End If
        End If
        If Not locked Then
            Throw New Exception("Unable to Unlock Master and EMaster for Symbol:" & Me.Symbol)
        End If
        If Not IsX Then
            Try
                Dim mndx As New MasterFileDescriptor()
                Dim endxDescriptor As New EMasterFileDescriptor()
                ' The empty message is wrapped by the Catch below as "Unable to save" plus the
                ' symbol.
                If recordIndex < 0 Then Throw New Exception("")
                ' The +1 on the record index skips the header record, and the final +1
                ' converts the 0-based field offset to WriteTo's 1-based position. Index 0
                ' therefore addresses the second MASTER record.
                dateMasterAddress = ((recordIndex + 1) * mndx.MASTER_RECORD_LENGTH) + mndx.FIRST_DATE_0 + 1
                dateEMasterAddress = ((recordIndex + 1) * endxDescriptor.MASTER_RECORD_LENGTH) + endxDescriptor.FIRST_DATE_0 + 1
                timeMasterAddress = ((recordIndex + 1) * mndx.MASTER_RECORD_LENGTH) + mndx.LAST_DATE_0 + 1
                timeEMasterAddress = ((recordIndex + 1) * endxDescriptor.MASTER_RECORD_LENGTH) + endxDescriptor.LAST_DATE_0 + 1
                'Need to be protected when File is shared.START
                Dim fstDate As Integer = -1
                If isAppend Then
                    ' FirstRecordDate returns 0 for a file with only a header, so the
                    ' subtraction gives -19000000. That negative value makes the block below
                    ' take the first pending quote's date instead.
                    fstDate = Me.FirstRecordDate
                    fstDate = fstDate - 19000000
                ElseIf Not Me.QuoteData Is Nothing AndAlso Me.QuoteData.Count > 0 Then
                    fstDate = Me.QuoteData.Values(0).QDate
                End If
                ' When no quotes are pending and isAppend is false, -1 is written as both the
                ' first and last date.
                newFileFirst = DatetoMBF(fstDate)
                ' MASTER and EMASTER hold the same dates through different conversions, so
                ' each file gets its own byte array.
                newEFileFirst = DatetoCVS(fstDate)
                newFileLast = DatetoMBF(fstDate)
                newEFileLast = DatetoCVS(fstDate)
                If Not Me.QuoteData Is Nothing AndAlso Me.QuoteData.Count > 0 Then
                    If fstDate < 0 Then
                        newFileFirst = DatetoMBF(Me.QuoteData.Values(0).QDate)
                        newEFileFirst = DatetoCVS(Me.QuoteData.Values(0).QDate)
                    End If
                    newFileLast = DatetoMBF(Me.QuoteData.Values(Me.QuoteData.Count - 1).QDate)
                    newEFileLast = DatetoCVS(Me.QuoteData.Values(Me.QuoteData.Count - 1).QDate)
                End If
                ' The named mutexes are shared by every process using the same names. They
                ' serialize the header and data writes with other writers of this database.
                Dim blockMaster1 As New Mutex(False, "Masters")
                blockMaster1.WaitOne()
                Try
                    WriteTo(newFileFirst, IO.Path.GetDirectoryName(FileIn), "MASTER", dateMasterAddress, False)
                    WriteTo(newEFileFirst, IO.Path.GetDirectoryName(FileIn), "EMASTER", dateEMasterAddress, False)

                    WriteTo(newFileLast, IO.Path.GetDirectoryName(FileIn), "MASTER", timeMasterAddress, False)
                    WriteTo(newEFileLast, IO.Path.GetDirectoryName(FileIn), "EMASTER", timeEMasterAddress, False)
                Finally
                    blockMaster1.ReleaseMutex()
                    blockMaster1.Dispose()
                End Try
                ' Need to be protected when File is shared.END
                ' Need to be protected when File is shared.START
                If Not Me.QuoteData Is Nothing Then
                    quoteBytes = QuoteByteArray(Me.QuoteData, Me.RecCount, Me.TimeFrame)
                    newFileRecordCount = New Byte(1) {}
                    If isAppend Then
                        ' The stored count includes the header record, hence the +1. For
                        ' example, 10 pending quotes appended to a file holding 50 records
                        ' store 61. Only the low 16 bits are kept, low byte first.
                        newFileRecordCount(0) = (Me.QuoteData.Count() + Me.FileRecordsCount + 1) And &HFF
                        newFileRecordCount(1) = (Me.QuoteData.Count() + Me.FileRecordsCount + 1) >> 8 And &HFF
                    Else
                        newFileRecordCount(0) = (Me.QuoteData.Count() + 1) And &HFF
                        newFileRecordCount(1) = (Me.QuoteData.Count() + 1) >> 8 And &HFF
                    End If
                    Dim blockData1 As New Mutex(False, "Data File " & Me.Symbol)
                    blockData1.WaitOne()
                    Try
                        WriteTo(newFileRecordCount, IO.Path.GetDirectoryName(FileIn), IO.Path.GetFileName(FileIn), 3, False)
                        If Me.QuoteData.Count > 0 Then
                            ' Quote bytes go after the header record, at 1-based position RecLen +
                            ' 1. When isAppend is set, they are appended after the existing
                            ' records instead of overwriting them.
                            WriteTo(quoteBytes, IO.Path.GetDirectoryName(FileIn), IO.Path.GetFileName(FileIn), Me.RecLen + 1, isAppend)
                        End If
                    Finally
                        blockData1.ReleaseMutex()
                        blockData1.Dispose()
                    End Try
                    'Need to be protected when File is shared.END
                End If
            Catch ex As Exception
                Throw New Exception("Unable to save " + Me.Symbol, ex)
            End Try
        Else
            Dim xmndx As New XMasterFileDescriptor()
            ' As for MASTER, a symbol not found in XMASTER is not saved, rather than writing into
            ' its header record.
            If recordIndex < 0 Then Throw New Exception("Unable to save " + Me.Symbol)
            timeMasterAddress = ((recordIndex + 1) * xmndx.MASTER_RECORD_LENGTH) + xmndx.FIRST_DATE_0 + 1
            timeEMasterAddress = ((recordIndex + 1) * xmndx.MASTER_RECORD_LENGTH) + xmndx.LAST_DATE_0 + 1
            Dim fstDate As Integer = -1
            Dim lstDate As Integer = -1
            If isAppend Then
                fstDate = Me.FirstRecordDate
                fstDate = fstDate - 19000000
            ElseIf Not Me.QuoteData Is Nothing AndAlso Me.QuoteData.Count > 0 Then
                fstDate = Me.QuoteData.Values(0).QDate
            End If
            If Not Me.QuoteData Is Nothing AndAlso Me.QuoteData.Count > 0 Then
                If fstDate < 0 Then
                    fstDate = Me.QuoteData.Values(0).QDate
                End If
                lstDate = Me.QuoteData.Values(Me.QuoteData.Count - 1).QDate
            End If

            newSymFirst = DatetoCVSLng(fstDate)
            newSymLast = DatetoCVSLng(lstDate)

            Dim blockXMaster As New Mutex(False, "XMaster")
            blockXMaster.WaitOne()
            Try
                WriteTo(newSymFirst, IO.Path.GetDirectoryName(FileIn), "XMASTER", timeMasterAddress, False)
                WriteTo(newSymLast, IO.Path.GetDirectoryName(FileIn), "XMASTER", timeEMasterAddress, False)

                ' Three bytes are written but only the first two carry the number of XMASTER
                ' records, low byte first. The third is always zero.
                Dim rcrnum(2) As Byte
                Dim fileCount As Integer = ReadFile(IO.Path.GetDirectoryName(FileIn) & "\" & "XMASTER").Length \ xmndx.MASTER_RECORD_LENGTH - 1
                rcrnum(0) = fileCount And &HFF
                rcrnum(1) = fileCount >> 8 And &HFF
                WriteTo(rcrnum, IO.Path.GetDirectoryName(FileIn), "XMASTER", 11, False)
                WriteTo(rcrnum, IO.Path.GetDirectoryName(FileIn), "XMASTER", 15, False)
            Finally
                blockXMaster.ReleaseMutex()
                blockXMaster.Dispose()
            End Try


            If Not Me.QuoteData Is Nothing Then
                quoteBytes = QuoteByteArray(Me.QuoteData, Me.RecCount, Me.TimeFrame)
                newFileRecordCount = New Byte(3) {}
                If isAppend Then
                    newFileRecordCount(0) = (Me.QuoteData.Count() + Me.FileRecordsCount + 1) And &HFF
                    newFileRecordCount(1) = (Me.QuoteData.Count() + Me.FileRecordsCount + 1) >> 8 And &HFF
                Else
                    newFileRecordCount(0) = (Me.QuoteData.Count() + 1) And &HFF
                    newFileRecordCount(1) = (Me.QuoteData.Count() + 1) >> 8 And &HFF
                End If
                Dim blockData1 As New Mutex(False, "Data File " & Me.Symbol)
                blockData1.WaitOne()
                Try
                    WriteTo(newFileRecordCount, IO.Path.GetDirectoryName(FileIn), IO.Path.GetFileName(FileIn), 3, False)
                    WriteTo(quoteBytes, IO.Path.GetDirectoryName(FileIn), IO.Path.GetFileName(FileIn), Me.RecLen + 1, isAppend)
                Finally
                    blockData1.ReleaseMutex()
                    blockData1.Dispose()
                End Try
            End If
        End If


        If Not Me.QuoteData Is Nothing AndAlso Me.QuoteData.Count > 0 Then
            ' Pending quotes are dropped after every save. A later Save therefore writes no
            ' quote data until quotes are added again, and a second Save(True) would otherwise
            ' append the same records twice.
            Me.QuoteData.Clear()
            Me.QuoteData = Nothing
        End If

    End Sub



    ''' <summary>
    ''' Delete records that are dated on or after the specified date.  
    ''' Zero (0) is first available record date.
    ''' </summary>
    ''' <param name="sDate">Contains the date records will be dropped from the file if they are equal to or later than this date.</param>
    ''' <remarks></remarks>
    Public Sub DeleteSecRecord(ByVal sDate As Integer)
        Dim position As Integer
        Dim found As Boolean
        Try
            found = False
            position = 0
            ' An sDate of zero or less skips the scan and truncates the file to zero bytes,
            ' header record included.
            If sDate > 0 Then    ''Not supported for date 0 for file
                sDate -= 19000000
                Dim flNum As Int16
                Dim quoteDate As Single
                flNum = FreeFile()
                FileOpen(flNum, File, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
                position = LOF(flNum)
                quoteDate = -1
                ' Walks backward one record at a time, reading the 4-byte date at the start of
                ' each. It stops at the first record older than sDate and leaves position just
                ' past that record, so the truncation keeps it.
                While (position > 0)
                    position = position - RecLen
                    'find out what was the old last record quotedate
                    Dim tmp(3) As Byte
                    FileGet(flNum, tmp, (position + 1))
                    quoteDate = readMicrosoftBASICInteger(tmp, 0)
                    If quoteDate >= sDate Then
                        found = True
                    Else
                        position = position + RecLen
                        Exit While
                    End If
                End While
                FileClose(flNum)
            Else
                found = True
                position = 0
            End If
            If found Then
                ' The Visual Basic file handle is closed before this stream opens the same
                ' file, because it was opened with LockReadWrite.
                Dim stream As New FileStream(File, FileMode.Open)
                If position < 0 Then position = 0
                stream.SetLength(position) 'cut off last record and avoid ruining the file with "ellipsis" caracters
                stream.Close()
            End If

        Catch ex As Exception
            ' An error, such as the file being in use, reaches the caller: nothing was deleted.
            Throw New Exception("Unable to delete records of " + Me.Symbol, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Delete the last record of the fileNumber() of the file
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DeleteLastSecRecord()
        Try
            Dim flNum As Int16 = FreeFile()
            Dim position As Int32
            FileOpen(flNum, File, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
            position = LOF(flNum)
            FileClose(flNum)
            Dim stream As New FileStream(File, FileMode.Open)
            ' Removes exactly one record length from the end, but never the header record: a
            ' file holding only the header keeps it, and an empty file gets a blank one, so
            ' Save(True) appends after it. An error, such as the file being in use, is thrown on,
            ' so an update of the last quote stops before it queues a quote that a save would
            ' append after the record still there.
            stream.SetLength(Math.Max(position - RecLen, RecLen)) 'cut off last record and avoid ruining the file with "ellipsis" caracters
            stream.Close()
        Catch ex As Exception
            Throw New Exception("Unable to delete the last record of " + Me.Symbol, ex)
        End Try
    End Sub

    Public ReadOnly Property FirstRecordDate() As Integer
        Get
            Dim res As Integer
            Dim flNum As Int16 = FreeFile()
            FileOpen(flNum, File, OpenMode.Binary, OpenAccess.Read)
            Dim position As Int32 = RecLen
            res = 0
            ' A file with no data records still holds one header record, so at least RecLen +
            ' 1 bytes are needed. Otherwise 0 is returned.
            If LOF(flNum) > RecLen Then ' files that has no records, only header record
                Dim tmp(3) As Byte
                ' The first data record starts right after the header. FileGet positions are
                ' 1-based, hence + 1.
                FileGet(flNum, tmp, position + 1)
                res = readMicrosoftBASICInteger(tmp, 0)
            End If
            FileClose(flNum)
            If res > 0 Then
                Return res + 19000000
            Else
                Return res
            End If
        End Get
    End Property

    Public ReadOnly Property LastRecordDate() As Integer
        Get
            Dim res As Integer
            Dim flNum As Int16 = FreeFile()
            Dim position As Int32
            FileOpen(flNum, File, OpenMode.Binary, OpenAccess.Read)
            position = LOF(flNum)
            res = 0
            If LOF(flNum) > RecLen Then ' files that has no records, only header record
                Dim tmp(3) As Byte
                position = position - RecLen
                FileGet(flNum, tmp, position + 1)
                res = readMicrosoftBASICInteger(tmp, 0)
            End If
            FileClose(flNum)
            If res > 0 Then
                Return res + 19000000
            Else
                Return res
            End If
        End Get
    End Property

    Public ReadOnly Property LastRecordTime() As Integer
        Get
            ' Daily files have no time field and return 0. An empty intraday file returns -1.
            If Me.TimeFrame <> "I" Then Return 0
            Dim res As Integer
            Dim flNum As Int16 = FreeFile()
            Dim position As Int32
            FileOpen(flNum, File, OpenMode.Binary, OpenAccess.Read)
            position = LOF(flNum)
            res = -1 '0=12:00:00 am
            If LOF(flNum) > 0 Then
                Dim tmp(3) As Byte
                position = position - RecLen
                ' The time field follows the 4-byte date, so it is read from the fifth byte of
                ' the last record. Unlike the date properties, no 19000000 offset is applied.
                FileGet(flNum, tmp, position + 1 + 4)
                res = readMicrosoftBASICInteger(tmp, 0)
            End If
            FileClose(flNum)
            Return res
        End Get
    End Property

    Public ReadOnly Property FileRecordsCount() As Integer
        Get
            Dim flNum As Int16 = FreeFile()
            ' The file is opened and measured on every call, so each use reads the current
            ' length on disk.
            FileOpen(flNum, File, OpenMode.Binary, OpenAccess.Read)
            Dim position As Int32 = LOF(flNum)
            ' The division rounds to the nearest whole number. For example, 812 bytes with
            ' 28-byte records give 29, which becomes 28 data records after the header is
            ' subtracted.
            Dim out As Integer = position / RecLen
            out -= 1 ' the first record presented in a file is a date of file object creation
            If out < 0 Then out = 0
            FileClose(flNum)
            Return out
        End Get
    End Property
#End Region

#Region "public shared methods"
    Public Sub UpdateChart(ByVal companyName As String)
        Dim WM_COMMAND As Int32 = &H111
        Dim row As Int32 = 0 'row
        Dim col As Int32 = &H1696 ' column
        ' An empty name would match every window title through Contains, so it is rejected
        ' before any message is sent.
        If companyName.Trim.Length < 1 Then Exit Sub
        Dim targetLParam As Int32

        Dim pdata As System.Diagnostics.Process
        Dim phndl As IntPtr
        Dim childWindows As IntPtr()
        Dim id As UInt32
        Dim hwnd As IntPtr
        Dim titleBuffer As System.Text.StringBuilder
        Dim title As String
        Dim strLen As Int32
        ' Only processes with this exact name are searched. Every child window whose title
        ' contains companyName receives the command.
        For Each pdata In System.Diagnostics.Process.GetProcessesByName("MsWin")
            phndl = pdata.MainWindowHandle
            childWindows = GetChildWindows(phndl)
            For Each hwnd In childWindows
                id = 0
                GetWindowThreadProcessId(hwnd, id)
                strLen = GetWindowTextLength(hwnd)
                If strLen >= 1 Then
                    ' The buffer is one character larger than the title length to leave room
                    ' for the terminating null.
                    titleBuffer = New System.Text.StringBuilder(strLen + 1)
                    GetWindowText(hwnd, titleBuffer, strLen + 1)
                    title = titleBuffer.ToString
                    If title.Trim.Length >= 1 Then
                        If title.Contains(companyName) Then
                            ' And binds tighter than Or, so row fills the high word and col
                            ' the low word. With row 0, the value equals col, &H1696.
                            targetLParam = row << 16 Or col And &HFFFF
                            Dim hwndDia = GetDlgItem(hwnd, col)
                            SendMessage(hwnd, WM_COMMAND, CType(targetLParam, IntPtr), hwndDia)
                        End If
                    End If
                End If
            Next
        Next

    End Sub

    Public Shared Function GetChildWindows(ByVal ParentHandle As IntPtr) As IntPtr()
        Dim Result As New System.Collections.Generic.List(Of IntPtr)
        ' The handle keeps the list reachable and carries it through native code as an IntPtr.
        ' Finally frees it even when enumeration throws.
        Dim ListHandle As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.Alloc(Result)
        Try
            EnumChildWindows(ParentHandle, AddressOf EnumWindow, System.Runtime.InteropServices.GCHandle.ToIntPtr(ListHandle))
        Finally
            If ListHandle.IsAllocated Then ListHandle.Free()
        End Try
        Return Result.ToArray
    End Function
    Private Shared Function EnumWindow(ByVal Handle As IntPtr, ByVal Parameter As IntPtr) As Boolean
        Dim Result As List(Of IntPtr) = CType(System.Runtime.InteropServices.GCHandle.FromIntPtr(Parameter).Target, List(Of IntPtr))
        If Result Is Nothing Then Throw New Exception("GCHandle Target could not be cast as List(Of IntPtr)")
        Result.Add(Handle)
        ' Returning True continues enumeration, so every child window is collected.
        Return True
    End Function
#End Region


End Class
