<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TransparncyTrackBar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TransparncyTrackBar))
        Me.TransperncyBarPanel = New System.Windows.Forms.Panel
        Me.TransperncyHandlePanel = New System.Windows.Forms.Panel
        Me.TransperncyBarPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TransperncyBarPanel
        '
        Me.TransperncyBarPanel.BackgroundImage = CType(resources.GetObject("TransperncyBarPanel.BackgroundImage"), System.Drawing.Image)
        Me.TransperncyBarPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.TransperncyBarPanel.Controls.Add(Me.TransperncyHandlePanel)
        Me.TransperncyBarPanel.Location = New System.Drawing.Point(1, -1)
        Me.TransperncyBarPanel.Name = "TransperncyBarPanel"
        Me.TransperncyBarPanel.Size = New System.Drawing.Size(110, 22)
        Me.TransperncyBarPanel.TabIndex = 6
        '
        'TransperncyHandlePanel
        '
        Me.TransperncyHandlePanel.BackColor = System.Drawing.Color.Transparent
        Me.TransperncyHandlePanel.BackgroundImage = CType(resources.GetObject("TransperncyHandlePanel.BackgroundImage"), System.Drawing.Image)
        Me.TransperncyHandlePanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.TransperncyHandlePanel.Location = New System.Drawing.Point(0, 1)
        Me.TransperncyHandlePanel.Name = "TransperncyHandlePanel"
        Me.TransperncyHandlePanel.Size = New System.Drawing.Size(21, 21)
        Me.TransperncyHandlePanel.TabIndex = 4
        '
        'TransparncyTrackBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TransperncyBarPanel)
        Me.Name = "TransparncyTrackBar"
        Me.Size = New System.Drawing.Size(114, 20)
        Me.TransperncyBarPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TransperncyBarPanel As System.Windows.Forms.Panel
    Friend WithEvents TransperncyHandlePanel As System.Windows.Forms.Panel

End Class
