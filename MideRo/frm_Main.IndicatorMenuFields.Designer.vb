Partial Class frm_Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents TSMI_ImportDataFromFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_EnterPinNumber As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_ProcessActivationCode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_RegisterOnline As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_UpdateMetaStockData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Settings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutTickerChartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents MACDMovingAveragesDivergenceConvergenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SARStopAndReverseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RSIRelativeStringthIndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MFIMoneyFlowToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BBBollingerBandsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ENVEnvelopsTradingBandsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VOLVolumeViewToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator36 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents technicalDrawing_ImageList As System.Windows.Forms.ImageList
    Friend WithEvents ChartValuesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OtherIndicatorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_MovingAverages As ToolStripDropDownButton
    Friend WithEvents PeriodsSimpleMAToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PeriodsSimpleMAToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents PeriodsSimpleMAToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents PeriodsSimpleMAToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents PeriodsSimpleMAToolStripMenuItem4 As ToolStripMenuItem
    Friend WithEvents PeriodsSimpleMAToolStripMenuItem5 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents SimpleMAToolStripMenuItem As ToolStripMenuItem
End Class
