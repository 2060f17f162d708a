' Localizes and fills the chart properties form's controls, and turns each control change into an
' update of the shared m_ChartProperties settings followed by a redraw of three chart previews.
' Every caption and list entry comes from ArabizingFormText with the "ChartProperties" key and a
' numeric index. The order in which each combo box is filled fixes the index that its change
' handler stores or maps. Most change handlers write one field of m_ChartProperties and then call
' ApplyChartProperties, which hands the settings to ChartWinControl2, 3 and 4 through
' SetChartProperties; each preview's AfterApplySkin event calls it again. Several handlers return
' early while isBooting is set, and the Load handler clears it only after SetDefaultProperties has
' run, so those handlers ignore events raised while the defaults are loaded.
Imports RalreVel.TickerForm
Partial Public Class frm_Properties_Chart
    Inherits System.Windows.Forms.Form

#Region "Txt"
    ''' <summary>
    ''' Replaces every caption on the form with the text looked up by index under "ChartProperties",
    ''' so the form follows the language that ArabizingFormText returns. The trailing remarks give
    ''' the English meaning of each index.
    ''' </summary>
    Private Sub SetCtrlText()
        Try
            Me.Text = ArabizingFormText("ChartProperties", 0)

            ' TabControl1 holds the Chart, X axis and Y axis pages in that order, and the Load
            ' handler selects among these same three indexes.
            Me.TabControl1.TabPages(0).Text = ArabizingFormText("ChartProperties", 1) 'Chart
            Me.TabControl1.TabPages(1).Text = ArabizingFormText("ChartProperties", 2) 'X axis
            Me.TabControl1.TabPages(2).Text = ArabizingFormText("ChartProperties", 3) 'Y axis
            Me.TabControl2.TabPages(0).Text = ArabizingFormText("ChartProperties", 4) 'Series
            Me.TabControl2.TabPages(1).Text = ArabizingFormText("ChartProperties", 5) 'Options
            Me.TabControl2.TabPages(2).Text = ArabizingFormText("ChartProperties", 6) 'Chart area
            Me.groupBoxChartBackground.Text = ArabizingFormText("ChartProperties", 7)
            Me.lblChartAreaBackColor.Text = ArabizingFormText("ChartProperties", 8)
            ' Each label's alignment is set again after its text changes, so it stays left-aligned
            ' whatever the language of the new text.
            Me.lblChartAreaBackColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblChartPriceType.Text = ArabizingFormText("ChartProperties", 13) 'Prices type
            Me.lblChartPriceType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft

            Me.groupBoxSeriesTypeColor.Text = ArabizingFormText("ChartProperties", 61) ' Series type color
            Me.lblChartPriceUpOut.Text = ArabizingFormText("ChartProperties", 14)
            Me.lblChartPriceUpOut.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblChartPriceDownOut.Text = ArabizingFormText("ChartProperties", 16)
            Me.lblChartPriceDownOut.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.CheckBox_Chart_Options_Showxaxis.Text = ArabizingFormText("ChartProperties", 18)
            Me.CheckBox_Chart_Options_Showyaxis.Text = ArabizingFormText("ChartProperties", 19)
            Me.CheckBox_Chart_Options_Showtitle.Text = ArabizingFormText("ChartProperties", 20)
            Me.CheckBox_Chart_Options_Showadjustmentmarks.Text = ArabizingFormText("ChartProperties", 21)
            Me.TabControl3.TabPages(0).Text = ArabizingFormText("ChartProperties", 22) 'Area
            Me.TabControl3.TabPages(1).Text = ArabizingFormText("ChartProperties", 23) 'Grids
            Me.TabControl3.TabPages(2).Text = ArabizingFormText("ChartProperties", 24) 'Options
            Me.lblXAreaHeight.Text = ArabizingFormText("ChartProperties", 25) 'Height
            Me.lblXAreaHeight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblXAreaBack.Text = ArabizingFormText("ChartProperties", 26) 'Back
            Me.lblXAreaBack.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblXAreaFore.Text = ArabizingFormText("ChartProperties", 27) 'Fore
            Me.lblXAreaFore.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.Button_XAxis_Area_Font.Text = ArabizingFormText("ChartProperties", 28) 'buton font
            Me.CheckBox_XAxis_Grid_Showgrid.Text = ArabizingFormText("ChartProperties", 29) 'Show grid
            Me.lblXGridColor.Text = ArabizingFormText("ChartProperties", 30) 'Color
            Me.lblXGridColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblXGridWeight.Text = ArabizingFormText("ChartProperties", 31) 'Weight
            Me.lblXGridWeight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblXGridStyle.Text = ArabizingFormText("ChartProperties", 32) 'Style
            Me.lblXGridStyle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.CheckBox_XAxis_Options_Showlabels.Text = ArabizingFormText("ChartProperties", 33) 'Show labels
            Me.CheckBox_XAxis_Options_Showtwoxaxes.Text = ArabizingFormText("ChartProperties", 34) 'show two x axes
            Me.CheckBox_XAxis_Options_Showxaxisinlastarea.Text = ArabizingFormText("ChartProperties", 35) 'Show an X-axis in the last price area
            Me.TabControl4.TabPages(0).Text = ArabizingFormText("ChartProperties", 36) 'Area
            Me.TabControl4.TabPages(1).Text = ArabizingFormText("ChartProperties", 37) 'Grids
            Me.TabControl4.TabPages(2).Text = ArabizingFormText("ChartProperties", 38) 'Options
            Me.lblYAreaBack.Text = ArabizingFormText("ChartProperties", 39) 'Back
            Me.lblYAreaBack.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblYAreaFore.Text = ArabizingFormText("ChartProperties", 40) 'Fore
            Me.lblYAreaFore.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.Button_YAxis_Area_Font.Text = ArabizingFormText("ChartProperties", 41) 'buton font
            Me.CheckBox_YAxis_Grid_Showgrid.Text = ArabizingFormText("ChartProperties", 42) 'Show grid
            Me.lblYGridColor.Text = ArabizingFormText("ChartProperties", 43) 'Color
            Me.lblYGridColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblYGridWeight.Text = ArabizingFormText("ChartProperties", 44) 'Weigth
            Me.lblYGridWeight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblYGridStyle.Text = ArabizingFormText("ChartProperties", 45) 'Style
            Me.lblYGridStyle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.CheckBox_YAxis_Options_Showlabel.Text = ArabizingFormText("ChartProperties", 46) 'Show labels
            Me.CheckBox_YAxis_Options_ShowLatestValue.Text = ArabizingFormText("ChartProperties", 47) 'Show latest value
            Me.lblYOptionsScale.Text = ArabizingFormText("ChartProperties", 48) 'Scale
            Me.lblYOptionsScale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblYOptionsAlign.Text = ArabizingFormText("ChartProperties", 52) 'Alignment
            Me.lblYOptionsAlign.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.btnOK.Text = ArabizingFormText("ChartProperties", 55) 'OK
            Me.btnCancel.Text = ArabizingFormText("ChartProperties", 56) 'Cancel
            Me.groupVolumeBars.Text = ArabizingFormText("ChartProperties", 62) ' Volume bars
            Me.lblVolumeBarsWeight.Text = ArabizingFormText("ChartProperties", 63) ' Weight
            Me.CheckBox_Chart_Options_ChartDrag.Text = ArabizingFormText("ChartProperties", 67) 'Reload chart after Drag 
        Catch ex As Exception
            ' The whole method is a single Try block, so one failing lookup or assignment skips
            ' every caption after it and only that exception is logged.
            ErrorLog(ex)
        End Try
    End Sub
#End Region


#Region "Combobox Filling"
    ''' <summary>
    ''' Item order matters: ComboBox_Chart_PriceStyle_Type_SelectedIndexChanged turns positions 0 to
    ''' 3 into the stored style codes 3, 2, 1 and 0. Inserting or reordering entries here changes
    ''' which style gets saved.
    ''' </summary>
    Private Sub FillPriceStyles()
        Try
            Me.ComboBox_Chart_PriceStyle_Type.Items.Add(ArabizingFormText("ChartProperties", 57)) 'Filled candles
            Me.ComboBox_Chart_PriceStyle_Type.Items.Add(ArabizingFormText("ChartProperties", 58)) 'Hollow candles
            Me.ComboBox_Chart_PriceStyle_Type.Items.Add(ArabizingFormText("ChartProperties", 59)) 'Hollow candles with up outline
            Me.ComboBox_Chart_PriceStyle_Type.Items.Add(ArabizingFormText("ChartProperties", 60)) 'Hollow candles with down outline
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The position of each entry is stored as VolumeBarWeight without any mapping, so One pixel
    ''' saves 0, Equal pixels saves 1 and Proportional to value saves 2.
    ''' </summary>
    Private Sub FillDefaultBarsStyles()
        Try
            Me.cmboVolumeBarsWeight.Items.Add(ArabizingFormText("ChartProperties", 64)) 'One pixel
            Me.cmboVolumeBarsWeight.Items.Add(ArabizingFormText("ChartProperties", 65)) 'Equal pixels
            Me.cmboVolumeBarsWeight.Items.Add(ArabizingFormText("ChartProperties", 66)) 'Proportional to value
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds five image-only entries, ImageIndex 0 to 4, for the X and Y grid weight lists. The
    ''' position a user picks therefore matches the image index of that entry.
    ''' </summary>
    Private Sub FillCmboWeight

        Try
            Dim item1 As New ComboBoxIconItem
            item1.ImageIndex = 0
            ' The text is left empty so that only the image identifies the entry.
            item1.Text = ""
            Dim item2 As New ComboBoxIconItem
            item2.ImageIndex = 1
            item2.Text = ""
            Dim item3 As New ComboBoxIconItem
            item3.ImageIndex = 2
            item3.Text = ""
            Dim item4 As New ComboBoxIconItem
            item4.ImageIndex = 3
            item4.Text = ""
            Dim item5 As New ComboBoxIconItem
            item5.ImageIndex = 4
            item5.Text = ""
            ' The same five item objects go into both the X and the Y list, so any change to one
            ' item's properties shows up in both combo boxes.
            Me.ComboBox_XAxis_Grid_Weight.Items.AddRange(New Object() {item1, item2, item3, item4, item5})
            Me.ComboBox_YAxis_Grid_Weight.Items.AddRange(New Object() {item1, item2, item3, item4, item5})
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as FillCmboWeight, but for the grid style lists: five entries with image
    ''' indexes 0 to 4 and no text, shared by the X and Y combo boxes.
    ''' </summary>
    Private Sub FillCmboStyle()
        Try
            Dim item1 As New ComboBoxIconItem
            item1.ImageIndex = 0
            item1.Text = ""
            Dim item2 As New ComboBoxIconItem
            item2.ImageIndex = 1
            item2.Text = ""
            Dim item3 As New ComboBoxIconItem
            item3.ImageIndex = 2
            item3.Text = ""
            Dim item4 As New ComboBoxIconItem
            item4.ImageIndex = 3
            item4.Text = ""
            Dim item5 As New ComboBoxIconItem
            item5.ImageIndex = 4
            item5.Text = ""

            Me.ComboBox_XAxis_Grid_Style.Items.AddRange(New Object() {item1, item2, item3, item4, item5})
            Me.ComboBox_YAxis_Grid_Style.Items.AddRange(New Object() {item1, item2, item3, item4, item5})
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the Y axis scale list with three entries and the alignment list with two. Any handler
    ''' that reads these lists sees positions 0 to 2 and 0 to 1 in the order added here.
    ''' </summary>
    Private Sub FillCmboScaleAndAlignment()
        Try
            Me.ComboBox_YAxis_Options_Scale.Items.Add(ArabizingFormText("ChartProperties", 49))
            Me.ComboBox_YAxis_Options_Scale.Items.Add(ArabizingFormText("ChartProperties", 50)) 'logarythmic
            Me.ComboBox_YAxis_Options_Scale.Items.Add(ArabizingFormText("ChartProperties", 51))
            Me.ComboBox_YAxis_Options_Alignment.Items.Add(ArabizingFormText("ChartProperties", 53)) 'right
            Me.ComboBox_YAxis_Options_Alignment.Items.Add(ArabizingFormText("ChartProperties", 54)) 'left
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "Changed properties"
    ''' <summary>
    ''' Pushes the current m_ChartProperties to all three previews. Calls run in the order 2, 3, 4,
    ''' and one Try covers them all, so an exception in one preview leaves the later ones not
    ''' updated.
    ''' </summary>
    Private Sub ApplyChartProperties()
        Try
            SetChartProperties(ChartWinControl2)
            SetChartProperties(ChartWinControl3)
            SetChartProperties(ChartWinControl4)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The settings are applied again after the skin is applied, so the form's settings sit on top
    ''' of whatever the skin set. The handlers for the other two previews do the same.
    ''' </summary>
    Private Sub ChartWinControl2_AfterApplySkin(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartWinControl2.AfterApplySkin
        Try
            ApplyChartProperties()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub ChartWinControl3_AfterApplySkin(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartWinControl3.AfterApplySkin
        Try
            ApplyChartProperties()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub ChartWinControl4_AfterApplySkin(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartWinControl4.AfterApplySkin
        Try
            ApplyChartProperties()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the preview's adjustment marks, the objects of Object_Manager, over the first preview
    ''' while the adjustment marks option is on, as the chart control draws its own.
    ''' </summary>
    Private Sub ChartWinControl2_NativePaint(ByVal sender As Object, ByVal e As RalreVel.NativePaintArgs) Handles ChartWinControl2.NativePaint
        Try
            ' Nothing is drawn when there is no object manager or it holds no collection, so the
            ' chart paints as usual.
            If Object_Manager Is Nothing OrElse Object_Manager.Objects Is Nothing Then Exit Sub
            If Not m_ChartProperties.Chart_Options_ShowAdjustmentMarks Then Exit Sub

            ' Objects are drawn on the same Graphics in collection order, so later objects paint
            ' over earlier ones.
            For Each obj As RalreVel.TickerDrawing.BaseObject In Object_Manager.Objects
                obj.Draw(e.Graphics)
            Next
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

#End Region

#Region "Chart tabpage"

    ''' <summary>
    ''' SetDefaultProperties runs first so that the controls hold the stored settings before the tab
    ''' is chosen and before change handlers start to act.
    ''' </summary>
    Private Sub frm_ChartProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetDefaultProperties()
            ' Picks the starting tab from pDefaultTab: "htAxisX" selects index 1, for example. Any
            ' other value leaves the designer's selected tab in place.
            Select Case pDefaultTab
                Case "htArea"
                    Me.TabControl1.SelectedIndex = 0
                Case "htAxisX"
                    Me.TabControl1.SelectedIndex = 1
                Case "htAxisY"
                    Me.TabControl1.SelectedIndex = 2
            End Select
            ' Must stay last: handlers that check isBooting ignore every change until this point,
            ' including the ones raised by SetDefaultProperties.
            isBooting = False
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub ComboBoxColorPicker_Chart_Area_Background_SelectedColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxColorPicker_Chart_Area_Background.SelectedColorChanged
        Try
            ' Returns early while the defaults are loading, so that filling the picker does not
            ' write back or redraw.
            If isBooting = True Then Exit Sub
            m_ChartProperties.Chart_Area_BackgroundColor = Me.ComboBoxColorPicker_Chart_Area_Background.Color
            ApplyChartProperties()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub cmboVolumeBarsWeight_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboVolumeBarsWeight.SelectedIndexChanged
        Try
            If isBooting = True Then Exit Sub
            ' The stored value is the list position, so the FillDefaultBarsStyles order defines
            ' it. If the selection is cleared, SelectedIndex is -1 and -1 is stored.
            m_ChartProperties.VolumeBarWeight = Me.cmboVolumeBarsWeight.SelectedIndex
            ApplyChartProperties()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub ComboBox_Chart_PriceStyle_Type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Chart_PriceStyle_Type.SelectedIndexChanged
        Try
            If isBooting = True Then Exit Sub
            ' Both outline pickers are turned on first, so each case only has to turn off the one
            ' it does not use.
            Me.ComboBoxColorPicker_Chart_PriceStyle_Upoutline.Enabled = True
            Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline.Enabled = True
            ' The position maps to a reversed code: position 0 (Filled) stores 3, and position 3
            ' stores 0. A position outside 0 to 3, such as -1 after the selection is cleared,
            ' keeps the old code but still re-enables both pickers and reapplies.
            Select Case ComboBox_Chart_PriceStyle_Type.SelectedIndex
                Case 0 'Filled candles
                    m_ChartProperties.Chart_PriceStyle_Type = 3
                Case 1 'Hollow candles
                    m_ChartProperties.Chart_PriceStyle_Type = 2
                    ' Hollow candles use no up outline, so that picker is turned off while the
                    ' down outline stays available.
                    Me.ComboBoxColorPicker_Chart_PriceStyle_Upoutline.Enabled = False
                    Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline.Enabled = True
                Case 2 'Hollow candles with outlines
                    m_ChartProperties.Chart_PriceStyle_Type = 1
                    ' Puts the stored down outline colour back into its picker, so the picker
                    ' shows the value that m_ChartProperties holds for this style.
                    Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline.Color = m_ChartProperties.Chart_PriceStyle_Downoutline
                Case 3 'Hollow candles down outlines
                    m_ChartProperties.Chart_PriceStyle_Type = 0
                    Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline.Color = m_ChartProperties.Chart_PriceStyle_Downoutline
            End Select
            ' Applies the settings once for every path through the Select, including the positions
            ' no case covers.
            ApplyChartProperties()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub ComboBoxColorPicker_Chart_PriceStyle_Upoutline_SelectedColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxColorPicker_Chart_PriceStyle_Upoutline.SelectedColorChanged
        Try
            If isBooting = True Then Exit Sub
            m_ChartProperties.Chart_PriceStyle_Upoutline = Me.ComboBoxColorPicker_Chart_PriceStyle_Upoutline.Color
            ApplyChartProperties()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub ComboBoxColorPicker_Chart_PriceStyle_Downoutline_SelectedColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxColorPicker_Chart_PriceStyle_Downoutline.SelectedColorChanged
        Try
            If isBooting = True Then Exit Sub
            m_ChartProperties.Chart_PriceStyle_Downoutline = Me.ComboBoxColorPicker_Chart_PriceStyle_Downoutline.Color
            ApplyChartProperties()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub CheckBox_Chart_Options_Showxaxis_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Chart_Options_Showxaxis.CheckedChanged
        Try
            ' This and the other option check boxes do not check isBooting, so they record and
            ' apply on every change, including one raised while defaults load.
            m_ChartProperties.Chart_Options_Show_X_Axis = Me.CheckBox_Chart_Options_Showxaxis.Checked
            ApplyChartProperties()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub CheckBox_Chart_Options_Showyaxis_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Chart_Options_Showyaxis.CheckedChanged
        Try
            m_ChartProperties.Chart_Options_Show_Y_Axis = Me.CheckBox_Chart_Options_Showyaxis.Checked
            ApplyChartProperties()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub CheckBox_Chart_Options_Showtitle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Chart_Options_Showtitle.CheckedChanged
        Try
            ' Only stores the flag and does not redraw; the previews pick it up on the next
            ' ApplyChartProperties call from another handler or from an AfterApplySkin event.
            m_ChartProperties.Chart_Options_ShowTitle = Me.CheckBox_Chart_Options_Showtitle.Checked
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub CheckBox_Chart_Options_Showadjustmentmarks_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Chart_Options_Showadjustmentmarks.CheckedChanged
        Try
            m_ChartProperties.Chart_Options_ShowAdjustmentMarks = Me.CheckBox_Chart_Options_Showadjustmentmarks.Checked
            ApplyChartProperties()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

#End Region

#Region " Axis X tabpage"

    Private Sub NumericUpDown_XAxis_Area_Height_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_XAxis_Area_Height.ValueChanged
        Try
            ' The value stays within the control's Minimum and Maximum, and the handler has no
            ' isBooting check, so setting it during loading also redraws the previews.
            m_ChartProperties.X_Axis_Area_Height = Me.NumericUpDown_XAxis_Area_Height.Value
            ApplyChartProperties()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub ComboBoxColorPicker_XAxis_Area_Background_SelectedColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxColorPicker_XAxis_Area_Background.SelectedColorChanged
        Try
            If isBooting = True Then Exit Sub
            m_ChartProperties.X_AXis_Area_Background = Me.ComboBoxColorPicker_XAxis_Area_Background.Color
            ApplyChartProperties()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub ComboBoxColorPicker_XAxis_Area_Foreground_SelectedColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxColorPicker_XAxis_Area_Foreground.SelectedColorChanged
        Try
            If isBooting = True Then Exit Sub
            m_ChartProperties.X_AXis_Area_Foreground = Me.ComboBoxColorPicker_XAxis_Area_Foreground.Color
            ApplyChartProperties()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub Button_XAxis_Area_Font_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_XAxis_Area_Font.Click
        Try
            Dim MyFontDialog As New FontDialog
            ' The dialog opens with the stored family, size and style. If the stored size is zero
            ' or negative, the Font constructor throws, the error is logged, and the dialog never
            ' opens.
            MyFontDialog.Font = New System.Drawing.Font(m_ChartProperties.X_Axis_Area_Font_FontFamily, CSng(m_ChartProperties.X_Axis_Area_Font_Size), CType(m_ChartProperties.X_Axis_Area_Font_Style, System.Drawing.FontStyle))
            ' Cancelling the dialog leaves all three font fields and the previews unchanged.
            If (MyFontDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                m_ChartProperties.X_Axis_Area_Font_FontFamily = MyFontDialog.Font.Name
                m_ChartProperties.X_Axis_Area_Font_Size = MyFontDialog.Font.Size
                m_ChartProperties.X_Axis_Area_Font_Style = MyFontDialog.Font.Style
                ApplyChartProperties()
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub CheckBox_XAxis_Grid_Showgrid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_XAxis_Grid_Showgrid.CheckedChanged
        Try
            m_ChartProperties.X_Axis_Grid_ShowGrid = Me.CheckBox_XAxis_Grid_Showgrid.Checked
            ' The colour, weight and style controls are enabled only while the grid is shown.
            ' Their stored values stay in m_ChartProperties while they are disabled.
            Me.ComboBoxColorPicker_XAxis_Grid_Color.Enabled = Me.CheckBox_XAxis_Grid_Showgrid.Checked
            Me.ComboBox_XAxis_Grid_Weight.Enabled = Me.CheckBox_XAxis_Grid_Showgrid.Checked
            Me.ComboBox_XAxis_Grid_Style.Enabled = Me.CheckBox_XAxis_Grid_Showgrid.Checked
            ApplyChartProperties()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

#End Region

End Class
