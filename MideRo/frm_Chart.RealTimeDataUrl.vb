#Region "Importes"

Imports System.Threading
Imports System.Math
Imports System.Runtime.InteropServices

Imports RalreVel
Imports RalreVel.TickerFormsClass
Imports RalreVel.TickerDrawing
Imports MideRo.cls_Globals
Imports ChartControl.cls_Globals.EnumIntervals
Imports ChartControl.cls_Globals.EnumPeriods

Imports ChartControl.FastMath
Imports System.Text.RegularExpressions
Imports ChartControl

Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Web.Script.Serialization
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Data
Imports ChartControl.cls_ChartGlobals
Imports ChartControl.cls_Globals.EnumAppearanceStyles

Imports TenTec.Windows.iGridLib


#End Region

Partial Public Class frm_Chart
    Inherits System.Windows.Forms.Form
    Implements IChartDataSource

#Region "Methods"

#Region "Real Time Data "

    ''' <summary>
    ''' Builds the price-request URL for one company in a fixed order: the base URL chosen by the
    ''' company's market, then credentials, live version, language, display name, frequency, range
    ''' and time-stamped arguments. Any exception is logged and an empty string is returned, which
    ''' getRealTimeData treats as nothing to fetch.
    ''' </summary>
    Private Function BuildRealTimeDataURL(ByVal companyID As Integer, ByVal period As ChartControl.cls_Globals.EnumPeriods, ByVal interval As ChartControl.cls_Globals.EnumIntervals) As String
        Try

            Dim cmpInfo As DataRow = DB_Manager.CompanyInfoByID(companyID)

            Dim cmpNameEx As String = ""

            ' With no company row, cmpNameEx stays empty. The market lookup further down then
            ' reads from Nothing and throws, so the method logs and returns an empty string.
            If Not cmpInfo Is Nothing Then
                ' Gives, for example, the company name, then " - ", then the market abbreviation.
                ' This text is escaped before it goes into the URL.
                cmpNameEx = cmpInfo("CompanyName") & " - " & DB_Manager.MarketAbrv(cmpInfo("Market"))
            End If

            Dim intervalURLarg As String = ""
            Dim periodURLarg As String = ""

            'choose URLinterval
            Select Case interval
                ' Several intervals share one frequency: FifteenMinutes, HalfHour and Hourly all
                ' send Quarterly. An interval with no case here, such as TenMinutes, leaves
                ' intervalURLarg empty, so no FrequencyType is sent.
                Case ChartControl.cls_Globals.EnumIntervals.OneMinute
                    intervalURLarg = "&FutureTimeLine=" + "&FrequencyType=Minutely"
                Case ChartControl.cls_Globals.EnumIntervals.FiveMinutes
                    intervalURLarg = "&FutureTimeLine=" + "&FrequencyType=Minutely"
                Case ChartControl.cls_Globals.EnumIntervals.FifteenMinutes
                    intervalURLarg = "&FutureTimeLine=" + "&FrequencyType=Quarterly"
                Case ChartControl.cls_Globals.EnumIntervals.HalfHour
                    intervalURLarg = "&FutureTimeLine=" + "&FrequencyType=Quarterly"
                Case ChartControl.cls_Globals.EnumIntervals.Hourly
                    intervalURLarg = "&FutureTimeLine=" + "&FrequencyType=Quarterly"
                Case ChartControl.cls_Globals.EnumIntervals.Daily
                    intervalURLarg = "&FutureTimeLine=" + "&FrequencyType=Daily"
                Case ChartControl.cls_Globals.EnumIntervals.Weekly
                    intervalURLarg = "&FutureTimeLine=" + "&FrequencyType=Weekly"
                Case ChartControl.cls_Globals.EnumIntervals.Monthly
                    intervalURLarg = "&FutureTimeLine=" + "&FrequencyType=Monthly"
                Case ChartControl.cls_Globals.EnumIntervals.Quarterly
                    intervalURLarg = "&FutureTimeLine=" + "&FrequencyType=Quarterly"
                Case ChartControl.cls_Globals.EnumIntervals.Yearly
                    intervalURLarg = "&FutureTimeLine=" + "&FrequencyType=Yearly"
            End Select
            'choose URLPeriod
            Select Case period
                ' Each range is count|unit, so SixMonths gives "&Range=6|m". All adds no Range
                ' argument. So do periods without a case, such as OneDay, OneWeek and TwoWeeks.
                Case ChartControl.cls_Globals.EnumPeriods.All
                    periodURLarg = ""
                Case ChartControl.cls_Globals.EnumPeriods.OneMonth
                    periodURLarg = "&Range=" & "1|m"
                Case ChartControl.cls_Globals.EnumPeriods.TwoMonths
                    periodURLarg = "&Range=" & "2|m"
                Case ChartControl.cls_Globals.EnumPeriods.ThreeMonths
                    periodURLarg = "&Range=" & "3|m"
                Case ChartControl.cls_Globals.EnumPeriods.SixMonths
                    periodURLarg = "&Range=" & "6|m"
                Case ChartControl.cls_Globals.EnumPeriods.OneYear
                    periodURLarg = "&Range=" & "1|y"
                Case ChartControl.cls_Globals.EnumPeriods.TwoYears
                    periodURLarg = "&Range=" & "2|y"
                Case ChartControl.cls_Globals.EnumPeriods.ThreeYears
                    periodURLarg = "&Range=" & "3|y"
                Case ChartControl.cls_Globals.EnumPeriods.FiveYears
                    periodURLarg = "&Range=" & "5|y"
                Case ChartControl.cls_Globals.EnumPeriods.TenYears
                    periodURLarg = "&Range=" & "10|y"
                Case ChartControl.cls_Globals.EnumPeriods.YTD
                    periodURLarg = "&Range=" & "1|yr"
            End Select

            ' The table maps a market abbreviation to a base URL. A missing key makes the
            ' Hashtable indexer return Nothing, and appending "" turns that into an empty string.
            Dim historicalPricesHT As Hashtable = RegistryManger.HistoricalPricesHashTable
            Dim url As String = ""

            url = historicalPricesHT(DB_Manager.MarketAbrv(cmpInfo("Market"))) & ""
            url = url & "&UserName=" & RegistryManger.UserName & ""
            url = url & "&Password=" & RegistryManger.UserPassword & ""
            url = url & "&LiveVersion=" & DB_Manager.GetTickerChartLiveVersion() & ""
            url = url & "&language=" & language & ""
            ' Only the display name is percent-escaped. Every other value is appended exactly as
            ' it stands.
            url = url & "&NameException=" & Uri.EscapeDataString(cmpNameEx & "") & ""
            url = url & "" & intervalURLarg & ""
            url = url & "" & periodURLarg & ""
            ' The format goes down to millionths of a second (ffffff), so two calls almost never
            ' produce the same URL. hh here is the 12-hour clock.
            url = url + "&_=" + Now.ToString("MMddyyyy_hhmmss_ffffff", CultureInfo.InvariantCulture) & ""
            ' HH is the 24-hour clock, yet tt still adds AM or PM, giving text such as 15:05:09
            ' PM. The invariant culture keeps these strings the same whatever the user's locale
            ' is.
            url = url & "&pricemode=" & Now.ToString("MMddyyyy HH:mm:ss tt", CultureInfo.InvariantCulture) & ""
            url = url & "&modenoSeconds=" & Now.ToString("MMddyyyy HH:mm tt", CultureInfo.InvariantCulture) & ""
            ' The last "_" value uses Now.ToString() in the current culture, so this part does
            ' depend on locale.
            url = url & "&modeYear=" & Now.ToString("yyyy", CultureInfo.InvariantCulture) & "&_=" & Now.ToString()

            Return url
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return ""
    End Function

    Dim WithEvents myDownload As cls_Download

    ''' <summary>
    ''' Makes up to MaxChartLoadTrys attempts and returns the parsed arrays from the first one that
    ''' does not throw. Each failure is logged and followed by a five-second wait. If every attempt
    ''' fails, or MaxChartLoadTrys is below 1, an empty jagged array is returned.
    ''' </summary>
    Private Function getRealTimeData(ByVal companyID As Integer, ByVal period As ChartControl.cls_Globals.EnumPeriods, ByVal interval As ChartControl.cls_Globals.EnumIntervals) As Double()()

        For i As Integer = 1 To MaxChartLoadTrys

            Dim isIndex As Boolean
            Dim strData As String
            Dim priceData As Double()()
            Dim dld As cls_Download
            Dim url As String

            Try
                isIndex = DB_Manager.CompanyIsIndex(companyID)

                url = BuildRealTimeDataURL(companyID, period, interval)
                ' An empty URL returns at once and is not retried.
                If url = "" Then Return {}

                dld = New cls_Download
                strData = dld.GetPageContent(url)

                ' CStr on the enum yields its numeric value as text, and parseURLdata converts it
                ' back with CInt.
                priceData = parseURLdata(strData, CStr(interval), isIndex)

                ' An empty result from parseURLdata also counts as success here and is returned
                ' without retrying.
                Return priceData

            Catch ex As Exception
                ErrorLog(ex)
            End Try


            ' Blocks the calling thread. After the final failed attempt it still waits once before
            ' returning.
            Thread.Sleep(5000)

        Next

        Return {}

    End Function

    ''' <summary>
    ''' Reads the first price-history block and turns each item into a row of timestamp, open, high,
    ''' low, close and volume. It then applies split and dividend factors to rows dated before each
    ''' adjustment and drops rows whose Close is -90000. The result is six parallel arrays sorted by
    ''' time. Errors are logged and rethrown, so the caller's retry loop sees parse failures.
    ''' </summary>
    Private Function parseURLdata(data As String, interval As String, ByVal isIndex As Boolean) As Double()()
        Try
            ' Singleline lets "." cross line breaks, and the lazy match stops at the first closing
            ' tag. Only the first block is used.
            Dim mc As MatchCollection = Regex.Matches(data, "<SunGardDataHistPrice(.*?)</SunGardDataHistPrice>", RegexOptions.Singleline)
            If mc.Count = 0 Then Return {}
            Dim m As Match = mc(0)
            ' This pattern expects the item's child tags back to back in this exact order. An item
            ' laid out any other way does not match and is skipped. The Value element fills the
            ' Volume column.
            mc = Regex.Matches(m.Value, "<HistPriceItem><Timestamp>(.*?)</Timestamp><Open>(.*?)</Open><High>(.*?)</High><Low>(.*?)</Low><Close>(.*?)</Close><Value>(.*?)</Value></HistPriceItem>")
            Dim dt As New DataTable
            dt.Columns.Add("TimeStamp", Type.GetType("System.Double"))
            dt.Columns.Add("Open", Type.GetType("System.Double"))
            dt.Columns.Add("High", Type.GetType("System.Double"))
            dt.Columns.Add("Low", Type.GetType("System.Double"))
            dt.Columns.Add("Close", Type.GetType("System.Double"))
            dt.Columns.Add("Volume", Type.GetType("System.Double"))

            Dim useValueOfSharesInCalculatingVolume = False

            ' The setting must equal the exact, case-sensitive string "True".
            If isIndex AndAlso RegistryManger.UseValueOfSharesInCalculatingVolume = "True" Then
                useValueOfSharesInCalculatingVolume = True
            End If

            Dim newrow As DataRow

            For Each m In mc
                newrow = dt.NewRow
                newrow("Open") = Double.Parse(m.Groups(2).Value, CultureInfo.InvariantCulture)
                newrow("High") = Double.Parse(m.Groups(3).Value, CultureInfo.InvariantCulture)
                newrow("Low") = Double.Parse(m.Groups(4).Value, CultureInfo.InvariantCulture)
                newrow("Close") = Double.Parse(m.Groups(5).Value, CultureInfo.InvariantCulture)


                If Not useValueOfSharesInCalculatingVolume Then
                    newrow("Volume") = Double.Parse(m.Groups(6).Value, CultureInfo.InvariantCulture)
                Else
                    newrow("Volume") = Double.Parse(m.Groups(6).Value, CultureInfo.InvariantCulture)
                End If

                ' The timestamp is parsed with the invariant culture and turned into an OLE
                ' Automation date, a day count held as a Double. CorrectDateCycle then receives it
                ' together with the interval as an integer.
                newrow("TimeStamp") = CorrectDateCycle(Convert.ToDateTime(m.Groups(1).Value, CultureInfo.InvariantCulture).ToOADate(), CInt(interval))

                dt.Rows.Add(newrow)

            Next

            dt.AcceptChanges()

            ' The sorted array holds references to the rows of dt, so the adjustments below change
            ' dt itself.
            Dim drsFilteredSorted As DataRow() = dt.Select("", "TimeStamp ASC")

            mc = Regex.Matches(data, "<SplitsDividents>(.*?)</SplitsDividents>", RegexOptions.Singleline)
            If mc.Count <> 0 Then
                m = mc(0)
                ' Group 1 is the element text, which is parsed as the adjustment date. Group 2 is
                ' the first double-quoted attribute value, which is parsed as the factor.
                mc = Regex.Matches(m.Value, "<SplitsDivident\s[^<>]*?""(?<2>[^""]*)""[^<>]*>(?<1>.*?)</SplitsDivident>", RegexOptions.None)
                Dim dtAdjuments As New DataTable
                dtAdjuments.Columns.Add("AdjustmentDate", Type.GetType("System.Double"))
                dtAdjuments.Columns.Add("Value", Type.GetType("System.Double"))

                Dim newrowAdjustments As DataRow
                For Each m In mc
                    newrowAdjustments = dtAdjuments.NewRow
                    newrowAdjustments("AdjustmentDate") = Convert.ToDateTime(m.Groups(1).Value, CultureInfo.InvariantCulture).ToOADate()
                    newrowAdjustments("Value") = Double.Parse(m.Groups(2).Value, CultureInfo.InvariantCulture)
                    dtAdjuments.Rows.Add(newrowAdjustments)
                Next

                dtAdjuments.AcceptChanges()

                Dim timeStamp As Double, Factor As Double

                ' Each factor applies only to rows strictly earlier than its date: prices are
                ' divided by it and volume is multiplied by it. With factor 2, an earlier close of
                ' 100 and volume of 1000 become 50 and 2000. Factors compound, so a row before two
                ' dates with factors 2 and 1.5 is divided by 3.
                For Each adjRecord As DataRow In dtAdjuments.Rows
                    timeStamp = adjRecord("AdjustmentDate")
                    Factor = adjRecord("Value")

                    For Each rec As DataRow In drsFilteredSorted
                        If rec("TimeStamp") < timeStamp Then
                            rec("Open") /= Factor
                            rec("High") /= Factor
                            rec("Low") /= Factor
                            rec("Close") /= Factor

                            rec("Volume") *= Factor

                        End If
                    Next
                Next
                dt.AcceptChanges()
            End If

            ' Selecting again after the adjustments leaves out any row whose Close is exactly
            ' -90000.
            drsFilteredSorted = dt.Select("Close<>-90000", "TimeStamp ASC")

            Dim i As Integer = 0
            ' VB array bounds are upper indexes, so each array gets one slot per row. With no
            ' rows, count is -1 and every array has zero length.
            Dim count As Integer = drsFilteredSorted.Length - 1

            Dim TimeStamps(count) As Double, Volumes(count) As Double
            Dim opens(count) As Double, highs(count) As Double
            Dim lows(count) As Double, closes(count) As Double

            For Each r As DataRow In drsFilteredSorted
                TimeStamps(i) = r("TimeStamp")
                Volumes(i) = r("Volume")
                opens(i) = r("Open")
                highs(i) = r("High")
                lows(i) = r("Low")
                closes(i) = r("Close")
                i += 1
            Next

            ' The caller must read the arrays in this order: timestamps, volumes, opens, highs,
            ' lows, closes.
            Return {TimeStamps, Volumes, opens, highs, lows, closes}

        Catch ex As Exception
            ErrorLog(ex)
            Throw
        End Try
        Return {}
    End Function

#End Region

#End Region
End Class
