' Maximizes a selected chart area and restores the layout again, each time in three animated
' resize steps, and rescales a general index series against the company's close. It also sets the
' chart's time window, the empty bars after the last bar, the cursor date format and the data
' cycle from the company period and interval, and it handles pointer movement for tooltips, the
' cursor and the chart values window. ResizeAreaClicked chooses between maximize, restore and
' switch. It records area heights in m_Heights, and AnimatedMaximize or AnimatedMinimize then work
' out per-step deltas and pass them through updateSize with the same parameters as DoBuildFream.
' m_MinMaxdAreaIndex, lastMaximizedAreaIndex, m_Heights and the lastCalcualtedAreaHeights cache
' are shared by all of these, and most methods log exceptions through cls_Globals.ErrorLog and
' return normally.
Option Strict Off
Option Explicit On

Imports RalreVel
Imports RalreVel.DataProvider
Imports RalreVel.TickerForm
Imports RalreVel.TickerDrawing

Partial Public Class TickerChartChartControl
    Inherits System.Windows.Forms.UserControl

#Region " Class Members "

#End Region
#Region "Drawing Obj Manager"
#End Region


#Region "Sub"

#End Region


#Region " Events "
    ''' <summary>
    ''' Signature of one animation step: the index of the growing area, its height gain, and the
    ''' per-area amounts subtracted from every other area; DoBuildFream takes the same parameters.
    ''' </summary>
    Private Delegate Sub BuildMaximizeFream(ByVal selected As Integer, ByVal inc As Integer, ByVal dec() As Integer)
    ''' <summary>
    ''' Handler signatures for indicator, drawing and object-manager notifications; only their
    ''' parameter lists are defined here.
    ''' </summary>
    Public Delegate Sub IndicatorAddedEventHandle(ByVal sender As Object, ByVal indicatorName As String, ByVal isMA As Boolean)
    Public Delegate Sub IndicatorUpdatedEventHandler(ByVal sender As Object, ByVal indicatorName As String)
    Public Delegate Sub TechnicalDrawingAddedEventHander(ByVal sender As Object, ByVal obj As Type, ByVal init As String)
    Public Delegate Sub TechnicalDrawingObject_ChangedEventHandler(ByVal obj As Object)
    Public Delegate Sub TickerChart_Object_Manager_AfterCreateFinishedEventHandler(ByVal sender As Object, ByVal [Object] As BaseObject)
    Public Delegate Sub TickerChart_Object_Manager_AfterCreateStartEventHandler(ByVal sender As Object, ByVal obj As BaseObject)
    Public Delegate Sub TickerChart_Object_Manager_AfterSelectEventHandler(ByVal sender As Object, ByVal [Object] As BaseObject)

#End Region


#Region "Company Historical Data "
    ''' <summary>
    ''' Returns a pair of arrays, the rescaled index closes first and the index highs second; when
    ''' index comparison is off, or anything throws, both arrays are empty.
    ''' </summary>
    Private Function GetCompanyDailyDataGeneral() As Double()()
        Dim indexHLCData As Double()()
        Dim newIndexClose As Double()
        Dim newIndexHigh As Double()
        Dim actualCurrentClose As Double
        Dim ratio As Double
        Dim I As Integer
        Dim k As Integer
        Try
            If Not m_CompareWithGeneralIndex Then
                Return New Double(1)() {New Double() {}, New Double() {}}
            Else
                indexHLCData = DataSourceManager.GetCompanyGeneralIndexData(m_CompanySymbol)
                ' Slots 5 and 3 of the returned data are taken as the high and close series.
                newIndexHigh = indexHLCData(5)
                newIndexClose = indexHLCData(3)
                actualCurrentClose = 0

                ' The company's close at position 0 is the anchor; with no provider or no close
                ' values actualCurrentClose stays 0, so the ratio below becomes 0.
                If Not ChartWinControl1.Chart.DataProvider Is Nothing AndAlso ChartWinControl1.Chart.DataProvider("Close").Length > 0 Then
                    actualCurrentClose = ChartWinControl1.Chart.DataProvider("Close")(0)
                End If
                ratio = 1
                ' Ratio keeps 1 when there are no highs or the first index close is 0, which
                ' avoids a division by zero.
                If newIndexHigh.Length > 0 AndAlso (newIndexClose(0) <> 0) Then
                    ' Example: a company close of 50 and a first index close of 2000 give a ratio
                    ' of 0.025, so an index close of 2100 becomes 52.5 and the index line is drawn
                    ' on the company's price scale.
                    ratio = actualCurrentClose / newIndexClose(0)
                End If

                I = 0
                For k = 0 To newIndexHigh.Length - 1

                    newIndexClose(I) *= ratio
                    I = I + 1


                Next k

                Return New Double(1)() {newIndexClose, newIndexHigh}
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return New Double(1)() {New Double() {}, New Double() {}}

    End Function
