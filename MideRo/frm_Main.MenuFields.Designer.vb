Partial Class frm_Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents dockManagerIndicator As TD.SandDock.SandDockManager
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WatchListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChartTemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataBankToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_AdjustData As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSL_Period As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cmboPeriods As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSL_Interval As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cmboIntervals As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_DataBox As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_UpdateViaInternet As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSP_AddIndicator As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSB_Comparision As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents CompareWithSectorIndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompareWithGeneralIndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveChartAsPictureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintChartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WatchListToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SwitchLanguageToArabicToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewWatchListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameWatchListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteSelectedWatchListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddCompanyToWatchListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveCompanyToWatchListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents TSMI_UpdateDataViaInternet As System.Windows.Forms.ToolStripMenuItem
End Class
