Partial Class frm_Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataBoxToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChartDockManager1 As TD.SandDock.SandDockManager
    Friend WithEvents OpenChartTemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveChartTemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveChartTemplateAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RecentChartTemplatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_ChartTemplateLastLoaded1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_ChartTemplateLastLoaded2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_ChartTemplateLastLoaded3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_ChartTemplateLastLoaded4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_ChartTemplateLastLoaded5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dockMarketAnnouncements As TD.SandDock.DockableWindow
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MarketAnnouncementsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddMarketToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents SBIUserName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SBISubscriptionExpire As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SBIData As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents SBIEscNote As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SBIStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblConstDays As System.Windows.Forms.Label
    Friend WithEvents grpMarketAnnOptions As cntl_GroupBoxEx
    Friend WithEvents lblAnnDays As System.Windows.Forms.Label
    Friend WithEvents txtMarketAnnLastDays As System.Windows.Forms.TextBox
    Friend WithEvents rdoMarketAnnShowSelectedCompany As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMarketAnnShowLast As System.Windows.Forms.RadioButton
    Friend WithEvents chkShowAllLanguages As System.Windows.Forms.CheckBox
    Friend WithEvents IGridAnnouncements As TenTec.Windows.iGridLib.iGrid
    Friend WithEvents IGrid2DefaultCellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents IGrid2DefaultColHdrStyle As TenTec.Windows.iGridLib.iGColHdrStyle
    Friend WithEvents IGrid1 As TenTec.Windows.iGridLib.iGrid
    Friend WithEvents IGrid1DefaultCellStyle1 As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents IGrid1DefaultColHdrStyle1 As TenTec.Windows.iGridLib.iGColHdrStyle
    Friend WithEvents IGDropDownList1 As TenTec.Windows.iGridLib.iGDropDownList
    Friend WithEvents tspGo As System.Windows.Forms.ToolStripButton

End Class
