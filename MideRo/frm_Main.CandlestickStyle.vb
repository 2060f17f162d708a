' Switches the active chart to candlestick price style when the menu item is clicked, applies the
' change, marks the clicked item and logs the choice to the server.
Option Strict On
Imports System.Management
Imports SandDock
Imports Microsoft.Win32
Imports RalreVel
Imports RalreVel.TickerDrawing
Imports RalreVel.TickerForm.AddEditPositfrm
Imports RalreVel.volatilityTimer
Imports TickerChartDownloader
Imports RalreVel.TickerSplitter

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

#Region "Toolbar Candlestick Click"
    
    Private Sub CandlestickToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CandlestickToolStripMenuItem.Click
        Try
            m_ActiveChartControl.TickerChartChartControl1.ChartProperties.Chart_PriceStyle_Type = StockRenderType.Candlestick
            ' Applies the updated chart properties after the style is set, so this call must
            ' follow the assignment.
            m_ActiveChartControl.TickerChartChartControl1.SetChartProperties()

            CheckPriceStyleItem(sender)

            cls_Globals.ServerLogger.SendLog(LogMessage.chartcenter_price_stylee, StockRenderType.Candlestick.ToString(), "")
        Catch ex As Exception
            ' Any exception, including a missing active chart control, is logged here instead of
            ' reaching the user.
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    
#End Region

End Class
