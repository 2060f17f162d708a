''' <summary>
''' MetaStock folders made in a temporary folder through Portfolio, Metafile and SymbolList,
''' called as MideRo's cls_TickerChart_MetaStock calls them.
''' </summary>
Public Class MetaStockTests
    Implements IDisposable

    ' Microsoft Binary Format singles, as MetaStock keeps its prices.
    Private Shared ReadOnly Mbf25 As Byte() = {0, 0, &H48, &H85}
    ''' <summary>
    ''' The arrays are compared byte for byte with what DailyField reads, so the tests check the
    ''' exact stored bytes rather than a converted number.
    ''' </summary>
    Private Shared ReadOnly Mbf50 As Byte() = {0, 0, &H48, &H86}
    Private Shared ReadOnly Mbf2000 As Byte() = {0, 0, &H7A, &H8B}

    ''' <summary>
    ''' xUnit makes a new instance for every test, so each test writes to its own folder, named by a
    ''' new GUID without hyphens.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "MiveDex" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete removes every file the test wrote, and it throws if one is still
        ' held open.
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' A daily security with quotes on 2, 3 and 4 January 2024, each closing at 50.
    ''' </summary>
    Private Shared Function DailySecurity(ByVal portfolio As Portfolio, ByVal symbol As String) As Metafile
        Dim security As Metafile = portfolio.NewSecurity(symbol, "Daily " & symbol, "daily")
        For day As Integer = 2 To 4
            ' The date is built as 20240100 + day, so day 2 gives 20240102.
            security.AddDailyQuote(20240100 + day, 49, 51, 48, 50, 1000)
        Next
        security.Save(True)
        Return security
    End Function

    ''' <summary>
    ''' Four bytes of a daily record (28 bytes, after a 28-byte header): 16 is the close, 20 the volume.
    ''' </summary>
    Private Function DailyField(ByVal fileName As String, ByVal record As Integer, ByVal field As Integer) As Byte()
        ' Record 0 starts after the 28-byte header, so the offset is 28 * (record + 1) + field:
        ' record 0, field 16 reads bytes 44 to 47, and record 3, field 16 reads bytes 128 to 131.
        Return File.ReadAllBytes(Path.Combine(folder, fileName)).Skip(28 * (record + 1) + field).Take(4).ToArray()
    End Function

    ''' <summary>
    ''' Whether another thread can take the named mutex at once.
    ''' </summary>
    Private Shared Function MutexIsFree(ByVal name As String) As Boolean
        Dim free As Boolean
        ' A mutex is re-entrant for the thread that owns it, so the test thread would always get
        ' it; only another thread shows whether someone still holds it.
        Dim other As New Threading.Thread(Sub()
                                              Using held As New Threading.Mutex(False, name)
                                                  free = held.WaitOne(0)
                                                  ' Releasing it keeps the check itself from leaving
                                                  ' the mutex held.
                                                  If free Then held.ReleaseMutex()
                                              End Using
                                          End Sub)
        other.Start()
        other.Join()
        Return free
    End Function

    <Fact>
    Public Sub OpensFolderAndListsItsSecurities()
        Dim created As New Portfolio(folder)
        created.NewSecurity("AAA", "Alpha", "daily")
        created.NewSecurity("BBB", "Beta", "1min")

        Dim reopened As New Portfolio(folder)
        ' Asking for "aaa" finds "AAA", so lookup ignores case.
        Assert.True(reopened.Exists("aaa"))
        Assert.Equal("Beta", reopened("BBB").Name)
        ' The timeframe "1min" is stored as "I", and an unknown symbol gives Nothing instead of an
        ' exception.
        Assert.Equal("I", reopened("BBB").TimeFrame)
        Assert.Null(reopened("CCC"))
    End Sub

    <Fact>
    Public Sub WritesDailyAndIntradayQuotesAndReadsThemBack()
        Dim portfolio As New Portfolio(folder)
        DailySecurity(portfolio, "DAY")
        Dim minutes As Metafile = portfolio.NewSecurity("MIN", "Minutes", "1min")
        minutes.AddIntradayQuote(20240102, 93000, 10, 11, 9, 10, 100)
        minutes.AddIntradayQuote(20240103, 100000, 10, 11, 9, 10, 100)
        ' This quote is added after a later day's quote, yet the security reports 20240102 to
        ' 20240103 with last time 100000, so the bounds do not follow the order of adding.
        minutes.AddIntradayQuote(20240102, 93100, 10, 11, 9, 10, 100)
        minutes.Save(False)

        Dim reopened As New Portfolio(folder)
        Dim daily As Metafile = reopened("DAY")
        Assert.Equal({20240102, 20240104, 0, 3}, {daily.FirstRecordDate, daily.LastRecordDate, daily.LastRecordTime, daily.FileRecordsCount})
        ' FDate and LDate are the dates less 19000000: 20240102 − 19000000 = 1240102.
        Assert.Equal({1240102, 1240104}, {daily.FDate, daily.LDate})
        Assert.Equal(Mbf50, DailyField("F1.DAT", 0, 16))
        Dim intraday As Metafile = reopened("MIN")
        Assert.Equal({20240102, 20240103, 100000, 3}, {intraday.FirstRecordDate, intraday.LastRecordDate, intraday.LastRecordTime, intraday.FileRecordsCount})
        ' A save failing while another program holds MASTER open leaves the master files free.
        Using reader As New FileStream(Path.Combine(folder, "MASTER"), FileMode.Open, FileAccess.Read, FileShare.Read)
            ' The reader shares only Read, so the save cannot write MASTER and must throw; the
            ' mutex check after it shows the failing save still released "Masters".
            Assert.ThrowsAny(Of Exception)(Sub() daily.Save(True))
        End Using
        Assert.True(MutexIsFree("Masters"))
    End Sub

    <Fact>
    Public Sub AppendsAndUpdatesTheLastQuote()
        Dim daily As Metafile = DailySecurity(New Portfolio(folder), "DAY")
        daily.AddDailyQuote(20240105, 49, 51, 48, 50, 1000)
        daily.Save(True)
        ' The update replaces the last record instead of adding one: the count stays 4 and record
        ' 3's close becomes the Mbf25 bytes.
        daily.UpdateLastDailyQuote(20240105, 49, 51, 24, 25, 1000)

        Assert.Equal({20240102, 20240105, 4}, {daily.FirstRecordDate, daily.LastRecordDate, daily.FileRecordsCount})
        Assert.Equal(Mbf25, DailyField("F1.DAT", 3, 16))
        Dim reopened As Metafile = New Portfolio(folder).Security("DAY")
        Assert.Equal({1240102, 1240105}, {reopened.FDate, reopened.LDate})
        ' A security holding only its header record keeps it: the quote becomes its one record.
        Dim fresh As Metafile = New Portfolio(folder).NewSecurity("NEW", "New", "daily")
        fresh.UpdateLastDailyQuote(20240102, 49, 51, 48, 50, 1000)
        Assert.Equal({20240102, 20240102, 1}, {fresh.FirstRecordDate, fresh.LastRecordDate, fresh.FileRecordsCount})
        ' An update failing while another program has the file open leaves no quote behind for
        ' the next save to append again.
        Using reader As New FileStream(Path.Combine(folder, "F1.DAT"), FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Assert.ThrowsAny(Of Exception)(Sub() daily.UpdateLastDailyQuote(20240105, 49, 51, 48, 50, 1000))
        End Using
        ' Four records plus this one give five, showing the failed update left no extra quote for
        ' this save to write.
        daily.AddDailyQuote(20240108, 49, 51, 48, 50, 1000)
        daily.Save(True)
        Assert.Equal({20240108, 5}, {daily.LastRecordDate, daily.FileRecordsCount})
    End Sub

    <Fact>
    Public Sub SplitAdjustsTheQuotesBeforeItsDate()
        Dim daily As Metafile = New Portfolio(folder).NewSecurity("SPL", "Split", "daily")
        daily.AddDailyQuote(20240102, 49, 51, 48, 50, 1000)
        daily.AddDailyQuote(20240103, 49, 51, 48, 50, 1000)
        ' The quote dated 20240102, before the split date, gets the Mbf25 close and Mbf2000 volume
        ' in place of 50 and 1000; the quote on 20240103 keeps its close of 50.
        daily.Split(2, 20240103)
        daily.Save(False)

        Assert.Equal(Mbf25, DailyField("F1.DAT", 0, 16))
        Assert.Equal(Mbf2000, DailyField("F1.DAT", 0, 20))
        Assert.Equal(Mbf50, DailyField("F1.DAT", 1, 16))
    End Sub

    <Fact>
    Public Sub DeletesRecordsFromTheEndFromADateOrAll()
        Dim daily As Metafile = DailySecurity(New Portfolio(folder), "DEL")
        ' While another program has the file open, the delete fails and says so.
        Using reader As New FileStream(Path.Combine(folder, "F1.DAT"), FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            ' Even with ReadWrite sharing, the delete is expected to throw while the file is open
            ' elsewhere.
            Assert.ThrowsAny(Of Exception)(Sub() daily.DeleteSecRecord(20240103))
        End Using
        ' DeleteLastSecRecord drops 20240104 (3 records become 2), then DeleteSecRecord(20240103)
        ' drops that date onward, leaving only 20240102.
        daily.DeleteLastSecRecord()
        Assert.Equal({20240103, 2}, {daily.LastRecordDate, daily.FileRecordsCount})
        daily.DeleteSecRecord(20240103)
        Assert.Equal({20240102, 1}, {daily.LastRecordDate, daily.FileRecordsCount})
        ' A date of zero cuts the whole file.
        daily.DeleteSecRecord(0)
        Assert.Equal({0, 0, 0}, {daily.FirstRecordDate, daily.LastRecordDate, daily.FileRecordsCount})
    End Sub

    <Fact>
    Public Sub SecurityPast255IsKeptInXMaster()
        Dim portfolio As New Portfolio(folder)
        ' S1 to S255 are created first, so X256 is the 256th security and is stored in F256.MWD
        ' instead of a .DAT file.
        For i As Integer = 1 To 255
            portfolio.NewSecurity("S" & i, "", "daily")
        Next
        Dim extra As Metafile = portfolio.NewSecurity("X256", "Extra", "daily")
        extra.AddDailyQuote(20240102, 49, 51, 48, 50, 1000)
        extra.AddDailyQuote(20240103, 49, 51, 48, 50, 1000)
        extra.Save(False)

        Assert.True(File.Exists(Path.Combine(folder, "F256.MWD")))
        Dim reopened As Metafile = New Portfolio(folder).Security("X256")
        Assert.Equal({20240102, 20240103, 2}, {reopened.FirstRecordDate, reopened.LastRecordDate, reopened.FileRecordsCount})
        ' Unlike MASTER securities, an XMASTER security keeps FDate and LDate as full yyyymmdd
        ' values.
        Assert.Equal({20240102, 20240103}, {reopened.FDate, reopened.LDate})
        Using reader As New FileStream(Path.Combine(folder, "XMASTER"), FileMode.Open, FileAccess.Read, FileShare.Read)
            Assert.ThrowsAny(Of Exception)(Sub() reopened.Save(True))
        End Using
        ' As with MASTER, the failing save must release the "XMaster" mutex.
        Assert.True(MutexIsFree("XMaster"))
    End Sub

    <Fact>
    Public Sub XMasterSaveOfASymbolNotFoundLeavesTheHeader()
        Dim portfolio As New Portfolio(folder)
        ' With 256 securities, XMASTER already holds one record before the failing call.
        For i As Integer = 1 To 256
            portfolio.NewSecurity("S" & i, "", "daily")
        Next
        Dim xmaster As String = Path.Combine(folder, "XMASTER")
        ' These eight header bytes are read before the failing call, so the comparison below shows
        ' the failed save left them unchanged.
        Dim header As Byte() = File.ReadAllBytes(xmaster).Skip(104).Take(8).ToArray()
        ' XMASTER keeps 14 characters of a symbol, so a longer one is not found again.
        Assert.Throws(Of Exception)(Function() portfolio.NewSecurity("LONGSYMBOL12345", "", "daily"))
        Assert.Equal(header, File.ReadAllBytes(xmaster).Skip(104).Take(8).ToArray())
    End Sub

    <Fact>
    Public Sub XMasterSaveKeepsTheFileCount()
        Dim portfolio As New Portfolio(folder)
        ' With 257 securities, S256 and S257 both land in XMASTER.
        For i As Integer = 1 To 257
            portfolio.NewSecurity("S" & i, "", "daily")
        Next
        Dim first As Metafile = portfolio("S256")
        first.AddDailyQuote(20240102, 49, 51, 48, 50, 1000)
        ' Saving S256 rewrites the XMASTER header, and bytes 10 and 11 must then read 2 and 0.
        first.Save(True)
        ' XMASTER's header counts its two records (S256 and S257).
        Assert.Equal({2, 0}, File.ReadAllBytes(Path.Combine(folder, "XMASTER")).Skip(10).Take(2).Select(Function(b) CInt(b)))
    End Sub

    <Fact>
    Public Sub NewSecurityTakesAFileNumberNotInUse()
        Dim portfolio As New Portfolio(folder)
        For Each symbol As String In {"AAA", "BBB", "CCC"}
            DailySecurity(portfolio, symbol)
        Next
        ' BBB is deleted: its MASTER (53-byte) and EMASTER (192-byte) records and F2.DAT go.
        For Each master As String In {"MASTER", "EMASTER"}
            ' The first block of each file has the record length, so offset length * 2 skips it
            ' and AAA, and removes BBB; in MASTER that is bytes 106 to 158.
            Dim length As Integer = If(master = "MASTER", 53, 192)
            Dim data As List(Of Byte) = File.ReadAllBytes(Path.Combine(folder, master)).ToList()
            data.RemoveRange(length * 2, length)
            File.WriteAllBytes(Path.Combine(folder, master), data.ToArray())
        Next
        ' Removing F2.DAT leaves file number 2 unused both on disk and in the masters.
        File.Delete(Path.Combine(folder, "F2.DAT"))

        Call New Portfolio(folder).NewSecurity("DDD", "Delta", "daily")
        Dim reopened As New Portfolio(folder)
        ' CCC keeps its 3 records while DDD has none, so DDD did not take F3.DAT; MASTER's count
        ' becomes 3 for AAA, CCC and DDD.
        Assert.Equal({3, 0}, {reopened("CCC").FileRecordsCount, reopened("DDD").FileRecordsCount})
        ' MASTER's header counts its three records.
        Assert.Equal(CByte(3), File.ReadAllBytes(Path.Combine(folder, "MASTER"))(0))
    End Sub

    <Fact>
    Public Sub ReadsASymbolList()
        ' Version 9 records are 128 bytes: name at 12, symbol at 58, exchange at 73. Every
        ' record is read, the last one too.
        Dim fields = {"Alpha Inc", "AL|PH", "NYSE", "Beta Inc", "BETA", "NASDAQ", "Gamma Inc", "GAM", "NYSE"}
        Dim offsets = {12, 58, 73}
        ' The 384 bytes start as zeros, so every byte not written below stays zero.
        Dim data(128 * 3 - 1) As Byte
        For i As Integer = 0 To fields.Length - 1
            ' Field i goes into record i \ 3 at offset offsets(i Mod 3): for i = 4, "BETA" lands
            ' at 128 + 58 = 186.
            Text.Encoding.ASCII.GetBytes(fields(i)).CopyTo(data, 128 * (i \ 3) + offsets(i Mod 3))
        Next
        File.WriteAllBytes(Path.Combine(folder, "SymbolDatabase90.dta"), data)

        Dim list As New SymbolList(folder)
        ' "AL|PH" is read back as "ALPH", so the pipe is dropped from symbols.
        Assert.Equal({"ALPH", "BETA", "GAM"}, list.GetSymbolList.Select(Function(r) r.symbol))
        Assert.Equal("Beta Inc", list.GetSymbolList(1).issueName)
        ' NYSE appears twice in the file but once in the list, after which NASDAQ follows in
        ' first-seen order.
        Assert.Equal({"NYSE", "NASDAQ"}, list.SExchangeList)
    End Sub

    <Fact>
    Public Sub RejectsAMissingFolderOrSymbolFile()
        ' The folder "none" is never created, and each test's folder starts empty, so it has no
        ' SymbolDatabase90.dta either.
        Assert.Throws(Of Exception)(Function() New Portfolio(Path.Combine(folder, "none")))
        Assert.Throws(Of Exception)(Function() New SymbolList(folder))
    End Sub

End Class
