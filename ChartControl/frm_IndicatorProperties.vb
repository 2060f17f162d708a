' A dialog for editing one chart indicator: its formula parameters, the colour and drawing style
' of its first series, and its horizontal reference lines. On load it builds a scratch chart with
' random data. That chart supplies the indicator's parameter list and, when the caller gave no
' series, its default parameter string and series package. The Parameters tab is then generated
' from that list, and the Color/Style and Horizontal Lines tabs are filled from the package. pArea
' is shared by the load path, the Panel combo and the tab layout: 0 hides the horizontal-lines
' tab, other values show it, and -2 lets the form pick from the indicator name. A focused OK click
' writes the tab values back into pParams, the selected series and pHLines, which the caller reads
' through the public properties.
Imports RalreVel.TickerForm
Imports RalreVel.TickerDrawing.cls_IndicatorParams

Public Class frm_IndicatorProperties

    '---- VARIABLES ----
    Private Declare Function CreateRoundRectRgn Lib "Gdi32.dll" (ByVal nLeftRect As Integer, ByVal nTopRect As Integer, ByVal nRightRect As Integer, ByVal nBottomRect As Integer, ByVal nWidthEllipse As Integer, ByVal nHeightEllipse As Integer) As IntPtr
    Private Declare Function DeleteObject Lib "Gdi32.dll" (ByVal hObject As IntPtr) As Boolean

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            ' Window class style bit that asks Windows to draw a shadow under the form; it is
            ' OR-ed in so the base class styles are kept.
            Const CS_DROPSHADOW = &H20000

            Dim CP As CreateParams = MyBase.CreateParams
            CP.ClassStyle = CP.ClassStyle Or CS_DROPSHADOW
            Return CP
        End Get
    End Property

    Private pIndicatorName As String
    ''' <summary>
    ''' Parameter definitions of the indicator, taken from the scratch chart in Load;
    ''' CreateParametersTab pairs item i of this collection with arrParams(i) by position.
    ''' </summary>
    Private lParams As RalreVel.ParamCollection
    ''' <summary>
    ''' pParams split into one value per parameter with double quotes removed; CollectParamsValues
    ''' overwrites the entries from the tab's editors in the same order and joins them back into
    ''' pParams.
    ''' </summary>
    Private arrParams() As String
    Private pParams As String
    ''' <summary>
    ''' Index into pSeries of the series edited on the Color/Style tab; CreateColorStyleTab sets it
    ''' to 0, and CollectSeriesProperties writes back to that same index.
    ''' </summary>
    Private pSelectedSeries As Integer  'Series index (Formula line)
    Private pSeries As RalreVel.FormulaPackage
    ''' <summary>
    ''' Receives one string per horizontal line when OK is pressed; entries are appended, and the
    ''' list is exposed through GetHLines.
    ''' </summary>
    Private pHLines As New ArrayList
    ''' <summary>
    ''' Panel index of the indicator: -2 means decide from the name in Load, -1 is the "New Panel"
    ''' row of the Panel combo, 0 is the first area, and other values are further areas of the
    ''' caller's chart.
    ''' </summary>
    Private pArea As Integer
    Private isBooting As Boolean = True
    Private m_CallerForm As TickerChartChartControl
    ''' <summary>
    ''' "new" makes CreateHorizontlLinesTab load stored default lines for the indicator instead of
    ''' reading them from pSeries.
    ''' </summary>
    Private m_ShowMode As String = ""
    ''' <summary>
    ''' Wraps TabControl1 and lets the form be dragged; CollectParamsValues reaches TabPage1's
    ''' controls through it.
    ''' </summary>
    Private tv As cntrl_TrViTabControl
    Public Property IndicatorName() As String
        Get
            Return pIndicatorName
        End Get
        Set(ByVal value As String)
            pIndicatorName = value
        End Set
    End Property

    Public Property FormulaParams() As String
        Get
            Return pParams
        End Get
        Set(ByVal value As String)
            pParams = value
        End Set
    End Property

    Public Property FormulaSeries() As RalreVel.FormulaPackage
        Get
            Return pSeries
        End Get
        Set(ByVal value As RalreVel.FormulaPackage)
            pSeries = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the form's own list, which stays empty until OK is clicked.
    ''' </summary>
    Public ReadOnly Property GetHLines() As ArrayList
        Get
            Return pHLines
        End Get
    End Property

    Public Property Area() As Integer
        Get
            Return pArea
        End Get
        Set(ByVal value As Integer)
            pArea = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the checkbox directly; CreateColorStyleTab sets Checked in every branch
    ''' during Load, so a value assigned before the form is shown is replaced by the one derived
    ''' from the indicator name.
    ''' </summary>
    Public Property BB_ENV_Filled() As Boolean
        Get
            Return chkFillRgn.Checked
        End Get
        Set(ByVal value As Boolean)
            chkFillRgn.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' callerForm supplies the live chart whose areas feed the Source and Panel combos. Both icon
    ''' combos are filled here, before Load, because CreateColorStyleTab selects indexes up to 4 in
    ''' them, and an empty combo would reject those.
    ''' </summary>
    Public Sub New(ByRef callerForm As TickerChartChartControl, ByVal showMode As String)
        ' This call is required by the  Windows Form Designer.
        Try
            InitializeComponent()
            m_CallerForm = callerForm
            m_ShowMode = showMode
            FillCmboStyle()
            FillCmboRender()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region "   TRANSLATION"
    Private Sub TranslateWindow()

    End Sub
#End Region

#Region " CONTROL COMBOBOX"
    ''' <summary>
    ''' Adds five image-only items whose order must match the dash styles Solid, Dash, Dot, DashDot
    ''' and DashDotDot, as mapped in CreateColorStyleTab and CollectSeriesProperties.
    ''' </summary>
    Private Sub FillCmboStyle()
        Try
            Dim item1 As New ComboBoxIconItem
            item1.ImageIndex = 0
            item1.Text = ""
            Dim item2 As New ComboBoxIconItem
            item2.ImageIndex = 1
            item2.Text = ""
            Dim item3 As New ComboBoxIconItem
            item3.ImageIndex = 2
            item3.Text = ""
            Dim item4 As New ComboBoxIconItem
            item4.ImageIndex = 3
            item4.Text = ""
            Dim item5 As New ComboBoxIconItem
            item5.ImageIndex = 4
            item5.Text = ""
            cmboLineDashStyle.Items.AddRange(New Object() {item1, item2, item3, item4, item5})
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds four image-only items whose positions mean line, dot, stick and area, as mapped in
    ''' CreateColorStyleTab and CollectSeriesProperties.
    ''' </summary>
    Private Sub FillCmboRender()
        Try


            Dim item1 As New ComboBoxIconItem
            item1.ImageIndex = 0
            item1.Text = ""
            Dim item2 As New ComboBoxIconItem
            item2.ImageIndex = 1
            item2.Text = ""
            Dim item3 As New ComboBoxIconItem
            item3.ImageIndex = 2
            item3.Text = ""
            Dim item4 As New ComboBoxIconItem
            item4.ImageIndex = 3
            item4.Text = ""
            cmboRenderType.Items.AddRange(New Object() {item1, item2, item3, item4})
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' The scratch chart must be built first because lParams and the default pParams/pSeries come
    ''' from it. The tabs are then built in page order, and the rounded region is applied last,
    ''' using the final form size.
    ''' </summary>
    Private Sub frm_IndicatorProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Random data lets BindData compute the indicator on the scratch chart without
            ' touching the caller's data.
            ChartWinControlTemp.DataManager = New RalreVel.DataProvider.RandomDataManager
            ChartWinControlTemp.DefaultFormulas = "MAIN"
            ' The indicator is inserted as area 1, so Areas(1).Formulas(0) below is that
            ' indicator's formula.
            ChartWinControlTemp.Chart.InsertArea(1, pIndicatorName)
            lParams = ChartWinControlTemp.Chart.Areas(1).Formulas(0).Params
            ' Defaults are computed only when the caller supplied no series; otherwise the
            ' caller's FormulaParams and FormulaSeries are used as given.
            If pSeries Is Nothing Then
                ChartWinControlTemp.BindData()
                pParams = ChartWinControlTemp.Chart.Areas(1).Formulas(0).Params.ToString
                pSeries = ChartWinControlTemp.Chart.Areas(1).FormulaDataArray
            End If
            ' Strips the "FML." prefix and any argument list for the title: "FML.MACD(12,26,9)"
            ' becomes "MACD", giving "MACD Properties".
            Dim formulaName As String = pIndicatorName
            formulaName = formulaName.Replace("FML.", "")
            If formulaName.IndexOf("(") <> -1 Then
                formulaName = formulaName.Substring(0, formulaName.IndexOf("("))

            End If
            Me.Text = SetIndicatorName(formulaName) & " Properties"

            ' Page 2 is removed before page 0 can be, so the index still points at the
            ' horizontal-lines page when the main panel hides it.
            If pArea = -2 Then SetIndicatorArea(pIndicatorName)
            If pArea = 0 Then TabControl1.TabPages.RemoveAt(2)
            CreateParametersTab()
            ' Drops the parameters page when nothing could be placed on it.
            If TabControl1.TabPages(0).Controls.Count < 1 Then TabControl1.TabPages.RemoveAt(0)

            CreateColorStyleTab()
            CreateHorizontlLinesTab()

            isBooting = False

            ' Created after the pages are final so the wrapper sees the tab set that will be
            ' shown.
            tv = New cntrl_TrViTabControl(Me, TabControl1, False)
            tv.MoveForm = Me
            ' The 20 by 20 ellipse rounds each corner; the region is fixed to the size the form
            ' has at load.
            Dim hRgn As IntPtr = CreateRoundRectRgn(0, 0, Me.Width, Me.Height, 20, 20)
            Me.Region = Region.FromHrgn(hRgn)
            DeleteObject(hRgn)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the raw formula name, compared in upper case, to a display title; a name not listed, or
    ''' an exception, yields "", so the title becomes " Properties".
    ''' </summary>
    Private Function SetIndicatorName(ByVal shortName As String) As String
        ''shortName - is the raw formula name
        shortName = UCase(shortName)
        Dim displayName As String = ""
        Try


            Select Case shortName
                Case "MA"
                    displayName = "Simple M.A."
                Case "AD"
                    displayName = "Accumulation/Distribution"
                Case "ADX"
                    displayName = "Average Directional Index"
                Case "AROON"
                    displayName = "Aroon"
                Case "AROONOSC"
                    displayName = "Aroon Oscillator"
                Case "ASI"
                    displayName = "Accumulation Swing Index"
                Case "ATR"
                    displayName = "Average True Range"
                ' Both the plain and the AREA-prefixed variants of a band share one title; they
                ' differ only in the fill checkbox set by CreateColorStyleTab.
                Case "BB", "AREABB"
                    displayName = "Bollinger Bands"
                Case "BBI"
                    displayName = "Bullish-Barish Indicator"
                Case "CCI"
                    displayName = "Commodity Channel Index"
                Case "CMF"
                    displayName = "Chaikin Money Flow"
                Case "CMO"
                    displayName = "Chande Momentum Oscillator"
                Case "DDI"
                    displayName = "Directional Divergence Index"
                Case "DMA"
                    displayName = "Directional Movement Average"
                Case "DMI"
                    displayName = "Directional Movement Index"
                Case "DPO"
                    displayName = "Detrended Price Oscillator"
                Case "ENV", "AREAENV"
                    displayName = "Envelops"
                Case "EOM"
                    displayName = "Ease of Movement"
                Case "EMA"
                    displayName = "Exponenial M.A."
                Case "HLBAND"
                    displayName = "High/Low Band"
                Case "HML"
                    displayName = "High Minus Low"
                Case "HV"
                    displayName = "Historical Volatility"
                Case "KELTNER"
                    displayName = "Keltner Channel"
                Case "MACD"
                    displayName = "MACD"
                Case "MASS"
                    displayName = "Mass Index"
                Case "MAXV"
                    displayName = "Maximum Value"
                Case "MFI"
                    displayName = "Money Flow Index"
                Case "MOMENTUM"
                    displayName = "Momentum"
                Case "MPRICE"
                    displayName = "Median Price"
                Case "NVI"
                    displayName = "Negative Volume Index"
                Case "OBV"
                    displayName = "On Balance Volume"
                Case "PERF"
                    displayName = "Performance"
                Case "PPO"
                    displayName = "Price Oscillator"
                Case "PSY"
                    displayName = "Psychogical Line"
                Case "PVI"
                    displayName = "Positive Volume Index"
                Case "PVT"
                    displayName = "Price and Volume Trend"
                Case "REGRESSION"
                    displayName = "Lineaer Regression"
                Case "ROC"
                    displayName = "Price Rate-of-Change"
                Case "RSI"
                    displayName = "Relative Strength Index"
                Case "SAR"
                    displayName = "Parabolic SAR"
                Case "SI"
                    displayName = "Swing Index"
                Case "SLOWSTO"
                    displayName = "Stochastic"
                Case "SR2"
                    displayName = "Support Resistance"
                Case "STD"
                    displayName = "Standard Deviation"
                Case "STOCHRSI"
                    displayName = "Stochastic RSI"
                Case "TPRICE"
                    displayName = "Typical Price"
                Case "TR"
                    displayName = "True Range"
                Case "TRIANGULARMA"
                    displayName = "Triangular M.A."
                Case "TRIX"
                    displayName = "Trix"
                Case "TSMA"
                    displayName = "Time Series M.A."
                Case "TVI"
                    displayName = "Trade Volume Index"
                Case "ULT"
                    displayName = "Ultimate Oscillator"
                Case "VARIABLEMA"
                    displayName = "Variable M.A."
                Case "VHF"
                    displayName = "Vertical Horizontal Filter"
                Case "VIDYA"
                    displayName = "VIDYA M.A."
                Case "VMACD"
                    displayName = "Volume MACD"
                Case "VOL"
                    displayName = "Volume"
                Case "VOLATI"
                    displayName = "Chaikin's Volatility"
                Case "VOLCHANGE"
                    displayName = "Volume Change"
                Case "VOSC"
                    displayName = "Volume Oscillator"
                Case "VR"
                    displayName = "Volatility Ratio"
                Case "VROC"
                    displayName = "Volume Rate of Change"
                Case "WAD"
                    displayName = "William's Accumulation/Distribution"
                Case "WCLOSE"
                    displayName = "Weighted Close"
                Case "WEIGHTEDMA"
                    displayName = "Weighted M.A."
                Case "WR"
                    displayName = "Williams %R"
                Case "WWSMOOTHING"
                    displayName = "Welles Wilder Smoothing"
                Case "ZIG"
                    displayName = "Zig Zag"
                Case Else

            End Select
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return displayName
    End Function

