' Stores market data in a folder of flat files: fixed 40-byte price records per company and
' interval, plus small XOR-masked text tables for markets, companies, categories, splits, watch
' lists and announcements. Folder and file names come from MD5, which truncates a hex digest and
' caches it, so every path is built by hashing an interval, market or table key. Quote readers and
' writers open record files through OpenFile and CloseFile, which share a path-to-file-number
' dictionary. They find dates with the DatePosition binary searches, which assume records are
' sorted by ascending date. WriteQuotes first appends at the end of the file and then rewrites the
' whole file for deletions, insertions and overwrites, flagging structural changes with an empty
' marker file. Each DataTable property rebuilds its table from the file on every get and
' serializes it back on every set.
Imports RalreVel

#Region "cls_FlatDB"
''' <summary>
''' Each instance keeps its own hash cache and open-file table, so two instances neither share
''' cached hashes nor see each other's open file numbers.
''' </summary>
Public Class cls_FlatDB


#Region "Class Variables"

    ''' <summary>
    ''' Root folder of every path this class builds; it is copied from cls_Globals.flatDBPath once
    ''' in the constructor, so an existing instance does not see later changes to that global.
    ''' </summary>
    Private m_FlatDatabasePath As String
    ''' <summary>
    ''' Cache from suffixed input text to its 20-character hash, filled by MD5. It only grows,
    ''' holding one entry for each distinct key hashed during the instance's life.
    ''' </summary>
    Private hMD5Values As Hashtable
    ''' <summary>
    ''' Maps a record-file path to the VB file number it is open under, or to -1 when closed.
    ''' OpenFile sets the number and CloseFile resets it, and OpenFile waits while a path's entry is
    ''' not -1.
    ''' </summary>
    Private m_DicInuseFilesStatus As Dictionary(Of String, Short)

#End Region

#Region "Constructor"
    Public Sub New()
        m_FlatDatabasePath = cls_Globals.flatDBPath
        hMD5Values = New Hashtable
        m_DicInuseFilesStatus = New Dictionary(Of String, Short)
    End Sub
#End Region

#Region "Public Functions"

    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Function MD5(ByVal text As String) As String

        '''' -------------------------------------------------------------------
        ''''  To make the characters more random we add a constant string
        ''''  and ensure that it ends in a number or letter
        '''' -------------------------------------------------------------------
        Try
            ' The suffix is part of the cache key as well, so the lookup below must use the
            ' changed text; for example "q_dy" is hashed and cached as "q_dyf".
            text = text & "f"

            ' A cache hit returns the stored 20-character string without recomputing. Every path
            ' builder calls MD5 two or more times per operation, so repeated intervals and markets
            ' cost only a lookup.
            If hMD5Values.ContainsKey(text) Then
                Return CStr(hMD5Values(text))
            End If

            '''' -------------------------------------------------------------------
            ''''  Call the operating system MD5 algorithm
            '''' -------------------------------------------------------------------
            Dim md5Obj As New Security.Cryptography.MD5CryptoServiceProvider
            ' The text is encoded as UTF-8, so a given key always hashes to the same bytes
            ' whatever the system code page.
            Dim bytesToHash() As Byte = System.Text.Encoding.UTF8.GetBytes(text)

            bytesToHash = md5Obj.ComputeHash(bytesToHash)


            '''' -------------------------------------------------------------------
            ''''  Return the hex values of the MD5 as a string
            '''' -------------------------------------------------------------------
            Dim result As New System.Text.StringBuilder()
            For iCount As Integer = 0 To bytesToHash.Length - 1
                ' "x2" gives two lowercase, zero-padded hex digits per byte, so the 16-byte digest
                ' becomes exactly 32 characters.
                result.Append(bytesToHash(iCount).ToString("x2"))
            Next
            Dim strHash As String = result.ToString

            ' A 32-character digest always passes this test, so every result is the first 20 hex
            ' characters; these short strings are what appear as folder and file names throughout
            ' the database.
            If strHash.Length > 20 Then
                strHash = strHash.Substring(0, 20)
            End If

            '''' -------------------------------------------------------------------
            ''''  Store the hash value in the hash table
            '''' -------------------------------------------------------------------
            hMD5Values.Add(text, strHash)

            Return strHash

            '''' -------------------------------------------------------------------
            ''''  Trap any errors that might occur
            '''' -------------------------------------------------------------------
        Catch ex As Exception
            ' Any failure is logged and the empty string is returned; callers concatenate the
            ' result into a path without checking it.
            cls_Globals.ErrorLog(ex)
        End Try
        Return ""

    End Function

    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Sub WriteQuotes(ByVal companyID As String, ByVal marketAbrv As String, ByVal interval As String, ByRef arrListTradingRecord As SortedList)

        ' Merges arrListTradingRecord into the company's record file. Entries are read in the
        ' SortedList's ascending key order, and Remove(record.dDate) shows they are keyed by date.
        ' Non-deleted records on or after the file's last date are written in place at the end.
        ' The rest are applied to a full in-memory copy that is written back, and only structural
        ' changes there mark the company for a full update. The ByRef list itself is not modified;
        ' a copy tracks what remains.
        Dim filePath As String = ""
        Try

            ' Record files live at <root>\q_<hash of interval>\q_<hash of market>\<companyID>.dat.
            ' The readers and DeleteTradingDate build the same path, so the interval and market
            ' strings must match exactly between writer and readers.
            filePath = m_FlatDatabasePath & "\q_" & MD5(interval) & "\q_" & MD5(marketAbrv) & "\" & companyID & ".dat"


            ' OpenFile creates the folder and an empty file if needed, so the first write for a
            ' company starts from a zero-length file.
            Dim iFileNumber As Short = OpenFile(filePath)

            ' Both dates stay at Double.MinValue for an empty file, because the file-number
            ' overload returns without reading. In that case every non-deleted record counts as
            ' newer than the latest date, and the whole list is appended.
            Dim dOldestQuoteDate As Double = Double.MinValue
            Dim dLatestQuoteDate As Double = Double.MinValue
            '''' -------------------------------------------------------------------
            '''' Determine the oldest and latest dates in the file
            '''' -------------------------------------------------------------------
            ReadFileFirstLastDate(iFileNumber, dOldestQuoteDate, dLatestQuoteDate)


            '''' -------------------------------------------------------------------
            '''' Use a sorted list to track which records we will add to the flate
            '''' file after writing the records to the end of the flat file
            '''' -------------------------------------------------------------------
            Dim arrTradesHasntBeenWritten As New SortedList(arrListTradingRecord)

            '''' -------------------------------------------------------------------
            '''' Save the newest records to the end of the file and mark which records
            '''' software takes care of writing to the file or editing in ti
            '''' We do the following:
            ''''      remove any deleted record from the output file
            ''''      appends any records having a date newer than the latest date in the flate file
            ''''      updates any record that has a date equal to the latest date in the flat file
            ''''      remove any written record from the sorted list
            '''' -------------------------------------------------------------------
            Dim bWriteAtStart As Boolean = False
            ' Count of bytes used in bFileData; it advances by 40 for each buffered record.
            Dim lDataWritenOffset As Long = 0
            ' Sized for the worst case, in which every entry is buffered; it is trimmed to the
            ' used length before writing.
            Dim bFileData() As Byte = New Byte(arrListTradingRecord.Count * 40 - 1) {}
            For Each record As TradingRecord In arrListTradingRecord.Values


                ' A non-deleted record dated exactly at the file's last date replaces that last
                ' record instead of adding a duplicate date.
                If (record.dDate = dLatestQuoteDate) AndAlso (record.bIsDeleted = False) Then
                    ' When this is the first buffered record, the flag makes the write below start
                    ' 40 bytes before the end, so the buffer's first record overwrites the file's
                    ' last one. If entries were already buffered, the offset steps back one slot,
                    ' and this record replaces the last buffered one.
                    If lDataWritenOffset = 0 Then
                        bWriteAtStart = True
                    Else
                        lDataWritenOffset -= 40
                    End If
                    Dim latestQuote As New Quote(record.dDate, record.sOpen, record.sHigh, _
                                                     record.sLow, record.sClose, record.dVolume, record.dAmount)

                    System.Buffer.BlockCopy(QuoteToByteArray(latestQuote), 0, bFileData, lDataWritenOffset, 40)
                    lDataWritenOffset += 40

                    arrTradesHasntBeenWritten.Remove(record.dDate)


                ElseIf (record.dDate > dLatestQuoteDate) AndAlso (record.bIsDeleted = False) Then

                    ' A record newer than the last date is appended after everything buffered so
                    ' far. Raising dLatestQuoteDate keeps the equality test above pointing at the
                    ' most recently buffered date.
                    Dim latestQuote As New Quote(record.dDate, record.sOpen, record.sHigh, _
                                                     record.sLow, record.sClose, record.dVolume, record.dAmount)

                    System.Buffer.BlockCopy(QuoteToByteArray(latestQuote), 0, bFileData, lDataWritenOffset, 40)
                    lDataWritenOffset += 40
                    dLatestQuoteDate = record.dDate

                    arrTradesHasntBeenWritten.Remove(record.dDate)
                End If
            Next
            ' Example: the file ends at date 100 and the list holds 100, 101 and 102. The buffer
            ' is 120 bytes and starts with the new 100, so seeking to LOF + 1 - 40 overwrites the
            ' old last record and then appends 101 and 102. VB file positions are 1-based, hence
            ' the + 1.
            If lDataWritenOffset > 0 Then
                If bWriteAtStart Then
                    Seek(iFileNumber, LOF(iFileNumber) + 1 - 40)
                Else
                    Seek(iFileNumber, LOF(iFileNumber) + 1)
                End If
                ' Array.Resize trims the unused worst-case space so that only buffered records are
                ' written.
                Array.Resize(bFileData, lDataWritenOffset)
                FilePut(iFileNumber, bFileData)
            End If

            ' The file number must be released before File.ReadAllBytes reads the same file and
            ' File.WriteAllBytes replaces it below. CloseFile also resets the path's entry to -1.
            CloseFile(filePath)

            ' This is the common case: every entry was new or replaced the last record, so the
            ' file is finished without reading it whole.
            If arrTradesHasntBeenWritten.Count < 1 Then Exit Sub

            '''' -------------------------------------------------------------------
            '''' Read the flat file content as an array of byte
            '''' -------------------------------------------------------------------
            Dim bAllFileBytes() As Byte = IO.File.ReadAllBytes(filePath)

            ' The remaining entries are deleted records plus non-deleted records older than the
            ' file's last date. They are visited in ascending key order, so each insertion sees
            ' the earlier insertions already in the array.
            For Each oTrade As TradingRecord In arrTradesHasntBeenWritten.Values


                '''' -------------------------------------------------------------------
                '''' If the loop reached here, then the record needs to be added to the
                '''' flat file, either at the beginining, end, or in the midle of a file
                '''' -------------------------------------------------------------------
                Dim lDPosition As Long = 1

                '''' -------------------------------------------------------------------
                '''' Check if the record is set to be deleted
                '''' -------------------------------------------------------------------

                If oTrade.bIsDeleted = True Then
                    '''' -------------------------------------------------------------------
                    '''' Delete any date that needes to be deleted.
                    '''' -------------------------------------------------------------------
                    lDPosition = DatePosition(bAllFileBytes, oTrade.dDate)

                    ' Deletion matches the date exactly (no nearest), and a deleted date that is
                    ' not in the file still marks the company for a full update. Example: with
                    ' records at offsets 0, 40 and 80, deleting offset 40 copies bytes 80..119 to
                    ' 40..79, and then the array shrinks to 80 bytes.
                    If lDPosition <> -1 Then
                        Buffer.BlockCopy(bAllFileBytes, lDPosition + 40, bAllFileBytes, lDPosition, bAllFileBytes.Length - 40 - lDPosition)
                        Array.Resize(bAllFileBytes, bAllFileBytes.Length - 40)
                    End If

                    MarkThisCompanyForMetaStockFullUpdate(marketAbrv, companyID, interval)
                    Continue For
                End If

                '''' -------------------------------------------------------------------
                '''' Create the array of record that needs to be added to the flate file
                '''' -------------------------------------------------------------------
                Dim newQuote As New Quote(oTrade.dDate, oTrade.sOpen, oTrade.sHigh, _
                                                 oTrade.sLow, oTrade.sClose, oTrade.dVolume, oTrade.dAmount)



                '''' -------------------------------------------------------------------
                '''' Check if the date needs to be added to the begining of the file.
                ''''   If True 
                ''''              Move all the content of the file starting from 0
                ''''              to the bytes after the position
                '''' -------------------------------------------------------------------
                If newQuote.dDate < dOldestQuoteDate Then
                    ' A record older than the file's first date is prepended: the array grows by
                    ' one record, the existing bytes move right by 40, and the new record is
                    ' written at offset 0. Updating dOldestQuoteDate keeps it equal to the date of
                    ' the current first record.
                    Array.Resize(bAllFileBytes, bAllFileBytes.Length + 40)
                    Buffer.BlockCopy(bAllFileBytes, 0, bAllFileBytes, 40, bAllFileBytes.Length - 40)
                    Buffer.BlockCopy(QuoteToByteArray(newQuote), 0, bAllFileBytes, 0, 40)

                    dOldestQuoteDate = newQuote.dDate
                    MarkThisCompanyForMetaStockFullUpdate(marketAbrv, companyID, interval)
                    Continue For
                End If

                '''' -------------------------------------------------------------------
                '''' Determine the start index of the date needs to be added to the flate file
                '''' -------------------------------------------------------------------
                lDPosition = DatePosition(bAllFileBytes, newQuote.dDate, True)

                '''' -------------------------------------------------------------------
                '''' Read the date value at position lDPosition
                '''' -------------------------------------------------------------------
                Dim dTmpDate As Double = BitConverter.ToDouble(bAllFileBytes, lDPosition)

                '''' -------------------------------------------------------------------
                '''' If the dates are equal then overwrite the content of the flate file
                '''' with the record
                '''' -------------------------------------------------------------------
                If newQuote.dDate = dTmpDate Then
                    ' With orNearest, DatePosition gives the offset of an exact match or of the
                    ' first later record. Every remaining non-deleted record is older than the
                    ' file's last date, so that offset always lands on an existing record. Equal
                    ' dates are overwritten in place, which leaves the record count unchanged, so
                    ' nothing is marked.
                    Buffer.BlockCopy(QuoteToByteArray(newQuote), 0, bAllFileBytes, lDPosition, 40)
                    Continue For
                End If

                '''' -------------------------------------------------------------------
                '''' We reach this point there the missaing date needs to be added to 
                '''' the midle or end of the file
                '''' -------------------------------------------------------------------
                Array.Resize(bAllFileBytes, bAllFileBytes.Length + 40)
                ' Otherwise the record is inserted before the found record. Example: dates 10 and
                ' 30 sit at offsets 0 and 40, and 20 is inserted. The nearest offset is 40, the
                ' array grows to 120 bytes, bytes 40..79 move to 80..119, and the new record fills
                ' 40..79.
                Buffer.BlockCopy(bAllFileBytes, lDPosition, bAllFileBytes, lDPosition + 40, bAllFileBytes.Length - 40 - lDPosition)
                Buffer.BlockCopy(QuoteToByteArray(newQuote), 0, bAllFileBytes, lDPosition, 40)
                ' Insertions and prepends shift the positions of later records, so both flag the
                ' company for a full update; the in-place overwrite above does not.
                MarkThisCompanyForMetaStockFullUpdate(marketAbrv, companyID, interval)

            Next

            '''' -------------------------------------------------------------------
            '''' Write the content of the byte array as the file content
            '''' -------------------------------------------------------------------
            IO.File.WriteAllBytes(filePath, bAllFileBytes)

        Catch ex As Exception
            ' Errors are logged and not rethrown; the method has no return value to report them.
            cls_Globals.ErrorLog(ex)
        Finally
            ' CloseFile on a path whose entry is already -1 only writes -1 again, so this second
            ' close after the earlier CloseFile does nothing.
            CloseFile(filePath)
        End Try
    End Sub
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Sub ReadFileFirstLastDate(ByVal companyID As String, ByVal marketAbrv As String, ByVal interval As String, ByRef firstDate As Double, ByRef lastDate As Double)
        ' Finds the record file for the company, market and interval and reports its first and
        ' last dates through the ByRef arguments. When the file is missing, the arguments keep
        ' whatever values the caller passed in.
        Dim filePath As String = ""
        Try
            filePath = m_FlatDatabasePath & "\q_" & MD5(interval) & "\q_" & MD5(marketAbrv) & "\" & companyID & ".dat"

            '''' -------------------------------------------------------------------
            '''' If the file doesn not exist then there are no quotes to read
            '''' -------------------------------------------------------------------
            If Not IO.File.Exists(filePath) Then Exit Sub

            ' OpenFile is reached only for an existing file, so this overload never creates an
            ' empty record file.
            Dim iFileNumber As Short = OpenFile(filePath)

            '''' -------------------------------------------------------------------
            '''' Read the first and last record dates (the first 8 bytes of a record)
            '''' -------------------------------------------------------------------
            ReadFileFirstLastDate(iFileNumber, firstDate, lastDate)


        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        Finally
            ' When the path was never built or never opened, CloseFile finds no dictionary entry
            ' and returns.
            CloseFile(filePath)
        End Try

    End Sub
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Sub ReadFileFirstLastDate(ByVal iFileNumber As Short, ByRef firstDate As Double, ByRef lastDate As Double)
        ' Works on a file that the caller has already opened in binary mode, and leaves it open.
        ' Records are 40 bytes with the date in the first 8, so the last date is read at LOF - 40
        ' + 1; for example, a 120-byte file holds three records, and the last one starts at byte
        ' 81. An empty file returns with both arguments unchanged.
        Try
            If LOF(iFileNumber) < 1 Then Exit Sub

            '''' -------------------------------------------------------------------
            '''' Read the first and last record dates (the first 8 bytes of a record)
            '''' -------------------------------------------------------------------
            Seek(1)
            ' A freshly opened VB file sits at position 1, so for the callers here, which open the
            ' file just before calling, this reads the 8-byte date of the first record.
            FileGet(iFileNumber, firstDate)

            Dim lDPosition As Long = LOF(iFileNumber)
            Seek(iFileNumber, lDPosition - 40 + 1)
            FileGet(iFileNumber, lastDate)

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Sub ReadFileFirstLastDate(ByVal filePath As String)
        Try
            ' OpenFile creates the file and its folder when they are missing; Finally closes the
            ' file again through CloseFile.
            Dim iFileNumber As Short = OpenFile(filePath)

            '''' -------------------------------------------------------------------
            '''' Read the first and last record dates (the first 8 bytes of a record)
            '''' -------------------------------------------------------------------
            If LOF(iFileNumber) < 1 Then Exit Sub

            Seek(1)
            Dim firstDate As Double = 0
            FileGet(iFileNumber, firstDate)

            Dim lDPosition As Long = LOF(iFileNumber)
            Seek(iFileNumber, lDPosition - 40 + 1)
            Dim lastDate As Double = 0
            FileGet(iFileNumber, lastDate)


        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        Finally
            CloseFile(filePath)
        End Try
    End Sub
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Sub ReadTradingData(ByVal companyID As String, _
                               ByVal marketAbrv As String, _
                               ByVal interval As ChartControl.cls_Globals.EnumIntervals, _
                               ByVal fromDate As Integer, _
                               ByVal minRetrivedRecordsCount As Integer, _
                               ByRef dDate As Double(), ByRef dOpen As Double(), ByRef dHigh As Double(), ByRef dLow As Double(), _
                               ByRef dClose As Double(), ByRef dVolume As Double(), ByRef dAmount As Double())
        ' Fills seven parallel arrays, one element per stored record, from the base file that
        ' backs the chart interval. Minute charts up to twenty minutes read the one-minute file,
        ' fifteen-minute to hourly charts read the fifteen-minute file, and daily and longer
        ' charts read the daily file. Each array is ReDim'd to the same length, so an index refers
        ' to the same record in all of them.
        Dim filePath As String = ""
        Try
            ' "q_dy" is the fallback for enum values that the Select Case does not list.
            Dim strInterval As String = "q_dy"
            ' minRetrivedRecordsCount arrives in chart bars and is scaled to base records.
            ' Example: 100 five-minute bars need at least 500 one-minute records, and 100 hourly
            ' bars need 400 fifteen-minute records.
            Select Case interval
                Case ChartControl.cls_Globals.EnumIntervals.OneMinute
                    strInterval = "q_mn"
                    minRetrivedRecordsCount *= 1
                Case ChartControl.cls_Globals.EnumIntervals.FiveMinutes
                    strInterval = "q_mn"
                    minRetrivedRecordsCount *= 5

                Case ChartControl.cls_Globals.EnumIntervals.TenMinutes
                    strInterval = "q_mn"
                    minRetrivedRecordsCount *= 10

                Case ChartControl.cls_Globals.EnumIntervals.TwentyMinutes
                    strInterval = "q_mn"
                    minRetrivedRecordsCount *= 20

                Case ChartControl.cls_Globals.EnumIntervals.FifteenMinutes
                    strInterval = "q_qh"
                    minRetrivedRecordsCount *= 1

                Case ChartControl.cls_Globals.EnumIntervals.HalfHour
                    strInterval = "q_qh"
                    minRetrivedRecordsCount *= 2

                Case ChartControl.cls_Globals.EnumIntervals.Hourly
                    strInterval = "q_qh"
                    minRetrivedRecordsCount *= 4

                Case ChartControl.cls_Globals.EnumIntervals.Daily
                    strInterval = "q_dy"
                    minRetrivedRecordsCount *= 1

                Case ChartControl.cls_Globals.EnumIntervals.Weekly
                    strInterval = "q_dy"
                    minRetrivedRecordsCount *= 5

                Case ChartControl.cls_Globals.EnumIntervals.Monthly
                    strInterval = "q_dy"
                    ' -1 turns off the minimum-count rule, so monthly, quarterly and yearly charts
                    ' read from fromDate, or the whole file when fromDate is -1.
                    minRetrivedRecordsCount = -1

                Case ChartControl.cls_Globals.EnumIntervals.Quarterly
                    strInterval = "q_dy"
                    minRetrivedRecordsCount = -1

                Case ChartControl.cls_Globals.EnumIntervals.Yearly
                    strInterval = "q_dy"
                    minRetrivedRecordsCount = -1


            End Select

            filePath = m_FlatDatabasePath & "\q_" & MD5(strInterval) & "\q_" & MD5(marketAbrv) & "\" & companyID & ".dat"

            '''' -------------------------------------------------------------------
            '''' If the file doesn not exist then there are no quotes to read
            '''' -------------------------------------------------------------------
            If Not IO.File.Exists(filePath) Then Exit Sub


            '''' -------------------------------------------------------------------
            '''' Define the variables that store the start read position, end read position,
            '''' and the final array start index
            '''' -------------------------------------------------------------------
            Dim iFileNumber As Short = OpenFile(filePath)
            Dim lFromDatePosition As Long = -1

            ' A fromDate of -1 means there is no start date. Otherwise the nearest search returns
            ' the 1-based position of that date or of the first later record, and a -1 result
            ' leaves the start at byte 1.
            If fromDate <> -1 Then
                lFromDatePosition = DatePosition(iFileNumber, fromDate, True)
            End If
            Dim lDPosition As Long = 1
            If lFromDatePosition <> -1 Then
                lDPosition = lFromDatePosition
            End If


            '''' -------------------------------------------------------------------
            '''' Find the end index position
            '''' -------------------------------------------------------------------
            Dim iMaxAllowedDPosition As Long = LOF(iFileNumber)
            Dim iEndPosition As Integer = 1
            If minRetrivedRecordsCount > -1 Then
                ' This is the 1-based position from which exactly minRetrivedRecordsCount records
                ' remain. Example: a 400-byte file (10 records) and a count of 3 give 400 - 120 +
                ' 1 = 281.
                iEndPosition = (iMaxAllowedDPosition - (minRetrivedRecordsCount * 40) + 1)
            End If

            ' A count larger than the file makes the value negative; for example, a count of 20 on
            ' that file gives -399, which is reset to 1 so that reading starts at the first
            ' record.
            If iEndPosition < -1 Then iEndPosition = 1

            '''' ---------------------------------------------------------------------------------
            '''' For the '1' minutes, '5' minutes & '10' minutes intervals (Pre-market & Aftermarket)
            '''' 
            '''' (( In the case when the value a quote has undefined as the date part, 00:00:00
            ''''    and the exchange does not offer pr-market & aftermarket, before saving the data
            ''''    we check if the date part is undefined, in such case we replace it with the MarketMinuteStart
            ''''    value)) so the value that we read from data start at MarketMinuteStart
            ''''    To resolve this problem we read also the value that start at '0'
            '''' ---------------------------------------------------------------------------------
            lDPosition = Math.Min(iEndPosition, lDPosition)
            ' The start is the earlier of the fromDate position and the minimum-count position, so
            ' the chart gets at least the requested count while still covering fromDate. Example:
            ' with fromDate at 361 and the count position at 281, reading starts at 281, and (400
            ' - 281 + 1) / 40 = 3 records are read.
            Dim iFilLength As Integer = CInt((iMaxAllowedDPosition - lDPosition + 1) / 40)
            ReDim dDate(iFilLength - 1)
            ReDim dOpen(iFilLength - 1)
            ReDim dHigh(iFilLength - 1)
            ReDim dLow(iFilLength - 1)
            ReDim dClose(iFilLength - 1)
            ReDim dVolume(iFilLength - 1)
            ReDim dAmount(iFilLength - 1)
            Dim iTmpPosition As Integer = 0
            ' Each pass takes one 40-byte record while the 1-based position is before the file
            ' length; the array index and the file position advance together.
            Do While lDPosition < iMaxAllowedDPosition

                ' -------------------------------------------------------------------
                ' This step fixed a bug when a new company is added to the database
                ' it files seek operateration doesn't work as espected (reading from
                ' other has as previously done with this file
                ' -------------------------------------------------------------------
                Seek(iFileNumber, lDPosition)
                Dim newQuote As New Quote
                FileGet(iFileNumber, newQuote)

                dDate(iTmpPosition) = newQuote.dDate
                ' Prices are stored as Single, and Math.Round to 4 places trims the extra digits a
                ' Single gains when widened to Double; for example, 1.1F widens to about
                ' 1.10000002384 and rounds back to 1.1.
                dOpen(iTmpPosition) = Math.Round(CDbl(newQuote.sOpen), 4)
                dHigh(iTmpPosition) = Math.Round(CDbl(newQuote.sHigh), 4)
                dLow(iTmpPosition) = Math.Round(CDbl(newQuote.sLow), 4)
                dClose(iTmpPosition) = Math.Round(CDbl(newQuote.sClose), 4)
                dVolume(iTmpPosition) = newQuote.dVolume
                dAmount(iTmpPosition) = newQuote.dAmount

                lDPosition += 40
                iTmpPosition += 1
            Loop

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        Finally
            ' Closing through CloseFile returns the path's entry to -1 for the next OpenFile. A
            ' missing file exits before OpenFile, and the close then finds no entry, or an entry
            ' already at -1.
            CloseFile(filePath)
        End Try
    End Sub
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Function ReadLastTradingDateRecords(ByVal companyID As String, ByVal marketAbrv As String, ByVal interval As BaseInterval) As SortedList

        ' Returns every record that falls on the same day as the file's last record, as
        ' TradingRecord values keyed by date in a SortedList. The day is the integer part of the
        ' stored date, the same split NormalizeDBLargeFiles applies when it treats dates as OLE
        ' Automation dates.
        Dim filePath As String = ""
        Dim iFileNumber As Short
        Try

            Dim strInterval As String = ""
            ' Only the three BaseInterval values map to a folder name.
            Select Case interval
                Case BaseInterval.Day
                    strInterval = "q_dy"
                Case BaseInterval.FifteenMinutes
                    strInterval = "q_qh"
                Case BaseInterval.OneMinute
                    strInterval = "q_mn"
            End Select

            filePath = m_FlatDatabasePath & "\q_" & MD5(strInterval) & "\q_" & MD5(marketAbrv) & "\" & companyID & ".dat"

            '''' -------------------------------------------------------------------
            '''' If the file doesn not exist then there are no quotes to read
            '''' -------------------------------------------------------------------
            If Not IO.File.Exists(filePath) Then Return New SortedList

            ' The file is opened directly with FreeFile and FileOpen instead of OpenFile, so this
            ' file number is not recorded in m_DicInuseFilesStatus and is closed with FileClose in
            ' Finally.
            iFileNumber = FreeFile()
            '''' -------------------------------------------------------------------
            '''' Open the file using the binary mode
            '''' -------------------------------------------------------------------
            FileOpen(iFileNumber, filePath, OpenMode.Binary)

            Dim iLastQuoteDate As Double = Double.MinValue
            Dim iEarliestQuoteDate As Double = Double.MinValue
            ReadFileFirstLastDate(iFileNumber, iEarliestQuoteDate, iLastQuoteDate)

            Dim arrTradingRecords As New SortedList

            ' Walks backward from the last record, using a 0-based offset that is seeked with + 1.
            ' An empty file starts at -40, so the loop never runs and the list is empty.
            Dim lFilePosition As Long = LOF(iFileNumber) - 40
            Dim newQuote As Quote
            Do While lFilePosition >= 0

                Seek(iFileNumber, lFilePosition + 1)
                newQuote = New Quote
                FileGet(iFileNumber, newQuote)

                ' Stops at the first record from an earlier day. Example: if the last date is
                ' 45000.75, the records 45000.75, 45000.5 and 45000.25 are collected, and 44999.75
                ' ends the loop because its floor is 44999.
                If Not (CInt(Math.Floor(newQuote.dDate)) = CInt(Math.Floor(iLastQuoteDate))) Then Exit Do


                ' Each record is marked not deleted and given market ID -1. A companyID that CInt
                ' cannot convert throws, which is logged and yields an empty list.
                arrTradingRecords.Add(newQuote.dDate, New TradingRecord(newQuote.dDate, CInt(companyID), newQuote.sOpen, newQuote.sHigh, _
                                                      newQuote.sLow, newQuote.sClose, newQuote.dVolume, newQuote.dAmount, False, -1))
                lFilePosition -= 40
            Loop

            Return arrTradingRecords
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        Finally
            FileClose(iFileNumber)
        End Try

        ' Reached only after a logged error, which returns an empty list just as a missing file
        ' does.
        Return New SortedList

    End Function
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Sub DeleteTradingDate(ByVal companyID As String, ByVal marketAbrv As String, ByVal interval As BaseInterval, ByVal dDate As Double)
        ' Removes the run of consecutive records that starts at dDate, or at the first later
        ' record, and shares dDate's whole-day part, then rewrites the file; no full-update flag
        ' is set. The file is read directly with File.ReadAllBytes, bypassing OpenFile, so a
        ' missing file raises an exception that is logged.
        Try

            Dim strInterval As String = ""
            Select Case interval
                Case BaseInterval.OneMinute
                    strInterval = "q_mn"
                Case BaseInterval.FifteenMinutes
                    strInterval = "q_qh"
                Case BaseInterval.Day
                    strInterval = "q_dy"
            End Select

            Dim strFilePath As String = m_FlatDatabasePath & "\q_" & MD5(strInterval) & "\q_" & MD5(marketAbrv) & "\" & companyID & ".dat"

            Dim bAllFileBytes() As Byte = IO.File.ReadAllBytes(strFilePath)

            ' The nearest search gives the 0-based offset where the day's records begin; it
            ' returns -1 only for an empty file or an error.
            Dim lDPosition As Long = DatePosition(bAllFileBytes, dDate, True)
            If lDPosition = -1 Then Exit Sub

            Dim dRecordInitalInDate As Integer = CInt(Math.Floor(dDate))
            Dim iTotalPeriod As Long = 0
            ' Counts 40-byte records from that offset until the day changes. Example: dDate
            ' 45000.0 with records 45000.4, 45000.6 and 45001.4 counts two records, so 80 bytes
            ' are removed. A dDate later than every record puts the offset at the array length,
            ' the loop never runs, and the method exits.
            For n As Long = lDPosition To bAllFileBytes.Length - 1 Step 40
                Dim dReadRecord As Double = BitConverter.ToDouble(bAllFileBytes, n)
                If CInt(Math.Floor(dReadRecord)) <> dRecordInitalInDate Then Exit For
                iTotalPeriod += 40
            Next
            If iTotalPeriod < 1 Then Exit Sub

            '''' -------------------------------------------------------------------
            '''' If the loop reached here, then the record needs to be deleted from the
            '''' flat file
            '''' -------------------------------------------------------------------
            Buffer.BlockCopy(bAllFileBytes, lDPosition + iTotalPeriod, bAllFileBytes, _
                             lDPosition, bAllFileBytes.Length - (lDPosition + iTotalPeriod))
            ' The tail has already been shifted left over the removed run, so dropping the last
            ' iTotalPeriod bytes leaves only the surviving records.
            Array.Resize(bAllFileBytes, bAllFileBytes.Length - iTotalPeriod)

            IO.File.WriteAllBytes(strFilePath, bAllFileBytes)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Sub NormalizeDBLargeFiles(marketAbrv As String, interval As String, marketLastTradingDate As Double)
        ' Trims at most one oversized record file per call for one market and interval. The first
        ' file in the folder that is longer than the size limit is cut so that only records from
        ' the cut date onward remain, and the method then returns; other oversized files wait for
        ' later calls.
        Try

            '''' -------------------------------------------------------------------
            '''' Trading data in the quotes database can reach up to hundreds of 
            '''' Megabytes in size due to the increase in the history of the trading 
            '''' intervals as the trading data are recoreded. In order to
            '''' decrease the loading time of the chart and the calculating time of
            '''' the chart indicators, we should delete all the trading data that we
            '''' will never show in the chart.
            '''' The 1-minute data is trimmed to keep only the latest 3 months,
            '''' the other intervals to keep the latest 2 years
            '''' -------------------------------------------------------------------
            Dim l1MinuteFileSizeLimit As Long = 1425600
            ' In records, the limits are 1425600 / 40 = 35640 and 540000 / 40 = 13500.
            Dim lDefaultFileSizeLimit As Long = 540000
            Dim lfileSizeLimit As Long
            Dim dCutDate As Double


            '''' -------------------------------------------------------------------
            '''' Cut date and size limit for all intervals but the 1-minute data
            '''' -------------------------------------------------------------------
            Dim dlastTradingDate As DateTime = DateTime.FromOADate(CInt(Math.Floor(marketLastTradingDate)))
            ' The cut date is built from the day part of marketLastTradingDate read as an OLE
            ' Automation date, so it falls at midnight and its OA value is a whole number; the
            ' CLng passed to TrimFile therefore loses nothing.
            Dim dCutDateTmp As DateTime = dlastTradingDate.AddYears(-2)
            dCutDate = dCutDateTmp.ToOADate()
            lfileSizeLimit = lDefaultFileSizeLimit


            ' Only the one-minute folder name gets the three-month window and the larger limit;
            ' any other interval string gets two years and the default limit.
            If interval = "q_mn" Then
                dCutDateTmp = DateTime.FromOADate(CInt(Math.Floor(marketLastTradingDate)))
                dlastTradingDate = dCutDateTmp.AddMonths(-3)
                dCutDate = dlastTradingDate.ToOADate()
                lfileSizeLimit = l1MinuteFileSizeLimit
            End If

            Dim strDirPath As String = m_FlatDatabasePath & "\q_" & MD5(interval) & "\q_" & MD5(marketAbrv)
            ' A missing folder means that market has no record files for that interval yet.
            If Not IO.Directory.Exists(strDirPath) Then Exit Sub

            Dim directory As New IO.DirectoryInfo(strDirPath)

            For Each FI As IO.FileInfo In directory.GetFiles()
                If FI.Length > lfileSizeLimit Then
                    TrimFile(FI.FullName, CLng(dCutDate))
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Sub TrimFile(ByVal filePath As String, minDate As Long)
        ' Keeps only the records dated minDate or later and rewrites the file with them. A minDate
        ' before every record keeps the whole file. A minDate after every record gives an offset
        ' equal to the length, so a zero-length array is written and the file is emptied. An empty
        ' file returns without writing.
        Try
            Dim bAllFileBytes() As Byte = IO.File.ReadAllBytes(filePath)
            Dim lDPosition As Long = DatePosition(bAllFileBytes, minDate, True)
            If lDPosition = -1 Then Return
            ' An upper bound of Length - 1 - offset gives Length - offset bytes; for example, a
            ' 400-byte file with offset 120 keeps 280 bytes, which is seven records.
            Dim newBArray(bAllFileBytes.Length - 1 - lDPosition) As Byte
            Buffer.BlockCopy(bAllFileBytes, lDPosition, newBArray, 0, newBArray.Length)
            IO.File.WriteAllBytes(filePath, newBArray)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Property Market As DataTable
        Get
            ' Builds the schema, then reads the table's file, whose name is the hash of a fixed
            ' key, and turns each piece with exactly ten fields into a DataRow of trimmed text. A
            ' duplicate temp_market_id violates the primary key, and that exception ends the read
            ' with an empty DataTable that has no columns.
            Try
                Dim dtResult As New DataTable
                Dim dcID As New DataColumn("temp_market_id", GetType(String))
                dtResult.Columns.Add(dcID)
                dtResult.Columns.Add(New DataColumn("temp_region_name_e", GetType(String)))
                dtResult.Columns.Add(New DataColumn("temp_markt_abrv", GetType(String)))
                dtResult.Columns.Add(New DataColumn("temp_region_name_c", GetType(String)))
                dtResult.Columns.Add(New DataColumn("temp_item_origin_value", GetType(String)))
                dtResult.Columns.Add(New DataColumn("temp_has_one_minute", GetType(String)))
                dtResult.Columns.Add(New DataColumn("temp_last_daily_update", GetType(String)))
                dtResult.Columns.Add(New DataColumn("temp_last_one_minute_update", GetType(String)))
                dtResult.Columns.Add(New DataColumn("temp_last_fifteen_minutes_update", GetType(String)))
                dtResult.Columns.Add(New DataColumn("temp_has_fifteen_minutes", GetType(String)))
                ' The primary key on the ID column makes Rows.Find available to callers and
                ' rejects a second row with the same ID.
                dtResult.PrimaryKey = New DataColumn() {dcID}
                dtResult.AcceptChanges()

                Dim serializeString As String = ReadFile(m_FlatDatabasePath & "\" & MD5("_s_m_"))
                ' Rows are split on cls_Globals.VERTICAL_BAR_SEPERATOR and fields on
                ' cls_Globals.COLUMN_SEPERATOR. Pieces with any other field count, such as an
                ' empty piece after the last row, are skipped.
                Dim arrLines As String() = Split(serializeString, cls_Globals.VERTICAL_BAR_SEPERATOR)
                For Each line As String In arrLines
                    Dim arrDataList As String() = Split(line, cls_Globals.COLUMN_SEPERATOR)
                    If arrDataList.Length = 10 Then
                        Dim newRow As DataRow = dtResult.NewRow
                        newRow("temp_market_id") = arrDataList(0).Trim
                        newRow("temp_region_name_e") = arrDataList(1).Trim
                        newRow("temp_markt_abrv") = arrDataList(2).Trim
                        newRow("temp_region_name_c") = arrDataList(3).Trim
                        newRow("temp_item_origin_value") = arrDataList(4).Trim
                        newRow("temp_has_one_minute") = arrDataList(5).Trim
                        newRow("temp_last_daily_update") = arrDataList(6).Trim
                        newRow("temp_last_one_minute_update") = arrDataList(7).Trim
                        newRow("temp_last_fifteen_minutes_update") = arrDataList(8).Trim
                        newRow("temp_has_fifteen_minutes") = arrDataList(9).Trim
                        dtResult.Rows.Add(newRow)
                    End If
                Next
                ' AcceptChanges marks the loaded rows Unchanged, so GetChanges on the returned
                ' table reports only edits made afterwards.
                dtResult.AcceptChanges()

                Return dtResult
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
            Return New DataTable
        End Get
        Set(ByVal Value As DataTable)
            ' Serializes each row with a non-empty temp_market_id in the same field order the
            ' getter reads. Each field is followed by COLUMN_SEPERATOR, and the last by
            ' cls_Globals.COLUMN_VERTICAL_BAR_SEPERATOR. The whole file is replaced, so the value
            ' must hold every market, not just the changed ones.
            Try
                Dim sbTable As New System.Text.StringBuilder
                For Each dr As DataRow In Value.Rows
                    Dim ID As String = dr("temp_market_id").ToString.Trim
                    Dim MKName As String = dr("temp_region_name_e").ToString.Trim
                    Dim MKTradeDate As String = dr("temp_last_daily_update").ToString.Trim
                    Dim lastOneMinuteUpdate As String = dr("temp_last_one_minute_update").ToString.Trim
                    Dim lastFifteenMinutesUpdate As String = dr("temp_last_fifteen_minutes_update").ToString.Trim
                    Dim abrv As String = dr("temp_markt_abrv").ToString.Trim
                    Dim arabicName As String = dr("temp_region_name_c").ToString.Trim
                    Dim countrySymbol As String = dr("temp_item_origin_value").ToString.Trim
                    Dim hasOneMinute As String = dr("temp_has_one_minute").ToString.Trim
                    Dim hasFifteenMinutes As String = dr("temp_has_fifteen_minutes").ToString.Trim
                    If ID.Length >= 1 Then
                        sbTable.Append(ID).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(MKName).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(abrv).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(arabicName).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(countrySymbol).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(hasOneMinute).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(MKTradeDate).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(lastOneMinuteUpdate).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(lastFifteenMinutesUpdate).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(hasFifteenMinutes).Append(cls_Globals.COLUMN_VERTICAL_BAR_SEPERATOR)
                    End If
                Next
                Dim strSerializeString As String = sbTable.ToString
                ' Nothing is written when the serialized text trims to one character or less, so
                ' assigning an empty table leaves the existing file as it was.
                If strSerializeString.Trim.Length > 1 Then
                    WrtieFile(m_FlatDatabasePath & "\" & MD5("_s_m_"), strSerializeString)
                End If
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        End Set
    End Property
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Property Company As DataTable
        Get
            ' Follows the same pattern as Market, with eight fields keyed by temp_company_id and
            ' read from a file under its own hashed name.
            Try
                Dim dtResult As New DataTable
                Dim dcID As New DataColumn("temp_company_id", GetType(String))
                dtResult.Columns.Add(dcID)
                dtResult.Columns.Add(New DataColumn("temp_market_id", GetType(String)))
                dtResult.Columns.Add(New DataColumn("temp_company_name_e", GetType(String)))
                dtResult.Columns.Add(New DataColumn("temp_ticker", GetType(String)))
                dtResult.Columns.Add(New DataColumn("temp_sector_id", GetType(String)))
                dtResult.Columns.Add(New DataColumn("temp_category_id", GetType(String)))
                dtResult.Columns.Add(New DataColumn("temp_company_name_c", GetType(String)))
                dtResult.Columns.Add(New DataColumn("temp_is_index", GetType(String)))
                dtResult.PrimaryKey = New DataColumn() {dcID}
                dtResult.AcceptChanges()

                Dim serializeString As String = ReadFile(m_FlatDatabasePath & "\" & MD5("_s_m_t_c"))
                Dim arrLines As String() = Split(serializeString, cls_Globals.VERTICAL_BAR_SEPERATOR)
                For Each line As String In arrLines
                    Dim arrDataList As String() = Split(line, cls_Globals.COLUMN_SEPERATOR)
                    If arrDataList.Length = 8 Then
                        Dim newRow As DataRow = dtResult.NewRow
                        newRow("temp_company_id") = arrDataList(0).Trim
                        newRow("temp_market_id") = arrDataList(1).Trim
                        newRow("temp_company_name_e") = arrDataList(2).Trim
                        newRow("temp_ticker") = arrDataList(3).Trim
                        newRow("temp_sector_id") = arrDataList(4).Trim
                        newRow("temp_category_id") = arrDataList(5).Trim
                        newRow("temp_company_name_c") = arrDataList(6).Trim
                        newRow("temp_is_index") = arrDataList(7).Trim
                        dtResult.Rows.Add(newRow)
                    End If
                Next
                dtResult.AcceptChanges()

                Return dtResult

            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
            Return New DataTable
        End Get
        Set(ByVal Value As DataTable)
            Try
                Dim sbTable As New System.Text.StringBuilder
                ' The local variable names differ from the columns they read. What matters is that
                ' values are appended in the getter's column order: temp_company_id,
                ' temp_market_id, temp_company_name_e, temp_ticker, temp_sector_id,
                ' temp_category_id, temp_company_name_c, temp_is_index.
                For Each dr As DataRow In Value.Rows
                    Dim ID As String = dr("temp_company_id").ToString.Trim
                    Dim MKName As String = dr("temp_company_name_e").ToString.Trim
                    Dim mkID As String = dr("temp_market_id").ToString.Trim
                    Dim abrv As String = dr("temp_ticker").ToString.Trim
                    Dim categoryL1 As String = dr("temp_sector_id").ToString.Trim
                    Dim categoryL2 As String = dr("temp_category_id").ToString.Trim
                    Dim categoryL3 As String = dr("temp_company_name_c").ToString.Trim
                    Dim price As String = dr("temp_is_index").ToString.Trim
                    If ID.Length >= 1 Then
                        sbTable.Append(ID).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(mkID).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(MKName).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(abrv).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(categoryL1).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(categoryL2).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(categoryL3).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(price).Append(cls_Globals.COLUMN_VERTICAL_BAR_SEPERATOR)
                    End If
                Next

                Dim strSerializeString As String = sbTable.ToString()
                ' This setter writes whenever any text remains after trimming, while the other
                ' tables need more than one character.
                If strSerializeString.Trim.Length > 0 Then
                    WrtieFile(m_FlatDatabasePath & "\" & MD5("_s_m_t_c"), strSerializeString)
                End If
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        End Set
    End Property
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Property Category As DataTable
        Get
            ' Four text fields keyed by temp_category_id, with the same read, key and skip rules
            ' as Market.
            Try

                Dim dtResult As New DataTable
                Dim dcID As New DataColumn("temp_category_id")
                dcID.DataType = GetType(String)
                dtResult.Columns.Add(dcID)
                dtResult.Columns.Add(New DataColumn("temp_category_name_e", GetType(String)))
                dtResult.Columns.Add(New DataColumn("temp_category_name_c", GetType(String)))
                dtResult.Columns.Add(New DataColumn("temp_category_name_origin", GetType(String)))
                dtResult.PrimaryKey = New DataColumn() {dcID}
                dtResult.AcceptChanges()
                Dim serializeString As String = ReadFile(m_FlatDatabasePath & "\" & MD5("_s_m_t_c_c"))
                Dim arrLines As String() = Split(serializeString, cls_Globals.VERTICAL_BAR_SEPERATOR)
                For Each line As String In arrLines
                    Dim arrDataList As String() = Split(line, cls_Globals.COLUMN_SEPERATOR)
                    If arrDataList.Length = 4 Then
                        Dim newRow As DataRow = dtResult.NewRow
                        newRow("temp_category_id") = arrDataList(0).Trim
                        newRow("temp_category_name_e") = arrDataList(1).Trim
                        newRow("temp_category_name_c") = arrDataList(2).Trim
                        newRow("temp_category_name_origin") = arrDataList(3).Trim
                        dtResult.Rows.Add(newRow)
                    End If
                Next
                dtResult.AcceptChanges()

                Return dtResult

            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
            Return New DataTable
        End Get
        Set(ByVal Value As DataTable)
            Try

                ' Writes temp_category_id, temp_category_name_e, temp_category_name_c and
                ' temp_category_name_origin in the getter's order; rows without an id are dropped.
                Dim sbTable As New System.Text.StringBuilder
                For Each dr As DataRow In Value.Rows
                    Dim ID As String = dr("temp_category_id").ToString.Trim
                    Dim MKName As String = dr("temp_category_name_e").ToString.Trim
                    Dim abrv As String = dr("temp_category_name_c").ToString.Trim
                    Dim ParentID As String = dr("temp_category_name_origin").ToString.Trim
                    If ID.Length >= 1 Then
                        sbTable.Append(ID).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(MKName).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(abrv).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(ParentID).Append(cls_Globals.COLUMN_VERTICAL_BAR_SEPERATOR)
                    End If
                Next

                Dim strSerializeString As String = sbTable.ToString()
                If strSerializeString.Trim.Length > 1 Then
                    WrtieFile(m_FlatDatabasePath & "\" & MD5("_s_m_t_c_c"), strSerializeString)
                End If
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        End Set
    End Property
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Property Splits As DataTable
        Get
            ' Rows are keyed by the pair of date and company id, so a company can have one row per
            ' date. Each numeric field is parsed with the invariant culture, matching the setter,
            ' so a file written under one locale reads the same under another.
            Try
                Dim dtResult As New DataTable
                Dim dcDate As New DataColumn("temp_date", GetType(Double))
                Dim cpID As New DataColumn("temp_company_id", GetType(String))
                dtResult.Columns.Add(dcDate)
                dtResult.Columns.Add(cpID)
                dtResult.Columns.Add(New DataColumn("temp_P", GetType(Single)))
                dtResult.Columns.Add(New DataColumn("temp_O", GetType(Single)))
                dtResult.Columns.Add(New DataColumn("temp_S", GetType(Single)))
                dtResult.Columns.Add(New DataColumn("temp_F", GetType(Single)))
                dtResult.Columns.Add(New DataColumn("temp_L", GetType(Single)))
                dtResult.Columns.Add(New DataColumn("temp_volume", GetType(Single)))
                dtResult.Columns.Add(New DataColumn("temp_amount", GetType(Single)))
                dtResult.PrimaryKey = New DataColumn() {dcDate, cpID}
                dtResult.AcceptChanges()
                Dim serializeString As String = ReadFile(m_FlatDatabasePath & "\" & MD5("_s_c_s"))
                Dim arrLines As String() = Split(serializeString, cls_Globals.VERTICAL_BAR_SEPERATOR)
                For Each line As String In arrLines
                    Dim arrDataList As String() = Split(line, cls_Globals.COLUMN_SEPERATOR)
                    If arrDataList.Length = 9 Then
                        ' The per-row Try means a field that fails to parse, or a repeated date
                        ' and company pair, drops only that row, whereas in Market, Company and
                        ' Category such a failure ends the whole read.
                        Try
                            Dim newRow As DataRow = dtResult.NewRow
                            newRow("temp_date") = Double.Parse(arrDataList(0).Trim, System.Globalization.CultureInfo.InvariantCulture)
                            newRow("temp_company_id") = arrDataList(1).Trim()
                            newRow("temp_P") = Single.Parse(arrDataList(2).Trim, System.Globalization.CultureInfo.InvariantCulture)
                            newRow("temp_O") = Single.Parse(arrDataList(3).Trim, System.Globalization.CultureInfo.InvariantCulture)
                            newRow("temp_S") = Single.Parse(arrDataList(4).Trim, System.Globalization.CultureInfo.InvariantCulture)
                            newRow("temp_F") = Single.Parse(arrDataList(5).Trim, System.Globalization.CultureInfo.InvariantCulture)
                            newRow("temp_L") = Single.Parse(arrDataList(6).Trim, System.Globalization.CultureInfo.InvariantCulture)
                            newRow("temp_volume") = Single.Parse(arrDataList(7).Trim, System.Globalization.CultureInfo.InvariantCulture)
                            newRow("temp_amount") = Single.Parse(arrDataList(8).Trim, System.Globalization.CultureInfo.InvariantCulture)
                            dtResult.Rows.Add(newRow)
                        Catch
                        End Try
                    End If
                Next
                dtResult.AcceptChanges()

                Return dtResult
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
            Return New DataTable
        End Get
        Set(ByVal Value As DataTable)
            ' Convert.ToString with the invariant culture writes '.' decimals, which Double.Parse
            ' and Single.Parse in the getter read back. The nine values follow the getter's column
            ' order despite the local names, and rows whose date text is empty are skipped.
            Try
                Dim sbTable As New System.Text.StringBuilder
                For Each dr As DataRow In Value.Rows
                    Dim splitDate As String = Convert.ToString(dr("temp_date"), System.Globalization.CultureInfo.InvariantCulture).Trim
                    Dim cpID As String = dr("temp_company_id").ToString.Trim
                    Dim open As String = Convert.ToString(dr("temp_P"), System.Globalization.CultureInfo.InvariantCulture).Trim
                    Dim high As String = Convert.ToString(dr("temp_O"), System.Globalization.CultureInfo.InvariantCulture).Trim
                    Dim low As String = Convert.ToString(dr("temp_S"), System.Globalization.CultureInfo.InvariantCulture).Trim
                    Dim close As String = Convert.ToString(dr("temp_F"), System.Globalization.CultureInfo.InvariantCulture).Trim
                    Dim volume As String = Convert.ToString(dr("temp_L"), System.Globalization.CultureInfo.InvariantCulture).Trim
                    Dim amount As String = Convert.ToString(dr("temp_volume"), System.Globalization.CultureInfo.InvariantCulture).Trim
                    Dim splitRatio As String = Convert.ToString(dr("temp_amount"), System.Globalization.CultureInfo.InvariantCulture).Trim
                    If splitDate.Length >= 1 Then
                        sbTable.Append(splitDate).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(cpID).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(open).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(high).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(low).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(close).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(volume).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(amount).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(splitRatio).Append(cls_Globals.COLUMN_VERTICAL_BAR_SEPERATOR)
                    End If
                Next
                Dim strSerializeString As String = sbTable.ToString
                If strSerializeString.Trim.Length > 1 Then
                    WrtieFile(m_FlatDatabasePath & "\" & MD5("_s_c_s"), strSerializeString)
                End If
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        End Set
    End Property
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Property WatchList As DataTable
        Get
            ' Two text fields keyed by temp_watchlist_id, with the same read, key and skip rules
            ' as Market.
            Try
                Dim dtResult As New DataTable
                Dim dcID As New DataColumn("temp_watchlist_id")
                dcID.DataType = GetType(String)
                dtResult.Columns.Add(dcID)
                dtResult.Columns.Add(New DataColumn("temp_watchlist_name", GetType(String)))
                dtResult.PrimaryKey = New DataColumn() {dcID}
                dtResult.AcceptChanges()
                Dim serializeString As String = ReadFile(m_FlatDatabasePath & "\" & MD5("_w_ch_"))
                Dim arrLines As String() = Split(serializeString, cls_Globals.VERTICAL_BAR_SEPERATOR)
                For Each line As String In arrLines
                    Dim arrDataList As String() = Split(line, cls_Globals.COLUMN_SEPERATOR)
                    If arrDataList.Length = 2 Then
                        Dim newRow As DataRow = dtResult.NewRow
                        newRow("temp_watchlist_id") = arrDataList(0).Trim
                        newRow("temp_watchlist_name") = arrDataList(1).Trim
                        dtResult.Rows.Add(newRow)
                    End If
                Next
                dtResult.AcceptChanges()

                Return dtResult
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
            Return New DataTable
        End Get
        Set(ByVal Value As DataTable)
            Try
                Dim sbTable As New System.Text.StringBuilder
                For Each dr As DataRow In Value.Rows
                    Dim listID As String = dr("temp_watchlist_id").ToString.Trim
                    Dim listName As String = dr("temp_watchlist_name").ToString.Trim
                    If listID.Length >= 1 Then
                        sbTable.Append(listID).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(listName).Append(cls_Globals.COLUMN_VERTICAL_BAR_SEPERATOR)
                    End If
                Next
                Dim strSerializeString As String = sbTable.ToString()
                If strSerializeString.Trim.Length > 1 Then
                    WrtieFile(m_FlatDatabasePath & "\" & MD5("_w_ch_"), strSerializeString)
                End If
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        End Set
    End Property
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Property WatchListItem As DataTable
        Get
            ' The key is the pair of list id and item id, so an item appears at most once per
            ' list. temp_item_order is converted with CInt, and the per-row Try drops rows whose
            ' order is not a number or whose key repeats.
            Try
                Dim dtResult As New DataTable
                Dim dcListID As New DataColumn("temp_watchlist_id", GetType(String))
                Dim dcCompany As New DataColumn("temp_item_id", GetType(String))
                dtResult.Columns.Add(dcListID)
                dtResult.Columns.Add(dcCompany)
                dtResult.Columns.Add(New DataColumn("temp_item_order", GetType(Integer)))
                dtResult.PrimaryKey = New DataColumn() {dcListID, dcCompany}
                dtResult.AcceptChanges()
                Dim serializeString As String = ReadFile(m_FlatDatabasePath & "\" & MD5("_w_c"))
                Dim arrLines As String() = Split(serializeString, cls_Globals.VERTICAL_BAR_SEPERATOR)
                For Each line As String In arrLines
                    Dim arrDataList As String() = Split(line, cls_Globals.COLUMN_SEPERATOR)
                    If arrDataList.Length = 3 Then
                        Try
                            Dim newRow As DataRow = dtResult.NewRow
                            newRow("temp_watchlist_id") = arrDataList(0).Trim
                            newRow("temp_item_id") = arrDataList(1).Trim
                            newRow("temp_item_order") = CInt(arrDataList(2).Trim)
                            dtResult.Rows.Add(newRow)
                        Catch
                        End Try
                    End If
                Next
                dtResult.AcceptChanges()

                Return dtResult
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
            Return New DataTable
        End Get
        Set(ByVal Value As DataTable)
            ' Writes the list id, item id and order for each row; rows without a list id are
            ' dropped, and the file is replaced as a whole.
            Try
                Dim sbTable As New System.Text.StringBuilder
                For Each dr As DataRow In Value.Rows
                    Dim listID As String = dr("temp_watchlist_id").ToString.Trim
                    Dim company As String = dr("temp_item_id").ToString.Trim
                    Dim index As String = dr("temp_item_order").ToString.Trim
                    If listID.Length >= 1 Then
                        sbTable.Append(listID).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(company).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(index).Append(cls_Globals.COLUMN_VERTICAL_BAR_SEPERATOR)

                    End If
                Next
                Dim strSerializeString As String = sbTable.ToString
                If strSerializeString.Trim.Length > 1 Then
                    WrtieFile(m_FlatDatabasePath & "\" & MD5("_w_c"), strSerializeString)
                End If
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        End Set
    End Property
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Property AnnouncementIndex As DataTable
        Get
            ' The index file sits in the announcement folder, which also holds the per-market and
            ' per-company announcement folders, under a second hashed name. temp_ann_index_date is
            ' a Double column fed with text, so the DataRow converts the value, and text it cannot
            ' convert raises an exception that ends the read with an empty table.
            Try
                Dim dtAnnouncementIndex As New DataTable
                Dim dcAnnouncementID As New DataColumn("temp_market_announcement_id", GetType(String))
                dtAnnouncementIndex.Columns.Add(dcAnnouncementID)
                dtAnnouncementIndex.Columns.Add(New DataColumn("temp_ann_index_date", GetType(Double)))
                dtAnnouncementIndex.Columns.Add(New DataColumn("temp_ticker", GetType(String)))
                dtAnnouncementIndex.Columns.Add(New DataColumn("temp_market_abbr", GetType(String)))
                dtAnnouncementIndex.Columns.Add(New DataColumn("temp_source", GetType(String)))
                dtAnnouncementIndex.PrimaryKey = New DataColumn() {dcAnnouncementID}
                dtAnnouncementIndex.AcceptChanges()
                Dim serializeString As String = ReadFile(m_FlatDatabasePath & "\" & MD5("_s_Ann_c_d") & "\" & MD5("_s_Ann_idx"))
                Dim arrLines As String() = Split(serializeString, cls_Globals.VERTICAL_BAR_SEPERATOR)
                For Each line As String In arrLines
                    Dim arrDataList As String() = Split(line, cls_Globals.COLUMN_SEPERATOR)
                    If arrDataList.Length = 5 Then
                        Dim newRow As DataRow = dtAnnouncementIndex.NewRow
                        newRow("temp_market_announcement_id") = arrDataList(0).Trim
                        newRow("temp_ann_index_date") = arrDataList(1).Trim
                        newRow("temp_ticker") = arrDataList(2).Trim
                        newRow("temp_market_abbr") = arrDataList(3).Trim
                        newRow("temp_source") = arrDataList(4).Trim
                        dtAnnouncementIndex.Rows.Add(newRow)
                    End If
                Next
                dtAnnouncementIndex.AcceptChanges()

                Return dtAnnouncementIndex
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
            Return New DataTable
        End Get
        Set(ByVal Value As DataTable)
            Try
                Dim sbTable As New System.Text.StringBuilder
                ' The local names differ from the columns; values are written in the getter's
                ' order: temp_market_announcement_id, temp_ann_index_date, temp_ticker,
                ' temp_market_abbr, temp_source.
                For Each dr As DataRow In Value.Rows
                    Dim announcementID As String = dr("temp_market_announcement_id").ToString.Trim
                    Dim idate As String = dr("temp_ann_index_date").ToString.Trim
                    Dim title As String = dr("temp_ticker").ToString.Trim
                    Dim attachName As String = dr("temp_market_abbr").ToString.Trim
                    Dim isNew As String = dr("temp_source").ToString.Trim
                    If announcementID.Length >= 1 Then
                        sbTable.Append(announcementID).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(idate).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(title).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(attachName).Append(cls_Globals.COLUMN_SEPERATOR)
                        sbTable.Append(isNew).Append(cls_Globals.COLUMN_VERTICAL_BAR_SEPERATOR)
                    End If
                Next
                Dim strSerializeString As String = sbTable.ToString
                If strSerializeString.Trim.Length > 1 Then
                    WrtieFile(m_FlatDatabasePath & "\" & MD5("_s_Ann_c_d") & "\" & MD5("_s_Ann_idx"), strSerializeString)
                End If
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try

        End Set
    End Property
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Function ReadAnnouncement(ByVal marketID As String, ByVal companyID As String, ByVal annID As String) As String
        ' Returns the full stored text of one announcement: the five fields that WriteAnnouncement
        ' joined with COLUMN_SEPERATOR, for the caller to split. Each byte is XORed with the
        ' character code of T (84) before UTF-8 decoding, which undoes the same masking applied on
        ' write. A missing file gives an empty string.
        Try
            ' Market and company ids are hashed into folder names, but annID is used unchanged as
            ' the file name.
            Dim strFilePath As String = m_FlatDatabasePath & "\" & MD5("_s_Ann_c_d") & "\" & MD5(marketID) & "\" & MD5(companyID) & "\" & annID & ".dat"
            If Not IO.File.Exists(strFilePath) Then Return ""

            Dim bData() As Byte = IO.File.ReadAllBytes(strFilePath)
            For n As Integer = 0 To bData.Length - 1
                bData(n) = bData(n) Xor Asc("T"c)
            Next
            Return System.Text.Encoding.UTF8.GetString(bData)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return ""
    End Function
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Sub WriteAnnouncement(ByVal marketID As String, ByVal companyID As String, ByVal annID As String, ByVal title As String, ByVal body As String, ByVal attachName As String, ByVal isNew As String)
        ' Creates the market and company folders when needed, then overwrites any earlier file for
        ' the same announcement id.
        Try
            Dim strFilePath As String = m_FlatDatabasePath & "\" & MD5("_s_Ann_c_d") & "\" & MD5(marketID) & "\" & MD5(companyID) & "\" & annID & ".dat"
            Dim iInfo As New IO.FileInfo(strFilePath)
            If Not IO.Directory.Exists(iInfo.Directory.ToString) Then IO.Directory.CreateDirectory(iInfo.Directory.ToString)
            ' Removing the separator from every field ensures that splitting the stored text
            ' yields exactly five fields; otherwise a title that contained the separator would
            ' produce a sixth.
            Dim strID As String = Replace(annID, cls_Globals.COLUMN_SEPERATOR, "")
            Dim strTitle As String = Replace(title, cls_Globals.COLUMN_SEPERATOR, "")
            Dim strBody As String = Replace(body, cls_Globals.COLUMN_SEPERATOR, "")
            Dim strAttach As String = Replace(attachName, cls_Globals.COLUMN_SEPERATOR, "")
            Dim strIsNew As String = Replace(isNew, cls_Globals.COLUMN_SEPERATOR, "")
            Dim strWrite As String = strID & cls_Globals.COLUMN_SEPERATOR & strTitle & cls_Globals.COLUMN_SEPERATOR & _
                                        strBody & cls_Globals.COLUMN_SEPERATOR & strAttach & cls_Globals.COLUMN_SEPERATOR & strIsNew
            Dim bData() As Byte = System.Text.Encoding.UTF8.GetBytes(strWrite)
            ' XOR with 84 is its own inverse: a byte of 65 becomes 65 Xor 84 = 21, and 21 Xor 84
            ' gives 65 again in ReadAnnouncement.
            For n As Integer = 0 To bData.Length - 1
                bData(n) = bData(n) Xor Asc("T"c)
            Next
            IO.File.WriteAllBytes(strFilePath, bData)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Sub DeleteAnnouncement(ByVal marketID As String, ByVal companyID As String, ByVal annID As String)
        ' Removes one announcement file only; its folders stay in place, a missing file is
        ' ignored, and the AnnouncementIndex table is not touched.
        Try
            Dim strFilePath As String = m_FlatDatabasePath & "\" & MD5("_s_Ann_c_d") & "\" & MD5(marketID) & "\" & MD5(companyID) & "\" & annID & ".dat"
            If IO.File.Exists(strFilePath) Then
                IO.File.Delete(strFilePath)
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "Class Functions"

    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Private Function ReadFile(ByVal filePath As String) As String
        ' Reads a whole table file, unmasks it in place with EncryptDecryptData and decodes it as
        ' UTF-8. A missing file or an error gives an empty string, which the property getters turn
        ' into a table with its columns but no rows.
        Try
            If Not IO.File.Exists(filePath) Then Return ""

            Dim byBytes() As Byte = IO.File.ReadAllBytes(filePath)
            EncryptDecryptData(byBytes)
            Return System.Text.Encoding.UTF8.GetString(byBytes)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return ""
    End Function
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Private Sub WrtieFile(ByVal filePath As String, ByVal data As String)
        ' Mirror of ReadFile: the text is encoded as UTF-8, masked, and written in a single
        ' WriteAllBytes call after the folder is created if missing.
        Try
            Dim bByte() As Byte = System.Text.Encoding.UTF8.GetBytes(data)
            EncryptDecryptData(bByte)
            Dim iInfo As New IO.FileInfo(filePath)
            If Not IO.Directory.Exists(iInfo.DirectoryName) Then IO.Directory.CreateDirectory(iInfo.DirectoryName)
            IO.File.WriteAllBytes(filePath, bByte)

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Sub EncryptDecryptData(ByRef arrBytes() As Byte)
        ' XORs every byte in place with Asc("T"c), which is 84. Applying it twice restores the
        ' input, which is why ReadFile and WrtieFile can share it; an empty array is left as it
        ' is.
        Try
            For n As Integer = 0 To arrBytes.Length - 1
                arrBytes(n) = arrBytes(n) Xor Asc("T"c)
            Next
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Private Function QuoteToByteArray(ByVal dQuote As Quote) As Byte()

        ' Packs a Quote into the 40-byte record used by every quote file: the date at 0, the four
        ' Single prices at 8, 12, 16 and 20, the volume at 24 and the amount at 32. This matches
        ' the FieldOffset attributes of Quote, and BitConverter uses the machine's byte order. On
        ' an error, the partly filled array is still returned.
        Dim bFileRecord(39) As Byte
        Try

            Dim sPosition As Short = 0

            Array.Copy(BitConverter.GetBytes(dQuote.dDate), 0, bFileRecord, 0, 8)
            sPosition += 8

            Array.Copy(BitConverter.GetBytes(dQuote.sOpen), 0, bFileRecord, sPosition, 4)
            sPosition += 4

            Array.Copy(BitConverter.GetBytes(dQuote.sHigh), 0, bFileRecord, sPosition, 4)
            sPosition += 4

            Array.Copy(BitConverter.GetBytes(dQuote.sLow), 0, bFileRecord, sPosition, 4)
            sPosition += 4

            Array.Copy(BitConverter.GetBytes(dQuote.sClose), 0, bFileRecord, sPosition, 4)
            sPosition += 4

            Array.Copy(BitConverter.GetBytes(dQuote.dVolume), 0, bFileRecord, sPosition, 8)
            sPosition += 8

            Array.Copy(BitConverter.GetBytes(dQuote.dAmount), 0, bFileRecord, sPosition, 8)
            sPosition += 8


        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

        Return bFileRecord
    End Function
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Private Function DatePosition(ByVal iFileNumber As Short, ByVal dDate As Double, Optional orNearest As Boolean = False) As Long
        ' Binary search over the 40-byte records of an open file, comparing the 8-byte date at the
        ' start of each. It returns the 1-based byte position of an exact match. Otherwise it
        ' returns, with orNearest, the 1-based position of the first record with a later date, and
        ' without it -1. An empty file gives -1, and the results hold only if dates ascend through
        ' the file.
        Try
            Dim iFileLength As Long = LOF(iFileNumber)
            If iFileLength < 1 Then Return -1

            Dim dReadDate As Double = Double.MinValue
            Dim lLowIndex As Long = 0
            ' The upper bound starts at the record count, one past the last index. The check below
            ' stops the search before reading past the end, so a date newer than every record
            ' leaves lLowIndex at the count.
            Dim lHighIndex As Long = CLng(iFileLength / 40)
            While lLowIndex <= lHighIndex
                ' Example: dates 10, 20 and 30 in a 120-byte file, searching for 25. Low is 0 and
                ' high is 3; middle 1 reads 20, so low becomes 2; middle 2 reads 30, so high
                ' becomes 1. The loop ends, and orNearest returns 2 * 40 + 1 = 81.
                Dim lMiddle As Long = CLng(Math.Floor((lHighIndex + lLowIndex) / 2))
                If (lMiddle * 40) >= iFileLength Then Exit While

                Seek(iFileNumber, (lMiddle * 40) + 1)
                FileGet(iFileNumber, dReadDate)

                If dReadDate > dDate Then
                    lHighIndex = CLng(lMiddle - 1)
                ElseIf dReadDate < dDate Then
                    lLowIndex = CLng(lMiddle + 1)
                ElseIf (dReadDate = dDate) Then
                    Return (lMiddle * 40) + 1
                End If
            End While
            ' lLowIndex ends at the insert point, which is the number of records with earlier
            ' dates, so a date newer than all three records above gives 3 * 40 + 1 = 121.
            If orNearest Then Return (lLowIndex * 40) + 1
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

        Return -1
    End Function
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Private Function DatePosition(ByRef fileBytes As Byte(), ByVal dDate As Double, Optional orNearest As Boolean = False) As Long
        ' The same search over an in-memory copy of a file, returning 0-based offsets for
        ' BitConverter and Buffer.BlockCopy. It returns the match offset, or with orNearest the
        ' offset of the first later record, which equals the array length when the date is newer
        ' than all. Example: for dates 10, 20 and 30, searching 25 returns 80 and searching 20
        ' returns 40.
        Try
            Dim iFileLength As Long = fileBytes.Length
            If iFileLength < 1 Then Return -1

            Dim dReadDate As Double = Double.MinValue
            Dim lLowIndex As Long = 0
            ' The upper bound is the record count, one past the last index, as in the file
            ' overload; the check below stops a middle at that index from reading past the end.
            Dim lHighIndex As Long = CLng(iFileLength / 40)
            While lLowIndex <= lHighIndex
                Dim lMiddle As Long = CLng(Math.Floor((lHighIndex + lLowIndex) / 2))
                If (lMiddle * 40) >= iFileLength Then Exit While

                ' CInt limits the offsets this overload can reach to the Integer range.
                dReadDate = BitConverter.ToDouble(fileBytes, CInt(lMiddle * 40))

                If dReadDate > dDate Then
                    lHighIndex = CLng(lMiddle - 1)
                ElseIf dReadDate < dDate Then
                    lLowIndex = CLng(lMiddle + 1)
                ElseIf (dReadDate = dDate) Then
                    Return CLng(lMiddle * 40)
                End If
            End While
            If orNearest Then Return (lLowIndex * 40)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return -1
    End Function
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Sub MarkThisCompanyForMetaStockFullUpdate(ByVal marketAbrv As String, ByVal companyID As String, ByVal interval As String)
        ' Flags a company's record file for one interval by creating an empty marker file named
        ' companyID_interval_marketAbrv.bin in the folder given by cls_Globals; the file's
        ' presence is the flag. An existing marker is left alone, so the repeated calls during one
        ' WriteQuotes cost only an existence check each.
        Try
            Dim metastockDBPath As String = cls_Globals.pathMetaStockFullUpdateCompanies
            If Not IO.Directory.Exists(metastockDBPath) Then IO.Directory.CreateDirectory(metastockDBPath)

            metastockDBPath &= "\" & String.Format("{0}_{1}_{2}.bin", companyID, interval, marketAbrv)

            If IO.File.Exists(metastockDBPath) Then Exit Sub

            ' CreateNew throws if the file appears between the check and this line; that exception
            ' is logged like any other.
            Dim fileStream As New IO.FileStream(metastockDBPath, IO.FileMode.CreateNew)
            fileStream.Close()

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Public Sub DirectoryCopy(ByVal sourceDirName As String, ByVal destDirName As String)
        ' Recursively copies only .dat files from sourceDirName into destDirName, overwriting
        ' files of the same name. It recreates the whole folder tree, including folders that hold
        ' no .dat files, and a blank destination means the database root.
        Try
            If destDirName.Trim = "" Then destDirName = m_FlatDatabasePath
            ' Get the subdirectories for the specified directory.
            Dim dir As New IO.DirectoryInfo(sourceDirName)
            ' GetDirectories runs before the Exists check, so a missing source already throws
            ' here; in either case the exception is logged and nothing is copied.
            Dim dirs As IO.DirectoryInfo() = dir.GetDirectories()

            If Not dir.Exists Then
                Throw New IO.DirectoryNotFoundException("Directory not found: " & sourceDirName)
            End If

            ' If the destination directory does not exist, create it.
            If Not IO.Directory.Exists(destDirName) Then
                IO.Directory.CreateDirectory(destDirName)
            End If


            ' Get the files in the directory and copy them to the new location.
            Dim files As IO.FileInfo() = dir.GetFiles()
            For Each file As IO.FileInfo In files
                If file.Extension <> ".dat" Then Continue For
                Dim temppath As String = IO.Path.Combine(destDirName, file.Name)
                file.CopyTo(temppath, True)
            Next

            ' Copy the subdirectories and their contents to new location.
            For Each subdir As IO.DirectoryInfo In dirs
                Dim temppath As String = IO.Path.Combine(destDirName, subdir.Name)
                ' Each subfolder is copied by a recursive call into the matching path under the
                ' destination.
                DirectoryCopy(subdir.FullName, temppath)
            Next

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Private Function OpenFile(ByVal filePath As String) As Short
        ' Opens a record file in VB binary mode and returns its file number, creating the folder
        ' and an empty file first when missing. If the dictionary shows the path still open, it
        ' sleeps 100 ms up to four times and then closes the old number before reopening. It
        ' returns -1 after a logged error.
        Try

            ' New paths start at -1, meaning closed, so the wait loop below is skipped on first
            ' use.
            If Not m_DicInuseFilesStatus.ContainsKey(filePath) Then
                m_DicInuseFilesStatus.Add(filePath, -1)
            End If

            Dim fi As New IO.FileInfo(filePath)
            If Not IO.Directory.Exists(fi.Directory.FullName) Then
                IO.Directory.CreateDirectory(fi.Directory.FullName)
            End If

            If Not IO.File.Exists(filePath) Then
                Dim newFile As New IO.FileStream(filePath, IO.FileMode.CreateNew)
                newFile.Close()
            End If

            Dim iCount As Integer = 0
            Do While m_DicInuseFilesStatus(filePath) <> -1
                iCount += 1
                Threading.Thread.Sleep(100)
                If iCount > 3 Then
                    CloseFile(filePath)
                    Exit Do
                End If
            Loop

            ' FreeFile gives the next unused VB file number; storing it lets CloseFile close this
            ' path later knowing only the path.
            Dim iFileNumber As Short = CShort(FreeFile())
            FileOpen(iFileNumber, filePath, OpenMode.Binary)
            m_DicInuseFilesStatus(filePath) = CShort(iFileNumber)
            Return iFileNumber
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return -1
    End Function
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    ''''---------------------------------------------------------------------------------------------------------------------------''''
    Private Sub CloseFile(ByVal filePath As String)
        ' Closes the file number recorded for the path and sets the entry to -1. Unknown paths and
        ' entries already at -1 are ignored, so calling it twice is harmless.
        Try
            If Not m_DicInuseFilesStatus.ContainsKey(filePath) Then Exit Sub

            Dim iFileNumber As Short = m_DicInuseFilesStatus(filePath)
            If Not iFileNumber = -1 Then
                FileClose(iFileNumber)
            End If
            m_DicInuseFilesStatus(filePath) = -1

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
#End Region


#Region "Classes"
    ''' <summary>
    ''' Explicit layout pins each field at its byte offset in a stored record: 40 bytes in total,
    ''' with the fields in offset order and no gaps. This is the layout QuoteToByteArray writes and
    ''' ReadTradingData and ReadLastTradingDateRecords read back with FileGet.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout( _
    System.Runtime.InteropServices.LayoutKind.Explicit)> _
    Public Structure Quote

        ''' <summary>
        ''' The date
        ''' </summary>
        ''' <remarks></remarks>
        <System.Runtime.InteropServices.FieldOffset(0)> _
        Public dDate As Double

        ''' <summary>
        ''' The Open
        ''' </summary>
        ''' <remarks></remarks>
        <System.Runtime.InteropServices.FieldOffset(8)> _
        Public sOpen As Single

        ''' <summary>
        ''' The High
        ''' </summary>
        ''' <remarks></remarks>
        <System.Runtime.InteropServices.FieldOffset(12)> _
        Public sHigh As Single

        ''' <summary>
        ''' The Low
        ''' </summary>
        ''' <remarks></remarks>
        <System.Runtime.InteropServices.FieldOffset(16)> _
        Public sLow As Single

        ''' <summary>
        ''' The Close
        ''' </summary>
        ''' <remarks></remarks>
        <System.Runtime.InteropServices.FieldOffset(20)> _
        Public sClose As Single

        ''' <summary>
        ''' The volume
        ''' </summary>
        ''' <remarks></remarks>
        <System.Runtime.InteropServices.FieldOffset(24)> _
        Public dVolume As Double

        ''' <summary>
        ''' The amount
        ''' </summary>
        ''' <remarks></remarks>
        <System.Runtime.InteropServices.FieldOffset(32)> _
        Public dAmount As Double


        ''''---------------------------------------------------------------------------------------------------------------------------''''
        ''''---------------------------------------------------------------------------------------------------------------------------''''
        Public Sub New(ByVal tDate As Double, ByVal tOpen As Single, ByVal tHigh As Single, ByVal tLow As Single, _
                        ByVal tClose As Single, ByVal tVolume As Double, ByVal tAmount As Double)
            ' Plain field copy; a Quote made without arguments, as the readers create before
            ' FileGet, has all fields zero until it is filled.
            Try
                dDate = tDate
                sOpen = tOpen
                sHigh = tHigh
                sLow = tLow
                sClose = tClose
                dVolume = tVolume
                dAmount = tAmount
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        End Sub
    End Structure

    ''' <summary>
    ''' In-memory row passed to WriteQuotes and returned by ReadLastTradingDateRecords. Unlike
    ''' Quote, it carries a company id, a market id and a delete flag. WriteQuotes uses bIsDeleted
    ''' to remove a stored date and writes neither id to the file.
    ''' </summary>
    Public Structure TradingRecord
        Public dDate As Double
        Public iCompanyID As Integer
        Public sOpen As Single
        Public sHigh As Single
        Public sLow As Single
        Public sClose As Single
        Public dVolume As Double
        Public dAmount As Double
        Public bIsDeleted As Boolean
        Public iMarketID As Integer


        ''''---------------------------------------------------------------------------------------------------------------------------''''
        ''''---------------------------------------------------------------------------------------------------------------------------''''
        Public Sub New(ByVal tDate As Double, ByVal tCompanyID As Integer, ByVal tOpen As Single, _
                       ByVal tHigh As Single, ByVal tLow As Single, ByVal tClose As Single, ByVal tVolume As Double, _
                       ByVal tAmount As Double, ByVal tIsDeleted As Boolean, ByVal tMarketID As Integer)
            Try
                dDate = tDate
                iCompanyID = tCompanyID
                sOpen = tOpen
                sHigh = tHigh
                sLow = tLow
                sClose = tClose
                dVolume = tVolume
                dAmount = tAmount
                bIsDeleted = tIsDeleted
                iMarketID = tMarketID
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        End Sub

    End Structure
    ''' <summary>
    ''' The three base resolutions that have their own folders; ReadLastTradingDateRecords and
    ''' DeleteTradingDate map them to "q_mn", "q_qh" and "q_dy".
    ''' </summary>
    Public Enum BaseInterval
        OneMinute = 0
        FifteenMinutes = 1
        Day = 2

    End Enum
#End Region

End Class
#End Region
