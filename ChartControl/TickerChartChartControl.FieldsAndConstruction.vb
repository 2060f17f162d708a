' Hosts a stock chart user control that keeps the current symbol, interval and period, loads
' historical price arrays into the chart and merges streamed realtime quotes into bars.
' Construction is gated by a password hash check: only a matching password reaches BuildControl,
' which creates the child controls, drawing managers and formula helpers and then applies the
' default chart settings. HistoricalData replaces the stored company parameters and arrays and
' then runs the chart refresh steps in a fixed order. PushRealTimeData runs under a lock because
' it shares the cached open, high, low, close and volume fields across calls.
#Region "Imports Directives"
Imports RalreVel
Imports RalreVel.TickerForm
Imports RalreVel.TickerDrawing
Imports RalreVel.FormulaEngine
Imports RalreVel.DataProvider
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports System.Threading
Imports SandBar
Imports System.Text
Imports System.Security.Cryptography


#End Region

Partial Public Class TickerChartChartControl

  Inherits System.Windows.Forms.UserControl

#Region "Controls"

#End Region

#Region "Events"

#End Region

#Region "Private Fields"

#Region "Company Parameters"

  Private m_CompanySymbol As String = ""
  ''' <summary>
  ''' Set only by HistoricalData; PushRealTimeData reads it to decide how far to round a CMIN
  ''' quote's time up to a bar boundary.
  ''' </summary>
  Private m_CompanyInterval As cls_Globals.EnumIntervals = cls_Globals.EnumIntervals.Daily
  Private m_CompanyPeriod As cls_Globals.EnumPeriods = cls_Globals.EnumPeriods.OneYear

#End Region

#Region "Company Data"

  Private m_AdjustData As Boolean = True
  'Comapre General Index 
  Private m_CompareWithGeneralIndex As Boolean = False
  'Compare Sector Index 
  Private m_CompareWithSectorIndex As Boolean = False

#End Region

#Region "Drawings Properties"

  'Chart Indicators Drawing Properties  
  'Chart Technical Drawings Drawing Properties 
  Private WithEvents Object_Manager As RalreVel.TickerDrawing.ObjectManager
#End Region

#Region "Template Parameters"

#End Region

#Region "Chart Properties"

  'Chart Properties Fields 
  Private m_ChartProperties As New cls_ChartControlProperties
  Private m_AllowChartDrag As Boolean = False
  Private m_ExtendRatio As Single = 0
  Private m_SnapRatio As Integer = 0
  Private m_AutoLink As Boolean = False
  Private m_AreaPercent As String = "3;1;1;1;1"

#End Region

#Region "Realtime Quotes Fields"

  'Realtime Data 
  Private m_dDateTime As Double = 0.0
  ''' <summary>
  ''' Each cached quote field keeps its last nonzero value, so a partial update that sends zero for
  ''' a field reuses the earlier value instead of clearing it.
  ''' </summary>
  Private m_dOpen As Double = 0.0
  Private m_dHigh As Double = 0.0
  Private m_dLow As Double = 0.0
  Private m_dClose As Double = 0.0
  Private m_dVolumeValue As Double = 0.0
  ''' <summary>
  ''' Lock object for PushRealTimeData, so two pushes cannot interleave their updates to the cached
  ''' quote fields above.
  ''' </summary>
  Private pushRealTimeDataObject As New Object
  Private m_ObjectAddNewRealTimePacket As New Object
  Private m_MinimumFutureBarsNum As Integer = 4

#End Region

#Region "Chart Formulas"
  'Chart Formulas 
  Private toolTipString As New System.Collections.Hashtable

#End Region

#Region "Balloon Tooltip"

  ' Ballon Tooltip 
  Private WithEvents TT1 As New CBalloonToolTip
  Private isToolTipVisible As Boolean = False

#End Region

#Region "Areas Bar Drawer"

  Private WithEvents m_areaBarDrawer As New cls_AreaToolbarDrawer
  Private RandomClass As New Random()

#End Region

#Region "Chart Private Fields"
  Private m_RemoveOnClick As Boolean = False
  ''' <summary>
  ''' Holds drawings taken off the chart; IsDrawingsHidden is true exactly while this list has any
  ''' entry.
  ''' </summary>
  Private hiddenDrawings As New List(Of RalreVel.TickerDrawing.BaseObject)
  Private isResizingArea As Boolean = False
  Private isDragging As Boolean = False
