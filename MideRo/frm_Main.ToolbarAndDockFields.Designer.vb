Partial Class frm_Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents ExponentialMAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSB_CrossHair As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_Zoom As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_ZoomReset As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_ZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_ZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents dockIndicators As TD.SandDock.DockableWindow
    Friend WithEvents ToolStrip6 As System.Windows.Forms.ToolStrip
    Friend WithEvents toolStripIndicators As System.Windows.Forms.MenuStrip
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dockWatchList As TD.SandDock.DockableWindow
    Friend WithEvents cmboMarkets As System.Windows.Forms.ComboBox
    Friend WithEvents tsWatchListOperations As System.Windows.Forms.ToolStrip
    Friend WithEvents TSB_NewWatchList As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_RenameSelectedWatchList As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_DeleteSelectedWatchList As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_AddCompanyToWatchList As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_RemoveCompanyFromWatchList As System.Windows.Forms.ToolStripButton
    Friend WithEvents dockManagerWatchList As TD.SandDock.SandDockManager
    Friend WithEvents pnlAllArea As System.Windows.Forms.Panel
    Friend WithEvents ExponentialMAToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExponentialMAToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExponentialMAToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExponentialMAToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExponentialMAToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomExponentialMAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSP_Volume As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlChart As System.Windows.Forms.Panel
    Friend WithEvents pnlAllChart As System.Windows.Forms.Panel
    Friend WithEvents pnlChartIndicator As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PriceStyleToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents CandlestickToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenHighLowCloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HighLowCloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_ChartValues As System.Windows.Forms.ToolStripButton
End Class