#End Region


#Region "public function "

    ''' <summary>
    ''' Handles the area maximize button in three cases: no area maximized yet, a different area
    ''' maximized, or the same area maximized; area 0 is never maximized and only clears the state.
    ''' </summary>
    Private Sub ResizeAreaClicked()
        Dim I As Integer
        Try
            If m_MinMaxdAreaIndex = 0 Then
                ClearMaxMinState()
                Return
            End If
            ' Heights are captured before AnimatedMaximize changes any Rect, because
            ' AnimatedMinimize later animates back toward exactly these values.
            If m_MinMaxdAreaIndex = -1 AndAlso Not ChartWinControl1.Chart.SelectedArea Is Nothing Then

                m_MinMaxdAreaIndex = ChartWinControl1.Chart.Areas.IndexOf(ChartWinControl1.Chart.SelectedArea)
                lastMaximizedAreaIndex = m_MinMaxdAreaIndex
                ReDim m_Heights(ChartWinControl1.Chart.Areas.Count - 1)
                For I = 0 To m_Heights.Length - 1
                    m_Heights(I) = ChartWinControl1.Chart.Areas(I).Rect.Height
                Next

                AnimatedMaximize(Nothing, Nothing)
                minMaxImg = My.Resources.Resources.minimize_512
                ChartWinControl1.NeedRedraw()
            ElseIf lastMaximizedAreaIndex <> -1 AndAlso lastMaximizedAreaIndex <> ChartWinControl1.Chart.Areas.IndexOf(ChartWinControl1.Chart.SelectedArea) Then
                minMaxImg = My.Resources.Resources.minimize_512
                ChartWinControl1.NeedRedraw()
                AnimatedMinimizeThenMaximize(Nothing, Nothing)


            Else
                AnimatedMinimize(Nothing, Nothing)
                minMaxImg = My.Resources.Resources.maximize_512
                lastMaximizedAreaIndex = -1
                ChartWinControl1.NeedRedraw()
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)

        End Try
    End Sub
#End Region

