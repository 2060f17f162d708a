<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_DataBox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim iGColPattern1 As TenTec.Windows.iGridLib.iGColPattern = New TenTec.Windows.iGridLib.iGColPattern()
        Dim iGColPattern2 As TenTec.Windows.iGridLib.iGColPattern = New TenTec.Windows.iGridLib.iGColPattern()
        Dim iGColPattern3 As TenTec.Windows.iGridLib.iGColPattern = New TenTec.Windows.iGridLib.iGColPattern()
        Dim iGColPattern4 As TenTec.Windows.iGridLib.iGColPattern = New TenTec.Windows.iGridLib.iGColPattern()
        Dim iGColPattern5 As TenTec.Windows.iGridLib.iGColPattern = New TenTec.Windows.iGridLib.iGColPattern()
        Dim iGColPattern6 As TenTec.Windows.iGridLib.iGColPattern = New TenTec.Windows.iGridLib.iGColPattern()
        Me.IGrid1Col0CellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.IGrid1Col0ColHdrStyle = New TenTec.Windows.iGridLib.iGColHdrStyle(True)
        Me.IGrid1Col1CellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.IGrid1Col1ColHdrStyle = New TenTec.Windows.iGridLib.iGColHdrStyle(True)
        Me.IGrid1Col2CellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.IGrid1Col2ColHdrStyle = New TenTec.Windows.iGridLib.iGColHdrStyle(True)
        Me.IGrid1Col3CellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.IGrid1Col3ColHdrStyle = New TenTec.Windows.iGridLib.iGColHdrStyle(True)
        Me.IGrid1Col4CellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.IGrid1Col4ColHdrStyle = New TenTec.Windows.iGridLib.iGColHdrStyle(True)
        Me.IGrid1Col5CellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.IGrid1Col5ColHdrStyle = New TenTec.Windows.iGridLib.iGColHdrStyle(True)
        Me.IGrid1 = New TenTec.Windows.iGridLib.iGrid()
        Me.IGrid1DefaultCellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.IGrid1DefaultColHdrStyle = New TenTec.Windows.iGridLib.iGColHdrStyle(True)
        Me.IGrid1RowTextColCellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        CType(Me.IGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'IGrid1Col0CellStyle
        '
        Me.IGrid1Col0CellStyle.ReadOnly = TenTec.Windows.iGridLib.iGBool.[False]
        '
        'IGrid1
        '
        Me.IGrid1.BackColorEvenRows = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        iGColPattern1.AllowGrouping = False
        iGColPattern1.AllowMoving = False
        iGColPattern1.CellStyle = Me.IGrid1Col0CellStyle
        iGColPattern1.ColHdrStyle = Me.IGrid1Col0ColHdrStyle
        iGColPattern1.SortOrder = TenTec.Windows.iGridLib.iGSortOrder.Descending
        iGColPattern1.SortType = TenTec.Windows.iGridLib.iGSortType.Custom
        iGColPattern1.Text = "Ticker"
        iGColPattern1.Width = 80
        iGColPattern2.CellStyle = Me.IGrid1Col1CellStyle
        iGColPattern2.ColHdrStyle = Me.IGrid1Col1ColHdrStyle
        iGColPattern2.SortOrder = TenTec.Windows.iGridLib.iGSortOrder.None
        iGColPattern2.Text = "Open"
        iGColPattern2.Width = 80
        iGColPattern3.CellStyle = Me.IGrid1Col2CellStyle
        iGColPattern3.ColHdrStyle = Me.IGrid1Col2ColHdrStyle
        iGColPattern3.SortOrder = TenTec.Windows.iGridLib.iGSortOrder.None
        iGColPattern3.Text = "High"
        iGColPattern3.Width = 80
        iGColPattern4.CellStyle = Me.IGrid1Col3CellStyle
        iGColPattern4.ColHdrStyle = Me.IGrid1Col3ColHdrStyle
        iGColPattern4.SortOrder = TenTec.Windows.iGridLib.iGSortOrder.None
        iGColPattern4.Text = "Low"
        iGColPattern4.Width = 80
        iGColPattern5.CellStyle = Me.IGrid1Col4CellStyle
        iGColPattern5.ColHdrStyle = Me.IGrid1Col4ColHdrStyle
        iGColPattern5.SortOrder = TenTec.Windows.iGridLib.iGSortOrder.None
        iGColPattern5.Text = "Close"
        iGColPattern5.Width = 80
        iGColPattern6.CellStyle = Me.IGrid1Col5CellStyle
        iGColPattern6.ColHdrStyle = Me.IGrid1Col5ColHdrStyle
        iGColPattern6.SortOrder = TenTec.Windows.iGridLib.iGSortOrder.None
        iGColPattern6.Text = "Volume"
        iGColPattern6.Width = 80
        Me.IGrid1.Cols.AddRange(New TenTec.Windows.iGridLib.iGColPattern() {iGColPattern1, iGColPattern2, iGColPattern3, iGColPattern4, iGColPattern5, iGColPattern6})
        Me.IGrid1.DefaultCol.CellStyle = Me.IGrid1DefaultCellStyle
        Me.IGrid1.DefaultCol.ColHdrStyle = Me.IGrid1DefaultColHdrStyle
        Me.IGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IGrid1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.IGrid1.GridLines.ExtendMode = TenTec.Windows.iGridLib.iGGridLinesMode.Both
        Me.IGrid1.Header.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.IGrid1.Header.Height = 19
        Me.IGrid1.Location = New System.Drawing.Point(0, 0)
        Me.IGrid1.Name = "IGrid1"
        Me.IGrid1.ReadOnly = True
        Me.IGrid1.RowMode = True
        Me.IGrid1.RowTextCol.CellStyle = Me.IGrid1RowTextColCellStyle
        Me.IGrid1.Size = New System.Drawing.Size(486, 290)
        Me.IGrid1.TabIndex = 1
        Me.IGrid1.TreeCol = Nothing
        Me.IGrid1.TreeLines.Color = System.Drawing.SystemColors.WindowText
        '
        'frm_DataBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(486, 290)
        Me.Controls.Add(Me.IGrid1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_DataBox"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DataBox"
        CType(Me.IGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents IGrid1 As TenTec.Windows.iGridLib.iGrid
    Friend WithEvents IGrid1DefaultCellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents IGrid1DefaultColHdrStyle As TenTec.Windows.iGridLib.iGColHdrStyle
    Friend WithEvents IGrid1RowTextColCellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents IGrid1Col0CellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents IGrid1Col0ColHdrStyle As TenTec.Windows.iGridLib.iGColHdrStyle
    Friend WithEvents IGrid1Col1CellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents IGrid1Col1ColHdrStyle As TenTec.Windows.iGridLib.iGColHdrStyle
    Friend WithEvents IGrid1Col2CellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents IGrid1Col2ColHdrStyle As TenTec.Windows.iGridLib.iGColHdrStyle
    Friend WithEvents IGrid1Col3CellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents IGrid1Col3ColHdrStyle As TenTec.Windows.iGridLib.iGColHdrStyle
    Friend WithEvents IGrid1Col4CellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents IGrid1Col4ColHdrStyle As TenTec.Windows.iGridLib.iGColHdrStyle
    Friend WithEvents IGrid1Col5CellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents IGrid1Col5ColHdrStyle As TenTec.Windows.iGridLib.iGColHdrStyle
End Class
