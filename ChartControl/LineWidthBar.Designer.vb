<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LineWidthBar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LineWidthBar))
        Me.LineSizePanel = New System.Windows.Forms.Panel()
        Me.LineSizeHandlePanel = New System.Windows.Forms.Panel()
        Me.LineSizePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'LineSizePanel
        '
        Me.LineSizePanel.BackgroundImage = CType(resources.GetObject("LineSizePanel.BackgroundImage"), System.Drawing.Image)
        Me.LineSizePanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.LineSizePanel.Controls.Add(Me.LineSizeHandlePanel)
        Me.LineSizePanel.Location = New System.Drawing.Point(3, 3)
        Me.LineSizePanel.Name = "LineSizePanel"
        Me.LineSizePanel.Size = New System.Drawing.Size(113, 22)
        Me.LineSizePanel.TabIndex = 4
        '
        'LineSizeHandlePanel
        '
        Me.LineSizeHandlePanel.BackColor = System.Drawing.Color.Transparent
        Me.LineSizeHandlePanel.BackgroundImage = CType(resources.GetObject("LineSizeHandlePanel.BackgroundImage"), System.Drawing.Image)
        Me.LineSizeHandlePanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.LineSizeHandlePanel.Location = New System.Drawing.Point(0, 1)
        Me.LineSizeHandlePanel.Name = "LineSizeHandlePanel"
        Me.LineSizeHandlePanel.Size = New System.Drawing.Size(21, 21)
        Me.LineSizeHandlePanel.TabIndex = 4
        '
        'LineWidthBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LineSizePanel)
        Me.Name = "LineWidthBar"
        Me.Size = New System.Drawing.Size(119, 28)
        Me.LineSizePanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LineSizePanel As System.Windows.Forms.Panel
    Friend WithEvents LineSizeHandlePanel As System.Windows.Forms.Panel

End Class
