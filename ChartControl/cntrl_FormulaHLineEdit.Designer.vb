<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cntrl_FormulaHLineEdit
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
        Me.Cntrl_PanleEx1 = New ChartControl.cntrl_PanleEx
        Me.RemoveSplitButton = New System.Windows.Forms.Button
        Me.AddSplitButton = New System.Windows.Forms.Button
        Me.cmboLineRegion = New System.Windows.Forms.ComboBox
        Me.SplitValuePanel = New System.Windows.Forms.Panel
        Me.txtLineValue = New System.Windows.Forms.TextBox
        Me.chkFillRgn = New System.Windows.Forms.CheckBox
        Me.cntrlLineColor = New ChartControl.cntrl_ChooseColor
        Me.Cntrl_PanleEx1.SuspendLayout()
        Me.SplitValuePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cntrl_PanleEx1
        '
        Me.Cntrl_PanleEx1.Controls.Add(Me.RemoveSplitButton)
        Me.Cntrl_PanleEx1.Controls.Add(Me.AddSplitButton)
        Me.Cntrl_PanleEx1.Controls.Add(Me.cmboLineRegion)
        Me.Cntrl_PanleEx1.Controls.Add(Me.SplitValuePanel)
        Me.Cntrl_PanleEx1.Controls.Add(Me.chkFillRgn)
        Me.Cntrl_PanleEx1.Controls.Add(Me.cntrlLineColor)
        Me.Cntrl_PanleEx1.Location = New System.Drawing.Point(0, 0)
        Me.Cntrl_PanleEx1.Mirrored = False
        Me.Cntrl_PanleEx1.Name = "Cntrl_PanleEx1"
        Me.Cntrl_PanleEx1.Size = New System.Drawing.Size(295, 44)
        Me.Cntrl_PanleEx1.TabIndex = 21
        '
        'RemoveSplitButton
        '
        Me.RemoveSplitButton.BackColor = System.Drawing.Color.Transparent
        Me.RemoveSplitButton.BackgroundImage = My.Resources.Resources.Delete_icon
        Me.RemoveSplitButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.RemoveSplitButton.FlatAppearance.BorderSize = 0
        Me.RemoveSplitButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RemoveSplitButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RemoveSplitButton.Location = New System.Drawing.Point(5, 13)
        Me.RemoveSplitButton.Name = "RemoveSplitButton"
        Me.RemoveSplitButton.Size = New System.Drawing.Size(20, 18)
        Me.RemoveSplitButton.TabIndex = 24
        Me.RemoveSplitButton.UseVisualStyleBackColor = False
        '
        'AddSplitButton
        '
        Me.AddSplitButton.BackgroundImage = My.Resources.Resources.add_image
        Me.AddSplitButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.AddSplitButton.FlatAppearance.BorderSize = 0
        Me.AddSplitButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.AddSplitButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AddSplitButton.Location = New System.Drawing.Point(3, 13)
        Me.AddSplitButton.Name = "AddSplitButton"
        Me.AddSplitButton.Size = New System.Drawing.Size(20, 18)
        Me.AddSplitButton.TabIndex = 23
        Me.AddSplitButton.UseVisualStyleBackColor = True
        Me.AddSplitButton.Visible = False
        '
        'cmboLineRegion
        '
        Me.cmboLineRegion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboLineRegion.FormattingEnabled = True
        Me.cmboLineRegion.Items.AddRange(New Object() {"Above", "Below"})
        Me.cmboLineRegion.Location = New System.Drawing.Point(167, 11)
        Me.cmboLineRegion.Name = "cmboLineRegion"
        Me.cmboLineRegion.Size = New System.Drawing.Size(75, 21)
        Me.cmboLineRegion.TabIndex = 22
        '
        'SplitValuePanel
        '
        Me.SplitValuePanel.BackgroundImage = My.Resources.Resources.txtbox
        Me.SplitValuePanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SplitValuePanel.Controls.Add(Me.txtLineValue)
        Me.SplitValuePanel.Location = New System.Drawing.Point(29, 8)
        Me.SplitValuePanel.Name = "SplitValuePanel"
        Me.SplitValuePanel.Size = New System.Drawing.Size(57, 26)
        Me.SplitValuePanel.TabIndex = 21
        '
        'txtLineValue
        '
        Me.txtLineValue.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.txtLineValue.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLineValue.Location = New System.Drawing.Point(2, 7)
        Me.txtLineValue.MaxLength = 7
        Me.txtLineValue.Name = "txtLineValue"
        Me.txtLineValue.Size = New System.Drawing.Size(51, 13)
        Me.txtLineValue.TabIndex = 0
        Me.txtLineValue.Text = "0"
        Me.txtLineValue.WordWrap = False
        '
        'chkFillRgn
        '
        Me.chkFillRgn.AutoSize = True
        Me.chkFillRgn.Location = New System.Drawing.Point(98, 14)
        Me.chkFillRgn.Name = "chkFillRgn"
        Me.chkFillRgn.Size = New System.Drawing.Size(64, 17)
        Me.chkFillRgn.TabIndex = 15
        Me.chkFillRgn.Text = "Fill Area"
        Me.chkFillRgn.UseVisualStyleBackColor = True
        '
        'cntrlLineColor
        '
        Me.cntrlLineColor.Color = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.cntrlLineColor.Location = New System.Drawing.Point(258, 6)
        Me.cntrlLineColor.Name = "cntrlLineColor"
        Me.cntrlLineColor.Size = New System.Drawing.Size(30, 30)
        Me.cntrlLineColor.TabIndex = 20
        '
        'cntrl_FormulaHLineEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Cntrl_PanleEx1)
        Me.Name = "cntrl_FormulaHLineEdit"
        Me.Size = New System.Drawing.Size(296, 41)
        Me.Cntrl_PanleEx1.ResumeLayout(False)
        Me.Cntrl_PanleEx1.PerformLayout()
        Me.SplitValuePanel.ResumeLayout(False)
        Me.SplitValuePanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkFillRgn As System.Windows.Forms.CheckBox
    Friend WithEvents cntrlLineColor As ChartControl.cntrl_ChooseColor
    Friend WithEvents Cntrl_PanleEx1 As ChartControl.cntrl_PanleEx
    Friend WithEvents SplitValuePanel As System.Windows.Forms.Panel
    Friend WithEvents txtLineValue As System.Windows.Forms.TextBox
    Friend WithEvents cmboLineRegion As System.Windows.Forms.ComboBox
    Friend WithEvents AddSplitButton As System.Windows.Forms.Button
    Friend WithEvents RemoveSplitButton As System.Windows.Forms.Button
End Class
