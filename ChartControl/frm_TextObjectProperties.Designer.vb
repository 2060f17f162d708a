<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_TextObjectProperties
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.pnlMainContainer = New ChartControl.cntrl_PanleEx()
        Me.btnRestoreDrawingDefautls = New System.Windows.Forms.Button()
        Me.borderColorChooser = New ChartControl.cntrl_ChooseColorIcon()
        Me.backgroundColorChooser = New ChartControl.cntrl_ChooseColorIcon()
        Me.textColorChooser = New ChartControl.cntrl_ChooseColorIcon()
        Me.cmboTextAlignement = New System.Windows.Forms.ComboBox()
        Me.lblTextAlignement = New System.Windows.Forms.Label()
        Me.cmboTxtDirection = New System.Windows.Forms.ComboBox()
        Me.lblTxtDirection = New System.Windows.Forms.Label()
        Me.btnSetDefault = New System.Windows.Forms.Button()
        Me.BackgroundTransparncyTrackBar = New ChartControl.TransparncyTrackBar()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.BorderCheckBox = New System.Windows.Forms.CheckBox()
        Me.BackGroundCheckBox = New System.Windows.Forms.CheckBox()
        Me.UserTextTextBox = New System.Windows.Forms.TextBox()
        Me.FontFamilyComboBox = New System.Windows.Forms.ComboBox()
        Me.FontSizeComboBox = New System.Windows.Forms.ComboBox()
        Me.BoldButton = New System.Windows.Forms.Button()
        Me.ItalicButton = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.pnlMainContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Panel1.Controls.Add(Me.lblTitle)
        Me.Panel1.Location = New System.Drawing.Point(-1, -1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(350, 26)
        Me.Panel1.TabIndex = 0
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(155, 5)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(29, 15)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Text"
        '
        'pnlMainContainer
        '
        Me.pnlMainContainer.Controls.Add(Me.btnRestoreDrawingDefautls)
        Me.pnlMainContainer.Controls.Add(Me.borderColorChooser)
        Me.pnlMainContainer.Controls.Add(Me.backgroundColorChooser)
        Me.pnlMainContainer.Controls.Add(Me.textColorChooser)
        Me.pnlMainContainer.Controls.Add(Me.cmboTextAlignement)
        Me.pnlMainContainer.Controls.Add(Me.lblTextAlignement)
        Me.pnlMainContainer.Controls.Add(Me.cmboTxtDirection)
        Me.pnlMainContainer.Controls.Add(Me.lblTxtDirection)
        Me.pnlMainContainer.Controls.Add(Me.btnSetDefault)
        Me.pnlMainContainer.Controls.Add(Me.BackgroundTransparncyTrackBar)
        Me.pnlMainContainer.Controls.Add(Me.btnCancel)
        Me.pnlMainContainer.Controls.Add(Me.btnOk)
        Me.pnlMainContainer.Controls.Add(Me.BorderCheckBox)
        Me.pnlMainContainer.Controls.Add(Me.BackGroundCheckBox)
        Me.pnlMainContainer.Controls.Add(Me.UserTextTextBox)
        Me.pnlMainContainer.Controls.Add(Me.FontFamilyComboBox)
        Me.pnlMainContainer.Controls.Add(Me.FontSizeComboBox)
        Me.pnlMainContainer.Controls.Add(Me.BoldButton)
        Me.pnlMainContainer.Controls.Add(Me.ItalicButton)
        Me.pnlMainContainer.Location = New System.Drawing.Point(-4, 24)
        Me.pnlMainContainer.Mirrored = False
        Me.pnlMainContainer.Name = "pnlMainContainer"
        Me.pnlMainContainer.Size = New System.Drawing.Size(353, 411)
        Me.pnlMainContainer.TabIndex = 8
        '
        'btnRestoreDrawingDefautls
        '
        Me.btnRestoreDrawingDefautls.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(14, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.btnRestoreDrawingDefautls.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(14, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.btnRestoreDrawingDefautls.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRestoreDrawingDefautls.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnRestoreDrawingDefautls.Location = New System.Drawing.Point(13, 374)
        Me.btnRestoreDrawingDefautls.Name = "btnRestoreDrawingDefautls"
        Me.btnRestoreDrawingDefautls.Size = New System.Drawing.Size(84, 23)
        Me.btnRestoreDrawingDefautls.TabIndex = 23
        Me.btnRestoreDrawingDefautls.Text = "Restore..."
        Me.btnRestoreDrawingDefautls.UseVisualStyleBackColor = False
        '
        'borderColorChooser
        '
        Me.borderColorChooser.Color = System.Drawing.Color.Lime
        Me.borderColorChooser.Image = Global.ChartControl.My.Resources.Resources.lineColor
        Me.borderColorChooser.Location = New System.Drawing.Point(106, 266)
        Me.borderColorChooser.MouseOverImage = Global.ChartControl.My.Resources.Resources.lineColorOver
        Me.borderColorChooser.Name = "borderColorChooser"
        Me.borderColorChooser.Size = New System.Drawing.Size(40, 30)
        Me.borderColorChooser.TabIndex = 21
        '
        'backgroundColorChooser
        '
        Me.backgroundColorChooser.Color = System.Drawing.Color.Lime
        Me.backgroundColorChooser.Image = Global.ChartControl.My.Resources.Resources.fillColor
        Me.backgroundColorChooser.Location = New System.Drawing.Point(106, 230)
        Me.backgroundColorChooser.MouseOverImage = Global.ChartControl.My.Resources.Resources.fillColorOver
        Me.backgroundColorChooser.Name = "backgroundColorChooser"
        Me.backgroundColorChooser.Size = New System.Drawing.Size(40, 30)
        Me.backgroundColorChooser.TabIndex = 20
        '
        'textColorChooser
        '
        Me.textColorChooser.Color = System.Drawing.Color.Lime
        Me.textColorChooser.Image = Global.ChartControl.My.Resources.Resources.textColor
        Me.textColorChooser.Location = New System.Drawing.Point(15, 11)
        Me.textColorChooser.MouseOverImage = Global.ChartControl.My.Resources.Resources.textColorFill
        Me.textColorChooser.Name = "textColorChooser"
        Me.textColorChooser.Size = New System.Drawing.Size(40, 30)
        Me.textColorChooser.TabIndex = 19
        '
        'cmboTextAlignement
        '
        Me.cmboTextAlignement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboTextAlignement.FormattingEnabled = True
        Me.cmboTextAlignement.Location = New System.Drawing.Point(106, 333)
        Me.cmboTextAlignement.Name = "cmboTextAlignement"
        Me.cmboTextAlignement.Size = New System.Drawing.Size(72, 21)
        Me.cmboTextAlignement.TabIndex = 18
        '
        'lblTextAlignement
        '
        Me.lblTextAlignement.AutoSize = True
        Me.lblTextAlignement.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.lblTextAlignement.Location = New System.Drawing.Point(12, 337)
        Me.lblTextAlignement.Name = "lblTextAlignement"
        Me.lblTextAlignement.Size = New System.Drawing.Size(85, 13)
        Me.lblTextAlignement.TabIndex = 17
        Me.lblTextAlignement.Text = "Text Alignement"
        '
        'cmboTxtDirection
        '
        Me.cmboTxtDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboTxtDirection.FormattingEnabled = True
        Me.cmboTxtDirection.Location = New System.Drawing.Point(106, 303)
        Me.cmboTxtDirection.Name = "cmboTxtDirection"
        Me.cmboTxtDirection.Size = New System.Drawing.Size(72, 21)
        Me.cmboTxtDirection.TabIndex = 16
        '
        'lblTxtDirection
        '
        Me.lblTxtDirection.AutoSize = True
        Me.lblTxtDirection.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.lblTxtDirection.Location = New System.Drawing.Point(12, 307)
        Me.lblTxtDirection.Name = "lblTxtDirection"
        Me.lblTxtDirection.Size = New System.Drawing.Size(74, 13)
        Me.lblTxtDirection.TabIndex = 15
        Me.lblTxtDirection.Text = "Text Direction"
        '
        'btnSetDefault
        '
        Me.btnSetDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnSetDefault.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnSetDefault.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSetDefault.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnSetDefault.Location = New System.Drawing.Point(129, 374)
        Me.btnSetDefault.Name = "btnSetDefault"
        Me.btnSetDefault.Size = New System.Drawing.Size(89, 23)
        Me.btnSetDefault.TabIndex = 9
        Me.btnSetDefault.Text = "Set As Default"
        Me.btnSetDefault.UseVisualStyleBackColor = False
        '
        'BackgroundTransparncyTrackBar
        '
        Me.BackgroundTransparncyTrackBar.Location = New System.Drawing.Point(157, 235)
        Me.BackgroundTransparncyTrackBar.MaximumValue = 255
        Me.BackgroundTransparncyTrackBar.Name = "BackgroundTransparncyTrackBar"
        Me.BackgroundTransparncyTrackBar.Size = New System.Drawing.Size(114, 20)
        Me.BackgroundTransparncyTrackBar.TabIndex = 11
        Me.BackgroundTransparncyTrackBar.Value = 0
        '
        'btnCancel
        '
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnCancel.Location = New System.Drawing.Point(285, 374)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(55, 23)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnOk.Location = New System.Drawing.Point(224, 374)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(55, 23)
        Me.btnOk.TabIndex = 9
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'BorderCheckBox
        '
        Me.BorderCheckBox.AutoSize = True
        Me.BorderCheckBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.BorderCheckBox.Location = New System.Drawing.Point(15, 273)
        Me.BorderCheckBox.Name = "BorderCheckBox"
        Me.BorderCheckBox.Size = New System.Drawing.Size(58, 17)
        Me.BorderCheckBox.TabIndex = 8
        Me.BorderCheckBox.Text = "Border"
        Me.BorderCheckBox.UseVisualStyleBackColor = False
        '
        'BackGroundCheckBox
        '
        Me.BackGroundCheckBox.AutoSize = True
        Me.BackGroundCheckBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.BackGroundCheckBox.Location = New System.Drawing.Point(15, 237)
        Me.BackGroundCheckBox.Name = "BackGroundCheckBox"
        Me.BackGroundCheckBox.Size = New System.Drawing.Size(82, 17)
        Me.BackGroundCheckBox.TabIndex = 7
        Me.BackGroundCheckBox.Text = "Background"
        Me.BackGroundCheckBox.UseVisualStyleBackColor = False
        '
        'UserTextTextBox
        '
        Me.UserTextTextBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.UserTextTextBox.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserTextTextBox.Location = New System.Drawing.Point(15, 43)
        Me.UserTextTextBox.Multiline = True
        Me.UserTextTextBox.Name = "UserTextTextBox"
        Me.UserTextTextBox.Size = New System.Drawing.Size(325, 182)
        Me.UserTextTextBox.TabIndex = 1
        '
        'FontFamilyComboBox
        '
        Me.FontFamilyComboBox.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.FontFamilyComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontFamilyComboBox.FormattingEnabled = True
        Me.FontFamilyComboBox.Items.AddRange(New Object() {"Tahoma", "Verdana", "Courier", "Arial", "Times New Romans", "Consolas", "Tempus Sans ITC"})
        Me.FontFamilyComboBox.Location = New System.Drawing.Point(64, 16)
        Me.FontFamilyComboBox.Name = "FontFamilyComboBox"
        Me.FontFamilyComboBox.Size = New System.Drawing.Size(143, 21)
        Me.FontFamilyComboBox.TabIndex = 2
        '
        'FontSizeComboBox
        '
        Me.FontSizeComboBox.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.FontSizeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontSizeComboBox.FormattingEnabled = True
        Me.FontSizeComboBox.Items.AddRange(New Object() {"10", "11", "12", "14", "16", "20", "24", "28", "32", "40", "72"})
        Me.FontSizeComboBox.Location = New System.Drawing.Point(213, 16)
        Me.FontSizeComboBox.Name = "FontSizeComboBox"
        Me.FontSizeComboBox.Size = New System.Drawing.Size(53, 21)
        Me.FontSizeComboBox.TabIndex = 2
        '
        'BoldButton
        '
        Me.BoldButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoldButton.Location = New System.Drawing.Point(272, 14)
        Me.BoldButton.Name = "BoldButton"
        Me.BoldButton.Size = New System.Drawing.Size(31, 23)
        Me.BoldButton.TabIndex = 3
        Me.BoldButton.Text = "B"
        Me.BoldButton.UseVisualStyleBackColor = True
        '
        'ItalicButton
        '
        Me.ItalicButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItalicButton.Location = New System.Drawing.Point(309, 14)
        Me.ItalicButton.Name = "ItalicButton"
        Me.ItalicButton.Size = New System.Drawing.Size(31, 23)
        Me.ItalicButton.TabIndex = 3
        Me.ItalicButton.Text = "I"
        Me.ItalicButton.UseVisualStyleBackColor = True
        '
        'frm_TextObjectProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(348, 432)
        Me.Controls.Add(Me.pnlMainContainer)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frm_TextObjectProperties"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frm_TextObjectProperties"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlMainContainer.ResumeLayout(False)
        Me.pnlMainContainer.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UserTextTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FontFamilyComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FontSizeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents BoldButton As System.Windows.Forms.Button
    Friend WithEvents ItalicButton As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents BackGroundCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents pnlMainContainer As ChartControl.cntrl_PanleEx
    Friend WithEvents BorderCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents BackgroundTransparncyTrackBar As ChartControl.TransparncyTrackBar
    Friend WithEvents btnSetDefault As System.Windows.Forms.Button
    Friend WithEvents lblTxtDirection As System.Windows.Forms.Label
    Friend WithEvents cmboTxtDirection As System.Windows.Forms.ComboBox
    Friend WithEvents cmboTextAlignement As System.Windows.Forms.ComboBox
    Friend WithEvents lblTextAlignement As System.Windows.Forms.Label
    Friend WithEvents textColorChooser As ChartControl.cntrl_ChooseColorIcon
    Friend WithEvents backgroundColorChooser As ChartControl.cntrl_ChooseColorIcon
    Friend WithEvents borderColorChooser As ChartControl.cntrl_ChooseColorIcon
    Friend WithEvents btnRestoreDrawingDefautls As System.Windows.Forms.Button
End Class
