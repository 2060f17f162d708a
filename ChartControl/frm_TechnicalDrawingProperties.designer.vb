Partial Class frm_TechnicalDrawingProperties
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_TechnicalDrawingProperties))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.tabBackSettings = New System.Windows.Forms.TabControl
        Me.tabColorStyle = New System.Windows.Forms.TabPage
        Me.ImageList_style = New System.Windows.Forms.ImageList(Me.components)
        Me.tabSplitsColor = New System.Windows.Forms.TabPage
        Me.tabText = New System.Windows.Forms.TabPage
        Me.txtTextLabel = New System.Windows.Forms.TextBox
        Me.tabImage = New System.Windows.Forms.TabPage
        Me.tabControlPoints = New System.Windows.Forms.TabPage
        Me.tabSplits = New System.Windows.Forms.TabPage
        Me.ImageList_weight = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnRestoreDrawingDefautls = New System.Windows.Forms.Button
        Me.btnSetDrawingDefault = New System.Windows.Forms.Button
        Me.groupBoxSplitSettings = New cntl_GroupBoxEx
        Me.groupBoxBackground = New cntl_GroupBoxEx
        Me.FontButton = New System.Windows.Forms.Button
        Me.BGTransparncyTrackBar = New TransparncyTrackBar
        Me.BackGroundCheckBox = New System.Windows.Forms.CheckBox
        Me.groupBoxSize = New cntl_GroupBoxEx
        Me.numericUpDownRadius = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.groupBoxFill = New cntl_GroupBoxEx
        Me.chooseColorFillColor = New cntrl_ChooseColorIcon
        Me.FillTransparncyTrackBar = New TransparncyTrackBar
        Me.chkFill = New System.Windows.Forms.CheckBox
        Me.groupBoxLine = New cntl_GroupBoxEx
        Me.chooseColorLineColor = New cntrl_ChooseColorIcon
        Me.chkVisible = New System.Windows.Forms.CheckBox
        Me.lineSizeBar = New LineWidthBar
        Me.cmboLineStyle = New cntrl_ComboIcon
        Me.ViewSplitsPanel = New cntrl_PanleEx
        Me.AddSplitColumnsPanel = New cntrl_PanleEx
        Me.ColumnCaptionPanel = New cntrl_PanleEx
        Me.AddSplitPanel = New cntrl_PanleEx
        Me.grpTextAlignements = New cntl_GroupBoxEx
        Me.groupBoxText = New cntl_GroupBoxEx
        Me.choserTextColor = New cntrl_ChooseColorIcon
        Me.TransparncyTrackBar2 = New TransparncyTrackBar
        Me.lblTextTransparancy = New System.Windows.Forms.Label
        Me.btnTextFont = New System.Windows.Forms.Button
        Me.cmboTextHorizontalAlign = New System.Windows.Forms.ComboBox
        Me.cmboTextVerticalAlign = New System.Windows.Forms.ComboBox
        Me.lblTextColor = New System.Windows.Forms.Label
        Me.lblTextHorizontalAlign = New System.Windows.Forms.Label
        Me.lblTextVerticalAlign = New System.Windows.Forms.Label
        Me.groupBoxImage = New cntl_GroupBoxEx
        Me.trackImageTransparancy = New System.Windows.Forms.TrackBar
        Me.btnImageFile = New System.Windows.Forms.Button
        Me.lblImageTransparancy = New System.Windows.Forms.Label
        Me.grpControlPoints = New cntl_GroupBoxEx
        Me.DTPValue9 = New System.Windows.Forms.DateTimePicker
        Me.lblPoint9 = New System.Windows.Forms.Label
        Me.lblDate9 = New System.Windows.Forms.Label
        Me.lblValue9 = New System.Windows.Forms.Label
        Me.txtValue9 = New System.Windows.Forms.TextBox
        Me.DTPValue8 = New System.Windows.Forms.DateTimePicker
        Me.lblPoint8 = New System.Windows.Forms.Label
        Me.lblDate8 = New System.Windows.Forms.Label
        Me.lblValue8 = New System.Windows.Forms.Label
        Me.txtValue8 = New System.Windows.Forms.TextBox
        Me.DTPValue7 = New System.Windows.Forms.DateTimePicker
        Me.lblPoint7 = New System.Windows.Forms.Label
        Me.lblDate7 = New System.Windows.Forms.Label
        Me.lblValue7 = New System.Windows.Forms.Label
        Me.txtValue7 = New System.Windows.Forms.TextBox
        Me.DTPValue6 = New System.Windows.Forms.DateTimePicker
        Me.lblPoint6 = New System.Windows.Forms.Label
        Me.lblDate6 = New System.Windows.Forms.Label
        Me.lblValue6 = New System.Windows.Forms.Label
        Me.txtValue6 = New System.Windows.Forms.TextBox
        Me.DTPValue5 = New System.Windows.Forms.DateTimePicker
        Me.lblPoint5 = New System.Windows.Forms.Label
        Me.lblDate5 = New System.Windows.Forms.Label
        Me.lblValue5 = New System.Windows.Forms.Label
        Me.txtValue5 = New System.Windows.Forms.TextBox
        Me.DTPValue4 = New System.Windows.Forms.DateTimePicker
        Me.lblPoint4 = New System.Windows.Forms.Label
        Me.lblDate4 = New System.Windows.Forms.Label
        Me.lblValue4 = New System.Windows.Forms.Label
        Me.txtValue4 = New System.Windows.Forms.TextBox
        Me.DTPValue3 = New System.Windows.Forms.DateTimePicker
        Me.lblPoint3 = New System.Windows.Forms.Label
        Me.lblDate3 = New System.Windows.Forms.Label
        Me.lblValue3 = New System.Windows.Forms.Label
        Me.txtValue3 = New System.Windows.Forms.TextBox
        Me.DTPValue2 = New System.Windows.Forms.DateTimePicker
        Me.lblPoint2 = New System.Windows.Forms.Label
        Me.lblDate2 = New System.Windows.Forms.Label
        Me.lblValue2 = New System.Windows.Forms.Label
        Me.txtValue2 = New System.Windows.Forms.TextBox
        Me.DTPValue1 = New System.Windows.Forms.DateTimePicker
        Me.lblPoint1 = New System.Windows.Forms.Label
        Me.lblDate1 = New System.Windows.Forms.Label
        Me.lblValue1 = New System.Windows.Forms.Label
        Me.txtValue1 = New System.Windows.Forms.TextBox
        Me.grpSplits = New cntl_GroupBoxEx
        Me.btnSetAsDefaults = New System.Windows.Forms.Button
        Me.btnRestoreDefaults = New System.Windows.Forms.Button
        Me.lstSplits = New System.Windows.Forms.ListView
        Me.CH_Split = New System.Windows.Forms.ColumnHeader
        Me.btnRemoveSplit = New System.Windows.Forms.Button
        Me.txtNewSplit = New System.Windows.Forms.TextBox
        Me.lblNewSplit = New System.Windows.Forms.Label
        Me.btnAddNewSplit = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.tabBackSettings.SuspendLayout()
        Me.tabColorStyle.SuspendLayout()
        Me.tabSplitsColor.SuspendLayout()
        Me.tabText.SuspendLayout()
        Me.tabImage.SuspendLayout()
        Me.tabControlPoints.SuspendLayout()
        Me.tabSplits.SuspendLayout()
        Me.groupBoxBackground.SuspendLayout()
        Me.groupBoxSize.SuspendLayout()
        CType(Me.numericUpDownRadius, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBoxFill.SuspendLayout()
        Me.groupBoxLine.SuspendLayout()
        Me.groupBoxText.SuspendLayout()
        Me.groupBoxImage.SuspendLayout()
        CType(Me.trackImageTransparancy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpControlPoints.SuspendLayout()
        Me.grpSplits.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.tabBackSettings)
        Me.Panel1.Location = New System.Drawing.Point(1, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(455, 438)
        Me.Panel1.TabIndex = 0
        '
        'tabBackSettings
        '
        Me.tabBackSettings.Controls.Add(Me.tabColorStyle)
        Me.tabBackSettings.Controls.Add(Me.tabSplitsColor)
        Me.tabBackSettings.Controls.Add(Me.tabText)
        Me.tabBackSettings.Controls.Add(Me.tabImage)
        Me.tabBackSettings.Controls.Add(Me.tabControlPoints)
        Me.tabBackSettings.Controls.Add(Me.tabSplits)
        Me.tabBackSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabBackSettings.Location = New System.Drawing.Point(0, 0)
        Me.tabBackSettings.Name = "tabBackSettings"
        Me.tabBackSettings.SelectedIndex = 0
        Me.tabBackSettings.Size = New System.Drawing.Size(455, 438)
        Me.tabBackSettings.TabIndex = 0
        '
        'tabColorStyle
        '
        Me.tabColorStyle.Controls.Add(Me.groupBoxSplitSettings)
        Me.tabColorStyle.Controls.Add(Me.groupBoxBackground)
        Me.tabColorStyle.Controls.Add(Me.groupBoxSize)
        Me.tabColorStyle.Controls.Add(Me.groupBoxFill)
        Me.tabColorStyle.Controls.Add(Me.groupBoxLine)
        Me.tabColorStyle.Location = New System.Drawing.Point(4, 22)
        Me.tabColorStyle.Name = "tabColorStyle"
        Me.tabColorStyle.Padding = New System.Windows.Forms.Padding(3)
        Me.tabColorStyle.Size = New System.Drawing.Size(447, 412)
        Me.tabColorStyle.TabIndex = 0
        Me.tabColorStyle.Text = "Color/Style"
        Me.tabColorStyle.UseVisualStyleBackColor = True
        '
        'ImageList_style
        '
        Me.ImageList_style.ImageStream = CType(resources.GetObject("ImageList_style.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_style.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_style.Images.SetKeyName(0, "solid.gif")
        Me.ImageList_style.Images.SetKeyName(1, "dash.gif")
        Me.ImageList_style.Images.SetKeyName(2, "dot2.gif")
        Me.ImageList_style.Images.SetKeyName(3, "dash_dot.gif")
        Me.ImageList_style.Images.SetKeyName(4, "dash_dot_dot.gif")
        Me.ImageList_style.Images.SetKeyName(5, "solid-over.gif")
        Me.ImageList_style.Images.SetKeyName(6, "dash-over.gif")
        Me.ImageList_style.Images.SetKeyName(7, "dot-over.gif")
        Me.ImageList_style.Images.SetKeyName(8, "dash_dot-over.gif")
        Me.ImageList_style.Images.SetKeyName(9, "dash_dot_dot-over.gif")
        '
        'tabSplitsColor
        '
        Me.tabSplitsColor.Controls.Add(Me.ViewSplitsPanel)
        Me.tabSplitsColor.Controls.Add(Me.AddSplitColumnsPanel)
        Me.tabSplitsColor.Controls.Add(Me.ColumnCaptionPanel)
        Me.tabSplitsColor.Controls.Add(Me.AddSplitPanel)
        Me.tabSplitsColor.Location = New System.Drawing.Point(4, 22)
        Me.tabSplitsColor.Name = "tabSplitsColor"
        Me.tabSplitsColor.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSplitsColor.Size = New System.Drawing.Size(447, 412)
        Me.tabSplitsColor.TabIndex = 5
        Me.tabSplitsColor.Text = "Splits Colors"
        Me.tabSplitsColor.UseVisualStyleBackColor = True
        '
        'tabText
        '
        Me.tabText.Controls.Add(Me.grpTextAlignements)
        Me.tabText.Controls.Add(Me.txtTextLabel)
        Me.tabText.Controls.Add(Me.groupBoxText)
        Me.tabText.Location = New System.Drawing.Point(4, 22)
        Me.tabText.Name = "tabText"
        Me.tabText.Padding = New System.Windows.Forms.Padding(3)
        Me.tabText.Size = New System.Drawing.Size(447, 412)
        Me.tabText.TabIndex = 1
        Me.tabText.Text = "Text"
        Me.tabText.UseVisualStyleBackColor = True
        '
        'txtTextLabel
        '
        Me.txtTextLabel.Location = New System.Drawing.Point(3, 233)
        Me.txtTextLabel.Multiline = True
        Me.txtTextLabel.Name = "txtTextLabel"
        Me.txtTextLabel.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtTextLabel.Size = New System.Drawing.Size(441, 173)
        Me.txtTextLabel.TabIndex = 1
        '
        'tabImage
        '
        Me.tabImage.Controls.Add(Me.groupBoxImage)
        Me.tabImage.Location = New System.Drawing.Point(4, 22)
        Me.tabImage.Name = "tabImage"
        Me.tabImage.Size = New System.Drawing.Size(447, 412)
        Me.tabImage.TabIndex = 2
        Me.tabImage.Text = "Image"
        Me.tabImage.UseVisualStyleBackColor = True
        '
        'tabControlPoints
        '
        Me.tabControlPoints.Controls.Add(Me.grpControlPoints)
        Me.tabControlPoints.Location = New System.Drawing.Point(4, 22)
        Me.tabControlPoints.Name = "tabControlPoints"
        Me.tabControlPoints.Padding = New System.Windows.Forms.Padding(3)
        Me.tabControlPoints.Size = New System.Drawing.Size(447, 412)
        Me.tabControlPoints.TabIndex = 3
        Me.tabControlPoints.Text = "Control Points"
        Me.tabControlPoints.UseVisualStyleBackColor = True
        '
        'tabSplits
        '
        Me.tabSplits.Controls.Add(Me.grpSplits)
        Me.tabSplits.Location = New System.Drawing.Point(4, 22)
        Me.tabSplits.Name = "tabSplits"
        Me.tabSplits.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSplits.Size = New System.Drawing.Size(447, 412)
        Me.tabSplits.TabIndex = 4
        Me.tabSplits.Text = "Levels"
        Me.tabSplits.UseVisualStyleBackColor = True
        '
        'ImageList_weight
        '
        Me.ImageList_weight.ImageStream = CType(resources.GetObject("ImageList_weight.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_weight.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_weight.Images.SetKeyName(0, "1.gif")
        Me.ImageList_weight.Images.SetKeyName(1, "2.gif")
        Me.ImageList_weight.Images.SetKeyName(2, "3.gif")
        Me.ImageList_weight.Images.SetKeyName(3, "4.gif")
        Me.ImageList_weight.Images.SetKeyName(4, "5.gif")
        Me.ImageList_weight.Images.SetKeyName(5, "1-over.gif")
        Me.ImageList_weight.Images.SetKeyName(6, "2-over.gif")
        Me.ImageList_weight.Images.SetKeyName(7, "3-over.gif")
        Me.ImageList_weight.Images.SetKeyName(8, "4-over.gif")
        Me.ImageList_weight.Images.SetKeyName(9, "5-over.gif")
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnCancel.Location = New System.Drawing.Point(368, 453)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'FontDialog1
        '
        Me.FontDialog1.Color = System.Drawing.SystemColors.ControlText
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnOk.Location = New System.Drawing.Point(287, 453)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnRestoreDrawingDefautls
        '
        Me.btnRestoreDrawingDefautls.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(14, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.btnRestoreDrawingDefautls.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(14, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.btnRestoreDrawingDefautls.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRestoreDrawingDefautls.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnRestoreDrawingDefautls.Location = New System.Drawing.Point(12, 453)
        Me.btnRestoreDrawingDefautls.Name = "btnRestoreDrawingDefautls"
        Me.btnRestoreDrawingDefautls.Size = New System.Drawing.Size(84, 23)
        Me.btnRestoreDrawingDefautls.TabIndex = 4
        Me.btnRestoreDrawingDefautls.Text = "Restore..."
        Me.btnRestoreDrawingDefautls.UseVisualStyleBackColor = False
        '
        'btnSetDrawingDefault
        '
        Me.btnSetDrawingDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnSetDrawingDefault.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnSetDrawingDefault.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSetDrawingDefault.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnSetDrawingDefault.Location = New System.Drawing.Point(190, 453)
        Me.btnSetDrawingDefault.Name = "btnSetDrawingDefault"
        Me.btnSetDrawingDefault.Size = New System.Drawing.Size(91, 23)
        Me.btnSetDrawingDefault.TabIndex = 5
        Me.btnSetDrawingDefault.Text = "Set As Default"
        Me.btnSetDrawingDefault.UseVisualStyleBackColor = False
        '
        'groupBoxSplitSettings
        '
        Me.groupBoxSplitSettings.Location = New System.Drawing.Point(6, 245)
        Me.groupBoxSplitSettings.Mirrored = False
        Me.groupBoxSplitSettings.Name = "groupBoxSplitSettings"
        Me.groupBoxSplitSettings.Size = New System.Drawing.Size(427, 47)
        Me.groupBoxSplitSettings.TabIndex = 9
        Me.groupBoxSplitSettings.TabStop = False
        Me.groupBoxSplitSettings.Text = "Split Settings"
        '
        'groupBoxBackground
        '
        Me.groupBoxBackground.Controls.Add(Me.FontButton)
        Me.groupBoxBackground.Controls.Add(Me.BGTransparncyTrackBar)
        Me.groupBoxBackground.Controls.Add(Me.BackGroundCheckBox)
        Me.groupBoxBackground.Location = New System.Drawing.Point(7, 182)
        Me.groupBoxBackground.Mirrored = False
        Me.groupBoxBackground.Name = "groupBoxBackground"
        Me.groupBoxBackground.Size = New System.Drawing.Size(427, 56)
        Me.groupBoxBackground.TabIndex = 7
        Me.groupBoxBackground.TabStop = False
        Me.groupBoxBackground.Text = "BackGround"
        '
        'FontButton
        '
        Me.FontButton.BackColor = System.Drawing.Color.White
        Me.FontButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.FontButton.FlatAppearance.BorderSize = 0
        Me.FontButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.FontButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FontButton.Location = New System.Drawing.Point(327, 22)
        Me.FontButton.Name = "FontButton"
        Me.FontButton.Size = New System.Drawing.Size(75, 23)
        Me.FontButton.TabIndex = 8
        Me.FontButton.Text = "Font..."
        Me.FontButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FontButton.UseVisualStyleBackColor = False
        Me.FontButton.Visible = False
        '
        'BGTransparncyTrackBar
        '
        Me.BGTransparncyTrackBar.Location = New System.Drawing.Point(148, 22)
        Me.BGTransparncyTrackBar.MaximumValue = 255
        Me.BGTransparncyTrackBar.Name = "BGTransparncyTrackBar"
        Me.BGTransparncyTrackBar.Size = New System.Drawing.Size(114, 20)
        Me.BGTransparncyTrackBar.TabIndex = 7
        Me.BGTransparncyTrackBar.Value = 0
        '
        'BackGroundCheckBox
        '
        Me.BackGroundCheckBox.AutoSize = True
        Me.BackGroundCheckBox.Location = New System.Drawing.Point(22, 24)
        Me.BackGroundCheckBox.Name = "BackGroundCheckBox"
        Me.BackGroundCheckBox.Size = New System.Drawing.Size(82, 17)
        Me.BackGroundCheckBox.TabIndex = 3
        Me.BackGroundCheckBox.Text = "Background"
        Me.BackGroundCheckBox.UseVisualStyleBackColor = True
        '
        'groupBoxSize
        '
        Me.groupBoxSize.Controls.Add(Me.numericUpDownRadius)
        Me.groupBoxSize.Controls.Add(Me.Label1)
        Me.groupBoxSize.Location = New System.Drawing.Point(6, 125)
        Me.groupBoxSize.Mirrored = False
        Me.groupBoxSize.Name = "groupBoxSize"
        Me.groupBoxSize.Size = New System.Drawing.Size(428, 52)
        Me.groupBoxSize.TabIndex = 2
        Me.groupBoxSize.TabStop = False
        Me.groupBoxSize.Text = "Size"
        '
        'numericUpDownRadius
        '
        Me.numericUpDownRadius.Increment = New Decimal(New Integer() {15, 0, 0, 0})
        Me.numericUpDownRadius.Location = New System.Drawing.Point(149, 21)
        Me.numericUpDownRadius.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.numericUpDownRadius.Name = "numericUpDownRadius"
        Me.numericUpDownRadius.Size = New System.Drawing.Size(109, 20)
        Me.numericUpDownRadius.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Radius: "
        '
        'groupBoxFill
        '
        Me.groupBoxFill.Controls.Add(Me.chooseColorFillColor)
        Me.groupBoxFill.Controls.Add(Me.FillTransparncyTrackBar)
        Me.groupBoxFill.Controls.Add(Me.chkFill)
        Me.groupBoxFill.Location = New System.Drawing.Point(6, 68)
        Me.groupBoxFill.Mirrored = False
        Me.groupBoxFill.Name = "groupBoxFill"
        Me.groupBoxFill.Size = New System.Drawing.Size(427, 51)
        Me.groupBoxFill.TabIndex = 1
        Me.groupBoxFill.TabStop = False
        Me.groupBoxFill.Text = "Fill"
        '
        'chooseColorFillColor
        '
        Me.chooseColorFillColor.Color = System.Drawing.Color.Lime
        Me.chooseColorFillColor.Image = My.Resources.Resources.fillColor
        Me.chooseColorFillColor.Location = New System.Drawing.Point(105, 13)
        Me.chooseColorFillColor.MouseOverImage = My.Resources.Resources.fillColorOver
        Me.chooseColorFillColor.Name = "chooseColorFillColor"
        Me.chooseColorFillColor.Size = New System.Drawing.Size(40, 30)
        Me.chooseColorFillColor.TabIndex = 10
        '
        'FillTransparncyTrackBar
        '
        Me.FillTransparncyTrackBar.Location = New System.Drawing.Point(149, 17)
        Me.FillTransparncyTrackBar.MaximumValue = 255
        Me.FillTransparncyTrackBar.Name = "FillTransparncyTrackBar"
        Me.FillTransparncyTrackBar.Size = New System.Drawing.Size(114, 20)
        Me.FillTransparncyTrackBar.TabIndex = 3
        Me.FillTransparncyTrackBar.Value = 0
        '
        'chkFill
        '
        Me.chkFill.AutoSize = True
        Me.chkFill.Location = New System.Drawing.Point(23, 19)
        Me.chkFill.Name = "chkFill"
        Me.chkFill.Size = New System.Drawing.Size(82, 17)
        Me.chkFill.TabIndex = 0
        Me.chkFill.Text = "Background"
        Me.chkFill.UseVisualStyleBackColor = True
        '
        'groupBoxLine
        '
        Me.groupBoxLine.Controls.Add(Me.chooseColorLineColor)
        Me.groupBoxLine.Controls.Add(Me.chkVisible)
        Me.groupBoxLine.Controls.Add(Me.lineSizeBar)
        Me.groupBoxLine.Controls.Add(Me.cmboLineStyle)
        Me.groupBoxLine.Location = New System.Drawing.Point(6, 6)
        Me.groupBoxLine.Mirrored = False
        Me.groupBoxLine.Name = "groupBoxLine"
        Me.groupBoxLine.Size = New System.Drawing.Size(428, 56)
        Me.groupBoxLine.TabIndex = 0
        Me.groupBoxLine.TabStop = False
        Me.groupBoxLine.Text = "Line"
        '
        'chooseColorLineColor
        '
        Me.chooseColorLineColor.Color = System.Drawing.Color.Lime
        Me.chooseColorLineColor.Image = My.Resources.Resources.lineColor
        Me.chooseColorLineColor.Location = New System.Drawing.Point(105, 15)
        Me.chooseColorLineColor.MouseOverImage = My.Resources.Resources.lineColorOver
        Me.chooseColorLineColor.Name = "chooseColorLineColor"
        Me.chooseColorLineColor.Size = New System.Drawing.Size(40, 30)
        Me.chooseColorLineColor.TabIndex = 10
        '
        'chkVisible
        '
        Me.chkVisible.AutoSize = True
        Me.chkVisible.Checked = True
        Me.chkVisible.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVisible.Location = New System.Drawing.Point(23, 21)
        Me.chkVisible.Name = "chkVisible"
        Me.chkVisible.Size = New System.Drawing.Size(55, 17)
        Me.chkVisible.TabIndex = 7
        Me.chkVisible.Text = "Visible"
        Me.chkVisible.UseVisualStyleBackColor = True
        '
        'lineSizeBar
        '
        Me.lineSizeBar.LineSize = 1
        Me.lineSizeBar.Location = New System.Drawing.Point(149, 16)
        Me.lineSizeBar.Name = "lineSizeBar"
        Me.lineSizeBar.Size = New System.Drawing.Size(119, 28)
        Me.lineSizeBar.TabIndex = 5
        '
        'cmboLineStyle
        '
        Me.cmboLineStyle.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmboLineStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboLineStyle.FormattingEnabled = True
        Me.cmboLineStyle.ImageList = Me.ImageList_style
        Me.cmboLineStyle.Location = New System.Drawing.Point(274, 19)
        Me.cmboLineStyle.Name = "cmboLineStyle"
        Me.cmboLineStyle.Size = New System.Drawing.Size(96, 21)
        Me.cmboLineStyle.TabIndex = 2
        '
        'ViewSplitsPanel
        '
        Me.ViewSplitsPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ViewSplitsPanel.Location = New System.Drawing.Point(12, 36)
        Me.ViewSplitsPanel.Mirrored = False
        Me.ViewSplitsPanel.Name = "ViewSplitsPanel"
        Me.ViewSplitsPanel.Size = New System.Drawing.Size(422, 364)
        Me.ViewSplitsPanel.TabIndex = 0
        '
        'AddSplitColumnsPanel
        '
        Me.AddSplitColumnsPanel.Location = New System.Drawing.Point(6, -200)
        Me.AddSplitColumnsPanel.Mirrored = False
        Me.AddSplitColumnsPanel.Name = "AddSplitColumnsPanel"
        Me.AddSplitColumnsPanel.Size = New System.Drawing.Size(422, 34)
        Me.AddSplitColumnsPanel.TabIndex = 2
        '
        'ColumnCaptionPanel
        '
        Me.ColumnCaptionPanel.Location = New System.Drawing.Point(12, 0)
        Me.ColumnCaptionPanel.Mirrored = False
        Me.ColumnCaptionPanel.Name = "ColumnCaptionPanel"
        Me.ColumnCaptionPanel.Size = New System.Drawing.Size(422, 34)
        Me.ColumnCaptionPanel.TabIndex = 1
        '
        'AddSplitPanel
        '
        Me.AddSplitPanel.Location = New System.Drawing.Point(6, -200)
        Me.AddSplitPanel.Mirrored = False
        Me.AddSplitPanel.Name = "AddSplitPanel"
        Me.AddSplitPanel.Size = New System.Drawing.Size(422, 34)
        Me.AddSplitPanel.TabIndex = 2
        '
        'grpTextAlignements
        '
        Me.grpTextAlignements.Location = New System.Drawing.Point(3, 160)
        Me.grpTextAlignements.Mirrored = False
        Me.grpTextAlignements.Name = "grpTextAlignements"
        Me.grpTextAlignements.Size = New System.Drawing.Size(441, 67)
        Me.grpTextAlignements.TabIndex = 2
        Me.grpTextAlignements.TabStop = False
        Me.grpTextAlignements.Text = "Alginement"
        '
        'groupBoxText
        '
        Me.groupBoxText.Controls.Add(Me.choserTextColor)
        Me.groupBoxText.Controls.Add(Me.TransparncyTrackBar2)
        Me.groupBoxText.Controls.Add(Me.lblTextTransparancy)
        Me.groupBoxText.Controls.Add(Me.btnTextFont)
        Me.groupBoxText.Controls.Add(Me.cmboTextHorizontalAlign)
        Me.groupBoxText.Controls.Add(Me.cmboTextVerticalAlign)
        Me.groupBoxText.Controls.Add(Me.lblTextColor)
        Me.groupBoxText.Controls.Add(Me.lblTextHorizontalAlign)
        Me.groupBoxText.Controls.Add(Me.lblTextVerticalAlign)
        Me.groupBoxText.Dock = System.Windows.Forms.DockStyle.Top
        Me.groupBoxText.Location = New System.Drawing.Point(3, 3)
        Me.groupBoxText.Mirrored = False
        Me.groupBoxText.Name = "groupBoxText"
        Me.groupBoxText.Size = New System.Drawing.Size(441, 156)
        Me.groupBoxText.TabIndex = 0
        Me.groupBoxText.TabStop = False
        Me.groupBoxText.Text = "Text"
        '
        'choserTextColor
        '
        Me.choserTextColor.Color = System.Drawing.Color.Lime
        Me.choserTextColor.Image = My.Resources.Resources.textColor
        Me.choserTextColor.Location = New System.Drawing.Point(159, 71)
        Me.choserTextColor.MouseOverImage = My.Resources.Resources.textColorFill
        Me.choserTextColor.Name = "choserTextColor"
        Me.choserTextColor.Size = New System.Drawing.Size(40, 30)
        Me.choserTextColor.TabIndex = 9
        '
        'TransparncyTrackBar2
        '
        Me.TransparncyTrackBar2.Location = New System.Drawing.Point(155, 103)
        Me.TransparncyTrackBar2.MaximumValue = 255
        Me.TransparncyTrackBar2.Name = "TransparncyTrackBar2"
        Me.TransparncyTrackBar2.Size = New System.Drawing.Size(114, 20)
        Me.TransparncyTrackBar2.TabIndex = 5
        Me.TransparncyTrackBar2.Value = 0
        '
        'lblTextTransparancy
        '
        Me.lblTextTransparancy.AutoSize = True
        Me.lblTextTransparancy.Location = New System.Drawing.Point(8, 103)
        Me.lblTextTransparancy.Name = "lblTextTransparancy"
        Me.lblTextTransparancy.Size = New System.Drawing.Size(77, 13)
        Me.lblTextTransparancy.TabIndex = 4
        Me.lblTextTransparancy.Text = "Transparancy:"
        '
        'btnTextFont
        '
        Me.btnTextFont.Location = New System.Drawing.Point(159, 127)
        Me.btnTextFont.Name = "btnTextFont"
        Me.btnTextFont.Size = New System.Drawing.Size(75, 23)
        Me.btnTextFont.TabIndex = 3
        Me.btnTextFont.Text = "Font..."
        Me.btnTextFont.UseVisualStyleBackColor = True
        '
        'cmboTextHorizontalAlign
        '
        Me.cmboTextHorizontalAlign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboTextHorizontalAlign.FormattingEnabled = True
        Me.cmboTextHorizontalAlign.Location = New System.Drawing.Point(159, 45)
        Me.cmboTextHorizontalAlign.Name = "cmboTextHorizontalAlign"
        Me.cmboTextHorizontalAlign.Size = New System.Drawing.Size(78, 21)
        Me.cmboTextHorizontalAlign.TabIndex = 1
        '
        'cmboTextVerticalAlign
        '
        Me.cmboTextVerticalAlign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboTextVerticalAlign.FormattingEnabled = True
        Me.cmboTextVerticalAlign.Location = New System.Drawing.Point(159, 18)
        Me.cmboTextVerticalAlign.Name = "cmboTextVerticalAlign"
        Me.cmboTextVerticalAlign.Size = New System.Drawing.Size(78, 21)
        Me.cmboTextVerticalAlign.TabIndex = 0
        '
        'lblTextColor
        '
        Me.lblTextColor.AutoSize = True
        Me.lblTextColor.Location = New System.Drawing.Point(8, 75)
        Me.lblTextColor.Name = "lblTextColor"
        Me.lblTextColor.Size = New System.Drawing.Size(36, 13)
        Me.lblTextColor.TabIndex = 2
        Me.lblTextColor.Text = "Color:"
        '
        'lblTextHorizontalAlign
        '
        Me.lblTextHorizontalAlign.AutoSize = True
        Me.lblTextHorizontalAlign.Location = New System.Drawing.Point(8, 48)
        Me.lblTextHorizontalAlign.Name = "lblTextHorizontalAlign"
        Me.lblTextHorizontalAlign.Size = New System.Drawing.Size(84, 13)
        Me.lblTextHorizontalAlign.TabIndex = 1
        Me.lblTextHorizontalAlign.Text = "Horizontal align:"
        '
        'lblTextVerticalAlign
        '
        Me.lblTextVerticalAlign.AutoSize = True
        Me.lblTextVerticalAlign.Location = New System.Drawing.Point(8, 21)
        Me.lblTextVerticalAlign.Name = "lblTextVerticalAlign"
        Me.lblTextVerticalAlign.Size = New System.Drawing.Size(71, 13)
        Me.lblTextVerticalAlign.TabIndex = 0
        Me.lblTextVerticalAlign.Text = "Vertical align:"
        '
        'groupBoxImage
        '
        Me.groupBoxImage.Controls.Add(Me.trackImageTransparancy)
        Me.groupBoxImage.Controls.Add(Me.btnImageFile)
        Me.groupBoxImage.Controls.Add(Me.lblImageTransparancy)
        Me.groupBoxImage.Location = New System.Drawing.Point(3, 3)
        Me.groupBoxImage.Mirrored = False
        Me.groupBoxImage.Name = "groupBoxImage"
        Me.groupBoxImage.Size = New System.Drawing.Size(430, 82)
        Me.groupBoxImage.TabIndex = 3
        Me.groupBoxImage.TabStop = False
        '
        'trackImageTransparancy
        '
        Me.trackImageTransparancy.AutoSize = False
        Me.trackImageTransparancy.LargeChange = 1
        Me.trackImageTransparancy.Location = New System.Drawing.Point(119, 48)
        Me.trackImageTransparancy.Maximum = 255
        Me.trackImageTransparancy.Minimum = 1
        Me.trackImageTransparancy.Name = "trackImageTransparancy"
        Me.trackImageTransparancy.Size = New System.Drawing.Size(75, 24)
        Me.trackImageTransparancy.TabIndex = 1
        Me.trackImageTransparancy.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trackImageTransparancy.Value = 1
        '
        'btnImageFile
        '
        Me.btnImageFile.Location = New System.Drawing.Point(119, 19)
        Me.btnImageFile.Name = "btnImageFile"
        Me.btnImageFile.Size = New System.Drawing.Size(75, 23)
        Me.btnImageFile.TabIndex = 0
        Me.btnImageFile.Text = "Image..."
        Me.btnImageFile.UseVisualStyleBackColor = True
        '
        'lblImageTransparancy
        '
        Me.lblImageTransparancy.AutoSize = True
        Me.lblImageTransparancy.Location = New System.Drawing.Point(9, 48)
        Me.lblImageTransparancy.Name = "lblImageTransparancy"
        Me.lblImageTransparancy.Size = New System.Drawing.Size(72, 13)
        Me.lblImageTransparancy.TabIndex = 2
        Me.lblImageTransparancy.Text = "Transparany:"
        '
        'grpControlPoints
        '
        Me.grpControlPoints.Controls.Add(Me.DTPValue9)
        Me.grpControlPoints.Controls.Add(Me.lblPoint9)
        Me.grpControlPoints.Controls.Add(Me.lblDate9)
        Me.grpControlPoints.Controls.Add(Me.lblValue9)
        Me.grpControlPoints.Controls.Add(Me.txtValue9)
        Me.grpControlPoints.Controls.Add(Me.DTPValue8)
        Me.grpControlPoints.Controls.Add(Me.lblPoint8)
        Me.grpControlPoints.Controls.Add(Me.lblDate8)
        Me.grpControlPoints.Controls.Add(Me.lblValue8)
        Me.grpControlPoints.Controls.Add(Me.txtValue8)
        Me.grpControlPoints.Controls.Add(Me.DTPValue7)
        Me.grpControlPoints.Controls.Add(Me.lblPoint7)
        Me.grpControlPoints.Controls.Add(Me.lblDate7)
        Me.grpControlPoints.Controls.Add(Me.lblValue7)
        Me.grpControlPoints.Controls.Add(Me.txtValue7)
        Me.grpControlPoints.Controls.Add(Me.DTPValue6)
        Me.grpControlPoints.Controls.Add(Me.lblPoint6)
        Me.grpControlPoints.Controls.Add(Me.lblDate6)
        Me.grpControlPoints.Controls.Add(Me.lblValue6)
        Me.grpControlPoints.Controls.Add(Me.txtValue6)
        Me.grpControlPoints.Controls.Add(Me.DTPValue5)
        Me.grpControlPoints.Controls.Add(Me.lblPoint5)
        Me.grpControlPoints.Controls.Add(Me.lblDate5)
        Me.grpControlPoints.Controls.Add(Me.lblValue5)
        Me.grpControlPoints.Controls.Add(Me.txtValue5)
        Me.grpControlPoints.Controls.Add(Me.DTPValue4)
        Me.grpControlPoints.Controls.Add(Me.lblPoint4)
        Me.grpControlPoints.Controls.Add(Me.lblDate4)
        Me.grpControlPoints.Controls.Add(Me.lblValue4)
        Me.grpControlPoints.Controls.Add(Me.txtValue4)
        Me.grpControlPoints.Controls.Add(Me.DTPValue3)
        Me.grpControlPoints.Controls.Add(Me.lblPoint3)
        Me.grpControlPoints.Controls.Add(Me.lblDate3)
        Me.grpControlPoints.Controls.Add(Me.lblValue3)
        Me.grpControlPoints.Controls.Add(Me.txtValue3)
        Me.grpControlPoints.Controls.Add(Me.DTPValue2)
        Me.grpControlPoints.Controls.Add(Me.lblPoint2)
        Me.grpControlPoints.Controls.Add(Me.lblDate2)
        Me.grpControlPoints.Controls.Add(Me.lblValue2)
        Me.grpControlPoints.Controls.Add(Me.txtValue2)
        Me.grpControlPoints.Controls.Add(Me.DTPValue1)
        Me.grpControlPoints.Controls.Add(Me.lblPoint1)
        Me.grpControlPoints.Controls.Add(Me.lblDate1)
        Me.grpControlPoints.Controls.Add(Me.lblValue1)
        Me.grpControlPoints.Controls.Add(Me.txtValue1)
        Me.grpControlPoints.Location = New System.Drawing.Point(6, 6)
        Me.grpControlPoints.Mirrored = False
        Me.grpControlPoints.Name = "grpControlPoints"
        Me.grpControlPoints.Size = New System.Drawing.Size(427, 250)
        Me.grpControlPoints.TabIndex = 3
        Me.grpControlPoints.TabStop = False
        '
        'DTPValue9
        '
        Me.DTPValue9.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPValue9.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPValue9.Location = New System.Drawing.Point(96, 219)
        Me.DTPValue9.Name = "DTPValue9"
        Me.DTPValue9.Size = New System.Drawing.Size(142, 20)
        Me.DTPValue9.TabIndex = 8
        Me.DTPValue9.Visible = False
        '
        'lblPoint9
        '
        Me.lblPoint9.AutoSize = True
        Me.lblPoint9.Location = New System.Drawing.Point(6, 223)
        Me.lblPoint9.Name = "lblPoint9"
        Me.lblPoint9.Size = New System.Drawing.Size(44, 13)
        Me.lblPoint9.TabIndex = 40
        Me.lblPoint9.Text = "Point 9:"
        Me.lblPoint9.Visible = False
        '
        'lblDate9
        '
        Me.lblDate9.AutoSize = True
        Me.lblDate9.Location = New System.Drawing.Point(56, 223)
        Me.lblDate9.Name = "lblDate9"
        Me.lblDate9.Size = New System.Drawing.Size(34, 13)
        Me.lblDate9.TabIndex = 41
        Me.lblDate9.Text = "Date:"
        Me.lblDate9.Visible = False
        '
        'lblValue9
        '
        Me.lblValue9.AutoSize = True
        Me.lblValue9.Location = New System.Drawing.Point(249, 223)
        Me.lblValue9.Name = "lblValue9"
        Me.lblValue9.Size = New System.Drawing.Size(37, 13)
        Me.lblValue9.TabIndex = 42
        Me.lblValue9.Text = "Value:"
        Me.lblValue9.Visible = False
        '
        'txtValue9
        '
        Me.txtValue9.Location = New System.Drawing.Point(292, 220)
        Me.txtValue9.Name = "txtValue9"
        Me.txtValue9.Size = New System.Drawing.Size(77, 20)
        Me.txtValue9.TabIndex = 8
        Me.txtValue9.Visible = False
        '
        'DTPValue8
        '
        Me.DTPValue8.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPValue8.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPValue8.Location = New System.Drawing.Point(96, 193)
        Me.DTPValue8.Name = "DTPValue8"
        Me.DTPValue8.Size = New System.Drawing.Size(142, 20)
        Me.DTPValue8.TabIndex = 7
        Me.DTPValue8.Visible = False
        '
        'lblPoint8
        '
        Me.lblPoint8.AutoSize = True
        Me.lblPoint8.Location = New System.Drawing.Point(6, 197)
        Me.lblPoint8.Name = "lblPoint8"
        Me.lblPoint8.Size = New System.Drawing.Size(44, 13)
        Me.lblPoint8.TabIndex = 35
        Me.lblPoint8.Text = "Point 8:"
        Me.lblPoint8.Visible = False
        '
        'lblDate8
        '
        Me.lblDate8.AutoSize = True
        Me.lblDate8.Location = New System.Drawing.Point(56, 197)
        Me.lblDate8.Name = "lblDate8"
        Me.lblDate8.Size = New System.Drawing.Size(34, 13)
        Me.lblDate8.TabIndex = 36
        Me.lblDate8.Text = "Date:"
        Me.lblDate8.Visible = False
        '
        'lblValue8
        '
        Me.lblValue8.AutoSize = True
        Me.lblValue8.Location = New System.Drawing.Point(249, 197)
        Me.lblValue8.Name = "lblValue8"
        Me.lblValue8.Size = New System.Drawing.Size(37, 13)
        Me.lblValue8.TabIndex = 37
        Me.lblValue8.Text = "Value:"
        Me.lblValue8.Visible = False
        '
        'txtValue8
        '
        Me.txtValue8.Location = New System.Drawing.Point(292, 194)
        Me.txtValue8.Name = "txtValue8"
        Me.txtValue8.Size = New System.Drawing.Size(77, 20)
        Me.txtValue8.TabIndex = 7
        Me.txtValue8.Visible = False
        '
        'DTPValue7
        '
        Me.DTPValue7.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPValue7.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPValue7.Location = New System.Drawing.Point(96, 167)
        Me.DTPValue7.Name = "DTPValue7"
        Me.DTPValue7.Size = New System.Drawing.Size(142, 20)
        Me.DTPValue7.TabIndex = 6
        Me.DTPValue7.Visible = False
        '
        'lblPoint7
        '
        Me.lblPoint7.AutoSize = True
        Me.lblPoint7.Location = New System.Drawing.Point(6, 171)
        Me.lblPoint7.Name = "lblPoint7"
        Me.lblPoint7.Size = New System.Drawing.Size(44, 13)
        Me.lblPoint7.TabIndex = 30
        Me.lblPoint7.Text = "Point 7:"
        Me.lblPoint7.Visible = False
        '
        'lblDate7
        '
        Me.lblDate7.AutoSize = True
        Me.lblDate7.Location = New System.Drawing.Point(56, 171)
        Me.lblDate7.Name = "lblDate7"
        Me.lblDate7.Size = New System.Drawing.Size(34, 13)
        Me.lblDate7.TabIndex = 31
        Me.lblDate7.Text = "Date:"
        Me.lblDate7.Visible = False
        '
        'lblValue7
        '
        Me.lblValue7.AutoSize = True
        Me.lblValue7.Location = New System.Drawing.Point(249, 171)
        Me.lblValue7.Name = "lblValue7"
        Me.lblValue7.Size = New System.Drawing.Size(37, 13)
        Me.lblValue7.TabIndex = 32
        Me.lblValue7.Text = "Value:"
        Me.lblValue7.Visible = False
        '
        'txtValue7
        '
        Me.txtValue7.Location = New System.Drawing.Point(292, 168)
        Me.txtValue7.Name = "txtValue7"
        Me.txtValue7.Size = New System.Drawing.Size(77, 20)
        Me.txtValue7.TabIndex = 6
        Me.txtValue7.Visible = False
        '
        'DTPValue6
        '
        Me.DTPValue6.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPValue6.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPValue6.Location = New System.Drawing.Point(96, 141)
        Me.DTPValue6.Name = "DTPValue6"
        Me.DTPValue6.Size = New System.Drawing.Size(142, 20)
        Me.DTPValue6.TabIndex = 5
        Me.DTPValue6.Visible = False
        '
        'lblPoint6
        '
        Me.lblPoint6.AutoSize = True
        Me.lblPoint6.Location = New System.Drawing.Point(6, 145)
        Me.lblPoint6.Name = "lblPoint6"
        Me.lblPoint6.Size = New System.Drawing.Size(44, 13)
        Me.lblPoint6.TabIndex = 25
        Me.lblPoint6.Text = "Point 6:"
        Me.lblPoint6.Visible = False
        '
        'lblDate6
        '
        Me.lblDate6.AutoSize = True
        Me.lblDate6.Location = New System.Drawing.Point(56, 145)
        Me.lblDate6.Name = "lblDate6"
        Me.lblDate6.Size = New System.Drawing.Size(34, 13)
        Me.lblDate6.TabIndex = 26
        Me.lblDate6.Text = "Date:"
        Me.lblDate6.Visible = False
        '
        'lblValue6
        '
        Me.lblValue6.AutoSize = True
        Me.lblValue6.Location = New System.Drawing.Point(249, 145)
        Me.lblValue6.Name = "lblValue6"
        Me.lblValue6.Size = New System.Drawing.Size(37, 13)
        Me.lblValue6.TabIndex = 27
        Me.lblValue6.Text = "Value:"
        Me.lblValue6.Visible = False
        '
        'txtValue6
        '
        Me.txtValue6.Location = New System.Drawing.Point(292, 142)
        Me.txtValue6.Name = "txtValue6"
        Me.txtValue6.Size = New System.Drawing.Size(77, 20)
        Me.txtValue6.TabIndex = 5
        Me.txtValue6.Visible = False
        '
        'DTPValue5
        '
        Me.DTPValue5.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPValue5.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPValue5.Location = New System.Drawing.Point(96, 115)
        Me.DTPValue5.Name = "DTPValue5"
        Me.DTPValue5.Size = New System.Drawing.Size(142, 20)
        Me.DTPValue5.TabIndex = 4
        Me.DTPValue5.Visible = False
        '
        'lblPoint5
        '
        Me.lblPoint5.AutoSize = True
        Me.lblPoint5.Location = New System.Drawing.Point(6, 119)
        Me.lblPoint5.Name = "lblPoint5"
        Me.lblPoint5.Size = New System.Drawing.Size(44, 13)
        Me.lblPoint5.TabIndex = 20
        Me.lblPoint5.Text = "Point 5:"
        Me.lblPoint5.Visible = False
        '
        'lblDate5
        '
        Me.lblDate5.AutoSize = True
        Me.lblDate5.Location = New System.Drawing.Point(56, 119)
        Me.lblDate5.Name = "lblDate5"
        Me.lblDate5.Size = New System.Drawing.Size(34, 13)
        Me.lblDate5.TabIndex = 21
        Me.lblDate5.Text = "Date:"
        Me.lblDate5.Visible = False
        '
        'lblValue5
        '
        Me.lblValue5.AutoSize = True
        Me.lblValue5.Location = New System.Drawing.Point(249, 119)
        Me.lblValue5.Name = "lblValue5"
        Me.lblValue5.Size = New System.Drawing.Size(37, 13)
        Me.lblValue5.TabIndex = 22
        Me.lblValue5.Text = "Value:"
        Me.lblValue5.Visible = False
        '
        'txtValue5
        '
        Me.txtValue5.Location = New System.Drawing.Point(292, 116)
        Me.txtValue5.Name = "txtValue5"
        Me.txtValue5.Size = New System.Drawing.Size(77, 20)
        Me.txtValue5.TabIndex = 4
        Me.txtValue5.Visible = False
        '
        'DTPValue4
        '
        Me.DTPValue4.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPValue4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPValue4.Location = New System.Drawing.Point(96, 89)
        Me.DTPValue4.Name = "DTPValue4"
        Me.DTPValue4.Size = New System.Drawing.Size(142, 20)
        Me.DTPValue4.TabIndex = 3
        Me.DTPValue4.Visible = False
        '
        'lblPoint4
        '
        Me.lblPoint4.AutoSize = True
        Me.lblPoint4.Location = New System.Drawing.Point(6, 93)
        Me.lblPoint4.Name = "lblPoint4"
        Me.lblPoint4.Size = New System.Drawing.Size(44, 13)
        Me.lblPoint4.TabIndex = 15
        Me.lblPoint4.Text = "Point 4:"
        Me.lblPoint4.Visible = False
        '
        'lblDate4
        '
        Me.lblDate4.AutoSize = True
        Me.lblDate4.Location = New System.Drawing.Point(56, 93)
        Me.lblDate4.Name = "lblDate4"
        Me.lblDate4.Size = New System.Drawing.Size(34, 13)
        Me.lblDate4.TabIndex = 16
        Me.lblDate4.Text = "Date:"
        Me.lblDate4.Visible = False
        '
        'lblValue4
        '
        Me.lblValue4.AutoSize = True
        Me.lblValue4.Location = New System.Drawing.Point(249, 93)
        Me.lblValue4.Name = "lblValue4"
        Me.lblValue4.Size = New System.Drawing.Size(37, 13)
        Me.lblValue4.TabIndex = 17
        Me.lblValue4.Text = "Value:"
        Me.lblValue4.Visible = False
        '
        'txtValue4
        '
        Me.txtValue4.Location = New System.Drawing.Point(292, 90)
        Me.txtValue4.Name = "txtValue4"
        Me.txtValue4.Size = New System.Drawing.Size(77, 20)
        Me.txtValue4.TabIndex = 3
        Me.txtValue4.Visible = False
        '
        'DTPValue3
        '
        Me.DTPValue3.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPValue3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPValue3.Location = New System.Drawing.Point(96, 63)
        Me.DTPValue3.Name = "DTPValue3"
        Me.DTPValue3.Size = New System.Drawing.Size(142, 20)
        Me.DTPValue3.TabIndex = 2
        Me.DTPValue3.Visible = False
        '
        'lblPoint3
        '
        Me.lblPoint3.AutoSize = True
        Me.lblPoint3.Location = New System.Drawing.Point(6, 67)
        Me.lblPoint3.Name = "lblPoint3"
        Me.lblPoint3.Size = New System.Drawing.Size(44, 13)
        Me.lblPoint3.TabIndex = 10
        Me.lblPoint3.Text = "Point 3:"
        Me.lblPoint3.Visible = False
        '
        'lblDate3
        '
        Me.lblDate3.AutoSize = True
        Me.lblDate3.Location = New System.Drawing.Point(56, 67)
        Me.lblDate3.Name = "lblDate3"
        Me.lblDate3.Size = New System.Drawing.Size(34, 13)
        Me.lblDate3.TabIndex = 11
        Me.lblDate3.Text = "Date:"
        Me.lblDate3.Visible = False
        '
        'lblValue3
        '
        Me.lblValue3.AutoSize = True
        Me.lblValue3.Location = New System.Drawing.Point(249, 67)
        Me.lblValue3.Name = "lblValue3"
        Me.lblValue3.Size = New System.Drawing.Size(37, 13)
        Me.lblValue3.TabIndex = 12
        Me.lblValue3.Text = "Value:"
        Me.lblValue3.Visible = False
        '
        'txtValue3
        '
        Me.txtValue3.Location = New System.Drawing.Point(292, 64)
        Me.txtValue3.Name = "txtValue3"
        Me.txtValue3.Size = New System.Drawing.Size(77, 20)
        Me.txtValue3.TabIndex = 2
        Me.txtValue3.Visible = False
        '
        'DTPValue2
        '
        Me.DTPValue2.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPValue2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPValue2.Location = New System.Drawing.Point(96, 37)
        Me.DTPValue2.Name = "DTPValue2"
        Me.DTPValue2.Size = New System.Drawing.Size(142, 20)
        Me.DTPValue2.TabIndex = 1
        Me.DTPValue2.Visible = False
        '
        'lblPoint2
        '
        Me.lblPoint2.AutoSize = True
        Me.lblPoint2.Location = New System.Drawing.Point(6, 41)
        Me.lblPoint2.Name = "lblPoint2"
        Me.lblPoint2.Size = New System.Drawing.Size(44, 13)
        Me.lblPoint2.TabIndex = 5
        Me.lblPoint2.Text = "Point 2:"
        Me.lblPoint2.Visible = False
        '
        'lblDate2
        '
        Me.lblDate2.AutoSize = True
        Me.lblDate2.Location = New System.Drawing.Point(56, 41)
        Me.lblDate2.Name = "lblDate2"
        Me.lblDate2.Size = New System.Drawing.Size(34, 13)
        Me.lblDate2.TabIndex = 6
        Me.lblDate2.Text = "Date:"
        Me.lblDate2.Visible = False
        '
        'lblValue2
        '
        Me.lblValue2.AutoSize = True
        Me.lblValue2.Location = New System.Drawing.Point(249, 41)
        Me.lblValue2.Name = "lblValue2"
        Me.lblValue2.Size = New System.Drawing.Size(37, 13)
        Me.lblValue2.TabIndex = 7
        Me.lblValue2.Text = "Value:"
        Me.lblValue2.Visible = False
        '
        'txtValue2
        '
        Me.txtValue2.Location = New System.Drawing.Point(292, 38)
        Me.txtValue2.Name = "txtValue2"
        Me.txtValue2.Size = New System.Drawing.Size(77, 20)
        Me.txtValue2.TabIndex = 1
        Me.txtValue2.Visible = False
        '
        'DTPValue1
        '
        Me.DTPValue1.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DTPValue1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPValue1.Location = New System.Drawing.Point(96, 11)
        Me.DTPValue1.Name = "DTPValue1"
        Me.DTPValue1.Size = New System.Drawing.Size(142, 20)
        Me.DTPValue1.TabIndex = 0
        Me.DTPValue1.Visible = False
        '
        'lblPoint1
        '
        Me.lblPoint1.AutoSize = True
        Me.lblPoint1.Location = New System.Drawing.Point(6, 15)
        Me.lblPoint1.Name = "lblPoint1"
        Me.lblPoint1.Size = New System.Drawing.Size(44, 13)
        Me.lblPoint1.TabIndex = 0
        Me.lblPoint1.Text = "Point 1:"
        Me.lblPoint1.Visible = False
        '
        'lblDate1
        '
        Me.lblDate1.AutoSize = True
        Me.lblDate1.Location = New System.Drawing.Point(56, 15)
        Me.lblDate1.Name = "lblDate1"
        Me.lblDate1.Size = New System.Drawing.Size(34, 13)
        Me.lblDate1.TabIndex = 1
        Me.lblDate1.Text = "Date:"
        Me.lblDate1.Visible = False
        '
        'lblValue1
        '
        Me.lblValue1.AutoSize = True
        Me.lblValue1.Location = New System.Drawing.Point(249, 15)
        Me.lblValue1.Name = "lblValue1"
        Me.lblValue1.Size = New System.Drawing.Size(37, 13)
        Me.lblValue1.TabIndex = 2
        Me.lblValue1.Text = "Value:"
        Me.lblValue1.Visible = False
        '
        'txtValue1
        '
        Me.txtValue1.Location = New System.Drawing.Point(292, 12)
        Me.txtValue1.Name = "txtValue1"
        Me.txtValue1.Size = New System.Drawing.Size(77, 20)
        Me.txtValue1.TabIndex = 0
        Me.txtValue1.Visible = False
        '
        'grpSplits
        '
        Me.grpSplits.Controls.Add(Me.btnSetAsDefaults)
        Me.grpSplits.Controls.Add(Me.btnRestoreDefaults)
        Me.grpSplits.Controls.Add(Me.lstSplits)
        Me.grpSplits.Controls.Add(Me.btnRemoveSplit)
        Me.grpSplits.Controls.Add(Me.txtNewSplit)
        Me.grpSplits.Controls.Add(Me.lblNewSplit)
        Me.grpSplits.Controls.Add(Me.btnAddNewSplit)
        Me.grpSplits.Location = New System.Drawing.Point(10, 6)
        Me.grpSplits.Mirrored = False
        Me.grpSplits.Name = "grpSplits"
        Me.grpSplits.Size = New System.Drawing.Size(423, 176)
        Me.grpSplits.TabIndex = 0
        Me.grpSplits.TabStop = False
        '
        'btnSetAsDefaults
        '
        Me.btnSetAsDefaults.Location = New System.Drawing.Point(50, 100)
        Me.btnSetAsDefaults.Name = "btnSetAsDefaults"
        Me.btnSetAsDefaults.Size = New System.Drawing.Size(172, 23)
        Me.btnSetAsDefaults.TabIndex = 6
        Me.btnSetAsDefaults.Text = "Set as Defaults"
        Me.btnSetAsDefaults.UseVisualStyleBackColor = True
        '
        'btnRestoreDefaults
        '
        Me.btnRestoreDefaults.Location = New System.Drawing.Point(50, 71)
        Me.btnRestoreDefaults.Name = "btnRestoreDefaults"
        Me.btnRestoreDefaults.Size = New System.Drawing.Size(172, 23)
        Me.btnRestoreDefaults.TabIndex = 5
        Me.btnRestoreDefaults.Text = "Restore Defaults"
        Me.btnRestoreDefaults.UseVisualStyleBackColor = True
        '
        'lstSplits
        '
        Me.lstSplits.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CH_Split})
        Me.lstSplits.FullRowSelect = True
        Me.lstSplits.GridLines = True
        Me.lstSplits.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstSplits.LabelWrap = False
        Me.lstSplits.Location = New System.Drawing.Point(228, 13)
        Me.lstSplits.Name = "lstSplits"
        Me.lstSplits.Size = New System.Drawing.Size(106, 153)
        Me.lstSplits.TabIndex = 0
        Me.lstSplits.UseCompatibleStateImageBehavior = False
        Me.lstSplits.View = System.Windows.Forms.View.Details
        '
        'CH_Split
        '
        Me.CH_Split.Text = "Split"
        Me.CH_Split.Width = 100
        '
        'btnRemoveSplit
        '
        Me.btnRemoveSplit.Location = New System.Drawing.Point(179, 42)
        Me.btnRemoveSplit.Name = "btnRemoveSplit"
        Me.btnRemoveSplit.Size = New System.Drawing.Size(43, 23)
        Me.btnRemoveSplit.TabIndex = 2
        Me.btnRemoveSplit.Text = "<"
        Me.btnRemoveSplit.UseVisualStyleBackColor = True
        '
        'txtNewSplit
        '
        Me.txtNewSplit.Location = New System.Drawing.Point(110, 15)
        Me.txtNewSplit.Name = "txtNewSplit"
        Me.txtNewSplit.Size = New System.Drawing.Size(63, 20)
        Me.txtNewSplit.TabIndex = 4
        '
        'lblNewSplit
        '
        Me.lblNewSplit.AutoSize = True
        Me.lblNewSplit.Location = New System.Drawing.Point(10, 18)
        Me.lblNewSplit.Name = "lblNewSplit"
        Me.lblNewSplit.Size = New System.Drawing.Size(89, 13)
        Me.lblNewSplit.TabIndex = 3
        Me.lblNewSplit.Text = "Enter New Level:"
        '
        'btnAddNewSplit
        '
        Me.btnAddNewSplit.Location = New System.Drawing.Point(179, 13)
        Me.btnAddNewSplit.Name = "btnAddNewSplit"
        Me.btnAddNewSplit.Size = New System.Drawing.Size(43, 23)
        Me.btnAddNewSplit.TabIndex = 1
        Me.btnAddNewSplit.Text = ">"
        Me.btnAddNewSplit.UseVisualStyleBackColor = True
        '
        'frm_TechnicalDrawingProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(455, 476)
        Me.Controls.Add(Me.btnSetDrawingDefault)
        Me.Controls.Add(Me.btnRestoreDrawingDefautls)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_TechnicalDrawingProperties"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.tabBackSettings.ResumeLayout(False)
        Me.tabColorStyle.ResumeLayout(False)
        Me.tabSplitsColor.ResumeLayout(False)
        Me.tabText.ResumeLayout(False)
        Me.tabText.PerformLayout()
        Me.tabImage.ResumeLayout(False)
        Me.tabControlPoints.ResumeLayout(False)
        Me.tabSplits.ResumeLayout(False)
        Me.groupBoxBackground.ResumeLayout(False)
        Me.groupBoxBackground.PerformLayout()
        Me.groupBoxSize.ResumeLayout(False)
        Me.groupBoxSize.PerformLayout()
        CType(Me.numericUpDownRadius, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBoxFill.ResumeLayout(False)
        Me.groupBoxFill.PerformLayout()
        Me.groupBoxLine.ResumeLayout(False)
        Me.groupBoxLine.PerformLayout()
        Me.groupBoxText.ResumeLayout(False)
        Me.groupBoxText.PerformLayout()
        Me.groupBoxImage.ResumeLayout(False)
        Me.groupBoxImage.PerformLayout()
        CType(Me.trackImageTransparancy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpControlPoints.ResumeLayout(False)
        Me.grpControlPoints.PerformLayout()
        Me.grpSplits.ResumeLayout(False)
        Me.grpSplits.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
