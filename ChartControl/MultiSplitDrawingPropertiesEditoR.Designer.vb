<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiSplitDrawingPropertiesEditoR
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
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DrawingSplitsPropertiesPanel = New ChartControl.cntrl_PanleEx()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.SuspendLayout()
        '
        'DrawingSplitsPropertiesPanel
        '
        Me.DrawingSplitsPropertiesPanel.BackColor = System.Drawing.Color.Transparent
        Me.DrawingSplitsPropertiesPanel.Location = New System.Drawing.Point(0, 0)
        Me.DrawingSplitsPropertiesPanel.Mirrored = False
        Me.DrawingSplitsPropertiesPanel.Name = "DrawingSplitsPropertiesPanel"
        Me.DrawingSplitsPropertiesPanel.Size = New System.Drawing.Size(386, 358)
        Me.DrawingSplitsPropertiesPanel.TabIndex = 0
        '
        'FontDialog1
        '
        Me.FontDialog1.Color = System.Drawing.SystemColors.ControlText
        '
        'MultiSplitDrawingPropertiesEditoR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.DrawingSplitsPropertiesPanel)
        Me.Name = "MultiSplitDrawingPropertiesEditoR"
        Me.Size = New System.Drawing.Size(386, 379)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DrawingSplitsPropertiesPanel As cntrl_PanleEx
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog

End Class
