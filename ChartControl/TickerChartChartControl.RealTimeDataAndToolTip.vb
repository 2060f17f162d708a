' Keeps the chart control's bar series in step with live data and builds the hover tooltip and
' status values. An incoming packet either overwrites an existing bar in the parallel open, high,
' low, close, volume and date arrays, or is appended after the last real bar. When it is appended,
' the run of empty placeholder bars with projected dates is rebuilt, and the arrays are bound to
' the chart through a new in-memory data manager. Placeholder bars carry NaN values, which the
' packet handler and the tooltip builder use to tell them apart from real bars. The paint handler
' and ShowToolTip share the stored context-menu position and the area-bar drawer's Visible flag,
' so the last paint pass decides whether the tooltip may appear over that bar.
Imports RalreVel.TickerForm
Imports RalreVel
Imports RalreVel.utl.XmlUtils
Imports System.ComponentModel
Imports RalreVel.DataProvider
Imports RalreVel.TickerDrawing

Partial Public Class TickerChartChartControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Handles packets one at a time on m_ObjectAddNewRealTimePacket, so two packets cannot resize
    ''' or rewrite the shared arrays together. A packet whose date matches a real bar exactly
    ''' updates that bar. Any other packet, including one that lands on a NaN placeholder, goes
    ''' through LoadFuturData, which appends it after the last real bar and rebuilds the
    ''' placeholders from its date.
    ''' </summary>
    Private Sub AddNewRealTimePacket(ByVal dPacket As DataPacket)
        SyncLock (m_ObjectAddNewRealTimePacket)
            Try
                ' No packet is applied while m_dDateTime is zero or negative.
                If (m_dDateTime <= 0) Then
                    Exit Sub
                End If
                Dim index As Integer

                ' The lookup uses exact equality on the OLE Automation date double, so a packet
                ' whose time differs even slightly from every existing bar is treated as a new
                ' bar.
                index = Array.IndexOf(m_arrDateTime, dPacket.DoubleDate)

                If index = -1 Then
                    LoadFuturData(False, dPacket)
                Else
                    ' LoadFuturData gives placeholder bars a NaN volume, so a match here means the
                    ' packet falls in the projected future range rather than on a real bar.
                    If Double.IsNaN(m_arrVolumeValue(index)) Then 'Future Bar
                        LoadFuturData(False, dPacket)
                    Else
                        m_arrOpen(index) = dPacket.Open
                        m_arrHigh(index) = dPacket.High
                        m_arrLow(index) = dPacket.Low
                        m_arrClose(index) = dPacket.Close
                        m_arrVolumeValue(index) = dPacket.Volume
                        m_arrDateTime(index) = dPacket.DoubleDate

                        ' The arrays are wrapped in a new provider and data manager, with the
                        ' close array passed again as the seventh series, the same way
                        ' LoadFuturData does it. Neither BindData nor the zoom reload is called
                        ' here, so only the values of an existing bar change.
                        Dim cp As New CommonDataProvider(Nothing)
                        cp.LoadBinary(New Double()() {m_arrOpen, m_arrHigh, m_arrLow, m_arrClose, m_arrVolumeValue, m_arrDateTime, m_arrClose})
                        Dim dm As New MemoryDataManager(New HistoryDataBaseManager)
                        dm.MergeNewCommonDataProvider(m_CompanySymbol, cp)
                        ChartWinControl1.DataManager = dm
                    End If
                End If
            Catch ex As Exception
                ' Errors are logged and the packet is dropped; SyncLock releases the lock on the
                ' way out.
                cls_Globals.ErrorLog(ex)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Points the chart at m_CompanySymbol and puts the company name looked up from
    ''' DataSourceManager into the symbol label.
    ''' </summary>
    Private Sub UpdateChartData()
        Try
            ChartWinControl1.Symbol = m_CompanySymbol
            lblCompanySymbol.Text = DataSourceManager.CompanyName(m_CompanySymbol)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the start of the next cycle after a time-of-day string, formatted "HH:mm:00" so
    ''' seconds are dropped. Intraday intervals round up to the next multiple of their length: with
    ''' five minutes, 10:07 gives 7 mod 5 = 2, plus 3 = 10:10, and 10:05, already on a boundary,
    ''' goes on to 10:10. Passing decrementOneMinute steps back a minute first, so 10:05 becomes
    ''' 10:04 and then 10:05, and a time on a boundary stays where it is.
    ''' </summary>
    Private Function UpdateTimePerCycle(ByVal time As String, Optional ByVal decrementOneMinute As Boolean = False) As String
        Try
            Dim CycleBaseTime As DateTime = Now

            ' Midnight is returned as given, without rounding.
            If time = "00:00:00" Then
                Return time
            End If

            ' Parsing uses the invariant culture; a string that cannot be read throws and falls
            ' through to the current-time fallback at the end.
            CycleBaseTime = Convert.ToDateTime(time, System.Globalization.CultureInfo.InvariantCulture)
            If (decrementOneMinute) Then
                CycleBaseTime = CycleBaseTime.AddMinutes(-1)
            End If

            Select Case m_CompanyInterval
                Case cls_Globals.EnumIntervals.OneMinute
                    CycleBaseTime = CycleBaseTime.AddMinutes(1)
                Case cls_Globals.EnumIntervals.FiveMinutes
                    CycleBaseTime = CycleBaseTime.AddMinutes(5 - CycleBaseTime.Minute Mod 5)
                Case cls_Globals.EnumIntervals.TenMinutes
                    CycleBaseTime = CycleBaseTime.AddMinutes(10 - CycleBaseTime.Minute Mod 10)
                Case cls_Globals.EnumIntervals.FifteenMinutes
                    CycleBaseTime = CycleBaseTime.AddMinutes(15 - CycleBaseTime.Minute Mod 15)
                Case cls_Globals.EnumIntervals.TwentyMinutes
                    CycleBaseTime = CycleBaseTime.AddMinutes(20 - CycleBaseTime.Minute Mod 20)
                Case cls_Globals.EnumIntervals.HalfHour
                    CycleBaseTime = CycleBaseTime.AddMinutes(30 - CycleBaseTime.Minute Mod 30)
                ' 60 minus (minute mod 60) moves to the next full hour: both 10:20 and 10:00
                ' become 11:00.
                Case cls_Globals.EnumIntervals.Hourly
                    CycleBaseTime = CycleBaseTime.AddMinutes(60 - CycleBaseTime.Minute Mod 60)
                ' Daily and longer cycles only clear the minutes, truncating to the current hour,
                ' so 14:35 becomes 14:00.
                Case cls_Globals.EnumIntervals.Daily
                    CycleBaseTime = CycleBaseTime.AddMinutes(0 - CycleBaseTime.Minute)
                Case cls_Globals.EnumIntervals.Weekly
                    CycleBaseTime = CycleBaseTime.AddMinutes(0 - CycleBaseTime.Minute)
                Case cls_Globals.EnumIntervals.Monthly
                    CycleBaseTime = CycleBaseTime.AddMinutes(0 - CycleBaseTime.Minute)
                Case cls_Globals.EnumIntervals.Quarterly
                    CycleBaseTime = CycleBaseTime.AddMinutes(0 - CycleBaseTime.Minute)
                Case cls_Globals.EnumIntervals.Yearly
                    CycleBaseTime = CycleBaseTime.AddMinutes(0 - CycleBaseTime.Minute)
            End Select

            Return CycleBaseTime.ToString("HH:mm:00")
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        ' Reached only after an exception; returns the current time with the seconds zeroed.
        Return Now.ToString("HH:mm:00")
    End Function


    ''' <summary>
    ''' Appends an optional new bar after the last real bar and rebuilds the tail of NaN placeholder
    ''' bars, whose dates step forward by the current interval. It then binds the arrays to the
    ''' chart. All six arrays are resized together and indexed by positions taken from the volume
    ''' array, so they must have equal length on entry.
    ''' </summary>
    Private Sub LoadFuturData(Optional ByVal doLoadingZoom As Boolean = True, Optional ByVal newPacket As DataPacket = Nothing)
        Try
            ' Without any dates there is no last bar to project from.
            If m_arrDateTime Is Nothing Then Exit Sub
            If (m_arrDateTime.Length < 1) Then Exit Sub

            Dim endIndex As Integer = 0
            Dim initialIndex As Integer
            ' Scans back from the end past the NaN-volume placeholders to find the last real bar.
            ' The loop stops at index 0, so when every volume is NaN, index 0 is treated as the
            ' last bar.
            endIndex = m_arrVolumeValue.Length - 1
            While (endIndex > 0 AndAlso Double.IsNaN(m_arrVolumeValue(endIndex)))
                endIndex -= 1
            End While

            ' With bars 0 to 5 real in an array of length 10, endIndex is 5 and initialIndex is 6.
            initialIndex = endIndex + 1
            ' A new packet cuts the arrays to one slot past the last real bar, dropping the old
            ' placeholders, and fills that slot. In the example the arrays shrink to length 7 and
            ' the packet lands at index 6, which then becomes the base for the projected dates.
            If newPacket IsNot Nothing Then
                initialIndex += 1
                Array.Resize(m_arrDateTime, initialIndex)
                Array.Resize(m_arrOpen, initialIndex)
                Array.Resize(m_arrHigh, initialIndex)
                Array.Resize(m_arrLow, initialIndex)
                Array.Resize(m_arrClose, initialIndex)
                Array.Resize(m_arrVolumeValue, initialIndex)

                endIndex += 1
                m_arrDateTime(endIndex) = newPacket.DoubleDate
                m_arrOpen(endIndex) = newPacket.Open
                m_arrHigh(endIndex) = newPacket.High
                m_arrLow(endIndex) = newPacket.Low
                m_arrClose(endIndex) = newPacket.Close
                m_arrVolumeValue(endIndex) = newPacket.Volume
            End If

            Dim zoomSize As Integer

            ' The placeholder count grows with the number of bars. The division is floating point
            ' and the result is rounded into an Integer, so if m_MinimumFutureBarsNum were 20 and
            ' ExtendRatio 5, 100 bars would give 20 + 100*5/10 = 70.
            zoomSize = m_MinimumFutureBarsNum + initialIndex * ExtendRatio / 10

            ' Growing keeps the existing values and shrinking cuts the tail; either way, the loop
            ' below overwrites every slot from initialIndex on.
            Array.Resize(m_arrDateTime, initialIndex + zoomSize)
            Array.Resize(m_arrOpen, initialIndex + zoomSize)
            Array.Resize(m_arrHigh, initialIndex + zoomSize)
            Array.Resize(m_arrLow, initialIndex + zoomSize)
            Array.Resize(m_arrClose, initialIndex + zoomSize)
            Array.Resize(m_arrVolumeValue, initialIndex + zoomSize)

            ' Projected dates step forward from the last real bar, or from the new packet if one
            ' was appended, by the length of the current interval.
            Dim LastDate As Date = DateTime.FromOADate(m_arrDateTime(endIndex))
            For index As Integer = initialIndex To m_arrDateTime.Length - 1
                Select Case m_CompanyInterval
                    Case cls_Globals.EnumIntervals.OneMinute
                        LastDate = LastDate.AddMinutes(1)
                    Case cls_Globals.EnumIntervals.FiveMinutes
                        LastDate = LastDate.AddMinutes(5)
                    Case cls_Globals.EnumIntervals.TenMinutes
                        LastDate = LastDate.AddMinutes(10)
                    Case cls_Globals.EnumIntervals.FifteenMinutes
                        LastDate = LastDate.AddMinutes(15)
                    Case cls_Globals.EnumIntervals.TwentyMinutes
                        LastDate = LastDate.AddMinutes(20)
                    Case cls_Globals.EnumIntervals.HalfHour
                        LastDate = LastDate.AddMinutes(30)
                    Case cls_Globals.EnumIntervals.Hourly
                        LastDate = LastDate.AddHours(1)
                    Case cls_Globals.EnumIntervals.Daily
                        LastDate = LastDate.AddDays(1)
                    Case cls_Globals.EnumIntervals.Weekly
                        LastDate = LastDate.AddDays(7)
                    Case cls_Globals.EnumIntervals.Monthly
                        LastDate = LastDate.AddMonths(1)
                    Case cls_Globals.EnumIntervals.Quarterly
                        LastDate = LastDate.AddMonths(3)
                    Case cls_Globals.EnumIntervals.Yearly
                        LastDate = LastDate.AddYears(1)
                End Select
                ' NaN in every value field marks the bar as a placeholder, which
                ' AddNewRealTimePacket and GetToolTipData both test for.
                m_arrDateTime(index) = LastDate.ToOADate()
                m_arrOpen(index) = Double.NaN
                m_arrHigh(index) = Double.NaN
                m_arrLow(index) = Double.NaN
                m_arrClose(index) = Double.NaN
                m_arrVolumeValue(index) = Double.NaN
            Next

            ' A new provider and data manager are built from the arrays on every call and handed
            ' to the chart, followed by BindData. Live packets pass doLoadingZoom as False, so the
            ' zoom is not reloaded on each update.
            Dim cp As New CommonDataProvider(Nothing)
            cp.LoadBinary(New Double()() {m_arrOpen, m_arrHigh, m_arrLow, m_arrClose, m_arrVolumeValue, m_arrDateTime, m_arrClose})
            Dim dm As New MemoryDataManager(New HistoryDataBaseManager)
            dm.MergeNewCommonDataProvider(m_CompanySymbol, cp)
            ChartWinControl1.DataManager = dm
            ChartWinControl1.BindData()
            If doLoadingZoom Then
                LoadCompanyZoom()
            End If

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub ChartWinControl1_NativePaint(ByVal sender As Object, ByVal e As RalreVel.NativePaintArgs) Handles ChartWinControl1.NativePaint
        Try
            Dim r As Byte
            Dim g As Byte
            Dim b As Byte
            Dim MsgtoBeDisplayed As String
            MsgtoBeDisplayed = "© ChartVendor.example"
            Dim myFont As New Font("Arial Black", 8, FontStyle.Regular)
            ' Each channel of the main area's background is inverted (255 minus its value) so the
            ' caption contrasts with it; a white background gives black text.
            r = 255 - ChartWinControl1.Chart.MainArea.Back.BackGround.Color.R
            g = 255 - ChartWinControl1.Chart.MainArea.Back.BackGround.Color.G
            b = 255 - ChartWinControl1.Chart.MainArea.Back.BackGround.Color.B
            Dim MainBrush As New SolidBrush(Color.FromArgb(255, r, g, b))

            ' The caption is drawn only when the control is both wider and taller than 250 pixels,
            ' and is placed 185 pixels left of the chart's right edge.
            If (Me.ClientSize.Width > 250 AndAlso Me.ClientSize.Height > 250) Then
                e.Graphics.DrawString(MsgtoBeDisplayed, myFont, MainBrush, ChartWinControl1.Chart.Rect.Width - 185, 12)
            End If
            MainBrush.Dispose()
            myFont.Dispose()

            ' With fewer than two areas, no area can be maximized, so the stored maximized-area
            ' index is cleared.
            If ChartWinControl1.Chart.Areas.Count < 2 Then m_MinMaxdAreaIndex = -1
            ' Hit-testing uses the stored contextMenuPosition, not coordinates from the paint
            ' arguments.
            Dim myHitInfo As FormulaHitInfo = ChartWinControl1.Chart.GetHitInfo(contextMenuPosition.X, contextMenuPosition.Y)
            Dim area As FormulaArea = myHitInfo.Area

            ' The bar drawer is hidden at the start of each paint and marked visible only if one
            ' of the branches draws it. ShowToolTip reads this flag to keep the tooltip off the
            ' bar.
            m_areaBarDrawer.Visible = False
            ' For a sub-area, the bar is shown maximized only when that area's index equals
            ' m_MinMaxdAreaIndex, and its close button stays enabled.
            If area IsNot Nothing AndAlso area IsNot ChartWinControl1.Chart.MainArea Then
                m_areaBarDrawer.IsMaximized = If(m_MinMaxdAreaIndex = -1, False, If(m_MinMaxdAreaIndex = ChartWinControl1.Chart.Areas.IndexOf(area), True, False))
                m_areaBarDrawer.Draw(e.Graphics, area, False)
                m_areaBarDrawer.Visible = True
                m_areaBarDrawer.IsCloseDisabled = False
            ElseIf area Is ChartWinControl1.Chart.MainArea AndAlso m_MinMaxdAreaIndex > 0 Then
                m_areaBarDrawer.IsMaximized = False
                m_areaBarDrawer.Draw(e.Graphics, area, True)
                m_areaBarDrawer.Visible = True
                m_areaBarDrawer.IsCloseDisabled = True
            End If

            ' Adjustment marks are drawn last, on top of everything else, and only when the chart
            ' option to show them is on.
            If omDynamic Is Nothing OrElse omDynamic.Objects Is Nothing Then Exit Sub
            If Not ChartProperties.Chart_Options_ShowAdjustmentMarks Then Exit Sub

            For Each obj As BaseObject In omDynamic.Objects
                obj.Draw(e.Graphics)
            Next
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the date field of a "key=value;..." status string to the date of the bar at
    ''' CursorPos. The result is passed to m_DataSourceManager, keyed by the symbol label's text.
    ''' </summary>
    Private Sub RefreshChartData(ByVal chartData As String, ByVal CursorPos As Integer)
        Try
            '// this if block checks if the argument cursor pos is out of range or not
            '// and returns if it is
            If Not ((CursorPos >= 0) AndAlso (CursorPos < ChartWinControl1.Chart.DataProvider.Count)) Then
                Return
            End If

            '// get the data to be displayed into an array of data
            Dim data() As String = Strings.Split(chartData, ";")

            For index As Integer = 0 To data.Length - 1
                Dim dataElement As String = data(index)

                ' Only the first element that starts with "Date" is rewritten and the loop exits
                ' after it. If that element does not split into exactly one key and one value, the
                ' loop exits with nothing changed.
                If dataElement.StartsWith("Date") Then
                    '// split the date key-value pair using the = sign
                    Dim date_key_value() As String = Strings.Split(dataElement, "=")

                    If date_key_value.Length <> 2 Then
                        Exit For
                    End If

                    ' Intraday intervals show the date and the time with an unpadded hour
                    ' ("yyyy-MM-dd H:mm:ss"); all other intervals show the date alone.
                    Select Case m_CompanyInterval
                        Case cls_Globals.EnumIntervals.HalfHour, cls_Globals.EnumIntervals.Hourly, cls_Globals.EnumIntervals.OneMinute, _
                        cls_Globals.EnumIntervals.FiveMinutes, cls_Globals.EnumIntervals.TenMinutes, _
                        cls_Globals.EnumIntervals.FifteenMinutes, cls_Globals.EnumIntervals.TwentyMinutes
                            date_key_value(1) = DateTime.FromOADate(ChartWinControl1.Chart.DataProvider("Date")(CursorPos)).ToString("yyyy-MM-dd H:mm:ss")
                        Case Else
                            date_key_value(1) = DateTime.FromOADate(ChartWinControl1.Chart.DataProvider("Date")(CursorPos)).ToString("yyyy-MM-dd")
                    End Select

                    data(index) = Strings.Join(date_key_value, "=")

                    Exit For
                End If
            Next

            ' The fields are joined back with the same ";" separator, so every field other than
            ' the date passes through unchanged.
            m_DataSourceManager.OnMouseMoveChartValues(lblCompanySymbol.Text, Strings.Join(data, ";"))

        Catch ex As Exception
            '// exception is handled by just ignoring it
        End Try
    End Sub

    ''' <summary>
    ''' Fills the shared tooltip form from data, places it 10 pixels right of and below the screen
    ''' mouse position, and asks m_Syncronizer to show it over the chart. In the two early-exit
    ''' cases, the tooltip is scheduled to hide instead.
    ''' </summary>
    Public Sub ShowToolTip(ByVal data As Dictionary(Of String, Object))
        Try
            ' The double negation reduces to this: the quick drawings properties editor exists and
            ' is shown. While that is true, the tooltip is hidden.
            If Not (Not (frm_QuickDrawingsPropertiesEditor.GlobalForm IsNot Nothing) OrElse _
                Not (frm_QuickDrawingsPropertiesEditor.GlobalForm.IsControlShown)) Then
                m_Syncronizer.ScheduleToHide(CustomToolTip.GlobalForm)
                Return
            End If

            ' The tooltip is also hidden while the stored position lies on the area bar that the
            ' last paint marked visible.
            If m_areaBarDrawer.Visible AndAlso m_areaBarDrawer.ContainesPoint(contextMenuPosition.X, contextMenuPosition.Y) Then
                m_Syncronizer.ScheduleToHide(CustomToolTip.GlobalForm)
                Return
            End If

            With CustomToolTip.GlobalForm
                .ClearLabels()
                .FillFromHashable(data)
                .Left = Control.MousePosition.X + 10
                .Top = Control.MousePosition.Y + 10
            End With

            m_Syncronizer.ScheduleToShow(CustomToolTip.GlobalForm, ChartWinControl1, cls_ChartControlSubToolTipSync.EnumToolTipsId.BuyAndSellTooTips)

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same editor test as ShowToolTip. It returns False while the quick drawings
    ''' properties editor exists and is shown, and True otherwise, including when the test itself
    ''' throws.
    ''' </summary>
    Private Function CheckBeforeShow() As Boolean
        Try
            If Not (Not (frm_QuickDrawingsPropertiesEditor.GlobalForm IsNot Nothing) OrElse _
                Not (frm_QuickDrawingsPropertiesEditor.GlobalForm.IsControlShown)) Then
                Return False
            End If
        Catch ex As Exception
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Builds the label-to-value map for the tooltip from a hit test. It returns Nothing when there
    ''' is no formula, when the cursor lies past the formula's dates, when the close is NaN (a
    ''' placeholder bar), or on any error.
    ''' </summary>
    Private Function GetToolTipData(ByRef myHitInfo As FormulaHitInfo) As Dictionary(Of String, Object)
        Try

            Dim buyAndSellToolTipData As New Dictionary(Of String, Object)
            Dim chartCursorPosition As Integer = myHitInfo.CursorPos

            If myHitInfo.Formula Is Nothing OrElse myHitInfo.Formula.DOUBLEDATE.Length - 1 < myHitInfo.CursorPos Then
                Return Nothing
            End If

            If ChartWinControl1.Chart.DataProvider("CLOSE")(chartCursorPosition).ToString.Equals("NaN") Then
                Return Nothing
            End If

            ' The main price formula shows date, close, open, high, low and volume, taking the
            ' labels from entries 9 to 14 of the "ToolTip" translation group; volume is rounded to
            ' a whole number.
            If myHitInfo.Formula.FullName = "FML.MAIN" Then '//Show Ohlcv
                If ChartWinControl1.CurrentDataCycle.CycleBase = DataCycleBase.Daily OrElse _
                    ChartWinControl1.CurrentDataCycle.CycleBase = DataCycleBase.Weekly OrElse _
                    ChartWinControl1.CurrentDataCycle.CycleBase = DataCycleBase.Monthly Then
                    ' For daily, weekly and monthly cycles, the time is formatted as "00:00:00"
                    ' and then replaced with nothing, leaving only the date part of the text.
                    buyAndSellToolTipData.Add(cls_TextTranslation.ArabizingFormText("ToolTip", 9), _
                                              Replace(Date.FromOADate(ChartWinControl1.Chart.DataProvider("DATE")(chartCursorPosition)).ToString("yyyy-MM-dd 00:00:00"), "00:00:00", ""))
                    buyAndSellToolTipData.Add(cls_TextTranslation.ArabizingFormText("ToolTip", 10), _
                                              cls_Globals.convertDoubleData(ChartWinControl1.Chart.DataProvider("CLOSE")(chartCursorPosition)))
                    buyAndSellToolTipData.Add(cls_TextTranslation.ArabizingFormText("ToolTip", 11), _
                                              cls_Globals.convertDoubleData(ChartWinControl1.Chart.DataProvider("OPEN")(chartCursorPosition)))
                    buyAndSellToolTipData.Add(cls_TextTranslation.ArabizingFormText("ToolTip", 12), _
                                              cls_Globals.convertDoubleData(ChartWinControl1.Chart.DataProvider("HIGH")(chartCursorPosition)))
                    buyAndSellToolTipData.Add(cls_TextTranslation.ArabizingFormText("ToolTip", 13), _
                                              cls_Globals.convertDoubleData(ChartWinControl1.Chart.DataProvider("LOW")(chartCursorPosition)))
                    buyAndSellToolTipData.Add(cls_TextTranslation.ArabizingFormText("ToolTip", 14), _
                                              cls_Globals.convertIntegerData(Math.Round(ChartWinControl1.Chart.DataProvider("VOLUME")(chartCursorPosition), 0)))
                Else
                    buyAndSellToolTipData.Add(cls_TextTranslation.ArabizingFormText("ToolTip", 9), Date.FromOADate(ChartWinControl1.Chart.DataProvider("DATE")(chartCursorPosition)).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture))
                    buyAndSellToolTipData.Add(cls_TextTranslation.ArabizingFormText("ToolTip", 10), _
                                              cls_Globals.convertDoubleData(ChartWinControl1.Chart.DataProvider("CLOSE")(chartCursorPosition)))
                    buyAndSellToolTipData.Add(cls_TextTranslation.ArabizingFormText("ToolTip", 11), _
                                              cls_Globals.convertDoubleData(ChartWinControl1.Chart.DataProvider("OPEN")(chartCursorPosition)))
                    buyAndSellToolTipData.Add(cls_TextTranslation.ArabizingFormText("ToolTip", 12), _
                                              cls_Globals.convertDoubleData(ChartWinControl1.Chart.DataProvider("HIGH")(chartCursorPosition)))
                    buyAndSellToolTipData.Add(cls_TextTranslation.ArabizingFormText("ToolTip", 13), _
                                              cls_Globals.convertDoubleData(ChartWinControl1.Chart.DataProvider("LOW")(chartCursorPosition)))
                    buyAndSellToolTipData.Add(cls_TextTranslation.ArabizingFormText("ToolTip", 14), _
                                              cls_Globals.convertIntegerData(Math.Round(ChartWinControl1.Chart.DataProvider("VOLUME")(chartCursorPosition), 0)))
                End If
            Else
                ' Other formulas take the date from their own DOUBLEDATE series and then list each
                ' result line's value, rounded to three decimals.
                If ChartWinControl1.CurrentDataCycle.CycleBase = DataCycleBase.Daily OrElse _
                   ChartWinControl1.CurrentDataCycle.CycleBase = DataCycleBase.Weekly OrElse _
                   ChartWinControl1.CurrentDataCycle.CycleBase = DataCycleBase.Monthly Then
                    buyAndSellToolTipData.Add(cls_TextTranslation.ArabizingFormText("ToolTip", 9), _
                                              Replace(Date.FromOADate(myHitInfo.Formula.DOUBLEDATE(myHitInfo.CursorPos)).ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture), "00:00:00", ""))
                Else
                    buyAndSellToolTipData.Add(cls_TextTranslation.ArabizingFormText("ToolTip", 9), _
                                              Date.FromOADate(myHitInfo.Formula.DOUBLEDATE(myHitInfo.CursorPos)).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture))
                End If

                ' //General
                For Each formula As FormulaData In myHitInfo.FormulaResult
                    ' Point-and-figure lines and Ichimoku lines are left out of the list.
                    If formula.FormulaType = FormulaType.PnF Or formula.RenderType = FormulaRenderType.Ichimoku Then
                        Continue For
                    End If

                    If formula.Name Is Nothing Then
                        If (Not (formula.Data(myHitInfo.CursorPos).ToString.Equals("NaN"))) Then
                            ' Several unnamed lines of one formula (its level lines) share that
                            ' label; the last one's value stands.
                            buyAndSellToolTipData(formula.ParentFormula.DisplayName) = _
                                                     cls_Globals.convertDoubleData(Math.Round(formula.Data(myHitInfo.CursorPos), 3))
                        End If
                    Else
                        ' Named lines use Add, so two lines with the same name raise an exception;
                        ' it is caught below and the whole tooltip comes back as Nothing.
                        If (Not (formula.Data(myHitInfo.CursorPos).ToString.Equals("NaN"))) Then
                            buyAndSellToolTipData.Add(formula.Name, _
                                                     cls_Globals.convertDoubleData(Math.Round(formula.Item(myHitInfo.CursorPos), 3)))
                        End If
                    End If
                Next
            End If

            Return buyAndSellToolTipData
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Moves a new object's anchor upward until it no longer sits on an existing object's first
    ''' control point, so stacked marks do not cover each other. Each match shifts the point 16
    ''' pixels higher on screen and converts it back to a value through the main area's Y axis. The
    ''' caller receives the new Y through the ByRef argument.
    ''' </summary>
    Private Sub UpdateObject_Y_Position(ByRef omDynamic As ObjectManager, ByRef objectPoint_X As Double, ByRef objectPoint_Y As Double)
        Try
            Dim obj As BaseObject
            Dim i As Integer
            Dim blnFound As Boolean = False
            Dim objectPoint As ObjectPoint

            ' At most 11 shifts are made, and the search ends early as soon as a pass finds no
            ' object at the current point. Matching uses exact double equality on X and Y, and X
            ' is never changed.
            For i = 0 To 10
                blnFound = False
                For Each obj In omDynamic.Objects
                    objectPoint = obj.ControlPoints(0)
                    If objectPoint.X = objectPoint_X AndAlso objectPoint.Y = objectPoint_Y Then
                        Dim pt As PointF = obj.ToPointF(objectPoint)
                        pt.Y -= 16
                        objectPoint_Y = ChartWinControl1.Chart.MainArea.AxisY.GetValueFromY(pt.Y)
                        blnFound = True
                        Exit For
                    End If
                Next
                If Not blnFound Then Exit Sub
            Next
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
End Class
