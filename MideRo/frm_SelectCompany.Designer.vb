<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SelectCompany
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
        Me.lstvSelectCompany = New System.Windows.Forms.ListView()
        Me.CH_Symbol = New System.Windows.Forms.ColumnHeader()
        Me.CH_Name = New System.Windows.Forms.ColumnHeader()
        Me.CH_Market = New System.Windows.Forms.ColumnHeader()
        Me.CH_CompanyID = New System.Windows.Forms.ColumnHeader()
        Me.SuspendLayout()
        '
        'lstvSelectCompany
        '
        Me.lstvSelectCompany.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CH_Symbol, Me.CH_Name, Me.CH_Market, Me.CH_CompanyID})
        Me.lstvSelectCompany.FullRowSelect = True
        Me.lstvSelectCompany.GridLines = True
        Me.lstvSelectCompany.Location = New System.Drawing.Point(12, 12)
        Me.lstvSelectCompany.MultiSelect = False
        Me.lstvSelectCompany.Name = "lstvSelectCompany"
        Me.lstvSelectCompany.Size = New System.Drawing.Size(291, 90)
        Me.lstvSelectCompany.TabIndex = 0
        Me.lstvSelectCompany.UseCompatibleStateImageBehavior = False
        Me.lstvSelectCompany.View = System.Windows.Forms.View.Details
        '
        'CH_Symbol
        '
        Me.CH_Symbol.Text = "Symbol"
        '
        'CH_Name
        '
        Me.CH_Name.Text = "Name"
        Me.CH_Name.Width = 160
        '
        'CH_Market
        '
        Me.CH_Market.Text = "Market"
        '
        'CH_CompanyID
        '
        Me.CH_CompanyID.Text = ""
        Me.CH_CompanyID.Width = 0
        '
        'frm_SelectCompany
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(314, 113)
        Me.Controls.Add(Me.lstvSelectCompany)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_SelectCompany"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Company"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstvSelectCompany As System.Windows.Forms.ListView
    Friend WithEvents CH_Symbol As System.Windows.Forms.ColumnHeader
    Friend WithEvents CH_Name As System.Windows.Forms.ColumnHeader
    Friend WithEvents CH_Market As System.Windows.Forms.ColumnHeader
    Friend WithEvents CH_CompanyID As System.Windows.Forms.ColumnHeader
End Class
