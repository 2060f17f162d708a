' Prepares the chart form's main context menu each time it opens and rebuilds its interval
' submenu. On opening, it refreshes enabled and checked states from the chart control and the
' shared screens in cls_Globals. If something more specific is under the cursor (a drawing, a
' series, an axis or the title), it cancels the main menu and shows a dedicated strip at the
' chart's stored menu position. A hosted color picker sets the chart area background. Interval
' entries carry their enum in Tag, and a click only sets the main form's interval combo; every
' handler logs and swallows its own exceptions.
Imports System.Security.Permissions
Imports ChartControl
Imports System.Drawing.Printing
Imports RalreVel

Partial Public Class frm_Chart
    Inherits System.Windows.Forms.Form

    Implements IChartDataSource

#Region "Main Context Menu"
    ''' <summary>
    ''' Runs just before the main menu appears. Setting e.Cancel suppresses it so another strip can
    ''' be shown at ChartContextMenuPosition instead. The order of checks sets precedence: a
    ''' selected drawing wins, then a selected series, then the hit-test on axis or title.
    ''' </summary>
    Private Sub mainContextMenuStrip_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mainContextMenuStrip.Opening
        Try
            ' With a drawing count of 0 the export entry is greyed out; any count of 1 or more
            ' enables it.
            If TickerChartChartControl1.TechnicalDrawingsCount() < 1 Then
                Me.ExportTechnicalDrawingsToolStripMenuItem.Enabled = False
            Else
                Me.ExportTechnicalDrawingsToolStripMenuItem.Enabled = True
            End If

            TSMI_MainCompanyName.Text = cls_Globals.DB_Manager.CompanyName(m_CompanyID)
            ' The width comes from the company-name item's bounds, read after its text is replaced
            ' on the line above.
            mainContextMenuStrip.Width = TSMI_MainCompanyName.Bounds.Width
            ' Both lists are rebuilt on every opening, so their check marks follow the current
            ' m_CompanyInterval rather than the value when the form was built.
            FillIntervals()
            FillPeriods()
            ShowVolumeToolStripMenuItem.Checked = TickerChartChartControl1.ShowOverlayVolume
            ' Both tests are needed: a closed screen can still be referenced here but be disposed,
            ' and that case must show as unchecked.
            If cls_Globals.ChartValuesScreen IsNot Nothing AndAlso Not cls_Globals.ChartValuesScreen.IsDisposed Then
                ShowChartValuesToolStripMenuItem.Checked = True
            Else
                ShowChartValuesToolStripMenuItem.Checked = False
            End If
            If cls_Globals.DataBoxScreen IsNot Nothing AndAlso Not cls_Globals.DataBoxScreen.IsDisposed Then
                DataBoxToolStripMenuItem.Checked = True
            Else
                DataBoxToolStripMenuItem.Checked = False
            End If

            ' A selected technical drawing takes precedence over everything else and opens the
            ' series menu.
            Dim selectedDrawingObject As TickerDrawing.BaseObject = CType(TickerChartChartControl1.SelectedTechnicalDrawingObject(), TickerDrawing.BaseObject)
            If selectedDrawingObject IsNot Nothing Then
                e.Cancel = True
                SeriesContextMenuStrip.Show(TickerChartChartControl1, TickerChartChartControl1.ChartContextMenuPosition.X, TickerChartChartControl1.ChartContextMenuPosition.Y)
            Else
                Dim selectedSeries As FormulaData = TickerChartChartControl1.SelectedSeries
                ' A selected series opens the series menu too, except the inside bid and inside
                ' ask series, which fall through to the hit-test below.
                If selectedSeries IsNot Nothing AndAlso (selectedSeries.ParentFormula.FullName <> cls_Globals.INSIDE_BID_CHART And selectedSeries.ParentFormula.FullName <> cls_Globals.INSIDE_ASK_CHART) Then
                    e.Cancel = True
                    SeriesContextMenuStrip.Show(TickerChartChartControl1, TickerChartChartControl1.ChartContextMenuPosition.X, TickerChartChartControl1.ChartContextMenuPosition.Y)
                Else
                    ' The three hit-type checks are separate Ifs. The main-menu defaults below are
                    ' applied even when one of them has already cancelled the main menu.
                    Dim hitInfo As FormulaHitInfo = TickerChartChartControl1.GetHitInfo

                    If hitInfo.HitType = FormulaHitType.AxisX Then
                        e.Cancel = True
                        X_Axis_ContextMenuStrip.Show(TickerChartChartControl1, TickerChartChartControl1.ChartContextMenuPosition.X, TickerChartChartControl1.ChartContextMenuPosition.Y)
                    End If

                    If hitInfo.HitType = FormulaHitType.AxisY Then
                        e.Cancel = True
                        Y_Axis_ContextMenuStrip.Show(TickerChartChartControl1, TickerChartChartControl1.ChartContextMenuPosition.X, TickerChartChartControl1.ChartContextMenuPosition.Y)
                    End If
                    If hitInfo.HitType = FormulaHitType.htTitle Then
                        e.Cancel = True
                        lblCompanyContextMenuStrip.Show(TickerChartChartControl1, TickerChartChartControl1.ChartContextMenuPosition.X, TickerChartChartControl1.ChartContextMenuPosition.Y)
                    End If

                    SetDefaultPropertiesForMainContextMenu()
                    ' The delete-indicator-panel entry and its separator appear only when the
                    ' click was outside the main area, that is in an indicator panel.
                    If TickerChartChartControl1.IsMainArea Then
                        ToolStripSeparator6.Visible = False
                        DeleteIndicatorPanelToolStripMenuItem.Visible = False
                    Else
                        ToolStripSeparator6.Visible = True
                        DeleteIndicatorPanelToolStripMenuItem.Visible = True
                    End If
                End If
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' A Panel wrapped in a ToolStripControlHost lets the color picker, which is not a ToolStrip
    ''' item, appear as the drop-down of the background menu item. It replaces that item's whole
    ''' drop-down.
    ''' </summary>
    Private Sub InitChartBackgroundColors()
        Try
            Dim colorPicker As New OfficePickers.ColorPicker.OfficeColorPicker
            AddHandler colorPicker.SelectedColorChanged, AddressOf colorPicker_ChartBackground_SelectedColorChanged
            Dim panel As New Panel()
            panel.Controls.Add(colorPicker)
            Dim host As New ToolStripControlHost(panel)
            Dim dropdown As New ToolStripDropDown()
            dropdown.Items.Add(host)
            Me.ChartBackgroundToolStripMenuItem.DropDown = dropdown
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub colorPicker_ChartBackground_SelectedColorChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Closes the context menu as soon as a color is picked.
            mainContextMenuStrip.Hide()
            ' The sender is the picker built in InitChartBackgroundColors, so the cast gives
            ' access to the chosen color.
            Me.TickerChartChartControl1.ChartProperties.Chart_Area_BackgroundColor = CType(sender, OfficePickers.ColorPicker.OfficeColorPicker).Color
            ' The color is written to ChartProperties first and SetChartProperties is called
            ' after, so the call sees the new value.
            Me.TickerChartChartControl1.SetChartProperties()
            ' Records the background change on the server log, with both extra fields empty.
            cls_Globals.ServerLogger.SendLog(LogMessage.background_color, "", "")
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
#End Region
#Region "TSI_Interval ToolStripMenuItem"
    ''' <summary>
    ''' Builds nine entries. Each gets a translated label (a text plus a numeric key passed to
    ''' ArabizingFormText), its enum value in Tag and TSI_Interval as its click handler. Clearing
    ''' first drops the previous opening's items together with their handlers.
    ''' </summary>
    Private Sub FillIntervals()
        Try
            IntervalToolStripMenuItem.DropDownItems.Clear()
            Dim intervalItem As ToolStripMenuItem = CType(Me.IntervalToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("&5 Minutes", 194)), System.Windows.Forms.ToolStripMenuItem)

            intervalItem.Tag = ChartControl.cls_Globals.EnumIntervals.FiveMinutes
            AddHandler intervalItem.Click, AddressOf TSI_Interval
            Me.IntervalToolStripMenuItem.DropDownItems.Add(intervalItem)
            ' Only the entry whose enum equals m_CompanyInterval is checked; if it matches none of
            ' the nine values, no entry is checked.
            If (m_CompanyInterval = ChartControl.cls_Globals.EnumIntervals.FiveMinutes) Then
                intervalItem.Checked = True
            End If

            intervalItem = CType(Me.IntervalToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("&10 Minutes", 195)), System.Windows.Forms.ToolStripMenuItem)
            intervalItem.Tag = ChartControl.cls_Globals.EnumIntervals.TenMinutes
            AddHandler intervalItem.Click, AddressOf TSI_Interval
            Me.IntervalToolStripMenuItem.DropDownItems.Add(intervalItem)
            If (m_CompanyInterval = ChartControl.cls_Globals.EnumIntervals.TenMinutes) Then
                intervalItem.Checked = True
            End If

            intervalItem = CType(Me.IntervalToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("&15 Minutes", 196)), System.Windows.Forms.ToolStripMenuItem)
            intervalItem.Tag = ChartControl.cls_Globals.EnumIntervals.FifteenMinutes
            AddHandler intervalItem.Click, AddressOf TSI_Interval
            Me.IntervalToolStripMenuItem.DropDownItems.Add(intervalItem)
            If (m_CompanyInterval = ChartControl.cls_Globals.EnumIntervals.FifteenMinutes) Then
                intervalItem.Checked = True
            End If

            intervalItem = CType(Me.IntervalToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("&20 Minutes", 197)), System.Windows.Forms.ToolStripMenuItem)
            intervalItem.Tag = ChartControl.cls_Globals.EnumIntervals.TwentyMinutes
            AddHandler intervalItem.Click, AddressOf TSI_Interval
            Me.IntervalToolStripMenuItem.DropDownItems.Add(intervalItem)
            If (m_CompanyInterval = ChartControl.cls_Globals.EnumIntervals.TwentyMinutes) Then
                intervalItem.Checked = True
            End If

            intervalItem = CType(Me.IntervalToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("&Hourly", 198)), System.Windows.Forms.ToolStripMenuItem)
            intervalItem.Tag = ChartControl.cls_Globals.EnumIntervals.Hourly
            AddHandler intervalItem.Click, AddressOf TSI_Interval
            Me.IntervalToolStripMenuItem.DropDownItems.Add(intervalItem)
            If (m_CompanyInterval = ChartControl.cls_Globals.EnumIntervals.Hourly) Then
                intervalItem.Checked = True
            End If




            ' From Daily to Quarterly the entries follow the same pattern as the minute and hourly
            ' ones above.
            intervalItem = CType(Me.IntervalToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("&Daily", 122)), System.Windows.Forms.ToolStripMenuItem)
            intervalItem.Tag = ChartControl.cls_Globals.EnumIntervals.Daily
            AddHandler intervalItem.Click, AddressOf TSI_Interval
            Me.IntervalToolStripMenuItem.DropDownItems.Add(intervalItem)
            If (m_CompanyInterval = ChartControl.cls_Globals.EnumIntervals.Daily) Then
                intervalItem.Checked = True
            End If

            intervalItem = CType(Me.IntervalToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("&Weekly", 123)), System.Windows.Forms.ToolStripMenuItem)
            intervalItem.Tag = ChartControl.cls_Globals.EnumIntervals.Weekly
            AddHandler intervalItem.Click, AddressOf TSI_Interval
            Me.IntervalToolStripMenuItem.DropDownItems.Add(intervalItem)
            If (m_CompanyInterval = ChartControl.cls_Globals.EnumIntervals.Weekly) Then
                intervalItem.Checked = True
            End If

            intervalItem = CType(Me.IntervalToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("M&onthly", 124)), System.Windows.Forms.ToolStripMenuItem)
            intervalItem.Tag = ChartControl.cls_Globals.EnumIntervals.Monthly
            AddHandler intervalItem.Click, AddressOf TSI_Interval
            Me.IntervalToolStripMenuItem.DropDownItems.Add(intervalItem)
            If (m_CompanyInterval = ChartControl.cls_Globals.EnumIntervals.Monthly) Then
                intervalItem.Checked = True
            End If

            intervalItem = CType(Me.IntervalToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("&Quarterly", 125)), ToolStripMenuItem)
            intervalItem.Tag = ChartControl.cls_Globals.EnumIntervals.Quarterly
            AddHandler intervalItem.Click, AddressOf TSI_Interval
            Me.IntervalToolStripMenuItem.DropDownItems.Add(intervalItem)
            If (m_CompanyInterval = ChartControl.cls_Globals.EnumIntervals.Quarterly) Then
                intervalItem.Checked = True
            End If

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Shared click handler for every interval entry. It does not touch the chart itself; it only
    ''' sets SelectedValue on the interval combo of frm_Main.
    ''' </summary>
    Private Sub TSI_Interval(sender As System.Object, e As System.EventArgs)
        Try
            ' Entries without a Tag are ignored, so only items built by FillIntervals act.
            If CType(sender, ToolStripItem).Tag Is Nothing Then Exit Sub
            ' The Tag holds a boxed enum. CInt unboxes it and CType restores the enum type; for
            ' example, the Hourly entry's Tag becomes EnumIntervals.Hourly.
            Dim interval As ChartControl.cls_Globals.EnumIntervals = CType(CInt(CType(sender, ToolStripItem).Tag), ChartControl.cls_Globals.EnumIntervals)
            My.Forms.frm_Main.cmboIntervals.ComboBox.SelectedValue = interval
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

#End Region
End Class
