' Drives the main form's company grid and chart tabs. The grid's custom sort keeps blank cells at
' one end, and a header click cycles a column's sort through Ascending, Descending and None. When
' a column returns to None, the grid is refilled in company-name order. Changing the market or
' watch-list combo refills the grid, which then re-runs the tab-change handler. That handler saves
' the outgoing chart, then syncs grid selection, interval and period combos and menu checks with
' the new chart. State shared across handlers: m_ActiveChartControl (current chart), isBooting
' (suppresses combo reloads while controls are set) and reFillGrid (pending reload after sorting).
Imports RalreVel
Imports RalreVel.TickerDrawing
Imports RalreVel.ChartControl

Imports TenTec.Windows.iGridLib

Imports System.Drawing.Drawing2D
Imports RalreVel.Indicators
Imports RalreVel.DataProvider
Imports RalreVel.ChartDrawing


Imports RalreVel.Helper

Imports TD.SandDock.Rendering
Imports TD.SandDock
Imports ICSharpCode.SharpZipLib.Zip
Imports RalreVel.TickerForm
Imports RalreVel.Downloads_Updates
Imports System.Timers
Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    
    Private Sub IGrid1_CustomSort(ByVal sender As Object, ByVal e As TenTec.Windows.iGridLib.iGCustomSortEventArgs) Handles IGrid1.CustomSort
        Try
            Dim columnName As String
            columnName = IGrid1.Cols(e.ColIndex).Key  'get the column name based on the selected column in the grid
            Dim columnSortObject As iGSortObject
            columnSortObject = IGrid1.SortObject 'the columnSortObject collection provides access to sorted columns and their current SortOrders
            'for the case of sorting in ascending order
            If (columnSortObject(columnSortObject.IndexOf(e.ColIndex)).SortOrder = iGSortOrder.Ascending) Then
                'first check whether one of the values is null; null values are always sorted to the end of the list, so the semantics are as below
                If (e.Value1 Is Nothing OrElse ((Trim(e.Value1)) = (""))) And (e.Value2 Is Nothing OrElse ((Trim(e.Value2)) = "")) Then
                    e.Result = 0
                    Exit Sub

                ElseIf (e.Value1 Is Nothing OrElse ((Trim(e.Value1)) = "")) Then
                    ' Example: Value1 "" and Value2 "ABC" give 1, so the blank row is placed after
                    ' "ABC".
                    e.Result = 1
                    Exit Sub

                ElseIf (e.Value2 Is Nothing OrElse ((Trim(e.Value2)) = "")) Then
                    e.Result = -1
                    Exit Sub
                Else
                    'call the compare method of the value
                    e.Result = e.Value1.CompareTo(e.Value2)
                End If
                Exit Sub

            ElseIf columnSortObject(columnSortObject.IndexOf(e.ColIndex)).SortOrder = iGSortOrder.Descending Then
                'first check whether one of the values is null; null values are always sorted to the end of the list, so the semantics are as below
                If (e.Value1 Is Nothing OrElse ((Trim(e.Value1)) = (""))) And (e.Value2 Is Nothing OrElse ((Trim(e.Value2)) = "")) Then
                    e.Result = 0

                ElseIf (e.Value1 Is Nothing OrElse ((Trim(e.Value1)) = "")) Then
                    e.Result = -1

                ElseIf (e.Value2 Is Nothing OrElse ((Trim(e.Value2)) = "")) Then
                    e.Result = 1
                Else
                    'call the compare method of the value
                    e.Result = e.Value1.CompareTo(e.Value2)
                End If
            End If


        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub IGrid1_AfterContentsSorted(ByVal sender As Object, ByVal e As EventArgs) Handles IGrid1.AfterContentsSorted
        Try

            ' reFillGrid is raised only when a header click moves a column to None. The flag is
            ' cleared before the refill so the reload is not repeated, and FillCompaniesGrid
            ' restores the company-name order it loads rows in.
            If reFillGrid Then
                reFillGrid = False
                FillCompaniesGrid(cls_Globals.RegistryManger.SelectedWatchList)
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub IGrid1_ColHdrMouseUp(ByVal sender As Object, ByVal e As TenTec.Windows.iGridLib.iGColHdrMouseUpEventArgs) Handles IGrid1.ColHdrMouseUp
        Try

            Dim columnName As String
            columnName = IGrid1.Cols(e.ColIndex).Key  'get the column name based on the selected column in the grid
            Dim columnSortObject As iGSortObject
            columnSortObject = IGrid1.SortObject 'the columnSortObject collection provides access to sorted columns and their current SortOrders

            'If column not sorted or we click on another column
            If columnSortObject.Count < 1 OrElse columnSortObject.IndexOf(e.ColIndex) = -1 Then
                IGrid1.Cols(e.ColIndex).SortOrder = iGSortOrder.Ascending
            Else
                If (columnSortObject(columnSortObject.IndexOf(e.ColIndex)).SortOrder = iGSortOrder.Ascending) Then
                    IGrid1.Cols(e.ColIndex).SortOrder = iGSortOrder.Descending
                ElseIf (columnSortObject(columnSortObject.IndexOf(e.ColIndex)).SortOrder = iGSortOrder.Descending) Then
                    IGrid1.Cols(e.ColIndex).SortOrder = iGSortOrder.None
                    reFillGrid = True
                End If
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub


    ''' <summary>
    ''' FillCompaniesGrid also calls this directly with Nothing arguments after refilling, so it
    ''' must work without a sender and when the tab has not changed.
    ''' </summary>
    Public Sub ChartDockManager1_ActiveTabbedDocumentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartDockManager1.ActiveTabbedDocumentChanged

        Try

            ' The outgoing chart's drawings and page are saved before m_ActiveChartControl is
            ' replaced, because afterwards there is no reference to it.
            If m_ActiveChartControl IsNot Nothing Then
                'save chart before closing
                m_ActiveChartControl.TickerChartChartControl1.SaveDrawingsToFile()
                SavePage()
            End If

            If ChartDockManager1.ActiveTabbedDocument IsNot Nothing AndAlso ChartDockManager1.ActiveTabbedDocument.Controls.Count > 0 Then
                ' isBooting stays raised while combos and menus are set, so handlers that check
                ' it, such as cmboMarkets_SelectedValueChanged, return early instead of reloading.
                ' It is lowered after the try and again in the catch.
                isBooting = True
                ' The tab's first control is taken as the chart form; an empty tab goes to the
                ' Else branch and clears the active chart.
                m_ActiveChartControl = ChartDockManager1.ActiveTabbedDocument.Controls(0)
                DrawingToolStrip.CurrentActiveChart = m_ActiveChartControl.TickerChartChartControl1

                DrawingToolStrip.SelectedObject = m_ActiveChartControl.TickerChartChartControl1.SelectedTechnicalDrawingObject

                ' Grid rows are keyed by company ID in FillCompaniesGrid. If the current list
                ' lacks the chart's company, every selection is cleared so no unrelated row looks
                ' selected.
                If IGrid1.Rows.KeyExists(m_ActiveChartControl.CompanyID) Then
                    IGrid1.Rows(m_ActiveChartControl.CompanyID.ToString).EnsureVisible()
                    IGrid1.Rows(m_ActiveChartControl.CompanyID.ToString).Selected = True
                Else
                    For Each r As iGRow In IGrid1.SelectedRows
                        r.Selected = False
                    Next
                End If

                cmboIntervals.ComboBox.SelectedValue = m_ActiveChartControl.CompanyInterval
                ' FillPeriods runs after the interval is set and before the period is chosen, so
                ' the period value is looked up in the refilled list.
                FillPeriods()
                cmboPeriods.ComboBox.SelectedValue = m_ActiveChartControl.CompanyPeriod


                CompareWithGeneralIndexToolStripMenuItem.Checked = m_ActiveChartControl.TickerChartChartControl1.CompareWithGeneralIndex
                CompareWithSectorIndexToolStripMenuItem.Checked = m_ActiveChartControl.TickerChartChartControl1.CompareWithSectorIndex
                TSB_AdjustData.Checked = m_ActiveChartControl.TickerChartChartControl1.AdjustedData

                ' All four style items are unchecked first so exactly one ends up checked.
                LineToolStripMenuItem.Checked = False
                HighLowCloseToolStripMenuItem.Checked = False
                OpenHighLowCloseToolStripMenuItem.Checked = False
                CandlestickToolStripMenuItem.Checked = False

                Select Case m_ActiveChartControl.TickerChartChartControl1.ChartProperties.Chart_PriceStyle_Type
                    Case 2 'line on close
                        LineToolStripMenuItem.Checked = True
                    Case 0 'high low close
                        HighLowCloseToolStripMenuItem.Checked = True
                    Case 1 'open high low close
                        OpenHighLowCloseToolStripMenuItem.Checked = True
                    Case 3 'candlestick
                        CandlestickToolStripMenuItem.Checked = True
                    ' Unknown style codes fall back to showing candlestick as checked.
                    Case Else
                        CandlestickToolStripMenuItem.Checked = True
                End Select

                TSP_Volume.Checked = m_ActiveChartControl.TickerChartChartControl1.ShowOverlayVolume

            Else
                m_ActiveChartControl = Nothing
                DrawingToolStrip.CurrentActiveChart = Nothing
            End If

            ' The data box is refreshed only if it is open, not disposed, and a chart is active,
            ' because the company name and data provider both come from that chart.
            If cls_Globals.DataBoxScreen IsNot Nothing AndAlso Not cls_Globals.DataBoxScreen.IsDisposed AndAlso m_ActiveChartControl IsNot Nothing Then
                cls_Globals.DataBoxScreen.RefreshDataEditorData(cls_Globals.DB_Manager.CompanyName(m_ActiveChartControl.CompanyID), m_ActiveChartControl.TickerChartChartControl1.ChartDataProvider)
            End If

            isBooting = False
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
            isBooting = False
        End Try
    End Sub
    
    Private Sub CMS_WatchList_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles CMS_WatchList.Opening

        Try

            ' Grid1RowIndex is set outside this handler and picks the row whose company name heads
            ' the menu.
            Dim companyId As Integer = IGrid1.Rows(Grid1RowIndex).Cells("ID").Value
            TMSI_CompanyName.Text = cls_Globals.DB_Manager.CompanyName(companyId)
            ' The menu is widened to the name item's width so the full company name shows.
            Me.CMS_WatchList.Width = TMSI_CompanyName.Bounds.Width


            ' Add and remove apply only to watch lists, whose IDs carry the "WL:" prefix added in
            ' FillMarketsAndWatchLists. The length check keeps Substring from failing on short
            ' market IDs such as "12".
            If cls_Globals.RegistryManger.SelectedWatchList.Length >= 3 AndAlso cls_Globals.RegistryManger.SelectedWatchList.Substring(0, 3) = "WL:" Then
                TSMI_AddCompany.Enabled = True
                TSMI_RemoveCompany.Enabled = True
            Else
                TSMI_AddCompany.Enabled = False
                TSMI_RemoveCompany.Enabled = False
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub
    Private Sub TSMI_Open_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Open.Click
        Try
            Dim CompID As Integer = IGrid1.CurRow.Cells("ID").Value
            LoadChart("IGrid1_SelectionChanged", True, -1, -1)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    
    Private Sub TSMI_OpenInNewTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_OpenInNewTab.Click
        Try
            ' The new chart form is wrapped in a tab. It opens on its own when no tab exists;
            ' otherwise it opens alongside the active tab.
            Dim NewChart As frm_Chart = New frm_Chart()

            Dim doc As TabbedDocument = New TabbedDocument(ChartDockManager1, NewChart, "Chart")
            If ChartDockManager1.ActiveTabbedDocument Is Nothing Then
                doc.OpenDocument(WindowOpenMethod.OnScreenActivate)
            Else
                doc.OpenWith(ChartDockManager1.ActiveTabbedDocument)
            End If
            ' The new chart becomes the active chart before LoadChart, so the load goes into this
            ' tab and not the previous one. It is set only after the tab is opened, so the tab
            ' change handler still saves the outgoing chart.
            m_ActiveChartControl = NewChart
            DrawingToolStrip.CurrentActiveChart = m_ActiveChartControl.TickerChartChartControl1
            LoadChart("IGrid1_SelectionChanged", True, -1, -1)
            ' Activating after the load lets the tab-change handler, if it fires, sync the grid
            ' and toolbar with the chart just loaded.
            doc.Activate()

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub
    
    Private Sub TSMI_AddCompany_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_AddCompany.Click
        Try
            ' Delegates to the toolbar handler so the menu item and the toolbar button share one
            ' code path.
            TSB_AddCompanyToWatchList_Click(sender, e)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    
    Private Sub TSMI_RemoveCompany_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_RemoveCompany.Click
        Try
            TSB_RemoveCompanyFromWatchList_Click(sender, e)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    
    Private Sub cmboMarkets_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmboMarkets.SelectedValueChanged
        Try
            ' FillMarketsAndWatchLists sets the combo's DataSource with isBooting raised, so the
            ' value change from binding does not trigger a reload here.
            If isBooting Then Exit Sub
           
            Dim marketID As String = cmboMarkets.SelectedValue
            FillCompaniesGrid(marketID)
            ' The selection is stored so later refills, such as the one after clearing a sort,
            ' reload the same list.
            cls_Globals.RegistryManger.SelectedWatchList = marketID
            FillMarketAnnouncements("Reload")

        Catch ex As System.Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub
    
    ''' <summary>
    ''' Builds one combo list holding markets first, then watch lists. The previous isBooting value
    ''' is restored after the try, not simply cleared, so a caller that was already booting stays in
    ''' that state even if an error is logged.
    ''' </summary>
    Public Sub FillMarketsAndWatchLists()
        Dim OldBootValue As Boolean = isBooting
        Try
            isBooting = True

            Dim marketsnWatchManager As DataTable = cls_Globals.DB_Manager.GetAllWatchLists()

            Dim CompanyBinding As DataTable = New DataTable("Markets")
            CompanyBinding.Columns.Add(New DataColumn("ID", GetType(System.String)))
            CompanyBinding.Columns.Add(New DataColumn("ShortName", GetType(System.String)))

            Dim newrow As DataRow

            For Each Item As DataRow In cls_Globals.DB_Manager.MarketTable.Rows
                newrow = CompanyBinding.NewRow
                newrow(0) = Item("temp_market_id").ToString
                ' Market names use the Arabic column when the language is "ar" and the English
                ' column otherwise.
                If cls_Globals.language = "ar" Then
                    newrow(1) = Item("temp_region_name_c").ToString
                Else
                    newrow(1) = Item("temp_region_name_e").ToString
                End If
                CompanyBinding.Rows.Add(newrow)
            Next
            For Each Item As DataRow In marketsnWatchManager.Rows
                newrow = CompanyBinding.NewRow
                ' Example: watch list 5 gets value "WL:5", which later tells watch-list selections
                ' apart from plain market IDs.
                newrow(0) = "WL:" & Item("temp_watchlist_id").ToString
                newrow(1) = Item("temp_watchlist_name").ToString
                CompanyBinding.Rows.Add(newrow)
            Next


            ' Display and value members are set before DataSource so the binding uses the right
            ' columns from the start.
            cmboMarkets.DisplayMember = CompanyBinding.Columns(1).ToString
            cmboMarkets.ValueMember = CompanyBinding.Columns(0).ToString

            cmboMarkets.DataSource = CompanyBinding

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        isBooting = OldBootValue
    End Sub
    Public Sub FillCompaniesGrid(ByVal marketID As String)

        Try

            ' Auto-complete items are reset before the grid is refilled.
            txtSuggestions.setAutoCompleteItems()


            IGrid1.Rows.Clear()

            Dim dt As DataTable = cls_Globals.DB_Manager.GetAllCompaniesByMarketID(marketID)


            Dim view As DataView = New DataView(dt)
            ' Rows are loaded in company name order, and this is the order restored when a column's
            ' sort goes back to None.
            view.Sort = "CompanyName ASC"

            '################## IGRID #######################
            If dt.Rows.Count = 0 Then
                ' An empty list leaves 200 blank rows and returns before the tab sync and
                ' watch-list button update.
                IGrid1.Rows.Count = 200
                Exit Sub
            Else
                IGrid1.Rows.Count = dt.Rows.Count
                Dim count As Integer = 0
                For Each item As System.Data.DataRowView In view

                    ' DBNull cells become "", which the custom sort treats as blank.
                    If IsDBNull(item("CompanyName")) Then
                        IGrid1.Rows(count).Cells("Quotes").Value = ""
                    Else
                        IGrid1.Rows(count).Cells("Quotes").Value = item("CompanyName")
                    End If

                    If IsDBNull(item("MarketAbrv")) Then
                        IGrid1.Rows(count).Cells("Market").Value = ""
                    Else
                        IGrid1.Rows(count).Cells("Market").Value = item("MarketAbrv")
                    End If

                    If IsDBNull(item("CompanySymbol")) Then
                        IGrid1.Rows(count).Cells("Symbol").Value = ""
                    Else
                        IGrid1.Rows(count).Cells("Symbol").Value = item("CompanySymbol")
                    End If


                    ' Index rows are shown in bold; a null IsIndex counts as not an index.
                    If Not IsDBNull(item("IsIndex")) AndAlso item("IsIndex") Then
                        IGrid1.Rows(count).Font = m_BodyBoldFont
                    End If

                    If IsDBNull(item("CompanyID")) Then
                        IGrid1.Rows(count).Cells("ID").Value = ""
                    Else
                        IGrid1.Rows(count).Cells("ID").Value = item("CompanyID")
                        ' The row key is the company ID, set only when the ID is present. Rows
                        ' without one have no key, so the tab sync cannot find and select them.
                        IGrid1.Rows(count).Key = item("CompanyID")
                    End If
                    ' The loop exits when count reaches the table's row count; otherwise the grid
                    ' is sized to hold the next row.
                    count += 1
                    If count = dt.Rows.Count Then
                        Exit For
                    Else
                        IGrid1.Rows.Count = (count + 1)
                    End If

                Next
            End If
            '#################################################
            EnableDisableWatchListOperations()
            ' Re-running the tab sync reselects the active chart's company among the new rows,
            ' using the row keys set above.
            ChartDockManager1_ActiveTabbedDocumentChanged(Nothing, Nothing)


        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Builds an empty announcements data set with a single table of seven columns: a string date,
    ''' a Boolean importance flag, four integer IDs and a string link.
    ''' </summary>
    Private Sub InitAnnColumnDataSet()
        Try 'the annoucement gridview data table
            dsAnnouncements = New DataSet
            Dim dtAnnouncement As New DataTable("Announcements")
            dsAnnouncements.Tables.Add(dtAnnouncement)

            Dim columnStartDate As New DataColumn("AnnouncmentDate", GetType(System.String))


            Dim columnImportanceImage As New DataColumn("ImportanceImage", GetType(Boolean))


            Dim columnCompanyID As New DataColumn("Company_ID", GetType(Integer))
            Dim columnMarketID As New DataColumn("Market_ID", GetType(Integer))
            Dim columnCategoryID As New DataColumn("Category_ID", GetType(Integer))
            Dim columnTitleID As New DataColumn("Title_ID", GetType(Integer))
            Dim columnLink2PDF As New DataColumn("Link2PDF", GetType(System.String))

            dtAnnouncement.Columns.AddRange(New DataColumn() {columnStartDate, columnImportanceImage, columnCompanyID, columnMarketID, columnCategoryID, columnTitleID, columnLink2PDF})


            ' AcceptChanges leaves the new table with no pending row or schema changes.
            dsAnnouncements.AcceptChanges()

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    
   
End Class
