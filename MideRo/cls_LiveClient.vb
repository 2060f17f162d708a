Imports ChartControl
Imports System.Text
Imports System.Threading
Imports System.Text.RegularExpressions
Imports System.Globalization

''' <summary>
''' Holds the connection to the local ChartCenter process and every message sent to or received from
''' it. It also keeps two in-memory price caches filled from pushed packets, and a reference count
''' per company subscription. Worker threads call back into the owning form only through the
''' delegates passed to the constructor, so the UI is updated on the form's own thread.
''' </summary>
Public Class cls_LiveClient
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach m_client_ConnectionAbort and
    ''' onFillReceivedData to the client's events. Those handlers run on the thread that raises the
    ''' event, which is why they reach the UI through m_CallerForm.Invoke.
    ''' </summary>
    Private WithEvents m_client As cls_TcpClient
    ''' <summary>
    ''' Used only as the Invoke target. Each frm_Main delegate stored below therefore runs on this
    ''' form's UI thread, and the calling thread blocks until it returns.
    ''' </summary>
    Private m_CallerForm As Form
    Private m_DelPushRealTimeData As frm_Main.DelPushRealTimeData
    Private m_DelReloadLiveChart As frm_Main.DelReloadLiveChart
    Private m_DelOpenNewChart As frm_Main.DelOpenNewChart
    Private m_DelShowHideTickerChart As frm_Main.DelShowHideTickerChart
    Private m_DelCloseChartCenter As frm_Main.DelCloseChartCenter
    Private m_DelRecieveRealTimeData As frm_Main.DelRecieveRealTimeData
    Private m_DelRefreshStatusStrip As frm_Main.DelRefreshStatusStrip
    Private m_DelShowDownloadingLiveDataImage As frm_Main.DelShowDownoladingLiveDataImage
    ''' <summary>
    ''' Day-bar cache keyed by the ticker text found in each pushed packet. Each value is a
    ''' SortedList that maps the bar time, written as an OLE Automation date string, to a
    ''' FullDataPacket. It is guarded by lockObjectFullDayData and emptied when a reset command
    ''' arrives.
    ''' </summary>
    Private hFullDayData As New Hashtable
    ''' <summary>
    ''' Minute-bar cache with the same shape as hFullDayData. Its keys add the time of day to the
    ''' date, so one ticker holds one entry per minute rather than per day.
    ''' </summary>
    Private hFullMinutesData As New Hashtable
    Private returnedBackData As String = ""
    ' Subscibed Markets
    Private htSubscribedMarkets As New Hashtable
    ' Subscribtion
    Private htSubscribedCompanies As New Hashtable

    ' locks
    Private lockObjectFullDayData As New Object
    ''' <summary>
    ''' Guards hFullMinutesData in insertFullMinuteData and getData. The day cache has its own lock
    ''' object, so a day insert and a minute insert never wait on each other.
    ''' </summary>
    Private lockObjectFullMinuteData As New Object

    ' critical section
    Private syncObject As New Object

    ''' <summary>
    ''' Parameterless delegates that let the loaders be started with BeginInvoke, so the long
    ''' downloads run on a thread-pool thread instead of the caller's.
    ''' </summary>
    Private Delegate Sub DelLoadHistoricalDataTrend()
    Private Delegate Sub DelLoadHistoricalDataLive()
    Private Delegate Sub DelProcessLiveData(ByVal socketLog As String)

    ''' <summary>
    ''' Outcome of parsing one downloaded live page. OnLoadHistoricalDataLive uses it to decide
    ''' whether to retry after a pause, to download again at once, or to move on to the next market.
    ''' </summary>
    Private Enum ProcessLiveDataResult As Integer
        InvalidMessage = 0
        CorruptedFile = 1
        DoneWithNewData = 2
        ErrorOccured = 3
        NeedMoreData = 4
    End Enum

    ''' <summary>
    ''' No backing field: both accessors go straight through to cls_Globals.RegistryManger. A change
    ''' made anywhere else is seen at once by the cache inserts and the live loader, which read this
    ''' property to decide whether to forward records to MetaStockManager.
    ''' </summary>
    Public Property UpdateMetastock() As Boolean
        Get
            Return cls_Globals.RegistryManger.UpdateChartCenterMetaStockData
        End Get
        Set(ByVal value As Boolean)
            cls_Globals.RegistryManger.UpdateChartCenterMetaStockData = value
        End Set
    End Property

    ''' <summary>
    ''' The delegates must be stored before connect runs, because data handlers can use them as soon
    ''' as the client starts receiving. The constructor itself never throws: any failure, including
    ''' a failed connection, is only logged.
    ''' </summary>
    Sub New(ByRef callerForm As Form, _
            ByVal dPushRealTimeData As frm_Main.DelPushRealTimeData, _
            ByVal dReloadLiveChart As frm_Main.DelReloadLiveChart, _
            ByVal dOpenNewChart As frm_Main.DelOpenNewChart, _
            ByVal dShowHideTickerChart As frm_Main.DelShowHideTickerChart, _
            ByVal dCloceChartCenter As frm_Main.DelCloseChartCenter, _
            ByVal dRecieveRealTimeData As frm_Main.DelRecieveRealTimeData, _
            ByVal dRefreshStatusStrip As frm_Main.DelRefreshStatusStrip, _
           ByVal dShowDownoladingLiveDataImage As frm_Main.DelShowDownoladingLiveDataImage)
        Try
            Me.m_CallerForm = callerForm
            Me.m_DelPushRealTimeData = dPushRealTimeData
            Me.m_DelReloadLiveChart = dReloadLiveChart
            Me.m_DelOpenNewChart = dOpenNewChart
            Me.m_DelShowHideTickerChart = dShowHideTickerChart
            Me.m_DelCloseChartCenter = dCloceChartCenter
            Me.m_DelRecieveRealTimeData = dRecieveRealTimeData
            Me.m_DelRefreshStatusStrip = dRefreshStatusStrip
            Me.m_DelShowDownloadingLiveDataImage = dShowDownoladingLiveDataImage

            ' The client is created before connect, because connect and every send method
            ' dereference m_client.
            m_client = New cls_TcpClient()
            connect()

            ' start loading trend data every 10 min
            Dim UpdateTrend As New Threading.Thread(AddressOf SendTrendDataRequest)
            UpdateTrend.IsBackground = True
            UpdateTrend.Start()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Always targets the loopback address on the port stored in the registry. A refused connection
    ''' is logged and swallowed, so the caller learns of it only through the client's own events.
    ''' </summary>
    Private Sub connect()
        Try
            m_client.Connect("127.0.0.1", cls_Globals.RegistryManger.ChartCenterPort)
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
    Sub disconnect()
        Try
            m_client.Disconnect()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the TCP link drops. It passes False to both indicators so the status strip and the
    ''' real-time marker on the form show the lost link.
    ''' </summary>
    Private Sub m_client_ConnectionAbort() Handles m_client.ConnectionAbort
        Try
            m_CallerForm.Invoke(m_DelRefreshStatusStrip, False)
            m_CallerForm.Invoke(m_DelRecieveRealTimeData, False)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads trend data forever. Each pass sleeps 60 * 10000 = 600000 ms, which is 10 minutes,
    ''' and then queues LoadHistoricalDataTrend. Any exception is swallowed so that one bad pass
    ''' cannot end the thread.
    ''' </summary>
    Private Sub SendTrendDataRequest()
        While (1)
            Try
                Thread.Sleep(60 * 10000) 'sleep 10 min
                LoadHistoricalDataTrend()
            Catch ex As Exception

            End Try
        End While
    End Sub