#Region "   PARAMETERS TAB"
    ''' <summary>
    ''' Resolves pArea for a new indicator: names of overlays drawn on the price panel give 0, and
    ''' every other name gives -1 (a new panel). The name is upper-cased and stripped like the
    ''' title, so "FML.bb(20,2)" becomes "BB" and gives 0.
    ''' </summary>
    Private Sub SetIndicatorArea(ByVal indName As String)
        Try
            indName = UCase(indName)
            indName = indName.Replace("FML.", "")
            If indName.IndexOf("(") <> -1 Then indName = indName.Substring(0, indName.IndexOf("("))

            Select Case indName
                ' The mixed-case Ichimoku name is upper-cased so it can match the upper-cased
                ' input.
                Case "IchimokuKinkoHyo".ToUpper, "MA", "EMA", "TSMA", "TRIANGULARMA", "VARIABLEMA", "VIDYA", "WEIGHTEDMA", _
                    "BB", "AREABB", "ENV", "AREAENV", "BBI", "HLBAND", "KELTNER", "MPRICE", "SAR", "SR2", "TPRICE", _
                    "WCLOSE", "WWSMOOTHING", "ZIG"
                    pArea = 0
                Case Else
                    pArea = -1
            End Select
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a label plus an editor for each parameter. Numeric parameters get a text box, and
    ''' List parameters named Source, MA_Type, Method or Regression_Type get their own combo. A List
    ''' parameter with any other name gets only its label. The coordinates set here are provisional,
    ''' because ArrangeParametersControls repositions everything at the end.
    ''' </summary>
    Private Sub CreateParametersTab()
        ''----- GET PARAMETERS OF SELECTED COLUMN ----
        Dim locX As Integer = 6
        Dim locX1 As Integer = 100
        Dim locX2 As Integer = 180
        Dim locY As Integer = 14
        Dim paramDistance As Integer = 5
        Dim objHeight As Integer = 0
        Try
            TabPage1.Controls.Clear()
            ' arrParams must hold at least as many values as lParams has parameters; otherwise the
            ' indexing below throws, and the rest of the tab is left unbuilt while the exception
            ' is logged.
            arrParams = RalreVel.FormulaHelper.Split(pParams)
            For ii As Integer = 0 To arrParams.Length - 1
                arrParams(ii) = Replace(arrParams(ii), """", "")
            Next
            Dim i As Integer = 0

            For Each obj As RalreVel.FormulaParam In lParams
                Dim lbl As Label = New Label
                ' Writing the saved value into the parameter lets each editor show the current
                ' setting instead of the scratch chart's default.
                obj.Value = arrParams(i)
                lbl.Text = Replace(obj.Name, "_", " ") & ":"
                lbl.AutoSize = True
                lbl.Location = New Point(locX, locY + 2)
                TabPage1.Controls.Add(lbl)
                If obj.ParamType = RalreVel.FormulaParamType.Numeric Then
                    objHeight = CreateTextBox(obj, locX1 + 10, locX1, locY)
                ElseIf obj.ParamType = RalreVel.FormulaParamType.List Then
                    If obj.Name = "Source" Then
                        objHeight = CreateSourceComboBox(obj, locX1 + 10, locY)
                    ElseIf obj.Name = "MA_Type" Then
                        objHeight = CreateMATypeComboBox(obj, locX1 + 10, locY)
                    ElseIf obj.Name = "Method" Then
                        objHeight = CreateMethodComboBox(obj, locX1 + 10, locY)
                    ElseIf obj.Name = "Regression_Type" Then
                        objHeight = CreateRegressionTypeComboBox(obj, locX1 + 10, locY)
                    End If
                End If
                locY += objHeight + paramDistance
                i += 1
            Next
            ''---- PANEL COMBOBOX ----

            objHeight = CreatePanelComboBox(myCmboSource, locX, locX1, locY)

            ArrangeParametersControls()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Splits TabPage1's controls, in insertion order, into labels and editors and lays them out as
    ''' two columns with a common row pitch. Row k of the label column lines up with row k of the
    ''' editor column, so labels and editors must have been added in matching order. Example: widest
    ''' label 60 and tallest control 21 put editors at x = 10 + 60 + 20 = 90, with rows starting at
    ''' y = 20, 56 and 92.
    ''' </summary>
    Private Sub ArrangeParametersControls()
        ''-----SORT CONTROLS-----
        Try
            Dim spaceLabelSource As Integer = 20
            Dim spaceInObject As Integer = 15
            Dim listLabels As New List(Of Label)
            Dim listControls As New List(Of Control)
            Dim maxLabelWidth As Integer = 0
            Dim maxObjWidth As Integer = 0
            Dim maxObjectHeight As Integer = 0
            Dim tempObj As Control
            For Each obj In TabPage1.Controls
                tempObj = obj
                If TypeOf (tempObj) Is Label Then
                    listLabels.Add(tempObj)
                    maxLabelWidth = Math.Max(maxLabelWidth, tempObj.Width)
                Else
                    listControls.Add(tempObj)
                    maxObjWidth = Math.Max(maxObjWidth, tempObj.Width)
                End If
                maxObjectHeight = Math.Max(maxObjectHeight, tempObj.Height)
            Next
            ' With either column empty there is nothing to pair, so the provisional positions
            ' stay.
            If listLabels.Count = 0 OrElse listControls.Count = 0 Then Exit Try

            Dim locY As Integer = 20
            Dim locX As Integer = 10
            Dim locY2 As Integer = locY
            For Each obj As Label In listLabels
                ' Centres each control vertically in its row; a 13-pixel label beside a 21-pixel
                ' row is offset by 21/2 - 13/2 = 4.
                obj.Location = New Point(locX, locY2 + (maxObjectHeight / 2 - obj.Height / 2))
                locY2 += maxObjectHeight + spaceInObject
            Next
            locY2 = locY
            locX += maxLabelWidth + spaceLabelSource
            For Each obj As Control In listControls
                obj.Location = New Point(locX, locY2 + (maxObjectHeight / 2 - obj.Height / 2))
                locY2 += maxObjectHeight + spaceInObject
            Next
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Lists every series of the caller's chart that is neither a System series nor an LCLHLine
    ''' level, with its panel index as the value. An unnamed series shows its formula name. A series
    ''' named "M" adds the five price fields CLOSE, OPEN, HIGH, LOW and VOLUME. "Sector" and
    ''' "General" are skipped. Any other series shows its formula name, plus "[name]" when its
    ''' package has more than one user series: formula X with series A and B gives "X[A]" and
    ''' "X[B]".
    ''' </summary>
    Private Function CreateSourceComboBox(ByRef obj As RalreVel.FormulaParam, ByRef locX As Integer, ByRef locY As Integer) As Integer
        Try
            ' Assigned to the form field so CreatePanelComboBox and
            ' myCmboSource_SelectedIndexChanged work with this instance.
            myCmboSource = New ComboBox
            myCmboSource.Size = New System.Drawing.Size(150, 21)
            myCmboSource.DropDownStyle = ComboBoxStyle.DropDownList

            Dim myDQ_SdsSource As New DataSet
            Dim tCol_Source As DataColumn
            Dim tCol_Panel As DataColumn
            Dim myRow As DataRow

            'Step 1:
            Dim sSeries As DataTable = New DataTable("Series")
            tCol_Source = New DataColumn("Source", GetType(String))
            tCol_Panel = New DataColumn("Panel", GetType(Integer))
            sSeries.Columns.Add(tCol_Source)
            sSeries.Columns.Add(tCol_Panel)
            'Step 2:
            myDQ_SdsSource.Tables.Add(sSeries)

            'Step 3:
            For Each chartArea As RalreVel.FormulaArea In m_CallerForm.ChartWinControl1.Chart.Areas
                For Each pack As RalreVel.FormulaPackage In chartArea.Packages
                    For Each series As RalreVel.FormulaData In pack
                        If Not series.RenderType = RalreVel.FormulaRenderType.LCLHLine AndAlso
                            Not series.FormulaType = RalreVel.FormulaType.System Then

                            If series.Name = Nothing Then
                                myRow = myDQ_SdsSource.Tables(0).NewRow
                                myRow("Source") = series.ParentFormula.FormulaName
                                myRow("Panel") = m_CallerForm.ChartWinControl1.Chart.Areas.IndexOf(chartArea)
                                myDQ_SdsSource.Tables(0).Rows.Add(myRow)
                            ElseIf series.Name = "M" Then
                                myRow = myDQ_SdsSource.Tables(0).NewRow
                                myRow("Source") = "CLOSE"
                                myRow("Panel") = m_CallerForm.ChartWinControl1.Chart.Areas.IndexOf(chartArea)
                                myDQ_SdsSource.Tables(0).Rows.Add(myRow)
                                myRow = myDQ_SdsSource.Tables(0).NewRow
                                myRow("Source") = "OPEN"
                                myRow("Panel") = m_CallerForm.ChartWinControl1.Chart.Areas.IndexOf(chartArea)
                                myDQ_SdsSource.Tables(0).Rows.Add(myRow)
                                myRow = myDQ_SdsSource.Tables(0).NewRow
                                myRow("Source") = "HIGH"
                                myRow("Panel") = m_CallerForm.ChartWinControl1.Chart.Areas.IndexOf(chartArea)
                                myDQ_SdsSource.Tables(0).Rows.Add(myRow)
                                myRow = myDQ_SdsSource.Tables(0).NewRow
                                myRow("Source") = "LOW"
                                myRow("Panel") = m_CallerForm.ChartWinControl1.Chart.Areas.IndexOf(chartArea)
                                myDQ_SdsSource.Tables(0).Rows.Add(myRow)
                                myRow = myDQ_SdsSource.Tables(0).NewRow
                                myRow("Source") = "VOLUME"
                                myRow("Panel") = m_CallerForm.ChartWinControl1.Chart.Areas.IndexOf(chartArea)
                                myDQ_SdsSource.Tables(0).Rows.Add(myRow)
                            ElseIf series.Name = "Sector" Or series.Name = "General" Then
                                Continue For
                            Else
                                myRow = myDQ_SdsSource.Tables(0).NewRow
                                If CountTrueSeries(pack) = 1 Then
                                    myRow("Source") = series.ParentFormula.FormulaName
                                Else
                                    myRow("Source") = series.ParentFormula.FormulaName & "[" & series.Name & "]"
                                End If
                                myRow("Panel") = m_CallerForm.ChartWinControl1.Chart.Areas.IndexOf(chartArea)
                                myDQ_SdsSource.Tables(0).Rows.Add(myRow)
                            End If
                        End If
                    Next
                Next
            Next

            myDQ_SdsSource.AcceptChanges()

            myCmboSource.Items.Clear()
            ' The Panel column is the value, so SelectedValue is an area index that the selection
            ' handler copies to the Panel combo.
            myCmboSource.ValueMember = myDQ_SdsSource.Tables(0).Columns("Panel").ToString
            myCmboSource.DisplayMember = myDQ_SdsSource.Tables(0).Columns("Source").ToString


            myCmboSource.DataSource = myDQ_SdsSource.Tables(0)
            myCmboSource.Name = "Source"

            ' Attached before the selections below, so those selections also raise the handler.
            AddHandler myCmboSource.SelectedIndexChanged, AddressOf myCmboSource_SelectedIndexChanged
            myCmboSource.Location = New Point(locX, locY)
            TabPage1.Controls.Add(myCmboSource)


            myCmboSource.SelectedIndex = 0

            ' For an indicator on an existing panel, the row whose Source text equals the saved
            ' value is selected. Single quotes are doubled for DataTable.Select filter syntax, and
            ' with no match row 0 is kept.
            If pArea <> -1 Then
                Dim rows As DataRow() = myDQ_SdsSource.Tables(0).Select("Source='" & Replace(obj.Value, "'", "''") & "'")
                Dim indexRow As Integer = 0
                If rows.Length > 0 Then indexRow = myDQ_SdsSource.Tables(0).Rows.IndexOf(rows(0))


                myCmboSource.SelectedIndex = indexRow


            End If

            ' The height is returned so CreateParametersTab can advance to the next row.
            Return myCmboSource.Height
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Function

    ''' <summary>
    ''' Keeps the Panel combo on the panel of the chosen source, which in turn updates pArea through
    ''' the Panel handler.
    ''' </summary>
    Private Sub myCmboSource_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Me.myCmboPanel.SelectedValue = myCmboSource.SelectedValue

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Counts the series of a package that are User formulas and not LCLHLine levels;
    ''' CreateSourceComboBox uses a count of 1 to omit the bracketed series name.
    ''' </summary>
    Private Function CountTrueSeries(ByRef pack As RalreVel.FormulaPackage) As Integer
        Dim cnt As Integer = 0
        Try
            For Each series As RalreVel.FormulaData In pack
                If series.FormulaType = RalreVel.FormulaType.User And Not series.RenderType = RalreVel.FormulaRenderType.LCLHLine Then cnt += 1
            Next
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return cnt
    End Function

    ''' <summary>
    ''' Adds the "Panel:" label in the label column and a combo whose first row is "New Panel" (-1),
    ''' followed by one row per chart area with "FML." removed and the area index as the value. The
    ''' myCmboSource parameter shadows the field of the same name.
    ''' </summary>
    Private Function CreatePanelComboBox(ByRef myCmboSource As ComboBox, ByRef locX0 As Integer, ByRef locX As Integer, ByRef locY As Integer) As Integer
        Try
            Dim sPanel As Label
            sPanel = New Label
            sPanel.Text = "Panel:"
            sPanel.AutoSize = True
            sPanel.Location = New Point(locX0, locY + 2)
            TabPage1.Controls.Add(sPanel)

            myCmboPanel = New ComboBox
            myCmboPanel.Size = New System.Drawing.Size(150, 21)
            myCmboPanel.DropDownStyle = ComboBoxStyle.DropDownList

            Dim myDQ_SdsPanel As New DataSet
            Dim tCol_AreaName As DataColumn
            Dim tCol_AreaIndex As DataColumn
            Dim myRow As DataRow

            'Step 1:
            Dim sLog As DataTable = New DataTable("Area")
            tCol_AreaName = New DataColumn("AreaName", GetType(String))
            tCol_AreaIndex = New DataColumn("AreaIndex", GetType(Integer))
            sLog.Columns.Add(tCol_AreaName)
            sLog.Columns.Add(tCol_AreaIndex)
            'Step 2:
            myDQ_SdsPanel.Tables.Add(sLog)


            'Step 3:

            myRow = myDQ_SdsPanel.Tables(0).NewRow
            myRow("AreaName") = "New Panel"
            myRow("AreaIndex") = -1
            myDQ_SdsPanel.Tables(0).Rows.Add(myRow)

            For Each chartArea As RalreVel.FormulaArea In m_CallerForm.ChartWinControl1.Chart.Areas
                myRow = myDQ_SdsPanel.Tables(0).NewRow
                myRow("AreaName") = Replace(chartArea.Name, "FML.", "")
                myRow("AreaIndex") = m_CallerForm.ChartWinControl1.Chart.Areas.IndexOf(chartArea)
                myDQ_SdsPanel.Tables(0).Rows.Add(myRow)
            Next

            myDQ_SdsPanel.AcceptChanges()

            myCmboPanel.Items.Clear()
            myCmboPanel.ValueMember = myDQ_SdsPanel.Tables(0).Columns("AreaIndex").ToString
            myCmboPanel.DisplayMember = myDQ_SdsPanel.Tables(0).Columns("AreaName").ToString
            myCmboPanel.DataSource = myDQ_SdsPanel.Tables(0)

            ' Without a Source combo the saved pArea decides the first selection; otherwise the
            ' Panel combo starts on the source's panel.
            If myCmboSource Is Nothing Then
                myCmboPanel.SelectedValue = pArea
            Else
                myCmboPanel.SelectedValue = myCmboSource.SelectedValue
            End If


            myCmboPanel.Name = "Panel"

            myCmboPanel.Location = New Point(locX, locY)
            TabPage1.Controls.Add(myCmboPanel)
            AddHandler myCmboPanel.SelectedIndexChanged, AddressOf myCmboPanel_SelectedIndexChanged

            ' The final selection is always pArea. The earlier assignments, and the first row the
            ' combo selects on joining the tab, run before the handler is attached and change no
            ' pArea.
            myCmboPanel.SelectedValue = pArea

            ' The height is returned for row spacing in CreateParametersTab.
            Return myCmboPanel.Height
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Function

    ''' <summary>
    ''' Stays Nothing until CreateSourceComboBox runs, which happens only for indicators with a
    ''' Source parameter.
    ''' </summary>
    Dim myCmboSource As ComboBox
    Private myCmboPanel As ComboBox
    ''' <summary>
    ''' Stores the chosen area in pArea and shows or hides the horizontal-lines page to match. Area
    ''' 0 removes page 2. Any other value, including -1 for "New Panel", re-adds TabPage3 and
    ''' rebuilds its lines when only two pages remain. The page-count checks keep the page from
    ''' being removed twice or added twice.
    ''' </summary>
    Private Sub myCmboPanel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            pArea = CInt(myCmboPanel.SelectedValue)
            If myCmboPanel.SelectedValue = 0 Then
                If TabControl1.TabPages.Count >= 3 Then TabControl1.TabPages.RemoveAt(2)
            Else
                If TabControl1.TabPages.Count >= 3 Then
                Else
                    TabControl1.TabPages.Add(TabPage3)
                    CreateHorizontlLinesTab()
                End If

            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The fixed list holds the moving-average kinds; the saved value is selected by matching it
    ''' against these items.
    ''' </summary>
    Private Function CreateMATypeComboBox(ByRef obj As RalreVel.FormulaParam, ByRef locX As Integer, ByRef locY As Integer) As Integer
        Try
            Dim cmboType As New ComboBox
            cmboType.Size = New System.Drawing.Size(78, 21)
            cmboType.DropDownStyle = ComboBoxStyle.DropDownList
            cmboType.Items.AddRange(New Object() {"MA", "EMA", "TSMA", "TRIANGULARMA", "VARIABLEMA", "VIDYA", "WEIGHTEDMA"})
            cmboType.Name = "MA_Type"
            cmboType.SelectedItem = obj.Value
            cmboType.Location = New Point(locX, locY)
            TabPage1.Controls.Add(cmboType)
            Return cmboType.Height
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Function

    ''' <summary>
    ''' Offers the two envelope methods, "Point" and "Percent", and selects the saved one.
    ''' </summary>
    Private Function CreateMethodComboBox(ByRef obj As RalreVel.FormulaParam, ByRef locX As Integer, ByRef locY As Integer) As Integer
        Try
            Dim cmboType As New ComboBox
            cmboType.Size = New System.Drawing.Size(78, 21)
            cmboType.DropDownStyle = ComboBoxStyle.DropDownList
            cmboType.Items.AddRange(New Object() {"Point", "Percent"})
            cmboType.Name = "Method"
            cmboType.SelectedItem = obj.Value
            cmboType.Location = New Point(locX, locY)
            TabPage1.Controls.Add(cmboType)
            Return cmboType.Height
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Function

    ''' <summary>
    ''' The control name differs from the parameter name, which does no harm because
    ''' CollectParamsValues collects by position and checks names only for Panel and Source.
    ''' </summary>
    Private Function CreateRegressionTypeComboBox(ByRef obj As RalreVel.FormulaParam, ByRef locX As Integer, ByRef locY As Integer) As Integer
        Try
            Dim cmboType As New ComboBox
            cmboType.Size = New System.Drawing.Size(78, 21)
            cmboType.DropDownStyle = ComboBoxStyle.DropDownList
            cmboType.Items.AddRange(New Object() {"Slope", "Intercept", "Forecast", "RSquared"})
            cmboType.Name = "RegressionType"
            cmboType.SelectedItem = obj.Value
            cmboType.Location = New Point(locX, locY)
            TabPage1.Controls.Add(cmboType)
            Return cmboType.Height
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Function

    ''' <summary>
    ''' The Tag packs default, minimum and maximum as "default|min|max", for example "14|1|100", for
    ''' ValidateInput to read back on LostFocus.
    ''' </summary>
    Private Function CreateTextBox(ByRef obj As RalreVel.FormulaParam, ByRef locX1 As Integer, ByRef locX2 As Integer, ByRef locY As Integer) As Integer
        Try
            Dim txtBx As New TextBox
            txtBx.Name = obj.Name
            txtBx.Text = obj.Value
            txtBx.Tag = obj.DefaultValue & "|" & obj.MinValue & "|" & obj.MaxValue
            txtBx.Size = New System.Drawing.Size(78, 21)
            txtBx.Location = New Point(locX1, locY)
            AddHandler txtBx.LostFocus, AddressOf ValidateInput
            TabPage1.Controls.Add(txtBx)
            Return txtBx.Height
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Function

    ''' <summary>
    ''' Checks a numeric parameter box when it loses focus. Text that is not a number, or that lies
    ''' outside the inclusive min..max range from the Tag, shows a message and puts the default
    ''' back. With Tag "14|1|100", "150" and "abc" both become "14", while "1" and "100" are kept. A
    ''' Tag without exactly three parts skips the check.
    ''' </summary>
    Private Sub ValidateInput(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim tagValues As String
        Dim arrArgs As String()
        Dim paramValue As String = ""

        Try
            tagValues = DirectCast(sender, Control).Tag.ToString
            arrArgs = tagValues.Split(New Char() {"|"c})

            If Not arrArgs.Length = 3 Then Exit Try
            paramValue = DirectCast(sender, Control).Text
            paramValue = Trim(paramValue)

            Dim numParamValue As Double = 0
            Try
                ' Text that is not a number throws here, so it gets the message and falls back
                ' to the default.
                numParamValue = Double.Parse(paramValue)
            Catch m As Exception

                MsgBox(cls_TextTranslation.ArabizingFormText("Message", 16), cls_TextTranslation.ArabizingFormText("MsgBox", 2), cls_TextTranslation.ArabizingFormText("MsgBox", 0))
                DirectCast(sender, Control).Text = arrArgs(0)
                Exit Sub

            End Try

            ' The min and max strings are converted to Double by Visual Basic for this comparison.
            If Not (numParamValue >= arrArgs(1) And numParamValue <= arrArgs(2)) Then
                MsgBox(cls_TextTranslation.ArabizingFormText("Message", 16), cls_TextTranslation.ArabizingFormText("MsgBox", 2), cls_TextTranslation.ArabizingFormText("MsgBox", 0))
                DirectCast(sender, Control).Text = arrArgs(0)
                Exit Try
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub
#End Region

#Region "   COLOR/STYLE TAB"
    ''' <summary>
    ''' Loads the first series into the colour and style controls. An empty up colour shows green,
    ''' and in that case an empty down colour shows red. When the up colour is set, an empty down
    ''' colour copies the up colour. Dash style and render type are mapped to the icon combos by
    ''' position.
    ''' </summary>
    Private Sub CreateColorStyleTab()
        Try
            pSelectedSeries = 0
            If pSelectedSeries = -1 Then Exit Try
            chkSameColor.Checked = pSeries.Item(pSelectedSeries).SameColor

            ''----- COLOR -----
            Dim emptyColor As Boolean = True
            If pSeries.Item(pSelectedSeries).FormulaUpColor = Nothing Then
                cmboColorFormulaUpColor.Color = Color.Green
                emptyColor = False
            Else
                cmboColorFormulaUpColor.Color = pSeries.Item(pSelectedSeries).FormulaUpColor
            End If
            If pSeries.Item(pSelectedSeries).FormulaDownColor = Nothing Then
                If emptyColor Then
                    cmboColorFormulaDownColor.Color = pSeries.Item(pSelectedSeries).FormulaUpColor
                Else
                    cmboColorFormulaDownColor.Color = Color.Red
                End If

            Else
                cmboColorFormulaDownColor.Color = pSeries.Item(pSelectedSeries).FormulaDownColor
            End If


            barLineWidth.LineSize = pSeries.Item(pSelectedSeries).LineWidth
            ' Positions follow FillCmboStyle; any other dash style shows as solid.
            Select Case pSeries.Item(pSelectedSeries).DashStyle
                Case Drawing2D.DashStyle.Solid
                    cmboLineDashStyle.SelectedIndex = 0
                Case Drawing2D.DashStyle.Dash
                    cmboLineDashStyle.SelectedIndex = 1
                Case Drawing2D.DashStyle.Dot
                    cmboLineDashStyle.SelectedIndex = 2
                Case Drawing2D.DashStyle.DashDot
                    cmboLineDashStyle.SelectedIndex = 3
                Case Drawing2D.DashStyle.DashDotDot
                    cmboLineDashStyle.SelectedIndex = 4
                Case Else
                    cmboLineDashStyle.SelectedIndex = 0
            End Select
            ' LineCurve, OHLC and Stick all show as item 2, Area as 3, and Line and Moneystick as
            ' 0; other render types leave the current selection.
            Select Case pSeries.Item(pSelectedSeries).RenderType
                Case RalreVel.FormulaRenderType.LineCurve
                    cmboRenderType.SelectedIndex = 2
                Case RalreVel.FormulaRenderType.Area
                    cmboRenderType.SelectedIndex = 3
                Case RalreVel.FormulaRenderType.Moneystick
                    cmboRenderType.SelectedIndex = 0
                Case RalreVel.FormulaRenderType.OHLC
                    cmboRenderType.SelectedIndex = 2
                Case RalreVel.FormulaRenderType.Line
                    cmboRenderType.SelectedIndex = 0
                Case RalreVel.FormulaRenderType.Stick
                    cmboRenderType.SelectedIndex = 2
            End Select
            ' A dotted series shows as item 1 whatever its render type, since this runs after the
            ' render mapping.
            If pSeries.Item(pSelectedSeries).Dot = RalreVel.FormulaDot.Dot Then
                cmboRenderType.SelectedIndex = 1
            End If

            ' The name is reduced to its upper-case base, as for the title. BB and ENV show the
            ' fill option unchecked, while the AREA variants and Ichimoku show it checked.
            Dim indName As String = pIndicatorName.ToUpper

            If pIndicatorName.IndexOf("(") <> -1 Then indName = Split(pIndicatorName, "(")(0)
            indName = indName.Replace("FML.", "").ToUpper

            If indName = "BB" Or indName = "ENV" Then
                chkFillRgn.Visible = True
                chkFillRgn.Checked = False
            ElseIf indName = "AREABB" Or indName = "AREAENV" Or indName = "ICHIMOKUKINKOHYO" Then
                chkFillRgn.Visible = True
                chkFillRgn.Checked = True
            Else
                chkFillRgn.Visible = False
                chkFillRgn.Checked = False
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub
#End Region

#Region "   HORIZONTAL LINES TAB"
    ''' <summary>
    ''' Fills the horizontal-lines editor in one of two ways. In "new" mode it uses the stored lines
    ''' for the upper-cased full indicator name, or an empty list. Otherwise each System series of
    ''' pSeries becomes a line at its first data value. A line is marked located when an LCLHLine
    ''' level of pSeries has the same PRICE2 value, and its region is then worked out from that
    ''' level's fill.
    ''' </summary>
    Private Sub CreateHorizontlLinesTab()
        Try
            Dim colLines As New ArrayList
            If m_ShowMode = "new" Then
                colLines = cls_IndicatorsHorizantelLines.GethLines(pIndicatorName.ToUpper)
                If colLines Is Nothing Then colLines = New ArrayList
                editorHLines.FillLines(colLines)
                colLines.Clear()
                Exit Try
            End If
            Dim line As cls_IndicatorsHorizantelLines

            Dim packageHLine As New RalreVel.FormulaPackage

            Dim packagLevels As New RalreVel.FormulaPackage
            For Each item As RalreVel.FormulaData In pSeries

                If item.FormulaType = RalreVel.FormulaType.System Then
                    packageHLine.Add(item)
                End If

                If item.RenderType = RalreVel.FormulaRenderType.LCLHLine Then packagLevels.Add(item)
            Next
            'the editor must get list filled with items for hlines and levels as well
            'and the value of the level formula 
            If pSelectedSeries = -1 Then Exit Try
            Dim objValue As String = ""
            Dim isLocated As Boolean = False
            Dim objColor As Color = Color.White
            Dim calculatedByFormula As String = ""
            Dim objLevelRegion As String = ""
            Dim objRegion As cls_IndicatorsHorizantelLines.enum_Region
            ' Each line starts as Above and unlocated, with the series' up colour, until a
            ' matching level is found.
            For ii As Integer = 0 To packageHLine.Count - 1
                Dim item As RalreVel.FormulaData = packageHLine.Item(ii)
                Dim objValueN As Double = item.Data(0)
                objValue = item.Data(0).ToString
                If Double.Parse(objValue) > 0 Then objValue = "+" & objValue
                isLocated = False 'in case we dont have the level
                objRegion = cls_IndicatorsHorizantelLines.enum_Region.Above
                objColor = item.FormulaUpColor

                For Each objL As RalreVel.FormulaData In packagLevels
                    ' A level's price is the first element of its PRICE2 sub-data; a line at 70
                    ' matches a level whose PRICE2 starts with 70.
                    Dim pVal As Object = objL.SubData.Item("PRICE2")
                    Dim pValN As Double = pVal(0)
                    If pValN = objValueN Then
                        isLocated = True

                        Dim f1 As RalreVel.FormulaData = pSeries.Item(pSelectedSeries)
                        Dim f2 As RalreVel.FormulaData
                        ' Builds a fill of the edited series for the bars where it is above the
                        ' line value. If that fill's COND data agrees with the existing level, the
                        ' level is the region above the line; otherwise it is the region below.
                        f2 = f1.ParentFormula.FILLRGN(f1 > Double.Parse(pValN), f1, Double.Parse(pValN))
                        If Equals(f2, objL) Then
                            objRegion = cls_IndicatorsHorizantelLines.enum_Region.Above
                        Else
                            objRegion = cls_IndicatorsHorizantelLines.enum_Region.Below
                        End If
                    End If
                Next
                Dim tmp_Color As Color = objColor
                line = New cls_IndicatorsHorizantelLines(objValueN, isLocated, objRegion, tmp_Color)

                colLines.Add(line)
            Next


            editorHLines.FillLines(colLines)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Compares the COND data of the rebuilt fill with that of the stored level over f1.Length
    ''' positions, skipping positions where the fill is NaN. Fill COND [NaN, 1, 0] against level [5,
    ''' 1, 0] gives True, while [NaN, 1, 0] against [5, 0, 0] gives False.
    ''' </summary>
    Private Overloads Function Equals(ByRef f1 As RalreVel.FormulaData, ByRef f2 As RalreVel.FormulaData) As Boolean
        ''f1 - is the formula applied
        ''f2 is the level
        Try
            For ii As Integer = 0 To f1.Length - 1
                If Double.IsNaN(f1.Item("COND").Item(ii)) Then Continue For
                If f1.Item("COND").Item(ii) <> f2.Item("COND").Item(ii) Then Return False
            Next
            Return True
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Function
#End Region

#Region "   OKAY BUTTON"
    ''' <summary>
    ''' Walks TabPage1's controls in insertion order, skipping labels and the Panel combo, and
    ''' writes each editor's text into arrParams by position. The order of the editors must
    ''' therefore match the order of lParams. Editors texts "14" and "CLOSE" give pParams
    ''' "14,CLOSE". Double quotes removed at load are not added back.
    ''' </summary>
    Private Sub CollectParamsValues()
        ''--- fill arrParams ---
        ''- get values from comboboxes and textboxes
        Dim cCount As Integer = 0
        Try
            cCount = 0
            For Each obj As Control In tv.TabPages(TabPage1).Controls

                If obj.GetType.FullName = "System.Windows.Forms.Label" Then
                    Continue For
                ElseIf obj.Name = "Panel" Then
                    Continue For
                ElseIf obj.Name = "Source" Then
                    ' The Source combo's Text is its display text, such as "CLOSE" or "X[A]", and
                    ' not the panel index.
                    arrParams(cCount) = obj.Text
                Else
                    arrParams(cCount) = obj.Text
                End If
                cCount += 1
            Next
            pParams = Join(arrParams, ",")

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the controls back into the selected series. Dot is reset to None first, so only
    ''' render item 1 leaves it set. Item 2 becomes Stick when the indicator name contains "VOL" or
    ''' "OVERLAYV" (case-sensitive), and LineCurve for any other name. A series loaded as OHLC
    ''' therefore returns as LineCurve unless its name matches. A dash index outside 0..4 leaves the
    ''' dash style unchanged.
    ''' </summary>
    Private Sub CollectSeriesProperties()
        Try
            pSeries.Item(pSelectedSeries).SameColor = chkSameColor.Checked

            pSeries.Item(pSelectedSeries).FormulaUpColor = cmboColorFormulaUpColor.Color
            pSeries.Item(pSelectedSeries).FormulaDownColor = cmboColorFormulaDownColor.Color
            pSeries.Item(pSelectedSeries).LineWidth = barLineWidth.LineSize
            Select Case cmboLineDashStyle.SelectedIndex
                Case 0
                    pSeries.Item(pSelectedSeries).DashStyle = Drawing2D.DashStyle.Solid
                Case 1
                    pSeries.Item(pSelectedSeries).DashStyle = Drawing2D.DashStyle.Dash
                Case 2
                    pSeries.Item(pSelectedSeries).DashStyle = Drawing2D.DashStyle.Dot
                Case 3
                    pSeries.Item(pSelectedSeries).DashStyle = Drawing2D.DashStyle.DashDot
                Case 4
                    pSeries.Item(pSelectedSeries).DashStyle = Drawing2D.DashStyle.DashDotDot
            End Select
            pSeries.Item(pSelectedSeries).Dot = RalreVel.FormulaDot.None
            Select Case cmboRenderType.SelectedIndex
                Case 0 'line
                    pSeries.Item(pSelectedSeries).RenderType = RalreVel.FormulaRenderType.Line
                Case 1 'dot
                    pSeries.Item(pSelectedSeries).RenderType = RalreVel.FormulaRenderType.Line
                    pSeries.Item(pSelectedSeries).Dot = RalreVel.FormulaDot.Dot
                Case 2 'stick
                    If pIndicatorName.IndexOf("VOL") <> -1 Or pIndicatorName.IndexOf("OVERLAYV") <> -1 Then
                        pSeries.Item(pSelectedSeries).RenderType = RalreVel.FormulaRenderType.Stick
                    Else
                        pSeries.Item(pSelectedSeries).RenderType = RalreVel.FormulaRenderType.LineCurve
                    End If
                Case 3 'area
                    pSeries.Item(pSelectedSeries).RenderType = RalreVel.FormulaRenderType.Area
            End Select

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Removes System lines and LCLHLine levels from pSeries and keeps the other series in their
    ''' order; the horizontal lines travel back as strings in pHLines instead. The kept series are
    ''' gathered first, then the package is cleared and refilled, so it is never changed while being
    ''' enumerated.
    ''' </summary>
    Private Sub CollectDataGridViewValues()
        Try
            Dim colTrueSeries As New ArrayList
            For Each obj As RalreVel.FormulaData In pSeries
                If obj.FormulaType = RalreVel.FormulaType.System Or obj.RenderType = RalreVel.FormulaRenderType.LCLHLine Then Continue For
                colTrueSeries.Add(obj)
            Next

            pSeries.Clear()
            For Each obj As RalreVel.FormulaData In colTrueSeries
                pSeries.Add(obj)
            Next

            Dim hlines() As cls_IndicatorsHorizantelLines = editorHLines.Lines
            For Each hline As cls_IndicatorsHorizantelLines In hlines
                pHLines.Add(hline.ToString)
            Next
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try


    End Sub

    ''' <summary>
    ''' A mouse click moves focus to the button, so a text box's LostFocus validation runs before
    ''' any value is collected; a Click raised while another control keeps focus does nothing.
    ''' Parameters, style and lines are collected before DialogResult is set, because the caller
    ''' reads them after the dialog closes.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If btnOK.Focused Then

            Else
                Exit Try
            End If

            CollectParamsValues()

            CollectSeriesProperties()

            CollectDataGridViewValues()

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Nothing is collected, so the properties keep the values they had after Load.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' With one colour for both directions, the down-colour picker is disabled, but its value is
    ''' still copied to the series on OK.
    ''' </summary>
    Private Sub chkSameColor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSameColor.CheckedChanged
        cmboColorFormulaDownColor.Enabled = Not chkSameColor.Checked
    End Sub

    ''' <summary>
    ''' Draws a one-pixel light-grey separator across the full width just below the tab control, and
    ''' repaints it on every paint.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim lineLocY As Integer = TabControl1.Location.Y + TabControl1.Height
        Using linePen As New Pen(Color.FromArgb(200, 200, 200), 1)
            e.Graphics.DrawLine(linePen, New Point(0, lineLocY), New Point(Me.Width, lineLocY))
        End Using
    End Sub
End Class
