' Keeps the chart-properties dialog, its shared m_ChartProperties settings object and its preview
' chart controls in step. The axis-tab event handlers copy each control's new value into
' m_ChartProperties and then call ApplyChartProperties. Most of these handlers ignore events while
' isBooting is set. SetDefaultProperties works the other way, loading m_ChartProperties into the
' controls, and SetChartProperties pushes the same settings onto a ChartWinControl's areas and
' axes. InitializeChart prepares three preview charts over the randomData source, and btnOK and
' btnCancel close the dialog with the matching result.
Imports RalreVel
Imports RalreVel.TickerForm

Partial Public Class frm_Properties_Chart
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores the picker's colour as the X-axis grid colour and reapplies the settings. In
    ''' SetChartProperties this colour goes only to the grid pen of the first X axis of each area.
    ''' </summary>
    Private Sub ComboBoxColorPicker_XAxis_Grid_Color_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxColorPicker_XAxis_Grid_Color.SelectedColorChanged
        Try
            ' While isBooting is set, changes to the picker are ignored here, including changes
            ' made by code, so nothing is written back or reapplied.
            If isBooting Then Exit Sub

            m_ChartProperties.X_Axis_Grid_Color = ComboBoxColorPicker_XAxis_Grid_Color.Color
            ApplyChartProperties()
        Catch ex As Exception
            ' Every handler logs its exception through cls_Globals.ErrorLog and returns, so a
            ' failure inside ApplyChartProperties leaves the new value already stored in
            ' m_ChartProperties.
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The combo index itself is stored as the weight. SetChartProperties turns index 0 to 4 into a
    ''' pen width one greater, so index 2 gives width 3. An index of -1 (nothing selected) matches
    ''' no case and leaves the pen width unchanged.
    ''' </summary>
    Private Sub ComboBox_XAxis_Grid_Weight_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_XAxis_Grid_Weight.SelectedIndexChanged
        Try
            If isBooting Then Exit Sub

            m_ChartProperties.X_Axis_Grid_Weight = ComboBox_XAxis_Grid_Weight.SelectedIndex
            ApplyChartProperties()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' As with the weight, the index is the stored value. SetChartProperties maps 0 to Solid, 1 to
    ''' Dash, 2 to Dot, 3 to DashDot and 4 to DashDotDot, so reordering the combo's items changes
    ''' what stored settings mean.
    ''' </summary>
    Private Sub ComboBox_XAxis_Grid_Style_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_XAxis_Grid_Style.SelectedIndexChanged
        Try
            If isBooting Then Exit Sub

            m_ChartProperties.X_Axis_Grid_Style = ComboBox_XAxis_Grid_Style.SelectedIndex
            ApplyChartProperties()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the colour and combo handlers, this one has no isBooting check. When
    ''' SetDefaultProperties changes Checked, it writes the same value back and calls
    ''' ApplyChartProperties. SetChartProperties applies the flag as ShowText on every X axis in
    ''' each area.
    ''' </summary>
    Private Sub CheckBox_XAxis_Options_Showlabels_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_XAxis_Options_Showlabels.CheckedChanged
        Try
            m_ChartProperties.X_Axis_Options_ShowLabels = CheckBox_XAxis_Options_Showlabels.Checked
            ApplyChartProperties()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' In SetChartProperties this flag decides whether each area gains a second, year-labelled X
    ''' axis or loses the one at index 1. There is no isBooting check here either.
    ''' </summary>
    Private Sub CheckBox_XAxis_Options_Showtwoxaxes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_XAxis_Options_Showtwoxaxes.CheckedChanged
        Try
            m_ChartProperties.X_Axis_Options_ShowTwo_X_Axes = CheckBox_XAxis_Options_Showtwoxaxes.Checked
            ApplyChartProperties()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The stored flag becomes Chart.ShowXAxisInLastArea, which is a setting of the whole chart
    ''' rather than of one area.
    ''' </summary>
    Private Sub CheckBox_XAxis_Options_Showxaxisinlastarea_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_XAxis_Options_Showxaxisinlastarea.CheckedChanged
        Try
            m_ChartProperties.X_Axis_Options_Show_X_Axis_InLastArea = CheckBox_XAxis_Options_Showxaxisinlastarea.Checked
            ApplyChartProperties()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Becomes the background colour of every Y axis in each area.
    ''' </summary>
    Private Sub ComboBoxColorPicker_YAxis_Area_Background_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxColorPicker_YAxis_Area_Background.SelectedColorChanged
        Try
            If isBooting Then Exit Sub

            m_ChartProperties.Y_Axis_Area_Background = ComboBoxColorPicker_YAxis_Area_Background.Color
            ApplyChartProperties()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Becomes the label brush colour of every Y axis in each area.
    ''' </summary>
    Private Sub ComboBoxColorPicker_YAxis_Area_Foreground_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxColorPicker_YAxis_Area_Foreground.SelectedColorChanged
        Try
            If isBooting Then Exit Sub

            m_ChartProperties.Y_Axis_Area_Foreground = ComboBoxColorPicker_YAxis_Area_Foreground.Color
            ApplyChartProperties()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a font dialog seeded with the stored Y-axis label font. On OK it stores the family
    ''' name, size and style separately; on Cancel nothing is stored and nothing is reapplied.
    ''' </summary>
    Private Sub Button_YAxis_Area_Font_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_YAxis_Area_Font.Click
        Try
            Dim Fd As New FontDialog

            ' The font is rebuilt from the three stored parts, and CType turns the stored style
            ' value into a FontStyle. A stored size of zero or less makes the Font constructor
            ' throw; that exception is logged and the dialog is never shown.
            Fd.Font = New Font(m_ChartProperties.Y_Axis_Area_Font_FontFamily, CSng(m_ChartProperties.Y_Axis_Area_Font_Size), CType(m_ChartProperties.Y_Axis_Area_Font_Style, System.Drawing.FontStyle))

            If (Fd.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
                ' Only the parts are kept, not the Font object. SetChartProperties builds a new
                ' Font from them for each Y axis.
                m_ChartProperties.Y_Axis_Area_Font_FontFamily = Fd.Font.Name
                m_ChartProperties.Y_Axis_Area_Font_Size = Fd.Font.Size
                m_ChartProperties.Y_Axis_Area_Font_Style = Fd.Font.Style

                ApplyChartProperties()
            End If

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Toggling the Y grid also enables or disables its colour, weight and style controls, the same
    ''' rule SetDefaultProperties applies when loading. Disabled controls keep their values in
    ''' m_ChartProperties, so turning the grid back on brings back the earlier colour, width and
    ''' style. There is no isBooting check.
    ''' </summary>
    Private Sub CheckBox_YAxis_Grid_Showgrid_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_YAxis_Grid_Showgrid.CheckedChanged
        Try
            m_ChartProperties.Y_Axis_Grid_ShowGrid = CheckBox_YAxis_Grid_Showgrid.Checked
            ComboBoxColorPicker_YAxis_Grid_Color.Enabled = CheckBox_YAxis_Grid_Showgrid.Checked
            ComboBox_YAxis_Grid_Weight.Enabled = CheckBox_YAxis_Grid_Showgrid.Checked
            ComboBox_YAxis_Grid_Style.Enabled = CheckBox_YAxis_Grid_Showgrid.Checked

            ApplyChartProperties()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' In SetChartProperties this colour goes only to the grid pen of AxisYs(0) of each area.
    ''' </summary>
    Private Sub ComboBoxColorPicker_YAxis_Grid_Color_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxColorPicker_YAxis_Grid_Color.SelectedColorChanged
        Try
            If isBooting Then Exit Sub

            m_ChartProperties.Y_Axis_Grid_Color = ComboBoxColorPicker_YAxis_Grid_Color.Color
            ApplyChartProperties()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same index-to-width mapping as the X grid (index 0 to 4 gives width 1 to 5),
    ''' applied only to the first Y axis of each area.
    ''' </summary>
    Private Sub ComboBox_YAxis_Grid_Weight_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_YAxis_Grid_Weight.SelectedIndexChanged
        Try
            If isBooting Then Exit Sub

            m_ChartProperties.Y_Axis_Grid_Weight = ComboBox_YAxis_Grid_Weight.SelectedIndex
            ApplyChartProperties()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same index-to-dash-style mapping as the X grid, applied only to AxisYs(0).
    ''' </summary>
    Private Sub ComboBox_YAxis_Grid_Style_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_YAxis_Grid_Style.SelectedIndexChanged
        Try
            If isBooting Then Exit Sub

            m_ChartProperties.Y_Axis_Grid_Style = ComboBox_YAxis_Grid_Style.SelectedIndex
            ApplyChartProperties()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' There is no isBooting check. The flag sets ShowText on every Y axis.
    ''' </summary>
    Private Sub CheckBox_YAxis_Options_Showlabel_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_YAxis_Options_Showlabel.CheckedChanged
        Try
            m_ChartProperties.Y_Axis_Options_ShowLabels = CheckBox_YAxis_Options_Showlabel.Checked
            ApplyChartProperties()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checked maps to LatestValueType.Close on the chart control and unchecked maps to None. No
    ''' other latest-value type is offered here.
    ''' </summary>
    Private Sub CheckBox_YAxis_Options_ShowLatestValue_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_YAxis_Options_ShowLatestValue.CheckedChanged
        Try
            If isBooting Then Exit Sub

            m_ChartProperties.Y_Axis_Options_ShowLatestValue = CheckBox_YAxis_Options_ShowLatestValue.Checked
            ApplyChartProperties()

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' SetChartProperties assigns the index straight to chartControl.ScaleType, so the combo's item
    ''' order must follow that type's values.
    ''' </summary>
    Private Sub ComboBox_YAxis_Options_Scale_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_YAxis_Options_Scale.SelectedIndexChanged
        Try
            If isBooting Then Exit Sub

            m_ChartProperties.Y_Axis_Options_Scale = ComboBox_YAxis_Options_Scale.SelectedIndex
            ApplyChartProperties()

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The index likewise becomes AxisPos on every Y axis, so the item order must match the AxisPos
    ''' values.
    ''' </summary>
    Private Sub ComboBox_YAxis_Options_Alignment_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_YAxis_Options_Alignment.SelectedIndexChanged
        Try
            If isBooting Then Exit Sub

            m_ChartProperties.Y_Axis_Options_Alignment = ComboBox_YAxis_Options_Alignment.SelectedIndex
            ApplyChartProperties()

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies m_ChartProperties into the dialog's controls, the reverse of the handlers above.
    ''' Handlers with an isBooting check ignore these assignments only if isBooting is set during
    ''' the call. The other handlers write the same value back and reapply.
    ''' </summary>
    Private Sub SetDefaultProperties()
        Try
            'Style
            ComboBoxColorPicker_Chart_Area_Background.Color = m_ChartProperties.Chart_Area_BackgroundColor

            ' The stored price-style type picks the combo index: BarChart 0, CandleStick 1,
            ' CloseLine 2, OHLCline 3. Only CandleStick enables the outline colour pickers; the
            ' other cases leave their Enabled state as it was. An unlisted type leaves the
            ' selection unchanged.
            Select Case m_ChartProperties.Chart_PriceStyle_Type
                Case StockRenderType.BarChart
                    ComboBox_Chart_PriceStyle_Type.SelectedIndex = 0
                Case StockRenderType.CandleStick
                    ComboBox_Chart_PriceStyle_Type.SelectedIndex = 1
                    ComboBoxColorPicker_Chart_PriceStyle_Upoutline.Enabled = True
                    ComboBoxColorPicker_Chart_PriceStyle_Downoutline.Enabled = True
                    ComboBoxColorPicker_Chart_PriceStyle_Downoutline.Color = m_ChartProperties.Chart_PriceStyle_Downoutline
                Case StockRenderType.CloseLine
                    ComboBox_Chart_PriceStyle_Type.SelectedIndex = 2
                Case StockRenderType.OHLCline
                    ComboBox_Chart_PriceStyle_Type.SelectedIndex = 3
            End Select

            ' The outline colours are loaded whatever the type, so the candlestick case's own
            ' assignment of the down colour is repeated here.
            ComboBoxColorPicker_Chart_PriceStyle_Upoutline.Color = m_ChartProperties.Chart_PriceStyle_Upoutline
            ComboBoxColorPicker_Chart_PriceStyle_Downoutline.Color = m_ChartProperties.Chart_PriceStyle_Downoutline

            'Options
            CheckBox_Chart_Options_Showxaxis.Checked = m_ChartProperties.Chart_Options_Show_X_Axis
            CheckBox_Chart_Options_Showyaxis.Checked = m_ChartProperties.Chart_Options_Show_Y_Axis
            CheckBox_Chart_Options_Showtitle.Checked = m_ChartProperties.Chart_Options_ShowTitle
            CheckBox_Chart_Options_Showadjustmentmarks.Checked = m_ChartProperties.Chart_Options_ShowAdjustmentMarks

            'X-Axis
            'Area
            NumericUpDown_XAxis_Area_Height.Value = m_ChartProperties.X_Axis_Area_Height

            ComboBoxColorPicker_XAxis_Area_Background.Color = m_ChartProperties.X_AXis_Area_Background
            ComboBoxColorPicker_XAxis_Area_Foreground.Color = m_ChartProperties.X_AXis_Area_Foreground

            'Grid
            CheckBox_XAxis_Grid_Showgrid.Checked = m_ChartProperties.X_Axis_Grid_ShowGrid
            ' The grid detail controls are enabled only when the grid is shown, the same rule the
            ' Y grid's checkbox handler keeps.
            ComboBoxColorPicker_XAxis_Grid_Color.Enabled = m_ChartProperties.X_Axis_Grid_ShowGrid
            ComboBox_XAxis_Grid_Weight.Enabled = m_ChartProperties.X_Axis_Grid_ShowGrid
            ComboBox_XAxis_Grid_Style.Enabled = m_ChartProperties.X_Axis_Grid_ShowGrid

            ComboBoxColorPicker_XAxis_Grid_Color.Color = m_ChartProperties.X_Axis_Grid_Color
            ' Setting SelectedIndex to a stored value outside the combo's item range throws
            ' ArgumentOutOfRangeException. The Catch logs it, and every assignment after it is
            ' skipped.
            ComboBox_XAxis_Grid_Weight.SelectedIndex = m_ChartProperties.X_Axis_Grid_Weight
            ComboBox_XAxis_Grid_Style.SelectedIndex = m_ChartProperties.X_Axis_Grid_Style

            'Options
            CheckBox_XAxis_Options_Showlabels.Checked = m_ChartProperties.X_Axis_Options_ShowLabels
            CheckBox_XAxis_Options_Showtwoxaxes.Checked = m_ChartProperties.X_Axis_Options_ShowTwo_X_Axes
            CheckBox_XAxis_Options_Showxaxisinlastarea.Checked = m_ChartProperties.X_Axis_Options_Show_X_Axis_InLastArea

            'Y-Axis
            'Area
            ComboBoxColorPicker_YAxis_Area_Background.Color = m_ChartProperties.Y_Axis_Area_Background
            ComboBoxColorPicker_YAxis_Area_Foreground.Color = m_ChartProperties.Y_Axis_Area_Foreground

            'Grid
            CheckBox_YAxis_Grid_Showgrid.Checked = m_ChartProperties.Y_Axis_Grid_ShowGrid
            ' Same enabling rule, for the Y grid.
            ComboBoxColorPicker_YAxis_Grid_Color.Enabled = m_ChartProperties.Y_Axis_Grid_ShowGrid
            ComboBox_YAxis_Grid_Weight.Enabled = m_ChartProperties.Y_Axis_Grid_ShowGrid
            ComboBox_YAxis_Grid_Style.Enabled = m_ChartProperties.Y_Axis_Grid_ShowGrid

            ComboBoxColorPicker_YAxis_Grid_Color.Color = m_ChartProperties.Y_Axis_Grid_Color
            ComboBox_YAxis_Grid_Weight.SelectedIndex = m_ChartProperties.Y_Axis_Grid_Weight
            ComboBox_YAxis_Grid_Style.SelectedIndex = m_ChartProperties.Y_Axis_Grid_Style

            'Options
            CheckBox_YAxis_Options_Showlabel.Checked = m_ChartProperties.Y_Axis_Options_ShowLabels
            CheckBox_YAxis_Options_ShowLatestValue.Checked = m_ChartProperties.Y_Axis_Options_ShowLatestValue
            ' The scale and alignment combos take the stored index directly, the same values
            ' SetChartProperties passes on as ScaleType and AxisPos.
            ComboBox_YAxis_Options_Scale.SelectedIndex = m_ChartProperties.Y_Axis_Options_Scale
            ComboBox_YAxis_Options_Alignment.SelectedIndex = m_ChartProperties.Y_Axis_Options_Alignment

            'Volume
            cmboVolumeBarsWeight.SelectedIndex = m_ChartProperties.VolumeBarWeight

            'chart
            CheckBox_Chart_Options_ChartDrag.Checked = m_AllowChartDrag

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Pushes m_ChartProperties onto one chart control: the chart-wide settings and, for every
    ''' formula area, the background, the price bar colours and the styling of its X and Y axes. Any
    ''' exception is logged and stops the remaining areas, so a chart can be left partly updated.
    ''' </summary>
    Private Sub SetChartProperties(ByRef chartControl As ChartWinControl)
        Try
            'Volume
            Select Case m_ChartProperties.VolumeBarWeight
                ' Volume weights 0, 1 and 2 choose the GDI, GDIPlus and Line stick renderers. Any
                ' other value leaves the control's current StickRenderType.
                Case 0 'Thin
                    chartControl.StickRenderType = StickRenderType.GDI
                Case 1 'Medium
                    chartControl.StickRenderType = StickRenderType.GDIPlus
                Case 2 'Thick
                    chartControl.StickRenderType = StickRenderType.Line
            End Select

            ' Chart-level settings (StockRenderType, ShowXAxisInLastArea, LatestValueType,
            ' ScaleType) are set inside this loop, once per area and with the same value each
            ' time. If the chart has no areas, they are not set at all.
            For Each area As FormulaArea In chartControl.Chart.Areas
                'area color
                area.Back.BackGround.Color = m_ChartProperties.Chart_Area_BackgroundColor

                'Price style
                chartControl.StockRenderType = m_ChartProperties.Chart_PriceStyle_Type

                ' Index 0 of BarPens and BarBrushes takes the up colour and index 2 takes the down
                ' colour. A new SolidBrush is made for each area.
                area.BarPens(0).Color = m_ChartProperties.Chart_PriceStyle_Upoutline
                area.BarBrushes(0) = New SolidBrush(m_ChartProperties.Chart_PriceStyle_Upoutline)

                area.BarPens(2).Color = m_ChartProperties.Chart_PriceStyle_Downoutline
                area.BarBrushes(2) = New SolidBrush(m_ChartProperties.Chart_PriceStyle_Downoutline)

                ' The first entry of the area's Colors list also gets the down colour.
                area.Colors(0) = m_ChartProperties.Chart_PriceStyle_Downoutline


                ' Visibility applies to every X and Y axis of the area.
                For Each axiX As FormulaAxisX In area.AxisXs
                    axiX.Visible = m_ChartProperties.Chart_Options_Show_X_Axis
                Next
                For Each axiY As FormulaAxisY In area.AxisYs
                    axiY.Visible = m_ChartProperties.Chart_Options_Show_Y_Axis
                Next


                ' Height, background, label colour and a freshly built label font go on every X
                ' axis present at this point, before a second axis may be added below.
                For Each axiX As FormulaAxisX In area.AxisXs
                    axiX.Height = CInt(m_ChartProperties.X_Axis_Area_Height)
                    axiX.Back.BackGround.Color = m_ChartProperties.X_AXis_Area_Background
                    axiX.LabelBrush.Color = m_ChartProperties.X_AXis_Area_Foreground
                    axiX.LabelFont = New System.Drawing.Font(m_ChartProperties.X_Axis_Area_Font_FontFamily, CSng(m_ChartProperties.X_Axis_Area_Font_Size), CType(m_ChartProperties.X_Axis_Area_Font_Style, System.Drawing.FontStyle))
                Next

                ' The grid settings touch only AxisXs(0). An area with no X axis throws here, and
                ' the Catch ends the whole pass.
                area.AxisXs(0).MajorTick.ShowLine = m_ChartProperties.X_Axis_Grid_ShowGrid
                area.AxisXs(0).MajorTick.LinePen.Color = m_ChartProperties.X_Axis_Grid_Color
                ' Weight index 0 to 4 becomes width 1 to 5 (for example, 3 gives 4). Other values
                ' leave the width as it was.
                Select Case m_ChartProperties.X_Axis_Grid_Weight
                    Case 0
                        area.AxisXs(0).MajorTick.LinePen.Width = 1
                    Case 1
                        area.AxisXs(0).MajorTick.LinePen.Width = 2
                    Case 2
                        area.AxisXs(0).MajorTick.LinePen.Width = 3
                    Case 3
                        area.AxisXs(0).MajorTick.LinePen.Width = 4
                    Case 4
                        area.AxisXs(0).MajorTick.LinePen.Width = 5
                End Select
                ' Style index 0 to 4 picks Solid, Dash, Dot, DashDot or DashDotDot. Other values
                ' leave the dash style unchanged.
                Select Case m_ChartProperties.X_Axis_Grid_Style
                    Case 0
                        area.AxisXs(0).MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.Solid
                    Case 1
                        area.AxisXs(0).MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.Dash
                    Case 2
                        area.AxisXs(0).MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.Dot
                    Case 3
                        area.AxisXs(0).MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.DashDot
                    Case 4
                        area.AxisXs(0).MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.DashDotDot
                End Select

                For Each axiX As FormulaAxisX In area.AxisXs
                    axiX.MajorTick.ShowText = m_ChartProperties.X_Axis_Options_ShowLabels
                Next

                ' The Count checks keep repeated calls from piling up axes. A second axis is added
                ' only when there is exactly one, and only the axis at index 1 is removed, so an
                ' area holding three axes still has two after one call.
                If m_ChartProperties.X_Axis_Options_ShowTwo_X_Axes Then
                    If area.AxisXs.Count = 1 Then
                        Dim axiX As New FormulaAxisX
                        ' The new axis is filled from the first, already styled axis by CopyFrom,
                        ' then switched to a yearly cycle with four-digit year labels. The styling
                        ' loops above have already run, so the new axis is not passed through them
                        ' on this call.
                        axiX.CopyFrom(area.AxisXs(0))
                        axiX.DataCycle = DataCycle.Year
                        axiX.Format = "yyyy"
                        area.AxisXs.Add(axiX)
                    End If
                Else
                    If area.AxisXs.Count > 1 Then
                        area.AxisXs.RemoveAt(1)
                    End If
                End If

                chartControl.Chart.ShowXAxisInLastArea = m_ChartProperties.X_Axis_Options_Show_X_Axis_InLastArea

                ' Y-axis colours and a new label font go on every Y axis, while the grid settings
                ' below go only on AxisYs(0).
                For Each axiY As FormulaAxisY In area.AxisYs
                    axiY.Back.BackGround.Color = m_ChartProperties.Y_Axis_Area_Background
                    axiY.LabelBrush.Color = m_ChartProperties.Y_Axis_Area_Foreground
                    axiY.LabelFont = New System.Drawing.Font(m_ChartProperties.Y_Axis_Area_Font_FontFamily, CSng(m_ChartProperties.Y_Axis_Area_Font_Size), CType(m_ChartProperties.Y_Axis_Area_Font_Style, System.Drawing.FontStyle))
                Next
                area.AxisYs(0).MajorTick.ShowLine = m_ChartProperties.Y_Axis_Grid_ShowGrid
                area.AxisYs(0).MajorTick.LinePen.Color = m_ChartProperties.Y_Axis_Grid_Color
                ' Same index-to-width mapping as the X grid: index 0 to 4 gives width 1 to 5, and
                ' other values leave the width unchanged.
                Select Case m_ChartProperties.Y_Axis_Grid_Weight
                    Case 0
                        area.AxisYs(0).MajorTick.LinePen.Width = 1
                    Case 1
                        area.AxisYs(0).MajorTick.LinePen.Width = 2
                    Case 2
                        area.AxisYs(0).MajorTick.LinePen.Width = 3
                    Case 3
                        area.AxisYs(0).MajorTick.LinePen.Width = 4
                    Case 4
                        area.AxisYs(0).MajorTick.LinePen.Width = 5
                End Select
                Select Case m_ChartProperties.Y_Axis_Grid_Style
                    Case 0
                        area.AxisYs(0).MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.Solid
                    Case 1
                        area.AxisYs(0).MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.Dash
                    Case 2
                        area.AxisYs(0).MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.Dot
                    Case 3
                        area.AxisYs(0).MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.DashDot
                    Case 4
                        area.AxisYs(0).MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.DashDotDot
                End Select

                For Each axiY As FormulaAxisY In area.AxisYs
                    axiY.MajorTick.ShowText = m_ChartProperties.Y_Axis_Options_ShowLabels
                Next
                ' Only Close or None is ever chosen here.
                If m_ChartProperties.Y_Axis_Options_ShowLatestValue = True Then
                    chartControl.LatestValueType = LatestValueType.Close
                Else
                    chartControl.LatestValueType = LatestValueType.None
                End If

                ' The stored index is assigned directly as the ScaleType.
                chartControl.ScaleType = m_ChartProperties.Y_Axis_Options_Scale

                ' Every Y axis gets the same AxisPos from the stored alignment index.
                For Each axiY As FormulaAxisY In area.AxisYs
                    axiY.AxisPos = m_ChartProperties.Y_Axis_Options_Alignment
                Next
            Next

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up three preview chart controls with identical settings over the same randomData
    ''' source. Each control gets its options before BindData is called, and only ChartWinControl2
    ''' is disabled afterwards.
    ''' </summary>
    Private Sub InitializeChart()
        Try
            'chartControl 1
            ChartWinControl2.Symbol = "Sample"
            ChartWinControl2.DataManager = Me.randomData
            ChartWinControl2.StockBars = 20
            ChartWinControl2.AreaPercent = "2;1"
            ChartWinControl2.DefaultFormulas = "MAIN;VOL"
            ChartWinControl2.ResetYAfterXChanged = True
            ChartWinControl2.CurrentDataCycle = DataCycle.Day
            ChartWinControl2.NativeContextMenu = False
            ChartWinControl2.ShowCrossCursor = False
            ChartWinControl2.ShowStatistic = False
            ChartWinControl2.ShowTopLine = True
            ChartWinControl2.ShowCursorLabel = True
            ' BindData comes after every setting above, so they are all in place when it runs.
            ChartWinControl2.BindData()

            ' Disabled after binding, so this preview still shows its data but accepts no user
            ' input.
            ChartWinControl2.Enabled = False

            'chartControl 2
            ChartWinControl3.Symbol = "Sample"
            ChartWinControl3.DataManager = Me.randomData
            ChartWinControl3.StockBars = 20
            ChartWinControl3.AreaPercent = "2;1"
            ChartWinControl3.DefaultFormulas = "MAIN;VOL"
            ChartWinControl3.ResetYAfterXChanged = True
            ChartWinControl3.CurrentDataCycle = DataCycle.Day
            ChartWinControl3.NativeContextMenu = False
            ChartWinControl3.ShowCrossCursor = False
            ChartWinControl3.ShowStatistic = False
            ChartWinControl3.ShowTopLine = True
            ChartWinControl3.ShowCursorLabel = True
            ChartWinControl3.BindData()

            'chartControl 3

            ChartWinControl4.Symbol = "Sample"
            ChartWinControl4.DataManager = Me.randomData
            ChartWinControl4.StockBars = 20
            ChartWinControl4.AreaPercent = "2;1"
            ChartWinControl4.DefaultFormulas = "MAIN;VOL"
            ChartWinControl4.ResetYAfterXChanged = True
            ChartWinControl4.CurrentDataCycle = DataCycle.Day
            ChartWinControl4.NativeContextMenu = False
            ChartWinControl4.ShowCrossCursor = False
            ChartWinControl4.ShowStatistic = False
            ChartWinControl4.ShowTopLine = True
            ChartWinControl4.ShowCursorLabel = True
            ChartWinControl4.BindData()

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Closes with OK. Nothing is saved here, because the handlers have already written every edit
    ''' into m_ChartProperties.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Closes with Cancel. Nothing here restores m_ChartProperties, so the edits the handlers made
    ''' stay in it, and only the dialog result differs from btnOK.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

End Class