#Region "Minimize&Maximize"
    ''' <summary>
    ''' Restores the area recorded in lastMaximizedAreaIndex and then maximizes the currently
    ''' selected area.
    ''' </summary>
    Private Sub AnimatedMinimizeThenMaximize(ByVal sender As Object, ByVal e As EventArgs)
        Dim I As Integer
        Try
            If lastMaximizedAreaIndex = 0 Then
                ClearMaxMinState()

                Return
            End If
            ' AnimatedMinimize works on m_MinMaxdAreaIndex, so the old area's index is put there
            ' first; AnimatedMinimize itself resets it to -1.
            m_MinMaxdAreaIndex = lastMaximizedAreaIndex
            AnimatedMinimize(Nothing, Nothing)

            System.Threading.Thread.Sleep(100)
            ' The snapshot is retaken after the restore so that the next restore returns to the
            ' unmaximized layout and not to the old maximized one.
            ReDim m_Heights(ChartWinControl1.Chart.Areas.Count - 1)
            For I = 0 To m_Heights.Length - 1
                m_Heights(I) = ChartWinControl1.Chart.Areas(I).Rect.Height
            Next
            m_MinMaxdAreaIndex = ChartWinControl1.Chart.Areas.IndexOf(ChartWinControl1.Chart.SelectedArea)
            lastMaximizedAreaIndex = m_MinMaxdAreaIndex
            AnimatedMaximize(Nothing, Nothing)

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Shrinks the maximized area back toward its height in m_Heights over three equal steps, and
    ''' moves every other area back toward its own saved height.
    ''' </summary>
    Private Sub AnimatedMinimize(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim dec() As Integer
            Dim fraq As Integer = 3
            Dim area_height As Integer
            ReDim dec(ChartWinControl1.Chart.Areas.Count - 1)
            For I As Integer = 0 To dec.Length - 1
                area_height = ChartWinControl1.Chart.Areas(I).Rect.Height
                ' If the chart now has more areas than when the heights were captured, the first
                ' area without a saved height gets 0 and the loop stops, so later areas also keep
                ' 0.
                If I = m_Heights.Length Then
                    dec(I) = 0
                    Exit For
                Else
                    ' dec is one third of the excess over the saved height; VB's / divides as a
                    ' Double and the assignment rounds, so a 100 px excess gives 33 per step and
                    ' 99 in total, leaving the area 1 px off.
                    dec(I) = (area_height - m_Heights(I)) / fraq
                End If
            Next
            For I As Integer = 1 To fraq
                ' The selected area receives the negated delta and shrinks; for example, an area
                ' now 300 high with 150 saved loses 50 per step, while a neighbour now 60 with 120
                ' saved has dec -20 and grows by 20 per step.
                ChartWinControl1.Invoke(updateSize, m_MinMaxdAreaIndex, dec(m_MinMaxdAreaIndex) * -1, dec)
                Threading.Thread.Sleep(5)
            Next
            ' No area is maximized after the restore, and the cached percentages from the
            ' animation are dropped.
            m_MinMaxdAreaIndex = -1
            lastCalcualtedAreaHeights.Clear()
            isDragging = False
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)

        End Try

    End Sub
    ''' <summary>
    ''' Grows the selected area to 60% of the chart rectangle height in three steps, taking the
    ''' space from the areas above and below it.
    ''' </summary>
    Private Sub AnimatedMaximize(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If m_MinMaxdAreaIndex = 0 Then
                ClearMaxMinState()
                Return
            End If
            Dim fraq As Integer = 3
            ' Example: a chart rect 500 high gives a target of 500 * 0.3 * 2 = 300 px.
            Dim heighttodivedtoareas As Integer = ChartWinControl1.Chart.Rect.Height * 0.3 * 2
            Dim selectedArea As RalreVel.FormulaArea = ChartWinControl1.Chart.Areas(m_MinMaxdAreaIndex)
            Dim selectedAreaHeightDiff As Integer = heighttodivedtoareas - selectedArea.Rect.Height
            ' An area already within 9 px of the target is left as it is.
            If selectedAreaHeightDiff < 9 Then
                Return
            End If
            Dim topareascount As Integer = m_MinMaxdAreaIndex
            Dim bottomareascount As Integer = ChartWinControl1.Chart.Areas.Count - (m_MinMaxdAreaIndex + 1)
            ' The space above is measured from the first area's top to the selected area's top,
            ' and the space below from the selected area's bottom to the last area's bottom.
            Dim selectedtotopHeight As Integer = selectedArea.Rect.Y - ChartWinControl1.Chart.Areas(0).Rect.Y
            Dim selectedtoBottomHeight As Integer = ChartWinControl1.Chart.Areas(ChartWinControl1.Chart.Areas.Count - 1).Rect.Bottom - selectedArea.Rect.Bottom
            Dim toparea_avgHeightstep As Integer = (ChartWinControl1.Height - heighttodivedtoareas) / (topareascount + bottomareascount)
            Dim totalheights As Integer = selectedtotopHeight + selectedtoBottomHeight
            ' The growth is taken from the areas above and below in proportion to their space.
            ' Example: 200 px above, 100 px below and 180 px needed takes 120 px from the top side
            ' and 60 px from the bottom side. Each area gives in proportion to its own height,
            ' so none is shrunk past zero.
            Dim totopHeightinc As Integer = (selectedtotopHeight / totalheights) * selectedAreaHeightDiff
            Dim tobottomHeightinc As Integer = (selectedtoBottomHeight / totalheights) * selectedAreaHeightDiff
            Dim anc() As Integer
            ReDim anc(ChartWinControl1.Chart.Areas.Count - 1)
            ' A side with no areas is counted as 1 only to avoid dividing by zero; its share is
            ' already 0 because its measured space is 0.
            If bottomareascount = 0 Then
                bottomareascount = 1
            End If

            If topareascount = 0 Then
                topareascount = 1
            End If
            Dim topareaInc As Integer = totopHeightinc / topareascount
            Dim bottomareaInc As Integer = tobottomHeightinc / bottomareascount
            Dim currentHeight As Integer
            For I As Integer = 0 To m_MinMaxdAreaIndex - 1
                currentHeight = ChartWinControl1.Chart.Areas(I).Rect.Height
                If topareaInc = 0 Then
                    anc(I) = 0
                Else
                    ' Per-step loss of each upper area: its share of the top-side amount, divided
                    ' by three steps; with 200 px above, 120 px to give and an area 80 high, 80 /
                    ' 200 * 120 / 3 = 16 px per step, 48 in total.
                    anc(I) = currentHeight / selectedtotopHeight * totopHeightinc / fraq
                End If
            Next
            For I As Integer = m_MinMaxdAreaIndex + 1 To ChartWinControl1.Chart.Areas.Count - 1
                currentHeight = ChartWinControl1.Chart.Areas(I).Rect.Height
                If bottomareaInc = 0 Then
                    anc(I) = 0
                Else
                    ' Lower areas use the same formula against the space below the selected area.
                    anc(I) = currentHeight / selectedtoBottomHeight * tobottomHeightinc / fraq
                End If
            Next
            lastCalcualtedAreaHeights.Clear()
            For I As Integer = 1 To fraq
                ' Each step runs on the chart control's thread through Invoke; with a 180 px
                ' difference the selected area gains CInt(60) = 60 px per step.
                ChartWinControl1.Invoke(updateSize, m_MinMaxdAreaIndex, CInt(selectedAreaHeightDiff / fraq), anc)
                Threading.Thread.Sleep(5)
            Next
            If m_MinMaxdAreaIndex = 0 Then lastCalcualtedAreaHeights.Clear()
            isDragging = False
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Applies one animation step: inc is added to the selected area, dec(i) is subtracted from
    ''' each other area, and every area's HeightPercent is then rebuilt from the new Rect heights.
    ''' </summary>
    Private Sub DoBuildFream(ByVal selected As Integer, ByVal inc As Integer, ByVal dec() As Integer)
        Try
            ' -1 means that no area is being maximized, so nothing is resized.
            If selected = -1 Then Return
            ' AreaPercent is reapplied from the value saved on the last mouse-up before the
            ' heights are changed.
            ChartWinControl1.AreaPercent = m_AreaPercent
            lastCalcualtedAreaHeights.Clear()
            Dim areaIndex As Integer
            For areaIndex = 0 To selected - 1
                Dim area As RalreVel.FormulaArea = ChartWinControl1.Chart.Areas(areaIndex)
                ' Steps build on the current Rect heights, so three calls add up to the full
                ' change; a negative dec makes an area taller.
                area.Rect.Height = area.Rect.Height - dec(areaIndex)
            Next
            Dim ara As RalreVel.FormulaArea = ChartWinControl1.Chart.Areas(selected)
            ara.Rect.Height = ara.Rect.Height + inc
            For areaIndex = selected + 1 To ChartWinControl1.Chart.Areas.Count - 1
                Dim area As RalreVel.FormulaArea = ChartWinControl1.Chart.Areas(areaIndex)
                area.Rect.Height = area.Rect.Height - dec(areaIndex)
            Next
            For Each area As RalreVel.FormulaArea In ChartWinControl1.Chart.Areas
                ' HeightPercent is stored on a 0 to 100 scale of the chart control's height, so an
                ' area 150 high in a 500 high control gets 30, and the same value is cached per
                ' area.
                area.HeightPercent = area.Rect.Height / ChartWinControl1.Height * 100
                lastCalcualtedAreaHeights.Add(area, area.HeightPercent)
            Next
            ChartWinControl1.NeedRedraw()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)

        End Try

    End Sub


    ''' <summary>
    ''' Marks that no area is maximized and empties the height cache, which makes
    ''' ReloadLastCalculatedHeights do nothing.
    ''' </summary>
    Private Sub ClearMaxMinState()
        lastCalcualtedAreaHeights.Clear()
        m_MinMaxdAreaIndex = -1
        lastMaximizedAreaIndex = -1
    End Sub
    ''' <summary>
    ''' Rebuilds the cache from the current Rect heights while a splitter is dragged; here the value
    ''' is the plain fraction of the control height, so 150 of 500 gives 0.3.
    ''' </summary>
    Private Sub RecalculateLastHeights()
        lastCalcualtedAreaHeights.Clear()
        For Each area As RalreVel.FormulaArea In ChartWinControl1.Chart.Areas
            area.HeightPercent = area.Rect.Height / ChartWinControl1.Height
            lastCalcualtedAreaHeights.Add(area, area.HeightPercent)
        Next
    End Sub
    ''' <summary>
    ''' Puts cached HeightPercent values back on the FormulaArea instances that are keys in the
    ''' cache; areas without an entry keep their value, and an empty cache changes nothing.
    ''' </summary>
    Private Sub ReloadLastCalculatedHeights()
        If lastCalcualtedAreaHeights.Count = 0 Then Return
        For Each area As RalreVel.FormulaArea In ChartWinControl1.Chart.Areas
            If lastCalcualtedAreaHeights.ContainsKey(area) Then
                area.HeightPercent = lastCalcualtedAreaHeights(area)
            End If
        Next

    End Sub

