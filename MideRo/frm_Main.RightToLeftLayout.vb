' Mirrors the main form into a right-to-left layout for every language except English, setting
' text direction on its toolbars, grids, drop-downs and status bar, while keeping three dock
' panels left-to-right.
Imports TenTec.Windows.iGridLib
Imports System.Web
Imports System.Drawing.Text
Imports System.IO.Compression
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Threading.Thread
Imports System.Globalization.CultureInfo
Imports System.Net.WebRequest
Imports Newtonsoft.Json
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.ToolBar
Imports System.Windows.Forms.ToolBarButton
Imports System.Management
Imports RalreVel
Imports RalreVel.Base
Imports RalreVel.TickerDrawing
Imports RalreVel.TickerForm
Imports RalreVel.Colors
Imports AutocompleteMenuNS
Imports RalreVel.SystemConfig
Imports RalreVel.Widgets
Imports RalreVel.Enums
Imports System.Collections.Concurrent

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This only ever turns right-to-left on, so calling it again after switching to English does
    ''' not restore the left-to-right layout.
    ''' </summary>
    Private Sub SetCtrlDirection()
        Try
            ' Only the exact value "en" keeps the left-to-right layout.
            If cls_Globals.language = "en" Then
                Exit Sub
            End If
            DrawingsQuickAccessToolStrip.Dock = DockStyle.Right
            Me.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.RightToLeftLayout = True
            ' Right-to-left passes down from the form to its child controls, so these dock panels
            ' are set back to left-to-right.
            dockIndicators.RightToLeft = Windows.Forms.RightToLeft.No
            dockWatchList.RightToLeft = Windows.Forms.RightToLeft.No
            dockMarketAnnouncements.RightToLeft = Windows.Forms.RightToLeft.No

            tsWatchListOperations.RightToLeft = Windows.Forms.RightToLeft.Yes
            cmboMarkets.RightToLeft = Windows.Forms.RightToLeft.Yes

            IGrid1.RightToLeft = Windows.Forms.RightToLeft.Yes
            IGridAnnouncements.RightToLeft = Windows.Forms.RightToLeft.Yes

            grpMarketAnnOptions.RightToLeft = Windows.Forms.RightToLeft.Yes
            grpMarketAnnOptions.Mirrored = True

            TSP_AddIndicator.RightToLeft = Windows.Forms.RightToLeft.Yes
            ' A tool strip item's drop-down is a separate control, so its direction is set along
            ' with the item's.
            TSP_AddIndicator.DropDown.RightToLeft = Windows.Forms.RightToLeft.Yes

            TSB_MovingAverages.RightToLeft = Windows.Forms.RightToLeft.Yes
            TSB_MovingAverages.DropDown.RightToLeft = Windows.Forms.RightToLeft.Yes

            ToolStripProgressBar1.RightToLeftLayout = True
            SBIData.RightToLeft = Windows.Forms.RightToLeft.Yes

        Catch ex As Exception
            ' An exception skips the remaining assignments, leaving the form only partly switched.
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
End Class
