''' <summary>
''' Charts by interval and period, chosen in the main window's interval and period toolbars as a user
''' chooses them, on a database of their own: one market with intraday data, two companies, quotes from the tests.
''' </summary>
Partial Public Class MideRoTests

    Private Shared OtherDB As String

    ''' <summary>A market with one-minute and fifteen-minute data (ids 31 and 32), these quotes inserted, the main window started.</summary>
    Private Shared Function StartWithIntervals(ByVal daily As String(), ByVal fifteenMinutes As String(), ByVal oneMinute As String()) As frm_Main
        OtherDB = UseOwnDatabase()
        cls_Globals.RegistryManger = New cls_Registry With {.SelectedWatchList = "3"}
        cls_Globals.DB_Manager = New cls_DatabaseOperation
        cls_Globals.DB_Manager.ImportMarket(MarketFolder("3", "CCC", True))
        cls_Globals.DB_Manager.InsertCompany(Join({"31|0|DEL|3|Delta|Delta|7|N|Y", "32|0|EPS|3|Epsilon|Epsilon|7|N|Y"}, vbNewLine))
        cls_Globals.DB_Manager.InsertData(Join(daily, vbCrLf))
        cls_Globals.DB_Manager.InsertIntradayData(Join(fifteenMinutes, vbCrLf))
        cls_Globals.DB_Manager.InsertIntraday1minData(Join(oneMinute, vbCrLf))
        Return StartMain()
    End Function

    ''' <summary>Closes the main window and gives the other tests back their database and first market.</summary>
    Private Shared Sub FinishIntervals(ByVal main As frm_Main)
        Finish(main)
        cls_Globals.flatDBPath = OtherDB
        cls_Globals.RegistryManger.SelectedWatchList = "1"
    End Sub

    ''' <summary>A quote line of company 31 as the data files hold it: date, id, volume, amount, open, high, low, close.</summary>
    Private Shared Function QuoteLine(ByVal stamp As String, ByVal volume As Double, ByVal open As Double, ByVal high As Double, ByVal low As Double, ByVal close As Double) As String
        Return String.Format(Globalization.CultureInfo.InvariantCulture, "{0}|31|{1}|0|{2}|{3}|{4}|{5}|N|0", stamp, volume, open, high, low, close)
    End Function

    ''' <summary>Picks the entry of that value in a toolbar combo as the user picks it, and waits for the chart.</summary>
    Private Shared Sub Choose(ByVal combo As ToolStripComboBox, ByVal value As Integer)
        combo.SelectedIndex = combo.ComboBox.Items.Cast(Of Data.DataRowView).ToList().FindIndex(Function(r) CInt(r(0)) = value)
        Pump(30)
    End Sub

    ''' <summary>The bars the chart shows (future placeholders left out): open, high, low, close, volume, date.</summary>
    Private Shared Function Bars(ByVal chart As frm_Chart) As Double()()
        Dim data As RalreVel.DataProvider.IDataProvider = chart.TickerChartChartControl1.Chart.Chart.DataProvider
        Dim real As Integer = data("VOLUME").Count(Function(v) Not Double.IsNaN(v))
        Return {"OPEN", "HIGH", "LOW", "CLOSE", "VOLUME", "DATE"}.Select(Function(c) data(c).Take(real).ToArray()).ToArray()
    End Function

    <Fact>
    Public Sub AWeeklyChartOfDailyQuotesShowsOneBarAWeek()
        ' 35 daily quotes, Monday to Friday of seven weeks; weekday k opens at 100 + k.
        Dim monday As Date = Date.Today.AddDays(-((Date.Today.DayOfWeek + 6) Mod 7) - 49)
        Dim daily As New List(Of String)
        For k As Integer = 0 To 34
            daily.Add(QuoteLine(monday.AddDays((k \ 5) * 7 + k Mod 5).ToString("yyyy-MM-dd"), 1000, 100 + k, 110 + k, 90 + k, 101 + k))
        Next
        Using AnswerDialogs()
            Dim main As frm_Main = StartWithIntervals(daily.ToArray(), {}, {})
            Try
                Dim chart As frm_Chart = BuiltChart(main, 0)
                Choose(main.cmboIntervals, ChartControl.cls_Globals.EnumIntervals.Weekly)
                ' Week w: open of its Monday, highest high and lowest low, close and date of its Friday, five days' volume.
                Dim weeks As IEnumerable(Of Integer) = Enumerable.Range(0, 7)
                Dim expected As Double()() = {weeks.Select(Function(w) 100.0 + 5 * w).ToArray(), weeks.Select(Function(w) 114.0 + 5 * w).ToArray(), weeks.Select(Function(w) 90.0 + 5 * w).ToArray(),
                                              weeks.Select(Function(w) 105.0 + 5 * w).ToArray(), weeks.Select(Function(w) 5000.0).ToArray(), weeks.Select(Function(w) monday.AddDays(7 * w + 4).ToOADate()).ToArray()}
                Assert.Equal(expected, Bars(chart))
            Finally
                FinishIntervals(main)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AHalfHourChartIsBuiltFromFifteenMinuteQuotes()
        ' Eight fifteen-minute bars of yesterday, 10:15 to 12:00; bar k opens at 50 + k.
        Dim day As Date = Date.Today.AddDays(-1)
        Dim quarters As New List(Of String)
        For k As Integer = 0 To 7
            quarters.Add(QuoteLine(day.AddMinutes(615 + 15 * k).ToString("yyyy-MM-dd HH:mm:ss"), 100, 50 + k, 60 + k, 40 + k, 51 + k))
        Next
        Using AnswerDialogs()
            Dim main As frm_Main = StartWithIntervals({}, quarters.ToArray(), {})
            Try
                Dim chart As frm_Chart = BuiltChart(main, 0)
                Choose(main.cmboIntervals, ChartControl.cls_Globals.EnumIntervals.HalfHour)
                ' Half hour j (10:30, 11:00, ...) of two bars: the first one's open, the higher high, the lower low, the second one's close.
                Dim halves As IEnumerable(Of Integer) = Enumerable.Range(0, 4)
                Dim expected As Double()() = {halves.Select(Function(j) 50.0 + 2 * j).ToArray(), halves.Select(Function(j) 61.0 + 2 * j).ToArray(), halves.Select(Function(j) 40.0 + 2 * j).ToArray(),
                                              halves.Select(Function(j) 52.0 + 2 * j).ToArray(), halves.Select(Function(j) 200.0).ToArray(), halves.Select(Function(j) day.AddMinutes(630 + 30 * j).ToOADate()).ToArray()}
                Assert.Equal(expected, Bars(chart))
            Finally
                FinishIntervals(main)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AOneMinuteUpdateJoinsTheFifteenMinuteBarOfTheFilesOnlyDay()
        ' The file holds one minute of today; the next update's minute falls in the same fifteen-minute bar.
        Using AnswerDialogs()
            Dim main As frm_Main = StartWithIntervals({}, {}, {QuoteLine(Date.Today.AddMinutes(601).ToString("yyyy-MM-dd HH:mm:ss"), 10, 5, 6, 4, 5)})
            Try
                cls_Globals.DB_Manager.InsertIntraday1minData(QuoteLine(Date.Today.AddMinutes(602).ToString("yyyy-MM-dd HH:mm:ss"), 20, 7, 8, 3, 6))
                ' The bar keeps the first minute's open and adds up both minutes' volumes.
                Assert.Equal({5.0, 8, 3, 6, 30}, Quotes(31, ChartControl.cls_Globals.EnumIntervals.FifteenMinutes).Take(5).Select(Function(values) values.Single()))
            Finally
                FinishIntervals(main)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AOneMonthPeriodOfIntradayQuotesReadsAMonth()
        ' Twenty one-minute quotes a day for sixty days up to today, more than the 300 bars read at least.
        Dim minutes As New List(Of String)
        For d As Integer = -59 To 0
            For m As Integer = 1 To 20
                minutes.Add(QuoteLine(Date.Today.AddDays(d).AddMinutes(600 + m).ToString("yyyy-MM-dd HH:mm:ss"), 10, 5, 6, 4, 5))
            Next
        Next
        Using AnswerDialogs()
            Dim main As frm_Main = StartWithIntervals({}, {}, minutes.ToArray())
            Try
                Dim chart As frm_Chart = BuiltChart(main, 0)
                Choose(main.cmboIntervals, ChartControl.cls_Globals.EnumIntervals.OneMinute)
                Choose(main.cmboPeriods, ChartControl.cls_Globals.EnumPeriods.OneMonth)
                ' 31 days counted back from the market's latest daily date (today: the market has no index file).
                Dim dates() As Double = Bars(chart)(5)
                Assert.Equal({Date.Today.AddDays(-30).AddMinutes(601).ToOADate(), 31 * 20}, {dates(0), dates.Length})
            Finally
                FinishIntervals(main)
            End Try
        End Using
    End Sub

End Class