#Region "Incoming Data From ChartCenter"
    ''' <summary>
    ''' Dispatches each message from ChartCenter by its operation code. Field 0 is the code and
    ''' field 2 the payload; the historical-data request also reads fields 1, 3 and 4. Codes that
    ''' match no Case are ignored. Any exception, including a message with too few fields, is logged
    ''' and the message is dropped.
    ''' </summary>
    Private Sub onFillReceivedData(ByVal data As String) Handles m_client.DataReceived
        Try
            Dim retTokens() As String = Split(data, clsData.DATA_SEP)

            ' Invoke needs a window handle. Checking it lets messages that arrive before the form
            ' is shown still be processed without touching the status strip.
            If m_CallerForm.IsHandleCreated Then
                m_CallerForm.Invoke(m_DelRefreshStatusStrip, True)
            End If


            Select Case retTokens(0)

                ' A heartbeat only refreshes the status strip above, so it returns before any
                ' other work.
                Case clsData.COP_HEARTBEAT
                    Return

                Case clsData.COP_CLOSE_LIVE_CHART
                    ' BeginInvoke on the delegate itself runs it asynchronously, so this handler
                    ' does not wait for the chart to open.
                    m_DelOpenNewChart.BeginInvoke(retTokens(2), Nothing, Nothing)
                ' A reset empties both price caches and the subscription counts first, so the
                ' reloads that follow start from nothing. The market list from the payload must be
                ' filled before SubscribeFullDayFullMinute runs, since that method walks the list.
                ' The two Load calls only queue their work and return at once, so the chart reload
                ' on the form can start before the downloads finish.
                Case clsData.COP_RESET_TOOLS_UPDATE
                    ' reseting charts hash tables
                    hFullDayData.Clear()
                    hFullMinutesData.Clear()
                    htSubscribedCompanies.Clear()

                    ' fill all subscibed markets 
                    FillSubscribedMarkets(retTokens(2))

                    cls_Globals.LiveClient.SubscribeFullDayFullMinute()

                    ' load resete charts
                    cls_Globals.LiveClient.LoadHistoricalDataTrend()
                    cls_Globals.LiveClient.LoadHistoricalDataLive()

                    m_CallerForm.Invoke(m_DelReloadLiveChart)
                Case clsData.COP_SEND_TREND_DATA
                    ' The downloading image is shown on the form for the whole of ProcessTrendData
                    ' and hidden afterwards.
                    m_CallerForm.Invoke(m_DelShowDownloadingLiveDataImage, True)
                    ProcessTrendData(retTokens(2))
                    m_CallerForm.Invoke(m_DelShowDownloadingLiveDataImage, False)
                Case clsData.COP_SEND_HIST_DATA
                    insertFullDayData(retTokens(2))
                Case clsData.COP_SEND_HIST_1MIN_DATA
                    insertFullMinuteData(retTokens(2))
                ' Both push codes take the same path: first the real-time indicator is set on the
                ' form, then the payload goes to the form's real-time delegate.
                Case clsData.COP_PushPressEx_UPDATE
                    m_CallerForm.Invoke(Me.m_DelRecieveRealTimeData, True)
                    processRealTimeData(retTokens(2))
                Case clsData.COP_PushPress_UPDATE
                    m_CallerForm.Invoke(Me.m_DelRecieveRealTimeData, True)
                    processRealTimeData(retTokens(2))
                Case clsData.COP_SendTickerChartStatusOff
                    m_CallerForm.Invoke(Me.m_DelShowHideTickerChart, True)
                Case clsData.COP_SendTickerChartStatusOn
                    m_CallerForm.Invoke(Me.m_DelShowHideTickerChart, False)
                Case clsData.COP_SendCloseTickerChart
                    m_CallerForm.Invoke(Me.m_DelCloseChartCenter, Nothing, Nothing)
                Case clsData.COP_SEND_HISTORICAL_DATA
                    ' Field 1 must parse as an integer, or CInt throws and no reply is sent. The
                    ' other fields are the symbol, the interval name and the period name.
                    sendHistoricalData(CInt(retTokens(1)), retTokens(2), retTokens(3), retTokens(4))

            End Select
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "Outgoing Commands to ChartCenter"

    ''' <summary>
    ''' Sends an empty request for the subscribed-market list. The reply is handled elsewhere; the
    ''' reset command's payload is what fills htSubscribedMarkets.
    ''' </summary>
    Sub GetSubscribedMarkets()
        Try
            m_client.SendMessage(clsData.COP_GetSubscribedMarkets, "", "")
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Sub SubscribeFullDay(ByVal marketAbrv As String)
        Try
            m_client.SendMessage(clsData.COP_Subscribe_All_Companies_Full_Day, "", marketAbrv)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Sub SubscribeFullMinute(ByVal marketAbrv As String)
        Try
            m_client.SendMessage(clsData.COP_Subscribe_All_Companies_Full_Minute, "", marketAbrv)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the chart interval to one of three subscription codes. Minute-based intervals up to
    ''' hourly use full-minute, and daily through quarterly use full-day. Any other interval keeps
    ''' the real-time code. Empty IDs and the current-index ID are skipped without sending anything.
    ''' </summary>
    Sub SubscribeRealTime(ByVal companyID As String, ByVal companyInterval As ChartControl.cls_Globals.EnumIntervals)
        Try
            If companyID Is Nothing OrElse Trim(companyID) = "" OrElse companyID = cls_CompanyInfo.CURR_INDEX_ID Then
                Return
            End If

            Dim baseInterval As String = clsData.COP_Subscribe_Selected_Company_Company_Real_Time
            Select Case companyInterval
                Case ChartControl.cls_Globals.EnumIntervals.hourly, _
                    ChartControl.cls_Globals.EnumIntervals.OneMinute, _
                    ChartControl.cls_Globals.EnumIntervals.FiveMinutes, _
                    ChartControl.cls_Globals.EnumIntervals.TenMinutes, _
                    ChartControl.cls_Globals.EnumIntervals.FifteenMinutes, _
                    ChartControl.cls_Globals.EnumIntervals.HalfHour

                    baseInterval = clsData.COP_Subscribe_Selected_Company_Full_Minute

                Case ChartControl.cls_Globals.EnumIntervals.Daily, _
                    ChartControl.cls_Globals.EnumIntervals.weekly, _
                    ChartControl.cls_Globals.EnumIntervals.monthly, _
                    ChartControl.cls_Globals.EnumIntervals.quarterly

                    baseInterval = clsData.COP_Subscribe_Selected_Company_Full_Day

            End Select

            ' subscribtion
            Dim currentCompanyID As String = companyID & cls_Globals.SEPARATOR & baseInterval
            ' The count is stored as a string. A new key starts at "0", and each later call adds
            ' one, with negatives first raised to 0. For example, three calls give "0", "1" and
            ' then "2". A missing or non-numeric count is reset to "0" without adding one.
            If htSubscribedCompanies.ContainsKey(currentCompanyID) Then
                Dim hitCount As String = htSubscribedCompanies(currentCompanyID)

                If hitCount Is Nothing OrElse Not IsNumeric(hitCount) Then
                    htSubscribedCompanies(currentCompanyID) = "0"
                Else
                    If CDbl(hitCount) < 0 Then
                        hitCount = CStr(0)
                    End If
                    hitCount = CStr(CInt(hitCount) + 1)
                    htSubscribedCompanies(currentCompanyID) = hitCount
                End If
            Else
                htSubscribedCompanies.Add(currentCompanyID, "0")
            End If
            ' The subscribe message goes out on every call, whatever the count. Only unsubscribing
            ' is gated on the count.
            SendSubscribeMsg(companyID, baseInterval)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Turns a company ID into a market abbreviation and ticker from the local database. A company
    ''' that is not found sends nothing. The real-time code sends the real-time message, and every
    ''' other code sends the full-minute message.
    ''' </summary>
    Private Sub SendSubscribeMsg(ByVal companyID As String, ByVal baseInterval As String)
        Try
            Dim row As DataRow = cls_Globals.DB_Manager.CompanyInfoByID(companyID)
            If row Is Nothing Then
                Return
            End If

            Dim market As String = cls_Globals.DB_Manager.MarketAbrv(row(clsData.COF_MARKET_ID))
            Dim ticker As String = row(clsData.COL_TICKER)
            If baseInterval = clsData.COP_Subscribe_Selected_Company_Company_Real_Time Then
                ' Send subscribe message
                m_client.SendMessage(clsData.COP_Subscribe_Selected_Company_Company_Real_Time, "", market, ticker)

            Else
                ' Send subscribe message
                m_client.SendMessage(clsData.COP_Subscribe_Selected_Company_Full_Minute, "", market, ticker)
            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Sub UnsubscribeFullDay(ByVal marketAbrv As String)
        Try
            m_client.SendMessage(clsData.COP_Unsubscribe_All_Companies_Full_Day, "", marketAbrv)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Sub UnsubscribeFullMinute(ByVal marketAbrv As String)
        Try
            m_client.SendMessage(clsData.COP_Unsubscribe_All_Companies_Full_Minute, "", marketAbrv)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors SubscribeRealTime with the unsubscribe codes, so the key it builds matches the one
    ''' the subscribe call stored for the same interval group.
    ''' </summary>
    Sub UnsubscribeRealTime(ByVal companyID As String, ByVal companyInterval As ChartControl.cls_Globals.EnumIntervals)
        Try
            If companyID Is Nothing OrElse Trim(companyID) = "" OrElse companyID = cls_CompanyInfo.CURR_INDEX_ID Then
                Return
            End If

            Dim baseInterval As String = clsData.COP_Unsubscribe_Selected_Company_Company_Real_Time
            Select Case companyInterval
                Case ChartControl.cls_Globals.EnumIntervals.hourly, _
                    ChartControl.cls_Globals.EnumIntervals.OneMinute, _
                    ChartControl.cls_Globals.EnumIntervals.FiveMinutes, _
                    ChartControl.cls_Globals.EnumIntervals.TenMinutes, _
                    ChartControl.cls_Globals.EnumIntervals.FifteenMinutes, _
                    ChartControl.cls_Globals.EnumIntervals.HalfHour

                    baseInterval = clsData.COP_Unsubscribe_Selected_Company_Full_Minute

                Case ChartControl.cls_Globals.EnumIntervals.Daily, _
                    ChartControl.cls_Globals.EnumIntervals.weekly, _
                    ChartControl.cls_Globals.EnumIntervals.monthly, _
                    ChartControl.cls_Globals.EnumIntervals.quarterly

                    baseInterval = clsData.COP_Unsubscribe_Selected_Company_Full_Day

            End Select

            ' subscribtion
            Dim currentCompanyID As String = companyID & cls_Globals.SEPARATOR & baseInterval
            ' Subtracts one and clamps at zero. With a count of "2", two calls step it to "1" and
            ' then "0". A key that was never seen is added as "0", so the first unsubscribe for it
            ' sends the message straight away.
            If htSubscribedCompanies.ContainsKey(currentCompanyID) Then
                Dim hitCount As String = htSubscribedCompanies(currentCompanyID)

                If hitCount Is Nothing OrElse Not IsNumeric(hitCount) Then
                    htSubscribedCompanies(currentCompanyID) = "0"
                Else
                    hitCount = CStr(CInt(hitCount) - 1)
                    If CDbl(hitCount) < 0 Then
                        hitCount = CStr(0)
                    End If
                    htSubscribedCompanies(currentCompanyID) = hitCount
                End If
            Else
                htSubscribedCompanies.Add(currentCompanyID, "0")
            End If

            ' The server is told to drop the feed only when the count reaches "0". Calls above
            ' that only lower the local count.
            If htSubscribedCompanies(currentCompanyID) = "0" Then
                SendUnSubscribeMsg(companyID, baseInterval)
            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Resolves the market and ticker just as SendSubscribeMsg does. The real-time code sends the
    ''' real-time unsubscribe, and any other code sends the full-minute unsubscribe.
    ''' </summary>
    Private Sub SendUnSubscribeMsg(ByVal companyID As String, ByVal baseInterval As String)
        Try
            Dim row As DataRow = cls_Globals.DB_Manager.CompanyInfoByID(companyID)
            If row Is Nothing Then
                Return
            End If

            Dim market As String = cls_Globals.DB_Manager.MarketAbrv(row(clsData.COF_MARKET_ID))
            Dim ticker As String = row(clsData.COL_TICKER)
            ' Send unsubscribe message
            If baseInterval = clsData.COP_Unsubscribe_Selected_Company_Company_Real_Time Then
                m_client.SendMessage(clsData.COP_Unsubscribe_Selected_Company_Company_Real_Time, "", market, ticker)
            Else
                m_client.SendMessage(clsData.COP_Unsubscribe_Selected_Company_Full_Minute, "", market, ticker)

            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "Subscriptions"

    ''' <summary>
    ''' Builds the cache key that getData looks up: the ticker, DATA_SEP, then the market
    ''' abbreviation. An unknown ID returns an empty string. A lookup that throws still returns the
    ''' separator joined with whatever parts were read before the error.
    ''' </summary>
    Private Function getCompanyFullName(ByVal id As String) As String
        Dim market As String = ""
        Dim ticker As String = ""
        Try
            Dim row As DataRow = cls_Globals.DB_Manager.CompanyInfoByID(id)
            If row Is Nothing Then
                Return ""
            End If

            market = cls_Globals.DB_Manager.MarketAbrv(row(clsData.COF_MARKET_ID))
            ticker = row(clsData.COL_TICKER)

        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return ticker & clsData.DATA_SEP & market
    End Function
    ''' <summary>
    ''' Walks htSubscribedMarkets and sends an unsubscribe before each subscribe, for minute and
    ''' then day feeds, so ChartCenter starts fresh streams for every market. The calls go through
    ''' cls_Globals.LiveClient, so they act on the shared global instance rather than on Me.
    ''' </summary>
    Sub SubscribeFullDayFullMinute()
        Try
            For Each market As String In htSubscribedMarkets.Keys
                cls_Globals.LiveClient.UnsubscribeFullMinute(market)
                cls_Globals.LiveClient.SubscribeFullMinute(market)
                cls_Globals.LiveClient.UnsubscribeFullDay(market)
                cls_Globals.LiveClient.SubscribeFullDay(market)
            Next
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
    ''' <summary>
    ''' True only when the abbreviation is a key in htSubscribedMarkets, which FillSubscribedMarkets
    ''' sets. Before the first reset the table is empty, so every market is refused and both loaders
    ''' skip every row.
    ''' </summary>
    Function IsAuthorizedMarket(ByVal marketAbrv As String) As Boolean
        Try
            Return htSubscribedMarkets.ContainsKey(marketAbrv)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Replaces the whole market set with the DATA_SEP-separated list. Duplicates are kept once,
    ''' and each key maps to itself because only key membership is ever checked.
    ''' </summary>
    Private Sub FillSubscribedMarkets(ByVal markets As String)
        Try
            htSubscribedMarkets.Clear()
            Dim tokens() As String = Split(markets, clsData.DATA_SEP)
            For Each token As String In tokens
                If Not htSubscribedMarkets.ContainsKey(token) Then
                    htSubscribedMarkets.Add(token, token)
                End If

            Next
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

#End Region

#Region "Load Historical Data"

    ''' <summary>
    ''' Queues OnLoadHistoricalDataTrend on the thread pool and returns at once. Errors during the
    ''' download are logged there, not here.
    ''' </summary>
    Sub LoadHistoricalDataTrend()
        Try
            Dim callBack As New DelLoadHistoricalDataTrend(AddressOf OnLoadHistoricalDataTrend)
            callBack.BeginInvoke(Nothing, Nothing)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless the registry reports an Internet connection. Otherwise it downloads the
    ''' page named by TrendDataUrl and hands it to ProcessTrendData, the same parser that trend data
    ''' pushed over the socket uses.
    ''' </summary>
    Private Sub OnLoadHistoricalDataTrend()
        Try
            If cls_Globals.RegistryManger.InternetConnectionStatus <> clsData.INTERNET_CONNECTED Then
                Return
            End If
            Dim url As String = TrendDataUrl()
            Dim downloadManager As New cls_Download()
            Dim pageContent As String = downloadManager.GetPageContent(url)
            ProcessTrendData(pageContent)

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub


    ''' <summary>
    ''' The connectivity check runs here, before queuing, so no thread-pool work is started while
    ''' offline.
    ''' </summary>
    Sub LoadHistoricalDataLive()
        Try
            If cls_Globals.RegistryManger.InternetConnectionStatus <> clsData.INTERNET_CONNECTED Then
                Return
            End If
            Dim callBack1 As New DelLoadHistoricalDataLive(AddressOf OnLoadHistoricalDataLive)
            callBack1.BeginInvoke(Nothing, Nothing)


        Catch ex As Exception
            ErrorLog(ex)

        End Try

    End Sub

    ''' <summary>
    ''' For each authorized market it asks ChartCenter to pause orders and marks the database busy.
    ''' It then downloads and applies the market's live page until the page is complete, and finally
    ''' releases the database. hasNewData records whether any market finished with fresh data, which
    ''' decides whether MetaStock is updated at the end.
    ''' </summary>
    Private Sub OnLoadHistoricalDataLive()
        Dim hasNewData As Boolean = False
        Dim toBeRestarted As Boolean = False
        Try
            Dim dt As DataTable
            Dim row As DataRow
            Try

                ' stop sending orders to client
                m_client.SendMessage(clsData.COP_SendStopSendingOrders, "")
                ' Setting the busy flag stops the periodic save from running while the tables are
                ' being rewritten. The Finally block always sets it back.
                cls_Globals.RegistryManger.DataBaseStatus = clsData.DATABASE_BUSY ' to avoid periodical save

                Dim i As Integer
                m_CallerForm.Invoke(m_DelShowDownloadingLiveDataImage, True)
                dt = cls_Globals.DB_Manager.GetAllMarketsTimeTags()

                For Each row In dt.Rows
                    ' check if we are subscribing to this market
                    If Not IsAuthorizedMarket(row(clsData.COF_MARKET_ABRV)) Then
                        Continue For
                    End If
                    i = 0
                    ' Each market gets up to five attempts. An error or a corrupt page adds one
                    ' and waits 5 seconds. NeedMoreData resets the counter and downloads again at
                    ' once. InvalidMessage and DoneWithNewData leave the loop. Five failures in a
                    ' row, for example five corrupt pages, make the exception below.
                    While i < 5
                        Dim url As String = BuildUrl(row)
                        Dim down As New cls_Download
                        Dim HTMLPage As String = down.GetPageContent(url)

                        ' here we test the returned page
                        toBeRestarted = False
                        Select Case ProcessLiveData(HTMLPage)
                            Case ProcessLiveDataResult.ErrorOccured, ProcessLiveDataResult.CorruptedFile
                                toBeRestarted = True
                                i += 1
                                Thread.Sleep(5000)
                            Case ProcessLiveDataResult.InvalidMessage
                                i = 0
                                Exit While
                            Case ProcessLiveDataResult.NeedMoreData
                                i = 0
                            Case ProcessLiveDataResult.DoneWithNewData
                                i = 0
                                hasNewData = True
                                Exit While
                        End Select

                    End While
                    If i >= 5 Then
                        ' Thrown for the whole run, not just this market. The inner Catch logs it,
                        ' so the markets after this one are skipped, while the Finally block still
                        ' frees the database.
                        Throw New Exception("Bad download")
                    End If
                Next
                m_CallerForm.Invoke(m_DelShowDownloadingLiveDataImage, False)

                ' The Return still runs the Finally block, so ChartCenter is told the database is
                ' ready even though no continue-sending message is sent.
                If toBeRestarted Then
                    Return
                End If
                ' continue sending orders to client
                m_client.SendMessage(clsData.COP_SendContinueSendingOrders, "")
                ' MetaStock is refreshed only if some market returned DoneWithNewData and the
                ' registry setting allows it.
                If hasNewData AndAlso UpdateMetastock Then
                    cls_Globals.MetaStockManager.Update(False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                End If
            Catch ex As Exception
                ErrorLog(ex)
            End Try

        Finally
            ' Runs on every exit path, including the early Return and a thrown "Bad download", so
            ' the database is never left marked busy.
            cls_Globals.RegistryManger.DataBaseStatus = clsData.DATABASE_AVAILABLE
            m_client.SendMessage(clsData.COP_Database_Is_Ready, "")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the trend request as the loader path followed by a market list and extra fields. Each
    ''' authorized market adds its abbreviation, a dot, its time tag and a semicolon. For example,
    ''' markets A with tag 12 and B with tag 7 give "A.12;B.7;". Then follow the trimmed user name
    ''' and password, the trend version and the language, each wrapped in DATA_SEP with extra
    ''' separators between them. Any failure returns an empty string.
    ''' </summary>
    Private Function TrendDataUrl() As String
        Try
            Dim dt As DataTable
            dt = cls_Globals.DB_Manager.GetAllMarketsTimeTags()
            Dim row As DataRow
            Dim url As String = ""
            For Each row In dt.Rows
                ' check if we are subscribing to this market
                If Not IsAuthorizedMarket(row(clsData.COF_MARKET_ABRV)) Then
                    Continue For
                End If
                url = url & CStr(row(clsData.COF_MARKET_ABRV)) & "." & CStr(row(clsData.COF_TIME_TAG)) & ";"
            Next
            url = url & clsData.DATA_SEP & Trim(cls_Globals.RegistryManger.UserName) & clsData.DATA_SEP
            url = url & clsData.DATA_SEP & Trim(cls_Globals.RegistryManger.UserPassword) & clsData.DATA_SEP
            url &= clsData.DATA_SEP
            'trend version
            url = url & clsData.DATA_SEP & cls_Globals.DB_Manager.GetTickerChartTrendVersion() & clsData.DATA_SEP
            ' language
            url = url & clsData.DATA_SEP & cls_Globals.language & clsData.DATA_SEP
            url &= clsData.DATA_SEP

            url = cls_Globals.pathServerDataLoader & url
            Return url

        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Builds one market's live request: the request code, market abbreviation, ticker, time tag,
    ''' and the newest stored daily date written as yyyyMMddHHmmss. Rows whose interval is the
    ''' one-minute code add a second block with the newest one-minute date. Credentials, the live
    ''' version and the language follow. The loader address for the market, read from the registry's
    ''' hashtable, is placed in front. On error it returns an empty string.
    ''' </summary>
    Private Function BuildUrl(ByVal row As DataRow) As String
        Dim str As String = ""

        Try
            str = str & clsData.COP_Request_Company_Data & CStr(row(clsData.COF_MARKET_ABRV)) & clsData.DATA_SEP & CStr(row(clsData.COF_TICKER)) & clsData.DATA_SEP ' market, ticker
            str = str & CStr(row(clsData.COF_TIME_TAG)) & clsData.DATA_SEP & System.DateTime.FromOADate(cls_Globals.DB_Manager.GetDailyMaxDate(CStr(row(clsData.COF_MARKET_ID)))).ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture) & clsData.DATA_SEP

            If row(clsData.COF_INTERVAL) = clsData.COP_Company_1_MIN Then
                str = str & clsData.DATA_SEP & CStr(row(clsData.COF_TIME_TAG)) & clsData.DATA_SEP & System.DateTime.FromOADate(cls_Globals.DB_Manager.GetOneMinuteMaxDate(CStr(row(clsData.COF_MARKET_ID)))).ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture) & clsData.DATA_SEP
            End If
            ' append security
            str = str & clsData.DATA_SEP & Trim(cls_Globals.RegistryManger.UserName) & clsData.DATA_SEP
            str = str & clsData.DATA_SEP & Trim(cls_Globals.RegistryManger.UserPassword) & clsData.DATA_SEP
            'live version
            str = str & clsData.DATA_SEP & cls_Globals.DB_Manager.GetTickerChartLiveVersion() & clsData.DATA_SEP
            ' language
            str = str & clsData.DATA_SEP & cls_Globals.language & clsData.DATA_SEP

            ' The loader address is looked up by market abbreviation, so each market can be
            ' fetched from its own source.
            str = CStr(cls_Globals.RegistryManger.HistoricalPricesLoaderHashTable(row(clsData.COF_MARKET_ABRV)) & clsData.DATA_SEP & str)

            Return str
        Catch ex As Exception
            ErrorLog(ex)
            Return ""
        End Try

    End Function
