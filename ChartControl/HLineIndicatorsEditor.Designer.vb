<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HLineIndicatorsEditor
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.pnlContainerPanel = New ChartControl.cntrl_PanleEx
        Me.SuspendLayout()
        '
        'pnlContainerPanel
        '
        Me.pnlContainerPanel.AutoScroll = True
        Me.pnlContainerPanel.Location = New System.Drawing.Point(0, 0)
        Me.pnlContainerPanel.Mirrored = False
        Me.pnlContainerPanel.Name = "pnlContainerPanel"
        Me.pnlContainerPanel.Size = New System.Drawing.Size(310, 262)
        Me.pnlContainerPanel.TabIndex = 0
        '
        'HLineIndicatorsEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlContainerPanel)
        Me.Name = "HLineIndicatorsEditor"
        Me.Size = New System.Drawing.Size(310, 262)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlContainerPanel As ChartControl.cntrl_PanleEx

End Class
