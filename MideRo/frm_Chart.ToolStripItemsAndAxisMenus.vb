' Menu and context-menu handlers for a chart form, each turning a click into a change on the
' form's chart control, on the main form, or on the main form's active chart. Price-style and
' axis-scale items write one value into the chart's ChartProperties and then call
' SetChartProperties so the control applies it. The axis menus refresh their checkmarks from those
' same properties each time they open, so the properties, not the menu items, hold the current
' setting. Every handler catches its own exceptions and passes them to ErrorLog, so a failed click
' never reaches the caller.
Imports System
Imports System.Data.OleDb

Imports System.ComponentModel

Imports System.Threading.Thread


Imports System.Drawing

Imports System.Runtime.Serialization.Formatters.Binary

Imports RalreVel
Imports RalreVel.TickerDrawing
Imports RalreVel.TickerForm

Imports ChartControl
Imports ChartControl.PerspectiveChartControl

Partial Public Class frm_Chart
    Inherits System.Windows.Forms.Form
    Implements ChartControl.IChartDataSource

    ''' <summary>
    ''' Public delegate shape carrying a total and a current count, both as Long.
    ''' </summary>
    Public Delegate Sub DelegateDownloadingProgress(ByVal total As Long, ByVal current As Long)

    Private Delegate Sub DelegateOnLoadData()
    Private Delegate Sub DelegatePostLoadData()

#Region "Toolstrip Items"

    ''' <summary>
    ''' Changes the period through the main form's period combo rather than through this chart, so
    ''' the combo is the single place a period is chosen.
    ''' </summary>
    Private Sub TSI_Period(sender As System.Object, e As System.EventArgs)

        Try
            Dim l_Item As ToolStripItem = sender

            ' Items without a Tag carry no period and are ignored.
            If l_Item.Tag Is Nothing Then
                Exit Sub
            End If

            ' The Tag must hold a value that CInt can convert, read as an EnumPeriods member; any
            ' other value throws and is logged.
            Dim p_Period As ChartControl.cls_Globals.EnumPeriods = CInt(l_Item.Tag)

            frm_Main.cmboPeriods.ComboBox.SelectedValue = p_Period

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    Private Sub ShowVolumeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowVolumeToolStripMenuItem.Click
        Try


            ' The shared toolbar button is flipped first and its new state is then copied to the
            ' chart, so the two stay in step.
            frm_Main.TSP_Volume.Checked = Not frm_Main.TSP_Volume.Checked

            ' Goes to the main form's active chart control, not to this form's
            ' TickerChartChartControl1.
            frm_Main.m_ActiveChartControl.TickerChartChartControl1.ShowOverlayVolume = frm_Main.TSP_Volume.Checked
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub ShowChartValuesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowChartValuesToolStripMenuItem.Click
        Try
            ' Forwards to the main form's handler with the original sender and event args, so the
            ' behaviour is defined there.
            frm_Main.ChartValuesToolStripMenuItem_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub DataBoxToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataBoxToolStripMenuItem.Click
        Try
            frm_Main.DataBoxToolStripMenuItem_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
    Private Sub VerticalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Writes the opposite of the sender's current Checked state into the X-axis visibility
            ' option.
            TickerChartChartControl1.ChartProperties.Chart_Options_Show_X_Axis = Not CType(sender, ToolStripMenuItem).Checked

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub


    Private Sub HorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Writes the opposite of the sender's current Checked state into the Y-axis grid
            ' option.
            TickerChartChartControl1.ChartProperties.Y_Axis_Grid_ShowGrid = Not CType(sender, ToolStripMenuItem).Checked
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The four price-style handlers share one pattern: set Chart_PriceStyle_Type, apply it with
    ''' SetChartProperties, check only the clicked item, and report the choice to the server log.
    ''' </summary>
    Private Sub CandlestickToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CandlestickToolStripMenuItem.Click
        Try

            TickerChartChartControl1.ChartProperties.Chart_PriceStyle_Type = StockRenderType.Candlestick
            ' Without this call the new style stays in ChartProperties and is not applied to the
            ' drawn chart.
            TickerChartChartControl1.SetChartProperties()

            ' Checking this item and clearing the other three keeps exactly one price style
            ' marked.
            CandlestickToolStripMenuItem.Checked = True
            OpenHighLowCloseToolStripMenuItem.Checked = False
            HighLowCloseToolStripMenuItem.Checked = False
            LineToolStripMenuItem1.Checked = False


            ' The style goes to the log by its enum name, so choosing Candlestick sends
            ' "Candlestick".
            cls_Globals.ServerLogger.SendLog(LogMessage.chartcenter_price_stylee, StockRenderType.Candlestick.ToString(), "")

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub OpenHighLowCloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenHighLowCloseToolStripMenuItem.Click
        Try

            TickerChartChartControl1.ChartProperties.Chart_PriceStyle_Type = StockRenderType.OHLC
            TickerChartChartControl1.SetChartProperties()

            CandlestickToolStripMenuItem.Checked = False
            OpenHighLowCloseToolStripMenuItem.Checked = True
            HighLowCloseToolStripMenuItem.Checked = False
            LineToolStripMenuItem1.Checked = False

            cls_Globals.ServerLogger.SendLog(LogMessage.chartcenter_price_stylee, StockRenderType.OHLC.ToString(), "")
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub HighLowCloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HighLowCloseToolStripMenuItem.Click
        Try

            ' The High-Low-Close item maps to the BarChart style, so the log receives "BarChart".
            TickerChartChartControl1.ChartProperties.Chart_PriceStyle_Type = StockRenderType.BarChart
            TickerChartChartControl1.SetChartProperties()

            CandlestickToolStripMenuItem.Checked = False
            OpenHighLowCloseToolStripMenuItem.Checked = False
            HighLowCloseToolStripMenuItem.Checked = True
            LineToolStripMenuItem1.Checked = False

            cls_Globals.ServerLogger.SendLog(LogMessage.chartcenter_price_stylee, StockRenderType.BarChart.ToString(), "")
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
    Private Sub LineToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LineToolStripMenuItem1.Click
        Try

            ' The Line item maps to CloseLine, so the log receives "CloseLine".
            TickerChartChartControl1.ChartProperties.Chart_PriceStyle_Type = StockRenderType.CloseLine
            TickerChartChartControl1.SetChartProperties()

            CandlestickToolStripMenuItem.Checked = False
            OpenHighLowCloseToolStripMenuItem.Checked = False
            HighLowCloseToolStripMenuItem.Checked = False
            LineToolStripMenuItem1.Checked = True

            cls_Globals.ServerLogger.SendLog(LogMessage.chartcenter_price_stylee, StockRenderType.CloseLine.ToString(), "")

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub ImportTechnicalDrawingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportTechnicalDrawingsToolStripMenuItem.Click
        Try
            TickerChartChartControl1.ImportTechnicalDrawings()
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
    Private Sub ExportTechnicalDrawingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportTechnicalDrawingsToolStripMenuItem.Click
        Try
            TickerChartChartControl1.ExportTechnicalDrawings()
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the technical drawings of every company, not only the one on this chart.
    ''' </summary>
    Private Sub AllCompaniesDrawingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllCompaniesDrawingsToolStripMenuItem.Click
        Try
            TickerChartChartControl1.DeleteAllCompaniesTechnicalDrawings()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub ThisCompanyDrawingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThisCompanyDrawingsToolStripMenuItem.Click
        Try
            TickerChartChartControl1.DeleteThisCompanyTechnicalDrawings()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub PropertiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertiesToolStripMenuItem.Click
        Try
            TickerChartChartControl1.ShowPropertiesForm()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub DeleteIndicatorPanelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteIndicatorPanelToolStripMenuItem.Click
        Try
            ' Removes whichever area the chart control currently has selected.
            TickerChartChartControl1.RemoveSelectedArea()

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub CloseChartToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseChartToolStripMenuItem.Click
        Try
            ' Closes the dock manager's active tabbed document, which is whatever tab is active in
            ' the main form and not necessarily this form.
            frm_Main.ChartDockManager1.ActiveTabbedDocument.Close()

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "Y Axis ContextMenu"
    ''' <summary>
    ''' Runs before the Y-axis menu is shown and rebuilds its title and checkmarks from the chart's
    ''' current properties.
    ''' </summary>
    Private Sub Y_Axis_ContextMenuStrip_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Y_Axis_ContextMenuStrip.Opening
        Try
            TSMI_YCompanyName.Text = DB_Manager.CompanyName(m_CompanyID)
            ' Sets the menu width from the company-name item's bounds, so it is sized to the title
            ' just written.
            Y_Axis_ContextMenuStrip.Width = TSMI_YCompanyName.Bounds.Width
            ' Brings this chart form forward, so the menu acts on the chart the user
            ' right-clicked.
            Activate()

            ShowHorizontalGridToolStripMenuItem.Checked = TickerChartChartControl1.ChartProperties.Y_Axis_Grid_ShowGrid
            ' All three scale items are cleared first so that only the matching one is checked
            ' below.
            LinearToolStripMenuItem.Checked = False
            LogarithmicToolStripMenuItem.Checked = False
            SquareRootToolStripMenuItem.Checked = False

            ' A scale value outside these three cases leaves every scale item unchecked.
            Select Case TickerChartChartControl1.ChartProperties.Y_Axis_Options_Scale
                Case Y_Axis_Scale.Linear
                    LinearToolStripMenuItem.Checked = True
                Case Y_Axis_Scale.Logarithmic
                    LogarithmicToolStripMenuItem.Checked = True
                Case Y_Axis_Scale.SquareRoot
                    SquareRootToolStripMenuItem.Checked = True
            End Select
        Catch ex As Exception
            ErrorLog(ex)
        End Try


    End Sub
    Private Sub ShowHorizontalGridToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHorizontalGridToolStripMenuItem.Click
        Try
            ' Same inversion as the other grid items, but here SetChartProperties follows at once
            ' and applies the change.
            TickerChartChartControl1.ChartProperties.Y_Axis_Grid_ShowGrid = Not CType(sender, ToolStripMenuItem).Checked
            TickerChartChartControl1.SetChartProperties()

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub RescaleYAxisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RescaleYAxisToolStripMenuItem.Click

        Try
            ' Delegates to the chart control's own Y-axis rescale.
            TickerChartChartControl1.Rescale_YAxis()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub LinearToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinearToolStripMenuItem.Click
        Try
            ' The scale items set no checkmarks; the Opening handler marks the new scale the next
            ' time the menu opens.
            TickerChartChartControl1.ChartProperties.Y_Axis_Options_Scale = Y_Axis_Scale.Linear
            TickerChartChartControl1.SetChartProperties()

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub LogarithmicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogarithmicToolStripMenuItem.Click
        Try
            TickerChartChartControl1.ChartProperties.Y_Axis_Options_Scale = Y_Axis_Scale.Logarithmic
            TickerChartChartControl1.SetChartProperties()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub SquareRootToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SquareRootToolStripMenuItem.Click
        Try
            TickerChartChartControl1.ChartProperties.Y_Axis_Options_Scale = Y_Axis_Scale.SquareRoot
            TickerChartChartControl1.SetChartProperties()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub YAxisPropertiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YAxisPropertiesToolStripMenuItem.Click
        Try
            ' The Y-axis, X-axis and general Properties items all open the same chart properties
            ' form.
            TickerChartChartControl1.ShowPropertiesForm()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "X Axis ContextMenu"

    ''' <summary>
    ''' Works like the Y-axis Opening handler: it writes the company-name title, sizes and
    ''' activates, then syncs the one grid checkmark.
    ''' </summary>
    Private Sub X_Axis_ContextMenuStrip_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles X_Axis_ContextMenuStrip.Opening
        Try
            TSMI_XCompanyName.Text = DB_Manager.CompanyName(m_CompanyID)
            X_Axis_ContextMenuStrip.Width = TSMI_XCompanyName.Bounds.Width
            Activate()

            ' Reads the vertical-grid state from X_Axis_Grid_ShowGrid each time the menu opens, so
            ' the item reflects changes made elsewhere.
            ShowVerticalGridToolStripMenuItem.Checked = TickerChartChartControl1.ChartProperties.X_Axis_Grid_ShowGrid

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    Private Sub ShowVerticalGridToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowVerticalGridToolStripMenuItem.Click
        Try
            ' Inverts the item's current checked state into the X-axis grid option and applies it
            ' right away.
            TickerChartChartControl1.ChartProperties.X_Axis_Grid_ShowGrid = Not CType(sender, ToolStripMenuItem).Checked
            TickerChartChartControl1.SetChartProperties()
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    Private Sub XAxisPropertiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XAxisPropertiesToolStripMenuItem.Click
        Try
            TickerChartChartControl1.ShowPropertiesForm()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

End Class
