Partial Class frm_Chart
    Inherits System.Windows.Forms.Form

    Friend WithEvents mainContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DataBoxToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TechnicalDrawingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PriceStyleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteIndicatorPanelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LineToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HighLowCloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenHighLowCloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CandlestickToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblCompanyContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ColorToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlignmentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LeftToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RightToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CenterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents SeriesContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UpDownColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WeightToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StyleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenderTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PropertiesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator41 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DuplicateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Y_Axis_ContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents X_Axis_ContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowHorizontalGridToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LinearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogarithmicToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SquareRootToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
End Class
