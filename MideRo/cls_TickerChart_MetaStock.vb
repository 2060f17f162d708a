' Builds and maintains chart data files (MiveDex portfolios and metafiles) from the program's
' market database, and keeps them current from live bars. Update checks three registry flags and
' hands UpdateData to a pool thread. UpdateData builds a market/company list with
' GetCompaniesList, then for each market and each enabled interval code ("1440", "900", "1800",
' "60") walks the companies through WriteMetaStockData and UpdateSingleCompany, which rewrite or
' extend one file each. Live records enter a shared queue through AddFullMinuteRecord and
' AddFullDayRecord, and ProcessMetaStockData drains it only while m_DirectDataToMetaStockFiles is
' True, which UpdateData keeps False during a history rewrite. Opened files are cached per path by
' GetSecurity, and progress, cancel and error messages reach the calling form through the
' delegates, run on the form's thread with Invoke.
Imports RalreVel.TickerChart_MetaStock
Imports System.IO
Imports System.Globalization
Public Class cls_TickerChart_MetaStock
    ''' <summary>
    ''' Maps a market key to a fixed English name. MarketEnghlishName checks this table before
    ''' asking the database, and InitHardCodedMarketsEnglishName fills it once from the constructor.
    ''' </summary>
    Private htHardCodedMarketsEnglishName As Hashtable
    Private m_ErrorOccured As Boolean = False
    ''' <summary>
    ''' Set by CancelRequest and cleared at the start of each UpdateData. UpdateData checks it after
    ''' each market/interval pass, and WriteMetaStockData checks it after each company, so a cancel
    ''' takes effect only between files and never in the middle of one.
    ''' </summary>
    Private m_requestCanceled As Boolean = False
    ''' <summary>
    ''' Gate for ProcessMetaStockData: while it is False, queued live records stay where they are.
    ''' UpdateData sets it False before rewriting history, and its Finally sets it True again on
    ''' every way out, including errors, cancel and the 2000-market abort.
    ''' </summary>
    Private m_DirectDataToMetaStockFiles As Boolean = False
    ''' <summary>
    ''' Last 15-minute bar for each key. UpdateSingleCompany seeds it from the last historical bar
    ''' under "Ticker.Market", and UpdateFullFifteenMinutes merges live minutes into it when they
    ''' fall in the same bucket. It is cleared at the start of each history update.
    ''' </summary>
    Private ReadOnly m_htLastHistoricalMinuteFor15 As Hashtable = New Hashtable()
    ''' <summary>
    ''' Same role as the 15-minute cache, but for 30-minute buckets. It is seeded from "1800"
    ''' history and read and updated by UpdateFullThirtyMinutes.
    ''' </summary>
    Private ReadOnly m_htLastHistoricalMinuteFor30 As Hashtable = New Hashtable()
    ''' <summary>
    ''' Filled by AddFullMinuteRecord and AddFullDayRecord and drained by ProcessMetaStockData. It
    ''' is emptied at the start of every history update. The live feed's thread and the update
    ''' worker both reach it, so each call takes the queue's lock.
    ''' </summary>
    Private ReadOnly queMetaStock As Queue = Queue.Synchronized(New Queue())
    ''' <summary>
    ''' Held for the whole of UpdateData. A second Update started while one is running blocks on its
    ''' pool thread, then runs in full once the first finishes.
    ''' </summary>
    Private ReadOnly lockUpdateDataObject As Object = New Object()
    ''' <summary>
    ''' Callback signatures for the calling form. UpdateData and WriteMetaStockData raise them
    ''' through caller.Invoke, and only when a caller form was passed.
    ''' </summary>
    Delegate Sub StatusChangedDelegate(ByVal statusText As String)
    Delegate Sub RequestCancelledDelegate()
    Delegate Sub ProcessingProgressDelegate(ByVal processingPercent As Integer)
    Delegate Sub CompletedProgressDelegate(ByVal message As String)
    Delegate Sub ErrorOccuredDelegate(ByVal errorText As String)
    ''' <summary>
    ''' Lets Update start UpdateData asynchronously with BeginInvoke; its parameters match
    ''' UpdateData's one for one.
    ''' </summary>
    Private Delegate Sub UpdateDataDelegate(ByVal isFullUpdate As Boolean, ByRef caller As Form, ByVal statusChangedDelegate As StatusChangedDelegate, ByVal requestCancelledDelegate As RequestCancelledDelegate, ByVal errorOccuredDelegate As ErrorOccuredDelegate, ByVal processingProgressDelegate As ProcessingProgressDelegate, ByVal completedProgressDelegate As CompletedProgressDelegate)
    Public Sub CancelRequest()
        Try
            ' Only raises the flag. The running update sees it at its next check, between
            ' companies or between market/interval passes.
            m_requestCanceled = True
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#Region "Market English Name"
    'Because CATS is not giving any handle for me to access Market Language Name
    'I am hard coding the Market name into English here
    Public Sub New()
        ' Per-instance caches used by GetSecurity. They are created first so they exist before any
        ' update or live record needs a file.
        m_HashPortfollio = New Hashtable()
        m_HashSecurity = New Hashtable()
        Try
            InitHardCodedMarketsEnglishName()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Holds one hard-coded entry; any key not in this table falls through to the database lookup.
    ''' </summary>
    Private Sub InitHardCodedMarketsEnglishName()
        Try
            htHardCodedMarketsEnglishName = New Hashtable()
            htHardCodedMarketsEnglishName.Add("199543", " A.P. Byder")
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Function MarketEnghlishName(ByVal marketAbrv As String) As String
        Try
            ' For the same key, the hard-coded name takes precedence over the database.
            If htHardCodedMarketsEnglishName.ContainsKey(marketAbrv) Then
                Return CType(htHardCodedMarketsEnglishName(marketAbrv), String)
            End If

            Return DB_Manager.GetEnglishMarketName(marketAbrv)
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        ' Reached only when a lookup throws. An empty name makes the callers' paths end at the
        ' data-type folder itself.
        Return ""
    End Function
#End Region

#Region "Minute data Processing in seperate Thread"
    ''' <summary>
    ''' Endless polling loop meant to run on its own thread. On each pass it dequeues at most one
    ''' record when the gate is open; otherwise it sleeps 10 ms. A record typed "1440" goes to the
    ''' daily writer and any other type goes to the minute writer. Exceptions inside a pass are
    ''' swallowed, so one bad record does not stop the loop.
    ''' </summary>
    Private Sub ProcessMetaStockData()
        Try
            While True
                Try
                    If m_DirectDataToMetaStockFiles Then
                        If queMetaStock.Count > 0 Then
                            Dim DataRecord As clsDataRecord = DirectCast(queMetaStock.Dequeue(), clsDataRecord)

                            If DataRecord.Type = "1440" Then
                                MetaStockManager.UpdateFullDay(DataRecord.Ticker, DataRecord.Ddate, DataRecord.[Open], DataRecord.High, DataRecord.Low, _
                                                               DataRecord.[Close], DataRecord.Volume, DataRecord.Value)
                            Else
                                MetaStockManager.UpdateFullMinute(DataRecord.Ticker, DataRecord.Ddate, DataRecord.[Open], DataRecord.High, DataRecord.Low, _
                                                              DataRecord.[Close], DataRecord.Volume, DataRecord.Value)

                            End If

                            ' Skipping the sleep after a record lets a backlog drain without a 10
                            ' ms pause per item.
                            Continue While
                        End If

                        ' The gate is open but the queue is empty, so the loop waits briefly
                        ' before polling again.
                        Threading.Thread.Sleep(10)

                        Continue While
                    End If

                    ' The gate is closed, so records stay queued. UpdateData's Finally reopens the
                    ' gate, and the Clear at the start of the next update discards whatever is
                    ' left.
                    Threading.Thread.Sleep(10)

                Catch ex As Exception

                End Try
            End While
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "Public Dll Functions"
    'This subroutine will start a new thread for updating the metastock data
    Public Sub Update(ByVal isFullUpdate As Boolean, ByRef l_Caller As Form, ByVal l_StatusChangedDelegate As StatusChangedDelegate, _
                      ByVal l_RequestCancelledDelegate As RequestCancelledDelegate, ByVal l_ErrorOccuredDelegate As ErrorOccuredDelegate, _
                      ByVal l_ProcessingProgressDelegate As ProcessingProgressDelegate, ByVal l_CompletedProgressDelegate As CompletedProgressDelegate)
        Try
            ' Does nothing when the daily, 15-minute and 1-minute flags are all off. Otherwise
            ' UpdateData runs on a thread-pool thread and this method returns at once; failures
            ' inside UpdateData are handled there, so this Catch only sees failures to start it.
            If Not (CBool(RegistryManger.UpdateMetaStockDailyData) Or CBool(RegistryManger.UpdateMetaStock15minData) Or CBool(RegistryManger.UpdateMetaStock1minData)) Then
                Exit Sub    'Do not udpdate data if there is no data to be updated
            End If
            Dim updateDD As UpdateDataDelegate = New UpdateDataDelegate(AddressOf UpdateData)
            ' The two trailing Nothing arguments are BeginInvoke's completion callback and state
            ' object.
            updateDD.BeginInvoke(isFullUpdate, l_Caller, l_StatusChangedDelegate, l_RequestCancelledDelegate, l_ErrorOccuredDelegate, l_ProcessingProgressDelegate, l_CompletedProgressDelegate, Nothing, Nothing)
        Catch ex As Exception
            m_ErrorOccured = True
            ErrorLog(ex)
        End Try
    End Sub

    'Update of metastock data imported from tickerchart marketdata
    Private Sub UpdateData(ByVal isFullUpdate As Boolean, ByRef caller As Form, ByVal statusChangedDelegate As StatusChangedDelegate, _
                           ByVal requestCancelledDelegate As RequestCancelledDelegate, ByVal errorOccuredDelegate As ErrorOccuredDelegate, _
                           ByVal processingProgressDelegate As ProcessingProgressDelegate, ByVal completedProgressDelegate As CompletedProgressDelegate)
        SyncLock lockUpdateDataObject
            Try
                ' Cleared here so that a cancel left over from an earlier run does not stop this
                ' one immediately.
                m_requestCanceled = False
                If Not caller Is Nothing Then
                    caller.Invoke(statusChangedDelegate, cls_TextTranslation.ArabizingFormText("MetaStock Updating started", 45))
                    Application.DoEvents()
                End If

                'Read metastock Portfolio and Securities
                Dim requiredCompanyForMetaStock As String = RegistryManger.MetaStockUpdateDefaultValue

                ' A run without a form always updates the TradingIsBg selection, whatever the
                ' registry default says.
                If caller Is Nothing Then
                    requiredCompanyForMetaStock = TradingIsBg               'If program is not called from Mainform, then Update only Trading 
                End If

                Dim companiesData As DataSet = GetCompaniesList(requiredCompanyForMetaStock)
                Dim updateDataTypes As ArrayList = New ArrayList()

                ' Each enabled code becomes one pass per market; UpdateSingleCompany maps "1440",
                ' "1800", "900" and "60" to the Daily, HalfHour, FifteenMinutes and OneMinute
                ' intervals.
                If CBool(RegistryManger.UpdateMetaStockDailyData) Then
                    updateDataTypes.Add("1440")
                End If

                ' One registry flag turns on both the 15-minute and the 30-minute files, and both
                ' are gated below by the same HasFifteenMinutesData check.
                If CBool(RegistryManger.UpdateMetaStock15minData) Then
                    updateDataTypes.Add("900")
                    updateDataTypes.Add("1800")
                End If

                If CBool(RegistryManger.UpdateMetaStock1minData) Then
                    updateDataTypes.Add("60")
                End If

                ' Closing the gate first stops ProcessMetaStockData from writing while files are
                ' rebuilt. Clearing the caches and the queue keeps stale last-bar values and old
                ' queued records out of the rebuilt files.
                m_DirectDataToMetaStockFiles = False
                m_htLastHistoricalMinuteFor15.Clear()
                m_htLastHistoricalMinuteFor30.Clear()
                queMetaStock.Clear()        'Do not update the oldqueues
                Dim tableMarket As DataTable = companiesData.Tables("Market")

                ' With more than 2000 markets, the run reports an error and returns without
                ' writing anything; the Finally still reopens the live gate.
                If tableMarket.Rows.Count > 2000 Then
                    If Not caller Is Nothing Then
                        caller.Invoke(errorOccuredDelegate, cls_TextTranslation.ArabizingFormText("Attention, there are more than 2000 Stock Market Which can not be updated automatically Manually only", 51))
                        Application.DoEvents()
                    End If

                    Exit Sub        'No automatic updating
                End If

                ' A market's company rows are selected once and then reused for every interval
                ' pass of that market.
                For Each dataRowInMarketTable As DataRow In companiesData.Tables("Market").Rows()
                    Dim rowsInCompanyTable() As DataRow = companiesData.Tables("Company").Select("Market_ID=" & dataRowInMarketTable("Market_ID") & "")

                    For Each updateDataType As String In updateDataTypes
                        ' A market whose database lacks the needed resolution is skipped for that
                        ' intraday interval; the daily pass is never skipped here.
                        If updateDataType = "900" Then
                            If Not DB_Manager.HasFifteenMinutesData(dataRowInMarketTable("Market_ID")) Then
                                Continue For            'This company has no required intraday data
                            End If
                        ElseIf updateDataType = "1800" Then
                            If Not DB_Manager.HasFifteenMinutesData(dataRowInMarketTable("Market_ID")) Then
                                Continue For            'This company has no required intraday data
                            End If
                        ElseIf updateDataType = "60" Then
                            If Not DB_Manager.HasOneMinuteData(dataRowInMarketTable("Market_ID")) Then
                                Continue For            'This company has no required intraday data
                            End If
                        End If

                        ' The folder name is the market's English name, while the abbreviation and
                        ' ID go along for the database queries and the cache keys.
                        WriteMetaStockData(updateDataType, MarketEnghlishName(dataRowInMarketTable("Market_Abrv")), dataRowInMarketTable("Market_Abrv"), dataRowInMarketTable("Market_ID"), rowsInCompanyTable, isFullUpdate, caller, statusChangedDelegate, requestCancelledDelegate, errorOccuredDelegate, processingProgressDelegate, _
                                            completedProgressDelegate)
                        ' Checked after every market/interval pass, with or without a form; the
                        ' cancel callback is raised only when a form exists.
                        If Me.m_requestCanceled Then
                            If Not caller Is Nothing Then
                                caller.Invoke(requestCancelledDelegate)
                            End If

                            Application.DoEvents()
                            Exit Sub
                        End If
                    Next
                Next

                ' Completion is reported only when both loops finish; the cancel and 2000-market
                ' paths return before this point.
                If Not caller Is Nothing Then
                    caller.Invoke(completedProgressDelegate, cls_TextTranslation.ArabizingFormText("MetaStock Updating completed", 29))
                    Application.DoEvents()
                End If
            Catch ex As Exception
                ' Only failures outside the per-company work end up here, and they end the whole
                ' run; each company's own failures are caught and logged lower down.
                ErrorLog(ex)

                If Not caller Is Nothing Then
                    caller.Invoke(errorOccuredDelegate, cls_TextTranslation.ArabizingFormText("MetaStock Updating Completed with error", 22))
                    Application.DoEvents()
                End If
            Finally
                ' Runs on every exit path, including Exit Sub, so live records resume after each
                ' update attempt.
                m_DirectDataToMetaStockFiles = True
            End Try
        End SyncLock
    End Sub

    'Subroutine which will in general call a function to update metastock file for a given company. if source dat action is full reread file and update only updated files in the metafile
    Private Sub WriteMetaStockData(ByVal dataType As String, ByVal marketName As String, ByVal marketAbrv As String, ByVal marketID As String, _
                                   ByRef rowsCompany() As DataRow, ByVal isFullUpdate As Boolean, ByRef caller As Form, _
                                   ByVal statusChangedDelegate As StatusChangedDelegate, ByVal requestCancelledDelegate As RequestCancelledDelegate, _
                                   ByVal errorOccuredDelegate As ErrorOccuredDelegate, ByVal processingProgressDelegate As ProcessingProgressDelegate, ByVal completedProgressDelegate As CompletedProgressDelegate)
        ' For daily data, the market's output folder must already exist, or the market is skipped
        ' silently for this interval. Intraday market folders are created on demand by
        ' GetSecurity.
        Try
            If dataType = "1440" Then
                Dim outputDir As String = RegistryManger.MetaStockOutputDirectory + "\" + dataType + "\" + marketName

                If Not Directory.Exists(outputDir) Then
                    Exit Sub
                End If
            End If

            If dataType = "1440" Then
                If Not caller Is Nothing Then
                    caller.Invoke(statusChangedDelegate, cls_TextTranslation.ArabizingFormText("Updating Metastock DayMarketData", 43))
                End If

                Application.DoEvents()
            ElseIf dataType = "1800" Then
                If Not caller Is Nothing Then
                    caller.Invoke(statusChangedDelegate, cls_TextTranslation.ArabizingFormText("Updating Metastock 30minMarketData", 50))
                End If

                Application.DoEvents()
            ElseIf dataType = "900" Then
                If Not caller Is Nothing Then
                    caller.Invoke(statusChangedDelegate, cls_TextTranslation.ArabizingFormText("Updating Metastock 15minMarketData", 44))
                End If

                Application.DoEvents()
            Else
                If Not caller Is Nothing Then
                    caller.Invoke(statusChangedDelegate, cls_TextTranslation.ArabizingFormText("Updating Metastock 1minMarketData", 48))
                End If

                Application.DoEvents()
            End If

            ' Progress is counted against the rows passed in, which are already this market's
            ' companies. For example, the 3rd of 12 companies reports CInt(3 / 12 * 100) = 25, and
            ' the last one reports 100. Counting and reporting happen only when a form is given.
            Dim nTotalNumberOfCompanies As Integer = rowsCompany.Length
            Dim nTotalProcessedCompanies As Integer = 0

            For Each rowCompany As DataRow In rowsCompany
                ' Extra guard against rows of another market; the caller has already selected the
                ' rows by Market_ID.
                If rowCompany("Market_ID") <> marketID Then
                    Continue For
                End If

                If Not caller Is Nothing Then
                    nTotalProcessedCompanies = nTotalProcessedCompanies + 1
                    caller.Invoke(processingProgressDelegate, CInt((nTotalProcessedCompanies / nTotalNumberOfCompanies) * 100))
                    Application.DoEvents()
                End If

                ' A failing company is logged inside UpdateSingleCompany, and the loop moves on to
                ' the next one.
                UpdateSingleCompany(marketAbrv, dataType, isFullUpdate, rowCompany)

                If Not caller Is Nothing Then
                    ' A cancel is honoured here only when a form is present. Without one, this
                    ' market's pass runs to the end and UpdateData's own check then stops the run.
                    If (Me.m_requestCanceled) Then
                        caller.Invoke(requestCancelledDelegate)
                        Application.DoEvents()
                        Exit Sub
                    End If
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    'Write all the data of a given company into a given metafile
    Private Sub UpdateSingleCompany(ByVal marketAbrv As String, ByVal dataType As String, ByVal isFullUpdate As Boolean, ByVal rowCompany As DataRow)
        ' Rewrites or extends one company's file for one interval. A full rebuild happens when the
        ' caller asks for one, when the file's dates show it empty or inconsistent, or when a
        ' marker file exists; otherwise the update is incremental. The method then appends the
        ' fetched bars, seeds the 15/30-minute cache, applies splits on full rebuilds and saves.
        Try
            Dim indexName As String = "Trading"

            Select Case dataType
                Case "1440"
                    indexName = "Daily"
                Case "1800"
                    indexName = "30 Min"
                Case "900"
                    indexName = "15 Min"
                Case "60"
                    indexName = "1 Min"
            End Select

            'Open Security  ChartMarket with ticker file Read in all history data and add in this portfolio
            Dim metaFileToUpdate As MiveDex.Metafile = GetSecurity(RegistryManger.MetaStockOutputDirectory + "\" + dataType + "\", CType(rowCompany("Ticker"), String), marketAbrv, dataType)

            'If isFullUpdate is set, this function will delete all data, and read history as new 
            Dim isFullUpdateTicker As Boolean = isFullUpdate
            ' Read as yyyyMMdd integers, which is the format the incremental fetch below parses
            ' them with.
            Dim firstRecordDate As Integer = metaFileToUpdate.FirstRecordDate
            Dim lastRecordDate As Integer = metaFileToUpdate.LastRecordDate

            ' A last date of 0, or one earlier than the first date, is treated as an empty or
            ' broken file: both dates are reset to 0 and a full rebuild is forced.
            If lastRecordDate < firstRecordDate OrElse lastRecordDate = 0 Then
                firstRecordDate = 0
                lastRecordDate = 0
                isFullUpdateTicker = True
            End If

            ' This tag goes into the marker file name. "1800" and "900" share "q_qh", so one
            ' marker serves both, and whichever pass finds it first deletes it.
            Dim strDateTimeFormat As String = dataType
            Select Case dataType
                Case "1440"
                    strDateTimeFormat = "q_dy"
                Case "1800", "900"
                    strDateTimeFormat = "q_qh"
                Case "60"
                    strDateTimeFormat = "q_mn"
            End Select

            ' A marker file named CompanyID_Interval_Market.bin (for example "12_q_qh_XX.bin"), which
            ' the database writes, forces a full rebuild. It is deleted so the rebuild happens once.
            Dim marketDataFilename As String = cls_Globals.pathMetaStockFullUpdateCompanies + "\" + String.Format("{0}_{1}_{2}.bin", rowCompany("Company_ID"), strDateTimeFormat, marketAbrv)

            If File.Exists(marketDataFilename) Then
                isFullUpdateTicker = True
                File.Delete(marketDataFilename)
            End If

            ' Failures here are ignored, and the fetch below still runs. Incremental mode removes
            ' the records of the last stored date, while full mode calls DeleteSecRecord(-1); both
            ' deletes run only when the first and last dates differ.
            Try
                If Not isFullUpdateTicker Then
                    If firstRecordDate < lastRecordDate Then
                        metaFileToUpdate.DeleteSecRecord(lastRecordDate)
                    End If
                Else
                    If firstRecordDate < lastRecordDate Then
                        metaFileToUpdate.DeleteSecRecord(-1)
                    End If
                End If
            Catch ex As Exception
            End Try

            ' After the delete, incremental mode reads the dates again, so the fetch starts from
            ' wherever the file now ends.
            If isFullUpdateTicker Then
                lastRecordDate = 0
            Else
                firstRecordDate = CType(metaFileToUpdate.FirstRecordDate, Integer)
                lastRecordDate = CType(metaFileToUpdate.LastRecordDate, Integer)
            End If

            ' Converts the interval code into the chart enum that GetCompanyData expects.
            ' FifteenMinutes is only the default for a code that matches no case.
            Dim eiInterval As ChartControl.cls_Globals.EnumIntervals = ChartControl.cls_Globals.EnumIntervals.FifteenMinutes
            Select Case dataType
                Case "1440"
                    eiInterval = ChartControl.cls_Globals.EnumIntervals.Daily

                Case "1800"
                    eiInterval = ChartControl.cls_Globals.EnumIntervals.HalfHour

                Case "900"
                    eiInterval = ChartControl.cls_Globals.EnumIntervals.FifteenMinutes

                Case "60"
                    eiInterval = ChartControl.cls_Globals.EnumIntervals.OneMinute
            End Select

            Dim dataGet As Double()()
            If isFullUpdateTicker Then
                ' A start of -1 asks for the whole history.
                dataGet = DB_Manager.GetCompanyData(rowCompany("Company_ID"), marketAbrv, eiInterval, -1, False, Nothing, 0)
            Else
                Dim tmpDate As Integer = lastRecordDate
                ' Converts yyyyMMdd into an OLE Automation day number, where Floor drops any time
                ' part, and then adds one day. If the file now ends on day number N, the fetch
                ' starts at N + 1.
                tmpDate = Math.Floor(Date.ParseExact(tmpDate.ToString(), "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None).ToOADate())
                tmpDate = tmpDate + 1
                dataGet = DB_Manager.GetCompanyData(rowCompany("Company_ID"), marketAbrv, eiInterval, tmpDate, False, Nothing, 0)             'Dont use one more day for calculating EndDate
            End If
            ' Holds the index of the last bar appended, or -1 when nothing came back. The cache
            ' seeding below uses it to pick that bar.
            Dim nDataGet As Integer = -1
            Dim dblDateTime As DateTime
            ' The file's own TimeFrame, not dataType, chooses between daily and intraday quotes.
            ' Series 0 to 4 are passed in the quote's open, high, low, close and volume order,
            ' series 5 is each bar's OLE date, and the loop length comes from series 0.
            If metaFileToUpdate.TimeFrame = "D" Then
                For N As Integer = 0 To dataGet(0).Length - 1
                    dblDateTime = DateTime.FromOADate(dataGet(5)(N))
                    metaFileToUpdate.AddDailyQuote(GetMetaStockDataFormat(dblDateTime), CType(dataGet(0)(N), Single), CType(dataGet(1)(N), Single), CType(dataGet(2)(N), Single), CType(dataGet(3)(N), Single), CType(dataGet(4)(N), Single))
                    nDataGet = N
                Next
            Else
                For N As Integer = 0 To dataGet(0).Length - 1
                    dblDateTime = DateTime.FromOADate(dataGet(5)(N))
                    metaFileToUpdate.AddIntradayQuote(GetMetaStockDataFormat(dblDateTime), GetMetaStockTimeFormat(dblDateTime), CType(dataGet(0)(N), Single), CType(dataGet(1)(N), Single), CType(dataGet(2)(N), Single), CType(dataGet(3)(N), Single), CType(dataGet(4)(N), Single))
                    nDataGet = N
                Next
            End If

            'Keep last 15 minutes hitorical price information to calculate the first 15min information very quickly
            Dim tmplastHistoricalMinuteForFifteen, tmplastHistoricalMinuteForThirty As clsLastHistoricalMinuteRecord

            ' Seeds the live bucket cache with the last fetched bar, keyed "Ticker.Market" as the
            ' live tickers arrive, so the first live minutes can merge into it.
            If dataType = "900" AndAlso nDataGet > -1 Then
                ' The key is built from the company's ticker and the market abbreviation. Live
                ' callers look it up by the feed's ticker string, so the two strings must match
                ' for the seed to be found.
                If m_htLastHistoricalMinuteFor15.ContainsKey(rowCompany("Ticker") & "." & marketAbrv) Then
                    tmplastHistoricalMinuteForFifteen = CType(m_htLastHistoricalMinuteFor15(rowCompany("Ticker") & "." & marketAbrv), clsLastHistoricalMinuteRecord)
                    ' An existing entry is updated in place rather than replaced.
                    tmplastHistoricalMinuteForFifteen.Update(dataGet(5)(nDataGet), dataGet(0)(nDataGet), dataGet(1)(nDataGet), dataGet(2)(nDataGet), dataGet(3)(nDataGet), dataGet(4)(nDataGet))
                Else
                    m_htLastHistoricalMinuteFor15.Add(rowCompany("Ticker") & "." & marketAbrv, New clsLastHistoricalMinuteRecord(dataGet(5)(nDataGet), dataGet(0)(nDataGet), dataGet(1)(nDataGet), dataGet(2)(nDataGet), dataGet(3)(nDataGet), dataGet(4)(nDataGet)))
                End If
            End If

            If dataType = "1800" AndAlso nDataGet > -1 Then
                If m_htLastHistoricalMinuteFor30.ContainsKey(rowCompany("Ticker") & "." & marketAbrv) Then
                    tmplastHistoricalMinuteForThirty = CType(m_htLastHistoricalMinuteFor30(rowCompany("Ticker") & "." & marketAbrv), clsLastHistoricalMinuteRecord)
                    tmplastHistoricalMinuteForThirty.Update(dataGet(5)(nDataGet), dataGet(0)(nDataGet), dataGet(1)(nDataGet), dataGet(2)(nDataGet), dataGet(3)(nDataGet), dataGet(4)(nDataGet))
                Else
                    m_htLastHistoricalMinuteFor30.Add(rowCompany("Ticker") & "." & marketAbrv, New clsLastHistoricalMinuteRecord(dataGet(5)(nDataGet), dataGet(0)(nDataGet), dataGet(1)(nDataGet), dataGet(2)(nDataGet), dataGet(3)(nDataGet), dataGet(4)(nDataGet)))
                End If
            End If

            'updating splitdata
            If isFullUpdateTicker Then
                ' Splits are applied only on full rebuilds, after all bars have been added;
                ' incremental runs skip them. Each split date is converted from an OLE date to
                ' yyyyMMdd.
                Dim companySplits As DataRow() = DB_Manager.GetCompanyDailySplits(rowCompany("Company_ID"), "ReportDate")

                For Each CompanySplit As DataRow In companySplits
                    Dim splitValue As Single = CType(CompanySplit("temp_P"), Single)
                    Dim splitDate As Integer = GetMetaStockDataFormat(DateTime.FromOADate(CompanySplit("temp_date")))
                    metaFileToUpdate.Split(splitValue, splitDate)
                Next
            End If

            ' The flag passed to Save is True for incremental runs and False after a full rebuild.
            metaFileToUpdate.Save(((Not isFullUpdateTicker)))
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#Region "Private Dll Functions"


    ''' <summary>
    ''' Get the list of Companies which are updated in Metastock
    ''' </summary>
    ''' <param name="requiredMarkets">list of required markets to be updated in Metastock  pass "ALL" for updating all markets</param>
    ''' <returns>Dataset with two data tables "Market and Company" for mapping It tbl, Company_ID, ticker with new Metastock Market Name</returns>
    ''' <remarks></remarks>
    Private Function GetCompaniesList(ByVal requiredMarkets As String) As DataSet
        ' Returns two tables, "Market" and "Company", linked by Market_ID. "=" means the first
        ' market: it is resolved from the database and written back to the registry, so later runs
        ' use the ID directly. "ALL" copies every market and company from the database's cached
        ' tables. Any other value is one market ID, whose companies are read and whose market row
        ' is added once. After an error, the partly filled set is logged and still returned.
        Dim dsList As DataSet = New DataSet()
        Dim dtMarkets As DataTable = New DataTable("Market")
        dtMarkets.Columns.Add(New DataColumn("Market_ID", GetType(String)))
        dtMarkets.Columns.Add(New DataColumn("Market_Name", GetType(String)))
        dtMarkets.Columns.Add(New DataColumn("Market_Abrv", GetType(String)))
        Dim dtCompany As DataTable = New DataTable("Company")
        dtCompany.Columns.Add(New DataColumn("Company_Name", GetType(String)))
        dtCompany.Columns.Add(New DataColumn("Company_ID", GetType(String)))
        dtCompany.Columns.Add(New DataColumn("Ticker", GetType(String)))
        dtCompany.Columns.Add(New DataColumn("Market_ID", GetType(String)))
        dsList.Tables.AddRange(New DataTable() {dtMarkets, dtCompany})
        dsList.AcceptChanges()
        ' Loading mode stays on for both tables until EndLoadData after all rows are added.
        dtMarkets.BeginLoadData()
        dtCompany.BeginLoadData()

        Try
            If (requiredMarkets = "=") Then
                requiredMarkets = DB_Manager.GetFirstMarketID()
                RegistryManger.MetaStockUpdateDefaultValue = requiredMarkets
            End If

            Select Case requiredMarkets
                Case "ALL"

                    For Each rowMarket As DataRow In DB_Manager.MarketTable.Rows
                        Dim newrowMarket As DataRow = dsList.Tables("Market").NewRow
                        newrowMarket("Market_ID") = rowMarket("temp_market_id")
                        newrowMarket("Market_Name") = rowMarket("temp_region_name_e")
                        newrowMarket("Market_Abrv") = rowMarket("temp_markt_abrv")
                        dsList.Tables("Market").Rows.Add(newrowMarket)
                    Next

                    For Each rowCompany As DataRow In DB_Manager.CompanyTable.Rows
                        Dim newrowCompany As DataRow = dsList.Tables("Company").NewRow

                        newrowCompany("Company_Name") = rowCompany("temp_company_name_e")
                        newrowCompany("Company_ID") = rowCompany("temp_company_id")
                        If language = "en" Then
                            newrowCompany("Market_ID") = rowCompany("temp_market_id")
                        Else
                            newrowCompany("Market_ID") = rowCompany("temp_market_id")
                        End If

                        ' Names are cut to 45 characters, so a 50-character name keeps its first
                        ' 45. Tickers are cut to 14 characters below.
                        If newrowCompany("Company_Name").Length > 45 Then
                            newrowCompany("Company_Name") = newrowCompany("Company_Name").Substring(0, 45)
                        End If

                        newrowCompany("Ticker") = rowCompany("temp_ticker")

                        If newrowCompany("Ticker").Length > 14 Then
                            newrowCompany("Ticker") = newrowCompany("Ticker").Substring(0, 14)
                        End If

                        dsList.Tables("Company").Rows.Add(newrowCompany)
                    Next

                Case Else
                    Dim dtCompanies As DataTable = DB_Manager.GetAllCompaniesByMarketID(requiredMarkets)

                    For Each rowCompany As DataRow In dtCompanies.Rows

                        Dim ticker As String = CType(rowCompany("CompanySymbol"), String)
                        Dim marketID As String = DB_Manager.GetMarketID(rowCompany("CompanyID"))

                        ' A market row is added only for the first of its companies; later
                        ' companies of the same market find it and skip adding it.
                        Dim selectedRows() As DataRow = dsList.Tables("Market").Select("Market_ID='" + marketID + "'")

                        If selectedRows.Length < 1 Then
                            Dim rowMarket As DataRow = dsList.Tables("Market").NewRow
                            rowMarket("Market_ID") = marketID
                            rowMarket("Market_Name") = DB_Manager.GetEnglishMarketName(CInt(marketID))
                            rowMarket("Market_Abrv") = DB_Manager.GetMarketAbrv(CType(rowCompany("CompanyID"), Integer))
                            dsList.Tables("Market").Rows.Add(rowMarket)
                        End If

                        ' A Company_ID that comes back twice is added only once.
                        Dim ExitedRow() As DataRow = dsList.Tables("Company").Select("Company_ID=" & rowCompany("CompanyID") & "")

                        If ExitedRow.Length < 1 Then
                            Dim rowOrignalCompany As DataRow = dsList.Tables("Company").NewRow()
                            rowOrignalCompany("Company_ID") = rowCompany("CompanyID")
                            rowOrignalCompany("Ticker") = ticker
                            rowOrignalCompany("Company_Name") = rowCompany("CompanyName")
                            If rowOrignalCompany("Company_Name").Length > 45 Then
                                rowOrignalCompany("Company_Name") = rowOrignalCompany("Company_Name").Substring(0, 45)
                            End If
                            rowOrignalCompany("Market_ID") = marketID
                            If rowOrignalCompany("Ticker").Length > 14 Then
                                rowOrignalCompany("Ticker") = rowOrignalCompany("Ticker").Substring(0, 14)
                            End If
                            dsList.Tables("Company").Rows.Add(rowOrignalCompany)
                        End If
                    Next
            End Select

            dtMarkets.EndLoadData()
            dtCompany.EndLoadData()
            dsList.Tables("Market").AcceptChanges()
            dsList.Tables("Company").AcceptChanges()
            dsList.AcceptChanges()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return dsList
    End Function
#End Region

#End Region

#Region "Adding fullMinute and fullDay records in MetaStock"
    Public Sub AddFullMinuteRecord(ByVal ticker As String, ByVal ddate As String, ByVal open As String, ByVal high As String, ByVal low As String, ByVal close As String, ByVal volume As String, ByVal value As String)
        Try
            ' Tags the record "60" so that ProcessMetaStockData sends it to the minute writer. The
            ' values stay as strings until they are written.
            queMetaStock.Enqueue(New clsDataRecord("60", ticker, ddate, open, high, low, close, volume, value))
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Public Sub AddFullDayRecord(ByVal ticker As String, ByVal ddate As String, ByVal open As String, ByVal high As String, ByVal low As String, ByVal close As String, ByVal volume As String, ByVal value As String)
        Try
            ' Tags the record "1440" so that it goes to the daily writer.
            queMetaStock.Enqueue(New clsDataRecord("1440", ticker, ddate, open, high, low, close, volume, value))
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "Metastock functions"


    ''' <summary>
    ''' The portfolio cache is keyed by market folder path, which uses the English name. The
    ''' security cache is keyed by data-type folder, market abbreviation and ticker. Both last for
    ''' the life of the instance and are not cleared by any code here.
    ''' </summary>
    Private m_HashPortfollio As Hashtable
    Private m_HashSecurity As Hashtable

    ''' <summary>
    ''' Get Metafile from the portfolio according to the given parameters
    ''' </summary>
    ''' <param name="basePath">Base path for create directory</param>
    ''' <param name="Ticker">Name of Ticker</param>
    ''' <param name="marketAbrv">Name of Market</param>
    ''' <param name="Interval">Interval of History Data</param>
    ''' <returns>Metafile of the security</returns>
    Private Function GetSecurity(ByVal basePath As String, ByVal ticker As String, ByVal marketAbrv As String, ByVal interval As String) As MiveDex.Metafile
        ' Metafiles are cached per data-type folder, market and ticker, and portfolios per market
        ' folder, so each file is opened once per instance. Returns Nothing on error.
        Try
            Dim porfolioPath As String = basePath + marketAbrv + "\" + ticker

            'Check if security exists in the dictionary, if so we already loaded it once
            If m_HashSecurity.ContainsKey(porfolioPath) Then
                Return CType(m_HashSecurity(porfolioPath), MiveDex.Metafile)
            End If

            'Check if the portfolio file exists in the dictionary
            Dim basePathMarket As String = basePath + MarketEnghlishName(marketAbrv)

            ' Creating the market folder on demand lets intraday files start from nothing.
            If Not System.IO.Directory.Exists(basePathMarket) Then
                System.IO.Directory.CreateDirectory(basePathMarket)
            End If


            Dim pf As MiveDex.Portfolio = Nothing
            If m_HashPortfollio.ContainsKey(basePathMarket) Then
                pf = CType(m_HashPortfollio(basePathMarket), MiveDex.Portfolio)
            Else
                pf = New MiveDex.Portfolio(basePathMarket)
                m_HashPortfollio.Add(basePathMarket, pf)
            End If

            'Check if security exists
            Dim secu As MiveDex.Metafile = Nothing
            ' An existing security is reused. Otherwise a new one is created with the company name
            ' from the database and a time-frame string chosen by the interval code.
            If pf.Exists(ticker) Then
                secu = pf.Security(ticker)
            Else    'Add the security to the portfolio first and then return a pointer to it
                Dim tmpTicketName As String = DB_Manager.CompanyNameByTicker(ticker)

                Select Case interval
                    Case "60"
                        secu = pf.NewSecurity(ticker, tmpTicketName, "1min")
                    Case "1440"
                        secu = pf.NewSecurity(ticker, tmpTicketName, "daily")
                    Case "1800"
                        secu = pf.NewSecurity(ticker, tmpTicketName, "30min")
                    Case "900"
                        secu = pf.NewSecurity(ticker, tmpTicketName, "15min")
                End Select
            End If

            ' Found and new securities are both cached, so a later call with the same key returns
            ' the same object without reopening the portfolio.
            m_HashSecurity.Add(porfolioPath, secu)
            Return secu
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return Nothing
    End Function

    'Adding or updating full minute data if Metastock is already in the process of updating older data
    Private Sub UpdateFullMinute(ByVal ticker As String, ByVal ddate As String, ByVal open As String, ByVal high As String, ByVal low As String, ByVal close As String, ByVal volume As String, ByVal value As String)
        Try
            ' The ticker must be "Symbol.Market" with exactly one dot; anything else is ignored.
            Dim Ticker_Exchange() As String = ticker.Split("."c)

            If Ticker_Exchange.Length <> 2 Then Exit Sub

            Dim metafileMinutePrice As MiveDex.Metafile = GetSecurity(RegistryManger.MetaStockOutputDirectory + "\60\", Ticker_Exchange(0), Ticker_Exchange(1), "60")
            If metafileMinutePrice Is Nothing Then Exit Sub
            Dim strVolumeOrValue As String = volume

            ' For an index, when the registry setting is on, traded value replaces volume. The 15-
            ' and 30-minute rollups below receive the same choice.
            If DB_Manager.IsIndexByTicker(Ticker_Exchange(0)) And CBool(RegistryManger.UseValueOfSharesInCalculatingVolume) Then
                strVolumeOrValue = value
            End If

            ' Splits the bar's OLE timestamp into a yyyyMMdd date and an HHmmss time, the form the
            ' file compares against.
            Dim nDate As Integer = GetMetaStockDataFormat(Convert.ToDateTime(DateTime.FromOADate(ddate)))
            Dim nTime As Integer = GetMetaStockTimeFormat(Convert.ToDateTime(DateTime.FromOADate(ddate), CultureInfo.InvariantCulture))

            ' A bar with the same date and time as the file's last record replaces that record in
            ' place. A later time on the same day, or any later date, is appended and saved. Bars
            ' older than the last record are dropped.
            If nDate = metafileMinutePrice.LastRecordDate Then   'This is a quote of the last record in the the meta is already updated 
                If nTime = metafileMinutePrice.LastRecordTime Then   'Update the last record
                    metafileMinutePrice.UpdateLastIntradayQuote(nDate, nTime, CType(open, Single), CType(high, Single), CType(low, Single), CType(close, Single), CType(strVolumeOrValue, Single))
                ElseIf nTime > metafileMinutePrice.LastRecordTime Then   'Add a new record and save it within the metafile
                    metafileMinutePrice.AddIntradayQuote(nDate, nTime, CType(open, Single), CType(high, Single), CType(low, Single), CType(close, Single), CType(strVolumeOrValue, Single))
                    metafileMinutePrice.Save(True)
                End If
            ElseIf nDate > metafileMinutePrice.LastRecordDate Then        'Add a new record and save it within the metafile
                metafileMinutePrice.AddIntradayQuote(nDate, nTime, CType(open, Single), CType(high, Single), CType(low, Single), CType(close, Single), CType(strVolumeOrValue, Single))
                metafileMinutePrice.Save(True)
            End If

            ' The same bar, with its volume or value choice, is folded into the 15-minute and then
            ' the 30-minute files.
            UpdateFullFifteenMinutes(ticker, ddate, open, high, low, close, strVolumeOrValue)

            UpdateFullThirtyMinutes(ticker, ddate, open, high, low, close, strVolumeOrValue)

            ' The chart is refreshed after every live minute, whether or not the file changed.
            metafileMinutePrice.UpdateChart(DB_Manager.CompanyNameByTicker(Ticker_Exchange(0)))
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    'Adding or updating full 15minute data if Metastock is already in the process of updating older data
    Private Sub UpdateFullFifteenMinutes(ByVal ticker As String, ByVal ddate As String, ByVal open As String, ByVal high As String, ByVal low As String, ByVal close As String, ByVal volumeORvalue As String)
        ' Same ticker check as the minute writer, this time for the 15-minute file.
        Try
            Dim Ticker_Exchange() As String = ticker.Split("."c)

            If Ticker_Exchange.Length <> 2 Then Exit Sub

            Dim metafileFifteenMinutePrice As MiveDex.Metafile = GetSecurity(RegistryManger.MetaStockOutputDirectory + "\900\", Ticker_Exchange(0), Ticker_Exchange(1), "900")

            If metafileFifteenMinutePrice Is Nothing Then Exit Sub

            Dim dtmCurrentTime As DateTime = Convert.ToDateTime(DateTime.FromOADate(ddate))
            ' Rounds up to the end of the bar's 15-minute bucket. Minute 7 gives 7 mod 15 = 7, so
            ' 8 minutes are added to reach :15; minute 30 gives 0 and stays where it is.
            Dim nMinuteOfDateTime As Integer = dtmCurrentTime.Minute Mod 15
            dtmCurrentTime = dtmCurrentTime.AddMinutes(IIf(nMinuteOfDateTime = 0, 0, 15 - nMinuteOfDateTime))
            ' Looked up by the full "Symbol.Market" string. An entry exists only if history seeded
            ' it or an earlier live minute created it.
            Dim tlastHistoricalMinuteForFifteen As clsLastHistoricalMinuteRecord = CType(m_htLastHistoricalMinuteFor15(ticker), clsLastHistoricalMinuteRecord)

            ' A minute in the same bucket as the cached bar merges into it: volumes add, open
            ' stays from the cache, high is the larger and low the smaller, and close is the new
            ' minute's. Cached O10 H12 L9 V100 plus a minute with H13 L11 C12.5 V40 gives O10 H13
            ' L9 C12.5 V140.
            If Not tlastHistoricalMinuteForFifteen Is Nothing AndAlso _
                        Double.Parse(tlastHistoricalMinuteForFifteen.LastDateTime) = Double.Parse(CType(dtmCurrentTime.ToOADate(), String)) Then
                volumeORvalue = CType(Double.Parse(volumeORvalue) + Double.Parse(tlastHistoricalMinuteForFifteen.LastVolume), String)
                open = tlastHistoricalMinuteForFifteen.LastOpen
                high = Math.Max(Double.Parse(high), Double.Parse(tlastHistoricalMinuteForFifteen.LastHigh)).ToString()
                low = Math.Min(Double.Parse(low), Double.Parse(tlastHistoricalMinuteForFifteen.LastLow)).ToString()
            End If

            ' For a new bucket, the cache is simply overwritten with this minute's values, which
            ' starts the next aggregate.
            If tlastHistoricalMinuteForFifteen Is Nothing Then
                tlastHistoricalMinuteForFifteen = New clsLastHistoricalMinuteRecord(dtmCurrentTime.ToOADate().ToString(), open, high, low, close, volumeORvalue)
                m_htLastHistoricalMinuteFor15.Add(ticker, tlastHistoricalMinuteForFifteen)
            Else
                tlastHistoricalMinuteForFifteen.Update(dtmCurrentTime.ToOADate().ToString(), open, high, low, close, volumeORvalue)
            End If

            Dim nDate As Integer = GetMetaStockDataFormat(Convert.ToDateTime(dtmCurrentTime, CultureInfo.InvariantCulture))
            Dim nTime As Integer = GetMetaStockTimeFormat(Convert.ToDateTime(dtmCurrentTime, CultureInfo.InvariantCulture))

            ' Uses the same placement rule as the minute writer: a same-time bar updates the
            ' record in place and returns, while appends also call Save(True).
            If nDate = metafileFifteenMinutePrice.LastRecordDate Then
                If nTime = metafileFifteenMinutePrice.LastRecordTime Then   'Update the last record
                    metafileFifteenMinutePrice.UpdateLastIntradayQuote(nDate, nTime, CType(open, Single), CType(high, Single), CType(low, Single), CType(close, Single), CType(volumeORvalue, Single))
                    Exit Sub
                ElseIf nTime > metafileFifteenMinutePrice.LastRecordTime Then
                    metafileFifteenMinutePrice.AddIntradayQuote(nDate, nTime, CType(open, Single), CType(high, Single), CType(low, Single), CType(close, Single), CType(volumeORvalue, Single))
                    metafileFifteenMinutePrice.Save(True)
                    Exit Sub
                End If
            ElseIf nDate > metafileFifteenMinutePrice.LastRecordDate Then
                metafileFifteenMinutePrice.AddIntradayQuote(nDate, nTime, CType(open, Single), CType(high, Single), CType(low, Single), CType(close, Single), CType(volumeORvalue, Single))
                metafileFifteenMinutePrice.Save(True)
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    'Adding or updating full 30minute data if Metastock is already in the process of updating older data
    Private Sub UpdateFullThirtyMinutes(ByVal ticker As String, ByVal ddate As String, ByVal open As String, ByVal high As String, ByVal low As String, ByVal close As String, ByVal volumeORvalue As String)
        ' Works like the 15-minute rollup, but with 30-minute buckets and an extra check that the
        ' "1800" folder exists before anything else.
        Try
            Dim Ticker_Exchange() As String = ticker.Split("."c)

            If Ticker_Exchange.Length <> 2 Then Exit Sub

            Dim dirPathThirtyMinutes As String = RegistryManger.MetaStockOutputDirectory + "\1800\"

            If Not System.IO.Directory.Exists(dirPathThirtyMinutes) Then
                Exit Sub  'If Metastock output directory is not set in registry
            End If

            Dim metafileThirtyMinutePrice As MiveDex.Metafile = GetSecurity(dirPathThirtyMinutes, Ticker_Exchange(0), Ticker_Exchange(1), "1800")

            If metafileThirtyMinutePrice Is Nothing Then
                Exit Sub  'If Metastock file is not loaded
            End If

            Dim tDateTime As DateTime = Convert.ToDateTime(DateTime.FromOADate(ddate))
            ' Minute 40 gives 40 mod 30 = 10, so 20 minutes are added, and 10:40 becomes 11:00 in
            ' the next hour.
            Dim nMinuteOfDateTime As Integer = tDateTime.Minute Mod 30

            tDateTime = tDateTime.AddMinutes(IIf(nMinuteOfDateTime = 0, 0, 30 - nMinuteOfDateTime))
            Dim tlastHistoricalMinuteForThirty As clsLastHistoricalMinuteRecord = CType(m_htLastHistoricalMinuteFor30(ticker), clsLastHistoricalMinuteRecord)

            ' Uses the same merge rule as the 15-minute bucket: summed volume, the cached open,
            ' the extreme high and low, and the latest close.
            If Not tlastHistoricalMinuteForThirty Is Nothing AndAlso Double.Parse(tlastHistoricalMinuteForThirty.LastDateTime) = Double.Parse(CType(tDateTime.ToOADate(), String)) Then
                volumeORvalue = CType(Double.Parse(volumeORvalue) + Double.Parse(tlastHistoricalMinuteForThirty.LastVolume), String)
                open = tlastHistoricalMinuteForThirty.LastOpen
                high = Math.Max(Double.Parse(high), Double.Parse(tlastHistoricalMinuteForThirty.LastHigh)).ToString()
                low = Math.Min(Double.Parse(low), Double.Parse(tlastHistoricalMinuteForThirty.LastLow)).ToString()
            End If

            If tlastHistoricalMinuteForThirty Is Nothing Then
                tlastHistoricalMinuteForThirty = New clsLastHistoricalMinuteRecord(tDateTime.ToOADate().ToString(), open, high, low, close, volumeORvalue)
                m_htLastHistoricalMinuteFor30.Add(ticker, tlastHistoricalMinuteForThirty)
            Else
                tlastHistoricalMinuteForThirty.Update(tDateTime.ToOADate().ToString(), open, high, low, close, volumeORvalue)
            End If

            Dim nDate As Integer = GetMetaStockDataFormat(Convert.ToDateTime(tDateTime, CultureInfo.InvariantCulture))
            Dim nTime As Integer = GetMetaStockTimeFormat(Convert.ToDateTime(tDateTime, CultureInfo.InvariantCulture))

            ' A same-time bar updates the last record and returns, a later bar is appended and
            ' saved, and an older bar is ignored.
            If nDate = metafileThirtyMinutePrice.LastRecordDate Then
                If nTime = metafileThirtyMinutePrice.LastRecordTime Then   'Update the last record
                    metafileThirtyMinutePrice.UpdateLastIntradayQuote(nDate, nTime, CType(open, Single), CType(high, Single), CType(low, Single), CType(close, Single), CType(volumeORvalue, Single))
                    Exit Sub
                ElseIf nTime > metafileThirtyMinutePrice.LastRecordTime Then
                    metafileThirtyMinutePrice.AddIntradayQuote(nDate, nTime, CType(open, Single), CType(high, Single), CType(low, Single), CType(close, Single), CType(volumeORvalue, Single))
                    metafileThirtyMinutePrice.Save(True)
                    Exit Sub
                End If
            ElseIf nDate > metafileThirtyMinutePrice.LastRecordDate Then
                metafileThirtyMinutePrice.AddIntradayQuote(nDate, nTime, CType(open, Single), CType(high, Single), CType(low, Single), CType(close, Single), CType(volumeORvalue, Single))
                metafileThirtyMinutePrice.Save(True)
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    'Adding or updating full 1day data if Metastock is already in the process of updating older data
    Private Sub UpdateFullDay(ByVal ticker As String, ByVal ddate As String, ByVal open As String, ByVal high As String, ByVal low As String, ByVal close As String, ByVal volume As String, ByVal value As String)
        ' Keeps one record per date. A bar for the file's last date updates it in place, a later
        ' date is appended and saved, and an earlier date is ignored.
        Try
            Dim Ticker_Exchange() As String = ticker.Split("."c)

            If Ticker_Exchange.Length <> 2 Then Exit Sub

            Dim metafileDailyPrice As MiveDex.Metafile = GetSecurity(RegistryManger.MetaStockOutputDirectory + "\1440\", Ticker_Exchange(0), Ticker_Exchange(1), "1440")

            If metafileDailyPrice Is Nothing Then Exit Sub

            Dim strVolumeOrValue As String = volume

            ' For an index, when the registry setting is on, traded value is stored in place of
            ' volume, as in the minute writer.
            If DB_Manager.IsIndexByTicker(Ticker_Exchange(0)) And CBool(RegistryManger.UseValueOfSharesInCalculatingVolume) Then
                strVolumeOrValue = value
            End If

            Dim nDate As Integer = GetMetaStockDataFormat(Convert.ToDateTime(DateTime.FromOADate(ddate), CultureInfo.InvariantCulture))

            If nDate = metafileDailyPrice.LastRecordDate Then   'Update the last record
                metafileDailyPrice.UpdateLastDailyQuote(nDate, CType(open, Single), CType(high, Single), CType(low, Single), CType(close, Single), CType(strVolumeOrValue, Single))
            ElseIf nDate > metafileDailyPrice.LastRecordDate Then        'Add a new record and save it within the metafile
                metafileDailyPrice.AddDailyQuote(nDate, CType(open, Single), CType(high, Single), CType(low, Single), CType(close, Single), CType(strVolumeOrValue, Single))
                metafileDailyPrice.Save(True)
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "Date conversion functions"
    ''' <summary>
    ''' Return integer in format of Metastock from date
    ''' </summary>
    ''' <param name="inDate">Date Time Format</param>
    ''' <returns>Integer Date in Metastock format</returns>
    Private Function GetMetaStockDataFormat(ByVal inDate As Date) As Integer
        Try
            ' Packs the date as yyyyMMdd: month 3 and day 5 add 305 to Year * 10000. On error the
            ' function returns Nothing, which is 0 for an Integer.
            Return inDate.Year * 10000 + inDate.Month * 100 + inDate.Day
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Return integer in format of Metastock from date
    ''' </summary>
    ''' <param name="inDate">Datetime format</param>
    ''' <returns>Integer Time in Metastock format</returns>
    Private Function GetMetaStockTimeFormat(ByVal inDate As Date) As Integer
        Try
            ' Packs the time as HHmmss, seconds included, so 14:07:09 becomes 140709.
            Return inDate.Hour * 10000 + inDate.Minute * 100 + inDate.Second
        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return Nothing
    End Function
#End Region
End Class
