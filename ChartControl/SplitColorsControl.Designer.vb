<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplitColorsControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SplitColorsControl))
        Me.GetColorDialog = New System.Windows.Forms.ColorDialog
        Me.DrawingSettingsPanel = New System.Windows.Forms.Panel
        Me.TransparentGroupBox = New System.Windows.Forms.GroupBox
        Me.TransperncyBarPanel = New System.Windows.Forms.Panel
        Me.TransperncyHandlePanel = New System.Windows.Forms.Panel
        Me.BackGroundSettingsLabel = New System.Windows.Forms.Label
        Me.LineStylePanel = New System.Windows.Forms.Panel
        Me.LineStyleHandlePanel = New System.Windows.Forms.Panel
        Me.RowsHeadersPanel = New cntrl_PanleEx
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.SplitSettingsPanel = New cntrl_PanleEx
        Me.splitColorChooser = New ChartControl.cntrl_ChooseColor
        Me.SplitSettingsNameLabel = New System.Windows.Forms.Label
        Me.SplitValuePanel = New System.Windows.Forms.Panel
        Me.SplitValueTextBox = New System.Windows.Forms.TextBox
        Me.LineSizePanel = New System.Windows.Forms.Panel
        Me.LineSizeHandlePanel = New System.Windows.Forms.Panel
        Me.LineStyleComboBox = New ChartControl.cntrl_ComboIcon
        Me.RemoveSplitButton = New System.Windows.Forms.Button
        Me.AddSplitButton = New System.Windows.Forms.Button
        Me.EnableControlCheckBox = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ColorPanel = New System.Windows.Forms.Panel
        Me.DrawingSettingsPanel.SuspendLayout()
        Me.TransparentGroupBox.SuspendLayout()
        Me.TransperncyBarPanel.SuspendLayout()
        Me.LineStylePanel.SuspendLayout()
        Me.RowsHeadersPanel.SuspendLayout()
        Me.SplitSettingsPanel.SuspendLayout()
        Me.SplitValuePanel.SuspendLayout()
        Me.LineSizePanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DrawingSettingsPanel
        '
        Me.DrawingSettingsPanel.Controls.Add(Me.TransparentGroupBox)
        Me.DrawingSettingsPanel.Location = New System.Drawing.Point(3, 184)
        Me.DrawingSettingsPanel.Name = "DrawingSettingsPanel"
        Me.DrawingSettingsPanel.Size = New System.Drawing.Size(349, 33)
        Me.DrawingSettingsPanel.TabIndex = 9
        '
        'TransparentGroupBox
        '
        Me.TransparentGroupBox.Controls.Add(Me.TransperncyBarPanel)
        Me.TransparentGroupBox.Location = New System.Drawing.Point(4, 0)
        Me.TransparentGroupBox.Name = "TransparentGroupBox"
        Me.TransparentGroupBox.Size = New System.Drawing.Size(342, 33)
        Me.TransparentGroupBox.TabIndex = 5
        Me.TransparentGroupBox.TabStop = False
        Me.TransparentGroupBox.Text = "GroupBox1"
        '
        'TransperncyBarPanel
        '
        Me.TransperncyBarPanel.BackgroundImage = CType(resources.GetObject("TransperncyBarPanel.BackgroundImage"), System.Drawing.Image)
        Me.TransperncyBarPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.TransperncyBarPanel.Controls.Add(Me.TransperncyHandlePanel)
        Me.TransperncyBarPanel.Location = New System.Drawing.Point(115, 9)
        Me.TransperncyBarPanel.Name = "TransperncyBarPanel"
        Me.TransperncyBarPanel.Size = New System.Drawing.Size(113, 22)
        Me.TransperncyBarPanel.TabIndex = 4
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
        'BackGroundSettingsLabel
        '
        Me.BackGroundSettingsLabel.AutoSize = True
        Me.BackGroundSettingsLabel.Location = New System.Drawing.Point(1, 95)
        Me.BackGroundSettingsLabel.Name = "BackGroundSettingsLabel"
        Me.BackGroundSettingsLabel.Size = New System.Drawing.Size(106, 13)
        Me.BackGroundSettingsLabel.TabIndex = 5
        Me.BackGroundSettingsLabel.Text = "Filling Transparncy : "
        '
        'LineStylePanel
        '
        Me.LineStylePanel.BackgroundImage = Global.ChartControl.My.Resources.Resources.fontStyleBar
        Me.LineStylePanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.LineStylePanel.Controls.Add(Me.LineStyleHandlePanel)
        Me.LineStylePanel.Location = New System.Drawing.Point(3, 142)
        Me.LineStylePanel.Name = "LineStylePanel"
        Me.LineStylePanel.Size = New System.Drawing.Size(85, 36)
        Me.LineStylePanel.TabIndex = 5
        '
        'LineStyleHandlePanel
        '
        Me.LineStyleHandlePanel.BackColor = System.Drawing.Color.Transparent
        Me.LineStyleHandlePanel.BackgroundImage = CType(resources.GetObject("LineStyleHandlePanel.BackgroundImage"), System.Drawing.Image)
        Me.LineStyleHandlePanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.LineStyleHandlePanel.Location = New System.Drawing.Point(2, 8)
        Me.LineStyleHandlePanel.Name = "LineStyleHandlePanel"
        Me.LineStyleHandlePanel.Size = New System.Drawing.Size(21, 21)
        Me.LineStyleHandlePanel.TabIndex = 5
        '
        'RowsHeadersPanel
        '
        Me.RowsHeadersPanel.Controls.Add(Me.Label5)
        Me.RowsHeadersPanel.Controls.Add(Me.Label1)
        Me.RowsHeadersPanel.Controls.Add(Me.Label4)
        Me.RowsHeadersPanel.Controls.Add(Me.Label2)
        Me.RowsHeadersPanel.Controls.Add(Me.Label3)
        Me.RowsHeadersPanel.Location = New System.Drawing.Point(3, 59)
        Me.RowsHeadersPanel.Mirrored = False
        Me.RowsHeadersPanel.Name = "RowsHeadersPanel"
        Me.RowsHeadersPanel.Size = New System.Drawing.Size(353, 35)
        Me.RowsHeadersPanel.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(271, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Line Size"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(-1, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Show"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(205, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Color"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(35, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Value"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(116, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Line Style"
        '
        'SplitSettingsPanel
        '
        Me.SplitSettingsPanel.BackColor = System.Drawing.Color.White
        Me.SplitSettingsPanel.Controls.Add(Me.splitColorChooser)
        Me.SplitSettingsPanel.Controls.Add(Me.SplitSettingsNameLabel)
        Me.SplitSettingsPanel.Controls.Add(Me.SplitValuePanel)
        Me.SplitSettingsPanel.Controls.Add(Me.LineSizePanel)
        Me.SplitSettingsPanel.Controls.Add(Me.LineStyleComboBox)
        Me.SplitSettingsPanel.Controls.Add(Me.RemoveSplitButton)
        Me.SplitSettingsPanel.Controls.Add(Me.AddSplitButton)
        Me.SplitSettingsPanel.Controls.Add(Me.EnableControlCheckBox)
        Me.SplitSettingsPanel.Location = New System.Drawing.Point(3, 3)
        Me.SplitSettingsPanel.Mirrored = False
        Me.SplitSettingsPanel.Name = "SplitSettingsPanel"
        Me.SplitSettingsPanel.Size = New System.Drawing.Size(353, 35)
        Me.SplitSettingsPanel.TabIndex = 11
        '
        'splitColorChooser
        '
        Me.splitColorChooser.Color = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(149, Byte), Integer))
        Me.splitColorChooser.Location = New System.Drawing.Point(199, 1)
        Me.splitColorChooser.Name = "splitColorChooser"
        Me.splitColorChooser.Size = New System.Drawing.Size(30, 30)
        Me.splitColorChooser.TabIndex = 15
        '
        'SplitSettingsNameLabel
        '
        Me.SplitSettingsNameLabel.AutoSize = True
        Me.SplitSettingsNameLabel.Location = New System.Drawing.Point(25, 10)
        Me.SplitSettingsNameLabel.Name = "SplitSettingsNameLabel"
        Me.SplitSettingsNameLabel.Size = New System.Drawing.Size(55, 13)
        Me.SplitSettingsNameLabel.TabIndex = 7
        Me.SplitSettingsNameLabel.Text = "SomeText"
        Me.SplitSettingsNameLabel.Visible = False
        '
        'SplitValuePanel
        '
        Me.SplitValuePanel.BackgroundImage = Global.ChartControl.My.Resources.Resources.txtbox
        Me.SplitValuePanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SplitValuePanel.Controls.Add(Me.SplitValueTextBox)
        Me.SplitValuePanel.Location = New System.Drawing.Point(23, 3)
        Me.SplitValuePanel.Name = "SplitValuePanel"
        Me.SplitValuePanel.Size = New System.Drawing.Size(57, 26)
        Me.SplitValuePanel.TabIndex = 4
        '
        'SplitValueTextBox
        '
        Me.SplitValueTextBox.AcceptsReturn = True
        Me.SplitValueTextBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.SplitValueTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SplitValueTextBox.Location = New System.Drawing.Point(3, 7)
        Me.SplitValueTextBox.MaxLength = 7
        Me.SplitValueTextBox.Multiline = True
        Me.SplitValueTextBox.Name = "SplitValueTextBox"
        Me.SplitValueTextBox.Size = New System.Drawing.Size(51, 17)
        Me.SplitValueTextBox.TabIndex = 0
        Me.SplitValueTextBox.Text = "0"
        Me.SplitValueTextBox.WordWrap = False
        '
        'LineSizePanel
        '
        Me.LineSizePanel.BackgroundImage = CType(resources.GetObject("LineSizePanel.BackgroundImage"), System.Drawing.Image)
        Me.LineSizePanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.LineSizePanel.Controls.Add(Me.LineSizeHandlePanel)
        Me.LineSizePanel.Location = New System.Drawing.Point(237, 5)
        Me.LineSizePanel.Name = "LineSizePanel"
        Me.LineSizePanel.Size = New System.Drawing.Size(113, 22)
        Me.LineSizePanel.TabIndex = 3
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
        'LineStyleComboBox
        '
        Me.LineStyleComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.LineStyleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LineStyleComboBox.FormattingEnabled = True
        Me.LineStyleComboBox.ImageList = Nothing
        Me.LineStyleComboBox.Location = New System.Drawing.Point(92, 6)
        Me.LineStyleComboBox.Name = "LineStyleComboBox"
        Me.LineStyleComboBox.Size = New System.Drawing.Size(99, 21)
        Me.LineStyleComboBox.TabIndex = 6
        '
        'RemoveSplitButton
        '
        Me.RemoveSplitButton.BackColor = System.Drawing.Color.Transparent
        Me.RemoveSplitButton.BackgroundImage = Global.ChartControl.My.Resources.Resources.Delete_icon
        Me.RemoveSplitButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.RemoveSplitButton.FlatAppearance.BorderSize = 0
        Me.RemoveSplitButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RemoveSplitButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RemoveSplitButton.Location = New System.Drawing.Point(1, 8)
        Me.RemoveSplitButton.Name = "RemoveSplitButton"
        Me.RemoveSplitButton.Size = New System.Drawing.Size(20, 18)
        Me.RemoveSplitButton.TabIndex = 14
        Me.RemoveSplitButton.UseVisualStyleBackColor = False
        '
        'AddSplitButton
        '
        Me.AddSplitButton.BackgroundImage = Global.ChartControl.My.Resources.Resources.add_image
        Me.AddSplitButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.AddSplitButton.FlatAppearance.BorderSize = 0
        Me.AddSplitButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.AddSplitButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AddSplitButton.Location = New System.Drawing.Point(1, 8)
        Me.AddSplitButton.Name = "AddSplitButton"
        Me.AddSplitButton.Size = New System.Drawing.Size(20, 18)
        Me.AddSplitButton.TabIndex = 13
        Me.AddSplitButton.UseVisualStyleBackColor = True
        Me.AddSplitButton.Visible = False
        '
        'EnableControlCheckBox
        '
        Me.EnableControlCheckBox.AutoSize = True
        Me.EnableControlCheckBox.Location = New System.Drawing.Point(3, 9)
        Me.EnableControlCheckBox.Name = "EnableControlCheckBox"
        Me.EnableControlCheckBox.Size = New System.Drawing.Size(15, 14)
        Me.EnableControlCheckBox.TabIndex = 1
        Me.EnableControlCheckBox.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(183, 142)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(30, 30)
        Me.Panel1.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.ColorPanel)
        Me.Panel2.Location = New System.Drawing.Point(2, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(26, 26)
        Me.Panel2.TabIndex = 3
        '
        'ColorPanel
        '
        Me.ColorPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(149, Byte), Integer))
        Me.ColorPanel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ColorPanel.Location = New System.Drawing.Point(2, 2)
        Me.ColorPanel.Name = "ColorPanel"
        Me.ColorPanel.Size = New System.Drawing.Size(22, 22)
        Me.ColorPanel.TabIndex = 4
        '
        'SplitColorsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Controls.Add(Me.RowsHeadersPanel)
        Me.Controls.Add(Me.SplitSettingsPanel)
        Me.Controls.Add(Me.BackGroundSettingsLabel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.DrawingSettingsPanel)
        Me.Controls.Add(Me.LineStylePanel)
        Me.Name = "SplitColorsControl"
        Me.Size = New System.Drawing.Size(362, 41)
        Me.DrawingSettingsPanel.ResumeLayout(False)
        Me.TransparentGroupBox.ResumeLayout(False)
        Me.TransperncyBarPanel.ResumeLayout(False)
        Me.LineStylePanel.ResumeLayout(False)
        Me.RowsHeadersPanel.ResumeLayout(False)
        Me.RowsHeadersPanel.PerformLayout()
        Me.SplitSettingsPanel.ResumeLayout(False)
        Me.SplitSettingsPanel.PerformLayout()
        Me.SplitValuePanel.ResumeLayout(False)
        Me.SplitValuePanel.PerformLayout()
        Me.LineSizePanel.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EnableControlCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ColorPanel As System.Windows.Forms.Panel
    Friend WithEvents LineSizePanel As System.Windows.Forms.Panel
    Friend WithEvents LineSizeHandlePanel As System.Windows.Forms.Panel
    Friend WithEvents SplitValuePanel As System.Windows.Forms.Panel
    Friend WithEvents GetColorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents LineStylePanel As System.Windows.Forms.Panel
    Friend WithEvents LineStyleHandlePanel As System.Windows.Forms.Panel
    Friend WithEvents LineStyleComboBox As ChartControl.cntrl_ComboIcon
    Friend WithEvents DrawingSettingsPanel As System.Windows.Forms.Panel
    Friend WithEvents TransperncyBarPanel As System.Windows.Forms.Panel
    Friend WithEvents TransperncyHandlePanel As System.Windows.Forms.Panel
    Friend WithEvents BackGroundSettingsLabel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TransparentGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SplitSettingsNameLabel As System.Windows.Forms.Label
    Friend WithEvents SplitSettingsPanel As cntrl_PanleEx
    Friend WithEvents RowsHeadersPanel As cntrl_PanleEx
    Friend WithEvents AddSplitButton As System.Windows.Forms.Button
    Friend WithEvents RemoveSplitButton As System.Windows.Forms.Button
    Friend WithEvents SplitValueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents splitColorChooser As ChartControl.cntrl_ChooseColor
End Class
