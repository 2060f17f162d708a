' Provides a dialog for choosing a list of company IDs: the caller sets SelectedCompanies, Load
' shows those companies in the selected grid, and OK writes that grid's row keys back into the
' same property. The constructor sets the layout direction and captions, gives both grids the same
' two columns, and then binds the market combo, whose change handler refills the sector combo with
' an "All sectors" entry at the top. Search fills the available grid from the name, market, sector
' and indices filters. The add, remove and double-click handlers move rows between the grids by
' company ID and never add a key twice. Most methods catch their own exceptions and pass them to
' cls_Globals.ErrorLog.
Imports TenTec.Windows

Public Class frm_WatchList_AdvancedSearch

    ''' <summary>
    ''' Holds the company IDs given before the form is shown and, after OK, the selected grid's row
    ''' keys in display order; Cancel leaves it untouched.
    ''' </summary>
    Private m_SelectedCompanies As String()

    Public Property SelectedCompanies As String()
        Get
            Return Me.m_SelectedCompanies
        End Get
        Set(ByVal value As String())
            Me.m_SelectedCompanies = value
        End Set
    End Property

    ''' <summary>
    ''' Order matters here: layout and captions go onto the designer controls first, then both grids
    ''' get their columns, and only then is the market combo bound, because binding runs the sector
    ''' handler, which needs cmboSector and the grids ready.
    ''' </summary>
    Public Sub New()
        Try
            ' This call is required by the designer.
            InitializeComponent()

            Me.SetCtrlDirection()

            ' Add any initialization after the InitializeComponent() call.
            Me.SetCtrlText()

            Me.InitGrid(Me.IGridAvailableCompanies)
            Me.InitGrid(Me.IGridSelectedCompanies)

            ' Any language other than "en" shows the second market-name column.
            If cls_Globals.language = "en" Then
                Me.cmboMarket.DisplayMember = "temp_region_name_e"
            Else
                Me.cmboMarket.DisplayMember = "temp_region_name_c"
            End If
            Me.cmboMarket.ValueMember = "temp_market_id"
            ' DataSource is assigned last because it raises SelectedValueChanged. ValueMember must
            ' already be "temp_market_id" so that SelectedValue is the ID string rather than a DataRowView
            ' when the sector handler casts it.
            Me.cmboMarket.DataSource = cls_Globals.DB_Manager.MarketTable
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

#Region " Form Functions "
    ''' <summary>
    ''' For every language but "en", each of the four group boxes is mirrored, RTL switches its
    ''' direct children to right-to-left, and the box's own RightToLeft is then set back to No, so
    ''' only the box reverts while its children stay right-to-left.
    ''' </summary>
    Private Sub SetCtrlDirection()
        Try

            ' With language "en" the designer layout is kept as is; every other language gets the
            ' mirrored layout.
            If cls_Globals.language = "en" Then
                Return
            End If

            Me.RightToLeftLayout = True

            ' ** Form Direction
            Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes

            Me.grpSearchResult.Mirrored = True
            Me.RTL(Me.grpSearchResult)
            Me.grpSearchResult.RightToLeft = System.Windows.Forms.RightToLeft.No

            Me.grpSearch.Mirrored = True
            Me.RTL(Me.grpSearch)
            Me.grpSearch.RightToLeft = System.Windows.Forms.RightToLeft.No

            Me.grpAvailableCompanies.Mirrored = True
            Me.RTL(Me.grpAvailableCompanies)
            Me.grpAvailableCompanies.RightToLeft = System.Windows.Forms.RightToLeft.No

            Me.grpSelectedCompanies.Mirrored = True
            Me.RTL(Me.grpSelectedCompanies)
            Me.grpSelectedCompanies.RightToLeft = System.Windows.Forms.RightToLeft.No

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Only the direct children are changed, so controls nested one level deeper keep their own
    ''' setting unless they inherit it. Every child Label is also aligned MiddleLeft.
    ''' </summary>
    Private Sub RTL(ByRef ctrl As Control)
        Try
            ctrl.RightToLeft = Windows.Forms.RightToLeft.Yes

            For Each ctrlx As Control In ctrl.Controls
                ctrlx.RightToLeft = Windows.Forms.RightToLeft.Yes
                If TypeOf ctrlx Is Label Then
                    DirectCast(ctrlx, Label).TextAlign = Drawing.ContentAlignment.MiddleLeft
                End If
            Next
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each caption comes from a text key, and the number passed with it is the index shown in the
    ''' ** comment above that line, counting from 0 for the form title to 14 for Cancel.
    ''' </summary>
    Private Sub SetCtrlText()
        Try

            ' ** 0 Form text
            Me.Text = cls_TextTranslation.ArabizingFormText("TX_Advanced_Search", 0)

            ' ** 1 grpSearch
            Me.grpSearch.Text = cls_TextTranslation.ArabizingFormText("TX_Search", 1)

            ' ** 2 lblCompany
            Me.lblCompany.Text = cls_TextTranslation.ArabizingFormText("TX_Company", 2)

            ' ** 3 lblMarket 
            Me.lblMarket.Text = cls_TextTranslation.ArabizingFormText("TX_Market", 3)

            ' ** 4 lblSector
            Me.lblSector.Text = cls_TextTranslation.ArabizingFormText("TX_Sector", 4)

            ' ** 5 chkSearchIndices
            Me.chkSearchIndices.Text = cls_TextTranslation.ArabizingFormText("TX_Search_only_in_indices", 5)

            ' ** 6 btnSearch 
            Me.btnSearch.Text = cls_TextTranslation.ArabizingFormText("TX_Search", 6)

            ' ** 7 grpAvailableCompanies 
            Me.grpAvailableCompanies.Text = cls_TextTranslation.ArabizingFormText("TX_Available_companies", 7)

            ' ** 8 grpSelectedCompanies
            Me.grpSelectedCompanies.Text = cls_TextTranslation.ArabizingFormText("TX_Selected_companies", 8)

            ' ** 9 btnAddOne
            Me.ToolTip1.SetToolTip(Me.btnAddOne, cls_TextTranslation.ArabizingFormText("TX_Add_selected_row", 9))

            ' ** 10 btnAddAll
            Me.ToolTip1.SetToolTip(Me.btnAddAll, cls_TextTranslation.ArabizingFormText("TX_Add_all_rows", 10))

            ' ** 11 btnRemoveOne 
            Me.ToolTip1.SetToolTip(Me.btnRemoveOne, cls_TextTranslation.ArabizingFormText("TX_Remove_selected_rows", 11))

            ' ** 12 btnRemoveAll 
            Me.ToolTip1.SetToolTip(Me.btnRemoveAll, cls_TextTranslation.ArabizingFormText("TX_Remove_all_rows", 12))

            ' ** 13 btnOK
            Me.btnOK.Text = cls_TextTranslation.ArabizingFormText("TX_OK", 13)

            ' ** 14 btnCancel 
            Me.btnCancel.Text = cls_TextTranslation.ArabizingFormText("TX_Cancel", 14)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the selected grid from SelectedCompanies, which must be set before the form is
    ''' shown because the loop reads its Length. Each ID is looked up with CompanyInfoByID and used
    ''' as the row key. An ID already in the grid is skipped, so {"A","B","A"} gives two rows.
    ''' </summary>
    Private Sub frm_WatchList_AdvancedSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim index As Integer
            Dim comp As String
            Dim row As iGridLib.iGRow
            Dim dr As DataRow
            For index = 0 To Me.m_SelectedCompanies.Length - 1
                comp = Me.m_SelectedCompanies(index)
                If Me.IGridSelectedCompanies.Rows.KeyExists(comp) = False Then
                    dr = cls_Globals.DB_Manager.CompanyInfoByID(comp)
                    row = Me.IGridSelectedCompanies.Rows.Add
                    row.Key = comp
                    ' Cells(0) and Cells(1) are the "chart" and "notecode" columns, in the order
                    ' InitGrid added them. They get the English company name and the ticker, the
                    ' same pair Search puts into those columns.
                    row.Cells(0).Value = dr("temp_company_name_e")
                    If cls_Globals.language = "en" Then
                        row.Cells(1).Value = dr("temp_ticker")
                    Else
                        row.Cells(1).Value = dr("temp_ticker")
                    End If
                End If
            Next
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region " Grid Functions "
    ''' <summary>
    ''' Gives both grids an identical layout so the add handlers can copy cells column by column
    ''' key. The "chart" column, 50 wide, holds the company name, and the fixed-width "notecode"
    ''' column, 180 wide, holds the symbol.
    ''' </summary>
    Private Sub InitGrid(ByRef grd As iGridLib.iGrid)
        Try


            grd.AutoResizeCols = False

            grd.Cols.Add("chart", cls_TextTranslation.ArabizingFormText("LP_IND_Chart_Button", 12))

            grd.Cols("chart").CellStyle.Type = iGridLib.iGCellType.Text
            grd.Cols("chart").CellStyle.ReadOnly = iGridLib.iGBool.True
            grd.Cols("chart").CellStyle.Selectable = iGridLib.iGBool.True

            grd.Cols("chart").SortType = iGridLib.iGSortType.None
            grd.Cols("chart").AllowMoving = False
            grd.Cols("chart").ColHdrStyle.TextAlign = iGridLib.iGContentAlignment.MiddleCenter
            grd.Cols("chart").CellStyle.TextAlign = iGridLib.iGContentAlignment.MiddleCenter
            grd.Cols("chart").Width = 50

            grd.Cols.Add("notecode", cls_TextTranslation.ArabizingFormText("Com_Code", 13))
            grd.Cols("notecode").CellStyle.Type = iGridLib.iGCellType.Text
            grd.Cols("notecode").CellStyle.ReadOnly = iGridLib.iGBool.True
            grd.Cols("notecode").CellStyle.Selectable = iGridLib.iGBool.True

            grd.Cols("notecode").SortType = iGridLib.iGSortType.None
            grd.Cols("notecode").AllowMoving = False
            grd.Cols("notecode").ColHdrStyle.TextAlign = iGridLib.iGContentAlignment.MiddleCenter
            grd.Cols("notecode").CellStyle.TextAlign = iGridLib.iGContentAlignment.MiddleLeft
            grd.Cols("notecode").Width = 180

            grd.Cols("notecode").AllowSizing = False

            grd.DefaultRow.Height = 20

            ' Setting the row count to zero drops any rows, so the grid starts empty.
            grd.Rows.Count = 0
            grd.HotTracking = False
            grd.SingleClickEdit = False

            grd.Header.UseXPStyles = True
            grd.Header.Font = New Font("Tahoma", 9, FontStyle.Regular)

            grd.Font = New Font("Tahoma", 9, FontStyle.Regular)

            grd.StaySorted = False
            grd.HighlightSelCells = True
            grd.GridLines.ExtendMode = iGridLib.iGGridLinesMode.Both
            grd.Header.DrawSystem = False
            grd.RowHeader.DrawSystem = False
            grd.Header.VGridLinesStyle.Width = 1
            grd.Header.HGridLinesStyle.Width = 1
            grd.RowHeader.Visible = False
            grd.RowHeader.UseXPStyles = False
            grd.RowHeader.Appearance = iGridLib.iGControlPaintAppearance.Light3D

            ' Multi-extended selection in row mode makes clicks select whole rows, which the add
            ' and remove handlers rely on when they read SelectedRows.
            grd.SelectionMode = iGridLib.iGSelectionMode.MultiExtended
            grd.RowSelectionInCellMode = iGridLib.iGRowSelectionInCellModeTypes.ActiveCell
            grd.RowMode = True
            grd.ProcessEnter = True
            grd.ProcessTab = True

            grd.Header.BackColor = Color.FromArgb(224, 224, 224)
            grd.BackColorOddRows = Color.FromArgb(245, 245, 245)
            grd.BackColorEvenRows = Color.White

            grd.Refresh()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region " Controls Events "

    ''' <summary>
    ''' Runs when the market changes, including when the constructor binds the DataSource, and
    ''' rebinds cmboSector to that market's sectors.
    ''' </summary>
    Private Sub cmboMarket_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboMarket.SelectedValueChanged
        Try
            ' With no current value, the first market is forced, so the cast below gets that
            ' market's ID string.
            If Me.cmboMarket.SelectedValue Is Nothing Then
                Me.cmboMarket.SelectedIndex = 0
            End If
            Dim marketid As String = CType(Me.cmboMarket.SelectedValue, String)
            Dim dt As DataTable = cls_Globals.DB_Manager.GetAllSectorsByMarketID(marketid, "3 AND isnull(S.SE_status,1)<>0")

            Dim dr As DataRow
            dr = dt.NewRow
            ' A row with ID "00" and the translated "All sectors" text is inserted at position 0,
            ' so it appears first and is the one selected after binding. AcceptChanges then marks
            ' the whole table as unchanged.
            dr.Item(cls_Globals.DB_Manager.GET_SECTOR_LT) = cls_TextTranslation.ArabizingFormText("TX_All_Sectors", 15)
            dr.Item(cls_Globals.DB_Manager.GET_SECTOR_ID) = "00"
            dt.Rows.InsertAt(dr, 0)
            dt.AcceptChanges()

            ' DisplayMember and ValueMember are set before DataSource for the same reason as the
            ' market combo, so SelectedValue is the sector ID string that Search casts.
            Me.cmboSector.DisplayMember = cls_Globals.DB_Manager.GET_SECTOR_LT
            Me.cmboSector.ValueMember = cls_Globals.DB_Manager.GET_SECTOR_ID
            Me.cmboSector.DataSource = dt
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the filters as they stand. When "All sectors" is chosen, sectorCode is "00". The
    ''' available grid is cleared first, so each search replaces the previous results instead of
    ''' adding to them.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            Dim cname As String = Me.txtCompanyName.Text
            Dim marketCode As String = CType(Me.cmboMarket.SelectedValue, String)
            Dim sectorCode As String = CType(Me.cmboSector.SelectedValue, String)
            Dim searchIndices As Boolean = Me.chkSearchIndices.Checked


            Dim dtCompanies As DataTable = cls_Globals.DB_Manager.GetAllCompanies(cname, marketCode, sectorCode, searchIndices)
            Dim row As iGridLib.iGRow
            Dim dr As DataRow
            Me.IGridAvailableCompanies.Rows.Clear()
            For Each dr In dtCompanies.Rows
                row = Me.IGridAvailableCompanies.Rows.Add
                ' The company id becomes the row key. Keys are what KeyExists compares and what OK
                ' writes back, so they must match the IDs Load passes to CompanyInfoByID.
                row.Key = CType(dr.Item("CompanyID"), String)
                row.Cells("chart").Value = dr.Item("CompanyName")
                row.Cells("notecode").Value = dr.Item("CompanySymbol")
            Next
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies each selected available row into the selected grid, with its name, symbol and key.
    ''' Keys already present are skipped, so adding the same company twice leaves one row. The
    ''' source rows stay in the available grid.
    ''' </summary>
    Private Sub btnAddOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddOne.Click
        Try
            Dim row As iGridLib.iGRow
            Dim newrow As iGridLib.iGRow
            For Each row In Me.IGridAvailableCompanies.SelectedRows
                If Me.IGridSelectedCompanies.Rows.KeyExists(row.Key) = False Then
                    newrow = Me.IGridSelectedCompanies.Rows.Add
                    newrow.Cells("chart").Value = row.Cells("chart").Value
                    newrow.Cells("notecode").Value = row.Cells("notecode").Value
                    newrow.Key = row.Key
                End If
            Next
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like btnAddOne_Click but walks every row of the available grid, not just the
    ''' selection. Duplicates are again skipped by key.
    ''' </summary>
    Private Sub btnAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAll.Click
        Try
            Dim row As iGridLib.iGRow
            Dim newrow As iGridLib.iGRow
            For Each row In Me.IGridAvailableCompanies.Rows
                If Me.IGridSelectedCompanies.Rows.KeyExists(row.Key) = False Then
                    newrow = Me.IGridSelectedCompanies.Rows.Add
                    newrow.Cells("chart").Value = row.Cells("chart").Value
                    newrow.Cells("notecode").Value = row.Cells("notecode").Value
                    newrow.Key = row.Key
                End If
            Next
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking the available grid adds its current selection. The mouse arguments are
    ''' passed on as plain EventArgs.
    ''' </summary>
    Private Sub IGridAvailableCompanies_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles IGridAvailableCompanies.MouseDoubleClick
        Call Me.btnAddOne_Click(sender, e)
    End Sub

    Private Sub btnRemoveOne_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveOne.Click
        Try
            If Me.IGridSelectedCompanies.SelectedRows.Count > 0 Then
                ' This removes each selected row, from the highest index down, so earlier
                ' removals do not shift the rows still to be removed.
                Dim indices As New List(Of Integer)
                ' The indices are copied out first, because removing rows while walking
                ' SelectedRows would change that collection during the loop.
                For i As Integer = 0 To Me.IGridSelectedCompanies.SelectedRows.Count - 1
                    indices.Add(Me.IGridSelectedCompanies.SelectedRows(i).Index)
                Next
                ' Example: rows selected at 4, 1 and 2 sort to 1, 2, 4 and are removed as 4, then
                ' 2, then 1, so each index is still valid when its turn comes.
                indices.Sort()
                For i As Integer = indices.Count - 1 To 0 Step -1
                    Me.IGridSelectedCompanies.Rows.RemoveRange(indices(i), 1)
                Next
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Empties only the selected grid. The available grid keeps its search results, so the user can
    ''' add them again.
    ''' </summary>
    Private Sub btnRemoveAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click
        Try
            Me.IGridSelectedCompanies.Rows.Clear()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking the selected grid removes its current selection.
    ''' </summary>
    Private Sub IGridSelectedCompanies_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles IGridSelectedCompanies.MouseDoubleClick
        Call Me.btnRemoveOne_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Closes with Cancel and leaves m_SelectedCompanies as it was when the form opened.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' A property that was never set becomes an empty array, so Clear and Resize below
            ' always have an array to work on.
            If Me.m_SelectedCompanies Is Nothing Then Me.m_SelectedCompanies = New String() {}

            ' Clear empties the array the setter stored, so a caller still holding that same array
            ' sees its entries set to Nothing. Resize then makes a new array when the length
            ' changes. Example: three IDs passed in and five rows selected give a new array of
            ' length 5.
            Array.Clear(Me.m_SelectedCompanies, 0, Me.m_SelectedCompanies.Length)
            Array.Resize(Of String)(Me.m_SelectedCompanies, Me.IGridSelectedCompanies.Rows.Count)

            Dim index As Integer

            ' Keys are copied in grid order, so the result follows the order of the rows on
            ' screen.
            For index = 0 To Me.IGridSelectedCompanies.Rows.Count - 1
                Me.m_SelectedCompanies(index) = Me.IGridSelectedCompanies.Rows(index).Key
            Next

            ' Setting OK before closing is what tells the caller to read SelectedCompanies.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
#End Region

End Class