#End Region

#Region "Parsing Data"
    ''' <summary>
    ''' The payload must split into exactly two DATA_SEP parts, or it is ignored. The second part is
    ''' a dictionary of comma-separated columns that line up by position, so index i in each column
    ''' describes the same ticker. The whole method holds the day-cache lock, so getData never reads
    ''' a list that is half updated.
    ''' </summary>
    Private Sub insertFullDayData(ByVal jsonData As String)
        SyncLock lockObjectFullDayData
            Try
                Dim tokens() As String = Split(jsonData, clsData.DATA_SEP)
                If tokens.Length <> 2 Then
                    Return
                End If
                Dim dataPacket As Dictionary(Of String, Object) = deserializeToDictionary(tokens(1))
                Dim tickers() As String = dataPacket(clsData.COF_TICKER).Split(",")
                Dim dates() As String = dataPacket(clsData.COF_TIME).Split(",")
                Dim opens() As String = dataPacket(clsData.COF_OPEN).Split(",")
                Dim highs() As String = dataPacket(clsData.COF_HIGH).Split(",")
                Dim lows() As String = dataPacket(clsData.COF_LOW).Split(",")

                Dim closes() As String = dataPacket(clsData.COF_CLOSE).Split(",")
                Dim volumes() As String = dataPacket(clsData.COF_VOLUME).Split(",")
                Dim values() As String = dataPacket(clsData.COF_VALUE).Split(",")


                For i As Integer = 0 To tickers.Length - 1
                    ' Empty ticker slots, such as the one left by a trailing comma, are skipped so
                    ' no empty cache key is created.
                    If tickers(i) = "" Then
                        Continue For
                    End If
                    ' A ticker seen for the first time gets a new SortedList. Later packets for
                    ' the same ticker add to that same list.
                    Dim hFullDetails As SortedList
                    If hFullDayData.ContainsKey(tickers(i)) Then
                        hFullDetails = hFullDayData(tickers(i))
                    Else
                        hFullDetails = New SortedList
                        hFullDayData.Add(tickers(i), hFullDetails)
                    End If

                    Dim fullDayDate As String = Convert.ToDateTime(dates(0), CultureInfo.InvariantCulture).ToOADate.ToString

                    ' A new time key creates a FullDataPacket. An existing key has its price
                    ' fields overwritten in place, so a repeated bar updates the stored values
                    ' instead of adding a duplicate. The cache keys are strings, so the list is
                    ' ordered by string comparison of the date text.
                    If Not hFullDetails.ContainsKey(fullDayDate) Then
                        Dim data As New FullDataPacket
                        data.Ticker = tickers(i)
                        data.DDate = fullDayDate
                        data.Open = opens(i)
                        data.High = highs(i)
                        data.Low = lows(i)
                        data.Close = closes(i)
                        data.Volume = volumes(i)
                        data.Value = values(i)

                        hFullDetails.Add(fullDayDate, data)

                    Else
                        Dim data As FullDataPacket = hFullDetails(fullDayDate)
                        data.Open = opens(i)
                        data.High = highs(i)
                        data.Low = lows(i)
                        data.Close = closes(i)
                        data.Volume = volumes(i)
                        data.Value = values(i)

                    End If
                    ' Each row is forwarded to MetaStock on its own, after the cache update, only
                    ' while the registry setting is on.
                    If Me.UpdateMetastock Then
                        cls_Globals.MetaStockManager.AddFullDayRecord(tickers(i), fullDayDate, opens(i), highs(i), lows(i), closes(i), volumes(i), values(i))
                    End If
                Next
            Catch ex As Exception
                ErrorLog(ex)
            End Try

        End SyncLock
    End Sub

    ''' <summary>
    ''' Same parsing as insertFullDayData, under the minute-cache lock. This packet also carries a
    ''' time-of-day column, so each bar is identified by date and time together.
    ''' </summary>
    Private Sub insertFullMinuteData(ByVal jsonData As String)
        SyncLock lockObjectFullMinuteData
            Try
                Dim tokens() As String = Split(jsonData, clsData.DATA_SEP)
                If tokens.Length <> 2 Then
                    Return
                End If
                Dim dataPacket As Dictionary(Of String, Object) = deserializeToDictionary(tokens(1))
                Dim tickers() As String = dataPacket(clsData.COF_TICKER).Split(",")
                Dim dates() As String = dataPacket(clsData.COF_TIME).Split(",")
                Dim timesOfDay() As String = dataPacket(clsData.COF_TIME_OF_DAY).Split(",")

                Dim opens() As String = dataPacket(clsData.COF_OPEN).Split(",")
                Dim highs() As String = dataPacket(clsData.COF_HIGH).Split(",")
                Dim lows() As String = dataPacket(clsData.COF_LOW).Split(",")

                Dim closes() As String = dataPacket(clsData.COF_CLOSE).Split(",")
                Dim volumes() As String = dataPacket(clsData.COF_VOLUME).Split(",")
                Dim values() As String = dataPacket(clsData.COF_VALUE).Split(",")


                For i As Integer = 0 To tickers.Length - 1
                    If tickers(i) = "" Then
                        Continue For
                    End If
                    Dim hFullDetails As SortedList
                    If hFullMinutesData.ContainsKey(tickers(i)) Then
                        hFullDetails = hFullMinutesData(tickers(i))
                    Else
                        hFullDetails = New SortedList
                        hFullMinutesData.Add(tickers(i), hFullDetails)
                    End If

                    ' Joins the row's date and time of day and converts the result to an OLE
                    ' Automation date string. The time part becomes the fraction of a day: 10:30
                    ' adds 10.5 / 24 = 0.4375 to the day number.
                    Dim fullMinuteDate As String = Convert.ToDateTime(dates(i) & " " & timesOfDay(i), CultureInfo.InvariantCulture).ToOADate.ToString

                    If Not hFullDetails.ContainsKey(fullMinuteDate) Then
                        Dim data As New FullDataPacket
                        data.Ticker = tickers(i)
                        data.DDate = fullMinuteDate
                        data.Open = opens(i)
                        data.High = highs(i)
                        data.Low = lows(i)
                        data.Close = closes(i)
                        data.Volume = volumes(i)
                        data.Value = values(i)

                        hFullDetails.Add(fullMinuteDate, data)

                    Else
                        Dim data As FullDataPacket = hFullDetails(fullMinuteDate)
                        data.Open = opens(i)
                        data.High = highs(i)
                        data.Low = lows(i)
                        data.Close = closes(i)
                        data.Volume = volumes(i)
                        data.Value = values(i)

                    End If
                    If Me.UpdateMetastock Then
                        cls_Globals.MetaStockManager.AddFullMinuteRecord(tickers(i), fullMinuteDate, opens(i), highs(i), lows(i), closes(i), volumes(i), values(i))
                    End If
                Next
            Catch ex As Exception
                ErrorLog(ex)
            End Try

        End SyncLock
    End Sub

    ''' <summary>
    ''' Only hands the raw payload to the form's real-time delegate. Invoke blocks the receiving
    ''' thread until the form has handled it.
    ''' </summary>
    Private Sub processRealTimeData(ByVal jsonData As String)
        Try
            m_CallerForm.Invoke(Me.m_DelPushRealTimeData, jsonData)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "Chart Center Responses"
    ''' <summary>
    ''' Returns the cached bars for a company. Daily, weekly, monthly and quarterly read the day
    ''' cache; every other interval reads the minute cache. A hit returns the cache's own SortedList
    ''' rather than a copy, so later pushes change what the caller holds. A miss, or any error,
    ''' returns a new empty list.
    ''' </summary>
    Public Function getData(ByVal companyID As String, ByVal companyInterval As ChartControl.cls_Globals.EnumIntervals) As SortedList
        Try
            ' The key is ticker, DATA_SEP, market, as built by getCompanyFullName. An unknown
            ' company gives an empty key, which finds nothing.
            Dim fullName As String = getCompanyFullName(companyID)
            Dim marketMinute As String = "full min"
            If companyInterval = ChartControl.cls_Globals.EnumIntervals.Daily _
            OrElse companyInterval = ChartControl.cls_Globals.EnumIntervals.weekly _
            OrElse companyInterval = ChartControl.cls_Globals.EnumIntervals.monthly _
            OrElse companyInterval = ChartControl.cls_Globals.EnumIntervals.quarterly Then
                marketMinute = "full day"
            End If
            If marketMinute = "full day" Then
                SyncLock lockObjectFullDayData
                    Try
                        If hFullDayData.ContainsKey(fullName) Then
                            Return hFullDayData(fullName)
                        Else
                            Return New SortedList
                        End If
                    Catch ex As Exception
                    End Try
                End SyncLock

            Else
                SyncLock lockObjectFullMinuteData
                    Try
                        If hFullMinutesData.ContainsKey(fullName) Then
                            Return hFullMinutesData(fullName)
                        Else
                            Return New SortedList
                        End If
                    Catch ex As Exception
                    End Try
                End SyncLock
            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try

        Return New SortedList
    End Function
