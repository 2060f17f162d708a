Imports System.Threading
Imports System.IO
Imports System.IO.Compression
Imports System.Text.RegularExpressions
Imports System.Management

Imports RalreVel.TickerForm

''' <summary>
''' Downloads a market data file over HTTP, splits it into sections, writes the sections to the
''' local database on a worker thread, and reports status, progress, errors and results back through
''' caller-supplied delegates. Every delegate is called with m_CallerForm.Invoke, so the caller form
''' needs a live window handle whenever one of them fires.
''' </summary>
Public Class cls_DataLoader

    ''' <summary>
    ''' Stores the callbacks and the form used to invoke them, then creates the cls_Download
    ''' instance whose events drive the rest of the class. A failure here is only logged, so a
    ''' half-built instance can reach the other methods.
    ''' </summary>
    Public Sub New(ByRef l_Caller As Form, _
                   ByVal l_StatusChangedDelegate As StatusChangedDelegate, _
                   ByVal l_RequestCancelledDelegate As RequestCancelledDelegate, _
                   ByVal l_ErrorOccuredDelegate As ErrorOccuredDelegate, _
                   ByVal l_DownloadingProgressDelegate As DownloadingProgressDelegate, _
                   ByVal l_ProcessingProgressDelegate As ProcessingProgressDelegate, _
                   ByVal l_CompletedProgressDelegate As CompletedProgressDelegate, _
                   ByVal l_InvalidMessagesDelegate As InvalidMessagesDelegate)
        Try
            m_CallerForm = l_Caller
            m_StatusChangedDelegate = l_StatusChangedDelegate
            m_RequestCancelledDelegate = l_RequestCancelledDelegate
            m_ErrorOccuredDelegate = l_ErrorOccuredDelegate
            m_DownloadingProgressDelegate = l_DownloadingProgressDelegate
            m_ProcessingProgressDelegate = l_ProcessingProgressDelegate
            m_CompletedProgressDelegate = l_CompletedProgressDelegate
            m_InvalidMessagesDelegate = l_InvalidMessagesDelegate
            ' Assigning the WithEvents field is what attaches the Handles _HttpRequest.* methods
            ' below; until this line runs, no download event reaches this class.
            _HttpRequest = New cls_Download
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The single downloader used both for the main data file and for note files, so all of its
    ''' events, whichever download raised them, land in the same handlers.
    ''' </summary>
    Private WithEvents _HttpRequest As cls_Download

    Private m_CallerForm As Form

    Public Delegate Sub StatusChangedDelegate(ByVal statusText As String)
    Private m_StatusChangedDelegate As StatusChangedDelegate

    Public Delegate Sub RequestCancelledDelegate()
    Private m_RequestCancelledDelegate As RequestCancelledDelegate

    Public Delegate Sub ErrorOccuredDelegate(ByVal errorText As String)
    Private m_ErrorOccuredDelegate As ErrorOccuredDelegate

    Public Delegate Sub DownloadingProgressDelegate(ByVal downloadingPercent As Integer, ByVal porcessedSize As Integer, ByVal fileSize As Integer)
    Private m_DownloadingProgressDelegate As DownloadingProgressDelegate

    Public Delegate Sub ProcessingProgressDelegate(ByVal processingPercent As Integer)
    Private m_ProcessingProgressDelegate As ProcessingProgressDelegate

    ''' <summary>
    ''' At completion the three lists are filled from the purchases, news and market-announcement
    ''' sections, in that order; on the "no updates" path they are passed empty.
    ''' </summary>
    Public Delegate Sub CompletedProgressDelegate(ByVal completedMessage As String, ByRef arrMessages As System.Collections.ArrayList, ByRef arrSqls As System.Collections.ArrayList, ByRef arrCommands As System.Collections.ArrayList)
    Private m_CompletedProgressDelegate As CompletedProgressDelegate

    ''' <summary>
    ''' Receives one line of text from the logos section; once it is called, ProcessData stops
    ''' without writing time tags or signalling completion.
    ''' </summary>
    Public Delegate Sub InvalidMessagesDelegate(ByVal sMessage As String)
    Private m_InvalidMessagesDelegate As InvalidMessagesDelegate

    ''' <summary>
    ''' Divisor for every processing-progress report; ProcessData sets it to 10 before the first
    ''' report, so step n reports n*10 percent.
    ''' </summary>
    Private sizeSocketLog As Integer = 0
    Private sizeProcessedData As Integer = 19

    Private percentDownloaded As Integer = 0
    ''' <summary>
    ''' Set only by the downloader's ErrorOccured and RequestCancelled events, and never cleared in
    ''' this class, so once True it stays True for the life of this instance.
    ''' </summary>
    Private httpErrorOccured As Boolean = False
    Private httpRequestCancelled As Boolean = False

    ''' <summary>
    ''' Only forwards the request; the flag that ProcessData polls is set later, when the downloader
    ''' raises RequestCancelled.
    ''' </summary>
    Public Sub CancelRequest()
        Try
            _HttpRequest.CancelRequest()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the main download to pathDataDownloadedFile; the work continues asynchronously in
    ''' _Completed, and from there in ProcessData. If BuildUrl fails it returns an empty string, and
    ''' that is what is passed on as the URL.
    ''' </summary>
    Public Sub DownloadSocketFile(Optional ByVal reset_machine As Boolean = False)
        Try
            _HttpRequest.DownloadFile(BuildUrl(reset_machine), cls_Globals.pathDataDownloadedFile, True)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the request as pathServerDataLoader followed by a market list and query parameters.
    ''' The market list comes from the database's time tags and the current registry settings, so
    ''' the same call can produce different URLs after those change.
    ''' </summary>
    Private Function BuildUrl(Optional ByVal reset_machine As Boolean = False) As String

        Try

            Dim fullUserProduct As String = ""
            Dim rows As DataTable
            rows = cls_Globals.DB_Manager.GetAllMarketsTimeTags

            ' For each market row, two entries are always added: "id,last,0_" and "id,last_". A
            ' third is added only when intraday updates are on. For example, with market 5, last
            ' update T, 1-minute updates on and temp_has_one_minute = "True", the row adds
            ' "5,T,0_5,T_5,T,1_".
            For Each dataRow As DataRow In rows.Rows
                fullUserProduct &= dataRow("temp_market_id") & "," & dataRow("temp_last_daily_update") & "," & "0" & "_"
                fullUserProduct &= dataRow("temp_market_id") & "," & dataRow("temp_last_daily_update") & "_"
                ' 1-minute mode takes precedence over 15-minute mode. In 1-minute mode the column
                ' must read exactly "True" (flag 1) or "False" (flag 2), and any other value adds
                ' nothing. In 15-minute mode only markets with "True" get flag 3.
                If cls_Globals.RegistryManger.UpdateIntradayData Then
                    If cls_Globals.RegistryManger.Update1minData Then
                        If dataRow("temp_has_one_minute") = "True" Then
                            fullUserProduct &= dataRow("temp_market_id") & "," & dataRow("temp_last_daily_update") & "," & "1" & "_"
                        ElseIf dataRow("temp_has_one_minute") = "False" Then
                            fullUserProduct &= dataRow("temp_market_id") & "," & dataRow("temp_last_daily_update") & "," & "2" & "_"
                        End If
                    ElseIf cls_Globals.RegistryManger.Update15minData Then
                        If dataRow("temp_has_one_minute") = "True" Then
                            fullUserProduct &= dataRow("temp_market_id") & "," & dataRow("temp_last_daily_update") & "," & "3" & "_"
                        End If
                    End If
                End If
            Next

            ' Parameters are appended in a fixed order: username, password, machid, version,
            ' optional reset_machine, language. The user name and password are trimmed; the other
            ' values are inserted as returned.
            fullUserProduct += "&username=" + Trim(cls_Globals.RegistryManger.UserName)
            fullUserProduct += "&userpassword=" + Trim(cls_Globals.RegistryManger.UserPassword)
            fullUserProduct += "&macid=" + cls_Globals.DB_Manager.GetMachineSerialNumber()
            fullUserProduct += "&version=" + cls_Globals.DB_Manager.GetTickerChartTrendVersion()
            ' "&reset_machine=y" is added only when the caller passes True; otherwise the
            ' parameter is left out entirely.
            If reset_machine Then
                fullUserProduct += "&reset_machine=" + "y"
            End If
            fullUserProduct += "&language=" + cls_Globals.language
            fullUserProduct = cls_Globals.pathServerDataLoader + fullUserProduct

            Return fullUserProduct

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

        ' Reached only after an exception has been logged, so callers receive an empty string
        ' rather than a partial URL.
        Return ""

    End Function

    ''' <summary>
    ''' Runs on the worker thread started by _Completed. It reads the downloaded file, checks the
    ''' header at fixed positions, cuts the body into sections between text markers, writes the
    ''' sections to the database in a fixed order with progress after each step, collects several
    ''' sections into line lists, updates time tags, and reports completion. Every failure,
    ''' including cancellation, ends in the Catch, which sends a single error message.
    ''' </summary>
    Private Sub ProcessData()

        ' This check sits outside the Try, so after a download error the method returns without
        ' sending any message; _Completed has already reported that error.
        If httpErrorOccured Then Exit Sub

        Try
            If httpRequestCancelled Then Exit Sub

            ' Invoke blocks this worker thread until the form has run the delegate on its own
            ' thread, so status updates stay in order with the work.
            m_CallerForm.Invoke(m_StatusChangedDelegate, New Object() {cls_TextTranslation.ArabizingFormText("جاري قراءة البيانات", 31)})

            Dim socket_msg = ""
            Dim reload_needed = False

            Dim arrMarkets = New Collections.ArrayList
            Dim arrCompanies = New Collections.ArrayList
            Dim arrCategory = New Collections.ArrayList
            Dim arrNotes = New Collections.ArrayList

            ' A missing file leaves socket_msg empty. Mid then returns "" for both header checks,
            ' so control reaches the Else branch and the "no server" error message.
            If File.Exists(cls_Globals.pathDataDownloadedFile) Then
                socket_msg = File.ReadAllText(cls_Globals.pathDataDownloadedFile, System.Text.Encoding.UTF8)
            End If


            ' Each of these checks turns a cancellation into an exception. The Catch recognises it
            ' by the flag, not by the message text, and replaces the error text with the
            ' cancellation text.
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '1
            System.Windows.Forms.Application.DoEvents()
            '***** '***** '***** '***** '***** '***** '***** '***** '***** '***** '***** '***** '***** '***** 

            If cls_Globals.deleteSocketLogFile Then
                ' The file is deleted before parsing, and only when deleteSocketLogFile is set;
                ' the text already in socket_msg is all that is used afterwards.
                File.Delete(cls_Globals.pathDataDownloadedFile)
            End If

            'socket_msg:*******************************************************************************
            Dim sm_TimeTagsData = ""
            Dim sm_isDataEncrypted = ""
            Dim sm_SubscriptionInfo = ""
            Dim sm_Markets = ""
            Dim sm_Companies = ""
            Dim sm_Indices = ""
            Dim sm_Currencies = ""
            Dim sm_Categories = ""
            Dim sm_Splits = ""
            Dim sm_IntradayTime = ""
            Dim sm_Intraday_Data = ""
            Dim sm_MarketAnn = ""
            Dim sm_Purchases = ""
            Dim sm_News = ""
            Dim sm_Logos = ""
            Dim sm_Subs_Expy_Date = ""
            Dim sm_Data = ""
            Dim sm_invalidMsg = ""
            ' Mid is 1-based, so this tests characters 20 to 27. With this header, only the
            ' 17-character time-tag prefix and the logos text are taken, and every other section
            ' stays "". The database inserts below therefore receive empty text, and the logos
            ' loop then sends its first non-empty line to InvalidMessagesDelegate and stops.
            If Mid(socket_msg, 20, 8) = "cf#:020|" Then

                sm_TimeTagsData = Mid(socket_msg, 1, 17)
                ' Starts at character 29, just past the 28-character header. The length is
                ' LastIndexOf("cf#:022|") minus 2; if that marker is absent, the length is
                ' negative, Mid throws, and the Catch reports the generic error.
                sm_Logos = Mid(socket_msg, 29, socket_msg.LastIndexOf("cf#:022|") - 2)
                If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '2

            ElseIf Mid(socket_msg, 20, 12) = "tt(ms)::020|" AndAlso socket_msg.IndexOf("cf#:022") <> -1 Then

                ' ii tracks the 1-based read position inside socket_msg. Each section below is cut
                ' relative to it and then advanced past that section plus a fixed marker length,
                ' so the sections must appear in exactly this order.
                Dim ii As Integer = -1

                '********************************************************************
                If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '3
                ii = 1
                ' The first 17 characters hold the time-tag prefix that is later split on "|" to
                ' decide whether a reload is needed.
                sm_TimeTagsData = Mid(socket_msg, ii, 17) 'tt(ms)::020| & marketsTime_newTimeTag_only
                '********************************************************************

                '********************************************************************
                ii = sm_TimeTagsData.Length + 2 + 13 + 2 + 1
                If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '4
                ' With a 17-character prefix, ii = 17 + 2 + 13 + 2 + 1 = 35. The length
                ' IndexOf(marker) - 35 + 1 converts the 0-based marker index k into a 1-based
                ' slice running from 35 up to the character just before the marker. The value is
                ' also stored globally in isDataEncrypted.
                sm_isDataEncrypted = Mid(socket_msg, ii, socket_msg.IndexOf("ie#:001|") - ii + 1) 'ie#:001| & is_data_encrypted
                cls_Globals.isDataEncrypted = sm_isDataEncrypted
                ' The 5 and 8 skip the separator and the 8-character marker; each following
                ' section uses its own constant for the same purpose.
                ii += sm_isDataEncrypted.Length + 5 + 8
                '********************************************************************

                '********************************************************************
                sm_SubscriptionInfo = Mid(socket_msg, ii, socket_msg.IndexOf("un#:") - ii + 1)
                ' The subscription section ends at the first "un#:". Its lines later become
                ' arrMarkets, which is passed to UpdataTimeTag.
                ii += sm_SubscriptionInfo.Length + 5 + 8 + 1
                '********************************************************************

                '********************************************************************
                If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '5
                ' From here on each slice starts at ii + 1, and its length is the next marker's
                ' 0-based index minus ii plus 2. For example, with ii = 50 and the marker at index
                ' 80, Mid takes 32 characters from position 51. A missing marker gives a negative
                ' length, which throws and ends in the Catch.
                sm_Markets = Mid(socket_msg, ii + 1, socket_msg.IndexOf("kn#:003|") - ii + 2) 'kn#:003| & markets_Array
                ii += sm_Markets.Length + 5 + 10
                '********************************************************************

                '********************************************************************
                If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '6
                sm_Companies = Mid(socket_msg, ii + 1, socket_msg.IndexOf("cn#:008|") - ii + 2) 'cn#:008| & Companies_Array
                ii += sm_Companies.Length + 5 + 9
                '********************************************************************

                '********************************************************************
                If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '7
                sm_Indices = Mid(socket_msg, ii + 1, socket_msg.IndexOf("id#:002|") - ii + 2) 'id#:002| & Indices_Array
                ii += sm_Indices.Length + 5 + 7
                '********************************************************************

                '********************************************************************
                If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '8
                sm_Currencies = Mid(socket_msg, ii + 1, socket_msg.IndexOf("ur#:002|") - ii + 2) 'ur#:002| & Currencies_Array
                ii += sm_Currencies.Length + 5 + 7
                '********************************************************************

                '********************************************************************
                If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '9
                sm_Categories = Mid(socket_msg, ii + 1, socket_msg.IndexOf("ct#:002|") - ii + 2) 'ct#:002| & Indices_Array
                ii += sm_Categories.Length + 5 + 7 + 5
                '********************************************************************

                '********************************************************************
                If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '10
                sm_Splits = Mid(socket_msg, ii + 1, socket_msg.IndexOf("wa#:005|") - ii + 2) 'split no
                ' The splits section is read in two pieces: the text up to "wa#:005|", then the
                ' text after that marker up to "aa#:005|". The two are concatenated, and the
                ' combined length drives the next ii advance.
                sm_Splits = sm_Splits & Mid(socket_msg, ii + sm_Splits.Length + 8 + 1, socket_msg.IndexOf("aa#:005|") - (ii + sm_Splits.Length + 8) + 2) 'Splits_Array
                ii += sm_Splits.Length + 8 + 5 + 10
                '********************************************************************

                '********************************************************************
                If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '11
                sm_IntradayTime = Mid(socket_msg, ii + 1, socket_msg.IndexOf("ak#:006|") - ii + 2) 'IntradayTime_Array
                ii += sm_IntradayTime.Length + 5 + 11 + 4
                '********************************************************************

                '********************************************************************
                If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '12
                ' The data section ends at "da#:006|" and the intraday section at "et#:006|", so
                ' these two markers must follow in that order.
                sm_Data = Mid(socket_msg, ii + 1, socket_msg.IndexOf("da#:006|") - ii + 2) 'Data_Array
                ii += sm_Data.Length + 5 + 11 + 1
                '********************************************************************

                '********************************************************************
                If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '13
                sm_Intraday_Data = Mid(socket_msg, ii + 1, socket_msg.IndexOf("et#:006|") - ii + 2) 'Intraday_Data_Array
                ii += sm_Intraday_Data.Length + 5 + 20
                '********************************************************************

                '********************************************************************
                If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '14
                sm_Subs_Expy_Date = Mid(socket_msg, ii + 1, socket_msg.IndexOf("iu#:005|") - ii + 2) 'subs expiration date
                ii += sm_Subs_Expy_Date.Length + 5 + 9
                '********************************************************************

                '********************************************************************
                If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '15
                sm_MarketAnn = Mid(socket_msg, ii + 1, socket_msg.IndexOf("en#:005|") - ii + 2) 'Market Announcements
                ii += sm_MarketAnn.Length + 5 + 9
                '********************************************************************

                '********************************************************************
                If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '16
                sm_Purchases = Mid(socket_msg, ii + 1, socket_msg.IndexOf("pu#:003|") - ii + 2) 'Purchases
                ii += sm_Purchases.Length + 5 + 5
                '********************************************************************

                '********************************************************************
                If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '17
                ' News is the last section cut, and ii is not advanced after it.
                sm_News = Mid(socket_msg, ii + 1, socket_msg.IndexOf("te#:003|") - ii + 2) 'News
                '********************************************************************

                '********************************************************************
                If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '18
                '********************************************************************

            Else
                ' Any other header, including an empty file, clears socket_msg so that the check
                ' below reports the "no server" message and exits without touching the database.
                socket_msg = ""
                If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '20
            End If


            ' An empty message ends processing here. The error delegate is invoked directly, not
            ' through the Catch, so the cancellation text is never substituted on this path.
            If socket_msg = "" Then
                m_CallerForm.Invoke(m_ErrorOccuredDelegate, New Object() {cls_TextTranslation.ArabizingFormText("لا يتوفر خوادم", 32)})
                Exit Sub
            End If
            '***** '***** '***** '***** '***** '***** '***** '***** '***** '***** '***** '***** '***** '***** 


            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '21

            ' Must be set before the first progress report, because every report divides by this
            ' value.
            sizeSocketLog = 10


            ' Takes the second "|"-separated field of the prefix; a prefix without "|" makes index
            ' 1 throw, which lands in the Catch. Split removes the "|" characters, so a trimmed
            ' field is compared against a literal that ends in "|".
            If "TickerChartTrend|" <> sm_TimeTagsData.Split("|"c)(1).Trim() Then reload_needed = True

            If reload_needed Then
                m_CallerForm.Invoke(m_StatusChangedDelegate, New Object() {cls_TextTranslation.ArabizingFormText("جاري إعادة ضبط البيانات", 33)})
            Else
                ' When no reload is needed, completion is reported with the "no updates" text and
                ' the still-empty lists, and nothing is written to the database.
                m_CallerForm.Invoke(m_CompletedProgressDelegate, New Object() {cls_TextTranslation.ArabizingFormText("لا يتوفر تحديثات", 34), arrCompanies, arrCategory, arrNotes})
                Exit Sub
            End If


            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '22

            ' With sizeSocketLog = 10, step n reports Ceiling(n / 10 * 100). Step 0 gives 0 and
            ' step 3 gives 30, so the bar moves in steps of ten.
            m_CallerForm.Invoke(m_ProcessingProgressDelegate, New Object() {CInt(Math.Ceiling((0 / sizeSocketLog) * 100))})
            '******************************************************************
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '23
            '******************************************************************


            m_CallerForm.Invoke(m_ProcessingProgressDelegate, New Object() {CInt(Math.Ceiling((1 / sizeSocketLog) * 100))})
            '******************************************************************
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '24
            '******************************************************************


            cls_Globals.DB_Manager.InsertCategory(sm_Companies)
            m_CallerForm.Invoke(m_ProcessingProgressDelegate, New Object() {CInt(Math.Ceiling((2 / sizeSocketLog) * 100))})
            '******************************************************************
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '25
            '******************************************************************


            cls_Globals.DB_Manager.InsertCompany(sm_Indices)
            m_CallerForm.Invoke(m_ProcessingProgressDelegate, New Object() {CInt(Math.Ceiling((3 / sizeSocketLog) * 100))})
            '******************************************************************
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '26
            '******************************************************************

            cls_Globals.DB_Manager.InsertSplit(sm_Currencies)
            m_CallerForm.Invoke(m_ProcessingProgressDelegate, New Object() {CInt(Math.Ceiling((4 / sizeSocketLog) * 100))})
            '******************************************************************
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '27
            '******************************************************************

            m_CallerForm.Invoke(m_ProcessingProgressDelegate, New Object() {CInt(Math.Ceiling((5 / sizeSocketLog) * 100))})
            '******************************************************************
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '28
            '******************************************************************

            cls_Globals.DB_Manager.InsertData(Trim(sm_Splits))
            m_CallerForm.Invoke(m_ProcessingProgressDelegate, New Object() {CInt(Math.Ceiling((6 / sizeSocketLog) * 100))})
            '******************************************************************
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '29
            '******************************************************************

            cls_Globals.DB_Manager.InsertIntradayData(Trim(sm_IntradayTime))
            m_CallerForm.Invoke(m_ProcessingProgressDelegate, New Object() {CInt(Math.Ceiling((7 / sizeSocketLog) * 100))})
            '******************************************************************
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '30
            '******************************************************************


            cls_Globals.DB_Manager.InsertIntraday1minData(Trim(sm_Data))
            m_CallerForm.Invoke(m_ProcessingProgressDelegate, New Object() {CInt(Math.Ceiling((8 / sizeSocketLog) * 100))})
            '******************************************************************
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '31
            '******************************************************************

            cls_Globals.DB_Manager.InsertSubscriptionExpiry(Trim(sm_Subs_Expy_Date))
            m_CallerForm.Invoke(m_ProcessingProgressDelegate, New Object() {CInt(Math.Ceiling((9 / sizeSocketLog) * 100))})
            '******************************************************************
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '32
            '******************************************************************

            cls_Globals.DB_Manager.InsertMarketAnn(Trim(sm_Intraday_Data))
            m_CallerForm.Invoke(m_ProcessingProgressDelegate, New Object() {CInt(Math.Ceiling((10 / sizeSocketLog) * 100))})
            '******************************************************************
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '33
            '******************************************************************

            Dim invalidInfo As String = ""

            m_CallerForm.Invoke(m_ProcessingProgressDelegate, New Object() {CInt(Math.Ceiling((9 / sizeSocketLog) * 100))})
            '******************************************************************
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '34
            '******************************************************************

            Dim oMatches = Regex.Matches(Trim(sm_Logos).ToString, "(.*\n?)")

            Dim count1 As Integer

            ' The pattern "(.*\n?)" yields one match per line plus a final empty match. For "a\nb"
            ' the matches are "a\n", "b" and "", so trimming and skipping blanks leaves "a" and
            ' "b".
            For count1 = 0 To oMatches.Count - 1
                invalidInfo = oMatches.Item(count1).Value.Trim()
                If invalidInfo = "" Then Continue For

                ' Only the first non-empty logos line is reported. The method then returns, so
                ' time tags are not updated and the completion delegate is not called, although
                ' the database inserts above have already run.
                m_CallerForm.Invoke(m_InvalidMessagesDelegate, New Object() {invalidInfo})
                Exit Sub
            Next

            '******************************************************************
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '35
            '******************************************************************


            oMatches = Regex.Matches(Trim(sm_SubscriptionInfo).ToString, "(.*\n?)")

            Dim mktCount As Integer

            ' Subscription-info lines become arrMarkets; this list is not passed to the caller and
            ' is used only for UpdataTimeTag.
            For mktCount = 0 To oMatches.Count - 1
                invalidInfo = oMatches.Item(mktCount).Value.Trim()
                If invalidInfo = "" Then Continue For

                arrMarkets.Add(invalidInfo)
            Next

            '******************************************************************
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '36
            '******************************************************************


            oMatches = Regex.Matches(Trim(sm_Purchases).ToString, "(.*\n?)")

            Dim compCount As Integer

            ' Purchases lines fill arrCompanies, the first list handed to the completion delegate.
            For compCount = 0 To oMatches.Count - 1
                invalidInfo = oMatches.Item(compCount).Value.Trim()
                If invalidInfo = "" Then Continue For

                arrCompanies.Add(invalidInfo)
            Next

            '******************************************************************
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '37
            '******************************************************************


            oMatches = Regex.Matches(Trim(sm_News).ToString, "(.*\n?)")

            Dim notesCount As Integer

            ' News lines fill arrCategory, the second list handed to the completion delegate.
            For notesCount = 0 To oMatches.Count - 1
                invalidInfo = oMatches.Item(notesCount).Value.Trim()
                If invalidInfo = "" Then Continue For

                arrCategory.Add(invalidInfo)
            Next

            '******************************************************************
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '38
            '******************************************************************


            oMatches = Regex.Matches(Trim(sm_MarketAnn).ToString, "(.*\n?)")

            Dim categCount As Integer

            ' Market-announcement lines fill arrNotes, the third list handed to the completion
            ' delegate.
            For categCount = 0 To oMatches.Count - 1
                invalidInfo = oMatches.Item(categCount).Value.Trim()
                If invalidInfo = "" Then Continue For

                arrNotes.Add(invalidInfo)
            Next

            '******************************************************************
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '39
            '******************************************************************


            If reload_needed Then
                ' The time tags are updated only after all inserts and list building have
                ' succeeded, so a failure or cancellation before this point leaves the stored tags
                ' unchanged.
                cls_Globals.DB_Manager.UpdataTimeTag(arrMarkets.ToArray(GetType(String)))
            End If

            '******************************************************************
            If httpRequestCancelled Then Throw New Exception("REQUEST CANCELLED") '40
            '******************************************************************

            m_CallerForm.Invoke(m_CompletedProgressDelegate, New Object() {cls_TextTranslation.ArabizingFormText("تم تركيب التحديثات", 35), arrCompanies, arrCategory, arrNotes})

        Catch ex As Exception
            ' Collects every failure after the first flag check: cancellation exceptions, Mid
            ' errors from a bad layout, database errors and Invoke errors. Each is logged, and one
            ' message goes to the error delegate.
            Dim la_strErrorMsg As String
            cls_Globals.ErrorLog(ex)
            la_strErrorMsg = cls_TextTranslation.ArabizingFormText("لا يوجد إتصال يمكن تركيب التحديثات", 32)
            ' The flag, not the exception type, decides the text, so any failure that happens
            ' after a cancellation has been requested is reported as a cancellation.
            If httpRequestCancelled Then
                la_strErrorMsg = "تم إلغاء عملية جلب البيانات"
            End If
            ' If the form can no longer be invoked, for example because it has been closed, this
            ' second exception is dropped so that the worker thread ends quietly.
            Try
                m_CallerForm.Invoke(m_ErrorOccuredDelegate, New Object() {la_strErrorMsg})
            Catch ex2 As Exception
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Reads newline-separated note entries, takes the part before "&amp;&amp;" in each as a file
    ''' name, and downloads "name.zip" from pathNotesOnServer into pathNotes, saving it under the
    ''' name without ".zip". Existing files and names that resolve outside pathNotes are skipped.
    ''' Any exception stops the remaining entries and is only logged.
    ''' </summary>
    Private Sub DownloadNote(ByVal NoteInfo As String)

        Dim chrArray(512) As Byte

        Try

            Dim notesName As String
            Dim invalidNotesInfo As String = ""
            Dim oMatches = Regex.Matches(Trim(NoteInfo).ToString, "(.*\n?)")

            Dim count1 As Integer

            For count1 = 0 To oMatches.Count - 1
                invalidNotesInfo = oMatches.Item(count1).Value.Trim()
                If invalidNotesInfo = "" Then Continue For

                ' An entry with no "&&" uses the whole trimmed line as the name.
                notesName = Split(invalidNotesInfo, "&&")(0)

                ' The name is checked before the folder is created or anything is downloaded; a
                ' name such as "..\x" resolves outside pathNotes and is skipped.
                If Not IsInsideFolder(cls_Globals.pathNotes, cls_Globals.pathNotes & "\" & notesName) Then Continue For

                If Not Directory.Exists(cls_Globals.pathNotes) Then
                    Directory.CreateDirectory(cls_Globals.pathNotes)
                End If

                ' Existence is checked on the local name without ".zip", so a note that is already
                ' present is never downloaded again.
                If Not File.Exists(cls_Globals.pathNotes & "\" & notesName) Then
                    Dim notesUrl = cls_Globals.pathNotesOnServer + "/" + notesName + ".zip"
                    Dim path = cls_Globals.pathNotes + "\" + notesName
                    ' This uses the same downloader as the main file, so its Completed, progress
                    ' and error events go through the same handlers, and a completed note download
                    ' also reaches _Completed.
                    _HttpRequest.DownloadFile(notesUrl, path, False)
                    System.Windows.Forms.Application.DoEvents()
                End If

            Next


        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when candidate, after full-path resolution, lies under baseFolder,
    ''' compared without regard to case. Any exception from path resolution, such as invalid
    ''' characters, yields False.
    ''' </summary>
    Private Shared Function IsInsideFolder(ByVal baseFolder As String, ByVal candidate As String) As Boolean
        Try
            ' Trimming and then re-adding exactly one separator keeps a sibling folder from
            ' matching. With base "C:\Notes", the prefix is "C:\Notes\", so "C:\NotesOld\a" fails,
            ' while "C:\Notes\a" passes.
            Dim fullBase As String = Path.GetFullPath(baseFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim fullCandidate As String = Path.GetFullPath(candidate)
            Return fullCandidate.StartsWith(fullBase, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Raised when a download finishes. It decides between processing, reporting a cancellation,
    ''' and reporting an error, based on the flags set by the other event handlers. Those handlers
    ''' must have run before this one for the flags to be seen.
    ''' </summary>
    Private Sub _Completed() Handles _HttpRequest.Completed
        Try
            If Not httpErrorOccured AndAlso Not httpRequestCancelled Then
                ' Processing runs on a new thread so the form stays responsive. All UI contact
                ' from that thread goes through the form's Invoke.
                Dim oThread As New System.Threading.Thread(AddressOf ProcessData)
                oThread.Start()
            ElseIf httpRequestCancelled Then
                ' Cancellation is checked before the error flag, so when both flags are set only
                ' the cancellation is reported.
                m_CallerForm.Invoke(m_RequestCancelledDelegate)
            ElseIf httpErrorOccured Then
                m_CallerForm.Invoke(m_ErrorOccuredDelegate, New Object() {cls_TextTranslation.ArabizingFormText("حدث خطأ خلال تنزيل بيانات المحتوى", 40)})
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Forwards the downloader's progress values unchanged to the form-side delegate.
    ''' </summary>
    Private Sub _DownloadingProgress(ByVal downloadingPercent As Integer, ByVal porcessedSize As Integer, ByVal fileSize As Integer) Handles _HttpRequest.DownloadingProgress

        Try
            m_CallerForm.Invoke(m_DownloadingProgressDelegate, New Object() {downloadingPercent, porcessedSize, fileSize})
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Passes the downloader's status text to the form-side delegate without translation.
    ''' </summary>
    Private Sub _StatusChanged(ByVal statusText As String) Handles _HttpRequest.StatusChanged

        Try
            m_CallerForm.Invoke(m_StatusChangedDelegate, New Object() {statusText})
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Only records the error. The message is sent later by _Completed, which keeps one error
    ''' report per download.
    ''' </summary>
    Private Sub _ErrorOccured() Handles _HttpRequest.ErrorOccured

        Try
            httpErrorOccured = True
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Only records the cancellation. _Completed reports it, and ProcessData turns it into an
    ''' exception at its next check.
    ''' </summary>
    Private Sub _RequestCancelled() Handles _HttpRequest.RequestCancelled

        Try
            httpRequestCancelled = True
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

End Class
