Imports RalreVel
Imports RalreVel.TickerForm
Imports System.Threading
Imports RalreVel.TickerDrawing
Imports RalreVel.FormulaFigures
Imports System.Security.Cryptography
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TickerChartChartControl
    Inherits System.Windows.Forms.UserControl

#Region "Events"

#Region "OpenEvents"

    ' Events
    Public Event TechnicalDrawingAdded As TechnicalDrawingAddedEventHander
    ''' <summary>
    ''' TechnicalDrawingUpdated and ChartPropertiesUpdated use the plain EventHandler delegate, so
    ''' handlers get only the sender and an EventArgs, with no details of what changed.
    ''' </summary>
    Public Event TechnicalDrawingUpdated As EventHandler
    Public Event IndicatorAdded As IndicatorAddedEventHandle
    Public Event IndicatorUpdated As IndicatorUpdatedEventHandler
    Public Event TechnicalDrawingObject_Changed As TechnicalDrawingObject_ChangedEventHandler
    Public Event TickerChart_Object_Manager_AfterCreateStart As TickerChart_Object_Manager_AfterCreateStartEventHandler
    Public Event TickerChart_Object_Manager_AfterCreateFinished As TickerChart_Object_Manager_AfterCreateFinishedEventHandler
    Public Event TickerChart_Object_Manager_AfterSelect As TickerChart_Object_Manager_AfterSelectEventHandler
    Public Event ChartPropertiesUpdated As EventHandler
#End Region

#End Region

#Region "Declarations"

#Region "OpenDeclarations"

#Region "ChartInfo"

    Private m_TempalateManager As cls_Template
    ''' <summary>
    ''' Declared without a size, so the array is Nothing until something assigns it, and code that
    ''' reads it must check for that first.
    ''' </summary>
    Private m_rowSplit() As DataRow
#End Region

#Region "Compare"
#End Region 'Compare

#Region "ContextMenu"
    ''' <summary>
    ''' Point is a structure, so this starts at (0, 0) rather than Nothing.
    ''' </summary>
    Private contextMenuPosition As Point
#End Region

#Region "DS"
    ''' <summary>
    ''' Typed by the IChartDataSource interface, so any class that implements it can be assigned
    ''' here.
    ''' </summary>
    Private m_DataSourceManager As IChartDataSource  ' DataManager 
    Private m_Indicators As DataTable
    Private m_TechnicalDrawings As DataTable
#End Region

#Region "TechnicalDrawings"
    Private defCursor As Cursor
    Private m_TechnicalDrawingManager As cls_TechnicalDrawings  ' Technical Drawing
#End Region

#Region "Indicator"
    Private m_IndicatorManager As cls_Indecator  ' Indicator
#End Region

#Region "ToolBar"
    Private m_DrawingsToolStrip As DrawingsQuickAccessToolBar
#End Region

#Region "Heights"
    ' Areas Height
    Private m_Heights() As Integer
#End Region

#Region "ChartFormula"
    ' Chart Formulas
    Private m_ChartFormulas As cls_ChartFormulas
#End Region

#Region "Chart Control Progerties"
#End Region 'Chart Control Properties

#Region "Syncronizer"
    Private m_Syncronizer As ChartElementsSyncronizer
#End Region

#Region "Crypto"
    ' MD5 cryptograph service provider
    Private Shared MDFive As MD5
#End Region

#Region "HistoricalData"
#End Region 'Historical Data


#Region "NewRealTimeData"
    ''' <summary>
    ''' The six Double arrays are declared side by side, with the time held as a Double next to the
    ''' open, high, low, close and volume values; none is sized here, so each stays Nothing until
    ''' assigned.
    ''' </summary>
    Private m_arrDateTime() As Double
    Private m_arrOpen() As Double
    Private m_arrHigh() As Double
    Private m_arrLow() As Double
    Private m_arrClose() As Double
    Private m_arrVolumeValue() As Double
#End Region 'New Real Time Data

    Private omDynamic As RalreVel.TickerDrawing.ObjectManager

#End Region

#End Region