#End Region

#Region "ChartCenter Requests"

    ''' <summary>
    ''' Answers a ChartCenter request for stored history and always replies with the request ID,
    ''' either with data or with an empty payload through NoDate. Interval or period text that
    ''' matches no Case leaves that enum at its default value. "2YW" maps to TwoYears, and "ALLM",
    ''' "Max" and "MAX" map to All.
    ''' </summary>
    Private Sub sendHistoricalData(ByVal ID As Integer, ByVal symbol As String, ByVal interval As String, ByVal period As String)
        Try
            Dim newInterval As ChartControl.cls_Globals.EnumIntervals
            Select Case interval
                Case "1min"
                    newInterval = ChartControl.cls_Globals.EnumIntervals.OneMinute
                Case "5min"
                    newInterval = ChartControl.cls_Globals.EnumIntervals.FiveMinutes
                Case "10min"
                    newInterval = ChartControl.cls_Globals.EnumIntervals.TenMinutes
                Case "15min"
                    newInterval = ChartControl.cls_Globals.EnumIntervals.FifteenMinutes
                Case "30min"
                    newInterval = ChartControl.cls_Globals.EnumIntervals.HalfHour
                Case "60min"
                    newInterval = ChartControl.cls_Globals.EnumIntervals.hourly
                Case "daily"
                    newInterval = ChartControl.cls_Globals.EnumIntervals.Daily
                Case "weekly"
                    newInterval = ChartControl.cls_Globals.EnumIntervals.weekly
                Case "monthly"
                    newInterval = ChartControl.cls_Globals.EnumIntervals.monthly
                Case "quarterly"
                    newInterval = ChartControl.cls_Globals.EnumIntervals.quarterly
            End Select

            Dim newPeriod As ChartControl.cls_Globals.EnumPeriods
            Select Case period
                Case "1D"
                    newPeriod = ChartControl.cls_Globals.EnumPeriods.OneDay
                Case "3D"
                    newPeriod = ChartControl.cls_Globals.EnumPeriods.ThreeDays
                Case "1W"
                    newPeriod = ChartControl.cls_Globals.EnumPeriods.OneWeek
                Case "1M"
                    newPeriod = ChartControl.cls_Globals.EnumPeriods.OneMonth
                Case "3M"
                    newPeriod = ChartControl.cls_Globals.EnumPeriods.ThreeMonths
                Case "6M"
                    newPeriod = ChartControl.cls_Globals.EnumPeriods.SixMonths
                Case "1Y"
                    newPeriod = ChartControl.cls_Globals.EnumPeriods.OneYear
                Case "2Y"
                    newPeriod = ChartControl.cls_Globals.EnumPeriods.TwoYears
                Case "2YW"
                    newPeriod = ChartControl.cls_Globals.EnumPeriods.TwoYears
                Case "3Y"
                    newPeriod = ChartControl.cls_Globals.EnumPeriods.ThreeYears
                Case "5Y"
                    newPeriod = ChartControl.cls_Globals.EnumPeriods.FiveYears
                Case "ALLM"
                    newPeriod = ChartControl.cls_Globals.EnumPeriods.All
                Case "ALL"
                    newPeriod = ChartControl.cls_Globals.EnumPeriods.ALL
                Case "Max"
                    newPeriod = ChartControl.cls_Globals.EnumPeriods.All
                Case "MAX"
                    newPeriod = ChartControl.cls_Globals.EnumPeriods.All
                Case "YTD"
                    newPeriod = ChartControl.cls_Globals.EnumPeriods.YTD
            End Select


            ' get id from symbols
            Dim tokens() As String = symbol.Split(".")
            If tokens.Length <> 2 Then
                GoTo NoDate
            End If
            Dim drs() As DataRow = cls_Globals.DB_Manager.CompanyInfoByTicker(tokens(0), tokens(1))
            If drs Is Nothing Then
                GoTo NoDate
            End If

            If drs.Length < 1 Then
                GoTo NoDate
            End If

            Dim companyID As String = drs(0)(clsData.COF_ID)
            ' The result is read as parallel series. Rows 0 to 4 hold the five numeric values for
            ' each bar, and row 5 holds the bar time as an OLE Automation date.
            Dim data()() As Double = cls_Globals.DB_Manager.GetCompanyData(companyID, newPeriod, newInterval, True, Nothing)
            Dim sb As New StringBuilder
            Dim i As Integer
            ' Each bar becomes five comma-separated numbers plus the time as yyyyMMdd HHmmss,
            ' ending in a semicolon. For example, values 1, 2, 3, 4, 5 give "1,2,3,4,5," followed
            ' by the time stamp and ";".
            For i = 0 To data(0).Length - 1
                sb.Append(data(0)(i)).Append(",")
                sb.Append(data(1)(i)).Append(",")
                sb.Append(data(2)(i)).Append(",")
                sb.Append(data(3)(i)).Append(",")
                sb.Append(data(4)(i)).Append(",")
                sb.Append(System.DateTime.FromOADate(data(5)(i)).ToString("yyyyMMdd HHmmss", CultureInfo.InvariantCulture)).Append(";")

            Next
            m_client.SendMessage(clsData.COP_SEND_HISTORICAL_DATA, CStr(ID), symbol, sb.ToString)
        Catch ex As Exception
            ErrorLog(ex)
            ' After an error the requester still gets the empty reply, so it is not left waiting
            ' for this ID.
            GoTo NoDate
        End Try

        ' Stops here after a successful send, so the empty reply under NoDate is not sent as well.
        Return

