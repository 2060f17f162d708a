<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Search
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
        Me.chSector = New System.Windows.Forms.ColumnHeader
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.lstvCompanies = New System.Windows.Forms.ListView
        Me.chTicker = New System.Windows.Forms.ColumnHeader
        Me.chName = New System.Windows.Forms.ColumnHeader
        Me.chCompanyID = New System.Windows.Forms.ColumnHeader
        Me.txtCompanyName = New System.Windows.Forms.TextBox
        Me.lblSector = New System.Windows.Forms.Label
        Me.lblMarket = New System.Windows.Forms.Label
        Me.lblCompanyName = New System.Windows.Forms.Label
        Me.btnSearch = New System.Windows.Forms.Button
        Me.chkSearchIndicesOnly = New System.Windows.Forms.CheckBox
        Me.cmboCategory = New System.Windows.Forms.ComboBox
        Me.cmboMarket = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'chSector
        '
        Me.chSector.Text = "Sector"
        Me.chSector.Width = 113
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(314, 271)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(229, 271)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(79, 23)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lstvCompanies
        '
        Me.lstvCompanies.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstvCompanies.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstvCompanies.BackColor = System.Drawing.SystemColors.Window
        Me.lstvCompanies.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chTicker, Me.chName, Me.chSector, Me.chCompanyID})
        Me.lstvCompanies.FullRowSelect = True
        Me.lstvCompanies.GridLines = True
        Me.lstvCompanies.HideSelection = False
        Me.lstvCompanies.Location = New System.Drawing.Point(12, 116)
        Me.lstvCompanies.MultiSelect = False
        Me.lstvCompanies.Name = "lstvCompanies"
        Me.lstvCompanies.ShowItemToolTips = True
        Me.lstvCompanies.Size = New System.Drawing.Size(377, 149)
        Me.lstvCompanies.TabIndex = 5
        Me.lstvCompanies.UseCompatibleStateImageBehavior = False
        Me.lstvCompanies.View = System.Windows.Forms.View.Details
        '
        'chTicker
        '
        Me.chTicker.Text = "Ticker"
        Me.chTicker.Width = 49
        '
        'chName
        '
        Me.chName.Text = "Company Name"
        Me.chName.Width = 205
        '
        'chCompanyID
        '
        Me.chCompanyID.Text = ""
        Me.chCompanyID.Width = 0
        '
        'txtCompanyName
        '
        Me.txtCompanyName.Location = New System.Drawing.Point(108, 12)
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Size = New System.Drawing.Size(281, 20)
        Me.txtCompanyName.TabIndex = 0
        '
        'lblSector
        '
        Me.lblSector.AutoSize = True
        Me.lblSector.Location = New System.Drawing.Point(12, 63)
        Me.lblSector.Name = "lblSector"
        Me.lblSector.Size = New System.Drawing.Size(42, 13)
        Me.lblSector.TabIndex = 36
        Me.lblSector.Text = "Sector:"
        '
        'lblMarket
        '
        Me.lblMarket.AutoSize = True
        Me.lblMarket.Location = New System.Drawing.Point(12, 38)
        Me.lblMarket.Name = "lblMarket"
        Me.lblMarket.Size = New System.Drawing.Size(44, 13)
        Me.lblMarket.TabIndex = 35
        Me.lblMarket.Text = "Market:"
        '
        'lblCompanyName
        '
        Me.lblCompanyName.AutoSize = True
        Me.lblCompanyName.Location = New System.Drawing.Point(12, 15)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(86, 13)
        Me.lblCompanyName.TabIndex = 34
        Me.lblCompanyName.Text = "Company Name:"
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(314, 87)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 4
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'chkSearchIndicesOnly
        '
        Me.chkSearchIndicesOnly.AutoSize = True
        Me.chkSearchIndicesOnly.Location = New System.Drawing.Point(255, 63)
        Me.chkSearchIndicesOnly.Name = "chkSearchIndicesOnly"
        Me.chkSearchIndicesOnly.Size = New System.Drawing.Size(144, 17)
        Me.chkSearchIndicesOnly.TabIndex = 3
        Me.chkSearchIndicesOnly.Text = "Search Indices symbols"
        Me.chkSearchIndicesOnly.UseVisualStyleBackColor = True
        '
        'cmboCategory
        '
        Me.cmboCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboCategory.FormattingEnabled = True
        Me.cmboCategory.Location = New System.Drawing.Point(108, 60)
        Me.cmboCategory.Name = "cmboCategory"
        Me.cmboCategory.Size = New System.Drawing.Size(141, 21)
        Me.cmboCategory.TabIndex = 2
        '
        'cmboMarket
        '
        Me.cmboMarket.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboMarket.FormattingEnabled = True
        Me.cmboMarket.Location = New System.Drawing.Point(108, 35)
        Me.cmboMarket.Name = "cmboMarket"
        Me.cmboMarket.Size = New System.Drawing.Size(281, 21)
        Me.cmboMarket.TabIndex = 1
        '
        'frm_Search
        '
        Me.AcceptButton = Me.btnSearch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(404, 301)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lstvCompanies)
        Me.Controls.Add(Me.txtCompanyName)
        Me.Controls.Add(Me.lblSector)
        Me.Controls.Add(Me.lblMarket)
        Me.Controls.Add(Me.lblCompanyName)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.chkSearchIndicesOnly)
        Me.Controls.Add(Me.cmboCategory)
        Me.Controls.Add(Me.cmboMarket)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Search"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select company"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chSector As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lstvCompanies As System.Windows.Forms.ListView
    Friend WithEvents chTicker As System.Windows.Forms.ColumnHeader
    Friend WithEvents chName As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents lblSector As System.Windows.Forms.Label
    Friend WithEvents lblMarket As System.Windows.Forms.Label
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkSearchIndicesOnly As System.Windows.Forms.CheckBox
    Friend WithEvents cmboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents cmboMarket As System.Windows.Forms.ComboBox
    Friend WithEvents chCompanyID As System.Windows.Forms.ColumnHeader
End Class