#End Region
#Region "private functions"

    ''' <summary>
    ''' Sets the visible time window: the end is the last bar's day and the start is the company
    ''' period counted back from the market's last trading date.
    ''' </summary>
    Private Sub LoadCompanyZoom()
        Dim latestMarketDate As Date
        Dim latestDataDate As Date
        Try
            If ChartWinControl1.Chart Is Nothing Then Exit Sub
            If ChartWinControl1.Chart.DataProvider Is Nothing Then Exit Sub
            ' Math.Floor drops the fractional part of the OLE date, which holds the time of day,
            ' so the start falls at midnight.
            latestMarketDate = Date.FromOADate(Math.Floor(m_DataSourceManager.GetMarketLastTradingDate(m_CompanySymbol)))
            latestDataDate = Now
            ' With no DATE values the end falls back to today's date.
            If ChartWinControl1.Chart.DataProvider("DATE").Length > 0 Then
                latestDataDate = Date.FromOADate(ChartWinControl1.Chart.DataProvider("DATE")(ChartWinControl1.Chart.DataProvider("DATE").Length - 1))
            End If
            ' 23:59:59 keeps every bar of the last day inside the window.
            ChartWinControl1.EndTime = New Date(latestDataDate.Year, latestDataDate.Month, latestDataDate.Day, 23, 59, 59)
            Select Case m_CompanyPeriod
                Case cls_Globals.EnumPeriods.OneDay
                    ChartWinControl1.StartTime = latestMarketDate
                Case cls_Globals.EnumPeriods.TwoDays
                    ' Multi-day periods count the last trading day itself, so TwoDays goes back
                    ' one day and ThreeDays two.
                    ChartWinControl1.StartTime = latestMarketDate.AddDays(-1)
                Case cls_Globals.EnumPeriods.ThreeDays
                    ChartWinControl1.StartTime = latestMarketDate.AddDays(-2)

                Case cls_Globals.EnumPeriods.OneWeek
                    ChartWinControl1.StartTime = latestMarketDate.AddDays(-7)
                Case cls_Globals.EnumPeriods.TwoWeeks
                    ChartWinControl1.StartTime = latestMarketDate.AddDays(-14)
                Case cls_Globals.EnumPeriods.OneMonth
                    ChartWinControl1.StartTime = latestMarketDate.AddMonths(-1)
                Case cls_Globals.EnumPeriods.TwoMonths
                    ChartWinControl1.StartTime = latestMarketDate.AddMonths(-2)
                Case cls_Globals.EnumPeriods.ThreeMonths
                    ChartWinControl1.StartTime = latestMarketDate.AddMonths(-3)
                Case cls_Globals.EnumPeriods.SixMonths
                    ChartWinControl1.StartTime = latestMarketDate.AddMonths(-6)
                Case cls_Globals.EnumPeriods.YTD
                    ChartWinControl1.StartTime = New Date(latestMarketDate.Year, 1, 1)
                Case cls_Globals.EnumPeriods.OneYear
                    ChartWinControl1.StartTime = latestMarketDate.AddYears(-1)
                Case cls_Globals.EnumPeriods.TwoYears
                    ChartWinControl1.StartTime = latestMarketDate.AddYears(-2)
                Case cls_Globals.EnumPeriods.ThreeYears
                    ChartWinControl1.StartTime = latestMarketDate.AddYears(-3)
                Case cls_Globals.EnumPeriods.FiveYears
                    ChartWinControl1.StartTime = latestMarketDate.AddYears(-5)
                Case cls_Globals.EnumPeriods.TenYears
                    ChartWinControl1.StartTime = latestMarketDate.AddYears(-10)
                Case cls_Globals.EnumPeriods.All
                    ' All is taken as 100 years back; a period that is not listed leaves StartTime
                    ' as it was.
                    ChartWinControl1.StartTime = latestMarketDate.AddYears(-100)
            End Select
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)

        End Try


    End Sub

    ''' <summary>
    ''' Sets the number of empty bar slots after the last bar: 20 for intraday and daily intervals,
    ''' 4 weekly, and 1 for monthly and longer; an unlisted interval keeps the current value.
    ''' </summary>
    Private Sub UpdateAfterBars()
        Try
            Select Case m_CompanyInterval
                Case cls_Globals.EnumIntervals.OneMinute
                    ChartWinControl1.AfterBars = 20
                Case cls_Globals.EnumIntervals.FiveMinutes
                    ChartWinControl1.AfterBars = 20
                Case cls_Globals.EnumIntervals.TenMinutes
                    ChartWinControl1.AfterBars = 20
                Case cls_Globals.EnumIntervals.FifteenMinutes
                    ChartWinControl1.AfterBars = 20
                Case cls_Globals.EnumIntervals.TwentyMinutes
                    ChartWinControl1.AfterBars = 20
                Case cls_Globals.EnumIntervals.HalfHour
                    ChartWinControl1.AfterBars = 20
                Case cls_Globals.EnumIntervals.Hourly
                    ChartWinControl1.AfterBars = 20
                Case cls_Globals.EnumIntervals.Daily
                    ChartWinControl1.AfterBars = 20
                Case cls_Globals.EnumIntervals.Weekly
                    ChartWinControl1.AfterBars = 4
                Case cls_Globals.EnumIntervals.Monthly
                    ChartWinControl1.AfterBars = 1
                Case cls_Globals.EnumIntervals.Quarterly
                    ChartWinControl1.AfterBars = 1
                Case cls_Globals.EnumIntervals.Yearly
                    ChartWinControl1.AfterBars = 1
            End Select
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Intraday intervals show the time of day at the cursor, and longer intervals show the date
    ''' with the full weekday name.
    ''' </summary>
    Private Sub UpdateDataDateFormat()
        Try
            If m_CompanyInterval = cls_Globals.EnumIntervals.OneMinute OrElse _
                m_CompanyInterval = cls_Globals.EnumIntervals.FiveMinutes OrElse _
                 m_CompanyInterval = cls_Globals.EnumIntervals.TenMinutes OrElse _
                  m_CompanyInterval = cls_Globals.EnumIntervals.FifteenMinutes OrElse _
                   m_CompanyInterval = cls_Globals.EnumIntervals.TwentyMinutes OrElse _
                    m_CompanyInterval = cls_Globals.EnumIntervals.HalfHour OrElse _
                     m_CompanyInterval = cls_Globals.EnumIntervals.Hourly Then
                ChartWinControl1.Chart.XCursorFormat = "yyyy-MM-dd HH:mm:ss"
            Else
                ChartWinControl1.Chart.XCursorFormat = "yyyy-MM-dd dddd"
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)

        End Try

    End Sub
    ''' <summary>
    ''' Maps the company interval to the chart's data cycle; the multi-minute cycles are parsed from
    ''' their names.
    ''' </summary>
    Private Sub UpdateDataCycle()
        Try
            Select Case m_CompanyInterval
                Case cls_Globals.EnumIntervals.OneMinute
                    ChartWinControl1.CurrentDataCycle = RalreVel.DataCycle.Minute
                Case cls_Globals.EnumIntervals.FiveMinutes
                    ChartWinControl1.CurrentDataCycle = RalreVel.DataCycle.Parse("Minute5")
                Case cls_Globals.EnumIntervals.TenMinutes
                    ChartWinControl1.CurrentDataCycle = RalreVel.DataCycle.Parse("Minute10")
                Case cls_Globals.EnumIntervals.FifteenMinutes
                    ChartWinControl1.CurrentDataCycle = RalreVel.DataCycle.Parse("Minute15")
                Case cls_Globals.EnumIntervals.TwentyMinutes
                    ChartWinControl1.CurrentDataCycle = RalreVel.DataCycle.Parse("Minute20")
                Case cls_Globals.EnumIntervals.HalfHour
                    ChartWinControl1.CurrentDataCycle = RalreVel.DataCycle.Parse("Minute30")
                Case cls_Globals.EnumIntervals.Hourly
                    ChartWinControl1.CurrentDataCycle = RalreVel.DataCycle.Hour
                Case cls_Globals.EnumIntervals.Daily
                    ChartWinControl1.CurrentDataCycle = RalreVel.DataCycle.Day
                Case cls_Globals.EnumIntervals.Weekly
                    ChartWinControl1.CurrentDataCycle = RalreVel.DataCycle.Week
                Case cls_Globals.EnumIntervals.Monthly
                    ChartWinControl1.CurrentDataCycle = RalreVel.DataCycle.Month
                Case cls_Globals.EnumIntervals.Quarterly
                    ChartWinControl1.CurrentDataCycle = RalreVel.DataCycle.Quarter
                Case cls_Globals.EnumIntervals.Yearly
                    ChartWinControl1.CurrentDataCycle = RalreVel.DataCycle.Year
            End Select
            ' The cycle is also pushed to the data provider; without a provider this throws and
            ' the exception is logged, while an unlisted interval still pushes the previous cycle.
            ChartWinControl1.Chart.DataProvider.DataCycle = ChartWinControl1.CurrentDataCycle
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)

        End Try
    End Sub