#End Region

#Region "Maximize Minimum Areas FEAT"

  Private m_MinMaxdAreaIndex As Integer = -1
  Private deleteButtonRect As Rectangle = New Rectangle
  Private minMaxbuttonRect As Rectangle = New Rectangle
  Private minMaxImg As Bitmap = My.Resources.maximize_512
  Private lastMaximizedAreaIndex As Integer = -1
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
  Private updateSize As BuildMaximizeFream = AddressOf DoBuildFream
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
  Private lastCalcualtedAreaHeights As Dictionary(Of FormulaArea, Double) = New Dictionary(Of FormulaArea, Double)
#End Region

#End Region

#Region "Properties"

  Public Property CompanySymbol() As String
    Get
      Return m_CompanySymbol
    End Get
    Set(ByVal value As String)
      m_CompanySymbol = value
    End Set
  End Property

  Public Property AdjustedData() As Boolean
    Get
      Return m_AdjustData
    End Get
    Set(ByVal value As Boolean)
      m_AdjustData = value
    End Set
  End Property

  Public Property CompareWithGeneralIndex() As Boolean
    Get
      Return m_CompareWithGeneralIndex
    End Get
    Set(ByVal value As Boolean)
      m_CompareWithGeneralIndex = value
    End Set
  End Property

  Public Property CompareWithSectorIndex() As Boolean
    Get
      Return m_CompareWithSectorIndex
    End Get
    Set(ByVal value As Boolean)
      m_CompareWithSectorIndex = value
    End Set
  End Property

  Public ReadOnly Property ChartContextMenuPosition() As Point
    Get
      Return contextMenuPosition
    End Get
  End Property

  ''' <summary>
  ''' Copies the chart's current data cycle onto the main area's provider on every read, so callers
  ''' always see the provider set to the cycle in use.
  ''' </summary>
  Public ReadOnly Property ChartDataProvider() As IDataProvider
    Get
      ChartWinControl1.Chart.MainArea.DataProvider.DataCycle = ChartWinControl1.CurrentDataCycle
      Return ChartWinControl1.Chart.MainArea.DataProvider
    End Get
  End Property

  Public Property DataSourceManager() As IChartDataSource
    Get
      Return m_DataSourceManager
    End Get
    Set(ByVal value As IChartDataSource)
      m_DataSourceManager = value
    End Set
  End Property

  ''' <summary>
  ''' Hit-tests the point where the context menu was opened.
  ''' </summary>
  Public ReadOnly Property GetHitInfo() As FormulaHitInfo
    Get
      Try
        Dim hitInfo As FormulaHitInfo = ChartWinControl1.Chart.GetHitInfo(contextMenuPosition.X, contextMenuPosition.Y)
        ' A point inside the symbol label's client rectangle is reported as a title hit, whatever
        ' the chart itself found there.
        If lblCompanySymbol.ClientRectangle.Contains(contextMenuPosition) Then
          hitInfo.HitType = FormulaHitType.htTitle
        End If
        Return hitInfo
      Catch ex As Exception
      End Try
      ' If anything above throws, the chart's plain hit test is returned without the title
      ' override.
      Return ChartWinControl1.Chart.GetHitInfo(contextMenuPosition.X, contextMenuPosition.Y)
    End Get
  End Property

  Public Property Indicators() As DataTable
    Get
      Return m_Indicators
    End Get
    Set(ByVal value As DataTable)
      m_Indicators = value
    End Set
  End Property

  Public Property TechnicalDrawings() As DataTable
    Get
      Return m_TechnicalDrawings
    End Get
    Set(ByVal value As DataTable)
      m_TechnicalDrawings = value
    End Set
  End Property

  Public Property OnChartDefaultCursor() As System.Windows.Forms.Cursor
    Get
      Return defCursor
    End Get
    Set(ByVal value As System.Windows.Forms.Cursor)
      defCursor = value
    End Set
  End Property

  Public Property ChartTechnicalDrawingManager() As cls_TechnicalDrawings
    Get
      Return m_TechnicalDrawingManager
    End Get
    Set(ByVal value As cls_TechnicalDrawings)
      m_TechnicalDrawingManager = value
    End Set
  End Property

  ''' <summary>
  ''' Reads False when no object manager exists, and a set is ignored in that case.
  ''' </summary>
  Public Property TechnicalDrawing_LockDrawing() As Boolean
    Get
      Return Object_Manager IsNot Nothing AndAlso Object_Manager.LockDraw
    End Get
    Set(ByVal value As Boolean)
      If Object_Manager IsNot Nothing Then
        Object_Manager.LockDraw = value
      End If
    End Set
  End Property

  Public ReadOnly Property IsDrawingsHidden() As Boolean
    Get
      Return hiddenDrawings.Count > 0
    End Get
  End Property

  ''' <summary>
  ''' Needs the object manager that BuildControl creates; before that, Object_Manager is Nothing.
  ''' </summary>
  Public WriteOnly Property ObjectManagerCursor() As System.Windows.Forms.Cursor
    Set(ByVal value As System.Windows.Forms.Cursor)
      Object_Manager.onDrawingCursor = value
    End Set
  End Property

  Public Property IndicatorManger() As cls_Indecator
    Get
      Return m_IndicatorManager
    End Get
    Set(ByVal value As cls_Indecator)
      m_IndicatorManager = value
    End Set
  End Property

  Public ReadOnly Property Chart() As RalreVel.TickerForm.ChartWinControl
    Get
      Return ChartWinControl1
    End Get
  End Property

  Public Property DrawingToolStrip() As DrawingsQuickAccessToolBar
    Get
      Return m_DrawingsToolStrip
    End Get
    Set(ByVal value As DrawingsQuickAccessToolBar)
      m_DrawingsToolStrip = value
    End Set
  End Property

  Public ReadOnly Property ObjectManager() As RalreVel.TickerDrawing.ObjectManager
    Get
      Return Object_Manager
    End Get
  End Property

  ''' <summary>
  ''' Falls back to "MAIN" when the formulas object cannot supply a value, for example before
  ''' BuildControl has created it.
  ''' </summary>
  Public Property DefaultFormulas() As String
    Get
      Try
        Return CStr(m_ChartFormulas.DefaultFormulas)
      Catch ex As Exception
      End Try
      Return "MAIN"
    End Get
    Set(ByVal value As String)
      ' Both the chart and the formulas object receive the value, keeping the two copies in step
      ' as InitializeChart does.
      ChartWinControl1.DefaultFormulas = value
      m_ChartFormulas.DefaultFormulas = value
    End Set
  End Property

  Public Property ChartProperties() As cls_ChartControlProperties
    Get
      Return m_ChartProperties
    End Get
    Set(ByVal value As cls_ChartControlProperties)
      ' Assigning a new properties object applies it at once through SetChartProperties.
      m_ChartProperties = value
      SetChartProperties()
    End Set
  End Property

  Public Property AllowChartDrag() As Boolean
    Get
      Return m_AllowChartDrag
    End Get
    Set(ByVal value As Boolean)
      m_AllowChartDrag = value
    End Set
  End Property

  Public Property ExtendRatio() As Single
    Get
      Return m_ExtendRatio
    End Get
    Set(ByVal value As Single)
      m_ExtendRatio = value
    End Set
  End Property

  Public Property SnapRatio() As Integer
    Get
      Return m_SnapRatio
    End Get
    Set(ByVal value As Integer)
      m_SnapRatio = value
      ' The object manager's snap radius is 25 times the ratio, so a ratio of 2 gives a radius of
      ' 50; Object_Manager must already exist.
      Object_Manager.SnapRadius = m_SnapRatio * 25
    End Set
  End Property

  Public Property Chart_CrossHair() As Boolean
    Get
      Return ChartWinControl1.ShowCrossCursor
    End Get
    Set(ByVal value As Boolean)
      ' The designer sets this on an unbuilt control too (wrong password): then there is nothing to set.
      If ChartWinControl1 IsNot Nothing Then ChartWinControl1.ShowCrossCursor = value
    End Set
  End Property

  Public Property AutoLink() As Boolean
    Get
      Return m_AutoLink
    End Get
    Set(ByVal value As Boolean)
      m_AutoLink = value
      ' Mirrors the value into the TSP_AutoLink item's check mark so the menu shows the current
      ' setting.
      TSP_AutoLink.Checked = value
    End Set
  End Property

  Public Property AreaPercent() As String
    Get
      Return m_AreaPercent
    End Get
    Set(ByVal value As String)
      ' Like ChartProperties, storing the split string reapplies the chart settings straight away.
      m_AreaPercent = value
      SetChartProperties()
    End Set
  End Property

  Public ReadOnly Property Syncronizer() As ChartElementsSyncronizer
    Get
      Return m_Syncronizer
    End Get
  End Property

#End Region

#Region "Shared methods"

  Private Shared Sub LoadDrawingsDefualts()
    Try
      ' The images are shared by all instances, so a non-null LikeImage means an earlier control
      ' already loaded them and the loading is skipped.
      If Not ImagedMarkObject.LikeImage Is Nothing Then Return
      ImagedMarkObject.LikeImage = My.Resources.like_image
      ImagedMarkObject.DislikeImage = My.Resources.dislike_image
      ImagedMarkObject.FlagImage = My.Resources.flag_image
    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Hashes the ASCII bytes of the password with MD5, formats each byte as two uppercase hex digits
  ''' and compares the result, ignoring case, with a fixed digest.
  ''' </summary>
  Private Shared Function CheckPassword(ByVal pass As String) As Boolean
    Try
      ' The hasher is a shared field created on first use and then reused by later checks.
      If MDFive Is Nothing Then MDFive = MD5.Create()

      Dim b() As Byte = Encoding.ASCII.GetBytes(pass)

      Dim hash As Byte() = MDFive.ComputeHash(b)
      Dim sb As New StringBuilder

      For i As Integer = 0 To hash.Length - 1

        sb.Append(hash(i).ToString("X2"))

      Next

      Dim st As String = sb.ToString
      Dim isOk As Boolean = st.Equals("9018dad1a1c9e3f9f2cc1003f30490f4", StringComparison.OrdinalIgnoreCase)
      Return isOk


    Catch ex As Exception
    End Try
    ' Reached only when hashing throws, so any failure counts as a rejected password.
    Return False
  End Function
#End Region

#Region "Constructors"

  Public Sub New(Optional ByVal pass As String = "1x1")
    ' A rejected password leaves the control unbuilt: InitializeComponent never runs, so child
    ' controls and the object manager stay Nothing.
    If Not CheckPassword(pass) Then Return
    BuildControl()
  End Sub

  ''' <summary>
  ''' Everything the constructor does once the password has been accepted.
  ''' </summary>
  Private Sub BuildControl()
    Try

      InitializeComponent()
      ' Runs after InitializeComponent, and every later step in this method depends on the
      ' controls it creates.
      LoadDrawingsDefualts()

      lblCompanySymbol.Size = New Size(2500, 35)

      ' Both drawing managers are bound to ChartWinControl1, so they can only be made once
      ' InitializeComponent has created it.
      Object_Manager = New RalreVel.TickerDrawing.ObjectManager(Me.ChartWinControl1)
      omDynamic = New RalreVel.TickerDrawing.ObjectManager(Me.ChartWinControl1)

      m_TempalateManager = New cls_Template
      m_IndicatorManager = New cls_Indecator
      ' Must exist before InitializeChart, which writes the default formulas into it.
      m_ChartFormulas = New cls_ChartFormulas

      m_TechnicalDrawingManager = New cls_TechnicalDrawings
      InitializeChart()

      Me.m_Syncronizer = ChartElementsSyncronizer.Instance

      SetCtrlDirection()
      SetCtrlText()

    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try
  End Sub

  Private Sub SetCtrlDirection()
    Try

      ' Only non-English settings change the scroll panel's layout direction.
      If cls_Globals.language = "ENGLISH" Then Return
      Me.pnlScroll.RightToLeft = Windows.Forms.RightToLeft.No

    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try
  End Sub

  Private Sub SetCtrlText()
    Try


    Catch ex As Exception

      cls_Globals.ErrorLog(ex)
    End Try

  End Sub

  Private Sub InitializeChart()
    Try
      ' The same split string is the initial value of m_AreaPercent, so the chart and the field
      ' agree from the start.
      ChartWinControl1.AreaPercent = "3;1;1;1;1"
      ChartWinControl1.AutoAdjustYAxis()

      ChartWinControl1.AutoScaleAxisY()
      ChartWinControl1.Symbol = ""
      ' Set together with m_ChartFormulas on the next line so the DefaultFormulas getter reports
      ' what the chart uses.
      ChartWinControl1.DefaultFormulas = "MAIN;VOL"
      m_ChartFormulas.DefaultFormulas = "MAIN;VOL"
      ChartWinControl1.PriceLabelFormat = "O:{OPEN}H:{HIGH}L:{LOW}C:{CLOSE}"
      ' The chart starts on tick data; UpdateDataCycle in HistoricalData runs again once a real
      ' interval is known.
      ChartWinControl1.CurrentDataCycle = DataCycle.Tick
      ChartWinControl1.StockRenderType = StockRenderType.CandleStick
      ChartWinControl1.ShowHorizontalGrid = ShowLineMode.False
      ChartWinControl1.NativeContextMenu = False
      ChartWinControl1.ShowCursorLabel = True
      ChartWinControl1.ShowCrossCursor = False
      ChartWinControl1.ShowStatistic = False
      ChartWinControl1.ShowTopLine = True
      ChartWinControl1.Chart.MainArea.Labels(0).TextBrush = Brushes.Blue
      ChartWinControl1.ZoomPosition = ZoomCenterPosition.LastVisible
      ChartWinControl1.MaxColumnWidth = 50
      ChartWinControl1.FixedTime = False
      ChartWinControl1.AfterBars = 20
      ChartWinControl1.StockBars = 150
      ChartWinControl1.SelectFormulaMouseMode = MouseAction.DragChart
      ChartWinControl1.ChartDragMode = DragMode()
      ChartWinControl1.MouseWheelMode = MouseWheelMode.Zoom
      ChartWinControl1.StickRenderType = StickRenderType.LastDraw
      ChartWinControl1.MouseZoomMode = MouseZoomMode.CenterPosition

      Me.Cursor = Cursors.Arrow
      ChartWinControl1.Chart.ExpandDate = True
      ChartWinControl1.ResetYAfterXChanged = False
      UpdateAfterBars()

    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try

  End Sub

