<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_WhatsNew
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
        Me.Panel1 = New cntrl_PanleEx()
        Me.btnDontShow = New System.Windows.Forms.Button()
        Me.btnShowAgain = New System.Windows.Forms.Button()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnDontShow)
        Me.Panel1.Controls.Add(Me.btnShowAgain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 500)
        Me.Panel1.Mirrored = False
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(594, 50)
        Me.Panel1.TabIndex = 0
        '
        'btnDontShow
        '
        Me.btnDontShow.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnDontShow.Location = New System.Drawing.Point(300, 11)
        Me.btnDontShow.Name = "btnDontShow"
        Me.btnDontShow.Size = New System.Drawing.Size(134, 30)
        Me.btnDontShow.TabIndex = 3
        Me.btnDontShow.Text = "btnDontShow.Text"
        Me.btnDontShow.UseVisualStyleBackColor = True
        '
        'btnShowAgain
        '
        Me.btnShowAgain.Location = New System.Drawing.Point(160, 11)
        Me.btnShowAgain.Name = "btnShowAgain"
        Me.btnShowAgain.Size = New System.Drawing.Size(134, 30)
        Me.btnShowAgain.TabIndex = 2
        Me.btnShowAgain.Text = "btnShowAgain.Text"
        Me.btnShowAgain.UseVisualStyleBackColor = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Top
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScrollBarsEnabled = False
        Me.WebBrowser1.Size = New System.Drawing.Size(594, 500)
        Me.WebBrowser1.TabIndex = 0
        '
        'frm_WhatsNew
        '
        Me.AcceptButton = Me.btnShowAgain
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnDontShow
        Me.ClientSize = New System.Drawing.Size(594, 550)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.WebBrowser1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_WhatsNew"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Welcome to {0}{1}"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As cntrl_PanleEx
    Friend WithEvents btnShowAgain As System.Windows.Forms.Button
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents btnDontShow As System.Windows.Forms.Button
End Class
