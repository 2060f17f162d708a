<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_WatchList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_WatchList))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.lblWatchlistName = New System.Windows.Forms.Label
        Me.txtWatchlistName = New System.Windows.Forms.TextBox
        Me.IGrid1 = New TenTec.Windows.iGridLib.iGrid
        Me.IGrid1DefaultCellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.IGrid1DefaultColHdrStyle = New TenTec.Windows.iGridLib.iGColHdrStyle(True)
        Me.IGrid1RowTextColCellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.lblCompany = New System.Windows.Forms.ToolStripLabel
        Me.txtSuggestion = New MideRo.cntrl_TextBox
        Me.TSB_Add = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TSB_AddBulk = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.TSB_AdvancedSearch = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.TSP_ClearAll = New System.Windows.Forms.ToolStripButton
        Me.GroupBox1 = New MideRo.cntl_GroupBoxEx
        CType(Me.IGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(528, 488)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(445, 488)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 5
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'lblWatchlistName
        '
        Me.lblWatchlistName.AutoSize = True
        Me.lblWatchlistName.Location = New System.Drawing.Point(15, 446)
        Me.lblWatchlistName.Name = "lblWatchlistName"
        Me.lblWatchlistName.Size = New System.Drawing.Size(85, 13)
        Me.lblWatchlistName.TabIndex = 7
        Me.lblWatchlistName.Text = "Watchlist name:"
        '
        'txtWatchlistName
        '
        Me.txtWatchlistName.Location = New System.Drawing.Point(18, 462)
        Me.txtWatchlistName.Name = "txtWatchlistName"
        Me.txtWatchlistName.Size = New System.Drawing.Size(585, 20)
        Me.txtWatchlistName.TabIndex = 12
        '
        'IGrid1
        '
        Me.IGrid1.DefaultCol.CellStyle = Me.IGrid1DefaultCellStyle
        Me.IGrid1.DefaultCol.ColHdrStyle = Me.IGrid1DefaultColHdrStyle
        Me.IGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IGrid1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.IGrid1.Header.Height = 19
        Me.IGrid1.Location = New System.Drawing.Point(3, 16)
        Me.IGrid1.Name = "IGrid1"
        Me.IGrid1.RowTextCol.CellStyle = Me.IGrid1RowTextColCellStyle
        Me.IGrid1.Size = New System.Drawing.Size(597, 404)
        Me.IGrid1.TabIndex = 11
        Me.IGrid1.TreeCol = Nothing
        Me.IGrid1.TreeLines.Color = System.Drawing.SystemColors.WindowText
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblCompany, Me.txtSuggestion, Me.TSB_Add, Me.ToolStripSeparator1, Me.TSB_AddBulk, Me.ToolStripSeparator3, Me.TSB_AdvancedSearch, Me.ToolStripSeparator2, Me.TSP_ClearAll})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStrip1.Size = New System.Drawing.Size(609, 30)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 15
        Me.ToolStrip1.Text = "tb"
        '
        'lblCompany
        '
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(62, 27)
        Me.lblCompany.Text = "Symbol : "
        '
        'txtSuggestion
        '
        Me.txtSuggestion.AutoSize = False
        Me.txtSuggestion.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic)
        Me.txtSuggestion.ForeColor = System.Drawing.Color.Gray
        Me.txtSuggestion.Name = "txtSuggestion"
        Me.txtSuggestion.Size = New System.Drawing.Size(300, 25)
        '
        'TSB_Add
        '
        Me.TSB_Add.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Add.Image = CType(resources.GetObject("TSB_Add.Image"), System.Drawing.Image)
        Me.TSB_Add.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSB_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_Add.Name = "TSB_Add"
        Me.TSB_Add.Size = New System.Drawing.Size(23, 27)
        Me.TSB_Add.Text = "Add"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 30)
        '
        'TSB_AddBulk
        '
        Me.TSB_AddBulk.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TSB_AddBulk.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_AddBulk.Name = "TSB_AddBulk"
        Me.TSB_AddBulk.Size = New System.Drawing.Size(131, 27)
        Me.TSB_AddBulk.Text = "Add Bulk Companies"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 30)
        '
        'TSB_AdvancedSearch
        '
        Me.TSB_AdvancedSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_AdvancedSearch.Image = CType(resources.GetObject("TSB_AdvancedSearch.Image"), System.Drawing.Image)
        Me.TSB_AdvancedSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_AdvancedSearch.Name = "TSB_AdvancedSearch"
        Me.TSB_AdvancedSearch.Size = New System.Drawing.Size(23, 27)
        Me.TSB_AdvancedSearch.ToolTipText = "Show Advanced Search For Securities"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 30)
        '
        'TSP_ClearAll
        '
        Me.TSP_ClearAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSP_ClearAll.Image = CType(resources.GetObject("TSP_ClearAll.Image"), System.Drawing.Image)
        Me.TSP_ClearAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSP_ClearAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSP_ClearAll.Name = "TSP_ClearAll"
        Me.TSP_ClearAll.Size = New System.Drawing.Size(23, 27)
        Me.TSP_ClearAll.Text = "Clear All Companies"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.IGrid1)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 33)
        Me.GroupBox1.Mirrored = False
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(603, 423)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Companies belongs to watchlist"
        '
        'frm_WatchList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(609, 518)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.lblWatchlistName)
        Me.Controls.Add(Me.txtWatchlistName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_WatchList"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Watchlist Properties"
        CType(Me.IGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblWatchlistName As System.Windows.Forms.Label
    Friend WithEvents txtWatchlistName As System.Windows.Forms.TextBox
    Friend WithEvents IGrid1 As TenTec.Windows.iGridLib.iGrid
    Friend WithEvents IGrid1DefaultCellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents IGrid1DefaultColHdrStyle As TenTec.Windows.iGridLib.iGColHdrStyle
    Friend WithEvents IGrid1RowTextColCellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents txtSuggestion As MideRo.cntrl_TextBox
    Friend WithEvents TSB_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_AddBulk As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As MideRo.cntl_GroupBoxEx
    Friend WithEvents TSP_ClearAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblCompany As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_AdvancedSearch As System.Windows.Forms.ToolStripButton
End Class
