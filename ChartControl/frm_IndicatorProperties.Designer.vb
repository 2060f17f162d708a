<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_IndicatorProperties
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_IndicatorProperties))
        Dim ExchangeIntraday1 As RalreVel.ExchangeIntraday = New RalreVel.ExchangeIntraday
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Cntl_GroupBoxEx1 = New ChartControl.cntl_GroupBoxEx
        Me.Label5 = New System.Windows.Forms.Label
        Me.barLineWidth = New ChartControl.LineWidthBar
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkFillRgn = New System.Windows.Forms.CheckBox
        Me.cmboRenderType = New ChartControl.cntrl_ComboIcon
        Me.ImageList_Render = New System.Windows.Forms.ImageList(Me.components)
        Me.cmboLineDashStyle = New ChartControl.cntrl_ComboIcon
        Me.ImageList_style = New System.Windows.Forms.ImageList(Me.components)
        Me.Label3 = New System.Windows.Forms.Label
        Me.gbColor = New System.Windows.Forms.GroupBox
        Me.cmboColorFormulaDownColor = New ChartControl.cntrl_ChooseColor
        Me.chkSameColor = New System.Windows.Forms.CheckBox
        Me.cmboColorFormulaUpColor = New ChartControl.cntrl_ChooseColor
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.editorHLines = New ChartControl.HLineIndicatorsEditor
        Me.ChartWinControlTemp = New RalreVel.TickerForm.ChartWinControl
        Me.ImageList_weight = New System.Windows.Forms.ImageList(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Cntl_GroupBoxEx1.SuspendLayout()
        Me.gbColor.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnCancel.Location = New System.Drawing.Point(236, 299)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.btnOK.Location = New System.Drawing.Point(155, 299)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(2, 2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(320, 288)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.AllowDrop = True
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(312, 262)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Cntl_GroupBoxEx1)
        Me.TabPage2.Controls.Add(Me.gbColor)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(312, 262)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Color/Style"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Cntl_GroupBoxEx1
        '
        Me.Cntl_GroupBoxEx1.Controls.Add(Me.Label5)
        Me.Cntl_GroupBoxEx1.Controls.Add(Me.barLineWidth)
        Me.Cntl_GroupBoxEx1.Controls.Add(Me.Label4)
        Me.Cntl_GroupBoxEx1.Controls.Add(Me.chkFillRgn)
        Me.Cntl_GroupBoxEx1.Controls.Add(Me.cmboRenderType)
        Me.Cntl_GroupBoxEx1.Controls.Add(Me.cmboLineDashStyle)
        Me.Cntl_GroupBoxEx1.Controls.Add(Me.Label3)
        Me.Cntl_GroupBoxEx1.Location = New System.Drawing.Point(6, 116)
        Me.Cntl_GroupBoxEx1.Mirrored = False
        Me.Cntl_GroupBoxEx1.Name = "Cntl_GroupBoxEx1"
        Me.Cntl_GroupBoxEx1.Size = New System.Drawing.Size(300, 122)
        Me.Cntl_GroupBoxEx1.TabIndex = 15
        Me.Cntl_GroupBoxEx1.TabStop = False
        Me.Cntl_GroupBoxEx1.Text = "Line"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 82)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Line Type:"
        '
        'barLineWidth
        '
        Me.barLineWidth.LineSize = 1
        Me.barLineWidth.Location = New System.Drawing.Point(105, 13)
        Me.barLineWidth.Name = "barLineWidth"
        Me.barLineWidth.Size = New System.Drawing.Size(119, 28)
        Me.barLineWidth.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Line Style:"
        '
        'chkFillRgn
        '
        Me.chkFillRgn.AutoSize = True
        Me.chkFillRgn.Location = New System.Drawing.Point(9, 105)
        Me.chkFillRgn.Name = "chkFillRgn"
        Me.chkFillRgn.Size = New System.Drawing.Size(63, 17)
        Me.chkFillRgn.TabIndex = 4
        Me.chkFillRgn.Text = "Fill area"
        Me.chkFillRgn.UseVisualStyleBackColor = True
        '
        'cmboRenderType
        '
        Me.cmboRenderType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmboRenderType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboRenderType.FormattingEnabled = True
        Me.cmboRenderType.ImageList = Me.ImageList_Render
        Me.cmboRenderType.Location = New System.Drawing.Point(111, 79)
        Me.cmboRenderType.Name = "cmboRenderType"
        Me.cmboRenderType.Size = New System.Drawing.Size(78, 21)
        Me.cmboRenderType.TabIndex = 3
        '
        'ImageList_Render
        '
        Me.ImageList_Render.ImageStream = CType(resources.GetObject("ImageList_Render.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_Render.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_Render.Images.SetKeyName(0, "line-curve.gif")
        Me.ImageList_Render.Images.SetKeyName(1, "dot.gif")
        Me.ImageList_Render.Images.SetKeyName(2, "stick.gif")
        Me.ImageList_Render.Images.SetKeyName(3, "area.gif")
        Me.ImageList_Render.Images.SetKeyName(4, "line.gif")
        Me.ImageList_Render.Images.SetKeyName(5, "line-curve-over.png")
        Me.ImageList_Render.Images.SetKeyName(6, "dot-over.gif")
        Me.ImageList_Render.Images.SetKeyName(7, "stick-over.gif")
        Me.ImageList_Render.Images.SetKeyName(8, "area-over.gif")
        Me.ImageList_Render.Images.SetKeyName(9, "line-over.gif")
        '
        'cmboLineDashStyle
        '
        Me.cmboLineDashStyle.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmboLineDashStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboLineDashStyle.FormattingEnabled = True
        Me.cmboLineDashStyle.ImageList = Me.ImageList_style
        Me.cmboLineDashStyle.Location = New System.Drawing.Point(111, 48)
        Me.cmboLineDashStyle.Name = "cmboLineDashStyle"
        Me.cmboLineDashStyle.Size = New System.Drawing.Size(78, 21)
        Me.cmboLineDashStyle.TabIndex = 2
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
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Line Width:"
        '
        'gbColor
        '
        Me.gbColor.Controls.Add(Me.cmboColorFormulaDownColor)
        Me.gbColor.Controls.Add(Me.chkSameColor)
        Me.gbColor.Controls.Add(Me.cmboColorFormulaUpColor)
        Me.gbColor.Controls.Add(Me.Label2)
        Me.gbColor.Controls.Add(Me.Label1)
        Me.gbColor.Location = New System.Drawing.Point(6, 6)
        Me.gbColor.Name = "gbColor"
        Me.gbColor.Size = New System.Drawing.Size(300, 104)
        Me.gbColor.TabIndex = 11
        Me.gbColor.TabStop = False
        Me.gbColor.Text = "Line Color"
        '
        'cmboColorFormulaDownColor
        '
        Me.cmboColorFormulaDownColor.Color = System.Drawing.Color.Empty
        Me.cmboColorFormulaDownColor.Location = New System.Drawing.Point(114, 49)
        Me.cmboColorFormulaDownColor.Name = "cmboColorFormulaDownColor"
        Me.cmboColorFormulaDownColor.Size = New System.Drawing.Size(30, 30)
        Me.cmboColorFormulaDownColor.TabIndex = 13
        '
        'chkSameColor
        '
        Me.chkSameColor.AutoSize = True
        Me.chkSameColor.Location = New System.Drawing.Point(12, 81)
        Me.chkSameColor.Name = "chkSameColor"
        Me.chkSameColor.Size = New System.Drawing.Size(80, 17)
        Me.chkSameColor.TabIndex = 10
        Me.chkSameColor.Text = "Same Color"
        Me.chkSameColor.UseVisualStyleBackColor = True
        '
        'cmboColorFormulaUpColor
        '
        Me.cmboColorFormulaUpColor.Color = System.Drawing.Color.Empty
        Me.cmboColorFormulaUpColor.Location = New System.Drawing.Point(114, 13)
        Me.cmboColorFormulaUpColor.Name = "cmboColorFormulaUpColor"
        Me.cmboColorFormulaUpColor.Size = New System.Drawing.Size(30, 30)
        Me.cmboColorFormulaUpColor.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Down color"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Up color"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.editorHLines)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(312, 262)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Horizontal Lines"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'editorHLines
        '
        Me.editorHLines.AutoScroll = True
        Me.editorHLines.Location = New System.Drawing.Point(3, 2)
        Me.editorHLines.Name = "editorHLines"
        Me.editorHLines.Size = New System.Drawing.Size(310, 262)
        Me.editorHLines.TabIndex = 1
        '
        'ChartWinControlTemp
        '
        Me.ChartWinControlTemp.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ChartWinControlTemp.CausesValidation = False
        Me.ChartWinControlTemp.DefaultFormulas = Nothing
        Me.ChartWinControlTemp.Designing = False
        Me.ChartWinControlTemp.EndTime = New Date(CType(0, Long))
        Me.ChartWinControlTemp.FavoriteFormulas = "VOLMA;RSI;CCI;OBV;ATR;FastSTO;SlowSTO;ROC;TRIX;WR;AD;CMF;PPO;StochRSI;ULT;BBWid" & _
            "th;PVO"
        ExchangeIntraday1.TimePeriods = New RalreVel.TimePeriod(-1) {}
        ExchangeIntraday1.TimeZone = -5
        Me.ChartWinControlTemp.IntradayInfo = ExchangeIntraday1
        Me.ChartWinControlTemp.Location = New System.Drawing.Point(51, 300)
        Me.ChartWinControlTemp.MaxPrice = 0
        Me.ChartWinControlTemp.MinPrice = 0
        Me.ChartWinControlTemp.Name = "ChartWinControlTemp"
        Me.ChartWinControlTemp.PriceLabelFormat = Nothing
        Me.ChartWinControlTemp.Size = New System.Drawing.Size(32, 19)
        Me.ChartWinControlTemp.StartTime = New Date(CType(0, Long))
        Me.ChartWinControlTemp.TabIndex = 13
        Me.ChartWinControlTemp.Visible = False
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
        'frm_IndicatorProperties
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(324, 331)
        Me.Controls.Add(Me.ChartWinControlTemp)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_IndicatorProperties"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Indicator properties"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Cntl_GroupBoxEx1.ResumeLayout(False)
        Me.Cntl_GroupBoxEx1.PerformLayout()
        Me.gbColor.ResumeLayout(False)
        Me.gbColor.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmboRenderType As ChartControl.cntrl_ComboIcon
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents cmboLineDashStyle As ChartControl.cntrl_ComboIcon
    Friend WithEvents ImageList_weight As System.Windows.Forms.ImageList
    Friend WithEvents ImageList_style As System.Windows.Forms.ImageList
    Friend WithEvents chkFillRgn As System.Windows.Forms.CheckBox
    Friend WithEvents ImageList_Render As System.Windows.Forms.ImageList
    Friend WithEvents chkSameColor As System.Windows.Forms.CheckBox
    Friend WithEvents gbColor As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ChartWinControlTemp As RalreVel.TickerForm.ChartWinControl
    Friend WithEvents cmboColorFormulaDownColor As ChartControl.cntrl_ChooseColor
    Friend WithEvents cmboColorFormulaUpColor As ChartControl.cntrl_ChooseColor
    Friend WithEvents barLineWidth As ChartControl.LineWidthBar
    Friend WithEvents Cntl_GroupBoxEx1 As cntl_GroupBoxEx
    Friend WithEvents editorHLines As HLineIndicatorsEditor
End Class