#End Region

#Region "Data Methods"

  ''' <summary>
  ''' Merges one quote into the cached bar fields and, once every field is usable, sends a packet
  ''' for m_CompanySymbol to the chart.
  ''' </summary>
  Public Sub PushRealTimeData(ByVal topic As String, ByVal dDateTime As Double, ByVal dOpen As Double, ByVal dHigh As Double, ByVal dLow As Double, ByVal dClose As Double, ByVal dVolumeValue As Double)
    SyncLock pushRealTimeDataObject
      Try
        Dim topicParts() As String = Split(topic, ".")
        ' The topic must have exactly three dot-separated parts: a kind, then two parts that
        ' become the chart symbol.
        If topicParts.Length <> 3 Then Return

        If dDateTime <> 0 Then m_dDateTime = dDateTime
        If dOpen <> 0 Then m_dOpen = dOpen
        If dHigh <> 0 Then m_dHigh = dHigh
        If dLow <> 0 Then m_dLow = dLow
        If dClose <> 0 Then m_dClose = dClose
        If dVolumeValue <> 0 Then m_dVolumeValue = dVolumeValue

        ' No packet is sent while any cached field is still zero, and none while the product of
        ' the five is below 1.
        If m_dOpen * m_dHigh * m_dLow * m_dClose * m_dVolumeValue < 1 Then Return

        Dim barTime As DateTime = DateTime.FromOADate(m_dDateTime)
        Dim minutes As Integer

        ' Only CMIN quotes have their time moved; any other kind keeps its own timestamp.
        If topicParts(0) = "CMIN" Then
          minutes = 0
          Select Case m_CompanyInterval
            Case cls_Globals.EnumIntervals.OneMinute

            ' Each interval case subtracts a minute and then adds enough minutes to reach the next
            ' multiple of the interval, so quotes close their bar at its end. For five minutes,
            ' 10:07 becomes 10:06, the minute 6 leaves 5 - 1 = 4, giving 10:10; 10:05 becomes
            ' 10:04 plus 1, staying on 10:05.
            Case cls_Globals.EnumIntervals.FiveMinutes
              barTime = barTime.AddMinutes(-1)
              minutes = barTime.TimeOfDay.Minutes
              barTime = barTime.AddMinutes(5 - minutes Mod 5)
              barTime = barTime.AddMilliseconds(minutes)
            Case cls_Globals.EnumIntervals.TenMinutes
              barTime = barTime.AddMinutes(-1)
              minutes = barTime.TimeOfDay.Minutes
              barTime = barTime.AddMinutes(10 - minutes Mod 10)
              barTime = barTime.AddMilliseconds(minutes)
            Case cls_Globals.EnumIntervals.FifteenMinutes
              barTime = barTime.AddMinutes(-1)
              minutes = barTime.TimeOfDay.Minutes
              barTime = barTime.AddMinutes(15 - minutes Mod 15)
              barTime = barTime.AddMilliseconds(minutes)
            Case cls_Globals.EnumIntervals.TwentyMinutes
              barTime = barTime.AddMinutes(-1)
              minutes = barTime.TimeOfDay.Minutes
              barTime = barTime.AddMinutes(20 - minutes Mod 20)
              barTime = barTime.AddMilliseconds(minutes)
            Case cls_Globals.EnumIntervals.HalfHour
              barTime = barTime.AddMinutes(-1)
              minutes = barTime.TimeOfDay.Minutes
              barTime = barTime.AddMinutes(30 - minutes Mod 30)
              barTime = barTime.AddMilliseconds(minutes)
            ' For hourly bars, 10:00 steps back to 9:59 and the minute 59 leaves 60 - 59 = 1, so
            ' the bar time stays at 10:00.
            Case cls_Globals.EnumIntervals.Hourly
              barTime = barTime.AddMinutes(-1)
              minutes = barTime.TimeOfDay.Minutes
              barTime = barTime.AddMinutes(60 - minutes Mod 60)
              barTime = barTime.AddMilliseconds(minutes)
          End Select
        End If

        ' The chart symbol is rebuilt from the second and third topic parts, while the packet
        ' itself is tagged with m_CompanySymbol.
        ChartWinControl1.Symbol = topicParts(1) & "." & topicParts(2)
        Dim packet As New DataPacket(m_CompanySymbol, Double.Parse(CStr(barTime.ToOADate())), m_dOpen, m_dHigh, m_dLow, m_dClose, m_dVolumeValue, 0)
        AddNewRealTimePacket(packet)
      Catch ex As Exception
        cls_Globals.ErrorLog(ex)
      End Try
    End SyncLock
  End Sub

  ''' <summary>
  ''' Replaces all stored data for a new load and rebuilds the chart view from it.
  ''' </summary>
  Public Sub HistoricalData(ByVal symbol As String, ByVal interval As cls_Globals.EnumIntervals, ByVal period As cls_Globals.EnumPeriods, ByVal arrDateTime As Double(), ByVal arrOpen As Double(), ByVal arrHigh As Double(), ByVal arrLow As Double(), ByVal arrClose As Double(), ByVal arrVolumeValue As Double(), ByVal rowSplit As DataRow())
    Try
      ' Runs while m_CompanySymbol still holds the outgoing symbol, because the new one is only
      ' stored a few lines below.
      UpdateTechnicalDrawings(m_CompanySymbol)
      Object_Manager.Clear()
      m_CompanySymbol = symbol
      m_CompanyInterval = interval
      m_CompanyPeriod = period
      m_arrDateTime = arrDateTime
      m_arrOpen = arrOpen
      m_arrHigh = arrHigh
      m_arrLow = arrLow
      m_arrClose = arrClose
      m_arrVolumeValue = arrVolumeValue
      m_rowSplit = rowSplit
      ' The stored arrays must all be assigned first, since the chart update works from those
      ' fields.
      UpdateChartData()
      LoadFuturData(False, Nothing)
      ' The manager is cleared again after the data and future bars load, so PutTechnicalDrawings
      ' starts from an empty set.
      Object_Manager.Clear()
      UpdateDataDateFormat()
      UpdateDataCycle()
      UpdateAfterBars()
      LoadCompanyZoom()
      PutTechnicalDrawings()
      SetAllSplitSigns()
      ' Rescaling comes last, after zoom, drawings and split signs are in place.
      Rescale_YAxis()
    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try
  End Sub

#End Region

End Class