#End Region

#Region "HistoryDataBaseManager"
    Private Class HistoryDataBaseManager
        Inherits DataManagerBase
        ''' <summary>
        ''' Returns CommonDataProvider.Empty; the provider built with Code is returned only if
        ''' SetStringData throws.
        ''' </summary>
        Public Overrides Function GetData(ByVal Code As String, ByVal Count As Integer) As IDataProvider
            Dim Provider As New RalreVel.DataProvider.CommonDataProvider(Me)
            Try
                Provider.SetStringData("Code", Code)
                Provider = RalreVel.DataProvider.CommonDataProvider.Empty
                Return Provider
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)

            End Try
            Return Provider

        End Function
    End Class

#End Region

#Region "Chart Functions "

    Public Sub RefreshChart()
        Try
            ChartWinControl1.NeedRefresh()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)

        End Try
    End Sub


#End Region

#Region " Public Functions "

    ''' <summary>
    ''' ExtendRatio moves one step toward 0 and the future data reloads; at 0 the method returns
    ''' without a reload.
    ''' </summary>
    Public Sub ShrinkChart()
        Try
            If ExtendRatio = 0 Then Return
            ExtendRatio = ExtendRatio - 1
            If ExtendRatio < 0 Then ExtendRatio = 0
            LoadFuturData(True, Nothing)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)

        End Try
    End Sub
    ''' <summary>
    ''' ExtendRatio moves one step toward 5 and the future data reloads; at 5 the method returns
    ''' without a reload.
    ''' </summary>
    Public Sub ExpandChart()
        Try
            If ExtendRatio = 5 Then Return

            ExtendRatio = ExtendRatio + 1
            If ExtendRatio > 5 Then ExtendRatio = 5
            LoadFuturData(True, Nothing)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Converts a point in ChartWinControl1's client coordinates, not this control's, to screen
    ''' coordinates.
    ''' </summary>
    Public Function ChartPointToScreen(ByVal pnt As System.Drawing.Point) As System.Drawing.Point
        Return ChartWinControl1.PointToScreen(pnt)
    End Function

    Public Sub SaveAsDefaults()
        m_ChartProperties.SaveAsDefualts()
    End Sub
    Public Sub SaveAsDefaults(ByVal filename As String)
        m_ChartProperties.WriteProperties(filename)
    End Sub
    ''' <summary>
    ''' The properties are read first and then applied, so the chart shows the defaults just loaded.
    ''' </summary>
    Public Sub LoadFromDefaults()
        ChartProperties.LoadFromDefualts()
        SetChartProperties()
    End Sub
    ''' <summary>
    ''' Same order as above, but the properties come from the given file.
    ''' </summary>
    Public Sub LoadFromDefaults(ByVal filename As String)
        ChartProperties.ReadProperties(filename)
        SetChartProperties()
    End Sub
    Public Sub Rescale_YAxis()
        Try
            ChartWinControl1.AutoScaleAxisY()
            ChartWinControl1.NeedRefresh()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)

        End Try
    End Sub
