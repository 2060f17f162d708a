Partial Class frm_Chart
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Chart))
        Me.lblCompanyContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_LabelCompanyName = New System.Windows.Forms.ToolStripLabel()
        Me.ColorToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LeftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CenterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mainContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_MainCompanyName = New System.Windows.Forms.ToolStripLabel()
        Me.ChartBackgroundToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SymbolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntervalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PeriodToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowVolumeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowChartValuesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataBoxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.PriceStyleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CandlestickToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenHighLowCloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HighLowCloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LineToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.TechnicalDrawingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MyTechnicalDrawingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportTechnicalDrawingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportTechnicalDrawingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveTechnicalDrawingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllCompaniesDrawingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThisCompanyDrawingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.PropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteIndicatorPanelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloseChartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SeriesContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_SeriesCompanyName = New System.Windows.Forms.ToolStripLabel()
        Me.EditPointsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.UpDownColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UseSameColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Color2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WeightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StyleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenderTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.PropertiesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.DuplicateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Y_Axis_ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_YCompanyName = New System.Windows.Forms.ToolStripLabel()
        Me.ShowHorizontalGridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.RescaleYAxisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogarithmicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SquareRootToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.YAxisPropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.X_Axis_ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_XCompanyName = New System.Windows.Forms.ToolStripLabel()
        Me.ShowVerticalGridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.XAxisPropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.picWaitingData = New System.Windows.Forms.PictureBox()
        Me.TickerChartChartControl1 = New ChartControl.TickerChartChartControl("CHART_CONTROL_PLACEHOLDER")
        Me.lblCompanyContextMenuStrip.SuspendLayout()
        Me.mainContextMenuStrip.SuspendLayout()
        Me.SeriesContextMenuStrip.SuspendLayout()
        Me.Y_Axis_ContextMenuStrip.SuspendLayout()
        Me.X_Axis_ContextMenuStrip.SuspendLayout()
        DirectCast(Me.picWaitingData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCompanyContextMenuStrip
        '
        Me.lblCompanyContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_LabelCompanyName, Me.ColorToolStripMenuItem2, Me.FontToolStripMenuItem, Me.AlignmentToolStripMenuItem})
        Me.lblCompanyContextMenuStrip.Name = "lblCompanyContextMenuStrip"
        Me.lblCompanyContextMenuStrip.Size = New System.Drawing.Size(156, 86)
        '
        'TSMI_LabelCompanyName
        '
        Me.TSMI_LabelCompanyName.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TSMI_LabelCompanyName.Name = "TSMI_LabelCompanyName"
        Me.TSMI_LabelCompanyName.Size = New System.Drawing.Size(95, 13)
        Me.TSMI_LabelCompanyName.Text = "Label company name"
        '
        'ColorToolStripMenuItem2
        '
        Me.ColorToolStripMenuItem2.Image = CType(resources.GetObject("ColorToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.ColorToolStripMenuItem2.Name = "ColorToolStripMenuItem2"
        Me.ColorToolStripMenuItem2.Size = New System.Drawing.Size(155, 22)
        Me.ColorToolStripMenuItem2.Text = "Color"
        '
        'FontToolStripMenuItem
        '
        Me.FontToolStripMenuItem.Image = CType(resources.GetObject("FontToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FontToolStripMenuItem.Name = "FontToolStripMenuItem"
        Me.FontToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.FontToolStripMenuItem.Text = "Font"
        '
        'AlignmentToolStripMenuItem
        '
        Me.AlignmentToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LeftToolStripMenuItem, Me.RightToolStripMenuItem, Me.CenterToolStripMenuItem})
        Me.AlignmentToolStripMenuItem.Image = CType(resources.GetObject("AlignmentToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AlignmentToolStripMenuItem.Name = "AlignmentToolStripMenuItem"
        Me.AlignmentToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.AlignmentToolStripMenuItem.Text = "Alignment"
        '
        'LeftToolStripMenuItem
        '
        Me.LeftToolStripMenuItem.Image = CType(resources.GetObject("LeftToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LeftToolStripMenuItem.Name = "LeftToolStripMenuItem"
        Me.LeftToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.LeftToolStripMenuItem.Text = "Left"
        '
        'RightToolStripMenuItem
        '
        Me.RightToolStripMenuItem.Image = CType(resources.GetObject("RightToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RightToolStripMenuItem.Name = "RightToolStripMenuItem"
        Me.RightToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.RightToolStripMenuItem.Text = "Right"
        '
        'CenterToolStripMenuItem
        '
        Me.CenterToolStripMenuItem.Image = CType(resources.GetObject("CenterToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CenterToolStripMenuItem.Name = "CenterToolStripMenuItem"
        Me.CenterToolStripMenuItem.Size = New System.Drawing.Size(109, 22)
        Me.CenterToolStripMenuItem.Text = "Center"
        '
        'mainContextMenuStrip
        '
        Me.mainContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_MainCompanyName, Me.ChartBackgroundToolStripMenuItem, Me.ToolStripSeparator1, Me.SymbolToolStripMenuItem, Me.IntervalToolStripMenuItem, Me.PeriodToolStripMenuItem, Me.ToolStripSeparator2, Me.ShowVolumeToolStripMenuItem, Me.ShowChartValuesToolStripMenuItem, Me.DataBoxToolStripMenuItem, Me.ToolStripSeparator37, Me.PriceStyleToolStripMenuItem, Me.ToolStripSeparator5, Me.TechnicalDrawingToolStripMenuItem, Me.MyTechnicalDrawingsToolStripMenuItem, Me.ToolStripSeparator38, Me.PropertiesToolStripMenuItem, Me.ToolStripSeparator6, Me.DeleteIndicatorPanelToolStripMenuItem, Me.ToolStripSeparator3, Me.CloseChartToolStripMenuItem})
        Me.mainContextMenuStrip.Name = "mainContextMenuStrip"
        Me.mainContextMenuStrip.Size = New System.Drawing.Size(198, 348)
        '
        'TSMI_MainCompanyName
        '
        Me.TSMI_MainCompanyName.BackColor = System.Drawing.Color.Transparent
        Me.TSMI_MainCompanyName.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TSMI_MainCompanyName.Name = "TSMI_MainCompanyName"
        Me.TSMI_MainCompanyName.Size = New System.Drawing.Size(95, 13)
        Me.TSMI_MainCompanyName.Text = "Main company name"
        '
        'ChartBackgroundToolStripMenuItem
        '
        Me.ChartBackgroundToolStripMenuItem.Image = CType(resources.GetObject("ChartBackgroundToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ChartBackgroundToolStripMenuItem.Name = "ChartBackgroundToolStripMenuItem"
        Me.ChartBackgroundToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ChartBackgroundToolStripMenuItem.Text = "Chart background color"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(194, 6)
        '
        'SymbolToolStripMenuItem
        '
        Me.SymbolToolStripMenuItem.Image = CType(resources.GetObject("SymbolToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SymbolToolStripMenuItem.Name = "SymbolToolStripMenuItem"
        Me.SymbolToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.SymbolToolStripMenuItem.Text = "Symbol"
        '
        'IntervalToolStripMenuItem
        '
        Me.IntervalToolStripMenuItem.Image = CType(resources.GetObject("IntervalToolStripMenuItem.Image"), System.Drawing.Image)
        Me.IntervalToolStripMenuItem.Name = "IntervalToolStripMenuItem"
        Me.IntervalToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.IntervalToolStripMenuItem.Text = "Interval"
        '
        'PeriodToolStripMenuItem
        '
        Me.PeriodToolStripMenuItem.Image = CType(resources.GetObject("PeriodToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PeriodToolStripMenuItem.Name = "PeriodToolStripMenuItem"
        Me.PeriodToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.PeriodToolStripMenuItem.Text = "Period"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(194, 6)
        '
        'ShowVolumeToolStripMenuItem
        '
        Me.ShowVolumeToolStripMenuItem.Image = CType(resources.GetObject("ShowVolumeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShowVolumeToolStripMenuItem.Name = "ShowVolumeToolStripMenuItem"
        Me.ShowVolumeToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ShowVolumeToolStripMenuItem.Text = "Show volume indicator"
        '
        'ShowChartValuesToolStripMenuItem
        '
        Me.ShowChartValuesToolStripMenuItem.Image = CType(resources.GetObject("ShowChartValuesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShowChartValuesToolStripMenuItem.Name = "ShowChartValuesToolStripMenuItem"
        Me.ShowChartValuesToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ShowChartValuesToolStripMenuItem.Text = "Show Chart Values"
        '
        'DataBoxToolStripMenuItem
        '
        Me.DataBoxToolStripMenuItem.Image = CType(resources.GetObject("DataBoxToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DataBoxToolStripMenuItem.Name = "DataBoxToolStripMenuItem"
        Me.DataBoxToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.DataBoxToolStripMenuItem.Text = "Data Box"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(194, 6)
        '
        'PriceStyleToolStripMenuItem
        '
        Me.PriceStyleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CandlestickToolStripMenuItem, Me.OpenHighLowCloseToolStripMenuItem, Me.HighLowCloseToolStripMenuItem, Me.LineToolStripMenuItem1})
        Me.PriceStyleToolStripMenuItem.Image = CType(resources.GetObject("PriceStyleToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PriceStyleToolStripMenuItem.Name = "PriceStyleToolStripMenuItem"
        Me.PriceStyleToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.PriceStyleToolStripMenuItem.Text = "Price style"
        '
        'CandlestickToolStripMenuItem
        '
        Me.CandlestickToolStripMenuItem.Image = CType(resources.GetObject("CandlestickToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CandlestickToolStripMenuItem.Name = "CandlestickToolStripMenuItem"
        Me.CandlestickToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.CandlestickToolStripMenuItem.Text = "Candlestick"
        '
        'OpenHighLowCloseToolStripMenuItem
        '
        Me.OpenHighLowCloseToolStripMenuItem.Image = CType(resources.GetObject("OpenHighLowCloseToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenHighLowCloseToolStripMenuItem.Name = "OpenHighLowCloseToolStripMenuItem"
        Me.OpenHighLowCloseToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.OpenHighLowCloseToolStripMenuItem.Text = "Open High Low Close"
        '
        'HighLowCloseToolStripMenuItem
        '
        Me.HighLowCloseToolStripMenuItem.Image = CType(resources.GetObject("HighLowCloseToolStripMenuItem.Image"), System.Drawing.Image)
        Me.HighLowCloseToolStripMenuItem.Name = "HighLowCloseToolStripMenuItem"
        Me.HighLowCloseToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.HighLowCloseToolStripMenuItem.Text = "High Low Close"
        '
        'LineToolStripMenuItem1
        '
        Me.LineToolStripMenuItem1.Image = CType(resources.GetObject("LineToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.LineToolStripMenuItem1.Name = "LineToolStripMenuItem1"
        Me.LineToolStripMenuItem1.Size = New System.Drawing.Size(195, 22)
        Me.LineToolStripMenuItem1.Text = "Line"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(194, 6)
        '
        'TechnicalDrawingToolStripMenuItem
        '
        Me.TechnicalDrawingToolStripMenuItem.Image = CType(resources.GetObject("TechnicalDrawingToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TechnicalDrawingToolStripMenuItem.Name = "TechnicalDrawingToolStripMenuItem"
        Me.TechnicalDrawingToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.TechnicalDrawingToolStripMenuItem.Text = "Technical drawings"
        '
        'MyTechnicalDrawingsToolStripMenuItem
        '
        Me.MyTechnicalDrawingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportTechnicalDrawingsToolStripMenuItem, Me.ExportTechnicalDrawingsToolStripMenuItem, Me.RemoveTechnicalDrawingsToolStripMenuItem})
        Me.MyTechnicalDrawingsToolStripMenuItem.Image = Global.MideRo.My.Resources.Resources.MyTechnicalDrawings
        Me.MyTechnicalDrawingsToolStripMenuItem.Name = "MyTechnicalDrawingsToolStripMenuItem"
        Me.MyTechnicalDrawingsToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.MyTechnicalDrawingsToolStripMenuItem.Text = "My technical drawings"
        '
        'ImportTechnicalDrawingsToolStripMenuItem
        '
        Me.ImportTechnicalDrawingsToolStripMenuItem.Image = Global.MideRo.My.Resources.Resources.importTechnicalDrawings
        Me.ImportTechnicalDrawingsToolStripMenuItem.Name = "ImportTechnicalDrawingsToolStripMenuItem"
        Me.ImportTechnicalDrawingsToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.ImportTechnicalDrawingsToolStripMenuItem.Text = "Import technical drawings"
        '
        'ExportTechnicalDrawingsToolStripMenuItem
        '
        Me.ExportTechnicalDrawingsToolStripMenuItem.Image = Global.MideRo.My.Resources.Resources.exportTechnicalDrawings
        Me.ExportTechnicalDrawingsToolStripMenuItem.Name = "ExportTechnicalDrawingsToolStripMenuItem"
        Me.ExportTechnicalDrawingsToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.ExportTechnicalDrawingsToolStripMenuItem.Text = "Export technical drawings"
        '
        'RemoveTechnicalDrawingsToolStripMenuItem
        '
        Me.RemoveTechnicalDrawingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllCompaniesDrawingsToolStripMenuItem, Me.ThisCompanyDrawingsToolStripMenuItem})
        Me.RemoveTechnicalDrawingsToolStripMenuItem.Image = Global.MideRo.My.Resources.Resources.deleteTechnicalDrawings
        Me.RemoveTechnicalDrawingsToolStripMenuItem.Name = "RemoveTechnicalDrawingsToolStripMenuItem"
        Me.RemoveTechnicalDrawingsToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RemoveTechnicalDrawingsToolStripMenuItem.Text = "Remove technical drawings"
        '
        'AllCompaniesDrawingsToolStripMenuItem
        '
        Me.AllCompaniesDrawingsToolStripMenuItem.Image = Global.MideRo.My.Resources.Resources.deleteAllTechnicalDrawings
        Me.AllCompaniesDrawingsToolStripMenuItem.Name = "AllCompaniesDrawingsToolStripMenuItem"
        Me.AllCompaniesDrawingsToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.AllCompaniesDrawingsToolStripMenuItem.Text = "All companies drawings"
        '
        'ThisCompanyDrawingsToolStripMenuItem
        '
        Me.ThisCompanyDrawingsToolStripMenuItem.Image = Global.MideRo.My.Resources.Resources.deleteTechnicalDrawings
        Me.ThisCompanyDrawingsToolStripMenuItem.Name = "ThisCompanyDrawingsToolStripMenuItem"
        Me.ThisCompanyDrawingsToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.ThisCompanyDrawingsToolStripMenuItem.Text = "This company drawings"
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(194, 6)
        '
        'PropertiesToolStripMenuItem
        '
        Me.PropertiesToolStripMenuItem.Image = CType(resources.GetObject("PropertiesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PropertiesToolStripMenuItem.Name = "PropertiesToolStripMenuItem"
        Me.PropertiesToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.PropertiesToolStripMenuItem.Text = "Properties"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(194, 6)
        '
        'DeleteIndicatorPanelToolStripMenuItem
        '
        Me.DeleteIndicatorPanelToolStripMenuItem.Image = CType(resources.GetObject("DeleteIndicatorPanelToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DeleteIndicatorPanelToolStripMenuItem.Name = "DeleteIndicatorPanelToolStripMenuItem"
        Me.DeleteIndicatorPanelToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.DeleteIndicatorPanelToolStripMenuItem.Text = "Delete indicator"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(194, 6)
        '
        'CloseChartToolStripMenuItem
        '
        Me.CloseChartToolStripMenuItem.Image = CType(resources.GetObject("CloseChartToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CloseChartToolStripMenuItem.Name = "CloseChartToolStripMenuItem"
        Me.CloseChartToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.CloseChartToolStripMenuItem.Text = "Close chart"
        '
        'SeriesContextMenuStrip
        '
        Me.SeriesContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_SeriesCompanyName, Me.EditPointsToolStripMenuItem, Me.ToolStripSeparator43, Me.UpDownColorToolStripMenuItem, Me.Color2ToolStripMenuItem, Me.WeightToolStripMenuItem, Me.StyleToolStripMenuItem, Me.RenderTypeToolStripMenuItem, Me.ToolStripSeparator40, Me.PropertiesToolStripMenuItem1, Me.ToolStripSeparator10, Me.DuplicateToolStripMenuItem, Me.ToolStripSeparator41, Me.DeleteToolStripMenuItem})
        Me.SeriesContextMenuStrip.Name = "SeriesContextMenuStrip"
        Me.SeriesContextMenuStrip.Size = New System.Drawing.Size(156, 242)
        '
        'TSMI_SeriesCompanyName
        '
        Me.TSMI_SeriesCompanyName.BackColor = System.Drawing.Color.Transparent
        Me.TSMI_SeriesCompanyName.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TSMI_SeriesCompanyName.Name = "TSMI_SeriesCompanyName"
        Me.TSMI_SeriesCompanyName.Size = New System.Drawing.Size(95, 13)
        Me.TSMI_SeriesCompanyName.Text = "Series company name"
        '
        'EditPointsToolStripMenuItem
        '
        Me.EditPointsToolStripMenuItem.Image = CType(resources.GetObject("EditPointsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EditPointsToolStripMenuItem.Name = "EditPointsToolStripMenuItem"
        Me.EditPointsToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.EditPointsToolStripMenuItem.Text = "Edit points"
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(152, 6)
        '
        'UpDownColorToolStripMenuItem
        '
        Me.UpDownColorToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpColorToolStripMenuItem, Me.DownColorToolStripMenuItem, Me.UseSameColorToolStripMenuItem})
        Me.UpDownColorToolStripMenuItem.Image = CType(resources.GetObject("UpDownColorToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UpDownColorToolStripMenuItem.Name = "UpDownColorToolStripMenuItem"
        Me.UpDownColorToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.UpDownColorToolStripMenuItem.Text = "Color"
        '
        'UpColorToolStripMenuItem
        '
        Me.UpColorToolStripMenuItem.Image = CType(resources.GetObject("UpColorToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UpColorToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.UpColorToolStripMenuItem.Name = "UpColorToolStripMenuItem"
        Me.UpColorToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.UpColorToolStripMenuItem.Text = "Up color"
        '
        'DownColorToolStripMenuItem
        '
        Me.DownColorToolStripMenuItem.Image = CType(resources.GetObject("DownColorToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DownColorToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DownColorToolStripMenuItem.Name = "DownColorToolStripMenuItem"
        Me.DownColorToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.DownColorToolStripMenuItem.Text = "Down color"
        '
        'UseSameColorToolStripMenuItem
        '
        Me.UseSameColorToolStripMenuItem.CheckOnClick = True
        Me.UseSameColorToolStripMenuItem.Name = "UseSameColorToolStripMenuItem"
        Me.UseSameColorToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.UseSameColorToolStripMenuItem.Text = "Ignore price changes"
        '
        'Color2ToolStripMenuItem
        '
        Me.Color2ToolStripMenuItem.Image = CType(resources.GetObject("Color2ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.Color2ToolStripMenuItem.Name = "Color2ToolStripMenuItem"
        Me.Color2ToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.Color2ToolStripMenuItem.Text = "Color 2"
        '
        'WeightToolStripMenuItem
        '
        Me.WeightToolStripMenuItem.Image = CType(resources.GetObject("WeightToolStripMenuItem.Image"), System.Drawing.Image)
        Me.WeightToolStripMenuItem.Name = "WeightToolStripMenuItem"
        Me.WeightToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.WeightToolStripMenuItem.Text = "Weight"
        '
        'StyleToolStripMenuItem
        '
        Me.StyleToolStripMenuItem.Image = CType(resources.GetObject("StyleToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StyleToolStripMenuItem.Name = "StyleToolStripMenuItem"
        Me.StyleToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.StyleToolStripMenuItem.Text = "Style"
        '
        'RenderTypeToolStripMenuItem
        '
        Me.RenderTypeToolStripMenuItem.Image = CType(resources.GetObject("RenderTypeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RenderTypeToolStripMenuItem.Name = "RenderTypeToolStripMenuItem"
        Me.RenderTypeToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.RenderTypeToolStripMenuItem.Text = "Render Type"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(152, 6)
        '
        'PropertiesToolStripMenuItem1
        '
        Me.PropertiesToolStripMenuItem1.Image = CType(resources.GetObject("PropertiesToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.PropertiesToolStripMenuItem1.Name = "PropertiesToolStripMenuItem1"
        Me.PropertiesToolStripMenuItem1.Size = New System.Drawing.Size(155, 22)
        Me.PropertiesToolStripMenuItem1.Text = "Properties"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(152, 6)
        '
        'DuplicateToolStripMenuItem
        '
        Me.DuplicateToolStripMenuItem.Image = CType(resources.GetObject("DuplicateToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DuplicateToolStripMenuItem.Name = "DuplicateToolStripMenuItem"
        Me.DuplicateToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.DuplicateToolStripMenuItem.Text = "Duplicate"
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(152, 6)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Image = CType(resources.GetObject("DeleteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'Y_Axis_ContextMenuStrip
        '
        Me.Y_Axis_ContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_YCompanyName, Me.ShowHorizontalGridToolStripMenuItem, Me.ToolStripSeparator11, Me.RescaleYAxisToolStripMenuItem, Me.ScaleToolStripMenuItem, Me.ToolStripSeparator19, Me.YAxisPropertiesToolStripMenuItem})
        Me.Y_Axis_ContextMenuStrip.Name = "Y_Axis_ContextMenuStrip"
        Me.Y_Axis_ContextMenuStrip.Size = New System.Drawing.Size(187, 120)
        '
        'TSMI_YCompanyName
        '
        Me.TSMI_YCompanyName.BackColor = System.Drawing.Color.Transparent
        Me.TSMI_YCompanyName.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TSMI_YCompanyName.Name = "TSMI_YCompanyName"
        Me.TSMI_YCompanyName.Size = New System.Drawing.Size(95, 13)
        Me.TSMI_YCompanyName.Text = "Y-Company name"
        '
        'ShowHorizontalGridToolStripMenuItem
        '
        Me.ShowHorizontalGridToolStripMenuItem.Image = CType(resources.GetObject("ShowHorizontalGridToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShowHorizontalGridToolStripMenuItem.Name = "ShowHorizontalGridToolStripMenuItem"
        Me.ShowHorizontalGridToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ShowHorizontalGridToolStripMenuItem.Text = "Show horizontal grid"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(183, 6)
        '
        'RescaleYAxisToolStripMenuItem
        '
        Me.RescaleYAxisToolStripMenuItem.Image = CType(resources.GetObject("RescaleYAxisToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RescaleYAxisToolStripMenuItem.Name = "RescaleYAxisToolStripMenuItem"
        Me.RescaleYAxisToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.RescaleYAxisToolStripMenuItem.Text = "Rescale y axis automatically"
        '
        'ScaleToolStripMenuItem
        '
        Me.ScaleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LinearToolStripMenuItem, Me.LogarithmicToolStripMenuItem, Me.SquareRootToolStripMenuItem})
        Me.ScaleToolStripMenuItem.Image = CType(resources.GetObject("ScaleToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ScaleToolStripMenuItem.Name = "ScaleToolStripMenuItem"
        Me.ScaleToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ScaleToolStripMenuItem.Text = "Scale"
        '
        'LinearToolStripMenuItem
        '
        Me.LinearToolStripMenuItem.Image = CType(resources.GetObject("LinearToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LinearToolStripMenuItem.Name = "LinearToolStripMenuItem"
        Me.LinearToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.LinearToolStripMenuItem.Text = "Linear"
        '
        'LogarithmicToolStripMenuItem
        '
        Me.LogarithmicToolStripMenuItem.Image = CType(resources.GetObject("LogarithmicToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LogarithmicToolStripMenuItem.Name = "LogarithmicToolStripMenuItem"
        Me.LogarithmicToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.LogarithmicToolStripMenuItem.Text = "Logarithmic"
        '
        'SquareRootToolStripMenuItem
        '
        Me.SquareRootToolStripMenuItem.Image = CType(resources.GetObject("SquareRootToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SquareRootToolStripMenuItem.Name = "SquareRootToolStripMenuItem"
        Me.SquareRootToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.SquareRootToolStripMenuItem.Text = "Square Root"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(183, 6)
        '
        'YAxisPropertiesToolStripMenuItem
        '
        Me.YAxisPropertiesToolStripMenuItem.Image = CType(resources.GetObject("YAxisPropertiesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.YAxisPropertiesToolStripMenuItem.Name = "YAxisPropertiesToolStripMenuItem"
        Me.YAxisPropertiesToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.YAxisPropertiesToolStripMenuItem.Text = "Properties"
        '
        'X_Axis_ContextMenuStrip
        '
        Me.X_Axis_ContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_XCompanyName, Me.ShowVerticalGridToolStripMenuItem, Me.ToolStripSeparator20, Me.XAxisPropertiesToolStripMenuItem})
        Me.X_Axis_ContextMenuStrip.Name = "X_Axis_ContextMenuStrip"
        Me.X_Axis_ContextMenuStrip.Size = New System.Drawing.Size(171, 70)
        '
        'TSMI_XCompanyName
        '
        Me.TSMI_XCompanyName.BackColor = System.Drawing.Color.Transparent
        Me.TSMI_XCompanyName.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TSMI_XCompanyName.Name = "TSMI_XCompanyName"
        Me.TSMI_XCompanyName.Size = New System.Drawing.Size(95, 13)
        Me.TSMI_XCompanyName.Text = "X-Company name"
        '
        'ShowVerticalGridToolStripMenuItem
        '
        Me.ShowVerticalGridToolStripMenuItem.Image = CType(resources.GetObject("ShowVerticalGridToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShowVerticalGridToolStripMenuItem.Name = "ShowVerticalGridToolStripMenuItem"
        Me.ShowVerticalGridToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ShowVerticalGridToolStripMenuItem.Text = "Show vertical grid"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(167, 6)
        '
        'XAxisPropertiesToolStripMenuItem
        '
        Me.XAxisPropertiesToolStripMenuItem.Image = CType(resources.GetObject("XAxisPropertiesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.XAxisPropertiesToolStripMenuItem.Name = "XAxisPropertiesToolStripMenuItem"
        Me.XAxisPropertiesToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.XAxisPropertiesToolStripMenuItem.Text = "Properties"
        '
        'picWaitingData
        '
        Me.picWaitingData.BackColor = System.Drawing.Color.Transparent
        Me.picWaitingData.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picWaitingData.Image = Global.MideRo.My.Resources.Resources.ajax_loader2
        Me.picWaitingData.Location = New System.Drawing.Point(257, 186)
        Me.picWaitingData.Name = "picWaitingData"
        Me.picWaitingData.Padding = New System.Windows.Forms.Padding(0, 20, 0, 0)
        Me.picWaitingData.Size = New System.Drawing.Size(220, 39)
        Me.picWaitingData.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picWaitingData.TabIndex = 34
        Me.picWaitingData.TabStop = False
        Me.picWaitingData.Visible = False
        Me.picWaitingData.WaitOnLoad = True
        '
        'TickerChartChartControl1
        '
        Me.TickerChartChartControl1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TickerChartChartControl1.Chart_CrossHair = False
        Me.TickerChartChartControl1.ContextMenuStrip = Me.mainContextMenuStrip
        Me.TickerChartChartControl1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TickerChartChartControl1.DataSourceManager = Nothing
        Me.TickerChartChartControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TickerChartChartControl1.Location = New System.Drawing.Point(0, 0)
        Me.TickerChartChartControl1.MinimumSize = New System.Drawing.Size(100, 100)
        Me.TickerChartChartControl1.Name = "TickerChartChartControl1"
        Me.TickerChartChartControl1.OnChartDefaultCursor = Nothing
        Me.TickerChartChartControl1.RemoveOnClick = False
        Me.TickerChartChartControl1.ShowOverlayVolume = False
        Me.TickerChartChartControl1.Size = New System.Drawing.Size(746, 448)
        Me.TickerChartChartControl1.TabIndex = 35
        Me.TickerChartChartControl1.TechnicalDrawing_LockDrawing = False
        '
        'frm_Chart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(746, 448)
        Me.Controls.Add(Me.picWaitingData)
        Me.Controls.Add(Me.TickerChartChartControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_Chart"
        Me.Text = "frm_Chart"
        Me.lblCompanyContextMenuStrip.ResumeLayout(False)
        Me.mainContextMenuStrip.ResumeLayout(False)
        Me.SeriesContextMenuStrip.ResumeLayout(False)
        Me.Y_Axis_ContextMenuStrip.ResumeLayout(False)
        Me.X_Axis_ContextMenuStrip.ResumeLayout(False)
        DirectCast(Me.picWaitingData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