#Region "BaloonToolTip"
#End Region
    Private lastHitArea As FormulaArea

    Private myCursor As Cursor

    ''' <summary>
    ''' An Integer field, so it reads 0 until first set.
    ''' </summary>
    Private lastValue As Integer

#Region "Print Charts"
    ''' <summary>
    ''' InitializeComponent creates none of the four print objects, so each stays Nothing until
    ''' assigned.
    ''' </summary>
    Private myPrintDialog As PrintDialog
    Private myPrintDocument As PrintDocument
    Private myPreviewDialog As PrintPreviewDialog
    Private mySetupDialog As PageSetupDialog

#End Region 'Print Chart

    ''' <summary>
    ''' Enabled is set to True in InitializeComponent with no Interval, so the timer ticks every 100
    ''' ms, the Windows Forms default, from construction on.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    ' Area Minimize

    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' DisplayStyle is Text, so only the bold "R" shows even though an image is assigned.
    ''' </summary>
    Friend WithEvents TSB_ZoomReset As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Its Margin is Padding(0), as on TSB_Zoom, which lets it sit tighter against the separators
    ''' than TSB_ZoomIn.
    ''' </summary>
    Friend WithEvents TSB_ZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Unlike TSB_Zoom and TSB_ZoomOut, this button keeps the default Margin.
    ''' </summary>
    Friend WithEvents TSB_ZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    ''' <summary>
    ''' InitializeComponent never creates this item or adds it to ToolStrip4, so it is Nothing until
    ''' assigned.
    ''' </summary>
    Friend WithEvents ButtonItem2 As TD.SandBar.ButtonItem
    ''' <summary>
    ''' Unlike the other buttons, this one keeps AutoSize and is 23 x 15.
    ''' </summary>
    Friend WithEvents TSP_AutoLink As System.Windows.Forms.ToolStripButton

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components is disposed only when disposing is True. Timer1 was created with this
        ' container, so this is where it stops and is released.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs whether disposing is True or False, so the control's own cleanup
        ' happens on both paths.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TickerChartChartControl))
        Dim ExchangeIntraday1 As RalreVel.ExchangeIntraday = New RalreVel.ExchangeIntraday()
        Me.pnlScroll = New System.Windows.Forms.Panel()
        Me.pnlZoomBox = New System.Windows.Forms.Panel()
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip()
        Me.TSB_CrossHair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_Zoom = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_ZoomReset = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_ZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_ZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.TSP_AutoLink = New System.Windows.Forms.ToolStripButton()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.lblCompanySymbol = New System.Windows.Forms.Label()
        Me.ChartWinControl1 = New RalreVel.TickerForm.ChartWinControl()
        Me.pnlFullChart = New System.Windows.Forms.Panel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlScroll.SuspendLayout()
        Me.pnlZoomBox.SuspendLayout()
        Me.ToolStrip4.SuspendLayout()
        Me.pnlFullChart.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlScroll
        '
        Me.pnlScroll.Controls.Add(Me.HScrollBar1)
        Me.pnlScroll.Controls.Add(Me.pnlZoomBox)
        Me.pnlScroll.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlScroll.Location = New System.Drawing.Point(0, 442)
        Me.pnlScroll.Name = "pnlScroll"
        Me.pnlScroll.Size = New System.Drawing.Size(1261, 18)
        Me.pnlScroll.TabIndex = 30
        '
        'pnlZoomBox
        '
        Me.pnlZoomBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlZoomBox.Controls.Add(Me.ToolStrip4)
        Me.pnlZoomBox.Location = New System.Drawing.Point(1131, 0)
        Me.pnlZoomBox.Name = "pnlZoomBox"
        Me.pnlZoomBox.Size = New System.Drawing.Size(130, 18)
        Me.pnlZoomBox.TabIndex = 18
        '
        'ToolStrip4
        '
        Me.ToolStrip4.AutoSize = False
        Me.ToolStrip4.CanOverflow = False
        Me.ToolStrip4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip4.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_CrossHair, Me.ToolStripSeparator8, Me.TSB_Zoom, Me.ToolStripSeparator12, Me.TSB_ZoomReset, Me.ToolStripSeparator13, Me.TSB_ZoomOut, Me.ToolStripSeparator14, Me.TSB_ZoomIn, Me.TSP_AutoLink})
        Me.ToolStrip4.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip4.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.ShowItemToolTips = False
        Me.ToolStrip4.Size = New System.Drawing.Size(130, 18)
        Me.ToolStrip4.TabIndex = 0
        Me.ToolStrip4.Text = "ToolStrip4"
        '
        'TSB_CrossHair
        '
        Me.TSB_CrossHair.AutoSize = False
        Me.TSB_CrossHair.AutoToolTip = False
        Me.TSB_CrossHair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_CrossHair.Image = CType(resources.GetObject("TSB_CrossHair.Image"), System.Drawing.Image)
        Me.TSB_CrossHair.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSB_CrossHair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_CrossHair.Name = "TSB_CrossHair"
        Me.TSB_CrossHair.Size = New System.Drawing.Size(16, 16)
        Me.TSB_CrossHair.Text = "ToolStripButton1"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 18)
        '
        'TSB_Zoom
        '
        Me.TSB_Zoom.AutoSize = False
        Me.TSB_Zoom.AutoToolTip = False
        Me.TSB_Zoom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Zoom.Image = My.Resources.Resources.zoom_button
        Me.TSB_Zoom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_Zoom.Margin = New System.Windows.Forms.Padding(0)
        Me.TSB_Zoom.Name = "TSB_Zoom"
        Me.TSB_Zoom.Size = New System.Drawing.Size(16, 16)
        Me.TSB_Zoom.Text = "ToolStripButton2"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 18)
        '
        'TSB_ZoomReset
        '
        Me.TSB_ZoomReset.AutoSize = False
        Me.TSB_ZoomReset.AutoToolTip = False
        Me.TSB_ZoomReset.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_ZoomReset.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TSB_ZoomReset.Image = CType(resources.GetObject("TSB_ZoomReset.Image"), System.Drawing.Image)
        Me.TSB_ZoomReset.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_ZoomReset.Name = "TSB_ZoomReset"
        Me.TSB_ZoomReset.Size = New System.Drawing.Size(16, 16)
        Me.TSB_ZoomReset.Text = "R"
        Me.TSB_ZoomReset.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 18)
        '
        'TSB_ZoomOut
        '
        Me.TSB_ZoomOut.AutoSize = False
        Me.TSB_ZoomOut.AutoToolTip = False
        Me.TSB_ZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_ZoomOut.Image = My.Resources.Resources.zoom_out
        Me.TSB_ZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_ZoomOut.Margin = New System.Windows.Forms.Padding(0)
        Me.TSB_ZoomOut.Name = "TSB_ZoomOut"
        Me.TSB_ZoomOut.Size = New System.Drawing.Size(16, 16)
        Me.TSB_ZoomOut.Text = "ToolStripButton4"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 18)
        '
        'TSB_ZoomIn
        '
        Me.TSB_ZoomIn.AutoSize = False
        Me.TSB_ZoomIn.AutoToolTip = False
        Me.TSB_ZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_ZoomIn.Image = My.Resources.Resources.zoom_in
        Me.TSB_ZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_ZoomIn.Name = "TSB_ZoomIn"
        Me.TSB_ZoomIn.Size = New System.Drawing.Size(16, 16)
        Me.TSB_ZoomIn.Text = "ToolStripButton5"
        '
        'TSP_AutoLink
        '
        Me.TSP_AutoLink.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSP_AutoLink.Image = CType(resources.GetObject("TSP_AutoLink.Image"), System.Drawing.Image)
        Me.TSP_AutoLink.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSP_AutoLink.Name = "TSP_AutoLink"
        Me.TSP_AutoLink.Size = New System.Drawing.Size(23, 15)
        Me.TSP_AutoLink.Text = "ToolStripButton1"
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HScrollBar1.Location = New System.Drawing.Point(-1, 0)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(1130, 18)
        Me.HScrollBar1.TabIndex = 0
        '
        'lblCompanySymbol
        '
        Me.lblCompanySymbol.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.lblCompanySymbol.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCompanySymbol.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCompanySymbol.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Bold)
        Me.lblCompanySymbol.Location = New System.Drawing.Point(0, 0)
        Me.lblCompanySymbol.Name = "lblCompanySymbol"
        Me.lblCompanySymbol.Size = New System.Drawing.Size(1261, 40)
        Me.lblCompanySymbol.TabIndex = 31
        Me.lblCompanySymbol.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChartWinControl1
        '
        Me.ChartWinControl1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ChartWinControl1.CausesValidation = False
        Me.ChartWinControl1.DefaultFormulas = Nothing
        Me.ChartWinControl1.Designing = False
        Me.ChartWinControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartWinControl1.EndTime = New Date(CType(0, Long))
        Me.ChartWinControl1.FavoriteFormulas = "VOLMA;RSI;CCI;OBV;ATR;FastSTO;SlowSTO;ROC;TRIX;WR;AD;CMF;PPO;StochRSI;ULT;BBWidth;" & _
            "PVO"
        ExchangeIntraday1.TimePeriods = New RalreVel.TimePeriod(-1) {}
        ExchangeIntraday1.TimeZone = -5.0R
        Me.ChartWinControl1.IntradayInfo = ExchangeIntraday1
        Me.ChartWinControl1.Location = New System.Drawing.Point(0, 40)
        Me.ChartWinControl1.MaxPrice = 0.0R
        Me.ChartWinControl1.MinPrice = 0.0R
        Me.ChartWinControl1.MouseWheelMode = RalreVel.TickerForm.MouseWheelMode.Zoom
        Me.ChartWinControl1.Name = "ChartWinControl1"
        Me.ChartWinControl1.PriceLabelFormat = Nothing
        Me.ChartWinControl1.Size = New System.Drawing.Size(1261, 402)
        Me.ChartWinControl1.StartTime = New Date(CType(0, Long))
        Me.ChartWinControl1.TabIndex = 21
        '
        'pnlFullChart
        '
        Me.pnlFullChart.Controls.Add(Me.ChartWinControl1)
        Me.pnlFullChart.Controls.Add(Me.lblCompanySymbol)
        Me.pnlFullChart.Controls.Add(Me.pnlScroll)
        Me.pnlFullChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFullChart.Location = New System.Drawing.Point(0, 0)
        Me.pnlFullChart.Name = "pnlFullChart"
        Me.pnlFullChart.Size = New System.Drawing.Size(1261, 460)
        Me.pnlFullChart.TabIndex = 0
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'TickerChartChartControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Controls.Add(Me.pnlFullChart)
        Me.MinimumSize = New System.Drawing.Size(100, 100)
        Me.Name = "TickerChartChartControl"
        Me.Size = New System.Drawing.Size(1261, 460)
        Me.pnlScroll.ResumeLayout(False)
        Me.pnlZoomBox.ResumeLayout(False)
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.pnlFullChart.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' ChartWinControl1 is added to this panel before the symbol label and the scroll panel.
    ''' Docking places the later Top and Bottom controls first, so the chart fills what is left
    ''' between them.
    ''' </summary>
    Friend WithEvents pnlFullChart As System.Windows.Forms.Panel
    ''' <summary>
    ''' The designer sets StartTime and EndTime to Date(0), MinPrice and MaxPrice to 0, a
    ''' zero-length TimePeriods array with TimeZone -5, and the mouse wheel to zoom.
    ''' FavoriteFormulas is one string of 17 formula names separated by semicolons.
    ''' </summary>
    Friend WithEvents ChartWinControl1 As RalreVel.TickerForm.ChartWinControl
    ''' <summary>
    ''' The label is docked Top at 40 pixels high, so the chart area starts at y = 40.
    ''' </summary>
    Friend WithEvents lblCompanySymbol As System.Windows.Forms.Label
    ''' <summary>
    ''' The scrollbar is 1130 wide at x = -1 and the zoom box is 130 wide at x = 1131, together
    ''' spanning the 1261 width. The scrollbar's Left/Right anchor stretches it on resize, while the
    ''' box's Top/Right anchor keeps it at the right edge.
    ''' </summary>
    Friend WithEvents pnlScroll As System.Windows.Forms.Panel
    ''' <summary>
    ''' The box and ToolStrip4 are both 18 high, and the strip is docked Bottom, so the strip fills
    ''' the box.
    ''' </summary>
    Friend WithEvents pnlZoomBox As System.Windows.Forms.Panel
    ''' <summary>
    ''' AutoSize and CanOverflow are False, so the strip stays 130 x 18 and items that do not fit
    ''' are hidden rather than put in an overflow menu.
    ''' </summary>
    Friend WithEvents ToolStrip4 As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' ImageScaling is None, so the image is drawn at its own size inside the 16 x 16 button.
    ''' </summary>
    Friend WithEvents TSB_CrossHair As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Each separator in the strip is 6 x 18, the full strip height, while the buttons are 16 x 16.
    ''' </summary>
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Its image comes from My.Resources, while TSB_CrossHair, TSB_ZoomReset and TSP_AutoLink load
    ''' theirs from the form's resource file.
    ''' </summary>
    Friend WithEvents TSB_Zoom As System.Windows.Forms.ToolStripButton

End Class