#End Region
#Region "Mouse Events"

    ''' <summary>
    ''' For the left button only, a hit test and an object lookup are made; the checks return early
    ''' while designing, in a zoom mode, over an object or formula, with an object selected, or away
    ''' from the Y axis.
    ''' </summary>
    Private Sub ChartOrLabel_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ChartWinControl1.MouseDown, lblCompanySymbol.MouseDown
        Try


            Dim hitInfo As FormulaHitInfo
            Dim hitInfoo As FormulaHitInfo = Me.ChartWinControl1.Chart.GetHitInfo(CType(e.X, Single), CType(e.Y, Single))

            If (e.Button = MouseButtons.Left) Then
                Dim objectSelected As BaseObject
                objectSelected = Object_Manager.GetObjectAt(e.X, e.Y)
                hitInfo = Me.ChartWinControl1.Chart.GetHitInfo(CType(e.X, Single), CType(e.Y, Single))

                If Me.ChartWinControl1.Designing Then Exit Sub
                If Me.ChartWinControl1.MouseZoomMode <> MouseZoomMode.None Then Exit Sub
                If objectSelected IsNot Nothing Then Exit Sub
                If Object_Manager.SelectedObject IsNot Nothing Then Exit Sub
                If hitInfo.Formula IsNot Nothing Then Exit Sub
                If hitInfo.HitType <> FormulaHitType.AxisY Then Exit Sub
            End If

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)

        End Try
    End Sub
    ''' <summary>
    ''' An empty cache means that no maximized layout is recorded, so the indices are reset and the
    ''' next click starts a fresh maximize.
    ''' </summary>
    Private Sub ChartOrLabel_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ChartWinControl1.MouseUp, lblCompanySymbol.MouseUp
        Try

            If lastCalcualtedAreaHeights.Count = 0 Then ClearMaxMinState()
            ChartWinControl1.ChartDragMode = DragMode()
            ' The current AreaPercent is kept for DoBuildFream to reapply before each animation
            ' step.
            m_AreaPercent = ChartWinControl1.AreaPercent
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)

        End Try
    End Sub
    Private Sub ChartOrLabel_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ChartWinControl1.MouseMove, lblCompanySymbol.MouseMove
        Try
            ' The context menu, the properties dialogs and the drawing operations act on the last
            ' point the pointer was seen at.
            contextMenuPosition = e.Location
            ' Pointer moves over the symbol label only update the position; everything below needs
            ' the chart's hit test.
            If sender IsNot ChartWinControl1 Then Return

            ' While a splitter is dragged, the cached area heights follow the new layout.
            If isResizingArea Then RecalculateLastHeights()

            ' A repaint when an area toolbar button changes its highlight or the pointer enters
            ' another area, so NativePaint draws the toolbar on the area under the pointer.
            Dim hitInfo As FormulaHitInfo = ChartWinControl1.Chart.GetHitInfo(e.X, e.Y)
            If Not m_areaBarDrawer.OnMouseMove(e.Location).IsEmpty OrElse hitInfo.Area IsNot lastHitArea Then
                lastHitArea = hitInfo.Area
                ChartWinControl1.NeedRedraw()
            End If

            ' A hand over the area toolbar; the cursor found on entering it comes back on leaving.
            If m_areaBarDrawer.Visible AndAlso m_areaBarDrawer.ContainesPoint(e.Location) Then
                If myCursor Is Nothing Then
                    myCursor = ChartWinControl1.Cursor
                    ChartWinControl1.Cursor = Cursors.Hand
                End If
            ElseIf myCursor IsNot Nothing Then
                ChartWinControl1.Cursor = myCursor
                myCursor = Nothing
            End If

            ' A split or dividend sign shows its text in the balloon tooltip.
            Dim sign As BaseObject = omDynamic.GetObjectAt(e.X, e.Y)
            If sign IsNot Nothing AndAlso toolTipString.ContainsKey(sign) Then
                If Not isToolTipVisible Then
                    ' The text is split on "|": the first part is the title and the rest are the
                    ' body lines, so "A|B|C" shows title A over B and C; text without "|" shows
                    ' the title with an empty body.
                    Dim tip() As String = CStr(toolTipString(sign)).Split("|"c)
                    TT1.ToolTipTitle = tip(0)
                    TT1.Show(String.Join(vbNewLine, tip, 1, tip.Length - 1), ChartWinControl1, e.X + 10, e.Y + 10)
                    isToolTipVisible = True
                End If
            ElseIf isToolTipVisible Then
                TT1.Hide(ChartWinControl1)
                isToolTipVisible = False
            End If

            ' The bar under the pointer goes to the program's chart values window.
            Dim cursorPos As Integer = hitInfo.CursorPos
            Dim provider As IDataProvider = ChartWinControl1.Chart.DataProvider
            ' Only positions from 0 to Count - 1 are sent, so a pointer outside the loaded bars
            ' sends nothing.
            If m_DataSourceManager IsNot Nothing AndAlso provider IsNot Nothing AndAlso cursorPos >= 0 AndAlso cursorPos < provider.Count Then
                RefreshChartData("Date=" & provider("DATE")(cursorPos) & ";Open=" & provider("OPEN")(cursorPos) & ";High=" & provider("HIGH")(cursorPos) & _
                                 ";Low=" & provider("LOW")(cursorPos) & ";Close=" & provider("CLOSE")(cursorPos) & ";Volume=" & provider("VOLUME")(cursorPos), cursorPos)
            End If

            ' The series under the pointer shows its values in the chart tooltip.
            Dim toolTipData As Dictionary(Of String, Object) = Nothing
            ' GetToolTipData runs only when CheckBeforeShow allows it; otherwise, or when it
            ' returns nothing, an open tooltip is handed to m_Syncronizer to hide later rather
            ' than at once.
            If CheckBeforeShow() Then toolTipData = GetToolTipData(hitInfo)
            If toolTipData IsNot Nothing Then
                ShowToolTip(toolTipData)
            ElseIf CustomToolTip.GlobalForm.IsShown Then
                m_Syncronizer.ScheduleToHide(CustomToolTip.GlobalForm)
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub


#End Region
#Region "Default Template"
    Public Sub OpenChartTemplate(ByVal templatePath As String)
        Try

            m_TempalateManager.LoadTemplate(templatePath, Me, m_IndicatorManager)
            ' The chart is rebound after the template has changed it, so the loaded setup is drawn
            ' with the current data.
            ChartWinControl1.BindData()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    Public Sub SaveChartTemplate(ByVal templatePath As String)
        Try

            m_TempalateManager.SaveTemplate(templatePath, Me, m_IndicatorManager)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "Series Properties"
    ''' <summary>
    ''' Plain holder for the line and horizontal-line settings of a series; colors and regions are
    ''' kept as strings and styles as integers.
    ''' </summary>
    Public Structure SeriesProperties
        Public isLineSameColor As Boolean
        Public lineUpColor As String
        Public lineDownColor As String
        Public lineWidth As Integer
        Public lineDashStyle As Integer
        Public lineRenderType As Integer
        Public lineDot As Integer
        Public hLineValue As Double
        Public hLineFill As Boolean
        Public hLineRgn As String
        Public hLineColor As String
        Public hLineWidth As Integer
        Public hLineDashStyle As Integer
    End Structure
#End Region
End Class

#Region "Propeprties Structure"
''' <summary>
''' Edit is 0 and None is 4, so a variable of this type that is never assigned holds Edit, not None.
''' </summary>
Public Enum DrawingOperation
    Edit
    Remove
    Clone
    RemoveAll
    None
End Enum

#End Region
