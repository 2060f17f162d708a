Imports RalreVel
Imports RalreVel.TickerDrawing
Imports RalreVel.TickerForm
Imports ChartControl.cls_Globals
Imports System.Runtime.InteropServices

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The value 10 is what Win32 defines for its SW_SHOWDEFAULT window show command, which fits
    ''' the interop import above.
    ''' </summary>
    Private Const SW_SHOWDEFAULT As Int32 = 10

#Region "ToolbarInit"

#Region "FillPeroids"
    ''' <summary>
    ''' NoInlining keeps the JIT from folding this method into its callers, so it keeps its own
    ''' frame in stack traces such as those passed to ErrorLog. Every method below carries the same
    ''' attribute.
    ''' </summary>
    <Runtime.CompilerServices.MethodImplAttribute(Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
    Private Sub FillPeriods()
        Try
            ' Holds the period to select once the list is bound. Every branch below overwrites it,
            ' so SixMonths here is only a starting value.
            Dim p As EnumPeriods = EnumPeriods.SixMonths
            Dim dtPeriods As New DataTable("Periods")
            ' The variable names run opposite to the roles. This "Period" column, typed as
            ' EnumPeriods, becomes the ValueMember, and the next column, "PeriodDisplay", becomes
            ' the DisplayMember.
            Dim dcDisplayMemeber As New DataColumn("Period", GetType(EnumPeriods))
            Dim dcValueMemeber As New DataColumn("PeriodDisplay", GetType(String))
            dtPeriods.Columns.AddRange(New DataColumn() {dcDisplayMemeber, dcValueMemeber})
            ' Reads the interval combo, so the interval must already be selected before this is
            ' called.
            Dim Interval As EnumIntervals = CType(cmboIntervals.ComboBox.SelectedValue, EnumIntervals)
            ' One-minute data gets eight rows, at indices 0 to 7 from one day up to five years,
            ' each with a distinct value, and opens on one day at index 0.
            If Interval = EnumIntervals.OneMinute Then
                dtPeriods.Rows.Add(EnumPeriods.OneDay, cls_TextTranslation.ArabizingFormText("1D_P-1D", 127))
                dtPeriods.Rows.Add(EnumPeriods.OneWeek, cls_TextTranslation.ArabizingFormText("1W_P-1W", 128))
                dtPeriods.Rows.Add(EnumPeriods.OneMonth, cls_TextTranslation.ArabizingFormText("1M_P-1M", 129))
                dtPeriods.Rows.Add(EnumPeriods.ThreeMonths, cls_TextTranslation.ArabizingFormText("3M_P-3M_NameValue", 218))
                dtPeriods.Rows.Add(EnumPeriods.SixMonths, cls_TextTranslation.ArabizingFormText("6M_P-6M", 130))
                dtPeriods.Rows.Add(EnumPeriods.OneYear, cls_TextTranslation.ArabizingFormText("1yr_P-1yr", 132))
                dtPeriods.Rows.Add(EnumPeriods.TwoYears, cls_TextTranslation.ArabizingFormText("2yrs_P-2yrs", 133))
                dtPeriods.Rows.Add(EnumPeriods.FiveYears, cls_TextTranslation.ArabizingFormText("5yrs_P-5yrs", 134))
                p = EnumPeriods.OneDay
            ElseIf Interval = EnumIntervals.FiveMinutes Or _
                Interval = EnumIntervals.TenMinutes Or _
                Interval = EnumIntervals.FifteenMinutes Or _
                Interval = EnumIntervals.HalfHour Or _
                Interval = EnumIntervals.Hourly Then
                ' The five intraday intervals get the same eight rows at indices 0 to 7, followed
                ' by four more at indices 8 to 11.
                dtPeriods.Rows.Add(EnumPeriods.OneDay, cls_TextTranslation.ArabizingFormText("1D_P-1D", 127))
                dtPeriods.Rows.Add(EnumPeriods.OneWeek, cls_TextTranslation.ArabizingFormText("1W_P-1W", 128))
                dtPeriods.Rows.Add(EnumPeriods.OneMonth, cls_TextTranslation.ArabizingFormText("1M_P-1M", 129))
                dtPeriods.Rows.Add(EnumPeriods.ThreeMonths, cls_TextTranslation.ArabizingFormText("3M_P-3M_NameValue", 218))
                dtPeriods.Rows.Add(EnumPeriods.SixMonths, cls_TextTranslation.ArabizingFormText("6M_P-6M", 130))
                dtPeriods.Rows.Add(EnumPeriods.OneYear, cls_TextTranslation.ArabizingFormText("1yr_P-1yr", 132))
                dtPeriods.Rows.Add(EnumPeriods.TwoYears, cls_TextTranslation.ArabizingFormText("2yrs_P-2yrs", 133))
                dtPeriods.Rows.Add(EnumPeriods.FiveYears, cls_TextTranslation.ArabizingFormText("5yrs_P-5yrs", 134))
                ' These "Back" rows reuse the values of indices 4 to 7, so SixMonths, OneYear,
                ' TwoYears and FiveYears each appear twice. A lookup by value finds the earlier
                ' row, so these rows are reached only by index or by the user's own pick. Index 8,
                ' for example, is this SixMonths row.
                dtPeriods.Rows.Add(EnumPeriods.SixMonths, cls_TextTranslation.ArabizingFormText("6MBack_P-6MBack", 135))
                dtPeriods.Rows.Add(EnumPeriods.OneYear, cls_TextTranslation.ArabizingFormText("1yrBack_P-1yrBack", 136))
                dtPeriods.Rows.Add(EnumPeriods.TwoYears, cls_TextTranslation.ArabizingFormText("2yrsBack_P-2yrsBack", 137))
                dtPeriods.Rows.Add(EnumPeriods.FiveYears, cls_TextTranslation.ArabizingFormText("5yrsBack_P-5yrsBack", 138))
                ' Intraday data opens on one month, which is index 2 of this list.
                p = EnumPeriods.OneMonth
            Else
                ' Daily, Weekly, Monthly and any other interval get this list. Its indices run 0
                ' SixMonths, 1 OneYear, 2 TwoYears, 3 OneDay, 4 OneWeek, 5 OneMonth, 6 ThreeMonths
                ' and 7 SixMonths again, and FiveYears is absent.
                dtPeriods.Rows.Add(EnumPeriods.SixMonths, cls_TextTranslation.ArabizingFormText("6Mdate_P-6Mdate", 199))
                dtPeriods.Rows.Add(EnumPeriods.OneYear, cls_TextTranslation.ArabizingFormText("1yrdate_P-1yrdate", 200))
                dtPeriods.Rows.Add(EnumPeriods.TwoYears, cls_TextTranslation.ArabizingFormText("2yrsdate_P-2yrsdate", 201))
                dtPeriods.Rows.Add(EnumPeriods.OneDay, cls_TextTranslation.ArabizingFormText("1D_P-1D", 127))
                dtPeriods.Rows.Add(EnumPeriods.OneWeek, cls_TextTranslation.ArabizingFormText("1W_P-1W", 128))
                dtPeriods.Rows.Add(EnumPeriods.OneMonth, cls_TextTranslation.ArabizingFormText("1M_P-1M", 129))
                dtPeriods.Rows.Add(EnumPeriods.ThreeMonths, cls_TextTranslation.ArabizingFormText("3M_P-3M_NameValue", 218))
                dtPeriods.Rows.Add(EnumPeriods.SixMonths, cls_TextTranslation.ArabizingFormText("6M_P-6M", 130))

                ' Selecting SixMonths by value lands on index 0, the first of its two rows, not on
                ' index 7.
                p = EnumPeriods.SixMonths
            End If
            dtPeriods.AcceptChanges()
            cmboPeriods.ComboBox.DisplayMember = "PeriodDisplay"
            ' The "Period" column holds the EnumPeriods value that SelectedValue returns;
            ' "PeriodDisplay" holds the translated text.
            cmboPeriods.ComboBox.ValueMember = "Period"
            ' Assigning DataSource raises cmboPeriods.SelectedIndexChanged. Callers that must not
            ' reload the chart here set isBooting first.
            cmboPeriods.ComboBox.DataSource = dtPeriods
            ' Binding leaves row 0 selected. For the intraday list, this line moves the selection
            ' to row 2 (OneMonth) and raises the index-changed event a second time. The one-minute
            ' and default lists already stand on their value at row 0.
            cmboPeriods.ComboBox.SelectedValue = p
        Catch ex As Exception
            ' On failure the combo keeps whatever list and selection it had before.
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub
#End Region
#Region "Toolbar Control Select"
    <Runtime.CompilerServices.MethodImplAttribute(Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
    Private Sub cmboPeriods_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboPeriods.SelectedIndexChanged
        Try
            Dim Period As EnumPeriods = CType(cmboPeriods.ComboBox.SelectedValue, EnumPeriods)
            ' Read-only sections such as FillPeriods rebinding the list fire this event; while
            ' isBooting or isLoading is set they must not reload the chart.
            If isBooting Or isLoading Then Exit Sub
            ' The first argument is the caller's name. TSB_AdjustData_Click passes the intervals
            ' handler's name rather than its own.
            Me.LoadChart("cmboPeriods_SelectedIndexChanged", False, -1, -1)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    <Runtime.CompilerServices.MethodImplAttribute(Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
    Private Sub cmboIntervals_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboIntervals.SelectedIndexChanged
        Try
            ' The guard comes first, so an interval set by code during boot or loading neither
            ' rebuilds the period list nor reloads the chart.
            If isBooting Or isLoading Then Exit Sub
            ' The new interval decides both the list that FillPeriods builds, since it reads this
            ' same combo, and which fallback branch runs below.
            Dim Interval As EnumIntervals = CType(cmboIntervals.ComboBox.SelectedValue, EnumIntervals)
            ' Captured before FillPeriods replaces the list, so the user's period can be restored
            ' if the new list still contains it.
            Dim Period As EnumPeriods = CType(cmboPeriods.ComboBox.SelectedValue, EnumPeriods)
            ' Stays True through FillPeriods and the fallback selection below, so the rebinding
            ' and reselection of cmboPeriods do not each trigger a chart load. It is cleared in
            ' the Catch too, so a failure does not leave the periods combo muted.
            isBooting = True
            ' FillPeriods selects its own default period, and the branches below then replace it
            ' with the previous period or a fixed index.
            Me.FillPeriods()

            ' Each branch tries the old period first and falls back to a fixed index into the list
            ' FillPeriods just built. For example, days gives Year1Days (index 1), weeks gives day
            ' (3) and months gives week (4). min1 and min2 give month (2), min3 gives month3 (3)
            ' and min4 gives month6 (4). min5 to min30 give months9 (5) and min60 gives year5 (8).
            ' Reordering FillPeriods rows changes these picks.
            If Interval = EnumIntervals.Daily Then
                ' For example, going from Hourly with FiveYears selected to Daily, FiveYears is
                ' missing from the new list, so the check fails and index 1 selects OneYear.
                cmboPeriods.ComboBox.SelectedValue = Period
                ' The Object from SelectedValue is compared late-bound with the enum. When the
                ' lookup above found no row, the value here differs and the fixed index is used
                ' instead.
                If cmboPeriods.ComboBox.SelectedValue <> Period Then
                    cmboPeriods.ComboBox.SelectedIndex = 1
                End If
            ElseIf Interval = EnumIntervals.Weekly Then
                cmboPeriods.ComboBox.SelectedValue = Period
                If cmboPeriods.ComboBox.SelectedValue <> Period Then
                    ' Index 3 in the daily-style list is OneDay.
                    cmboPeriods.ComboBox.SelectedIndex = 3
                End If
            ElseIf Interval = EnumIntervals.Monthly Then
                cmboPeriods.ComboBox.SelectedValue = Period
                If cmboPeriods.ComboBox.SelectedValue <> Period Then
                    ' Index 4 in the daily-style list is OneWeek.
                    cmboPeriods.ComboBox.SelectedIndex = 4
                End If
            ElseIf Interval = EnumIntervals.OneMinute Then
                ' The one-minute list has a row for every period that any of these lists uses, so
                ' the fallback applies only when the previous value matched none of them.
                cmboPeriods.ComboBox.SelectedValue = Period
                If cmboPeriods.ComboBox.SelectedValue <> Period Then
                    ' Index 2 in the one-minute list is OneMonth.
                    cmboPeriods.ComboBox.SelectedIndex = 2
                End If
            ElseIf Interval = EnumIntervals.FiveMinutes Then
                cmboPeriods.ComboBox.SelectedValue = Period
                If cmboPeriods.ComboBox.SelectedValue <> Period Then
                    ' For five to thirty minutes, index 5 in the intraday list is OneYear.
                    cmboPeriods.ComboBox.SelectedIndex = 5
                End If
            ElseIf Interval = EnumIntervals.TenMinutes Then
                cmboPeriods.ComboBox.SelectedValue = Period
                If cmboPeriods.ComboBox.SelectedValue <> Period Then
                    cmboPeriods.ComboBox.SelectedIndex = 5
                End If
            ElseIf Interval = EnumIntervals.FifteenMinutes Then
                cmboPeriods.ComboBox.SelectedValue = Period
                If cmboPeriods.ComboBox.SelectedValue <> Period Then
                    cmboPeriods.ComboBox.SelectedIndex = 5
                End If
            ElseIf Interval = EnumIntervals.HalfHour Then
                cmboPeriods.ComboBox.SelectedValue = Period
                If cmboPeriods.ComboBox.SelectedValue <> Period Then
                    cmboPeriods.ComboBox.SelectedIndex = 5
                End If
            ElseIf Interval = EnumIntervals.Hourly Then
                ' For example, switching to Hourly while SixMonths is selected finds the row at
                ' index 4, not the "Back" row at index 8 that the fallback below picks.
                cmboPeriods.ComboBox.SelectedValue = Period
                If cmboPeriods.ComboBox.SelectedValue <> Period Then
                    ' Index 8 is the first "Back" row, and its value is SixMonths.
                    cmboPeriods.ComboBox.SelectedIndex = 8
                End If
            End If
            ' Cleared before LoadChart so later period changes load normally again. If an
            ' exception is thrown above, the chart is not reloaded.
            isBooting = False
            ' Each interval change reaches this line once, after both combos have settled, so the
            ' chart loads a single time.
            Me.LoadChart("cmboIntervals_SelectedIndexChanged", False, -1, -1)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
            isBooting = False
        End Try
    End Sub
    <Runtime.CompilerServices.MethodImplAttribute(Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
    Private Sub CompareWithSectorIndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompareWithSectorIndexToolStripMenuItem.Click
        Try
            ' The Checked state is flipped here by hand before it is read below.
            If CompareWithSectorIndexToolStripMenuItem.Checked = True Then
                CompareWithSectorIndexToolStripMenuItem.Checked = False
            Else
                CompareWithSectorIndexToolStripMenuItem.Checked = True
            End If

            ' Copies the menu state to the chart and only refreshes it, unlike Adjust Data, which
            ' goes through LoadChart. If m_ActiveChartControl is Nothing, the exception is logged
            ' and the check mark stays toggled.
            m_ActiveChartControl.TickerChartChartControl1.CompareWithSectorIndex = CompareWithSectorIndexToolStripMenuItem.Checked
            m_ActiveChartControl.TickerChartChartControl1.RefreshChart()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    <Runtime.CompilerServices.MethodImplAttribute(Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
    Private Sub CompareWithGeneralIndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompareWithGeneralIndexToolStripMenuItem.Click
        Try
            If CompareWithGeneralIndexToolStripMenuItem.Checked = True Then
                CompareWithGeneralIndexToolStripMenuItem.Checked = False
            Else
                CompareWithGeneralIndexToolStripMenuItem.Checked = True
            End If

            ' The sector and general comparison flags are set separately, and neither handler
            ' clears the other, so both can be on at once.
            m_ActiveChartControl.TickerChartChartControl1.CompareWithGeneralIndex = CompareWithGeneralIndexToolStripMenuItem.Checked
            m_ActiveChartControl.TickerChartChartControl1.RefreshChart()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    <Runtime.CompilerServices.MethodImplAttribute(Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
    Private Sub TSB_AdjustData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_AdjustData.Click
        Try
            ' The toolbar button's check is toggled by hand here, and its new state is what the
            ' log below reports.
            If Not TSB_AdjustData.Checked Then
                TSB_AdjustData.Checked = True
            Else
                TSB_AdjustData.Checked = False
            End If
            ' Sends the new state as the lowercase text "true" or "false".
            cls_Globals.ServerLogger.SendLog(LogMessage.chartcenter_data_adjustment, TSB_AdjustData.Checked.ToString().ToLower(), "")
            ' Adjusting data reloads the chart through LoadChart rather than just refreshing the
            ' active control.
            Me.LoadChart("cmboIntervals_SelectedIndexChanged", False, -1, -1)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
#End Region
#Region "Toolbar Menu Select"
    ''' <summary>
    ''' Unchecks every drop-down item and then checks the clicked one, so one price style shows as
    ''' checked. The loop casts each item to ToolStripMenuItem, so any other kind of item in the
    ''' drop-down makes it throw. There is no Try here, so the exception reaches the calling
    ''' handler's Catch.
    ''' </summary>
    <Runtime.CompilerServices.MethodImplAttribute(Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
    Private Sub CheckPriceStyleItem(ByVal sender As Object)

            For Each item As ToolStripMenuItem In PriceStyleToolStripDropDownButton1.DropDownItems
                item.Checked = False
            Next
            ' sender must be the clicked ToolStripMenuItem, as the price-style click handlers pass
            ' it.
            CType(sender, ToolStripMenuItem).Checked = True
    End Sub
    ''' <summary>
    ''' Sets the check marks from a style value instead of a clicked item. A style not named in the
    ''' Select Case leaves every item unchecked.
    ''' </summary>
    <Runtime.CompilerServices.MethodImplAttribute(Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
    Private Sub CheckPriceStyleItem(ByVal style As StockRenderType)
            For Each item As ToolStripMenuItem In PriceStyleToolStripDropDownButton1.DropDownItems
                item.Checked = False
            Next
            Select Case style
                Case StockRenderType.CloseLine
                    LineToolStripMenuItem.Checked = True
                Case StockRenderType.BarChart
                    HighLowCloseToolStripMenuItem.Checked = True
                Case StockRenderType.OHLC
                    OpenHighLowCloseToolStripMenuItem.Checked = True
                Case StockRenderType.CandleStick
                    CandlestickToolStripMenuItem.Checked = True
            End Select
    End Sub
#Region "PriceStyle"
    ''' <summary>
    ''' The style is written into the active chart's properties and then applied by
    ''' SetChartProperties. With no active chart the first line throws, so nothing is checked or
    ''' logged.
    ''' </summary>
    <Runtime.CompilerServices.MethodImplAttribute(Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
    Private Sub LineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LineToolStripMenuItem.Click
        Try
            m_ActiveChartControl.TickerChartChartControl1.ChartProperties.Chart_PriceStyle_Type = StockRenderType.CloseLine
            m_ActiveChartControl.TickerChartChartControl1.SetChartProperties()

            ' Runs only after SetChartProperties returns, so a failure there leaves the previous
            ' style's check mark in place.
            CheckPriceStyleItem(sender)
            ' The log detail is the enum name as text, here "CloseLine".
            cls_Globals.ServerLogger.SendLog(LogMessage.chartcenter_price_stylee, StockRenderType.CloseLine.ToString, "")
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The High-Low-Close item maps to StockRenderType.BarChart, the same value that
    ''' CheckPriceStyleItem(style) uses to check this item.
    ''' </summary>
    <Runtime.CompilerServices.MethodImplAttribute(Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
    Private Sub HighLowCloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HighLowCloseToolStripMenuItem.Click
        Try
            m_ActiveChartControl.TickerChartChartControl1.ChartProperties.Chart_PriceStyle_Type = StockRenderType.BarChart
            m_ActiveChartControl.TickerChartChartControl1.SetChartProperties()

            CheckPriceStyleItem(sender)
            cls_Globals.ServerLogger.SendLog(LogMessage.chartcenter_price_stylee, StockRenderType.BarChart.ToString, "")
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The Open-High-Low-Close item maps to StockRenderType.OHLC and keeps the same order: apply
    ''' the style, check the item, then log.
    ''' </summary>
    <Runtime.CompilerServices.MethodImplAttribute(Runtime.CompilerServices.MethodImplOptions.NoInlining)> _
    Private Sub OpenHighLowCloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenHighLowCloseToolStripMenuItem.Click
        Try
            m_ActiveChartControl.TickerChartChartControl1.ChartProperties.Chart_PriceStyle_Type = StockRenderType.OHLC
            m_ActiveChartControl.TickerChartChartControl1.SetChartProperties()

            CheckPriceStyleItem(sender)
            cls_Globals.ServerLogger.SendLog(LogMessage.chartcenter_price_stylee, StockRenderType.OHLC.ToString, "")
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

#End Region
#End Region
#End Region

End Class
