Imports RalreVel.TickerDrawing
Imports RalreVel.TickerForm

''' <summary>
''' The chart control (ChartControl) on the engine stand-in: built behind its licence check, bound to 120 daily bars.
''' Errors the control swallows go to ChartErrors.log beside the runner, so each job also asks that nothing new
''' was written there.
''' </summary>
Public Class ChartControlTests

    ''' <summary>The program's side: 120 daily bars from 2024-01-01, and the last chart values handed back.</summary>
    Private Class DataSource
        Implements IChartDataSource
        Public ChartValues As String

        Public Function CompanyName(ByVal symbol As String) As String Implements IChartDataSource.CompanyName
            Return "Test " & symbol
        End Function

        Public Function GetCompanySectorData(ByVal symbol As String) As Double()() Implements IChartDataSource.GetCompanySectorData
            Return IndexBars(1)
        End Function

        Public Function GetCompanyGeneralIndexData(ByVal symbol As String) As Double()() Implements IChartDataSource.GetCompanyGeneralIndexData
            Return IndexBars(2)
        End Function

        ''' <summary>An index's bars as the program reads them: open, high, low, close, volume, date; only close and date are read.</summary>
        Private Shared Function IndexBars(ByVal k As Integer) As Double()()
            Dim close() As Double = Enumerable.Range(0, Bars).Select(Function(i) IndexClose(k, i)).ToArray()
            Return {close, close, close, close, close, Enumerable.Range(0, Bars).Select(Function(i) Day0.AddDays(i).ToOADate()).ToArray()}
        End Function

        Public Function GetMarketLastTradingDate(ByVal symbol As String) As Double Implements IChartDataSource.GetMarketLastTradingDate
            Return Day0.AddDays(Bars - 1).ToOADate()
        End Function

        Public Sub OnMouseMoveChartValues(ByVal companyName As String, ByVal chartData As String) Implements IChartDataSource.OnMouseMoveChartValues
            ChartValues = companyName & "|" & chartData
        End Sub

        Public Property CompanyID As Integer Implements IChartDataSource.CompanyID
        Public Property CompanyPeriod As cls_Globals.EnumPeriods Implements IChartDataSource.CompanyPeriod
    End Class

    Private Shared ReadOnly Day0 As New Date(2024, 1, 1)
    Private Const Bars As Integer = 120
    ''' <summary>Where the test forms stand: away from the pointer at the middle of the screen, so no tooltip pops up.</summary>
    Private Shared ReadOnly Away As New Point(700, 600)
    Private Shared ReadOnly LogFile As String = Application.StartupPath & "\ChartErrors.log"

    Private Shared Function LogLength() As Long
        Return If(IO.File.Exists(LogFile), New IO.FileInfo(LogFile).Length, 0)
    End Function

    ''' <summary>What the control logged since the given length of the log, but for the rounded dialogs' Gdi32.dll, which Mono lacks.</summary>
    Private Shared Function LoggedSince(ByVal length As Long) As String
        If Not IO.File.Exists(LogFile) Then Return ""
        Dim entries() As String = IO.File.ReadAllText(LogFile).Substring(CInt(length)).Split({vbCrLf & vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Return String.Join(vbLf, entries.Where(Function(e) Not e.Contains("Gdi32.dll")))
    End Function

    Private Shared Function Invoke(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Function

    ''' <summary>A private field (of the type or a base) or Friend property of a form.</summary>
    Private Shared Function Member(ByVal target As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        Dim p As PropertyInfo = target.GetType().GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(target, Nothing)
        Dim type As Type = target.GetType()
        While type.GetField(name, flags) Is Nothing
            type = type.BaseType
        End While
        Return type.GetField(name, flags).GetValue(target)
    End Function

    ''' <summary>Open, high, low, close and volume of a bar: rising on even bars, falling on odd ones.</summary>
    Private Shared Function Price(ByVal i As Integer) As Double()
        Dim c As Double = 100 + 10 * Math.Sin(i / 8.0), o As Double = c + If(i Mod 2 = 0, -2, 2)
        Return {o, Math.Max(o, c) + 1, Math.Min(o, c) - 1, c, 1000 + i}
    End Function

    ''' <summary>The sector index (1) rises, the general index (2) falls.</summary>
    Private Shared Function IndexClose(ByVal k As Integer, ByVal i As Integer) As Double
        Return If(k = 1, 1000 + 3 * i, 5000 - 2 * i)
    End Function

    ''' <summary>A control made with a wrong password, built behind the check, in a shown form, bound to the bars of TST.MKT.</summary>
    Private Shared Function NewBoundControl(ByVal source As DataSource, Optional ByVal splits() As DataRow = Nothing) As TickerChartChartControl
        Dim control As New TickerChartChartControl("any password")
        Invoke(control, "BuildControl")
        control.Size = New Size(900, 600)
        Dim host As New Form With {.Size = New Size(920, 640), .StartPosition = FormStartPosition.Manual, .Location = Away}
        host.Controls.Add(control)
        host.Show()
        control.DataSourceManager = source
        control.ChartProperties.Chart_PriceStyle_Upoutline = Color.Lime
        control.ChartProperties.Chart_PriceStyle_Downoutline = Color.Red
        ShowSymbol(control, "TST.MKT", splits)
        Return control
    End Function

    ''' <summary>The program's call that shows a symbol: the bars of Price, daily, three months.</summary>
    Private Shared Sub ShowSymbol(ByVal control As TickerChartChartControl, ByVal symbol As String, Optional ByVal splits() As DataRow = Nothing)
        Dim bar() As Integer = Enumerable.Range(0, Bars).ToArray()
        control.HistoricalData(symbol, cls_Globals.EnumIntervals.Daily, cls_Globals.EnumPeriods.ThreeMonths, bar.Select(Function(i) Day0.AddDays(i).ToOADate()).ToArray(),
                               bar.Select(Function(i) Price(i)(0)).ToArray(), bar.Select(Function(i) Price(i)(1)).ToArray(), bar.Select(Function(i) Price(i)(2)).ToArray(),
                               bar.Select(Function(i) Price(i)(3)).ToArray(), bar.Select(Function(i) Price(i)(4)).ToArray(), splits)
        Application.DoEvents()
    End Sub

    Private Shared Function Render(ByVal chart As Control) As Bitmap
        Dim bitmap As New Bitmap(chart.Width, chart.Height)
        chart.DrawToBitmap(bitmap, chart.ClientRectangle)
        Return bitmap
    End Function

    ''' <summary>How many pixel columns inside the area show one of the colours.</summary>
    Private Shared Function Columns(ByVal bitmap As Bitmap, ByVal area As FormulaArea, ByVal ParamArray colors() As Color) As Integer
        Return Enumerable.Range(area.Rect.Left + 1, area.Rect.Width - 2).Count(
            Function(x) Enumerable.Range(area.Rect.Top + 1, area.Rect.Height - 2).Any(Function(y) colors.Any(Function(c) bitmap.GetPixel(x, y).ToArgb() = c.ToArgb())))
    End Function

    ''' <summary>A sample value for a constructor parameter of a form or control.</summary>
    Private Shared Function Sample(ByVal type As Type, ByVal control As TickerChartChartControl, ByVal drawing As BaseObject) As Object
        If type Is GetType(String) Then Return "new"
        If type Is GetType(cls_ChartControlProperties) Then Return New cls_ChartControlProperties
        If type Is GetType(TickerChartChartControl) Then Return control
        If type Is GetType(ChartWinControl) Then Return control.Chart
        If type Is GetType(BaseObject) OrElse type Is GetType(Object) Then Return drawing
        If type Is GetType(Color) Then Return Color.Red
        If type Is GetType(Image) Then Return New Bitmap(16, 16)
        If type Is GetType(ToolStrip) Then Return New ToolStrip
        If type.IsValueType Then Return Activator.CreateInstance(type)
        Return Nothing
    End Function

    <Fact>
    Public Sub EveryFormAndControlIsCreatedAndShown()
        Dim control As TickerChartChartControl = NewBoundControl(New DataSource)
        Dim drawing As New LineObject With {.ControlPoints = {New ObjectPoint(Day0.AddDays(100).ToOADate(), 95), New ObjectPoint(Day0.AddDays(110).ToOADate(), 105)}}
        control.ObjectManager.AddObject(drawing)
        Dim failed As New List(Of String)
        For Each type As Type In GetType(TickerChartChartControl).Assembly.GetTypes()
            ' Controls, tool strip items and the SandBar item that holds a text box.
            If type.IsAbstract OrElse Not (GetType(Control).IsAssignableFrom(type) OrElse GetType(ToolStripItem).IsAssignableFrom(type) OrElse type.GetProperty("ContainedControl") IsNot Nothing) Then Continue For
            Try
                Dim ctor As ConstructorInfo = type.GetConstructors().OrderBy(Function(k) k.GetParameters().Length).First()
                Dim made As Object = ctor.Invoke(ctor.GetParameters().Select(Function(p) Sample(If(p.ParameterType.IsByRef, p.ParameterType.GetElementType(), p.ParameterType), control, drawing)).ToArray())
                If type.GetProperty("IndicatorName") IsNot Nothing Then made.IndicatorName = "RSI(14)"
                Dim host As Form = TryCast(made, Form)
                If host Is Nothing Then
                    host = New Form
                    If TypeOf made Is ToolStripItem Then
                        host.Controls.Add(New ToolStrip(New ToolStripItem() {made}))
                    ElseIf Not TypeOf made Is Control Then
                        host.Controls.Add(made.ContainedControl)
                    Else
                        host.Controls.Add(made)
                    End If
                End If
                host.Show()
                Application.DoEvents()
                host.Hide()
            Catch ex As Exception
                failed.Add(type.Name & ": " & ex.ToString())
            End Try
        Next
        Assert.True(failed.Count = 0, String.Join(vbLf, failed))
    End Sub

    <Fact>
    Public Sub HistoricalDataBindsTheBarsAndPaintsThePeriod()
        Dim before As Long = LogLength()
        ' A ratio on bar 100; bonus shares and a cash dividend on bar 110.
        Dim control As TickerChartChartControl = NewBoundControl(New DataSource, {Split(100, 2, 1, 1, 0, 1, 1, 1), Split(110, 1, 1.5, 1, 0.5, 1, 1, 1)})
        Dim chart As ChartWinControl = control.Chart
        ' Four empty bars follow the data; three months back from the last trading day (2024-04-29) start at bar 28.
        Assert.Equal(Bars + 4, chart.Chart.GetTotalBars())
        Assert.Equal(28, chart.Chart.StartBar)
        Dim bitmap As Bitmap = Render(chart)
        Dim main As FormulaArea = chart.Chart.MainArea, volume As FormulaArea = chart.Chart.Areas(1)
        Assert.InRange(Columns(bitmap, main, Color.Lime, Color.Red), Bars - 28, main.Rect.Width)
        Assert.InRange(Columns(bitmap, volume, Color.Blue), Bars - 28, main.Rect.Width)
        ' The split signs: 5% over the bar's high, the second one of a day 16 pixels over the first.
        Dim signs = CType(Member(control, "omDynamic"), ObjectManager).Objects
        Dim tips As Hashtable = Member(control, "toolTipString")
        Assert.Equal({"2024-04-10|2", "2024-04-20|1.5", "2024-04-20|0.5"}, signs.Select(Function(s) String.Join("|", CStr(tips(s)).Split("|"c).Skip(1))))
        Assert.Equal(Price(100)(1) * 1.05, signs(0).ControlPoints(0).Y, 6)
        Assert.Equal(16, signs(1).ToPointF(signs(1).ControlPoints(0)).Y - signs(2).ToPointF(signs(2).ControlPoints(0)).Y, 0)
        Assert.Equal("", LoggedSince(before))
    End Sub

    <Fact>
    Public Sub MouseMoveHandsTheBarToTheChartValuesWindow()
        Dim source As New DataSource
        Dim control As TickerChartChartControl = NewBoundControl(source)
        control.AddIndicatorOnNewArea("RelativeStrengthIndex()")
        Dim chart As FormulaChart = control.Chart.Chart, main As FormulaArea = chart.MainArea
        Dim x As Integer = main.Rect.Left + main.Rect.Width \ 2, i As Integer = chart.GetHitInfo(x, main.Rect.Top).CursorPos
        Dim p As New Point(x, CInt(main.AxisY.CalcY(Price(i)(3))))
        Dim before As Long = LogLength()
        ' Over the bar: its values to the program's chart values window and to the tooltip (which gives way to
        ' a quick drawings editor still shown from an earlier test).
        frm_QuickDrawingsPropertiesEditor.GlobalForm.Close()
        Mouse(control.Chart, "MouseMove", p, MouseButtons.None)
        Assert.Equal(p, control.ChartContextMenuPosition)
        Dim v() As Double = Price(i)
        Assert.Equal("Test TST.MKT|Date=" & Day0.AddDays(i).ToString("yyyy-MM-dd") & ";Open=" & v(0) & ";High=" & v(1) & ";Low=" & v(2) & ";Close=" & v(3) & ";Volume=" & v(4), source.ChartValues)
        Dim tip As List(Of String) = Member(CustomToolTip.GlobalForm, "vals")
        Assert.Equal({Day0.AddDays(i).ToString("yyyy-MM-dd"), cls_Globals.convertDoubleData(v(3)), cls_Globals.convertDoubleData(v(0)), cls_Globals.convertDoubleData(v(1)),
                      cls_Globals.convertDoubleData(v(2)), cls_Globals.convertIntegerData(v(4))}, tip)
        ' Over the RSI line, whose area holds its two level lines too: the date and the RSI there.
        Dim rsi As FormulaData = chart.Areas(2).Packages(0)(0)
        Mouse(control.Chart, "MouseMove", New Point(x, CInt(chart.Areas(2).AxisY.CalcY(rsi(i)))), MouseButtons.None)
        Assert.Equal(Day0.AddDays(i).ToString("yyyy-MM-dd"), tip(0))
        Assert.Contains(cls_Globals.convertDoubleData(Math.Round(rsi(i), 3)), tip)
        ' Where the dot groups thousands (German), a whole thousand keeps its zeros.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.Equal("1.000", cls_Globals.convertDoubleData("1000"))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Equal("", LoggedSince(before))
    End Sub

    ''' <summary>Counts its paints; the preview paints it itself and, with adjustment marks on, its NativePaint handler again.</summary>
    Private Class CountingMark
        Inherits BaseObject
        Public Paints As Integer

        Public Overrides Sub Draw(ByVal g As Graphics)
            Paints += 1
        End Sub
    End Class

    <Fact>
    Public Sub PropertiesPreviewDrawsAdjustmentMarksInItsNativePaint()
        Dim form As New frm_Properties_Chart(New cls_ChartControlProperties)
        Dim properties As cls_ChartControlProperties = form.ChartProperties
        Dim preview As ChartWinControl = Member(form, "ChartWinControl2")
        Dim mark As New CountingMark With {.ControlPoints = {New ObjectPoint(Date.Today.ToOADate(), 50)}}
        CType(Member(form, "Object_Manager"), ObjectManager).AddObject(mark)
        properties.Chart_Options_ShowAdjustmentMarks = False
        preview.GetBitmap(False, True)
        Assert.Equal(1, mark.Paints)
        properties.Chart_Options_ShowAdjustmentMarks = True
        preview.GetBitmap(False, True)
        Assert.Equal(3, mark.Paints)
    End Sub


    ''' <summary>Runs act; once a form of type T is shown meanwhile (a modal dialog), answer acts on it, e.g. clicks its OK.</summary>
    Private Shared Sub WithDialog(Of T As Form)(ByVal act As Action, ByVal answer As Action(Of T))
        Dim idle As EventHandler = Nothing
        idle = Sub(s, e)
                   Dim shown As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso f.Modal)
                   If shown Is Nothing Then Return
                   RemoveHandler Application.Idle, idle
                   answer(shown)
               End Sub
        AddHandler Application.Idle, idle
        Try
            act()
        Finally
            RemoveHandler Application.Idle, idle
        End Try
    End Sub

    ''' <summary>Clicks a dialog's button as the user does: focused first.</summary>
    Private Shared Sub Press(ByVal form As Form, ByVal button As String)
        Dim b As Button = Member(form, button)
        b.Focus()
        b.PerformClick()
    End Sub

    Private Shared Sub Mouse(ByVal target As Control, ByVal what As String, ByVal p As Point, Optional ByVal button As MouseButtons = MouseButtons.Left)
        Invoke(target, "On" & what, New MouseEventArgs(button, 1, p.X, p.Y, 0))
    End Sub

    ''' <summary>A press, release and click at p.</summary>
    Private Shared Sub Click(ByVal target As Control, ByVal p As Point)
        Mouse(target, "MouseDown", p)
        Mouse(target, "MouseUp", p)
        Mouse(target, "MouseClick", p)
    End Sub

    ''' <summary>A corporate action row as the program reads it from its database.</summary>
    Private Shared Function Split(ByVal day As Integer, ByVal ParamArray factors() As Object) As DataRow
        Dim table As New DataTable
        For Each name As String In {"SplitDate", "Ratio", "BonusShares", "RightIssue", "CashDividend", "StockSplit", "StockDividend", "ExtraDividend"}
            table.Columns.Add(name, GetType(Object))
        Next
        Return table.Rows.Add(New Object() {Day0.AddDays(day).ToOADate()}.Concat(factors).ToArray())
    End Function

    <Fact>
    Public Sub PushRealTimeDataUpdatesTheLastBarAndAppendsANewOne()
        Dim control As TickerChartChartControl = NewBoundControl(New DataSource)
        Dim before As Long = LogLength()
        Dim last As Double = Day0.AddDays(Bars - 1).ToOADate()
        control.PushRealTimeData("CMIN.TST.MKT", last, 101, 120, 90, 115, 5000)
        Dim provider = control.Chart.Chart.DataProvider
        Assert.Equal({101.0, 120, 90, 115, 5000}, {"OPEN", "HIGH", "LOW", "CLOSE", "VOLUME"}.Select(Function(c) provider(c)(Bars - 1)))
        control.PushRealTimeData("CMIN.TST.MKT", last + 1, 116, 118, 110, 117, 300)
        provider = control.Chart.Chart.DataProvider
        Assert.Equal(117.0, provider("CLOSE")(Bars))
        Assert.Equal(last + 1, provider("DATE")(Bars))
        Assert.True(Double.IsNaN(provider("CLOSE")(Bars + 1)))
        Assert.Equal("", LoggedSince(before))
    End Sub

    <Fact>
    Public Sub IndicatorsAreAddedInTheirAreasAndRemoved()
        Dim control As TickerChartChartControl = NewBoundControl(New DataSource)
        Dim before As Long = LogLength()
        Dim added As New List(Of String)
        AddHandler control.IndicatorAdded, Sub(s, name, isMA) added.Add(name & If(isMA, " MA", ""))
        Dim chart As FormulaChart = control.Chart.Chart
        Dim close() As Double = chart.DataProvider("CLOSE")
        ' The names the program's menus pass.
        control.AddIndicatorOnMainArea("SimpleMovingAverage(Period:=20)")
        control.AddIndicatorOnNewArea("RelativeStrengthIndex()")
        Dim ma As FormulaData = chart.MainArea.Packages(1)(0)
        Assert.Equal(close.Skip(80).Take(20).Average(), ma(99), 6)
        Assert.Equal(3, chart.Areas.Count)
        Dim rsi As FormulaData = chart.Areas(2).Packages(0)(0)
        Assert.InRange(rsi(60), 0.0, 100.0)
        ' With the dialog: Bollinger bands go on the main area.
        WithDialog(Of frm_IndicatorProperties)(Sub() control.AddIndicator("BollingerBands"), Sub(f) Press(f, "btnOK"))
        Assert.Equal(3, chart.MainArea.Packages.Count)
        Assert.Equal(3, chart.MainArea.Packages(2).Count)
        ' Ichimoku: its spans 26 bars ahead, on as many empty bars the chart keeps for it after the data.
        control.AddIndicatorOnMainArea("IchimokuKinkoHyo()")
        Assert.Equal(Bars + 26, chart.GetTotalBars())
        Dim last52 = Enumerable.Range(Bars - 52, 52).Select(Function(i) Price(i))
        Assert.Equal((last52.Max(Function(p) p(1)) + last52.Min(Function(p) p(2))) / 2, chart.MainArea.FormulaDataArray("SenkouSpanB")(Bars + 25), 6)
        Assert.Equal({"MA(Period:=20) MA", "RSI()", "BB(20,2)", "IchimokuKinkoHyo()"}, added)
        Assert.Equal(2, control.MovingAveragesCount())
        ' The moving average selected and deleted; the RSI area selected and removed.
        chart.SelectedArea = chart.MainArea
        chart.MainArea.SelectedData = ma
        chart.MainArea.SelectedFormula = ma.ParentFormula
        control.FormulaDelete()
        Assert.Equal({"MAIN", "BB", "IchimokuKinkoHyo"}, chart.MainArea.Formulas.Select(Function(f) f.Name))
        ' Of two like moving averages, the selected (first) one is deleted.
        control.AddIndicatorOnMainArea("SimpleMovingAverage(Period:=20)")
        control.AddIndicatorOnMainArea("SimpleMovingAverage(Period:=20)")
        Dim second As FormulaBase = chart.MainArea.Formulas(4)
        chart.MainArea.SelectedData = chart.MainArea.Packages(3)(0)
        control.FormulaDelete()
        Assert.Same(second, chart.MainArea.Formulas(3))
        ' The RSI edited in its dialog to 10 bars, then its area removed.
        chart.SelectedArea = chart.Areas(2)
        chart.Areas(2).SelectedData = chart.Areas(2).Packages(0)(0)
        chart.Areas(2).SelectedFormula = chart.Areas(2).Formulas(0)
        WithDialog(Of frm_IndicatorProperties)(AddressOf control.ShowSeriesProperties,
                                               Sub(f)
                                                   f.Controls.Find("N", True)(0).Text = "10"
                                                   Press(f, "btnOK")
                                               End Sub)
        Assert.Equal({"RSI(10)"}, chart.Areas(2).Formulas.Select(Function(f) f.FormulaName))
        chart.SelectedArea = chart.Areas(2)
        control.RemoveSelectedArea()
        Assert.Equal(2, chart.Areas.Count)
        Assert.Equal("", LoggedSince(before))
    End Sub


    <Fact>
    Public Sub ComparisonLinesAndOverlayVolumeJoinTheMainArea()
        Dim control As TickerChartChartControl = NewBoundControl(New DataSource)
        Dim before As Long = LogLength()
        Dim main As FormulaArea = control.Chart.Chart.MainArea
        ' As the program's Compare menu does: both lines start at the chart's first close and follow their index.
        control.CompareWithSectorIndex = True
        control.CompareWithGeneralIndex = True
        control.RefreshChart()
        Dim sector As FormulaData = main.FormulaDataArray("Sector"), general As FormulaData = main.FormulaDataArray("General")
        Assert.Equal({Color.Aqua.ToArgb(), Color.Purple.ToArgb()}, {sector.FormulaUpColor.ToArgb(), general.FormulaUpColor.ToArgb()})
        Assert.Equal(Price(0)(3) * IndexClose(1, 60) / IndexClose(1, 0), sector(60), 6)
        Assert.Equal(Price(0)(3) * IndexClose(2, 60) / IndexClose(2, 0), general(60), 6)
        ' The volume over the prices, on its own scale, and off again.
        control.ShowOverlayVolume = True
        Assert.True(control.ShowOverlayVolume)
        Dim overlay As FormulaData = main.Packages.Last()(0)
        Assert.Equal(Price(60)(4), overlay(60))
        Dim bitmap As Bitmap = Render(control.Chart)
        Assert.InRange(Columns(bitmap, main, Color.Aqua), Bars - 28, main.Rect.Width)
        Assert.InRange(Columns(bitmap, main, Color.Blue), Bars - 28, main.Rect.Width)
        control.ShowOverlayVolume = False
        Assert.False(control.ShowOverlayVolume)
        Assert.Equal({"MAIN"}, main.Formulas.Select(Function(f) f.Name))
        Assert.Equal("", LoggedSince(before))
    End Sub

    <Fact>
    Public Sub ChartPropertiesDialogRestylesTheChart()
        Dim control As TickerChartChartControl = NewBoundControl(New DataSource)
        Dim before As Long = LogLength()
        Dim updates As Integer
        AddHandler control.ChartPropertiesUpdated, Sub(s, e) updates += 1
        Dim preview As Bitmap = Nothing
        ' The dialog the main area's properties open: a darker background, the X grid on; the previews follow.
        WithDialog(Of frm_Properties_Chart)(AddressOf control.ShowSeriesProperties,
                                            Sub(f)
                                                Dim picker As Object = Member(f, "ComboBoxColorPicker_Chart_Area_Background")
                                                picker.Color = Color.Navy
                                                Invoke(f, "ComboBoxColorPicker_Chart_Area_Background_SelectedColorChanged", picker, EventArgs.Empty)
                                                CType(Member(f, "CheckBox_XAxis_Grid_Showgrid"), CheckBox).Checked = True
                                                preview = Render(Member(f, "ChartWinControl2"))
                                                Press(f, "btnOK")
                                            End Sub)
        Assert.Equal(1, updates)
        Dim main As FormulaArea = control.Chart.Chart.MainArea
        Assert.Equal(Color.Navy.ToArgb(), main.Back.BackGround.Color.ToArgb())
        Assert.True(main.AxisXs(0).MajorTick.ShowLine)
        Assert.Equal(Color.Navy.ToArgb(), preview.GetPixel(preview.Width \ 4, preview.Height \ 4).ToArgb())
        Assert.Equal("", LoggedSince(before))
    End Sub

    <Fact>
    Public Sub TemplateSavedThenOpenedGivesBackFormulasAreasAndProperties()
        Dim control As TickerChartChartControl = NewBoundControl(New DataSource)
        control.AddIndicatorOnMainArea("SimpleMovingAverage(Period:=20)")
        control.AddIndicatorOnNewArea("RelativeStrengthIndex()")
        control.AreaPercent = "4;1;2"
        control.ChartProperties.Chart_Area_BackgroundColor = Color.Beige
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "ChartControlTests.template.xml")
        control.SaveChartTemplate(path)
        Dim other As TickerChartChartControl = NewBoundControl(New DataSource)
        Dim before As Long = LogLength()
        ' No file chosen: nothing changes.
        other.OpenChartTemplate("")
        Assert.Equal("MAIN;VOL", other.Chart.DefaultFormulas)
        other.OpenChartTemplate(path)
        Dim chart As FormulaChart = other.Chart.Chart
        Assert.Equal("MAIN#MA(20);VOL;RSI(14)", other.Chart.DefaultFormulas)
        Assert.Equal({4.0, 1, 2}, chart.Areas.Select(Function(a) a.HeightPercent))
        Assert.Equal(Color.Beige.ToArgb(), chart.MainArea.Back.BackGround.Color.ToArgb())
        ' The RSI's level lines come back with it.
        Assert.Equal({70.0, 30}, chart.Areas(2).Packages(0).Skip(1).Where(Function(d) d.RenderType = FormulaRenderType.Line).Select(Function(d) d(60)))
        Assert.Equal("", LoggedSince(before))
    End Sub

    ''' <summary>The chart point under a pixel: the bar's date and the area's value there.</summary>
    Private Shared Function PointAt(ByVal chart As ChartWinControl, ByVal p As Point) As ObjectPoint
        Return New ObjectPoint(chart.Chart.DataProvider("DATE")(chart.Chart.GetHitInfo(p.X, p.Y).CursorPos), chart.Chart.MainArea.AxisY.GetValueFromY(p.Y))
    End Function

    ''' <summary>The drawings toolbar in the control's form.</summary>
    Private Shared Function NewToolbar(ByVal control As TickerChartChartControl) As DrawingsQuickAccessToolBar
        Dim toolbar As New DrawingsQuickAccessToolBar
        control.ParentForm.Controls.Add(toolbar)
        toolbar.InitDrawings()
        toolbar.CurrentActiveChart = control
        Return toolbar
    End Function

    ''' <summary>Picks the toolbar's tool of a drawing type and init method and clicks its points on the chart.</summary>
    Private Shared Sub Draw(ByVal toolbar As DrawingsQuickAccessToolBar, ByVal type As Type, ByVal init As String, ByVal ParamArray points() As Point)
        Dim tools As Dictionary(Of ToolStripItem, ObjectInit) = Member(toolbar, "objects")
        tools.First(Function(t) t.Value.BaseType Is type AndAlso t.Value.InitMethod = init).Key.PerformClick()
        For Each p As Point In points
            Click(toolbar.CurrentActiveChart.Chart, p)
        Next
    End Sub

    ''' <summary>Answers a file dialog as the user does: types the file's name and presses Open or Save.</summary>
    Private Shared Sub ChooseFile(ByVal form As Form, ByVal path As String)
        Dim dialog As Object = Member(form, "owner")
        CType(Member(dialog, "fileNameComboBox"), ComboBox).Text = path
        CType(Member(dialog, "openSaveButton"), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub DrawingsToolbarMakesDrawingsByMouseAndTheEditorsChangeThem()
        Dim control As TickerChartChartControl = NewBoundControl(New DataSource)
        Dim chart As ChartWinControl = control.Chart, main As FormulaArea = chart.Chart.MainArea
        Dim before As Long = LogLength()
        Dim toolbar As DrawingsQuickAccessToolBar = NewToolbar(control)
        ' A segment: pressed and released at a, clicked at b.
        Dim a As New Point(main.Rect.Left + 300, main.Rect.Top + 50), b As New Point(main.Rect.Left + 500, main.Rect.Top + 150)
        Draw(toolbar, GetType(LineObject), "", a, b)
        Dim line As BaseObject = control.ObjectManager.Objects.Single()
        Assert.Equal({PointAt(chart, a), PointAt(chart, b)}.Select(Function(p) p.X & " " & p.Y), line.ControlPoints.Select(Function(p) p.X & " " & p.Y))
        ' The quick editor it opens: green, 3 wide; then its properties dialog: orange.
        Dim quick As frm_QuickDrawingsPropertiesEditor = frm_QuickDrawingsPropertiesEditor.GlobalForm
        Assert.Same(line, quick.Drawing)
        CType(Member(quick, "cciLinePenColor"), cntrl_ChooseColorIcon).Color = Color.Green
        CType(Member(quick, "cmboLineSize"), CustomComboBox).SelectedIndex = 2
        Invoke(quick, "lwbLinePenWidth_LineSizeChanged", quick, Nothing)
        Assert.Equal({Color.Green.ToArgb(), 3}, {line.LinePen.Color.ToArgb(), CInt(line.LinePen.Width)})
        WithDialog(Of frm_TechnicalDrawingProperties)(AddressOf control.ShowTechnicalDrawingsPropertiesWindow,
                                                      Sub(f)
                                                          CType(Member(f, "chooseColorLineColor"), cntrl_ChooseColorIcon).Color = Color.Orange
                                                          Press(f, "btnOk")
                                                      End Sub)
        Assert.Equal(Color.Orange.ToArgb(), line.LinePen.Color.ToArgb())
        ' A text area: one click, its text set in its dialog.
        Dim c As New Point(main.Rect.Left + 200, main.Rect.Top + 200)
        Draw(toolbar, GetType(TextAreaObject), "InitText", c)
        Dim text As TextAreaObject = control.ObjectManager.Objects(1)
        Assert.Equal({PointAt(chart, c)}, text.ControlPoints)
        WithDialog(Of frm_TextObjectProperties)(AddressOf control.ShowTechnicalDrawingsPropertiesWindow,
                                                Sub(f)
                                                    CType(Member(f, "UserTextTextBox"), TextBox).Text = "Note"
                                                    Press(f, "btnOk")
                                                End Sub)
        Assert.Equal("Note", text.Text)
        ' The line's dialog once more: opening it must not cancel the text's closed dialog, nor be kept from showing.
        control.SelectedDrawing = line
        WithDialog(Of frm_TechnicalDrawingProperties)(AddressOf control.ShowTechnicalDrawingsPropertiesWindow, Sub(f) Press(f, "btnOk"))
        Assert.Equal("Note", text.Text)
        Assert.Equal("", LoggedSince(before))
    End Sub

    <Fact>
    Public Sub SplitLevelsEditorRemovesALevelAfterItsValueIsEdited()
        Dim before As Long = LogLength()
        Dim fib As New TickerFibonacciLineObject With {.Split = {0.382F, 0.5F, 0.618F}, .Pens = {New PenMapper(Color.Red, 1), New PenMapper(Color.Green, 1), New PenMapper(Color.Blue, 1)}}
        Dim editor As New MultiSplitDrawingPropertiesEditoR(New ChartWinControl, fib, New ImageList)
        Dim host As New Form With {.StartPosition = FormStartPosition.Manual, .Location = Away}
        host.Controls.Add(editor)
        host.Show()
        ' The first level typed as 40 %, then removed.
        Dim level As SplitColorsControl = CType(Member(editor, "pnlSplits"), Control).Controls(0)
        level.SplitTextBox.Text = "40"
        Invoke(level, "SplitValueTextBox_Leave", Nothing, EventArgs.Empty)
        Assert.Equal({0.4F, 0.5F, 0.618F}, fib.Split)
        CType(Member(level, "RemoveSplitButton"), Button).PerformClick()
        Assert.Equal({0.5F, 0.618F}, fib.Split)
        host.Close()
        ' A drawing with levels but no pens gets the dialog's list instead: its tab opened, 75 % removed, then OK.
        Dim quadrant As New Tirone_QuadrantObject With {.Split = {0.25F, 0.5F, 0.75F}}
        Dim dialog As New frm_TechnicalDrawingProperties(quadrant, New ChartWinControl) With {.StartPosition = FormStartPosition.Manual, .Location = Away}
        dialog.Show()
        Dim page As Control = CType(Member(dialog, "grpSplits"), Control).Parent
        Invoke(CType(Member(page.Parent.Parent, "headers"), List(Of Label)).Single(Function(l) l.Tag Is page), "OnClick", EventArgs.Empty)
        CType(Member(dialog, "lstSplits"), ListView).Items("75").Selected = True
        Press(dialog, "btnRemoveSplit")
        Press(dialog, "btnOk")
        Assert.Equal({0.25F, 0.5F}, quadrant.Split)
        Assert.Equal("", LoggedSince(before))
    End Sub

    <Fact>
    Public Sub DrawingsAreClonedHiddenErasedExportedAndKeptPerSymbol()
        Dim control As TickerChartChartControl = NewBoundControl(New DataSource)
        Dim chart As ChartWinControl = control.Chart, main As FormulaArea = chart.Chart.MainArea, drawings = control.ObjectManager.Objects
        Dim before As Long = LogLength()
        Dim toolbar As DrawingsQuickAccessToolBar = NewToolbar(control)
        Dim a As New Point(main.Rect.Left + 300, main.Rect.Top + 50), b As New Point(main.Rect.Left + 500, main.Rect.Top + 150)
        Draw(toolbar, GetType(LineObject), "", a, b)
        Draw(toolbar, GetType(RectangleObject), "Empty", New Point(a.X, b.Y), New Point(b.X, b.Y + 60))
        Dim line As BaseObject = drawings(0), rectangle As BaseObject = drawings(1)
        ' The selected rectangle cloned 20 pixels lower; the clone hidden and shown, then all hidden and shown.
        control.TechnicalDrawing_Clone()
        Dim clone As BaseObject = drawings(2)
        Assert.Equal(rectangle.ToPointF(rectangle.ControlPoints(1)).Y + 20, clone.ToPointF(clone.ControlPoints(1)).Y, 0)
        control.SelectedDrawing = clone
        control.TechnicalDrawingsHideSelected()
        Assert.Equal({line, rectangle}, drawings)
        control.ShowHideDrawings()
        Assert.Equal(3, drawings.Count)
        control.ShowHideDrawings()
        Assert.Empty(drawings)
        ' Counted (as the context menu does) while hidden: still stored, still hidden.
        Assert.Equal(1, control.TechnicalDrawingsCount())
        Assert.Empty(drawings)
        control.ShowHideDrawings()
        ' The eraser takes the line clicked on.
        toolbar.EraseOnClick = True
        Click(chart, New Point((a.X + b.X) \ 2, (a.Y + b.Y) \ 2))
        Assert.Equal({rectangle, clone}, drawings)
        ' Another symbol shows none of them; back on this one they come again.
        ShowSymbol(control, "OTH.MKT")
        Assert.Empty(drawings)
        ShowSymbol(control, "TST.MKT")
        Assert.Equal({rectangle.ControlPoints(0), clone.ControlPoints(0)}, drawings.Select(Function(d) d.ControlPoints(0)))
        ' Exported to a .tcd file, all deleted, imported again; then this symbol's deleted.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "ChartControlTests.tcd")
        IO.File.Delete(file)
        WithDialog(Of Form)(AddressOf control.ExportTechnicalDrawings, Sub(f) ChooseFile(f, file))
        control.DeleteAllCompaniesTechnicalDrawings()
        Assert.Equal(0, control.TechnicalDrawingsCount())
        WithDialog(Of Form)(AddressOf control.ImportTechnicalDrawings, Sub(f) ChooseFile(f, file))
        Assert.Equal(2, drawings.Count)
        control.DeleteThisCompanyTechnicalDrawings()
        ShowSymbol(control, "OTH.MKT")
        ShowSymbol(control, "TST.MKT")
        Assert.Empty(drawings)
        Assert.Equal("", LoggedSince(before))
    End Sub

    <Fact>
    Public Sub ViewZoomsScrollsExpandsAndMaximisesAnArea()
        Dim control As TickerChartChartControl = NewBoundControl(New DataSource)
        control.AddIndicatorOnNewArea("RelativeStrengthIndex()")
        Dim chart As FormulaChart = control.Chart.Chart, main As FormulaArea = chart.MainArea
        Dim before As Long = LogLength()
        Dim button = Sub(name As String) CType(Member(control, name), ToolStripButton).PerformClick()
        ' Zoom in keeps the last bar, zoom out widens again, reset goes back to the period.
        button("TSB_ZoomIn")
        Assert.Equal({Bars + 4, 38}, {chart.EndBar, chart.StartBar})
        button("TSB_ZoomOut")
        Assert.InRange(chart.StartBar, 0, 37)
        button("TSB_ZoomReset")
        Assert.Equal(28, chart.StartBar)
        ' The zoom button, then a drag across bars 40 to 60 (a click first ends the chart's own zoom mode).
        Click(control.Chart, New Point(main.Rect.Left + 5, main.Rect.Top + 40))
        button("TSB_Zoom")
        Dim x = Function(i As Integer) CInt(main.Rect.Left + (i - chart.StartBar + 0.5) * main.Rect.Width / (chart.EndBar - chart.StartBar))
        Mouse(control.Chart, "MouseDown", New Point(x(40), main.Rect.Top + 40))
        Mouse(control.Chart, "MouseMove", New Point(x(60), main.Rect.Top + 40))
        Mouse(control.Chart, "MouseUp", New Point(x(60), main.Rect.Top + 40))
        Assert.Equal({40, 61}, {chart.StartBar, chart.EndBar})
        ' The scroll bar and the wheel move the window back.
        Dim scroll As HScrollBar = Member(control, "HScrollBar1")
        scroll.Value -= 10
        Assert.Equal(30, chart.StartBar)
        Invoke(control.Chart, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, x(45), main.Rect.Top + 40, -120))
        Assert.Equal(18, chart.StartBar)
        ' The crosshair draws its lines at the pointer.
        button("TSB_CrossHair")
        Dim p As New Point(x(25), chart.Areas(2).Rect.Top + 10)
        Mouse(control.Chart, "MouseMove", p, MouseButtons.None)
        Dim bitmap As Bitmap = Render(control.Chart)
        Assert.Equal(chart.CursorPen.Color.ToArgb(), bitmap.GetPixel(p.X, chart.Areas(1).Rect.Top + 5).ToArgb())
        ' Expanding adds empty bars after the data (a tenth of them), shrinking takes them away.
        control.ExpandChart()
        Assert.Equal(Bars + 16, chart.GetTotalBars())
        control.ShrinkChart()
        Assert.Equal(Bars + 4, chart.GetTotalBars())
        ' The RSI area maximised from its toolbar button, then back.
        Dim heights = Function() chart.Areas.Select(Function(a) a.Rect.Height).ToArray()
        Dim normal() As Integer = heights()
        Mouse(control.Chart, "MouseMove", New Point(x(60), chart.Areas(2).Rect.Top + 5), MouseButtons.None)
        Render(control.Chart)
        Dim areaBar As cls_AreaToolbarDrawer = Member(control, "m_areaBarDrawer")
        Click(control.Chart, areaBar.Location + New Size(38 + 8, 8))
        Render(control.Chart)
        Assert.InRange(heights()(2), chart.Rect.Height * 0.5, chart.Rect.Height * 0.7)
        Click(control.Chart, areaBar.Location + New Size(38 + 8, 8))
        Render(control.Chart)
        Assert.InRange(normal.Zip(heights(), Function(h, now) Math.Abs(h - now)).Max(), 0, 2)
        Assert.Equal("", LoggedSince(before))
    End Sub

    <Fact>
    Public Sub ChartIsSavedAsImageAndPreviewedForPrinting()
        Dim control As TickerChartChartControl = NewBoundControl(New DataSource)
        Dim before As Long = LogLength()
        Dim main As FormulaArea = control.Chart.Chart.MainArea
        ' Saved as PNG through the save dialog: the title strip over the chart, its bars in it.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "ChartControlTests.png")
        IO.File.Delete(file)
        WithDialog(Of Form)(AddressOf control.SaveAsImage, Sub(f) ChooseFile(f, file))
        Using image As New Bitmap(file)
            Dim title As Integer = CType(Member(control, "lblCompanySymbol"), Label).Height
            Assert.Equal(New Size(control.Chart.Width, control.Chart.Height + title), image.Size)
            Dim chartPart As Bitmap = image.Clone(New Rectangle(0, title, image.Width, control.Chart.Height), image.PixelFormat)
            Assert.InRange(Columns(chartPart, main, Color.Lime, Color.Red), Bars - 28, main.Rect.Width)
        End Using
        ' The print preview opens (closed with the message box Mono may show, having no printer here to make a
        ' page for); its page printed as the preview prints it: the chart over the margins.
        Dim opened As Boolean
        WithDialog(Of PrintPreviewDialog)(AddressOf control.PrintPreview,
                                          Sub(f)
                                              opened = True
                                              For Each open As Form In Application.OpenForms.OfType(Of Form)().Where(Function(o) o.Modal).ToArray()
                                                  open.Close()
                                              Next
                                          End Sub)
        Assert.True(opened)
        Dim page As New Bitmap(1100, 850)
        Using g As Graphics = Graphics.FromImage(page)
            Invoke(control, "printDocument_PrintPage", Nothing, New Printing.PrintPageEventArgs(g, New Rectangle(30, 30, 1040, 790), New Rectangle(0, 0, 1100, 850), Nothing))
        End Using
        Assert.Contains(Enumerable.Range(30, 1040).Select(Function(x) page.GetPixel(x, 425)), Function(c) Math.Abs(CInt(c.G) - c.R) > 150 AndAlso c.B < 100)
        Assert.Equal("", LoggedSince(before))
    End Sub

    ''' <summary>Clicks what opens a colour menu, picks its red swatch (third row, first column) and closes it.</summary>
    Private Shared Sub PickRed(ByVal opener As Control, ByVal menu As ColorMenuStripItem)
        Invoke(opener, "OnClick", EventArgs.Empty)
        Invoke(menu, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 18, 47, 0))
        menu.Owner.Hide()
    End Sub

    <Fact>
    Public Sub ColourWidthTransparencyAndSplitControlsReportThePick()
        Dim before As Long = LogLength()
        Dim reported As New List(Of String)
        Dim chooser As New cntrl_ChooseColor, icon As New cntrl_ChooseColorIcon, strip As New ToolStrip, picker As New ColorPickToolStripItem(True)
        Dim width As New LineWidthBar, small As New SmallLineWidthBar, transparency As New TransparncyTrackBar, split As New SplitColorsControl
        AddHandler chooser.ColorChanged, Sub(s, e) reported.Add("chooser " & chooser.Color.ToArgb())
        AddHandler icon.ColorChanged, Sub(s, e) reported.Add("icon " & icon.Color.ToArgb())
        AddHandler picker.Color2Changed, Sub(s, c) reported.Add("picker " & c.ToArgb())
        AddHandler width.LineSizeChanged, Sub(s, e) reported.Add("width " & width.LineSize)
        AddHandler small.LineSizeChanged, Sub(s, e) reported.Add("small " & small.LineSize)
        AddHandler transparency.ValueChanged, Sub(s, e) reported.Add("transparency " & transparency.Value)
        AddHandler split.ColorChanged, Sub(s, e) reported.Add("split " & split.LineColor.ToArgb())
        AddHandler split.LineStyleChanged, Sub(s, e) reported.Add("split " & split.LineStyle.ToString())
        AddHandler split.LineSizeChanged, Sub(s, e) reported.Add("split " & split.LineSize)
        AddHandler split.TransparncyValueChanged, Sub(s, e) reported.Add("split " & split.TransparncyValue)
        strip.Items.Add(picker)
        Dim host As New Form With {.Size = New Size(600, 400), .StartPosition = FormStartPosition.Manual, .Location = Away}
        host.Controls.AddRange(New Control() {chooser, icon, strip, width, small, transparency, split})
        host.Show()
        split.SetComboImageList(New ImageList)
        split.MaxTransparncyValue = 255
        reported.Clear()
        ' Colours: red from each chooser's menu; from the picker's menu opened on its second colour.
        PickRed(Member(chooser, "ColorPanel"), Member(chooser, "item"))
        PickRed(icon, Member(icon, "item"))
        Render(strip)
        Dim second As Rectangle = Member(picker, "color2Rect")
        Invoke(picker, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, second.X + 2, second.Y + 2, 0))
        Invoke(Member(picker, "colorPicker"), "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 18, 47, 0))
        picker.HideDropDown()
        ' Widths: a click by the third mark; transparency: a click in the middle of the bar (about half of 255).
        Mouse(Member(width, "LineSizePanel"), "MouseClick", New Point(60 + 10, 11))
        Mouse(Member(small, "LineSizePanel"), "MouseClick", New Point(43 + 10, 11))
        Dim bar As Panel = Member(transparency, "TransperncyBarPanel")
        Mouse(bar, "MouseClick", New Point(bar.Width \ 2, 11))
        ' The split colour control: colour, dash style, width and transparency.
        PickRed(Member(Member(split, "splitColorChooser"), "ColorPanel"), Member(Member(split, "splitColorChooser"), "item"))
        CType(Member(split, "LineStyleComboBox"), ComboBox).SelectedIndex = 1
        Mouse(Member(split, "LineSizePanel"), "MouseClick", New Point(89 + 10, 11))
        bar = Member(split, "TransperncyBarPanel")
        Mouse(bar, "MouseClick", New Point(bar.Width \ 2, 11))
        Dim red As Integer = Color.Red.ToArgb()
        Assert.Equal({"chooser " & red, "icon " & red, "picker " & red, "width 3", "small 3", "transparency " & transparency.Value, "split " & red, "split Dash", "split 4", "split " & split.TransparncyValue}, reported)
        Assert.Equal(red, picker.Color2.ToArgb())
        Assert.InRange(transparency.Value, 120, 135)
        Assert.InRange(split.TransparncyValue, 120, 135)
        host.Close()
        Assert.Equal("", LoggedSince(before))
    End Sub

End Class
