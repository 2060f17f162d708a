Imports OfficePickers.ColorPicker
Partial Class frm_Properties_Chart
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Properties_Chart))
        Me.ImageList_Weight = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_Style = New System.Windows.Forms.ImageList(Me.components)
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New ChartControl.cntrl_TabPageEx()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage4 = New ChartControl.cntrl_TabPageEx()
        Me.groupVolumeBars = New ChartControl.cntl_GroupBoxEx()
        Me.cmboVolumeBarsWeight = New System.Windows.Forms.ComboBox()
        Me.lblVolumeBarsWeight = New System.Windows.Forms.Label()
        Me.groupBoxChartBackground = New ChartControl.cntl_GroupBoxEx()
        Me.lblChartAreaBackColor = New System.Windows.Forms.Label()
        Me.ComboBoxColorPicker_Chart_Area_Background = New OfficePickers.ColorPicker.ComboBoxColorPicker()
        Me.TabPage6 = New ChartControl.cntrl_TabPageEx()
        Me.groupBoxSeriesTypeColor = New ChartControl.cntl_GroupBoxEx()
        Me.lblChartPriceUpOut = New System.Windows.Forms.Label()
        Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline = New OfficePickers.ColorPicker.ComboBoxColorPicker()
        Me.lblChartPriceDownOut = New System.Windows.Forms.Label()
        Me.ComboBoxColorPicker_Chart_PriceStyle_Upoutline = New OfficePickers.ColorPicker.ComboBoxColorPicker()
        Me.ComboBox_Chart_PriceStyle_Type = New System.Windows.Forms.ComboBox()
        Me.lblChartPriceType = New System.Windows.Forms.Label()
        Me.TabPage5 = New ChartControl.cntrl_TabPageEx()
        Me.CheckBox_Chart_Options_ChartDrag = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Chart_Options_Showyaxis = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Chart_Options_Showxaxis = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Chart_Options_Showtitle = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Chart_Options_Showadjustmentmarks = New System.Windows.Forms.CheckBox()
        Me.ChartWinControl2 = New RalreVel.TickerForm.ChartWinControl()
        Me.TabPage2 = New ChartControl.cntrl_TabPageEx()
        Me.TabControl3 = New System.Windows.Forms.TabControl()
        Me.TabPage7 = New ChartControl.cntrl_TabPageEx()
        Me.Button_XAxis_Area_Font = New System.Windows.Forms.Button()
        Me.NumericUpDown_XAxis_Area_Height = New System.Windows.Forms.NumericUpDown()
        Me.lblXAreaHeight = New System.Windows.Forms.Label()
        Me.lblXAreaFore = New System.Windows.Forms.Label()
        Me.lblXAreaBack = New System.Windows.Forms.Label()
        Me.ComboBoxColorPicker_XAxis_Area_Foreground = New OfficePickers.ColorPicker.ComboBoxColorPicker()
        Me.ComboBoxColorPicker_XAxis_Area_Background = New OfficePickers.ColorPicker.ComboBoxColorPicker()
        Me.TabPage8 = New ChartControl.cntrl_TabPageEx()
        Me.ComboBox_XAxis_Grid_Weight = New ChartControl.cntrl_ComboIcon()
        Me.CheckBox_XAxis_Grid_Showgrid = New System.Windows.Forms.CheckBox()
        Me.ComboBoxColorPicker_XAxis_Grid_Color = New OfficePickers.ColorPicker.ComboBoxColorPicker()
        Me.lblXGridColor = New System.Windows.Forms.Label()
        Me.lblXGridWeight = New System.Windows.Forms.Label()
        Me.lblXGridStyle = New System.Windows.Forms.Label()
        Me.ComboBox_XAxis_Grid_Style = New ChartControl.cntrl_ComboIcon()
        Me.TabPage11 = New ChartControl.cntrl_TabPageEx()
        Me.CheckBox_XAxis_Options_Showtwoxaxes = New System.Windows.Forms.CheckBox()
        Me.CheckBox_XAxis_Options_Showxaxisinlastarea = New System.Windows.Forms.CheckBox()
        Me.CheckBox_XAxis_Options_Showlabels = New System.Windows.Forms.CheckBox()
        Me.ChartWinControl3 = New RalreVel.TickerForm.ChartWinControl()
        Me.TabPage3 = New ChartControl.cntrl_TabPageEx()
        Me.TabControl4 = New System.Windows.Forms.TabControl()
        Me.TabPage9 = New ChartControl.cntrl_TabPageEx()
        Me.Button_YAxis_Area_Font = New System.Windows.Forms.Button()
        Me.lblYAreaFore = New System.Windows.Forms.Label()
        Me.lblYAreaBack = New System.Windows.Forms.Label()
        Me.ComboBoxColorPicker_YAxis_Area_Foreground = New OfficePickers.ColorPicker.ComboBoxColorPicker()
        Me.ComboBoxColorPicker_YAxis_Area_Background = New OfficePickers.ColorPicker.ComboBoxColorPicker()
        Me.TabPage10 = New ChartControl.cntrl_TabPageEx()
        Me.ComboBox_YAxis_Grid_Weight = New ChartControl.cntrl_ComboIcon()
        Me.CheckBox_YAxis_Grid_Showgrid = New System.Windows.Forms.CheckBox()
        Me.ComboBoxColorPicker_YAxis_Grid_Color = New OfficePickers.ColorPicker.ComboBoxColorPicker()
        Me.lblYGridColor = New System.Windows.Forms.Label()
        Me.lblYGridWeight = New System.Windows.Forms.Label()
        Me.lblYGridStyle = New System.Windows.Forms.Label()
        Me.ComboBox_YAxis_Grid_Style = New ChartControl.cntrl_ComboIcon()
        Me.TabPage12 = New ChartControl.cntrl_TabPageEx()
        Me.CheckBox_YAxis_Options_ShowLatestValue = New System.Windows.Forms.CheckBox()
        Me.ComboBox_YAxis_Options_Alignment = New System.Windows.Forms.ComboBox()
        Me.lblYOptionsScale = New System.Windows.Forms.Label()
        Me.lblYOptionsAlign = New System.Windows.Forms.Label()
        Me.ComboBox_YAxis_Options_Scale = New System.Windows.Forms.ComboBox()
        Me.CheckBox_YAxis_Options_Showlabel = New System.Windows.Forms.CheckBox()
        Me.ChartWinControl4 = New RalreVel.TickerForm.ChartWinControl()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.groupVolumeBars.SuspendLayout()
        Me.groupBoxChartBackground.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.groupBoxSeriesTypeColor.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        CType(Me.NumericUpDown_XAxis_Area_Height, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage8.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabControl4.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList_Weight
        '
        Me.ImageList_Weight.ImageStream = CType(resources.GetObject("ImageList_Weight.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_Weight.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_Weight.Images.SetKeyName(0, "width_1.gif")
        Me.ImageList_Weight.Images.SetKeyName(1, "width_2.gif")
        Me.ImageList_Weight.Images.SetKeyName(2, "width_3.gif")
        Me.ImageList_Weight.Images.SetKeyName(3, "width_4.gif")
        Me.ImageList_Weight.Images.SetKeyName(4, "width_5.gif")
        Me.ImageList_Weight.Images.SetKeyName(5, "width_1-over.gif")
        Me.ImageList_Weight.Images.SetKeyName(6, "width_2-over.gif")
        Me.ImageList_Weight.Images.SetKeyName(7, "width_3-over.gif")
        Me.ImageList_Weight.Images.SetKeyName(8, "width_4-over.gif")
        Me.ImageList_Weight.Images.SetKeyName(9, "width_5-over.gif")
        '
        'ImageList_Style
        '
        Me.ImageList_Style.ImageStream = CType(resources.GetObject("ImageList_Style.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_Style.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_Style.Images.SetKeyName(0, "solid.gif")
        Me.ImageList_Style.Images.SetKeyName(1, "dash.gif")
        Me.ImageList_Style.Images.SetKeyName(2, "dot2.gif")
        Me.ImageList_Style.Images.SetKeyName(3, "dash_dot.gif")
        Me.ImageList_Style.Images.SetKeyName(4, "dash_dot_dot.gif")
        Me.ImageList_Style.Images.SetKeyName(5, "solid-over.gif")
        Me.ImageList_Style.Images.SetKeyName(6, "dash-over.gif")
        Me.ImageList_Style.Images.SetKeyName(7, "dot-over.gif")
        Me.ImageList_Style.Images.SetKeyName(8, "dash_dot-over.gif")
        Me.ImageList_Style.Images.SetKeyName(9, "dash_dot_dot-over.gif")
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(510, 366)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(591, 366)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'FontDialog1
        '
        Me.FontDialog1.Color = System.Drawing.SystemColors.ControlText
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(12, 11)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(654, 349)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TabControl2)
        Me.TabPage1.Controls.Add(Me.ChartWinControl2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Mirrored = False
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(646, 323)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Chart"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Location = New System.Drawing.Point(357, 6)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(283, 310)
        Me.TabControl2.TabIndex = 0
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.groupVolumeBars)
        Me.TabPage4.Controls.Add(Me.groupBoxChartBackground)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Mirrored = False
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(275, 284)
        Me.TabPage4.TabIndex = 0
        Me.TabPage4.Text = "Area"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'groupVolumeBars
        '
        Me.groupVolumeBars.Controls.Add(Me.cmboVolumeBarsWeight)
        Me.groupVolumeBars.Controls.Add(Me.lblVolumeBarsWeight)
        Me.groupVolumeBars.Location = New System.Drawing.Point(7, 82)
        Me.groupVolumeBars.Mirrored = False
        Me.groupVolumeBars.Name = "groupVolumeBars"
        Me.groupVolumeBars.Size = New System.Drawing.Size(260, 70)
        Me.groupVolumeBars.TabIndex = 26
        Me.groupVolumeBars.TabStop = False
        Me.groupVolumeBars.Text = "Volume Bars"
        '
        'cmboVolumeBarsWeight
        '
        Me.cmboVolumeBarsWeight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboVolumeBarsWeight.FormattingEnabled = True
        Me.cmboVolumeBarsWeight.Location = New System.Drawing.Point(135, 19)
        Me.cmboVolumeBarsWeight.Name = "cmboVolumeBarsWeight"
        Me.cmboVolumeBarsWeight.Size = New System.Drawing.Size(105, 21)
        Me.cmboVolumeBarsWeight.TabIndex = 26
        '
        'lblVolumeBarsWeight
        '
        Me.lblVolumeBarsWeight.AutoSize = True
        Me.lblVolumeBarsWeight.Location = New System.Drawing.Point(6, 22)
        Me.lblVolumeBarsWeight.Name = "lblVolumeBarsWeight"
        Me.lblVolumeBarsWeight.Size = New System.Drawing.Size(45, 13)
        Me.lblVolumeBarsWeight.TabIndex = 25
        Me.lblVolumeBarsWeight.Text = "Weight:"
        '
        'groupBoxChartBackground
        '
        Me.groupBoxChartBackground.Controls.Add(Me.lblChartAreaBackColor)
        Me.groupBoxChartBackground.Controls.Add(Me.ComboBoxColorPicker_Chart_Area_Background)
        Me.groupBoxChartBackground.Location = New System.Drawing.Point(7, 6)
        Me.groupBoxChartBackground.Mirrored = False
        Me.groupBoxChartBackground.Name = "groupBoxChartBackground"
        Me.groupBoxChartBackground.Size = New System.Drawing.Size(260, 70)
        Me.groupBoxChartBackground.TabIndex = 0
        Me.groupBoxChartBackground.TabStop = False
        Me.groupBoxChartBackground.Text = "Background"
        '
        'lblChartAreaBackColor
        '
        Me.lblChartAreaBackColor.AutoSize = True
        Me.lblChartAreaBackColor.Location = New System.Drawing.Point(6, 22)
        Me.lblChartAreaBackColor.Name = "lblChartAreaBackColor"
        Me.lblChartAreaBackColor.Size = New System.Drawing.Size(36, 13)
        Me.lblChartAreaBackColor.TabIndex = 25
        Me.lblChartAreaBackColor.Text = "Color:"
        '
        'ComboBoxColorPicker_Chart_Area_Background
        '
        Me.ComboBoxColorPicker_Chart_Area_Background.Color = System.Drawing.Color.Black
        Me.ComboBoxColorPicker_Chart_Area_Background.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxColorPicker_Chart_Area_Background.DropDownHeight = 1
        Me.ComboBoxColorPicker_Chart_Area_Background.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxColorPicker_Chart_Area_Background.DropDownWidth = 1
        Me.ComboBoxColorPicker_Chart_Area_Background.FormattingEnabled = True
        Me.ComboBoxColorPicker_Chart_Area_Background.IntegralHeight = False
        Me.ComboBoxColorPicker_Chart_Area_Background.ItemHeight = 16
        Me.ComboBoxColorPicker_Chart_Area_Background.Items.AddRange(New Object() { _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color"})
        Me.ComboBoxColorPicker_Chart_Area_Background.Location = New System.Drawing.Point(135, 19)
        Me.ComboBoxColorPicker_Chart_Area_Background.Name = "ComboBoxColorPicker_Chart_Area_Background"
        Me.ComboBoxColorPicker_Chart_Area_Background.Size = New System.Drawing.Size(105, 22)
        Me.ComboBoxColorPicker_Chart_Area_Background.TabIndex = 0
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.groupBoxSeriesTypeColor)
        Me.TabPage6.Controls.Add(Me.ComboBox_Chart_PriceStyle_Type)
        Me.TabPage6.Controls.Add(Me.lblChartPriceType)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Mirrored = False
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(275, 284)
        Me.TabPage6.TabIndex = 2
        Me.TabPage6.Text = "Price Style"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'groupBoxSeriesTypeColor
        '
        Me.groupBoxSeriesTypeColor.Controls.Add(Me.lblChartPriceUpOut)
        Me.groupBoxSeriesTypeColor.Controls.Add(Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline)
        Me.groupBoxSeriesTypeColor.Controls.Add(Me.lblChartPriceDownOut)
        Me.groupBoxSeriesTypeColor.Controls.Add(Me.ComboBoxColorPicker_Chart_PriceStyle_Upoutline)
        Me.groupBoxSeriesTypeColor.Location = New System.Drawing.Point(7, 39)
        Me.groupBoxSeriesTypeColor.Mirrored = False
        Me.groupBoxSeriesTypeColor.Name = "groupBoxSeriesTypeColor"
        Me.groupBoxSeriesTypeColor.Size = New System.Drawing.Size(260, 89)
        Me.groupBoxSeriesTypeColor.TabIndex = 37
        Me.groupBoxSeriesTypeColor.TabStop = False
        Me.groupBoxSeriesTypeColor.Text = "Color"
        '
        'lblChartPriceUpOut
        '
        Me.lblChartPriceUpOut.AutoSize = True
        Me.lblChartPriceUpOut.Location = New System.Drawing.Point(11, 22)
        Me.lblChartPriceUpOut.Name = "lblChartPriceUpOut"
        Me.lblChartPriceUpOut.Size = New System.Drawing.Size(24, 13)
        Me.lblChartPriceUpOut.TabIndex = 35
        Me.lblChartPriceUpOut.Text = "Up:"
        '
        'ComboBoxColorPicker_Chart_PriceStyle_Downoutline
        '
        Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline.Color = System.Drawing.Color.Black
        Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline.DropDownHeight = 1
        Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline.DropDownWidth = 1
        Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline.FormattingEnabled = True
        Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline.IntegralHeight = False
        Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline.ItemHeight = 16
        Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline.Items.AddRange(New Object() { _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color"})
        Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline.Location = New System.Drawing.Point(135, 47)
        Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline.Name = "ComboBoxColorPicker_Chart_PriceStyle_Downoutline"
        Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline.Size = New System.Drawing.Size(105, 22)
        Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline.TabIndex = 3
        '
        'lblChartPriceDownOut
        '
        Me.lblChartPriceDownOut.AutoSize = True
        Me.lblChartPriceDownOut.Location = New System.Drawing.Point(11, 50)
        Me.lblChartPriceDownOut.Name = "lblChartPriceDownOut"
        Me.lblChartPriceDownOut.Size = New System.Drawing.Size(38, 13)
        Me.lblChartPriceDownOut.TabIndex = 36
        Me.lblChartPriceDownOut.Text = "Down:"
        '
        'ComboBoxColorPicker_Chart_PriceStyle_Upoutline
        '
        Me.ComboBoxColorPicker_Chart_PriceStyle_Upoutline.Color = System.Drawing.Color.Black
        Me.ComboBoxColorPicker_Chart_PriceStyle_Upoutline.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxColorPicker_Chart_PriceStyle_Upoutline.DropDownHeight = 1
        Me.ComboBoxColorPicker_Chart_PriceStyle_Upoutline.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxColorPicker_Chart_PriceStyle_Upoutline.DropDownWidth = 1
        Me.ComboBoxColorPicker_Chart_PriceStyle_Upoutline.FormattingEnabled = True
        Me.ComboBoxColorPicker_Chart_PriceStyle_Upoutline.IntegralHeight = False
        Me.ComboBoxColorPicker_Chart_PriceStyle_Upoutline.ItemHeight = 16
        Me.ComboBoxColorPicker_Chart_PriceStyle_Upoutline.Items.AddRange(New Object() { _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color"})
        Me.ComboBoxColorPicker_Chart_PriceStyle_Upoutline.Location = New System.Drawing.Point(135, 19)
        Me.ComboBoxColorPicker_Chart_PriceStyle_Upoutline.Name = "ComboBoxColorPicker_Chart_PriceStyle_Upoutline"
        Me.ComboBoxColorPicker_Chart_PriceStyle_Upoutline.Size = New System.Drawing.Size(105, 22)
        Me.ComboBoxColorPicker_Chart_PriceStyle_Upoutline.TabIndex = 1
        '
        'ComboBox_Chart_PriceStyle_Type
        '
        Me.ComboBox_Chart_PriceStyle_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Chart_PriceStyle_Type.FormattingEnabled = True
        Me.ComboBox_Chart_PriceStyle_Type.Location = New System.Drawing.Point(135, 12)
        Me.ComboBox_Chart_PriceStyle_Type.Name = "ComboBox_Chart_PriceStyle_Type"
        Me.ComboBox_Chart_PriceStyle_Type.Size = New System.Drawing.Size(105, 21)
        Me.ComboBox_Chart_PriceStyle_Type.TabIndex = 0
        '
        'lblChartPriceType
        '
        Me.lblChartPriceType.AutoSize = True
        Me.lblChartPriceType.Location = New System.Drawing.Point(11, 15)
        Me.lblChartPriceType.Name = "lblChartPriceType"
        Me.lblChartPriceType.Size = New System.Drawing.Size(35, 13)
        Me.lblChartPriceType.TabIndex = 25
        Me.lblChartPriceType.Text = "Type:"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.CheckBox_Chart_Options_ChartDrag)
        Me.TabPage5.Controls.Add(Me.CheckBox_Chart_Options_Showyaxis)
        Me.TabPage5.Controls.Add(Me.CheckBox_Chart_Options_Showxaxis)
        Me.TabPage5.Controls.Add(Me.CheckBox_Chart_Options_Showtitle)
        Me.TabPage5.Controls.Add(Me.CheckBox_Chart_Options_Showadjustmentmarks)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Mirrored = False
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(275, 284)
        Me.TabPage5.TabIndex = 1
        Me.TabPage5.Text = "Options"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'CheckBox_Chart_Options_ChartDrag
        '
        Me.CheckBox_Chart_Options_ChartDrag.AutoSize = True
        Me.CheckBox_Chart_Options_ChartDrag.Checked = True
        Me.CheckBox_Chart_Options_ChartDrag.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Chart_Options_ChartDrag.Location = New System.Drawing.Point(11, 107)
        Me.CheckBox_Chart_Options_ChartDrag.Name = "CheckBox_Chart_Options_ChartDrag"
        Me.CheckBox_Chart_Options_ChartDrag.Size = New System.Drawing.Size(79, 17)
        Me.CheckBox_Chart_Options_ChartDrag.TabIndex = 5
        Me.CheckBox_Chart_Options_ChartDrag.Text = "Chart Drag"
        Me.CheckBox_Chart_Options_ChartDrag.UseVisualStyleBackColor = True
        '
        'CheckBox_Chart_Options_Showyaxis
        '
        Me.CheckBox_Chart_Options_Showyaxis.AutoSize = True
        Me.CheckBox_Chart_Options_Showyaxis.Location = New System.Drawing.Point(11, 38)
        Me.CheckBox_Chart_Options_Showyaxis.Name = "CheckBox_Chart_Options_Showyaxis"
        Me.CheckBox_Chart_Options_Showyaxis.Size = New System.Drawing.Size(84, 17)
        Me.CheckBox_Chart_Options_Showyaxis.TabIndex = 1
        Me.CheckBox_Chart_Options_Showyaxis.Text = "Show y-axis"
        Me.CheckBox_Chart_Options_Showyaxis.UseVisualStyleBackColor = True
        '
        'CheckBox_Chart_Options_Showxaxis
        '
        Me.CheckBox_Chart_Options_Showxaxis.AutoSize = True
        Me.CheckBox_Chart_Options_Showxaxis.Location = New System.Drawing.Point(11, 15)
        Me.CheckBox_Chart_Options_Showxaxis.Name = "CheckBox_Chart_Options_Showxaxis"
        Me.CheckBox_Chart_Options_Showxaxis.Size = New System.Drawing.Size(84, 17)
        Me.CheckBox_Chart_Options_Showxaxis.TabIndex = 0
        Me.CheckBox_Chart_Options_Showxaxis.Text = "Show x-axis"
        Me.CheckBox_Chart_Options_Showxaxis.UseVisualStyleBackColor = True
        '
        'CheckBox_Chart_Options_Showtitle
        '
        Me.CheckBox_Chart_Options_Showtitle.AutoSize = True
        Me.CheckBox_Chart_Options_Showtitle.Location = New System.Drawing.Point(11, 61)
        Me.CheckBox_Chart_Options_Showtitle.Name = "CheckBox_Chart_Options_Showtitle"
        Me.CheckBox_Chart_Options_Showtitle.Size = New System.Drawing.Size(73, 17)
        Me.CheckBox_Chart_Options_Showtitle.TabIndex = 2
        Me.CheckBox_Chart_Options_Showtitle.Text = "Show title"
        Me.CheckBox_Chart_Options_Showtitle.UseVisualStyleBackColor = True
        '
        'CheckBox_Chart_Options_Showadjustmentmarks
        '
        Me.CheckBox_Chart_Options_Showadjustmentmarks.AutoSize = True
        Me.CheckBox_Chart_Options_Showadjustmentmarks.Location = New System.Drawing.Point(11, 84)
        Me.CheckBox_Chart_Options_Showadjustmentmarks.Name = "CheckBox_Chart_Options_Showadjustmentmarks"
        Me.CheckBox_Chart_Options_Showadjustmentmarks.Size = New System.Drawing.Size(140, 17)
        Me.CheckBox_Chart_Options_Showadjustmentmarks.TabIndex = 3
        Me.CheckBox_Chart_Options_Showadjustmentmarks.Text = "Show adjustment marks"
        Me.CheckBox_Chart_Options_Showadjustmentmarks.UseVisualStyleBackColor = True
        '
        'ChartWinControl2
        '
        Me.ChartWinControl2.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ChartWinControl2.CausesValidation = False
        Me.ChartWinControl2.DefaultFormulas = "MAIN;VOL"
        Me.ChartWinControl2.Designing = False
        Me.ChartWinControl2.Enabled = False
        Me.ChartWinControl2.EndTime = New Date(CType(0, Long))
        Me.ChartWinControl2.FavoriteFormulas = "VOLMA;RSI;CCI;OBV;ATR;FastSTO;SlowSTO;ROC;TRIX;WR;AD;CMF;PPO;StochRSI;ULT;BBW" & _
    "idth;PVO"
        Me.ChartWinControl2.IntradayInfo = Nothing
        Me.ChartWinControl2.Location = New System.Drawing.Point(6, 5)
        Me.ChartWinControl2.MaxPrice = 0.0R
        Me.ChartWinControl2.MinPrice = 0.0R
        Me.ChartWinControl2.Name = "ChartWinControl2"
        Me.ChartWinControl2.PriceLabelFormat = Nothing
        Me.ChartWinControl2.Size = New System.Drawing.Size(345, 311)
        Me.ChartWinControl2.StartTime = New Date(CType(0, Long))
        Me.ChartWinControl2.TabIndex = 36
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TabControl3)
        Me.TabPage2.Controls.Add(Me.ChartWinControl3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Mirrored = False
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(646, 323)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "X-Axis"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabControl3
        '
        Me.TabControl3.Controls.Add(Me.TabPage7)
        Me.TabControl3.Controls.Add(Me.TabPage8)
        Me.TabControl3.Controls.Add(Me.TabPage11)
        Me.TabControl3.Location = New System.Drawing.Point(357, 6)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(283, 310)
        Me.TabControl3.TabIndex = 0
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.Button_XAxis_Area_Font)
        Me.TabPage7.Controls.Add(Me.NumericUpDown_XAxis_Area_Height)
        Me.TabPage7.Controls.Add(Me.lblXAreaHeight)
        Me.TabPage7.Controls.Add(Me.lblXAreaFore)
        Me.TabPage7.Controls.Add(Me.lblXAreaBack)
        Me.TabPage7.Controls.Add(Me.ComboBoxColorPicker_XAxis_Area_Foreground)
        Me.TabPage7.Controls.Add(Me.ComboBoxColorPicker_XAxis_Area_Background)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Mirrored = False
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(275, 284)
        Me.TabPage7.TabIndex = 0
        Me.TabPage7.Text = "Area"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'Button_XAxis_Area_Font
        '
        Me.Button_XAxis_Area_Font.Location = New System.Drawing.Point(135, 94)
        Me.Button_XAxis_Area_Font.Name = "Button_XAxis_Area_Font"
        Me.Button_XAxis_Area_Font.Size = New System.Drawing.Size(105, 23)
        Me.Button_XAxis_Area_Font.TabIndex = 3
        Me.Button_XAxis_Area_Font.Text = "Font..."
        Me.Button_XAxis_Area_Font.UseVisualStyleBackColor = True
        '
        'NumericUpDown_XAxis_Area_Height
        '
        Me.NumericUpDown_XAxis_Area_Height.Location = New System.Drawing.Point(135, 12)
        Me.NumericUpDown_XAxis_Area_Height.Name = "NumericUpDown_XAxis_Area_Height"
        Me.NumericUpDown_XAxis_Area_Height.Size = New System.Drawing.Size(105, 20)
        Me.NumericUpDown_XAxis_Area_Height.TabIndex = 0
        '
        'lblXAreaHeight
        '
        Me.lblXAreaHeight.AutoSize = True
        Me.lblXAreaHeight.Location = New System.Drawing.Point(10, 14)
        Me.lblXAreaHeight.Name = "lblXAreaHeight"
        Me.lblXAreaHeight.Size = New System.Drawing.Size(42, 13)
        Me.lblXAreaHeight.TabIndex = 9
        Me.lblXAreaHeight.Text = "Height:"
        '
        'lblXAreaFore
        '
        Me.lblXAreaFore.AutoSize = True
        Me.lblXAreaFore.Location = New System.Drawing.Point(10, 69)
        Me.lblXAreaFore.Name = "lblXAreaFore"
        Me.lblXAreaFore.Size = New System.Drawing.Size(67, 13)
        Me.lblXAreaFore.TabIndex = 39
        Me.lblXAreaFore.Text = "Foreground:"
        '
        'lblXAreaBack
        '
        Me.lblXAreaBack.AutoSize = True
        Me.lblXAreaBack.Location = New System.Drawing.Point(10, 41)
        Me.lblXAreaBack.Name = "lblXAreaBack"
        Me.lblXAreaBack.Size = New System.Drawing.Size(67, 13)
        Me.lblXAreaBack.TabIndex = 6
        Me.lblXAreaBack.Text = "Background:"
        '
        'ComboBoxColorPicker_XAxis_Area_Foreground
        '
        Me.ComboBoxColorPicker_XAxis_Area_Foreground.Color = System.Drawing.Color.Black
        Me.ComboBoxColorPicker_XAxis_Area_Foreground.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxColorPicker_XAxis_Area_Foreground.DropDownHeight = 1
        Me.ComboBoxColorPicker_XAxis_Area_Foreground.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxColorPicker_XAxis_Area_Foreground.DropDownWidth = 1
        Me.ComboBoxColorPicker_XAxis_Area_Foreground.FormattingEnabled = True
        Me.ComboBoxColorPicker_XAxis_Area_Foreground.IntegralHeight = False
        Me.ComboBoxColorPicker_XAxis_Area_Foreground.ItemHeight = 16
        Me.ComboBoxColorPicker_XAxis_Area_Foreground.Items.AddRange(New Object() { _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color"})
        Me.ComboBoxColorPicker_XAxis_Area_Foreground.Location = New System.Drawing.Point(135, 66)
        Me.ComboBoxColorPicker_XAxis_Area_Foreground.Name = "ComboBoxColorPicker_XAxis_Area_Foreground"
        Me.ComboBoxColorPicker_XAxis_Area_Foreground.Size = New System.Drawing.Size(105, 22)
        Me.ComboBoxColorPicker_XAxis_Area_Foreground.TabIndex = 2
        '
        'ComboBoxColorPicker_XAxis_Area_Background
        '
        Me.ComboBoxColorPicker_XAxis_Area_Background.Color = System.Drawing.Color.Black
        Me.ComboBoxColorPicker_XAxis_Area_Background.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxColorPicker_XAxis_Area_Background.DropDownHeight = 1
        Me.ComboBoxColorPicker_XAxis_Area_Background.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxColorPicker_XAxis_Area_Background.DropDownWidth = 1
        Me.ComboBoxColorPicker_XAxis_Area_Background.FormattingEnabled = True
        Me.ComboBoxColorPicker_XAxis_Area_Background.IntegralHeight = False
        Me.ComboBoxColorPicker_XAxis_Area_Background.ItemHeight = 16
        Me.ComboBoxColorPicker_XAxis_Area_Background.Items.AddRange(New Object() { _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color"})
        Me.ComboBoxColorPicker_XAxis_Area_Background.Location = New System.Drawing.Point(135, 38)
        Me.ComboBoxColorPicker_XAxis_Area_Background.Name = "ComboBoxColorPicker_XAxis_Area_Background"
        Me.ComboBoxColorPicker_XAxis_Area_Background.Size = New System.Drawing.Size(105, 22)
        Me.ComboBoxColorPicker_XAxis_Area_Background.TabIndex = 1
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.ComboBox_XAxis_Grid_Weight)
        Me.TabPage8.Controls.Add(Me.CheckBox_XAxis_Grid_Showgrid)
        Me.TabPage8.Controls.Add(Me.ComboBoxColorPicker_XAxis_Grid_Color)
        Me.TabPage8.Controls.Add(Me.lblXGridColor)
        Me.TabPage8.Controls.Add(Me.lblXGridWeight)
        Me.TabPage8.Controls.Add(Me.lblXGridStyle)
        Me.TabPage8.Controls.Add(Me.ComboBox_XAxis_Grid_Style)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Mirrored = False
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(275, 284)
        Me.TabPage8.TabIndex = 1
        Me.TabPage8.Text = "Grid"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'ComboBox_XAxis_Grid_Weight
        '
        Me.ComboBox_XAxis_Grid_Weight.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBox_XAxis_Grid_Weight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_XAxis_Grid_Weight.FormattingEnabled = True
        Me.ComboBox_XAxis_Grid_Weight.ImageList = Me.ImageList_Weight
        Me.ComboBox_XAxis_Grid_Weight.Location = New System.Drawing.Point(135, 66)
        Me.ComboBox_XAxis_Grid_Weight.Name = "ComboBox_XAxis_Grid_Weight"
        Me.ComboBox_XAxis_Grid_Weight.Size = New System.Drawing.Size(105, 21)
        Me.ComboBox_XAxis_Grid_Weight.TabIndex = 2
        '
        'CheckBox_XAxis_Grid_Showgrid
        '
        Me.CheckBox_XAxis_Grid_Showgrid.AutoSize = True
        Me.CheckBox_XAxis_Grid_Showgrid.Location = New System.Drawing.Point(11, 15)
        Me.CheckBox_XAxis_Grid_Showgrid.Name = "CheckBox_XAxis_Grid_Showgrid"
        Me.CheckBox_XAxis_Grid_Showgrid.Size = New System.Drawing.Size(73, 17)
        Me.CheckBox_XAxis_Grid_Showgrid.TabIndex = 0
        Me.CheckBox_XAxis_Grid_Showgrid.Text = "Show grid"
        Me.CheckBox_XAxis_Grid_Showgrid.UseVisualStyleBackColor = True
        '
        'ComboBoxColorPicker_XAxis_Grid_Color
        '
        Me.ComboBoxColorPicker_XAxis_Grid_Color.Color = System.Drawing.Color.Black
        Me.ComboBoxColorPicker_XAxis_Grid_Color.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxColorPicker_XAxis_Grid_Color.DropDownHeight = 1
        Me.ComboBoxColorPicker_XAxis_Grid_Color.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxColorPicker_XAxis_Grid_Color.DropDownWidth = 1
        Me.ComboBoxColorPicker_XAxis_Grid_Color.FormattingEnabled = True
        Me.ComboBoxColorPicker_XAxis_Grid_Color.IntegralHeight = False
        Me.ComboBoxColorPicker_XAxis_Grid_Color.ItemHeight = 16
        Me.ComboBoxColorPicker_XAxis_Grid_Color.Items.AddRange(New Object() { _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color"})
        Me.ComboBoxColorPicker_XAxis_Grid_Color.Location = New System.Drawing.Point(135, 38)
        Me.ComboBoxColorPicker_XAxis_Grid_Color.Name = "ComboBoxColorPicker_XAxis_Grid_Color"
        Me.ComboBoxColorPicker_XAxis_Grid_Color.Size = New System.Drawing.Size(105, 22)
        Me.ComboBoxColorPicker_XAxis_Grid_Color.TabIndex = 1
        '
        'lblXGridColor
        '
        Me.lblXGridColor.AutoSize = True
        Me.lblXGridColor.Location = New System.Drawing.Point(29, 41)
        Me.lblXGridColor.Name = "lblXGridColor"
        Me.lblXGridColor.Size = New System.Drawing.Size(36, 13)
        Me.lblXGridColor.TabIndex = 8
        Me.lblXGridColor.Text = "Color:"
        '
        'lblXGridWeight
        '
        Me.lblXGridWeight.AutoSize = True
        Me.lblXGridWeight.Location = New System.Drawing.Point(29, 69)
        Me.lblXGridWeight.Name = "lblXGridWeight"
        Me.lblXGridWeight.Size = New System.Drawing.Size(45, 13)
        Me.lblXGridWeight.TabIndex = 9
        Me.lblXGridWeight.Text = "Weight:"
        '
        'lblXGridStyle
        '
        Me.lblXGridStyle.AutoSize = True
        Me.lblXGridStyle.Location = New System.Drawing.Point(29, 96)
        Me.lblXGridStyle.Name = "lblXGridStyle"
        Me.lblXGridStyle.Size = New System.Drawing.Size(35, 13)
        Me.lblXGridStyle.TabIndex = 10
        Me.lblXGridStyle.Text = "Style:"
        '
        'ComboBox_XAxis_Grid_Style
        '
        Me.ComboBox_XAxis_Grid_Style.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBox_XAxis_Grid_Style.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_XAxis_Grid_Style.FormattingEnabled = True
        Me.ComboBox_XAxis_Grid_Style.ImageList = Me.ImageList_Style
        Me.ComboBox_XAxis_Grid_Style.Location = New System.Drawing.Point(135, 93)
        Me.ComboBox_XAxis_Grid_Style.Name = "ComboBox_XAxis_Grid_Style"
        Me.ComboBox_XAxis_Grid_Style.Size = New System.Drawing.Size(105, 21)
        Me.ComboBox_XAxis_Grid_Style.TabIndex = 3
        '
        'TabPage11
        '
        Me.TabPage11.Controls.Add(Me.CheckBox_XAxis_Options_Showtwoxaxes)
        Me.TabPage11.Controls.Add(Me.CheckBox_XAxis_Options_Showxaxisinlastarea)
        Me.TabPage11.Controls.Add(Me.CheckBox_XAxis_Options_Showlabels)
        Me.TabPage11.Location = New System.Drawing.Point(4, 22)
        Me.TabPage11.Mirrored = False
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Size = New System.Drawing.Size(275, 284)
        Me.TabPage11.TabIndex = 2
        Me.TabPage11.Text = "Options"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'CheckBox_XAxis_Options_Showtwoxaxes
        '
        Me.CheckBox_XAxis_Options_Showtwoxaxes.AutoSize = True
        Me.CheckBox_XAxis_Options_Showtwoxaxes.Location = New System.Drawing.Point(11, 39)
        Me.CheckBox_XAxis_Options_Showtwoxaxes.Name = "CheckBox_XAxis_Options_Showtwoxaxes"
        Me.CheckBox_XAxis_Options_Showtwoxaxes.Size = New System.Drawing.Size(109, 17)
        Me.CheckBox_XAxis_Options_Showtwoxaxes.TabIndex = 1
        Me.CheckBox_XAxis_Options_Showtwoxaxes.Text = "Show two x-axes"
        Me.CheckBox_XAxis_Options_Showtwoxaxes.UseVisualStyleBackColor = True
        '
        'CheckBox_XAxis_Options_Showxaxisinlastarea
        '
        Me.CheckBox_XAxis_Options_Showxaxisinlastarea.AutoSize = True
        Me.CheckBox_XAxis_Options_Showxaxisinlastarea.Location = New System.Drawing.Point(11, 62)
        Me.CheckBox_XAxis_Options_Showxaxisinlastarea.Name = "CheckBox_XAxis_Options_Showxaxisinlastarea"
        Me.CheckBox_XAxis_Options_Showxaxisinlastarea.Size = New System.Drawing.Size(140, 17)
        Me.CheckBox_XAxis_Options_Showxaxisinlastarea.TabIndex = 2
        Me.CheckBox_XAxis_Options_Showxaxisinlastarea.Text = "Show x-axis in last area"
        Me.CheckBox_XAxis_Options_Showxaxisinlastarea.UseVisualStyleBackColor = True
        '
        'CheckBox_XAxis_Options_Showlabels
        '
        Me.CheckBox_XAxis_Options_Showlabels.AutoSize = True
        Me.CheckBox_XAxis_Options_Showlabels.Location = New System.Drawing.Point(11, 15)
        Me.CheckBox_XAxis_Options_Showlabels.Name = "CheckBox_XAxis_Options_Showlabels"
        Me.CheckBox_XAxis_Options_Showlabels.Size = New System.Drawing.Size(82, 17)
        Me.CheckBox_XAxis_Options_Showlabels.TabIndex = 0
        Me.CheckBox_XAxis_Options_Showlabels.Text = "Show labels"
        Me.CheckBox_XAxis_Options_Showlabels.UseVisualStyleBackColor = True
        '
        'ChartWinControl3
        '
        Me.ChartWinControl3.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ChartWinControl3.CausesValidation = False
        Me.ChartWinControl3.DefaultFormulas = "MAIN;VOL"
        Me.ChartWinControl3.Designing = False
        Me.ChartWinControl3.Enabled = False
        Me.ChartWinControl3.EndTime = New Date(CType(0, Long))
        Me.ChartWinControl3.FavoriteFormulas = "VOLMA;RSI;CCI;OBV;ATR;FastSTO;SlowSTO;ROC;TRIX;WR;AD;CMF;PPO;StochRSI;ULT;BBW" & _
    "idth;PVO"
        Me.ChartWinControl3.IntradayInfo = Nothing
        Me.ChartWinControl3.Location = New System.Drawing.Point(6, 5)
        Me.ChartWinControl3.MaxPrice = 0.0R
        Me.ChartWinControl3.MinPrice = 0.0R
        Me.ChartWinControl3.Name = "ChartWinControl3"
        Me.ChartWinControl3.PriceLabelFormat = Nothing
        Me.ChartWinControl3.Size = New System.Drawing.Size(345, 311)
        Me.ChartWinControl3.StartTime = New Date(CType(0, Long))
        Me.ChartWinControl3.TabIndex = 50
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.TabControl4)
        Me.TabPage3.Controls.Add(Me.ChartWinControl4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Mirrored = False
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(646, 323)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Y-Axis"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabControl4
        '
        Me.TabControl4.Controls.Add(Me.TabPage9)
        Me.TabControl4.Controls.Add(Me.TabPage10)
        Me.TabControl4.Controls.Add(Me.TabPage12)
        Me.TabControl4.Location = New System.Drawing.Point(357, 6)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.SelectedIndex = 0
        Me.TabControl4.Size = New System.Drawing.Size(283, 310)
        Me.TabControl4.TabIndex = 53
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.Button_YAxis_Area_Font)
        Me.TabPage9.Controls.Add(Me.lblYAreaFore)
        Me.TabPage9.Controls.Add(Me.lblYAreaBack)
        Me.TabPage9.Controls.Add(Me.ComboBoxColorPicker_YAxis_Area_Foreground)
        Me.TabPage9.Controls.Add(Me.ComboBoxColorPicker_YAxis_Area_Background)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Mirrored = False
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(275, 284)
        Me.TabPage9.TabIndex = 0
        Me.TabPage9.Text = "Area"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'Button_YAxis_Area_Font
        '
        Me.Button_YAxis_Area_Font.Location = New System.Drawing.Point(135, 68)
        Me.Button_YAxis_Area_Font.Name = "Button_YAxis_Area_Font"
        Me.Button_YAxis_Area_Font.Size = New System.Drawing.Size(105, 23)
        Me.Button_YAxis_Area_Font.TabIndex = 2
        Me.Button_YAxis_Area_Font.Text = "Font..."
        Me.Button_YAxis_Area_Font.UseVisualStyleBackColor = True
        '
        'lblYAreaFore
        '
        Me.lblYAreaFore.AutoSize = True
        Me.lblYAreaFore.Location = New System.Drawing.Point(11, 43)
        Me.lblYAreaFore.Name = "lblYAreaFore"
        Me.lblYAreaFore.Size = New System.Drawing.Size(67, 13)
        Me.lblYAreaFore.TabIndex = 39
        Me.lblYAreaFore.Text = "Foreground:"
        '
        'lblYAreaBack
        '
        Me.lblYAreaBack.AutoSize = True
        Me.lblYAreaBack.Location = New System.Drawing.Point(11, 15)
        Me.lblYAreaBack.Name = "lblYAreaBack"
        Me.lblYAreaBack.Size = New System.Drawing.Size(67, 13)
        Me.lblYAreaBack.TabIndex = 6
        Me.lblYAreaBack.Text = "Background:"
        '
        'ComboBoxColorPicker_YAxis_Area_Foreground
        '
        Me.ComboBoxColorPicker_YAxis_Area_Foreground.Color = System.Drawing.Color.Black
        Me.ComboBoxColorPicker_YAxis_Area_Foreground.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxColorPicker_YAxis_Area_Foreground.DropDownHeight = 1
        Me.ComboBoxColorPicker_YAxis_Area_Foreground.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxColorPicker_YAxis_Area_Foreground.DropDownWidth = 1
        Me.ComboBoxColorPicker_YAxis_Area_Foreground.FormattingEnabled = True
        Me.ComboBoxColorPicker_YAxis_Area_Foreground.IntegralHeight = False
        Me.ComboBoxColorPicker_YAxis_Area_Foreground.ItemHeight = 16
        Me.ComboBoxColorPicker_YAxis_Area_Foreground.Items.AddRange(New Object() { _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color"})
        Me.ComboBoxColorPicker_YAxis_Area_Foreground.Location = New System.Drawing.Point(135, 40)
        Me.ComboBoxColorPicker_YAxis_Area_Foreground.Name = "ComboBoxColorPicker_YAxis_Area_Foreground"
        Me.ComboBoxColorPicker_YAxis_Area_Foreground.Size = New System.Drawing.Size(105, 22)
        Me.ComboBoxColorPicker_YAxis_Area_Foreground.TabIndex = 1
        '
        'ComboBoxColorPicker_YAxis_Area_Background
        '
        Me.ComboBoxColorPicker_YAxis_Area_Background.Color = System.Drawing.Color.Black
        Me.ComboBoxColorPicker_YAxis_Area_Background.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxColorPicker_YAxis_Area_Background.DropDownHeight = 1
        Me.ComboBoxColorPicker_YAxis_Area_Background.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxColorPicker_YAxis_Area_Background.DropDownWidth = 1
        Me.ComboBoxColorPicker_YAxis_Area_Background.FormattingEnabled = True
        Me.ComboBoxColorPicker_YAxis_Area_Background.IntegralHeight = False
        Me.ComboBoxColorPicker_YAxis_Area_Background.ItemHeight = 16
        Me.ComboBoxColorPicker_YAxis_Area_Background.Items.AddRange(New Object() { _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color"})
        Me.ComboBoxColorPicker_YAxis_Area_Background.Location = New System.Drawing.Point(135, 12)
        Me.ComboBoxColorPicker_YAxis_Area_Background.Name = "ComboBoxColorPicker_YAxis_Area_Background"
        Me.ComboBoxColorPicker_YAxis_Area_Background.Size = New System.Drawing.Size(105, 22)
        Me.ComboBoxColorPicker_YAxis_Area_Background.TabIndex = 0
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.ComboBox_YAxis_Grid_Weight)
        Me.TabPage10.Controls.Add(Me.CheckBox_YAxis_Grid_Showgrid)
        Me.TabPage10.Controls.Add(Me.ComboBoxColorPicker_YAxis_Grid_Color)
        Me.TabPage10.Controls.Add(Me.lblYGridColor)
        Me.TabPage10.Controls.Add(Me.lblYGridWeight)
        Me.TabPage10.Controls.Add(Me.lblYGridStyle)
        Me.TabPage10.Controls.Add(Me.ComboBox_YAxis_Grid_Style)
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Mirrored = False
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(275, 284)
        Me.TabPage10.TabIndex = 1
        Me.TabPage10.Text = "Grid"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'ComboBox_YAxis_Grid_Weight
        '
        Me.ComboBox_YAxis_Grid_Weight.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBox_YAxis_Grid_Weight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_YAxis_Grid_Weight.FormattingEnabled = True
        Me.ComboBox_YAxis_Grid_Weight.ImageList = Me.ImageList_Weight
        Me.ComboBox_YAxis_Grid_Weight.Location = New System.Drawing.Point(135, 66)
        Me.ComboBox_YAxis_Grid_Weight.Name = "ComboBox_YAxis_Grid_Weight"
        Me.ComboBox_YAxis_Grid_Weight.Size = New System.Drawing.Size(105, 21)
        Me.ComboBox_YAxis_Grid_Weight.TabIndex = 2
        '
        'CheckBox_YAxis_Grid_Showgrid
        '
        Me.CheckBox_YAxis_Grid_Showgrid.AutoSize = True
        Me.CheckBox_YAxis_Grid_Showgrid.Location = New System.Drawing.Point(11, 15)
        Me.CheckBox_YAxis_Grid_Showgrid.Name = "CheckBox_YAxis_Grid_Showgrid"
        Me.CheckBox_YAxis_Grid_Showgrid.Size = New System.Drawing.Size(73, 17)
        Me.CheckBox_YAxis_Grid_Showgrid.TabIndex = 0
        Me.CheckBox_YAxis_Grid_Showgrid.Text = "Show grid"
        Me.CheckBox_YAxis_Grid_Showgrid.UseVisualStyleBackColor = True
        '
        'ComboBoxColorPicker_YAxis_Grid_Color
        '
        Me.ComboBoxColorPicker_YAxis_Grid_Color.Color = System.Drawing.Color.Black
        Me.ComboBoxColorPicker_YAxis_Grid_Color.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxColorPicker_YAxis_Grid_Color.DropDownHeight = 1
        Me.ComboBoxColorPicker_YAxis_Grid_Color.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxColorPicker_YAxis_Grid_Color.DropDownWidth = 1
        Me.ComboBoxColorPicker_YAxis_Grid_Color.FormattingEnabled = True
        Me.ComboBoxColorPicker_YAxis_Grid_Color.IntegralHeight = False
        Me.ComboBoxColorPicker_YAxis_Grid_Color.ItemHeight = 16
        Me.ComboBoxColorPicker_YAxis_Grid_Color.Items.AddRange(New Object() { _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", "Color", _
            "Color"})
        Me.ComboBoxColorPicker_YAxis_Grid_Color.Location = New System.Drawing.Point(135, 38)
        Me.ComboBoxColorPicker_YAxis_Grid_Color.Name = "ComboBoxColorPicker_YAxis_Grid_Color"
        Me.ComboBoxColorPicker_YAxis_Grid_Color.Size = New System.Drawing.Size(105, 22)
        Me.ComboBoxColorPicker_YAxis_Grid_Color.TabIndex = 1
        '
        'lblYGridColor
        '
        Me.lblYGridColor.AutoSize = True
        Me.lblYGridColor.Location = New System.Drawing.Point(29, 41)
        Me.lblYGridColor.Name = "lblYGridColor"
        Me.lblYGridColor.Size = New System.Drawing.Size(36, 13)
        Me.lblYGridColor.TabIndex = 50
        Me.lblYGridColor.Text = "Color:"
        '
        'lblYGridWeight
        '
        Me.lblYGridWeight.AutoSize = True
        Me.lblYGridWeight.Location = New System.Drawing.Point(29, 69)
        Me.lblYGridWeight.Name = "lblYGridWeight"
        Me.lblYGridWeight.Size = New System.Drawing.Size(45, 13)
        Me.lblYGridWeight.TabIndex = 51
        Me.lblYGridWeight.Text = "Weight:"
        '
        'lblYGridStyle
        '
        Me.lblYGridStyle.AutoSize = True
        Me.lblYGridStyle.Location = New System.Drawing.Point(29, 96)
        Me.lblYGridStyle.Name = "lblYGridStyle"
        Me.lblYGridStyle.Size = New System.Drawing.Size(35, 13)
        Me.lblYGridStyle.TabIndex = 52
        Me.lblYGridStyle.Text = "Style:"
        '
        'ComboBox_YAxis_Grid_Style
        '
        Me.ComboBox_YAxis_Grid_Style.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBox_YAxis_Grid_Style.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_YAxis_Grid_Style.FormattingEnabled = True
        Me.ComboBox_YAxis_Grid_Style.ImageList = Me.ImageList_Style
        Me.ComboBox_YAxis_Grid_Style.Location = New System.Drawing.Point(135, 93)
        Me.ComboBox_YAxis_Grid_Style.Name = "ComboBox_YAxis_Grid_Style"
        Me.ComboBox_YAxis_Grid_Style.Size = New System.Drawing.Size(105, 21)
        Me.ComboBox_YAxis_Grid_Style.TabIndex = 3
        '
        'TabPage12
        '
        Me.TabPage12.Controls.Add(Me.CheckBox_YAxis_Options_ShowLatestValue)
        Me.TabPage12.Controls.Add(Me.ComboBox_YAxis_Options_Alignment)
        Me.TabPage12.Controls.Add(Me.lblYOptionsScale)
        Me.TabPage12.Controls.Add(Me.lblYOptionsAlign)
        Me.TabPage12.Controls.Add(Me.ComboBox_YAxis_Options_Scale)
        Me.TabPage12.Controls.Add(Me.CheckBox_YAxis_Options_Showlabel)
        Me.TabPage12.Location = New System.Drawing.Point(4, 22)
        Me.TabPage12.Mirrored = False
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Size = New System.Drawing.Size(275, 284)
        Me.TabPage12.TabIndex = 2
        Me.TabPage12.Text = "Options"
        Me.TabPage12.UseVisualStyleBackColor = True
        '
        'CheckBox_YAxis_Options_ShowLatestValue
        '
        Me.CheckBox_YAxis_Options_ShowLatestValue.AutoSize = True
        Me.CheckBox_YAxis_Options_ShowLatestValue.Location = New System.Drawing.Point(11, 38)
        Me.CheckBox_YAxis_Options_ShowLatestValue.Name = "CheckBox_YAxis_Options_ShowLatestValue"
        Me.CheckBox_YAxis_Options_ShowLatestValue.Size = New System.Drawing.Size(111, 17)
        Me.CheckBox_YAxis_Options_ShowLatestValue.TabIndex = 1
        Me.CheckBox_YAxis_Options_ShowLatestValue.Text = "Show latest value"
        Me.CheckBox_YAxis_Options_ShowLatestValue.UseVisualStyleBackColor = True
        '
        'ComboBox_YAxis_Options_Alignment
        '
        Me.ComboBox_YAxis_Options_Alignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_YAxis_Options_Alignment.FormattingEnabled = True
        Me.ComboBox_YAxis_Options_Alignment.Location = New System.Drawing.Point(135, 96)
        Me.ComboBox_YAxis_Options_Alignment.Name = "ComboBox_YAxis_Options_Alignment"
        Me.ComboBox_YAxis_Options_Alignment.Size = New System.Drawing.Size(105, 21)
        Me.ComboBox_YAxis_Options_Alignment.TabIndex = 3
        '
        'lblYOptionsScale
        '
        Me.lblYOptionsScale.AutoSize = True
        Me.lblYOptionsScale.Location = New System.Drawing.Point(8, 72)
        Me.lblYOptionsScale.Name = "lblYOptionsScale"
        Me.lblYOptionsScale.Size = New System.Drawing.Size(36, 13)
        Me.lblYOptionsScale.TabIndex = 45
        Me.lblYOptionsScale.Text = "Scale:"
        '
        'lblYOptionsAlign
        '
        Me.lblYOptionsAlign.AutoSize = True
        Me.lblYOptionsAlign.Location = New System.Drawing.Point(8, 99)
        Me.lblYOptionsAlign.Name = "lblYOptionsAlign"
        Me.lblYOptionsAlign.Size = New System.Drawing.Size(58, 13)
        Me.lblYOptionsAlign.TabIndex = 44
        Me.lblYOptionsAlign.Text = "Alignment:"
        '
        'ComboBox_YAxis_Options_Scale
        '
        Me.ComboBox_YAxis_Options_Scale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_YAxis_Options_Scale.FormattingEnabled = True
        Me.ComboBox_YAxis_Options_Scale.Location = New System.Drawing.Point(135, 69)
        Me.ComboBox_YAxis_Options_Scale.Name = "ComboBox_YAxis_Options_Scale"
        Me.ComboBox_YAxis_Options_Scale.Size = New System.Drawing.Size(105, 21)
        Me.ComboBox_YAxis_Options_Scale.TabIndex = 2
        '
        'CheckBox_YAxis_Options_Showlabel
        '
        Me.CheckBox_YAxis_Options_Showlabel.AutoSize = True
        Me.CheckBox_YAxis_Options_Showlabel.Location = New System.Drawing.Point(11, 15)
        Me.CheckBox_YAxis_Options_Showlabel.Name = "CheckBox_YAxis_Options_Showlabel"
        Me.CheckBox_YAxis_Options_Showlabel.Size = New System.Drawing.Size(77, 17)
        Me.CheckBox_YAxis_Options_Showlabel.TabIndex = 0
        Me.CheckBox_YAxis_Options_Showlabel.Text = "Show label"
        Me.CheckBox_YAxis_Options_Showlabel.UseVisualStyleBackColor = True
        '
        'ChartWinControl4
        '
        Me.ChartWinControl4.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ChartWinControl4.CausesValidation = False
        Me.ChartWinControl4.DefaultFormulas = "MAIN;VOL"
        Me.ChartWinControl4.Designing = False
        Me.ChartWinControl4.Enabled = False
        Me.ChartWinControl4.EndTime = New Date(CType(0, Long))
        Me.ChartWinControl4.FavoriteFormulas = "VOLMA;RSI;CCI;OBV;ATR;FastSTO;SlowSTO;ROC;TRIX;WR;AD;CMF;PPO;StochRSI;ULT;BBW" & _
    "idth;PVO"
        Me.ChartWinControl4.IntradayInfo = Nothing
        Me.ChartWinControl4.Location = New System.Drawing.Point(6, 5)
        Me.ChartWinControl4.MaxPrice = 0.0R
        Me.ChartWinControl4.MinPrice = 0.0R
        Me.ChartWinControl4.Name = "ChartWinControl4"
        Me.ChartWinControl4.PriceLabelFormat = Nothing
        Me.ChartWinControl4.Size = New System.Drawing.Size(345, 311)
        Me.ChartWinControl4.StartTime = New Date(CType(0, Long))
        Me.ChartWinControl4.TabIndex = 52
        '
        'frm_Properties_Chart
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(670, 394)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Properties_Chart"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Chart Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.groupVolumeBars.ResumeLayout(False)
        Me.groupVolumeBars.PerformLayout()
        Me.groupBoxChartBackground.ResumeLayout(False)
        Me.groupBoxChartBackground.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.groupBoxSeriesTypeColor.ResumeLayout(False)
        Me.groupBoxSeriesTypeColor.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        CType(Me.NumericUpDown_XAxis_Area_Height, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage11.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabControl4.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage10.PerformLayout()
        Me.TabPage12.ResumeLayout(False)
        Me.TabPage12.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
