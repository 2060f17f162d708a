<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ShowMarketAnn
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ShowMarketAnn))
        Me.wbBody = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'wbBody
        '
        Me.wbBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbBody.Location = New System.Drawing.Point(0, 0)
        Me.wbBody.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbBody.Name = "wbBody"
        Me.wbBody.Size = New System.Drawing.Size(643, 317)
        Me.wbBody.TabIndex = 17
        '
        'frm_ShowMarketAnn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(643, 317)
        Me.Controls.Add(Me.wbBody)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_ShowMarketAnn"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Announcement Details"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents wbBody As System.Windows.Forms.WebBrowser
End Class
