<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_WatchList_AdvancedSearch
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblMarket = New System.Windows.Forms.Label()
        Me.lblSector = New System.Windows.Forms.Label()
        Me.cmboMarket = New System.Windows.Forms.ComboBox()
        Me.cmboSector = New System.Windows.Forms.ComboBox()
        Me.chkSearchIndices = New System.Windows.Forms.CheckBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.grpSearchResult = New MideRo.cntl_GroupBoxEx()
        Me.grpAvailableCompanies = New MideRo.cntl_GroupBoxEx()
        Me.IGridAvailableCompanies = New TenTec.Windows.iGridLib.iGrid()
        Me.IGrid2DefaultCellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.IGrid2DefaultColHdrStyle = New TenTec.Windows.iGridLib.iGColHdrStyle(True)
        Me.IGrid2RowTextColCellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.grpSelectedCompanies = New MideRo.cntl_GroupBoxEx()
        Me.IGridSelectedCompanies = New TenTec.Windows.iGridLib.iGrid()
        Me.btnAddOne = New System.Windows.Forms.Button()
        Me.btnAddAll = New System.Windows.Forms.Button()
        Me.btnRemoveOne = New System.Windows.Forms.Button()
        Me.btnRemoveAll = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpSearch = New MideRo.cntl_GroupBoxEx()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.txtCompanyName = New System.Windows.Forms.TextBox()
        Me.grpSearchResult.SuspendLayout()
        Me.grpAvailableCompanies.SuspendLayout()
        CType(Me.IGridAvailableCompanies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSelectedCompanies.SuspendLayout()
        CType(Me.IGridSelectedCompanies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSearch.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblMarket
        '
        Me.lblMarket.AutoSize = True
        Me.lblMarket.Location = New System.Drawing.Point(17, 45)
        Me.lblMarket.Name = "lblMarket"
        Me.lblMarket.Size = New System.Drawing.Size(44, 13)
        Me.lblMarket.TabIndex = 0
        Me.lblMarket.Text = "Market"
        '
        'lblSector
        '
        Me.lblSector.AutoSize = True
        Me.lblSector.Location = New System.Drawing.Point(15, 72)
        Me.lblSector.Name = "lblSector"
        Me.lblSector.Size = New System.Drawing.Size(42, 13)
        Me.lblSector.TabIndex = 1
        Me.lblSector.Text = "Sector"
        '
        'cmboMarket
        '
        Me.cmboMarket.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboMarket.FormattingEnabled = True
        Me.cmboMarket.Location = New System.Drawing.Point(80, 42)
        Me.cmboMarket.Name = "cmboMarket"
        Me.cmboMarket.Size = New System.Drawing.Size(190, 21)
        Me.cmboMarket.TabIndex = 2
        '
        'cmboSector
        '
        Me.cmboSector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboSector.FormattingEnabled = True
        Me.cmboSector.Location = New System.Drawing.Point(80, 69)
        Me.cmboSector.Name = "cmboSector"
        Me.cmboSector.Size = New System.Drawing.Size(190, 21)
        Me.cmboSector.TabIndex = 3
        '
        'chkSearchIndices
        '
        Me.chkSearchIndices.AutoSize = True
        Me.chkSearchIndices.Location = New System.Drawing.Point(80, 96)
        Me.chkSearchIndices.Name = "chkSearchIndices"
        Me.chkSearchIndices.Size = New System.Drawing.Size(138, 17)
        Me.chkSearchIndices.TabIndex = 4
        Me.chkSearchIndices.Text = "Search only in indices"
        Me.chkSearchIndices.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(79, 128)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(114, 23)
        Me.btnSearch.TabIndex = 5
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'grpSearchResult
        '
        Me.grpSearchResult.Controls.Add(Me.grpSearch)
        Me.grpSearchResult.Controls.Add(Me.grpAvailableCompanies)
        Me.grpSearchResult.Controls.Add(Me.btnAddOne)
        Me.grpSearchResult.Controls.Add(Me.btnAddAll)
        Me.grpSearchResult.Controls.Add(Me.btnRemoveAll)
        Me.grpSearchResult.Controls.Add(Me.btnRemoveOne)
        Me.grpSearchResult.Location = New System.Drawing.Point(12, 12)
        Me.grpSearchResult.Name = "grpSearchResult"
        Me.grpSearchResult.Size = New System.Drawing.Size(362, 486)
        Me.grpSearchResult.TabIndex = 6
        Me.grpSearchResult.TabStop = False
        '
        'grpAvailableCompanies
        '
        Me.grpAvailableCompanies.Controls.Add(Me.IGridAvailableCompanies)
        Me.grpAvailableCompanies.Location = New System.Drawing.Point(6, 178)
        Me.grpAvailableCompanies.Name = "grpAvailableCompanies"
        Me.grpAvailableCompanies.Size = New System.Drawing.Size(270, 300)
        Me.grpAvailableCompanies.TabIndex = 7
        Me.grpAvailableCompanies.TabStop = False
        Me.grpAvailableCompanies.Text = "Available Companies"
        '
        'IGridAvailableCompanies
        '
        Me.IGridAvailableCompanies.DefaultCol.CellStyle = Me.IGrid2DefaultCellStyle
        Me.IGridAvailableCompanies.DefaultCol.ColHdrStyle = Me.IGrid2DefaultColHdrStyle
        Me.IGridAvailableCompanies.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IGridAvailableCompanies.ForeColor = System.Drawing.SystemColors.WindowText
        Me.IGridAvailableCompanies.Header.Height = 19
        Me.IGridAvailableCompanies.Location = New System.Drawing.Point(3, 16)
        Me.IGridAvailableCompanies.Name = "IGridAvailableCompanies"
        Me.IGridAvailableCompanies.RowTextCol.CellStyle = Me.IGrid2RowTextColCellStyle
        Me.IGridAvailableCompanies.Size = New System.Drawing.Size(264, 281)
        Me.IGridAvailableCompanies.TabIndex = 0
        Me.IGridAvailableCompanies.TreeCol = Nothing
        Me.IGridAvailableCompanies.TreeLines.Color = System.Drawing.SystemColors.WindowText
        '
        'grpSelectedCompanies
        '
        Me.grpSelectedCompanies.Controls.Add(Me.IGridSelectedCompanies)
        Me.grpSelectedCompanies.Location = New System.Drawing.Point(380, 12)
        Me.grpSelectedCompanies.Name = "grpSelectedCompanies"
        Me.grpSelectedCompanies.Size = New System.Drawing.Size(270, 486)
        Me.grpSelectedCompanies.TabIndex = 6
        Me.grpSelectedCompanies.TabStop = False
        Me.grpSelectedCompanies.Text = "Selected Companies"
        '
        'IGridSelectedCompanies
        '
        Me.IGridSelectedCompanies.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IGridSelectedCompanies.ForeColor = System.Drawing.SystemColors.WindowText
        Me.IGridSelectedCompanies.Header.Height = 19
        Me.IGridSelectedCompanies.Location = New System.Drawing.Point(3, 16)
        Me.IGridSelectedCompanies.Name = "IGridSelectedCompanies"
        Me.IGridSelectedCompanies.Size = New System.Drawing.Size(264, 467)
        Me.IGridSelectedCompanies.TabIndex = 0
        Me.IGridSelectedCompanies.TreeCol = Nothing
        Me.IGridSelectedCompanies.TreeLines.Color = System.Drawing.SystemColors.WindowText
        '
        'btnAddOne
        '
        Me.btnAddOne.Location = New System.Drawing.Point(282, 221)
        Me.btnAddOne.Name = "btnAddOne"
        Me.btnAddOne.Size = New System.Drawing.Size(75, 23)
        Me.btnAddOne.TabIndex = 5
        Me.btnAddOne.Text = ">"
        Me.ToolTip1.SetToolTip(Me.btnAddOne, "Add selected row")
        Me.btnAddOne.UseVisualStyleBackColor = True
        '
        'btnAddAll
        '
        Me.btnAddAll.Location = New System.Drawing.Point(282, 253)
        Me.btnAddAll.Name = "btnAddAll"
        Me.btnAddAll.Size = New System.Drawing.Size(75, 23)
        Me.btnAddAll.TabIndex = 4
        Me.btnAddAll.Text = ">>"
        Me.ToolTip1.SetToolTip(Me.btnAddAll, "Add all rows")
        Me.btnAddAll.UseVisualStyleBackColor = True
        '
        'btnRemoveOne
        '
        Me.btnRemoveOne.Location = New System.Drawing.Point(282, 282)
        Me.btnRemoveOne.Name = "btnRemoveOne"
        Me.btnRemoveOne.Size = New System.Drawing.Size(75, 23)
        Me.btnRemoveOne.TabIndex = 3
        Me.btnRemoveOne.Text = "<"
        Me.ToolTip1.SetToolTip(Me.btnRemoveOne, "Remove selected row")
        Me.btnRemoveOne.UseVisualStyleBackColor = True
        '
        'btnRemoveAll
        '
        Me.btnRemoveAll.Location = New System.Drawing.Point(282, 311)
        Me.btnRemoveAll.Name = "btnRemoveAll"
        Me.btnRemoveAll.Size = New System.Drawing.Size(75, 23)
        Me.btnRemoveAll.TabIndex = 2
        Me.btnRemoveAll.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.btnRemoveAll, "Remove all rows")
        Me.btnRemoveAll.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(494, 504)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(575, 504)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'grpSearch
        '
        Me.grpSearch.Controls.Add(Me.txtCompanyName)
        Me.grpSearch.Controls.Add(Me.lblCompany)
        Me.grpSearch.Controls.Add(Me.cmboSector)
        Me.grpSearch.Controls.Add(Me.lblMarket)
        Me.grpSearch.Controls.Add(Me.lblSector)
        Me.grpSearch.Controls.Add(Me.cmboMarket)
        Me.grpSearch.Controls.Add(Me.btnSearch)
        Me.grpSearch.Controls.Add(Me.chkSearchIndices)
        Me.grpSearch.Location = New System.Drawing.Point(6, 10)
        Me.grpSearch.Name = "grpSearch"
        Me.grpSearch.Size = New System.Drawing.Size(351, 162)
        Me.grpSearch.TabIndex = 8
        Me.grpSearch.TabStop = False
        Me.grpSearch.Text = "Search"
        '
        'lblCompany
        '
        Me.lblCompany.AutoSize = True
        Me.lblCompany.Location = New System.Drawing.Point(15, 19)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(56, 13)
        Me.lblCompany.TabIndex = 6
        Me.lblCompany.Text = "Company"
        '
        'txtCompanyName
        '
        Me.txtCompanyName.Location = New System.Drawing.Point(79, 16)
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Size = New System.Drawing.Size(191, 20)
        Me.txtCompanyName.TabIndex = 7
        '
        'frm_WatchList_AdvancedSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(659, 533)
        Me.Controls.Add(Me.grpSelectedCompanies)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpSearchResult)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frm_WatchList_AdvancedSearch"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Advanced Search"
        Me.grpSearchResult.ResumeLayout(False)
        Me.grpAvailableCompanies.ResumeLayout(False)
        CType(Me.IGridAvailableCompanies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSelectedCompanies.ResumeLayout(False)
        CType(Me.IGridSelectedCompanies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSearch.ResumeLayout(False)
        Me.grpSearch.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMarket As System.Windows.Forms.Label
    Friend WithEvents lblSector As System.Windows.Forms.Label
    Friend WithEvents cmboMarket As System.Windows.Forms.ComboBox
    Friend WithEvents cmboSector As System.Windows.Forms.ComboBox
    Friend WithEvents chkSearchIndices As System.Windows.Forms.CheckBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents grpSearchResult As MideRo.cntl_GroupBoxEx
    Friend WithEvents btnAddOne As System.Windows.Forms.Button
    Friend WithEvents btnAddAll As System.Windows.Forms.Button
    Friend WithEvents btnRemoveOne As System.Windows.Forms.Button
    Friend WithEvents btnRemoveAll As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpSearch As MideRo.cntl_GroupBoxEx
    Friend WithEvents grpAvailableCompanies As MideRo.cntl_GroupBoxEx
    Friend WithEvents grpSelectedCompanies As MideRo.cntl_GroupBoxEx
    Friend WithEvents IGridAvailableCompanies As TenTec.Windows.iGridLib.iGrid
    Friend WithEvents IGrid2DefaultCellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents IGrid2DefaultColHdrStyle As TenTec.Windows.iGridLib.iGColHdrStyle
    Friend WithEvents IGrid2RowTextColCellStyle As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents IGridSelectedCompanies As TenTec.Windows.iGridLib.iGrid
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents lblCompany As System.Windows.Forms.Label
End Class
