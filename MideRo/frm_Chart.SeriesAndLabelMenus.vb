' Drives the chart form's two right-click menus: one for the selected series or technical drawing,
' and one for the company title label. Each Opening handler puts the company name in the header
' and sizes the menu to fit it. The series menu then shows or hides items according to what is
' selected, and both menus set their check marks from the chart's current properties. Click
' handlers close any open menus, call the matching chart-control method, and mostly report the
' action through the server logger. Color choices come from OfficeColorPicker controls placed in
' drop-downs by the Init methods; a chart title change takes effect only when SetChartProperties
' is called after ChartProperties is written.
#Region "Imports"

Option Explicit On

Imports System

Imports RalreVel

#End Region ' Imports

Partial Public Class frm_Chart
    Inherits System.Windows.Forms.Form
    Implements ChartControl.IChartDataSource

    ''' <summary>
    ''' Builds the series menu each time it opens. A drawing (tb) or a formula series (fd) must be
    ''' selected, or the menu is cancelled. Menu items keep their Visible state between openings, so
    ''' every item this handler can hide is reset before the selection-specific rules run.
    ''' </summary>
    Private Sub SeriesContextMenuStrip_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SeriesContextMenuStrip.Opening

        Try

            ' The header item shows the company name, and the menu's width is set to that item's
            ' bounds width.
            TSMI_SeriesCompanyName.Text = cls_Globals.DB_Manager.CompanyName(m_CompanyID)

            SeriesContextMenuStrip.Width = TSMI_SeriesCompanyName.Bounds.Width

            Activate()

            Dim tb As RalreVel.TickerDrawing.BaseObject = TickerChartChartControl1.SelectedTechnicalDrawingObject()
            Dim fd As RalreVel.FormulaData = TickerChartChartControl1.SelectedSeries

            ' Non-short-circuit And is harmless here because both operands are plain null tests.
            ' With nothing selected under the cursor, the menu does not appear at all.
            If tb Is Nothing And fd Is Nothing Then

                e.Cancel = True
                Exit Sub

            End If
            ' Series of FormulaType.System never get this menu, even when a drawing is also
            ' selected.
            If fd IsNot Nothing AndAlso fd.FormulaType = FormulaType.System Then

                e.Cancel = True
                Exit Sub

            End If
            ' A series on its own shows the up/down color item instead of the single drawing
            ' color, and the same-color check mark starts from the series' SameColor flag. If a
            ' series and a drawing are both selected, neither this block nor the next runs, and
            ' the two color items keep their visibility from the previous opening.
            If fd IsNot Nothing And tb Is Nothing Then

                UpDownColorToolStripMenuItem.Visible = True
                Color2ToolStripMenuItem.Visible = False
                UseSameColorToolStripMenuItem.Checked = fd.SameColor

            End If
            ' A drawing on its own shows the single color item (Color2), whose picker is set up by
            ' InitLineColors, and hides the up/down color item.
            If tb IsNot Nothing And fd Is Nothing Then

                Color2ToolStripMenuItem.Visible = True
                UpDownColorToolStripMenuItem.Visible = False

            End If

            ' EditPointsToolStripMenuItem
            EditPointsToolStripMenuItem.Visible = False
            ' Edit-points and duplicate only apply to drawings, so both start hidden here and are
            ' shown again below when tb is set.
            ToolStripSeparator43.Visible = False

            ' DuplicateToolStripMenuItem
            DuplicateToolStripMenuItem.Visible = False
            ToolStripSeparator10.Visible = False

            RenderTypeToolStripMenuItem.Visible = True


            ' A selected drawing gets edit-points and duplicate, but loses the render-type submenu
            ' (LINE/DOT/STICK/AREA), which only applies to series.
            If tb IsNot Nothing Then

                EditPointsToolStripMenuItem.Visible = True
                ToolStripSeparator43.Visible = True

                DuplicateToolStripMenuItem.Visible = True
                ToolStripSeparator10.Visible = True

                RenderTypeToolStripMenuItem.Visible = False

            End If

            ' These items are restored on every opening because the replicate and text cases below
            ' hide them, and without the reset they would stay hidden for later selections.
            ToolStripSeparator40.Visible = True
            WeightToolStripMenuItem.Visible = True
            StyleToolStripMenuItem.Visible = True
            DownColorToolStripMenuItem.Visible = True

            ' The drawing kind is matched by the full type name as a string, so a renamed or
            ' subclassed type falls through to the default layout. Replicate drawings lose weight
            ' and style. Text drawings also lose every color item and the separator, which
            ' overrides what the blocks above set.
            If tb IsNot Nothing AndAlso tb.GetType().ToString = "RalreVel.TickerDrawing.clsTDReplicate" Then

                WeightToolStripMenuItem.Visible = False
                StyleToolStripMenuItem.Visible = False

            ElseIf tb IsNot Nothing AndAlso tb.GetType().ToString = "RalreVel.TickerDrawing.clsTDText" Then
                UpDownColorToolStripMenuItem.Visible = False
                DownColorToolStripMenuItem.Visible = False
                Color2ToolStripMenuItem.Visible = False

                ToolStripSeparator40.Visible = False
                WeightToolStripMenuItem.Visible = False
                StyleToolStripMenuItem.Visible = False

            End If

            ' Syncs the price-style check marks (candlestick, OHLC, HLC, line) with the chart's
            ' current setting.
            SetDefaultPropertiesForMainContextMenu()


        Catch ex As Exception
            ' Exceptions are logged and swallowed. e.Cancel is left unchanged, so if the
            ' company-name lookup throws, the menu still opens with whatever items were visible
            ' last time.
            ErrorLog(ex)
        End Try

    End Sub

    Private Sub EditPointsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditPointsToolStripMenuItem.Click

        Try

            ' Starts point editing on the drawing the chart control currently has selected. No log
            ' entry is sent for this action.
            TickerChartChartControl1.TechnicalDrawing_EditPoints()

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    Private Sub DuplicateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DuplicateToolStripMenuItem.Click

        Try
            ' Closes the weight submenu and the context menu before the chart duplicates the
            ' selected drawing, then logs the replicate action.
            WeightToolStripMenuItem.HideDropDown()
            SeriesContextMenuStrip.Hide()
            TickerChartChartControl1.TechnicalDrawing_Duplicate()

            cls_Globals.ServerLogger.SendLog(LogMessage.technical_drawing_replicate, "", "")

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if attached to an event with AddHandler.
    ''' The same holds for all the weight, style, render-type and up/down color handlers below. Each
    ''' one closes its submenu and the context menu, applies the change to the selected series, and
    ''' logs a fixed tag, here "thin".
    ''' </summary>
    Private Sub ThinToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            WeightToolStripMenuItem.HideDropDown()
            SeriesContextMenuStrip.Hide()
            TickerChartChartControl1.FormulaLine_Thin()

            cls_Globals.ServerLogger.SendLog(LogMessage.series_line_size, "thin", "")

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Same weight pattern as the thin handler, logged as "thin_solid".
    ''' </summary>
    Private Sub ThinSolidToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            WeightToolStripMenuItem.HideDropDown()
            SeriesContextMenuStrip.Hide()
            TickerChartChartControl1.FormulaLineThinSolid()

            cls_Globals.ServerLogger.SendLog(LogMessage.series_line_size, "thin_solid", "")

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Same weight pattern, logged as "solid".
    ''' </summary>
    Private Sub SolidToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            WeightToolStripMenuItem.HideDropDown()
            SeriesContextMenuStrip.Hide()
            TickerChartChartControl1.FormulaLineSolid()

            cls_Globals.ServerLogger.SendLog(LogMessage.series_line_size, "solid", "")

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Same weight pattern, logged as "extra_solid".
    ''' </summary>
    Private Sub ExtraSolidToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            WeightToolStripMenuItem.HideDropDown()
            SeriesContextMenuStrip.Hide()
            TickerChartChartControl1.FormulaLineExtraSolid()

            cls_Globals.ServerLogger.SendLog(LogMessage.series_line_size, "extra_solid", "")

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Heaviest weight option, logged as "extra_extra_solid".
    ''' </summary>
    Private Sub ExtraExtraSolidToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            WeightToolStripMenuItem.HideDropDown()
            SeriesContextMenuStrip.Hide()
            TickerChartChartControl1.FormulaLineExtraExtraSolid()

            cls_Globals.ServerLogger.SendLog(LogMessage.series_line_size, "extra_extra_solid", "")

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Line-style handlers follow the same pattern under the Style submenu and log under
    ''' series_line_style. This one sends "ChartLine", not the method's name.
    ''' </summary>
    Private Sub LineToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            StyleToolStripMenuItem.HideDropDown()
            SeriesContextMenuStrip.Hide()
            TickerChartChartControl1.FormulaStyle_Line()

            cls_Globals.ServerLogger.SendLog(LogMessage.series_line_style, "ChartLine", "")

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Dashed style, logged as "Dash".
    ''' </summary>
    Private Sub DashToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            StyleToolStripMenuItem.HideDropDown()
            SeriesContextMenuStrip.Hide()
            TickerChartChartControl1.FormulaStyleDash()

            cls_Globals.ServerLogger.SendLog(LogMessage.series_line_style, "Dash", "")

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Dotted style, logged as "Dot".
    ''' </summary>
    Private Sub DotToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            StyleToolStripMenuItem.HideDropDown()
            SeriesContextMenuStrip.Hide()
            TickerChartChartControl1.FormulaStyleDot()

            cls_Globals.ServerLogger.SendLog(LogMessage.series_line_style, "Dot", "")

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Dash-dot style, logged as "DashDot".
    ''' </summary>
    Private Sub DashDotToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            StyleToolStripMenuItem.HideDropDown()
            SeriesContextMenuStrip.Hide()
            TickerChartChartControl1.FormulaStyleDashDot()

            cls_Globals.ServerLogger.SendLog(LogMessage.series_line_style, "DashDot", "")

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Dash-dot-dot style, logged as "DashDotDot".
    ''' </summary>
    Private Sub DashDotDotToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            StyleToolStripMenuItem.HideDropDown()
            SeriesContextMenuStrip.Hide()
            TickerChartChartControl1.FormulaStyleDashDotDot()

            cls_Globals.ServerLogger.SendLog(LogMessage.series_line_style, "DashDotDot", "")

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Render-type handlers close the RenderType submenu, which the opening handler hides when a
    ''' drawing is selected. They log under series_filling_style.
    ''' </summary>
    Private Sub LINEToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            RenderTypeToolStripMenuItem.HideDropDown()
            SeriesContextMenuStrip.Hide()
            TickerChartChartControl1.FormulaType_LINE()

            cls_Globals.ServerLogger.SendLog(LogMessage.series_filling_style, "LINE", "")

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Dot render type, logged as "DOT".
    ''' </summary>
    Private Sub DOTToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            RenderTypeToolStripMenuItem.HideDropDown()
            SeriesContextMenuStrip.Hide()
            TickerChartChartControl1.FormulaType_DOT()

            cls_Globals.ServerLogger.SendLog(LogMessage.series_filling_style, "DOT", "")

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Stick render type, logged as "STICK".
    ''' </summary>
    Private Sub STICKToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            RenderTypeToolStripMenuItem.HideDropDown()
            SeriesContextMenuStrip.Hide()
            TickerChartChartControl1.FormulaType_STICK()

            cls_Globals.ServerLogger.SendLog(LogMessage.series_filling_style, "STICK", "")

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Area render type, logged as "AREA".
    ''' </summary>
    Private Sub AREAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            RenderTypeToolStripMenuItem.HideDropDown()
            SeriesContextMenuStrip.Hide()
            TickerChartChartControl1.FormulaType_AREA()

            cls_Globals.ServerLogger.SendLog(LogMessage.series_filling_style, "AREA", "")

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub PropertiesToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertiesToolStripMenuItem1.Click
        Try
            ' Opens the chart control's own properties form. No logging and no menu hiding happen
            ' here.
            TickerChartChartControl1.ShowPropertiesForm()
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click

        Try

            ' Deletes the current selection through the chart control and sends no log entry.
            TickerChartChartControl1.FormulaDelete()

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Nests a color picker in a Panel, the panel in a ToolStripControlHost, and the host in a new
    ''' drop-down that replaces the title-color item's drop-down. The picker is not kept in a field,
    ''' so the handler reads it from sender. Each call builds a new picker and handler.
    ''' </summary>
    Private Sub InitlblCompanyColors()

        Try


            Dim colorPicker As OfficePickers.ColorPicker.OfficeColorPicker = New OfficePickers.ColorPicker.OfficeColorPicker()

            AddHandler colorPicker.SelectedColorChanged, AddressOf colorPicker_lblCompany_SelectedColorChanged

            Dim pnl As New Panel
            pnl.Controls.Add(colorPicker)

            Dim cHost As New System.Windows.Forms.ToolStripControlHost(pnl)
            Dim Dropdown As System.Windows.Forms.ToolStripDropDown = New System.Windows.Forms.ToolStripDropDown()
            Dropdown.Items.Add(cHost)
            ColorToolStripMenuItem2.DropDown = Dropdown


        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Closes the label menu, stores the picked color as the title forecolor, then applies it.
    ''' Without SetChartProperties the stored value would not be shown.
    ''' </summary>
    Private Sub colorPicker_lblCompany_SelectedColorChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try

            lblCompanyContextMenuStrip.Hide()
            ' DirectCast assumes the event came from an OfficeColorPicker. Any other sender raises
            ' InvalidCastException, which ErrorLog catches.
            TickerChartChartControl1.ChartProperties.Chart_Area_Title_Forecolor = DirectCast(sender, OfficePickers.ColorPicker.OfficeColorPicker).Color
            TickerChartChartControl1.SetChartProperties()

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    Private Sub InitLineColors()

        Try

            ' Unlike the label picker, this picker is kept in m_colorPicker. It is built the same
            ' way and becomes Color2's drop-down, the single color used for drawings.
            m_colorPicker = New OfficePickers.ColorPicker.OfficeColorPicker()

            AddHandler m_colorPicker.SelectedColorChanged, AddressOf colorPicker_Line_SelectedColorChanged

            Dim pnl As New Panel
            pnl.Controls.Add(m_colorPicker)

            Dim cHost As New System.Windows.Forms.ToolStripControlHost(pnl)
            Dim Dropdown As System.Windows.Forms.ToolStripDropDown = New System.Windows.Forms.ToolStripDropDown()
            Dropdown.Items.Add(cHost)
            Color2ToolStripMenuItem.DropDown = Dropdown

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    Private Sub colorPicker_Line_SelectedColorChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try

            SeriesContextMenuStrip.Hide()
            ' The color goes straight to the chart control's FormulaLineColor property. This path
            ' does not call SetChartProperties.
            TickerChartChartControl1.FormulaLineColor = DirectCast(sender, OfficePickers.ColorPicker.OfficeColorPicker).Color

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    Private Sub UseSameColorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseSameColorToolStripMenuItem.Click

        Try

            ' Copies the item's Checked state to the chart control. That state was seeded from the
            ' series' SameColor flag when the menu opened.
            TickerChartChartControl1.UseSameColor = UseSameColorToolStripMenuItem.Checked

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the up color of the selected series from the sending picker, after closing the menu.
    ''' </summary>
    Private Sub UpColorFormula_SelectedColorChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try

            SeriesContextMenuStrip.Hide()

            TickerChartChartControl1.FormulaUpColor = DirectCast(sender, OfficePickers.ColorPicker.OfficeColorPicker).Color

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the down color the same way as the up-color handler.
    ''' </summary>
    Private Sub DownColorFormula_SelectedColorChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try

            SeriesContextMenuStrip.Hide()

            TickerChartChartControl1.FormulaDownColor = DirectCast(sender, OfficePickers.ColorPicker.OfficeColorPicker).Color

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    Private Sub FontToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontToolStripMenuItem.Click

        Try

            Dim chartFontUI As New FontDialog

            ' Seeds the dialog from the stored title settings: family name, size, and a style kept
            ' as an integer and cast to FontStyle. For example, a stored 3 becomes Bold Or Italic.
            chartFontUI.Font = New Font(TickerChartChartControl1.ChartProperties.Chart_Area_Title_FontFamily, TickerChartChartControl1.ChartProperties.Chart_Area_Title_Font_Size, _
                CType(TickerChartChartControl1.ChartProperties.Chart_Area_Title_Font_Style, FontStyle))


            ' Values are written back only on OK; cancelling leaves the title unchanged. The style
            ' is stored back as Int32 so it matches the cast used when reading it.
            If chartFontUI.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

                TickerChartChartControl1.ChartProperties.Chart_Area_Title_FontFamily = chartFontUI.Font.Name
                TickerChartChartControl1.ChartProperties.Chart_Area_Title_Font_Size = chartFontUI.Font.Size
                TickerChartChartControl1.ChartProperties.Chart_Area_Title_Font_Style = CType(chartFontUI.Font.Style, Int32)

                TickerChartChartControl1.SetChartProperties()

            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    Private Sub LeftToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftToolStripMenuItem.Click

        Try

            ' Title alignment is one of three middle alignments, and the alignment handlers each
            ' write one value and then apply it.
            TickerChartChartControl1.ChartProperties.Chart_Area_Title_Alignment = ContentAlignment.MiddleLeft
            TickerChartChartControl1.SetChartProperties()

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    Private Sub RightToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RightToolStripMenuItem.Click

        Try

            TickerChartChartControl1.ChartProperties.Chart_Area_Title_Alignment = ContentAlignment.MiddleRight
            TickerChartChartControl1.SetChartProperties()

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub


    Private Sub CenterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CenterToolStripMenuItem.Click

        Try

            TickerChartChartControl1.ChartProperties.Chart_Area_Title_Alignment = ContentAlignment.MiddleCenter
            TickerChartChartControl1.SetChartProperties()

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Works like the series menu opening, but never cancels: the label menu always opens.
    ''' </summary>
    Private Sub lblCompanyContextMenuStrip_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles lblCompanyContextMenuStrip.Opening

        Try

            TSMI_LabelCompanyName.Text = cls_Globals.DB_Manager.CompanyName(m_CompanyID)

            lblCompanyContextMenuStrip.Width = TSMI_LabelCompanyName.Bounds.Width
            Activate()

            ' Refreshes the alignment check marks so exactly one shows the current title
            ' alignment.
            SetDefaultProperties()

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    Private Sub SetDefaultProperties()

        Try

            ' Only MiddleLeft, MiddleRight and MiddleCenter are matched. Any other value, such as
            ' TopLeft, leaves all three check marks as they were before.
            Select Case TickerChartChartControl1.ChartProperties.Chart_Area_Title_Alignment

                Case ContentAlignment.MiddleLeft

                    LeftToolStripMenuItem.Checked = True
                    RightToolStripMenuItem.Checked = False
                    CenterToolStripMenuItem.Checked = False

                Case ContentAlignment.MiddleRight

                    LeftToolStripMenuItem.Checked = False
                    RightToolStripMenuItem.Checked = True
                    CenterToolStripMenuItem.Checked = False

                Case ContentAlignment.MiddleCenter

                    LeftToolStripMenuItem.Checked = False
                    RightToolStripMenuItem.Checked = False
                    CenterToolStripMenuItem.Checked = True

            End Select

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    Private Sub SetDefaultPropertiesForMainContextMenu()

        Try

            ' Exactly one of the four price-style items is checked for a matching type. An
            ' unlisted type leaves the check marks unchanged.
            Select Case TickerChartChartControl1.ChartProperties.Chart_PriceStyle_Type

                Case ChartControl.ChartProperties.ChartPriceStyleType.CandleStick

                    CandlestickToolStripMenuItem.Checked = True
                    OpenHighLowCloseToolStripMenuItem.Checked = False
                    HighLowCloseToolStripMenuItem.Checked = False
                    LineToolStripMenuItem1.Checked = False


                Case ChartControl.ChartProperties.ChartPriceStyleType.OHLC

                    CandlestickToolStripMenuItem.Checked = False
                    OpenHighLowCloseToolStripMenuItem.Checked = True
                    HighLowCloseToolStripMenuItem.Checked = False
                    LineToolStripMenuItem1.Checked = False


                Case ChartControl.ChartProperties.ChartPriceStyleType.HLC

                    CandlestickToolStripMenuItem.Checked = False
                    OpenHighLowCloseToolStripMenuItem.Checked = False
                    HighLowCloseToolStripMenuItem.Checked = True
                    LineToolStripMenuItem1.Checked = False


                Case ChartControl.ChartProperties.ChartPriceStyleType.Line

                    CandlestickToolStripMenuItem.Checked = False
                    OpenHighLowCloseToolStripMenuItem.Checked = False
                    HighLowCloseToolStripMenuItem.Checked = False
                    LineToolStripMenuItem1.Checked = True

            End Select

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

End Class
