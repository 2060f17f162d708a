Partial Class frm_Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DockingRules1 As TD.SandDock.DockingRules = New TD.SandDock.DockingRules
        Dim DockingRules2 As TD.SandDock.DockingRules = New TD.SandDock.DockingRules
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Main))
        Me.dockIndicators = New TD.SandDock.DockableWindow
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.toolStripIndicators = New System.Windows.Forms.MenuStrip
        Me.ToolStrip6 = New System.Windows.Forms.ToolStrip
        Me.dockManagerIndicator = New TD.SandDock.SandDockManager
        Me.pnlChartIndicator = New System.Windows.Forms.Panel
        Me.pnlChart = New System.Windows.Forms.Panel
        Me.DrawingsQuickAccessToolStrip = New ChartControl.DrawingsQuickAccessToolBar
        Me.dockWatchList = New TD.SandDock.DockableWindow
        Me.IGrid1 = New TenTec.Windows.iGridLib.iGrid
        Me.CMS_WatchList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TMSI_CompanyName = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_Open = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_OpenInNewTab = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_AddCompany = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_RemoveCompany = New System.Windows.Forms.ToolStripMenuItem
        Me.IGrid1DefaultCellStyle1 = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.IGrid1DefaultColHdrStyle1 = New TenTec.Windows.iGridLib.iGColHdrStyle(True)
        Me.cmboMarkets = New System.Windows.Forms.ComboBox
        Me.tsWatchListOperations = New System.Windows.Forms.ToolStrip
        Me.TSB_NewWatchList = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.TSB_RenameSelectedWatchList = New System.Windows.Forms.ToolStripButton
        Me.TSB_DeleteSelectedWatchList = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.TSB_AddCompanyToWatchList = New System.Windows.Forms.ToolStripButton
        Me.TSB_RemoveCompanyFromWatchList = New System.Windows.Forms.ToolStripButton
        Me.dockMarketAnnouncements = New TD.SandDock.DockableWindow
        Me.IGridAnnouncements = New TenTec.Windows.iGridLib.iGrid
        Me.IGrid2DefaultCellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.IGrid2DefaultColHdrStyle = New TenTec.Windows.iGridLib.iGColHdrStyle(True)
        Me.grpMarketAnnOptions = New cntl_GroupBoxEx
        Me.chkShowAllLanguages = New System.Windows.Forms.CheckBox
        Me.lblAnnDays = New System.Windows.Forms.Label
        Me.txtMarketAnnLastDays = New System.Windows.Forms.TextBox
        Me.rdoMarketAnnShowSelectedCompany = New System.Windows.Forms.RadioButton
        Me.rdoMarketAnnShowLast = New System.Windows.Forms.RadioButton
        Me.dockManagerWatchList = New TD.SandDock.SandDockManager
        Me.pnlAllArea = New System.Windows.Forms.Panel
        Me.pnlAllChart = New System.Windows.Forms.Panel
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.PriceStyleToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton
        Me.LineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HighLowCloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenHighLowCloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CandlestickToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TSP_AddIndicator = New System.Windows.Forms.ToolStripDropDownButton
        Me.BBBollingerBandsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ENVEnvelopsTradingBandsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator
        Me.SARStopAndReverseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator
        Me.MACDMovingAveragesDivergenceConvergenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RSIRelativeStringthIndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MFIMoneyFlowToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.VOLVolumeViewToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiIchimokuKinkoHyo = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.OtherIndicatorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TSB_MovingAverages = New System.Windows.Forms.ToolStripDropDownButton
        Me.PeriodsSimpleMAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PeriodsSimpleMAToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.PeriodsSimpleMAToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.PeriodsSimpleMAToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.PeriodsSimpleMAToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.PeriodsSimpleMAToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.SimpleMAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.ExponentialMAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExponentialMAToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ExponentialMAToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ExponentialMAToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ExponentialMAToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ExponentialMAToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.CustomExponentialMAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TSP_MyTechnicalDrawings = New System.Windows.Forms.ToolStripDropDownButton
        Me.ImportTechnicalDrawingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportTechnicalDrawingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RemoveTechnicalDrawingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AllCompaniesDrawingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ThisCompanyDrawingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExpandToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ShrinkToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator
        Me.TSP_Volume = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.TSB_DataBox = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.TSB_ChartValues = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.TSB_UpdateViaInternet = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.TSL_Interval = New System.Windows.Forms.ToolStripLabel
        Me.cmboIntervals = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.TSL_Period = New System.Windows.Forms.ToolStripLabel
        Me.cmboPeriods = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.TSB_Comparision = New System.Windows.Forms.ToolStripDropDownButton
        Me.CompareWithSectorIndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CompareWithGeneralIndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.TSB_AdjustData = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.txtSuggestions = New cntrl_TextBox
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tspGo = New System.Windows.Forms.ToolStripButton
        Me.lblConstDays = New System.Windows.Forms.Label
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        Me.ChartDockManager1 = New TD.SandDock.SandDockManager
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveChartAsPictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintChartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WatchListToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MarketAnnouncementsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.DataBoxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChartValuesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator
        Me.SwitchLanguageToArabicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WatchListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewWatchListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RenameWatchListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteSelectedWatchListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator
        Me.AddCompanyToWatchListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RemoveCompanyToWatchListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChartTemplateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenChartTemplateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.SaveChartTemplateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveChartTemplateAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.RecentChartTemplatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_ChartTemplateLastLoaded1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_ChartTemplateLastLoaded2 = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_ChartTemplateLastLoaded3 = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_ChartTemplateLastLoaded4 = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_ChartTemplateLastLoaded5 = New System.Windows.Forms.ToolStripMenuItem
        Me.DataBankToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_UpdateDataViaInternet = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_ImportDataFromFile = New System.Windows.Forms.ToolStripMenuItem
        Me.AddMarketToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_EnterPinNumber = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_ProcessActivationCode = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_RegisterOnline = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_UpdateMetaStockData = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_Settings = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator
        Me.RemoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator
        Me.WhatsNewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutTickerChartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.SBIUserName = New System.Windows.Forms.ToolStripStatusLabel
        Me.SBISubscriptionExpire = New System.Windows.Forms.ToolStripStatusLabel
        Me.SBIData = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.SBI_downloading = New System.Windows.Forms.ToolStripStatusLabel
        Me.SBIStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.SBIEscNote = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblConnectionLog = New System.Windows.Forms.ToolStripStatusLabel
        Me.SBI_Connection = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.IGDropDownList1 = New TenTec.Windows.iGridLib.iGDropDownList
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.IGrid2DefaultColHdrStyle1 = New TenTec.Windows.iGridLib.iGColHdrStyle(True)
        Me.IGrid2DefaultCellStyle1 = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Dim dockContainer1 As TD.SandDock.DockContainer = New TD.SandDock.DockContainer
        Dim dockContainer2 As TD.SandDock.DockContainer = New TD.SandDock.DockContainer
        dockContainer1.SuspendLayout()
        Me.dockIndicators.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pnlChartIndicator.SuspendLayout()
        Me.pnlChart.SuspendLayout()
        dockContainer2.SuspendLayout()
        Me.dockWatchList.SuspendLayout()
        CType(Me.IGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS_WatchList.SuspendLayout()
        Me.tsWatchListOperations.SuspendLayout()
        Me.dockMarketAnnouncements.SuspendLayout()
        CType(Me.IGridAnnouncements, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMarketAnnOptions.SuspendLayout()
        Me.pnlAllArea.SuspendLayout()
        Me.pnlAllChart.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dockContainer1
        '
        dockContainer1.ContentSize = 200
        dockContainer1.Controls.Add(Me.dockIndicators)
        dockContainer1.Dock = System.Windows.Forms.DockStyle.Right
        dockContainer1.LayoutSystem = New TD.SandDock.SplitLayoutSystem(New System.Drawing.SizeF(250.0!, 400.0!), System.Windows.Forms.Orientation.Horizontal, New TD.SandDock.LayoutSystemBase() {New TD.SandDock.ControlLayoutSystem(New System.Drawing.SizeF(198.0!, 637.0!), New TD.SandDock.DockControl() {Me.dockIndicators}, Me.dockIndicators)})
        dockContainer1.Location = New System.Drawing.Point(932, 0)
        dockContainer1.Manager = Me.dockManagerIndicator
        dockContainer1.Name = "IndDockRight"
        dockContainer1.Size = New System.Drawing.Size(204, 541)
        dockContainer1.TabIndex = 0
        '
        'dockIndicators
        '
        Me.dockIndicators.AutoScroll = True
        Me.dockIndicators.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.dockIndicators.Controls.Add(Me.Panel4)
        Me.dockIndicators.Controls.Add(Me.ToolStrip6)
        DockingRules1.AllowDockBottom = False
        DockingRules1.AllowDockLeft = True
        DockingRules1.AllowDockRight = True
        DockingRules1.AllowDockTop = False
        DockingRules1.AllowFloat = True
        DockingRules1.AllowTab = False
        Me.dockIndicators.DockingRules = DockingRules1
        Me.dockIndicators.FloatingSize = New System.Drawing.Size(200, 400)
        Me.dockIndicators.Guid = New System.Guid("02c87e1a-4bd0-4bf0-8ea2-2b3f0720f86e")
        Me.dockIndicators.Location = New System.Drawing.Point(4, 25)
        Me.dockIndicators.Name = "DockIndicatorsWindow"
        Me.dockIndicators.Size = New System.Drawing.Size(200, 493)
        Me.dockIndicators.TabIndex = 0
        Me.dockIndicators.Text = "Indicators"
        '
        'Panel4
        '
        Me.Panel4.AutoScroll = True
        Me.Panel4.BackColor = System.Drawing.SystemColors.Control
        Me.Panel4.Controls.Add(Me.toolStripIndicators)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "PanelDockIndicatorsWindow"
        Me.Panel4.Size = New System.Drawing.Size(200, 493)
        Me.Panel4.TabIndex = 3
        '
        'toolStripIndicators
        '
        Me.toolStripIndicators.AllowItemReorder = True
        Me.toolStripIndicators.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.toolStripIndicators.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
        Me.toolStripIndicators.Location = New System.Drawing.Point(0, 0)
        Me.toolStripIndicators.Name = "toolStripIndicators"
        Me.toolStripIndicators.ShowItemToolTips = True
        Me.toolStripIndicators.Size = New System.Drawing.Size(200, 4)
        Me.toolStripIndicators.TabIndex = 0
        Me.toolStripIndicators.Text = "toolStrip7"
        '
        'ToolStrip6
        '
        Me.ToolStrip6.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
        Me.ToolStrip6.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip6.Name = "ToolStrip6"
        Me.ToolStrip6.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip6.Size = New System.Drawing.Size(200, 0)
        Me.ToolStrip6.TabIndex = 1
        Me.ToolStrip6.Text = "toolStrip5"
        '
        'dockManagerIndicator
        '
        Me.dockManagerIndicator.BorderStyle = CType(4, TD.SandDock.Rendering.BorderStyle)
        Me.dockManagerIndicator.DockSystemContainer = Me.pnlChartIndicator
        Me.dockManagerIndicator.OwnerForm = Me
        Me.dockManagerIndicator.Renderer = New TD.SandDock.Rendering.Office2003Renderer
        '
        'pnlChartIndicator
        '
        Me.pnlChartIndicator.Controls.Add(Me.pnlChart)
        Me.pnlChartIndicator.Controls.Add(dockContainer1)
        Me.pnlChartIndicator.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlChartIndicator.Location = New System.Drawing.Point(0, 53)
        Me.pnlChartIndicator.Name = "pnlChartIndicator"
        Me.pnlChartIndicator.Size = New System.Drawing.Size(1136, 541)
        Me.pnlChartIndicator.TabIndex = 6
        '
        'pnlChart
        '
        Me.pnlChart.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.pnlChart.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pnlChart.Controls.Add(Me.DrawingsQuickAccessToolStrip)
        Me.pnlChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlChart.Location = New System.Drawing.Point(0, 0)
        Me.pnlChart.Name = "pnlChart"
        Me.pnlChart.Size = New System.Drawing.Size(932, 541)
        Me.pnlChart.TabIndex = 5
        '
        'DrawingsQuickAccessToolStrip
        '
        Me.DrawingsQuickAccessToolStrip.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(237, Byte), Integer))
        Me.DrawingsQuickAccessToolStrip.CurrentActiveChart = Nothing
        Me.DrawingsQuickAccessToolStrip.Dock = System.Windows.Forms.DockStyle.Left
        Me.DrawingsQuickAccessToolStrip.IsDrawingToggleSelected = False
        Me.DrawingsQuickAccessToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.DrawingsQuickAccessToolStrip.Name = "DrawingsQuickAccessToolStrip"
        Me.DrawingsQuickAccessToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.DrawingsQuickAccessToolStrip.SelectedObject = Nothing
        Me.DrawingsQuickAccessToolStrip.SelectedType = Nothing
        Me.DrawingsQuickAccessToolStrip.Size = New System.Drawing.Size(26, 541)
        Me.DrawingsQuickAccessToolStrip.TabIndex = 1
        Me.DrawingsQuickAccessToolStrip.Text = "ChartControlToolStrip"
        '
        'dockContainer2
        '
        dockContainer2.ContentSize = 259
        dockContainer2.Controls.Add(Me.dockWatchList)
        dockContainer2.Controls.Add(Me.dockMarketAnnouncements)
        dockContainer2.Dock = System.Windows.Forms.DockStyle.Left
        dockContainer2.LayoutSystem = New TD.SandDock.SplitLayoutSystem(New System.Drawing.SizeF(250.0!, 400.0!), System.Windows.Forms.Orientation.Horizontal, New TD.SandDock.LayoutSystemBase() {New TD.SandDock.ControlLayoutSystem(New System.Drawing.SizeF(245.0!, 349.0902!), New TD.SandDock.DockControl() {Me.dockWatchList}, Me.dockWatchList), New TD.SandDock.ControlLayoutSystem(New System.Drawing.SizeF(250.0!, 409.5019!), New TD.SandDock.DockControl() {Me.dockMarketAnnouncements}, Me.dockMarketAnnouncements)})
        dockContainer2.Location = New System.Drawing.Point(0, 0)
        dockContainer2.Manager = Me.dockManagerWatchList
        dockContainer2.Name = "DocWatchListInd"
        dockContainer2.Size = New System.Drawing.Size(263, 594)
        dockContainer2.TabIndex = 0
        '
        'dockWatchList
        '
        Me.dockWatchList.Controls.Add(Me.IGrid1)
        Me.dockWatchList.Controls.Add(Me.cmboMarkets)
        Me.dockWatchList.Controls.Add(Me.tsWatchListOperations)
        DockingRules2.AllowDockBottom = False
        DockingRules2.AllowDockLeft = True
        DockingRules2.AllowDockRight = True
        DockingRules2.AllowDockTop = False
        DockingRules2.AllowFloat = True
        DockingRules2.AllowTab = False
        Me.dockWatchList.DockingRules = DockingRules2
        Me.dockWatchList.Guid = New System.Guid("830d07e2-5fa3-4c89-8d0e-f1932f2b7a17")
        Me.dockWatchList.Location = New System.Drawing.Point(0, 25)
        Me.dockWatchList.Name = "DocWatchListWindow"
        Me.dockWatchList.Size = New System.Drawing.Size(259, 224)
        Me.dockWatchList.TabImage = CType(resources.GetObject("dockWatchList.TabImage"), System.Drawing.Image)
        Me.dockWatchList.TabIndex = 0
        Me.dockWatchList.Text = "Watch List"
        '
        'IGrid1
        '
        Me.IGrid1.AutoHeightRowMode = CType(1, TenTec.Windows.iGridLib.iGAutoHeightRowMode)
        Me.IGrid1.AutoWidthColMode = CType(1, TenTec.Windows.iGridLib.iGAutoWidthColMode)
        Me.IGrid1.ContextMenuStrip = Me.CMS_WatchList
        Me.IGrid1.DefaultCol.CellStyle = Me.IGrid1DefaultCellStyle1
        Me.IGrid1.DefaultCol.ColHdrStyle = Me.IGrid1DefaultColHdrStyle1
        Me.IGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IGrid1.Font = New System.Drawing.Font("Verdana", 10.0!)
        Me.IGrid1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.IGrid1.Header.DrawSystem = False
        Me.IGrid1.Header.Height = 19
        Me.IGrid1.ImmediateColResizing = False
        Me.IGrid1.LayoutObject.Flags = CType(114, TenTec.Windows.iGridLib.iGLayoutFlags)
        Me.IGrid1.Location = New System.Drawing.Point(0, 46)
        Me.IGrid1.Name = "iGrid1"
        Me.IGrid1.RowMode = True
        Me.IGrid1.RowSelectionInCellMode = CType(1, TenTec.Windows.iGridLib.iGRowSelectionInCellModeTypes)
        Me.IGrid1.SelCellsBackColorNoFocus = System.Drawing.SystemColors.Highlight
        Me.IGrid1.SelCellsForeColor = System.Drawing.Color.White
        Me.IGrid1.SelCellsForeColorNoFocus = System.Drawing.SystemColors.Window
        Me.IGrid1.SelRowsBackColor = System.Drawing.SystemColors.Highlight
        Me.IGrid1.SelRowsForeColor = System.Drawing.Color.White
        Me.IGrid1.Size = New System.Drawing.Size(259, 178)
        Me.IGrid1.TabIndex = 4
        Me.IGrid1.TreeCol = Nothing
        Me.IGrid1.TreeLines.Color = System.Drawing.SystemColors.WindowText
        '
        'CMS_WatchList
        '
        Me.CMS_WatchList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TMSI_CompanyName, Me.TSMI_Open, Me.TSMI_OpenInNewTab, Me.ToolStripSeparator27, Me.TSMI_AddCompany, Me.TSMI_RemoveCompany})
        Me.CMS_WatchList.Name = "CMS_WatchList"
        Me.CMS_WatchList.Size = New System.Drawing.Size(173, 120)
        '
        'TMSI_CompanyName
        '
        Me.TMSI_CompanyName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TMSI_CompanyName.Name = "TMSI_CompanyName"
        Me.TMSI_CompanyName.Size = New System.Drawing.Size(172, 22)
        Me.TMSI_CompanyName.Text = "CompanyName"
        '
        'TSMI_Open
        '
        Me.TSMI_Open.Image = CType(resources.GetObject("TSMI_Open.Image"), System.Drawing.Image)
        Me.TSMI_Open.Name = "TSMI_Open"
        Me.TSMI_Open.Size = New System.Drawing.Size(172, 22)
        Me.TSMI_Open.Text = "Open"
        '
        'TSMI_OpenInNewTab
        '
        Me.TSMI_OpenInNewTab.Image = CType(resources.GetObject("TSMI_OpenInNewTab.Image"), System.Drawing.Image)
        Me.TSMI_OpenInNewTab.Name = "TSMI_OpenInNewTab"
        Me.TSMI_OpenInNewTab.Size = New System.Drawing.Size(172, 22)
        Me.TSMI_OpenInNewTab.Text = "Open in a new tab page"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(169, 6)
        '
        'TSMI_AddCompany
        '
        Me.TSMI_AddCompany.Name = "TSMI_AddCompany"
        Me.TSMI_AddCompany.Size = New System.Drawing.Size(172, 22)
        Me.TSMI_AddCompany.Text = "Add to Watch List"
        '
        'TSMI_RemoveCompany
        '
        Me.TSMI_RemoveCompany.Name = "TSMI_RemoveCompany"
        Me.TSMI_RemoveCompany.Size = New System.Drawing.Size(172, 22)
        Me.TSMI_RemoveCompany.Text = "Remove from Watch List"
        '
        'cmboMarkets
        '
        Me.cmboMarkets.Dock = System.Windows.Forms.DockStyle.Top
        Me.cmboMarkets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboMarkets.FormattingEnabled = True
        Me.cmboMarkets.Location = New System.Drawing.Point(0, 25)
        Me.cmboMarkets.Name = "cmboMarkets"
        Me.cmboMarkets.Size = New System.Drawing.Size(259, 21)
        Me.cmboMarkets.TabIndex = 1
        '
        'tsWatchListOperations
        '
        Me.tsWatchListOperations.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_NewWatchList, Me.ToolStripSeparator15, Me.TSB_RenameSelectedWatchList, Me.TSB_DeleteSelectedWatchList, Me.ToolStripSeparator18, Me.TSB_AddCompanyToWatchList, Me.TSB_RemoveCompanyFromWatchList})
        Me.tsWatchListOperations.Location = New System.Drawing.Point(0, 0)
        Me.tsWatchListOperations.Name = "tsWatchListOperations"
        Me.tsWatchListOperations.Size = New System.Drawing.Size(259, 25)
        Me.tsWatchListOperations.TabIndex = 0
        Me.tsWatchListOperations.Text = "Notes List"
        '
        'TSB_NewWatchList
        '
        Me.TSB_NewWatchList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_NewWatchList.Image = CType(resources.GetObject("TSB_NewWatchList.Image"), System.Drawing.Image)
        Me.TSB_NewWatchList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_NewWatchList.Name = "TSB_NewWatchList"
        Me.TSB_NewWatchList.Size = New System.Drawing.Size(23, 22)
        Me.TSB_NewWatchList.ToolTipText = "Add a new Watch List"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
        '
        'TSB_RenameSelectedWatchList
        '
        Me.TSB_RenameSelectedWatchList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_RenameSelectedWatchList.Image = CType(resources.GetObject("TSB_RenameSelectedWatchList.Image"), System.Drawing.Image)
        Me.TSB_RenameSelectedWatchList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_RenameSelectedWatchList.Name = "TSB_RenameSelectedWatchList"
        Me.TSB_RenameSelectedWatchList.Size = New System.Drawing.Size(23, 22)
        Me.TSB_RenameSelectedWatchList.ToolTipText = "Rename Selected Watch List"
        '
        'TSB_DeleteSelectedWatchList
        '
        Me.TSB_DeleteSelectedWatchList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_DeleteSelectedWatchList.Image = CType(resources.GetObject("TSB_DeleteSelectedWatchList.Image"), System.Drawing.Image)
        Me.TSB_DeleteSelectedWatchList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_DeleteSelectedWatchList.Name = "TSB_DeleteSelectedWatchList"
        Me.TSB_DeleteSelectedWatchList.Size = New System.Drawing.Size(23, 22)
        Me.TSB_DeleteSelectedWatchList.ToolTipText = "Delete Selected Watch List"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 25)
        '
        'TSB_AddCompanyToWatchList
        '
        Me.TSB_AddCompanyToWatchList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_AddCompanyToWatchList.Image = CType(resources.GetObject("TSB_AddCompanyToWatchList.Image"), System.Drawing.Image)
        Me.TSB_AddCompanyToWatchList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_AddCompanyToWatchList.Name = "TSB_AddCompanyToWatchList"
        Me.TSB_AddCompanyToWatchList.Size = New System.Drawing.Size(23, 22)
        Me.TSB_AddCompanyToWatchList.ToolTipText = "Add Company To Selected Watch List"
        '
        'TSB_RemoveCompanyFromWatchList
        '
        Me.TSB_RemoveCompanyFromWatchList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_RemoveCompanyFromWatchList.Image = CType(resources.GetObject("TSB_RemoveCompanyFromWatchList.Image"), System.Drawing.Image)
        Me.TSB_RemoveCompanyFromWatchList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_RemoveCompanyFromWatchList.Name = "TSB_RemoveCompanyFromWatchList"
        Me.TSB_RemoveCompanyFromWatchList.Size = New System.Drawing.Size(23, 22)
        Me.TSB_RemoveCompanyFromWatchList.ToolTipText = "Remove Company From Selected Watch List"
        '
        'dockMarketAnnouncements
        '
        Me.dockMarketAnnouncements.Controls.Add(Me.IGridAnnouncements)
        Me.dockMarketAnnouncements.Controls.Add(Me.grpMarketAnnOptions)
        Me.dockMarketAnnouncements.Guid = New System.Guid("8a1bbbec-64bf-4c65-9071-89bf41c740b4")
        Me.dockMarketAnnouncements.Location = New System.Drawing.Point(0, 301)
        Me.dockMarketAnnouncements.Name = "DockMarketAnnouncementsWindow"
        Me.dockMarketAnnouncements.Size = New System.Drawing.Size(259, 270)
        Me.dockMarketAnnouncements.TabImage = CType(resources.GetObject("dockMarketAnnouncements.TabImage"), System.Drawing.Image)
        Me.dockMarketAnnouncements.TabIndex = 0
        Me.dockMarketAnnouncements.Text = "Market Announcements"
        '
        'IGridAnnouncements
        '
        Me.IGridAnnouncements.DefaultCol.CellStyle = Me.IGrid2DefaultCellStyle
        Me.IGridAnnouncements.DefaultCol.ColHdrStyle = Me.IGrid2DefaultColHdrStyle
        Me.IGridAnnouncements.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IGridAnnouncements.Font = New System.Drawing.Font("Verdana", 10.0!)
        Me.IGridAnnouncements.ForeColor = System.Drawing.SystemColors.WindowText
        Me.IGridAnnouncements.Header.Height = 23
        Me.IGridAnnouncements.Location = New System.Drawing.Point(0, 79)
        Me.IGridAnnouncements.Name = "IGridAnnouncements"
        Me.IGridAnnouncements.RowMode = True
        Me.IGridAnnouncements.RowSelectionInCellMode = CType(1, TenTec.Windows.iGridLib.iGRowSelectionInCellModeTypes)
        Me.IGridAnnouncements.Size = New System.Drawing.Size(259, 191)
        Me.IGridAnnouncements.TabIndex = 6
        Me.IGridAnnouncements.TreeCol = Nothing
        Me.IGridAnnouncements.TreeLines.Color = System.Drawing.SystemColors.WindowText
        '
        'grpMarketAnnOptions
        '
        Me.grpMarketAnnOptions.Controls.Add(Me.chkShowAllLanguages)
        Me.grpMarketAnnOptions.Controls.Add(Me.lblAnnDays)
        Me.grpMarketAnnOptions.Controls.Add(Me.txtMarketAnnLastDays)
        Me.grpMarketAnnOptions.Controls.Add(Me.rdoMarketAnnShowSelectedCompany)
        Me.grpMarketAnnOptions.Controls.Add(Me.rdoMarketAnnShowLast)
        Me.grpMarketAnnOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpMarketAnnOptions.Location = New System.Drawing.Point(0, 0)
        Me.grpMarketAnnOptions.Mirrored = False
        Me.grpMarketAnnOptions.Name = "grpMarketAnnOptions"
        Me.grpMarketAnnOptions.Size = New System.Drawing.Size(259, 79)
        Me.grpMarketAnnOptions.TabIndex = 5
        Me.grpMarketAnnOptions.TabStop = False
        '
        'chkShowAllLanguages
        '
        Me.chkShowAllLanguages.AutoSize = True
        Me.chkShowAllLanguages.Location = New System.Drawing.Point(11, 54)
        Me.chkShowAllLanguages.Name = "chkShowAllLanguages"
        Me.chkShowAllLanguages.Size = New System.Drawing.Size(92, 17)
        Me.chkShowAllLanguages.TabIndex = 4
        Me.chkShowAllLanguages.Text = "All Languages"
        Me.chkShowAllLanguages.UseVisualStyleBackColor = True
        '
        'lblAnnDays
        '
        Me.lblAnnDays.AutoSize = True
        Me.lblAnnDays.Location = New System.Drawing.Point(113, 14)
        Me.lblAnnDays.Name = "lblAnnDays"
        Me.lblAnnDays.Size = New System.Drawing.Size(121, 13)
        Me.lblAnnDays.TabIndex = 3
        Me.lblAnnDays.Text = "Show last N-days ann"
        '
        'txtMarketAnnLastDays
        '
        Me.txtMarketAnnLastDays.Location = New System.Drawing.Point(84, 10)
        Me.txtMarketAnnLastDays.Name = "txtMarketAnnLastDays"
        Me.txtMarketAnnLastDays.Size = New System.Drawing.Size(25, 20)
        Me.txtMarketAnnLastDays.TabIndex = 2
        '
        'rdoMarketAnnShowSelectedCompany
        '
        Me.rdoMarketAnnShowSelectedCompany.AutoSize = True
        Me.rdoMarketAnnShowSelectedCompany.Location = New System.Drawing.Point(11, 32)
        Me.rdoMarketAnnShowSelectedCompany.Name = "rdoMarketAnnShowSelectedCompany"
        Me.rdoMarketAnnShowSelectedCompany.Size = New System.Drawing.Size(157, 17)
        Me.rdoMarketAnnShowSelectedCompany.TabIndex = 1
        Me.rdoMarketAnnShowSelectedCompany.Text = "Selected Shares In Watch List"
        Me.rdoMarketAnnShowSelectedCompany.UseVisualStyleBackColor = True
        '
        'rdoMarketAnnShowLast
        '
        Me.rdoMarketAnnShowLast.AutoSize = True
        Me.rdoMarketAnnShowLast.Checked = True
        Me.rdoMarketAnnShowLast.Location = New System.Drawing.Point(11, 11)
        Me.rdoMarketAnnShowLast.Name = "rdoMarketAnnShowLast"
        Me.rdoMarketAnnShowLast.Size = New System.Drawing.Size(74, 17)
        Me.rdoMarketAnnShowLast.TabIndex = 0
        Me.rdoMarketAnnShowLast.TabStop = True
        Me.rdoMarketAnnShowLast.Text = "Show Last"
        Me.rdoMarketAnnShowLast.UseVisualStyleBackColor = True
        '
        'dockManagerWatchList
        '
        Me.dockManagerWatchList.BorderStyle = CType(4, TD.SandDock.Rendering.BorderStyle)
        Me.dockManagerWatchList.DockSystemContainer = Me.pnlAllArea
        Me.dockManagerWatchList.OwnerForm = Me
        Me.dockManagerWatchList.Renderer = New TD.SandDock.Rendering.Office2003Renderer
        '
        'pnlAllArea
        '
        Me.pnlAllArea.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.pnlAllArea.Controls.Add(Me.pnlAllChart)
        Me.pnlAllArea.Controls.Add(dockContainer2)
        Me.pnlAllArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAllArea.Location = New System.Drawing.Point(0, 24)
        Me.pnlAllArea.Name = "pnlAllArea"
        Me.pnlAllArea.Size = New System.Drawing.Size(1399, 594)
        Me.pnlAllArea.TabIndex = 28
        '
        'pnlAllChart
        '
        Me.pnlAllChart.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlAllChart.Controls.Add(Me.pnlChartIndicator)
        Me.pnlAllChart.Controls.Add(Me.ToolStrip2)
        Me.pnlAllChart.Controls.Add(Me.ToolStrip1)
        Me.pnlAllChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAllChart.Location = New System.Drawing.Point(263, 0)
        Me.pnlAllChart.Name = "pnlAllChart"
        Me.pnlAllChart.Size = New System.Drawing.Size(1136, 594)
        Me.pnlAllChart.TabIndex = 5
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PriceStyleToolStripDropDownButton1, Me.TSP_AddIndicator, Me.TSB_MovingAverages, Me.TSP_MyTechnicalDrawings, Me.ExpandToolStripButton, Me.ShrinkToolStripButton, Me.ToolStripSeparator37, Me.TSP_Volume, Me.ToolStripSeparator7, Me.TSB_DataBox, Me.ToolStripSeparator6, Me.TSB_ChartValues, Me.ToolStripSeparator9, Me.TSB_UpdateViaInternet, Me.ToolStripSeparator28})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 28)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(1136, 25)
        Me.ToolStrip2.TabIndex = 4
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'PriceStyleToolStripDropDownButton1
        '
        Me.PriceStyleToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LineToolStripMenuItem, Me.HighLowCloseToolStripMenuItem, Me.OpenHighLowCloseToolStripMenuItem, Me.CandlestickToolStripMenuItem})
        Me.PriceStyleToolStripDropDownButton1.Image = CType(resources.GetObject("PriceStyleToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.PriceStyleToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PriceStyleToolStripDropDownButton1.Name = "PriceStyleToolStripDropDownButton1"
        Me.PriceStyleToolStripDropDownButton1.Size = New System.Drawing.Size(90, 22)
        Me.PriceStyleToolStripDropDownButton1.Text = "Price Style"
        '
        'LineToolStripMenuItem
        '
        Me.LineToolStripMenuItem.Image = CType(resources.GetObject("LineToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LineToolStripMenuItem.Name = "LineToolStripMenuItem"
        Me.LineToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.LineToolStripMenuItem.Text = "Close Price Style"
        '
        'HighLowCloseToolStripMenuItem
        '
        Me.HighLowCloseToolStripMenuItem.Image = CType(resources.GetObject("HighLowCloseToolStripMenuItem.Image"), System.Drawing.Image)
        Me.HighLowCloseToolStripMenuItem.Name = "HighLowCloseToolStripMenuItem"
        Me.HighLowCloseToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.HighLowCloseToolStripMenuItem.Text = "High-Low-Close Style"
        '
        'OpenHighLowCloseToolStripMenuItem
        '
        Me.OpenHighLowCloseToolStripMenuItem.Image = CType(resources.GetObject("OpenHighLowCloseToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenHighLowCloseToolStripMenuItem.Name = "OpenHighLowCloseToolStripMenuItem"
        Me.OpenHighLowCloseToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.OpenHighLowCloseToolStripMenuItem.Text = "Open-High-Low-Close Style"
        '
        'CandlestickToolStripMenuItem
        '
        Me.CandlestickToolStripMenuItem.Image = CType(resources.GetObject("CandlestickToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CandlestickToolStripMenuItem.Name = "CandlestickToolStripMenuItem"
        Me.CandlestickToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.CandlestickToolStripMenuItem.Text = "Candlestick Style"
        '
        'TSP_AddIndicator
        '
        Me.TSP_AddIndicator.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BBBollingerBandsToolStripMenuItem1, Me.ENVEnvelopsTradingBandsToolStripMenuItem1, Me.ToolStripSeparator36, Me.SARStopAndReverseToolStripMenuItem, Me.ToolStripSeparator35, Me.MACDMovingAveragesDivergenceConvergenceToolStripMenuItem, Me.RSIRelativeStringthIndexToolStripMenuItem, Me.MFIMoneyFlowToolStripMenuItem1, Me.VOLVolumeViewToolStripMenuItem1, Me.tsmiIchimokuKinkoHyo, Me.ToolStripSeparator16, Me.OtherIndicatorsToolStripMenuItem})
        Me.TSP_AddIndicator.Image = CType(resources.GetObject("TSP_AddIndicator.Image"), System.Drawing.Image)
        Me.TSP_AddIndicator.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSP_AddIndicator.Name = "TSP_AddIndicator"
        Me.TSP_AddIndicator.Size = New System.Drawing.Size(108, 22)
        Me.TSP_AddIndicator.Text = "Indicators"
        '
        'BBBollingerBandsToolStripMenuItem1
        '
        Me.BBBollingerBandsToolStripMenuItem1.Image = CType(resources.GetObject("BBBollingerBandsToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.BBBollingerBandsToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BBBollingerBandsToolStripMenuItem1.Name = "BBBollingerBandsToolStripMenuItem1"
        Me.BBBollingerBandsToolStripMenuItem1.Size = New System.Drawing.Size(194, 22)
        Me.BBBollingerBandsToolStripMenuItem1.Text = "Bollinger Bands"
        '
        'ENVEnvelopsTradingBandsToolStripMenuItem1
        '
        Me.ENVEnvelopsTradingBandsToolStripMenuItem1.Image = CType(resources.GetObject("ENVEnvelopsTradingBandsToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ENVEnvelopsTradingBandsToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ENVEnvelopsTradingBandsToolStripMenuItem1.Name = "ENVEnvelopsTradingBandsToolStripMenuItem1"
        Me.ENVEnvelopsTradingBandsToolStripMenuItem1.Size = New System.Drawing.Size(194, 22)
        Me.ENVEnvelopsTradingBandsToolStripMenuItem1.Text = "Trading Bands"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(191, 6)
        '
        'SARStopAndReverseToolStripMenuItem
        '
        Me.SARStopAndReverseToolStripMenuItem.Image = CType(resources.GetObject("SARStopAndReverseToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SARStopAndReverseToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SARStopAndReverseToolStripMenuItem.Name = "SARStopAndReverseToolStripMenuItem"
        Me.SARStopAndReverseToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.SARStopAndReverseToolStripMenuItem.Text = "Stop And Reverse"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(191, 6)
        '
        'MACDMovingAveragesDivergenceConvergenceToolStripMenuItem
        '
        Me.MACDMovingAveragesDivergenceConvergenceToolStripMenuItem.Image = CType(resources.GetObject("MACDMovingAveragesDivergenceConvergenceToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MACDMovingAveragesDivergenceConvergenceToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MACDMovingAveragesDivergenceConvergenceToolStripMenuItem.Name = "MACDMovingAveragesDivergenceConvergenceToolStripMenuItem"
        Me.MACDMovingAveragesDivergenceConvergenceToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.MACDMovingAveragesDivergenceConvergenceToolStripMenuItem.Text = "Moving Averages Divergence/Convergence"
        '
        'RSIRelativeStringthIndexToolStripMenuItem
        '
        Me.RSIRelativeStringthIndexToolStripMenuItem.Image = CType(resources.GetObject("RSIRelativeStringthIndexToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RSIRelativeStringthIndexToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.RSIRelativeStringthIndexToolStripMenuItem.Name = "RSIRelativeStringthIndexToolStripMenuItem"
        Me.RSIRelativeStringthIndexToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.RSIRelativeStringthIndexToolStripMenuItem.Text = "Relative Stringth Index"
        '
        'MFIMoneyFlowToolStripMenuItem1
        '
        Me.MFIMoneyFlowToolStripMenuItem1.Image = CType(resources.GetObject("MFIMoneyFlowToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.MFIMoneyFlowToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MFIMoneyFlowToolStripMenuItem1.Name = "MFIMoneyFlowToolStripMenuItem1"
        Me.MFIMoneyFlowToolStripMenuItem1.Size = New System.Drawing.Size(194, 22)
        Me.MFIMoneyFlowToolStripMenuItem1.Text = "Money Flow"
        '
        'VOLVolumeViewToolStripMenuItem1
        '
        Me.VOLVolumeViewToolStripMenuItem1.Image = CType(resources.GetObject("VOLVolumeViewToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.VOLVolumeViewToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.VOLVolumeViewToolStripMenuItem1.Name = "VOLVolumeViewToolStripMenuItem1"
        Me.VOLVolumeViewToolStripMenuItem1.Size = New System.Drawing.Size(194, 22)
        Me.VOLVolumeViewToolStripMenuItem1.Text = "Volume View"
        '
        'tsmiIchimokuKinkoHyo
        '
        Me.tsmiIchimokuKinkoHyo.Image = CType(resources.GetObject("tsmiIchimokuKinkoHyo.Image"), System.Drawing.Image)
        Me.tsmiIchimokuKinkoHyo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiIchimokuKinkoHyo.Name = "tsmiIchimokuKinkoHyo"
        Me.tsmiIchimokuKinkoHyo.Size = New System.Drawing.Size(194, 22)
        Me.tsmiIchimokuKinkoHyo.Text = "Ichimoku"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(191, 6)
        '
        'OtherIndicatorsToolStripMenuItem
        '
        Me.OtherIndicatorsToolStripMenuItem.Name = "OtherIndicatorsToolStripMenuItem"
        Me.OtherIndicatorsToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.OtherIndicatorsToolStripMenuItem.Text = "Other Indicators"
        '
        'TSB_MovingAverages
        '
        Me.TSB_MovingAverages.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PeriodsSimpleMAToolStripMenuItem, Me.PeriodsSimpleMAToolStripMenuItem1, Me.PeriodsSimpleMAToolStripMenuItem2, Me.PeriodsSimpleMAToolStripMenuItem3, Me.PeriodsSimpleMAToolStripMenuItem4, Me.PeriodsSimpleMAToolStripMenuItem5, Me.SimpleMAToolStripMenuItem, Me.ToolStripSeparator17, Me.ExponentialMAToolStripMenuItem, Me.ExponentialMAToolStripMenuItem1, Me.ExponentialMAToolStripMenuItem2, Me.ExponentialMAToolStripMenuItem3, Me.ExponentialMAToolStripMenuItem4, Me.ExponentialMAToolStripMenuItem5, Me.CustomExponentialMAToolStripMenuItem})
        Me.TSB_MovingAverages.Image = CType(resources.GetObject("TSB_MovingAverages.Image"), System.Drawing.Image)
        Me.TSB_MovingAverages.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_MovingAverages.Name = "TSB_MovingAverages"
        Me.TSB_MovingAverages.Size = New System.Drawing.Size(128, 22)
        Me.TSB_MovingAverages.Text = "Moving Average"
        '
        'PeriodsSimpleMAToolStripMenuItem
        '
        Me.PeriodsSimpleMAToolStripMenuItem.Image = My.Resources.Resources.MovAvg
        Me.PeriodsSimpleMAToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PeriodsSimpleMAToolStripMenuItem.Name = "PeriodsSimpleMAToolStripMenuItem"
        Me.PeriodsSimpleMAToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.PeriodsSimpleMAToolStripMenuItem.Text = "5 Periods S(oooth) MA"
        '
        'PeriodsSimpleMAToolStripMenuItem1
        '
        Me.PeriodsSimpleMAToolStripMenuItem1.Image = My.Resources.Resources.MovAvg
        Me.PeriodsSimpleMAToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PeriodsSimpleMAToolStripMenuItem1.Name = "PeriodsSimpleMAToolStripMenuItem1"
        Me.PeriodsSimpleMAToolStripMenuItem1.Size = New System.Drawing.Size(208, 22)
        Me.PeriodsSimpleMAToolStripMenuItem1.Text = "10 Periods S(oooth) MA"
        '
        'PeriodsSimpleMAToolStripMenuItem2
        '
        Me.PeriodsSimpleMAToolStripMenuItem2.Image = My.Resources.Resources.MovAvg
        Me.PeriodsSimpleMAToolStripMenuItem2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PeriodsSimpleMAToolStripMenuItem2.Name = "PeriodsSimpleMAToolStripMenuItem2"
        Me.PeriodsSimpleMAToolStripMenuItem2.Size = New System.Drawing.Size(208, 22)
        Me.PeriodsSimpleMAToolStripMenuItem2.Text = "20 Periods S(oooth) MA"
        '
        'PeriodsSimpleMAToolStripMenuItem3
        '
        Me.PeriodsSimpleMAToolStripMenuItem3.Image = My.Resources.Resources.MovAvg
        Me.PeriodsSimpleMAToolStripMenuItem3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PeriodsSimpleMAToolStripMenuItem3.Name = "PeriodsSimpleMAToolStripMenuItem3"
        Me.PeriodsSimpleMAToolStripMenuItem3.Size = New System.Drawing.Size(208, 22)
        Me.PeriodsSimpleMAToolStripMenuItem3.Text = "50 Periods S(oooth) MA"
        '
        'PeriodsSimpleMAToolStripMenuItem4
        '
        Me.PeriodsSimpleMAToolStripMenuItem4.Image = My.Resources.Resources.MovAvg
        Me.PeriodsSimpleMAToolStripMenuItem4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PeriodsSimpleMAToolStripMenuItem4.Name = "PeriodsSimpleMAToolStripMenuItem4"
        Me.PeriodsSimpleMAToolStripMenuItem4.Size = New System.Drawing.Size(208, 22)
        Me.PeriodsSimpleMAToolStripMenuItem4.Text = "200 Periods S(oooth) MA"
        '
        'PeriodsSimpleMAToolStripMenuItem5
        '
        Me.PeriodsSimpleMAToolStripMenuItem5.Image = CType(resources.GetObject("PeriodsSimpleMAToolStripMenuItem5.Image"), System.Drawing.Image)
        Me.PeriodsSimpleMAToolStripMenuItem5.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PeriodsSimpleMAToolStripMenuItem5.Name = "PeriodsSimpleMAToolStripMenuItem5"
        Me.PeriodsSimpleMAToolStripMenuItem5.Size = New System.Drawing.Size(208, 22)
        Me.PeriodsSimpleMAToolStripMenuItem5.Text = "Custom Periods S(oooth) MA"
        '
        'SimpleMAToolStripMenuItem
        '
        Me.SimpleMAToolStripMenuItem.Image = CType(resources.GetObject("SimpleMAToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SimpleMAToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SimpleMAToolStripMenuItem.Name = "SimpleMAToolStripMenuItem"
        Me.SimpleMAToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.SimpleMAToolStripMenuItem.Text = "Simple Moving Average"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(205, 6)
        '
        'ExponentialMAToolStripMenuItem
        '
        Me.ExponentialMAToolStripMenuItem.Image = CType(resources.GetObject("ExponentialMAToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExponentialMAToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ExponentialMAToolStripMenuItem.Name = "ExponentialMAToolStripMenuItem"
        Me.ExponentialMAToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.ExponentialMAToolStripMenuItem.Text = "5 Periods Exponential MA"
        '
        'ExponentialMAToolStripMenuItem1
        '
        Me.ExponentialMAToolStripMenuItem1.Image = CType(resources.GetObject("ExponentialMAToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ExponentialMAToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ExponentialMAToolStripMenuItem1.Name = "ExponentialMAToolStripMenuItem1"
        Me.ExponentialMAToolStripMenuItem1.Size = New System.Drawing.Size(208, 22)
        Me.ExponentialMAToolStripMenuItem1.Text = "10 Periods Exponential MA"
        '
        'ExponentialMAToolStripMenuItem2
        '
        Me.ExponentialMAToolStripMenuItem2.Image = CType(resources.GetObject("ExponentialMAToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.ExponentialMAToolStripMenuItem2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ExponentialMAToolStripMenuItem2.Name = "ExponentialMAToolStripMenuItem2"
        Me.ExponentialMAToolStripMenuItem2.Size = New System.Drawing.Size(208, 22)
        Me.ExponentialMAToolStripMenuItem2.Text = "20 Periods Exponential MA"
        '
        'ExponentialMAToolStripMenuItem3
        '
        Me.ExponentialMAToolStripMenuItem3.Image = CType(resources.GetObject("ExponentialMAToolStripMenuItem3.Image"), System.Drawing.Image)
        Me.ExponentialMAToolStripMenuItem3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ExponentialMAToolStripMenuItem3.Name = "ExponentialMAToolStripMenuItem3"
        Me.ExponentialMAToolStripMenuItem3.Size = New System.Drawing.Size(208, 22)
        Me.ExponentialMAToolStripMenuItem3.Text = "50 Periods Exponential MA"
        '
        'ExponentialMAToolStripMenuItem4
        '
        Me.ExponentialMAToolStripMenuItem4.Image = CType(resources.GetObject("ExponentialMAToolStripMenuItem4.Image"), System.Drawing.Image)
        Me.ExponentialMAToolStripMenuItem4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ExponentialMAToolStripMenuItem4.Name = "ExponentialMAToolStripMenuItem4"
        Me.ExponentialMAToolStripMenuItem4.Size = New System.Drawing.Size(208, 22)
        Me.ExponentialMAToolStripMenuItem4.Text = "100 Periods Exponential MA"
        '
        'ExponentialMAToolStripMenuItem5
        '
        Me.ExponentialMAToolStripMenuItem5.Image = CType(resources.GetObject("ExponentialMAToolStripMenuItem5.Image"), System.Drawing.Image)
        Me.ExponentialMAToolStripMenuItem5.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ExponentialMAToolStripMenuItem5.Name = "ExponentialMAToolStripMenuItem5"
        Me.ExponentialMAToolStripMenuItem5.Size = New System.Drawing.Size(208, 22)
        Me.ExponentialMAToolStripMenuItem5.Text = "200 Periods Exponential MA"
        '
        'CustomExponentialMAToolStripMenuItem
        '
        Me.CustomExponentialMAToolStripMenuItem.Image = CType(resources.GetObject("CustomExponentialMAToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CustomExponentialMAToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CustomExponentialMAToolStripMenuItem.Name = "CustomExponentialMAToolStripMenuItem"
        Me.CustomExponentialMAToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.CustomExponentialMAToolStripMenuItem.Text = "Custom Periods Exponential MA"
        '
        'TSP_MyTechnicalDrawings
        '
        Me.TSP_MyTechnicalDrawings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportTechnicalDrawingsToolStripMenuItem, Me.ExportTechnicalDrawingsToolStripMenuItem, Me.RemoveTechnicalDrawingsToolStripMenuItem})
        Me.TSP_MyTechnicalDrawings.Image = My.Resources.Resources.MyTechnicalDrawings
        Me.TSP_MyTechnicalDrawings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSP_MyTechnicalDrawings.Name = "TSP_MyTechnicalDrawings"
        Me.TSP_MyTechnicalDrawings.Size = New System.Drawing.Size(159, 22)
        Me.TSP_MyTechnicalDrawings.Text = "My Technical Drawings"
        '
        'ImportTechnicalDrawingsToolStripMenuItem
        '
        Me.ImportTechnicalDrawingsToolStripMenuItem.Image = My.Resources.Resources.importTechnicalDrawings
        Me.ImportTechnicalDrawingsToolStripMenuItem.Name = "ImportTechnicalDrawingsToolStripMenuItem"
        Me.ImportTechnicalDrawingsToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.ImportTechnicalDrawingsToolStripMenuItem.Text = "Import Technical Drawings  "
        '
        'ExportTechnicalDrawingsToolStripMenuItem
        '
        Me.ExportTechnicalDrawingsToolStripMenuItem.Image = My.Resources.Resources.exportTechnicalDrawings
        Me.ExportTechnicalDrawingsToolStripMenuItem.Name = "ExportTechnicalDrawingsToolStripMenuItem"
        Me.ExportTechnicalDrawingsToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.ExportTechnicalDrawingsToolStripMenuItem.Text = "Export Technical Drawings   "
        '
        'RemoveTechnicalDrawingsToolStripMenuItem
        '
        Me.RemoveTechnicalDrawingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllCompaniesDrawingsToolStripMenuItem, Me.ThisCompanyDrawingsToolStripMenuItem})
        Me.RemoveTechnicalDrawingsToolStripMenuItem.Image = My.Resources.Resources.deleteTechnicalDrawings
        Me.RemoveTechnicalDrawingsToolStripMenuItem.Name = "RemoveTechnicalDrawingsToolStripMenuItem"
        Me.RemoveTechnicalDrawingsToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RemoveTechnicalDrawingsToolStripMenuItem.Text = "Remove Technical Drawings    "
        '
        'AllCompaniesDrawingsToolStripMenuItem
        '
        Me.AllCompaniesDrawingsToolStripMenuItem.Image = My.Resources.Resources.deleteAllTechnicalDrawings
        Me.AllCompaniesDrawingsToolStripMenuItem.Name = "AllCompaniesDrawingsToolStripMenuItem"
        Me.AllCompaniesDrawingsToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.AllCompaniesDrawingsToolStripMenuItem.Text = "All Companies Drawings      "
        '
        'ThisCompanyDrawingsToolStripMenuItem
        '
        Me.ThisCompanyDrawingsToolStripMenuItem.Image = My.Resources.Resources.deleteTechnicalDrawings
        Me.ThisCompanyDrawingsToolStripMenuItem.Name = "ThisCompanyDrawingsToolStripMenuItem"
        Me.ThisCompanyDrawingsToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.ThisCompanyDrawingsToolStripMenuItem.Text = "This Company Drawings       "
        '
        'ExpandToolStripButton
        '
        Me.ExpandToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExpandToolStripButton.Image = CType(resources.GetObject("ExpandToolStripButton.Image"), System.Drawing.Image)
        Me.ExpandToolStripButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ExpandToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExpandToolStripButton.Name = "ExpandToolStripButton"
        Me.ExpandToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ExpandToolStripButton.ToolTipText = "Expand (For Keypad +)"
        '
        'ShrinkToolStripButton
        '
        Me.ShrinkToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShrinkToolStripButton.Image = CType(resources.GetObject("ShrinkToolStripButton.Image"), System.Drawing.Image)
        Me.ShrinkToolStripButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ShrinkToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ShrinkToolStripButton.Name = "ShrinkToolStripButton"
        Me.ShrinkToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ShrinkToolStripButton.ToolTipText = "Shrink (For Keypad -)"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(6, 25)
        '
        'TSP_Volume
        '
        Me.TSP_Volume.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSP_Volume.Image = CType(resources.GetObject("TSP_Volume.Image"), System.Drawing.Image)
        Me.TSP_Volume.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSP_Volume.Name = "TSP_Volume"
        Me.TSP_Volume.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'TSB_DataBox
        '
        Me.TSB_DataBox.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_DataBox.Image = CType(resources.GetObject("TSB_DataBox.Image"), System.Drawing.Image)
        Me.TSB_DataBox.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_DataBox.Name = "TSB_DataBox"
        Me.TSB_DataBox.Size = New System.Drawing.Size(23, 22)
        Me.TSB_DataBox.ToolTipText = "Data Box"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'TSB_ChartValues
        '
        Me.TSB_ChartValues.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_ChartValues.Image = CType(resources.GetObject("TSB_ChartValues.Image"), System.Drawing.Image)
        Me.TSB_ChartValues.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_ChartValues.Name = "TSB_ChartValues"
        Me.TSB_ChartValues.Size = New System.Drawing.Size(23, 22)
        Me.TSB_ChartValues.Text = "ChartValues"
        Me.TSB_ChartValues.ToolTipText = "Chart Values"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'TSB_UpdateViaInternet
        '
        Me.TSB_UpdateViaInternet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_UpdateViaInternet.Image = CType(resources.GetObject("TSB_UpdateViaInternet.Image"), System.Drawing.Image)
        Me.TSB_UpdateViaInternet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_UpdateViaInternet.Name = "TSB_UpdateViaInternet"
        Me.TSB_UpdateViaInternet.Size = New System.Drawing.Size(23, 22)
        Me.TSB_UpdateViaInternet.ToolTipText = "Update via Internet"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator28.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSL_Interval, Me.cmboIntervals, Me.ToolStripSeparator4, Me.TSL_Period, Me.cmboPeriods, Me.ToolStripSeparator5, Me.TSB_Comparision, Me.ToolStripSeparator3, Me.TSB_AdjustData, Me.ToolStripSeparator2, Me.txtSuggestions, Me.ToolStripSeparator1, Me.tspGo})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1136, 28)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'TSL_Interval
        '
        Me.TSL_Interval.Name = "TSL_Interval"
        Me.TSL_Interval.Size = New System.Drawing.Size(49, 25)
        Me.TSL_Interval.Text = "Interval"
        '
        'cmboIntervals
        '
        Me.cmboIntervals.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboIntervals.Name = "cmboIntervals"
        Me.cmboIntervals.Size = New System.Drawing.Size(80, 28)
        Me.cmboIntervals.Tag = "Intervals"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 28)
        '
        'TSL_Period
        '
        Me.TSL_Period.Name = "TSL_Period"
        Me.TSL_Period.Size = New System.Drawing.Size(44, 25)
        Me.TSL_Period.Text = "Period"
        '
        'cmboPeriods
        '
        Me.cmboPeriods.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboPeriods.Name = "cmboPeriods"
        Me.cmboPeriods.Size = New System.Drawing.Size(95, 28)
        Me.cmboPeriods.Tag = "Periods"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 28)
        '
        'TSB_Comparision
        '
        Me.TSB_Comparision.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CompareWithSectorIndexToolStripMenuItem, Me.CompareWithGeneralIndexToolStripMenuItem})
        Me.TSB_Comparision.Image = CType(resources.GetObject("TSB_Comparision.Image"), System.Drawing.Image)
        Me.TSB_Comparision.Name = "TSB_Comparision"
        Me.TSB_Comparision.Size = New System.Drawing.Size(101, 25)
        Me.TSB_Comparision.Text = "Comparision"
        '
        'CompareWithSectorIndexToolStripMenuItem
        '
        Me.CompareWithSectorIndexToolStripMenuItem.Name = "CompareWithSectorIndexToolStripMenuItem"
        Me.CompareWithSectorIndexToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.CompareWithSectorIndexToolStripMenuItem.Text = "Compare with sector index"
        '
        'CompareWithGeneralIndexToolStripMenuItem
        '
        Me.CompareWithGeneralIndexToolStripMenuItem.Name = "CompareWithGeneralIndexToolStripMenuItem"
        Me.CompareWithGeneralIndexToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.CompareWithGeneralIndexToolStripMenuItem.Text = "Compare with general index"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 28)
        '
        'TSB_AdjustData
        '
        Me.TSB_AdjustData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_AdjustData.Image = CType(resources.GetObject("TSB_AdjustData.Image"), System.Drawing.Image)
        Me.TSB_AdjustData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_AdjustData.Name = "TSB_AdjustData"
        Me.TSB_AdjustData.Size = New System.Drawing.Size(72, 25)
        Me.TSB_AdjustData.Text = "Adjust"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 28)
        '
        'txtSuggestions
        '
        Me.txtSuggestions.AutoSize = False
        Me.txtSuggestions.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Italic)
        Me.txtSuggestions.ForeColor = System.Drawing.Color.Gray
        Me.txtSuggestions.Name = "txtSuggestions"
        Me.txtSuggestions.Size = New System.Drawing.Size(300, 25)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 28)
        '
        'tspGo
        '
        Me.tspGo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tspGo.Image = My.Resources.Resources.Go
        Me.tspGo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspGo.Name = "tspGo"
        Me.tspGo.Size = New System.Drawing.Size(23, 25)
        Me.tspGo.Text = "Go"
        '
        'lblConstDays
        '
        Me.lblConstDays.AutoSize = True
        Me.lblConstDays.Location = New System.Drawing.Point(113, 14)
        Me.lblConstDays.Name = "lblConstDays"
        Me.lblConstDays.Size = New System.Drawing.Size(121, 13)
        Me.lblConstDays.TabIndex = 3
        Me.lblConstDays.Text = "Show last N-days ann"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(208, 6)
        '
        'ChartDockManager1
        '
        Me.ChartDockManager1.DockSystemContainer = Me.pnlChart
        Me.ChartDockManager1.IntegralClose = True
        Me.ChartDockManager1.OwnerForm = Me
        Me.ChartDockManager1.Renderer = New TD.SandDock.Rendering.Office2007Renderer
        Me.ChartDockManager1.SerializeTabbedDocuments = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ViewToolStripMenuItem, Me.WatchListToolStripMenuItem, Me.ChartTemplateToolStripMenuItem, Me.DataBankToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuStrip1.Size = New System.Drawing.Size(1399, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveChartAsPictureToolStripMenuItem, Me.ToolStripSeparator23, Me.PrintChartToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.ToolStripSeparator24, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "Main"
        '
        'SaveChartAsPictureToolStripMenuItem
        '
        Me.SaveChartAsPictureToolStripMenuItem.Image = CType(resources.GetObject("SaveChartAsPictureToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveChartAsPictureToolStripMenuItem.Name = "SaveChartAsPictureToolStripMenuItem"
        Me.SaveChartAsPictureToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveChartAsPictureToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.SaveChartAsPictureToolStripMenuItem.Text = "Save Chart as Picture  "
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(222, 6)
        '
        'PrintChartToolStripMenuItem
        '
        Me.PrintChartToolStripMenuItem.Image = CType(resources.GetObject("PrintChartToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintChartToolStripMenuItem.Name = "PrintChartToolStripMenuItem"
        Me.PrintChartToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintChartToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.PrintChartToolStripMenuItem.Text = "Print Chart   "
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.Image = CType(resources.GetObject("PrintPreviewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.PrintPreviewToolStripMenuItem.Text = "Print Preview"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(222, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = CType(resources.GetObject("ExitToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WatchListToolStripMenuItem1, Me.MarketAnnouncementsToolStripMenuItem, Me.ToolStripSeparator19, Me.DataBoxToolStripMenuItem, Me.ChartValuesToolStripMenuItem, Me.ToolStripSeparator25, Me.SwitchLanguageToArabicToolStripMenuItem})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'WatchListToolStripMenuItem1
        '
        Me.WatchListToolStripMenuItem1.Image = CType(resources.GetObject("WatchListToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.WatchListToolStripMenuItem1.Name = "WatchListToolStripMenuItem1"
        Me.WatchListToolStripMenuItem1.Size = New System.Drawing.Size(215, 22)
        Me.WatchListToolStripMenuItem1.Text = "Watch List"
        '
        'MarketAnnouncementsToolStripMenuItem
        '
        Me.MarketAnnouncementsToolStripMenuItem.Image = CType(resources.GetObject("MarketAnnouncementsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MarketAnnouncementsToolStripMenuItem.Name = "MarketAnnouncementsToolStripMenuItem"
        Me.MarketAnnouncementsToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.MarketAnnouncementsToolStripMenuItem.Text = "Market Announcements"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(212, 6)
        '
        'DataBoxToolStripMenuItem
        '
        Me.DataBoxToolStripMenuItem.Image = CType(resources.GetObject("DataBoxToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DataBoxToolStripMenuItem.Name = "DataBoxToolStripMenuItem"
        Me.DataBoxToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.DataBoxToolStripMenuItem.Text = "Data Box"
        '
        'ChartValuesToolStripMenuItem
        '
        Me.ChartValuesToolStripMenuItem.Image = CType(resources.GetObject("ChartValuesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ChartValuesToolStripMenuItem.Name = "ChartValuesToolStripMenuItem"
        Me.ChartValuesToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.ChartValuesToolStripMenuItem.Text = "Chart Values"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(212, 6)
        '
        'SwitchLanguageToArabicToolStripMenuItem
        '
        Me.SwitchLanguageToArabicToolStripMenuItem.Image = CType(resources.GetObject("SwitchLanguageToArabicToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SwitchLanguageToArabicToolStripMenuItem.Name = "SwitchLanguageToArabicToolStripMenuItem"
        Me.SwitchLanguageToArabicToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.SwitchLanguageToArabicToolStripMenuItem.Text = "Switch Language To Arabic"
        '
        'WatchListToolStripMenuItem
        '
        Me.WatchListToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewWatchListToolStripMenuItem, Me.RenameWatchListToolStripMenuItem, Me.DeleteSelectedWatchListToolStripMenuItem, Me.ToolStripSeparator26, Me.AddCompanyToWatchListToolStripMenuItem, Me.RemoveCompanyToWatchListToolStripMenuItem})
        Me.WatchListToolStripMenuItem.Name = "WatchListToolStripMenuItem"
        Me.WatchListToolStripMenuItem.Size = New System.Drawing.Size(74, 20)
        Me.WatchListToolStripMenuItem.Text = "Watch List"
        '
        'NewWatchListToolStripMenuItem
        '
        Me.NewWatchListToolStripMenuItem.Image = CType(resources.GetObject("NewWatchListToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewWatchListToolStripMenuItem.Name = "NewWatchListToolStripMenuItem"
        Me.NewWatchListToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.NewWatchListToolStripMenuItem.Text = "New Watch List"
        '
        'RenameWatchListToolStripMenuItem
        '
        Me.RenameWatchListToolStripMenuItem.Image = CType(resources.GetObject("RenameWatchListToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RenameWatchListToolStripMenuItem.Name = "RenameWatchListToolStripMenuItem"
        Me.RenameWatchListToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.RenameWatchListToolStripMenuItem.Text = "Rename Selected Watch List"
        '
        'DeleteSelectedWatchListToolStripMenuItem
        '
        Me.DeleteSelectedWatchListToolStripMenuItem.Image = CType(resources.GetObject("DeleteSelectedWatchListToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DeleteSelectedWatchListToolStripMenuItem.Name = "DeleteSelectedWatchListToolStripMenuItem"
        Me.DeleteSelectedWatchListToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.DeleteSelectedWatchListToolStripMenuItem.Text = "Delete Selected Watch List"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(253, 6)
        '
        'AddCompanyToWatchListToolStripMenuItem
        '
        Me.AddCompanyToWatchListToolStripMenuItem.Image = CType(resources.GetObject("AddCompanyToWatchListToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AddCompanyToWatchListToolStripMenuItem.Name = "AddCompanyToWatchListToolStripMenuItem"
        Me.AddCompanyToWatchListToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.AddCompanyToWatchListToolStripMenuItem.Text = "Add Company To Watch List"
        '
        'RemoveCompanyToWatchListToolStripMenuItem
        '
        Me.RemoveCompanyToWatchListToolStripMenuItem.Image = CType(resources.GetObject("RemoveCompanyToWatchListToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RemoveCompanyToWatchListToolStripMenuItem.Name = "RemoveCompanyToWatchListToolStripMenuItem"
        Me.RemoveCompanyToWatchListToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.RemoveCompanyToWatchListToolStripMenuItem.Text = "Remove Company From Watch List"
        '
        'ChartTemplateToolStripMenuItem
        '
        Me.ChartTemplateToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenChartTemplateToolStripMenuItem, Me.ToolStripSeparator10, Me.SaveChartTemplateToolStripMenuItem, Me.SaveChartTemplateAsToolStripMenuItem, Me.ToolStripSeparator11, Me.RecentChartTemplatesToolStripMenuItem})
        Me.ChartTemplateToolStripMenuItem.Name = "ChartTemplateToolStripMenuItem"
        Me.ChartTemplateToolStripMenuItem.Size = New System.Drawing.Size(101, 20)
        Me.ChartTemplateToolStripMenuItem.Text = "Chart Template"
        '
        'OpenChartTemplateToolStripMenuItem
        '
        Me.OpenChartTemplateToolStripMenuItem.Image = CType(resources.GetObject("OpenChartTemplateToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenChartTemplateToolStripMenuItem.Name = "OpenChartTemplateToolStripMenuItem"
        Me.OpenChartTemplateToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.OpenChartTemplateToolStripMenuItem.Text = "Open Chart Template "
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(203, 6)
        '
        'SaveChartTemplateToolStripMenuItem
        '
        Me.SaveChartTemplateToolStripMenuItem.Image = CType(resources.GetObject("SaveChartTemplateToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveChartTemplateToolStripMenuItem.Name = "SaveChartTemplateToolStripMenuItem"
        Me.SaveChartTemplateToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.SaveChartTemplateToolStripMenuItem.Text = "Save Chart Template"
        '
        'SaveChartTemplateAsToolStripMenuItem
        '
        Me.SaveChartTemplateAsToolStripMenuItem.Image = CType(resources.GetObject("SaveChartTemplateAsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveChartTemplateAsToolStripMenuItem.Name = "SaveChartTemplateAsToolStripMenuItem"
        Me.SaveChartTemplateAsToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.SaveChartTemplateAsToolStripMenuItem.Text = "Save Chart Template As"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(203, 6)
        '
        'RecentChartTemplatesToolStripMenuItem
        '
        Me.RecentChartTemplatesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_ChartTemplateLastLoaded1, Me.TSMI_ChartTemplateLastLoaded2, Me.TSMI_ChartTemplateLastLoaded3, Me.TSMI_ChartTemplateLastLoaded4, Me.TSMI_ChartTemplateLastLoaded5})
        Me.RecentChartTemplatesToolStripMenuItem.Name = "RecentChartTemplatesToolStripMenuItem"
        Me.RecentChartTemplatesToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.RecentChartTemplatesToolStripMenuItem.Text = "Last Loaded Chart Template"
        '
        'TSMI_ChartTemplateLastLoaded1
        '
        Me.TSMI_ChartTemplateLastLoaded1.Image = CType(resources.GetObject("TSMI_ChartTemplateLastLoaded1.Image"), System.Drawing.Image)
        Me.TSMI_ChartTemplateLastLoaded1.Name = "TSMI_ChartTemplateLastLoaded1"
        Me.TSMI_ChartTemplateLastLoaded1.Size = New System.Drawing.Size(219, 22)
        Me.TSMI_ChartTemplateLastLoaded1.Text = "RecentlyChartTemplate_1"
        Me.TSMI_ChartTemplateLastLoaded1.Visible = False
        '
        'TSMI_ChartTemplateLastLoaded2
        '
        Me.TSMI_ChartTemplateLastLoaded2.Image = CType(resources.GetObject("TSMI_ChartTemplateLastLoaded2.Image"), System.Drawing.Image)
        Me.TSMI_ChartTemplateLastLoaded2.Name = "TSMI_ChartTemplateLastLoaded2"
        Me.TSMI_ChartTemplateLastLoaded2.Size = New System.Drawing.Size(219, 22)
        Me.TSMI_ChartTemplateLastLoaded2.Text = "RecentlyChartTemplate_2"
        Me.TSMI_ChartTemplateLastLoaded2.Visible = False
        '
        'TSMI_ChartTemplateLastLoaded3
        '
        Me.TSMI_ChartTemplateLastLoaded3.Image = CType(resources.GetObject("TSMI_ChartTemplateLastLoaded3.Image"), System.Drawing.Image)
        Me.TSMI_ChartTemplateLastLoaded3.Name = "TSMI_ChartTemplateLastLoaded3"
        Me.TSMI_ChartTemplateLastLoaded3.Size = New System.Drawing.Size(219, 22)
        Me.TSMI_ChartTemplateLastLoaded3.Text = "RecentlyChartTemplate_3"
        Me.TSMI_ChartTemplateLastLoaded3.Visible = False
        '
        'TSMI_ChartTemplateLastLoaded4
        '
        Me.TSMI_ChartTemplateLastLoaded4.Image = CType(resources.GetObject("TSMI_ChartTemplateLastLoaded4.Image"), System.Drawing.Image)
        Me.TSMI_ChartTemplateLastLoaded4.Name = "TSMI_ChartTemplateLastLoaded4"
        Me.TSMI_ChartTemplateLastLoaded4.Size = New System.Drawing.Size(219, 22)
        Me.TSMI_ChartTemplateLastLoaded4.Text = "RecentlyChartTemplate_4"
        Me.TSMI_ChartTemplateLastLoaded4.Visible = False
        '
        'TSMI_ChartTemplateLastLoaded5
        '
        Me.TSMI_ChartTemplateLastLoaded5.Image = CType(resources.GetObject("TSMI_ChartTemplateLastLoaded5.Image"), System.Drawing.Image)
        Me.TSMI_ChartTemplateLastLoaded5.Name = "TSMI_ChartTemplateLastLoaded5"
        Me.TSMI_ChartTemplateLastLoaded5.Size = New System.Drawing.Size(219, 22)
        Me.TSMI_ChartTemplateLastLoaded5.Text = "RecentlyUsedChartTemplate_5"
        Me.TSMI_ChartTemplateLastLoaded5.Visible = False
        '
        'DataBankToolStripMenuItem
        '
        Me.DataBankToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_UpdateDataViaInternet, Me.ToolStripSeparator20, Me.TSMI_ImportDataFromFile, Me.AddMarketToolStripMenuItem, Me.ToolStripSeparator29, Me.TSMI_EnterPinNumber, Me.TSMI_ProcessActivationCode, Me.ToolStripSeparator30, Me.TSMI_RegisterOnline, Me.ToolStripSeparator31, Me.TSMI_UpdateMetaStockData, Me.ToolStripSeparator32, Me.TSMI_Settings})
        Me.DataBankToolStripMenuItem.Name = "DataBankToolStripMenuItem"
        Me.DataBankToolStripMenuItem.Size = New System.Drawing.Size(69, 20)
        Me.DataBankToolStripMenuItem.Text = "Data Bank"
        '
        'TSMI_UpdateDataViaInternet
        '
        Me.TSMI_UpdateDataViaInternet.Image = CType(resources.GetObject("TSMI_UpdateDataViaInternet.Image"), System.Drawing.Image)
        Me.TSMI_UpdateDataViaInternet.Name = "TSMI_UpdateDataViaInternet"
        Me.TSMI_UpdateDataViaInternet.Size = New System.Drawing.Size(211, 22)
        Me.TSMI_UpdateDataViaInternet.Text = "Update Stock Data via Internet"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(208, 6)
        '
        'TSMI_ImportDataFromFile
        '
        Me.TSMI_ImportDataFromFile.Image = CType(resources.GetObject("TSMI_ImportDataFromFile.Image"), System.Drawing.Image)
        Me.TSMI_ImportDataFromFile.Name = "TSMI_ImportDataFromFile"
        Me.TSMI_ImportDataFromFile.Size = New System.Drawing.Size(211, 22)
        Me.TSMI_ImportDataFromFile.Text = "Import Data from File"
        '
        'AddMarketToolStripMenuItem
        '
        Me.AddMarketToolStripMenuItem.Image = CType(resources.GetObject("AddMarketToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AddMarketToolStripMenuItem.Name = "AddMarketToolStripMenuItem"
        Me.AddMarketToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.AddMarketToolStripMenuItem.Text = "Add Market"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(208, 6)
        '
        'TSMI_EnterPinNumber
        '
        Me.TSMI_EnterPinNumber.Image = CType(resources.GetObject("TSMI_EnterPinNumber.Image"), System.Drawing.Image)
        Me.TSMI_EnterPinNumber.Name = "TSMI_EnterPinNumber"
        Me.TSMI_EnterPinNumber.Size = New System.Drawing.Size(211, 22)
        Me.TSMI_EnterPinNumber.Text = "Enter Program Number"
        '
        'TSMI_ProcessActivationCode
        '
        Me.TSMI_ProcessActivationCode.Image = CType(resources.GetObject("TSMI_ProcessActivationCode.Image"), System.Drawing.Image)
        Me.TSMI_ProcessActivationCode.Name = "TSMI_ProcessActivationCode"
        Me.TSMI_ProcessActivationCode.Size = New System.Drawing.Size(211, 22)
        Me.TSMI_ProcessActivationCode.Text = "Process Activation Code"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(208, 6)
        '
        'TSMI_RegisterOnline
        '
        Me.TSMI_RegisterOnline.Image = CType(resources.GetObject("TSMI_RegisterOnline.Image"), System.Drawing.Image)
        Me.TSMI_RegisterOnline.Name = "TSMI_RegisterOnline"
        Me.TSMI_RegisterOnline.Size = New System.Drawing.Size(211, 22)
        Me.TSMI_RegisterOnline.Text = "Register Online"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(208, 6)
        '
        'TSMI_UpdateMetaStockData
        '
        Me.TSMI_UpdateMetaStockData.Image = CType(resources.GetObject("TSMI_UpdateMetaStockData.Image"), System.Drawing.Image)
        Me.TSMI_UpdateMetaStockData.Name = "TSMI_UpdateMetaStockData"
        Me.TSMI_UpdateMetaStockData.Size = New System.Drawing.Size(211, 22)
        Me.TSMI_UpdateMetaStockData.Text = "Update MetaStock EndofDay"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(208, 6)
        '
        'TSMI_Settings
        '
        Me.TSMI_Settings.Image = CType(resources.GetObject("TSMI_Settings.Image"), System.Drawing.Image)
        Me.TSMI_Settings.Name = "TSMI_Settings"
        Me.TSMI_Settings.Size = New System.Drawing.Size(211, 22)
        Me.TSMI_Settings.Text = "MetaStock Settings"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentToolStripMenuItem, Me.ToolStripSeparator33, Me.RemoteToolStripMenuItem, Me.ToolStripSeparator34, Me.WhatsNewToolStripMenuItem, Me.AboutTickerChartToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'ContentToolStripMenuItem
        '
        Me.ContentToolStripMenuItem.Enabled = False
        Me.ContentToolStripMenuItem.Image = CType(resources.GetObject("ContentToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ContentToolStripMenuItem.Name = "ContentToolStripMenuItem"
        Me.ContentToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.ContentToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.ContentToolStripMenuItem.Text = "Online Help"
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(206, 6)
        '
        'RemoteToolStripMenuItem
        '
        Me.RemoteToolStripMenuItem.Image = My.Resources.Resources._20131021100723641_easyicon_net_48
        Me.RemoteToolStripMenuItem.Name = "RemoteToolStripMenuItem"
        Me.RemoteToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.RemoteToolStripMenuItem.Text = "Remote Access"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(206, 6)
        '
        'WhatsNewToolStripMenuItem
        '
        Me.WhatsNewToolStripMenuItem.Image = My.Resources.Resources.whats_new
        Me.WhatsNewToolStripMenuItem.Name = "WhatsNewToolStripMenuItem"
        Me.WhatsNewToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.WhatsNewToolStripMenuItem.Text = "What's New"
        '
        'AboutCalsaNorToolStripMenuItem
        '
        Me.AboutTickerChartToolStripMenuItem.Image = CType(resources.GetObject("AboutCalsaNorToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AboutTickerChartToolStripMenuItem.Name = "AboutCalsaNorToolStripMenuItem"
        Me.AboutTickerChartToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.AboutTickerChartToolStripMenuItem.Text = "About CalsaNor"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SBIUserName, Me.SBISubscriptionExpire, Me.SBIData, Me.ToolStripProgressBar1, Me.ToolStripStatusLabel2, Me.SBI_downloading, Me.SBIStatus, Me.SBIEscNote, Me.lblConnectionLog, Me.SBI_Connection, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 618)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1399, 29)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 30
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'SBIUserName
        '
        Me.SBIUserName.BackColor = System.Drawing.SystemColors.Control
        Me.SBIUserName.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.SBIUserName.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SBIUserName.Name = "SBIUserName"
        Me.SBIUserName.Size = New System.Drawing.Size(69, 24)
        Me.SBIUserName.Text = "UserName"
        Me.SBIUserName.ToolTipText = "Subscriper UserName"
        '
        'SBISubscriptionExpire
        '
        Me.SBISubscriptionExpire.BackColor = System.Drawing.SystemColors.Control
        Me.SBISubscriptionExpire.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.SBISubscriptionExpire.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SBISubscriptionExpire.Name = "SBISubscriptionExpire"
        Me.SBISubscriptionExpire.Size = New System.Drawing.Size(159, 24)
        Me.SBISubscriptionExpire.Text = "Subscribtion Expire Days"
        Me.SBISubscriptionExpire.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SBIData
        '
        Me.SBIData.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.SBIData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SBIData.Name = "SBIData"
        Me.SBIData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SBIData.Size = New System.Drawing.Size(574, 24)
        Me.SBIData.Spring = True
        Me.SBIData.Text = "Data"
        Me.SBIData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.AutoSize = False
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(285, 23)
        Me.ToolStripProgressBar1.Visible = False
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(11, 24)
        Me.ToolStripStatusLabel2.Text = " "
        '
        'SBI_downloading
        '
        Me.SBI_downloading.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SBI_downloading.Image = My.Resources.Resources.downloading
        Me.SBI_downloading.Name = "SBI_downloading"
        Me.SBI_downloading.Size = New System.Drawing.Size(16, 24)
        Me.SBI_downloading.Text = "Downloding"
        Me.SBI_downloading.Visible = False
        '
        'SBIStatus
        '
        Me.SBIStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.SBIStatus.Name = "SBIStatus"
        Me.SBIStatus.Size = New System.Drawing.Size(43, 24)
        Me.SBIStatus.Text = "Status"
        Me.SBIStatus.Visible = False
        '
        'SBIEscNote
        '
        Me.SBIEscNote.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.SBIEscNote.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SBIEscNote.Name = "SBIEscNote"
        Me.SBIEscNote.Size = New System.Drawing.Size(57, 24)
        Me.SBIEscNote.Text = "Esc Note"
        Me.SBIEscNote.Visible = False
        '
        'lblConnectionLog
        '
        Me.lblConnectionLog.AutoToolTip = True
        Me.lblConnectionLog.Name = "lblConnectionLog"
        Me.lblConnectionLog.Size = New System.Drawing.Size(89, 24)
        Me.lblConnectionLog.Text = "Connection Log"
        Me.lblConnectionLog.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SBI_Connection
        '
        Me.SBI_Connection.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SBI_Connection.Image = My.Resources.Resources.ConnectionRed
        Me.SBI_Connection.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SBI_Connection.Name = "SBI_Connection"
        Me.SBI_Connection.Size = New System.Drawing.Size(24, 24)
        Me.SBI_Connection.Text = "  "
        Me.SBI_Connection.ToolTipText = "Server Connection"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusLabel1.Image = My.Resources.Resources.network_offline
        Me.ToolStripStatusLabel1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(24, 24)
        '
        'IGDropDownList1
        '
        Me.IGDropDownList1.BackColor = System.Drawing.Color.Empty
        Me.IGDropDownList1.ForeColor = System.Drawing.Color.Empty
        Me.IGDropDownList1.SelItemBackColor = System.Drawing.Color.Empty
        Me.IGDropDownList1.SelItemForeColor = System.Drawing.Color.Empty
        '
        'frm_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Desktop
        Me.ClientSize = New System.Drawing.Size(1399, 647)
        Me.Controls.Add(Me.pnlAllArea)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frm_Main"
        Me.Opacity = 0
        Me.ShowInTaskbar = True
        Me.Text = "CalsaNor"
        dockContainer1.ResumeLayout(False)
        Me.dockIndicators.ResumeLayout(False)
        Me.dockIndicators.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.pnlChartIndicator.ResumeLayout(False)
        Me.pnlChart.ResumeLayout(False)
        Me.pnlChart.PerformLayout()
        dockContainer2.ResumeLayout(False)
        Me.dockWatchList.ResumeLayout(False)
        Me.dockWatchList.PerformLayout()
        CType(Me.IGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS_WatchList.ResumeLayout(False)
        Me.tsWatchListOperations.ResumeLayout(False)
        Me.tsWatchListOperations.PerformLayout()
        Me.dockMarketAnnouncements.ResumeLayout(False)
        CType(Me.IGridAnnouncements, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMarketAnnOptions.ResumeLayout(False)
        Me.grpMarketAnnOptions.PerformLayout()
        Me.pnlAllArea.ResumeLayout(False)
        Me.pnlAllChart.ResumeLayout(False)
        Me.pnlAllChart.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