NoDate:
        m_client.SendMessage(clsData.COP_SEND_HISTORICAL_DATA, CStr(ID), symbol, "")

    End Sub
    ''' <summary>
    ''' Parses a trend page, from the socket or from a download, and writes its sections to the
    ''' database. syncObject is shared with ProcessLiveData, so a trend write and a live write never
    ''' run at the same time. Input that matches neither header form is dropped without any change.
    ''' </summary>
    Private Sub ProcessTrendData(ByVal socketLog As String)
        SyncLock syncObject
            Try

                Dim hasChangedStatus As Boolean = False
                Dim timeTags As New ArrayList
                Dim companyIds As New ArrayList
                Dim realTimeEntries As New ArrayList
                Dim oneMinuteEntries As New ArrayList
                Application.DoEvents()

                Dim result As String = ""
                Dim matches As MatchCollection
                Dim i As Integer
                Dim matche As Match

                Dim headerFromTC As String = String.Empty
                Dim encryptedFromTC As String = String.Empty
                Dim timeTagsFromTC As String = String.Empty
                Dim reservedFromTC1 As String = String.Empty
                Dim categoryFromTC As String = String.Empty
                Dim companyFromTC As String = String.Empty
                Dim splitFromTC As String = String.Empty
                Dim reservedFromTC2 As String = String.Empty
                Dim dataFromTC As String = String.Empty
                Dim intradayFromTC As String = String.Empty
                Dim marketAnnFromTC As String = String.Empty
                Dim company1minFromTC As String = String.Empty
                Dim companyIdsFromTC As String = String.Empty
                Dim companyRealTimeFromTC As String = String.Empty
                Dim strategiesFromTC As String = String.Empty
                Dim subscriptionExpiryFromTC As String = String.Empty
                Dim intraday1minFromTC As String = String.Empty

                ' The header is checked from character 20. A plain "getfile" page keeps only its
                ' 17-character header and the text up to the last pipe. A "getfilezipped" page
                ' that contains "#" is cut into its sections. Anything else clears the input,
                ' which makes the method return below.
                If Mid(socketLog, 20, 7) = "getfile" AndAlso Mid(socketLog, 20, 13) <> "getfilezipped" Then
                    headerFromTC = Mid(socketLog, 1, 17)
                    strategiesFromTC = Mid(socketLog, 29, socketLog.LastIndexOf("|") - 2)
                Else
                    If Mid(socketLog, 20, 13) = "getfilezipped" Then
                        If socketLog.IndexOf("#") <> -1 Then
                            Dim index As Integer = -1
                            index = 1
                            headerFromTC = Mid(socketLog, index, 17)
                            ' Each section is cut with Mid between a running index and the next
                            ' fixed marker found by IndexOf. The index then advances by the
                            ' section's length plus that marker's fixed width. Every section
                            ' depends on the ones before it, so changing any marker or width moves
                            ' all the sections that follow.
                            index = headerFromTC.Length + 2 + 13 + 2 + 1
                            encryptedFromTC = Mid(socketLog, index, socketLog.IndexOf("ie#:001|") - index + 1)
                            cls_Globals.isDataEncrypted = encryptedFromTC
                            index += encryptedFromTC.Length + 5 + 8
                            timeTagsFromTC = Mid(socketLog, index, socketLog.IndexOf("un#:") - index + 1)
                            index += timeTagsFromTC.Length + 5 + 8 + 1
                            reservedFromTC1 = Mid(socketLog, index + 1, socketLog.IndexOf("kn#:003|") - index + 2)
                            index += reservedFromTC1.Length + 5 + 10
                            categoryFromTC = Mid(socketLog, index + 1, socketLog.IndexOf("cn#:008|") - index + 2)
                            index += categoryFromTC.Length + 5 + 9
                            companyFromTC = Mid(socketLog, index + 1, socketLog.IndexOf("id#:002|") - index + 2)
                            index += companyFromTC.Length + 5 + 7
                            splitFromTC = Mid(socketLog, index + 1, socketLog.IndexOf("ur#:002|") - index + 2)
                            index += splitFromTC.Length + 5 + 7
                            reservedFromTC2 = Mid(socketLog, index + 1, socketLog.IndexOf("ct#:002|") - index + 2)
                            index += reservedFromTC2.Length + 5 + 7 + 5
                            dataFromTC = Mid(socketLog, index + 1, socketLog.IndexOf("wa#:005|") - index + 2)
                            ' The data section is taken in two pieces that end at two different
                            ' markers, and the second piece is appended to the first.
                            dataFromTC &= Mid(socketLog, index + dataFromTC.Length + 8 + 1, socketLog.IndexOf("aa#:005|") - (index + dataFromTC.Length + 8) + 2)
                            index += dataFromTC.Length + 8 + 5 + 10
                            intradayFromTC = Mid(socketLog, index + 1, socketLog.IndexOf("ak#:006|") - index + 2)
                            index += intradayFromTC.Length + 5 + 11 + 4
                            intraday1minFromTC = Mid(socketLog, index + 1, socketLog.IndexOf("da#:006|") - index + 2)
                            index += intraday1minFromTC.Length + 5 + 11 + 1
                            marketAnnFromTC = Mid(socketLog, index + 1, socketLog.IndexOf("et#:006|") - index + 2)
                            index += marketAnnFromTC.Length + 5 + 20
                            subscriptionExpiryFromTC = Mid(socketLog, index + 1, socketLog.IndexOf("iu#:005|") - index + 2)
                            index += subscriptionExpiryFromTC.Length + 5 + 9
                            company1minFromTC = Mid(socketLog, index + 1, socketLog.IndexOf("en#:005|") - index + 2)
                            index += company1minFromTC.Length + 5 + 9
                            companyIdsFromTC = Mid(socketLog, index + 1, socketLog.IndexOf("pu#:003|") - index + 2)
                            index += companyIdsFromTC.Length + 5 + 5
                            companyRealTimeFromTC = Mid(socketLog, index + 1, socketLog.IndexOf("te#:003|") - index + 2)
                        Else
                            socketLog = ""
                        End If
                    Else
                        socketLog = ""
                    End If
                End If
                If socketLog = "" Then
                    Return
                End If


                ' The second pipe field of the header is compared with a fixed text. Any
                ' difference sets hasChangedStatus, which makes the stored time tags update at the
                ' end.
                If "cmtrendv=" <> headerFromTC.Split("|")(1).Trim() Then ' check if different version
                    hasChangedStatus = True
                End If

                ' The sections are written to the database in this order, and each insert method
                ' gets its section's raw text.
                cls_Globals.DB_Manager.InsertCategory(categoryFromTC)
                cls_Globals.DB_Manager.InsertCompany(companyFromTC)
                cls_Globals.DB_Manager.InsertSplit(splitFromTC)
                cls_Globals.DB_Manager.InsertData(Trim(dataFromTC))
                cls_Globals.DB_Manager.InsertIntradayData(Trim(intradayFromTC))
                cls_Globals.DB_Manager.InsertIntraday1minData(Trim(intraday1minFromTC))
                cls_Globals.DB_Manager.InsertSubscriptionExpiry(Trim(subscriptionExpiryFromTC))
                cls_Globals.DB_Manager.InsertMarketAnn(Trim(marketAnnFromTC))

                ' strategies
                result = ""
                ' The first non-empty match here returns from the method. In that case the
                ' time-tag, company and one-minute lists below are never built and the time tags
                ' are not updated.
                matches = Regex.Matches(Trim(strategiesFromTC).ToString, "&lt;li&gt")
                For i = 0 To matches.Count - 1
                    matche = matches(i)
                    result = matche.Value.Trim

                    If result = "" Then
                        Continue For
                    End If
                    Return
                Next
                ' time tags
                matches = Regex.Matches(Trim(timeTagsFromTC).ToString, ";&gt")
                For i = 0 To matches.Count - 1
                    matche = matches(i)
                    result = matche.Value.Trim

                    If result <> "" Then

                        timeTags.Add(result)
                    Else
                        Continue For
                    End If
                Next

                matches = Regex.Matches(Trim(companyIdsFromTC).ToString, ":&gt;")
                For i = 0 To matches.Count - 1
                    matche = matches(i)
                    result = matche.Value.Trim

                    If result <> "" Then

                        companyIds.Add(result)
                    Else
                        Continue For
                    End If
                Next

                matches = Regex.Matches(Trim(companyRealTimeFromTC).ToString, "|&gt;")
                For i = 0 To matches.Count - 1
                    matche = matches(i)
                    result = matche.Value.Trim

                    If result <> "" Then

                        realTimeEntries.Add(result)
                    Else
                        Continue For
                    End If
                Next

                matches = Regex.Matches(Trim(company1minFromTC).ToString, "|~&gt")
                For i = 0 To matches.Count - 1
                    matche = matches(i)
                    result = matche.Value.Trim()

                    If result <> "" Then

                        oneMinuteEntries.Add(result)
                    Else
                        Continue For
                    End If
                Next

                ' The collected time tags are passed as a string array, and only when the header
                ' check above found a difference.
                If hasChangedStatus Then
                    cls_Globals.DB_Manager.UpdataTimeTag(CType(timeTags.ToArray(GetType(String)), String()))
                End If

            Catch ex As Exception
                ErrorLog(ex)
            End Try

        End SyncLock
    End Sub
    ''' <summary>
    ''' Parses one downloaded live page for a market and writes it to the database under the same
    ''' lock as ProcessTrendData. The result tells OnLoadHistoricalDataLive whether to retry,
    ''' download again or move on.
    ''' </summary>
    Private Function ProcessLiveData(ByVal socketLog As String) As ProcessLiveDataResult
        SyncLock syncObject
            Try

                Dim retTokens() As String
                Dim encryptedFromLive As String = ""
                Dim dataFromLive As String = ""
                Dim deleteFromLive As String = ""
                Dim scriptFromLive As String = ""
                Dim oneMinuteDataFromLive As String = ""
                Dim sCurDate As String = ""
                Dim lCurDate As Double


                ' A page whose first seven characters are "getfile" counts as an error reply. Its
                ' text after the prefix is sent to ChartCenter, and the market is abandoned as
                ' InvalidMessage.
                If Mid(socketLog, 1, 7) = "getfile" Then

                    Dim errorMsg As String = Mid(socketLog, 7, socketLog.LastIndexOf("|") - 2)
                    Me.m_client.SendMessage(clsData.COP_SendChartCenterFileError, "", errorMsg)
                    Return ProcessLiveDataResult.InvalidMessage

                Else
                    If Mid(socketLog, 1, 13) = "getfilezipped" Then
                        If socketLog.IndexOf("#") <> -1 Then
                            Dim length As Integer = -1
                            Dim index As Integer = 0
                            length = 15
                            ' Each field starts at the running length plus one and runs up to the
                            ' next delimiter. With "#" at zero-based position 20, index is 20 - 15
                            ' = 5, so Mid takes the five characters at positions 16 to 20, which
                            ' end just before "#". A delimiter that is missing gives a negative
                            ' index, which is clamped to 0 and so yields an empty field.
                            index = socketLog.IndexOf("#") - length
                            If index < 0 Then
                                index = 0
                            End If
                            encryptedFromLive = Mid(socketLog, length + 1, index)
                            cls_Globals.isDataEncrypted = encryptedFromLive
                            ' After each field, the length moves past its text plus the fixed
                            ' label width that follows it. Two more characters are added only when
                            ' the field was not empty, so an empty field is assumed to leave out
                            ' those two characters.
                            length += encryptedFromLive.Length + 2 + 3 + 2 + 11 + 2
                            index = socketLog.IndexOf("$") - length
                            If index < 0 Then
                                index = 0
                            End If
                            scriptFromLive = Mid(socketLog, length + 1, index)
                            length += scriptFromLive.Length + 3 + 2 + 7 + 2
                            If scriptFromLive.Length <> 0 Then
                                length += 2
                            End If
                            index = socketLog.IndexOf("^") - length
                            If index < 0 Then
                                index = 0
                            End If
                            deleteFromLive = Mid(socketLog, length + 1, index)
                            length += deleteFromLive.Length + 3 + 2 + 5 + 2
                            If deleteFromLive.Length <> 0 Then
                                length += 2
                            End If
                            index = socketLog.IndexOf("&") - length
                            If index < 0 Then
                                index = 0
                            End If

                            dataFromLive = Mid(socketLog, length + 1, index)
                            length += dataFromLive.Length + 3 + 2 + 13 + 2
                            If dataFromLive.Length <> 0 Then
                                length += 2
                            End If
                            index = socketLog.IndexOf("@") - length
                            If index < 0 Then
                                index = 0
                            End If

                            oneMinuteDataFromLive = Mid(socketLog, length + 1, index)
                            length += oneMinuteDataFromLive.Length + 3 + 2 + 16 + 2
                            If oneMinuteDataFromLive.Length <> 0 Then
                                length += 2
                            End If
                            index = socketLog.IndexOf("%") - length
                            If index < 0 Then
                                index = 0
                            End If

                            sCurDate = Mid(socketLog, length + 1, index)

                        Else
                            socketLog = ""
                        End If
                    Else
                        socketLog = ""
                    End If
                End If
                ' data recieved is corrupted
                If socketLog = "" Then
                    Return ProcessLiveDataResult.CorruptedFile

                End If

                ' insert new data
                cls_Globals.DB_Manager.InsertScript(Trim(scriptFromLive))
                cls_Globals.DB_Manager.DeleteData(Trim(deleteFromLive))


                ' Comparing a String with Nothing in VB treats Nothing as an empty string, so
                ' these inserts run only when the trimmed section has text.
                If Trim(dataFromLive) <> Nothing Then
                    cls_Globals.DB_Manager.InsertData(Trim(dataFromLive))

                End If
                If Trim(oneMinuteDataFromLive) <> Nothing Then
                    cls_Globals.DB_Manager.InsertIntraday1minData(Trim(oneMinuteDataFromLive))
                End If

                ' The trailer is expected to hold a market abbreviation and a yyyyMMddHHmmss
                ' stamp. A stamp later than the stored daily maximum means the page did not bring
                ' the data up to date, so NeedMoreData makes the caller download again. A trailer
                ' that does not split into two parts is treated as complete.
                retTokens = Split(sCurDate, cls_Globals.DATA_SEP)
                If retTokens.Length = 2 Then
                    Dim marketAbrv As String = retTokens(0)
                    ' check if history data was sent

                    lCurDate = DateTime.ParseExact(retTokens(1), "yyyyMMddHHmmss", CultureInfo.InvariantCulture).ToOADate()
                    If lCurDate > cls_Globals.DB_Manager.GetDailyMaxDate(retTokens(0)) Then
                        Return ProcessLiveDataResult.NeedMoreData
                    End If

                End If

                Return ProcessLiveDataResult.DoneWithNewData

            Catch ex As Exception
                ' Any exception while parsing or inserting falls through to ErrorOccured, which
                ' counts as a failed attempt in the caller's retry loop.
                ErrorLog(ex)
            End Try
            ' many problems loading this file
            Return ProcessLiveDataResult.ErrorOccured

        End SyncLock
    End Function


    ''' <summary>
    ''' Sends ChartCenter the close command with empty payloads. The connection is not closed here;
    ''' disconnect does that.
    ''' </summary>
    Sub CloseApp()
        Try
            m_client.SendMessage(clsData.COP_Close_ChartCenter, "", "")
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

End Class
