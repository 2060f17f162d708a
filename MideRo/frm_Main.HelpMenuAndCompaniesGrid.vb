' Handles the Help menu, builds the column-display settings table, sets up the companies grid and
' loads the chosen company's chart when the user picks a row. InitColumnDataSet must run before
' PapulatingMainColumnDataSet, because the latter fills the "Display" table that the former
' creates in m_dsColumns. Clicks and Up/Down key releases on IGrid1 lead to LoadSelectedCompany.
' That method reads the hidden ID column, compares it with m_ActiveChartControl and either opens a
' new tab or reloads the current chart. Every routine catches its own exceptions and passes them
' to ErrorLog, so failures are logged and never raised to the caller.
Option Explicit On
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports RalreVel
Imports MideRo.cls_Globals
Imports TenTec.Windows.iGridLib
Imports System.Management
Imports ICSharpCode

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

#Region "Controls Event Handlrs"


    Private Sub ContentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentToolStripMenuItem.Click
        Try
            ' Only the exact value "ar" opens the Arabic help. Any other language opens the
            ' English file.
            If language = "ar" Then
                ' The help file is found through pathTickerChart plus a language subfolder, so
                ' that folder layout must exist under that path.
                Process.Start(pathTickerChart & "\Arabic\TickerChart.chm")
            Else

                Process.Start(pathTickerChart & "\English\Tickerchart.chm")
            End If
        Catch ex As Exception
            ' A missing help file or absent viewer ends up here, and the menu click then does
            ' nothing visible.
            ErrorLog(ex)

        End Try
    End Sub

    Private Sub RemoteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoteToolStripMenuItem.Click
        Try
            Process.Start(Application.StartupPath & ".\RemoteControl.pdf")
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub AboutTickerChartToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutTickerChartToolStripMenuItem.Click
        Try
            ' ShowDialog with Me as owner keeps the main form blocked until the About form closes.
            Dim objFrmAboutTickerChart As New frm_AboutTickerChart
            objFrmAboutTickerChart.ShowDialog(Me)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a fresh m_dsColumns each call, so any previous settings table is dropped rather than
    ''' merged.
    ''' </summary>
    Private Sub InitColumnDataSet()
        Try
            m_dsColumns = New DataSet
            Dim dtColumns As New DataTable("Display")
            m_dsColumns.Tables.Add(dtColumns)
            Dim dcColName As New DataColumn("colName", GetType(String))
            Dim dcColVisible As New DataColumn("Visible", GetType(Boolean))
            ' Colors are kept as ARGB integers rather than Color values. For example,
            ' Color.White.ToArgb gives -1, with all four bytes at 255, read as a signed integer.
            Dim dcColBackColor As New DataColumn("BackColor", GetType(Integer))
            Dim dcColForeColor As New DataColumn("ForeColor", GetType(Integer))
            Dim dcColBackColorAlternate As New DataColumn("BackColorAlternate", GetType(Integer))
            Dim dcColForeColorAlternate As New DataColumn("ForeColorAlternate", GetType(Integer))
            ' The Font column is typed as cls_serializableFont, so rows must supply that wrapper
            ' and not a plain Font.
            Dim dcColFont As New DataColumn("Font", GetType(cls_serializableFont))

            dtColumns.Columns.AddRange(New DataColumn() {dcColName, dcColVisible, _
                                                        dcColBackColor, dcColForeColor, dcColBackColorAlternate, _
                                                        dcColForeColorAlternate, dcColFont})
            ' AcceptChanges leaves the new, empty schema in the unchanged state.
            m_dsColumns.AcceptChanges()

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Expects InitColumnDataSet to have run first. Otherwise m_dsColumns is Nothing, the exception
    ''' is logged and no rows are added.
    ''' </summary>
    Private Sub PapulatingMainColumnDataSet()
        Try
            ' Clearing first makes repeat calls reset the table to these defaults instead of
            ' adding duplicate rows.
            m_dsColumns.Tables("Display").Rows.Clear()

            With m_dsColumns.Tables("Display").Rows
                ' Values are given by position and must follow the column order set in
                ' InitColumnDataSet: name, visible, back, fore, alternate back, alternate fore,
                ' font. The Quotes row alternates white with (245,245,245), the same pair IGrid1
                ' uses for odd and even rows.
                .Add("Quotes", True, Color.White.ToArgb, Color.Black.ToArgb, Color.FromArgb(245, 245, 245).ToArgb, Color.Black.ToArgb, New cls_serializableFont(New Font("Arial", 9, FontStyle.Bold)))
            End With
            With m_dsColumns.Tables("Display").Rows
                ' This and the three rows below share one color scheme: (230,230,250) back,
                ' alternating with (210,210,250), black text and bold Arial 9.
                .Add("TrendChart", True, Color.FromArgb(230, 230, 250).ToArgb, Color.Black.ToArgb, Color.FromArgb(210, 210, 250).ToArgb, Color.Black.ToArgb, New cls_serializableFont(New Font("Arial", 9, FontStyle.Bold)))
            End With
            With m_dsColumns.Tables("Display").Rows
                .Add("News", True, Color.FromArgb(230, 230, 250).ToArgb, Color.Black.ToArgb, Color.FromArgb(210, 210, 250).ToArgb, Color.Black.ToArgb, New cls_serializableFont(New Font("Arial", 9, FontStyle.Bold)))
            End With
            With m_dsColumns.Tables("Display").Rows
                .Add("Announcements", True, Color.FromArgb(230, 230, 250).ToArgb, Color.Black.ToArgb, Color.FromArgb(210, 210, 250).ToArgb, Color.Black.ToArgb, New cls_serializableFont(New Font("Arial", 9, FontStyle.Bold)))
            End With
            With m_dsColumns.Tables("Display").Rows
                .Add("Fundamentals", True, Color.FromArgb(230, 230, 250).ToArgb, Color.Black.ToArgb, Color.FromArgb(210, 210, 250).ToArgb, Color.Black.ToArgb, New cls_serializableFont(New Font("Arial", 9, FontStyle.Bold)))
            End With

            ' Marks the default rows as unchanged, so later edits can be told apart from these
            ' defaults.
            m_dsColumns.AcceptChanges()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub InitMainGrid()
        Try
            Me.IGrid1.AutoResizeCols = False
            ' Each column is added with a key used in code and a caption from
            ' cls_TextTranslation.ArabizingFormText. The same settings block then repeats for each
            ' of the five columns.
            Me.IGrid1.Cols.Add("ID", cls_TextTranslation.ArabizingFormText("ID", 69))
            Me.IGrid1.Cols("ID").CellStyle.Type = iGCellType.Text
            Me.IGrid1.Cols("ID").CellStyle.ReadOnly = iGBool.NotSet
            Me.IGrid1.Cols("ID").CellStyle.Selectable = iGBool.NotSet
            Me.IGrid1.Cols("ID").SortType = iGSortType.ByValue
            Me.IGrid1.Cols("ID").AllowMoving = False
            CType(Me.IGrid1.Cols("ID").ColHdrStyle, iGStyleBase).TextAlign = iGContentAlignment.MiddleCenter
            CType(Me.IGrid1.Cols("ID").CellStyle, iGStyleBase).TextAlign = iGContentAlignment.MiddleLeft
            ' Widths here are starting values. The stored layout applied at the end of this method
            ' may replace them.
            Me.IGrid1.Cols("ID").Width = 60
            Me.IGrid1.Cols.Add("Quotes", cls_TextTranslation.ArabizingFormText("Quotes", 70))
            Me.IGrid1.Cols("Quotes").CellStyle.Type = iGCellType.Text
            Me.IGrid1.Cols("Quotes").CellStyle.ReadOnly = iGBool.NotSet
            Me.IGrid1.Cols("Quotes").CellStyle.Selectable = iGBool.NotSet
            Me.IGrid1.Cols("Quotes").SortType = iGSortType.ByValue
            Me.IGrid1.Cols("Quotes").AllowMoving = False
            CType(Me.IGrid1.Cols("Quotes").ColHdrStyle, iGStyleBase).TextAlign = iGContentAlignment.MiddleCenter
            CType(Me.IGrid1.Cols("Quotes").CellStyle, iGStyleBase).TextAlign = iGContentAlignment.MiddleLeft
            Me.IGrid1.Cols("Quotes").Width = 240
            Me.IGrid1.Cols.Add("Symbol", cls_TextTranslation.ArabizingFormText("Symbol", 71))
            Me.IGrid1.Cols("Symbol").CellStyle.Type = iGCellType.Text
            Me.IGrid1.Cols("Symbol").CellStyle.ReadOnly = iGBool.NotSet
            Me.IGrid1.Cols("Symbol").CellStyle.Selectable = iGBool.NotSet
            Me.IGrid1.Cols("Symbol").SortType = iGSortType.ByValue
            Me.IGrid1.Cols("Symbol").AllowMoving = False
            CType(Me.IGrid1.Cols("Symbol").ColHdrStyle, iGStyleBase).TextAlign = iGContentAlignment.MiddleCenter
            CType(Me.IGrid1.Cols("Symbol").CellStyle, iGStyleBase).TextAlign = iGContentAlignment.MiddleLeft
            Me.IGrid1.Cols("Symbol").Width = 50
            Me.IGrid1.Cols.Add("Market", cls_TextTranslation.ArabizingFormText("Market", 72))
            Me.IGrid1.Cols("Market").CellStyle.Type = iGCellType.Text
            Me.IGrid1.Cols("Market").CellStyle.ReadOnly = iGBool.NotSet
            Me.IGrid1.Cols("Market").CellStyle.Selectable = iGBool.NotSet
            Me.IGrid1.Cols("Market").SortType = iGSortType.ByValue
            Me.IGrid1.Cols("Market").AllowMoving = False
            CType(Me.IGrid1.Cols("Market").ColHdrStyle, iGStyleBase).TextAlign = iGContentAlignment.MiddleCenter
            CType(Me.IGrid1.Cols("Market").CellStyle, iGStyleBase).TextAlign = iGContentAlignment.MiddleLeft
            Me.IGrid1.Cols("Market").Width = 50
            Me.IGrid1.Cols.Add("Currency", cls_TextTranslation.ArabizingFormText("Currency", 72))
            Me.IGrid1.Cols("Currency").CellStyle.Type = iGCellType.Text
            Me.IGrid1.Cols("Currency").CellStyle.ReadOnly = iGBool.NotSet
            Me.IGrid1.Cols("Currency").CellStyle.Selectable = iGBool.NotSet
            Me.IGrid1.Cols("Currency").SortType = iGSortType.ByValue
            Me.IGrid1.Cols("Currency").AllowMoving = False
            CType(Me.IGrid1.Cols("Currency").ColHdrStyle, iGStyleBase).TextAlign = iGContentAlignment.MiddleCenter
            CType(Me.IGrid1.Cols("Currency").CellStyle, iGStyleBase).TextAlign = iGContentAlignment.MiddleLeft
            Me.IGrid1.Cols("Currency").Width = 50
            ' ID stays in the grid but is hidden. LoadSelectedCompany still reads it to know which
            ' company a row stands for.
            Me.IGrid1.Cols("id").Visible = False


            ' The 100 rows must exist before the Rows(0) lookup below, which would fail on an
            ' empty grid.
            IGrid1.Rows.Count = 100
            Me.IGrid1.HotTracking = False

            Me.IGrid1.SingleClickEdit = True
            Me.IGrid1.Header.UseXPStyles = True
            Me.IGrid1.Header.Font = m_BodyRegularFont
            Me.IGrid1.Font = m_BodyRegularFont
            Me.IGrid1.StaySorted = False
            Me.IGrid1.HighlightSelCells = True

            ' The default row height is taken from the first existing row's height plus 2 pixels,
            ' so it follows the current font.
            Me.IGrid1.DefaultRow.Height = Me.IGrid1.Rows(0).Height + 2
            Me.IGrid1.GridLines.ExtendMode = iGGridLinesMode.Both
            Me.IGrid1.Header.DrawSystem = False
            Me.IGrid1.RowHeader.DrawSystem = False
            Me.IGrid1.Header.VGridLinesStyle.Width = 1

            Me.IGrid1.Header.HGridLinesStyle.Width = 1
            IGrid1.Rows.AutoHeight()
            Me.IGrid1.RowHeader.Visible = False
            Me.IGrid1.RowHeader.UseXPStyles = False
            Me.IGrid1.RowHeader.Appearance = iGControlPaintAppearance.Flat
            Me.IGrid1.SelectionMode = iGSelectionMode.One
            Me.IGrid1.ProcessEnter = True
            Me.IGrid1.ProcessTab = True
            Me.IGrid1.Header.BackColor = m_HeaderBackColor
            Me.IGrid1.BackColorOddRows = Color.FromArgb(245, 245, 245)
            Me.IGrid1.BackColorEvenRows = Color.White

            ' Applied after all columns are defined, so a layout saved through RegistryManger can
            ' restore column settings over the defaults above.
            Me.IGrid1.LayoutObject.Text = RegistryManger.IgridCompaniesLayout
            Me.IGrid1.Refresh()
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    Private Sub LoadSelectedCompany()
        Try
            ' Nothing is loaded when there is no current row or its ID cell is empty or not
            ' numeric.
            If Me.IGrid1.CurRow Is Nothing Then Exit Sub
            If IsNumeric(Me.IGrid1.CurRow.Cells("id").Value) = False Then Exit Sub
            Dim CompId As String = CInt(Me.IGrid1.CurRow.Cells("id").Value)
            ' Avoids reloading when the active chart already shows this company. Repeat clicks or
            ' arrow presses on the same row therefore do nothing.
            If Not Me.m_ActiveChartControl Is Nothing AndAlso CompId = Me.m_ActiveChartControl.CompanyID Then Exit Sub
            ' Moves the current cell to the row's first column, keeping focus on this row.
            Me.IGrid1.CurCell = Me.IGrid1.CurRow.Cells(0)

            ' With no docked chart controls there is nothing to reload, so the company opens in a
            ' new tab instead and LoadChart is skipped.
            If ChartDockManager1.GetDockControls.Length < 1 Then TSMI_OpenInNewTab_Click(Nothing, Nothing) : Exit Sub
            LoadChart("IGrid1_SelectionChanged", False, -1, -1)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub IGrid1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles IGrid1.MouseClick
        Try
            Me.IGrid1.AutoResizeCols = False
            ' The exact comparison means only Ctrl alone opens a new tab. Ctrl together with Shift
            ' or Alt falls through to a normal load.
            If ModifierKeys = Keys.Control Then TSMI_OpenInNewTab_Click(sender, e) : Exit Sub
            'check selected Company is the same selected?

            LoadSelectedCompany()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub IGrid1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles IGrid1.KeyUp
        Try
            ' Key releases while Ctrl is held are ignored, and only Up and Down arrows reload.
            ' Other keys move the selection without loading a chart.
            If ModifierKeys = Keys.Control Then Exit Sub
            If e.KeyCode <> Keys.Up AndAlso e.KeyCode <> Keys.Down Then Exit Sub
            LoadSelectedCompany()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub IGrid1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles IGrid1.MouseMove
        Try
            ' FromY returns Nothing over the header or the empty area below the rows.
            ' Grid1RowIndex then keeps the last row the pointer was over.
            If IGrid1.Rows.FromY(e.Y) Is Nothing Then Exit Sub
            Grid1RowIndex = IGrid1.Rows.FromY(e.Y).Index
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

#End Region


End Class
