' Builds or edits a watchlist of companies in a grid and saves it under a name. Grid rows are
' keyed by company ID: a row with a key is a listed company, a row without one is free space, and
' saving, duplicate checks, deletion and painting all test that key. Companies arrive by typing in
' the grid, the suggestion box, bulk insert or advanced search; the first three go through
' SelectSuggestion, which resolves the symbol against the company table, rejects unknown or
' duplicate ones and fills the first free row. KeepSomeFreeRows keeps 25 blank rows after the last
' keyed row. On OK the name and the collected keys are written through DB_Manager under
' m_WatchListID, which the constructor fixes.
Imports System.Windows.Forms
Imports RalreVel.TickerForm
Imports ICSharpCode.SharpZipLib.Zip
Imports <xmlns:ns="urn:schemas-microsoft-com:office:spreadsheet">
Imports System.Data.OleDb
Imports TenTec.Windows.iGridLib

Public Class frm_WatchList
    ''' <summary>
    ''' Holds the literal "NULL" until SetWatchListName replaces it with a loaded or newly drawn ID;
    ''' every save uses this value.
    ''' </summary>
    Private m_WatchListID As String = "NULL"
    ''' <summary>
    ''' One drop-down shared by every COL_symbol cell; setAutoCompleteItems fills it with tickers
    ''' from the company table.
    ''' </summary>
    Private myAutoCompleteList As New iGDropDownList
    Private m_RandomNumber As New Random

    ''' <summary>
    ''' After construction this is the ID the form saves under, including the random one drawn for a
    ''' new watchlist.
    ''' </summary>
    Public ReadOnly Property CurrentWatchlistID() As String
        Get
            Return m_WatchListID
        End Get
    End Property

    ''' <summary>
    ''' The order matters: InitMainGrid must create the keyed columns before FillWatchListCompanies
    ''' writes into them. The name is set last, once m_WatchListID is known. An exception is only
    ''' logged, so the form can still open partly built.
    ''' </summary>
    Public Sub New(ByVal watchListID As String)
        Try
            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            SetCtrlDirection()
            SetCtrlText()
            InitMainGrid()
            setAutoCompleteItems()
            txtSuggestion.setAutoCompleteItems()
            FillWatchListCompanies(watchListID)
            SetWatchListName(watchListID)

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' English keeps the default left-to-right layout; any other language mirrors the form.
    ''' </summary>
    Private Sub SetCtrlDirection()
        Try
            If cls_Globals.language = "en" Then
                Exit Sub
            End If
            Me.RightToLeftLayout = True
            Me.RightToLeft = Windows.Forms.RightToLeft.Yes

            Me.GroupBox1.Mirrored = True
            RTL(Me.GroupBox1)
            ' RTL sets the group box to right-to-left as well; this sets only the box back, while
            ' its children keep the Yes set on each of them.
            Me.GroupBox1.RightToLeft = Windows.Forms.RightToLeft.No

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Goes one level deep only: the control and its direct children. Nested controls are not
    ''' changed.
    ''' </summary>
    Private Sub RTL(ByRef ctrl As Control)
        Dim subCtrl As Control
        Try
            ctrl.RightToLeft = Windows.Forms.RightToLeft.Yes
            For Each subCtrl In ctrl.Controls
                subCtrl.RightToLeft = Windows.Forms.RightToLeft.Yes
                If TypeOf subCtrl Is Label Then
                    CType(subCtrl, Label).TextAlign = ContentAlignment.MiddleLeft
                End If
            Next
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Every caption and tooltip is looked up through cls_TextTranslation by a key string.
    ''' </summary>
    Private Sub SetCtrlText()
        Try
            Me.Text = cls_TextTranslation.ArabizingFormText("watchlist_form_title", 3)
            Me.lblCompany.Text = cls_TextTranslation.ArabizingFormText("watchlist_form_lblcompany", 4)
            Me.txtSuggestion.Text = cls_TextTranslation.ArabizingFormText("watchlist_form_txtsuggestion", 211)
            Me.TSB_Add.ToolTipText = cls_TextTranslation.ArabizingFormText("watchlist_form_tsb_addtooltip", 5)
            Me.TSB_AddBulk.Text = cls_TextTranslation.ArabizingFormText("watchlist_form_tsb_addbulk", 6)
            Me.TSP_ClearAll.ToolTipText = cls_TextTranslation.ArabizingFormText("watchlist_form_tsp_clearall_tooltip", 7)
            Me.GroupBox1.Text = cls_TextTranslation.ArabizingFormText("watchlist_form_groupbox1", 8)
            Me.lblWatchlistName.Text = cls_TextTranslation.ArabizingFormText("watchlist_form_lblwatchlistname", 9)
            Me.btnOk.Text = cls_TextTranslation.ArabizingFormText("watchlist_form_btnok", 10)
            Me.btnCancel.Text = cls_TextTranslation.ArabizingFormText("watchlist_form_btncancel", 11)
            Me.TSB_AdvancedSearch.ToolTipText = cls_TextTranslation.ArabizingFormText("watchlist_form_tsb_advancedsearch_tooltip", 17)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Creates three columns addressed by key everywhere else: COL_delete, where the icon is
    ''' painted; COL_symbol, editable with the ticker drop-down; and COL_hidden, which holds the
    ''' company name.
    ''' </summary>
    Private Sub InitMainGrid()
        Try

            IGrid1.AutoResizeCols = False

            IGrid1.Cols.Add("COL_delete", cls_TextTranslation.ArabizingFormText("watchlist_form_igrid1_col_delete", 12))
            IGrid1.Cols("COL_delete").CellStyle.Type = iGCellType.Text
            IGrid1.Cols("COL_delete").CellStyle.ReadOnly = iGBool.False
            IGrid1.Cols("COL_delete").CellStyle.Selectable = iGBool.False
            IGrid1.Cols("COL_delete").SortType = iGSortType.None
            IGrid1.Cols("COL_delete").AllowMoving = False
            IGrid1.Cols("COL_delete").ColHdrStyle.TextAlign = iGContentAlignment.MiddleCenter
            IGrid1.Cols("COL_delete").CellStyle.TextAlign = iGContentAlignment.MiddleCenter
            IGrid1.Cols("COL_delete").Width = 100
            IGrid1.Cols.Add("COL_symbol", cls_TextTranslation.ArabizingFormText("watchlist_form_igrid1_col_symbol", 13))
            ' Editing a symbol offers the shared ticker list; the committed text is then handled
            ' by CommitEdit.
            IGrid1.Cols("COL_symbol").CellStyle.DropDownControl = myAutoCompleteList
            IGrid1.Cols("COL_symbol").CellStyle.TypeFlags = iGCellTypeFlags.RequestEditOnLostFocus
            IGrid1.Cols("COL_symbol").CellStyle.Type = iGCellType.Text
            IGrid1.Cols("COL_symbol").CellStyle.ReadOnly = iGBool.False
            IGrid1.Cols("COL_symbol").CellStyle.Selectable = iGBool.False
            IGrid1.Cols("COL_symbol").SortType = iGSortType.None
            IGrid1.Cols("COL_symbol").AllowMoving = False
            IGrid1.Cols("COL_symbol").ColHdrStyle.TextAlign = iGContentAlignment.MiddleCenter
            IGrid1.Cols("COL_symbol").CellStyle.TextAlign = iGContentAlignment.MiddleLeft
            IGrid1.Cols("COL_symbol").Width = 350
            IGrid1.Cols("COL_symbol").AllowSizing = False
            IGrid1.Cols.Add("COL_hidden", "")
            IGrid1.Cols("COL_hidden").CellStyle.Type = iGCellType.Text
            IGrid1.Cols("COL_hidden").CellStyle.ReadOnly = iGBool.False
            IGrid1.Cols("COL_hidden").CellStyle.Selectable = iGBool.True
            IGrid1.Cols("COL_hidden").SortType = iGSortType.NotSet
            IGrid1.Cols("COL_hidden").AllowMoving = False
            IGrid1.Cols("COL_hidden").ColHdrStyle.TextAlign = iGContentAlignment.MiddleCenter
            IGrid1.Cols("COL_hidden").CellStyle.TextAlign = iGContentAlignment.MiddleCenter
            IGrid1.Cols("COL_hidden").Width = 50
            IGrid1.Cols("COL_hidden").AllowSizing = False
            IGrid1.Cols("COL_hidden").CellStyle.CustomDrawFlags = iGCustomDrawFlags.Foreground
            IGrid1.DefaultRow.Height = 20
            ' Starts with 25 rows, the same free margin that KeepSomeFreeRows keeps.
            IGrid1.Rows.Count = 25

            IGrid1.HotTracking = False
            IGrid1.SingleClickEdit = True

            IGrid1.Header.UseXPStyles = True
            IGrid1.Header.Font = New Font("Arial", 9, FontStyle.Regular)
            IGrid1.Font = New Font("Arial", 9, FontStyle.Regular)
            IGrid1.StaySorted = False
            IGrid1.HighlightSelCells = True
            IGrid1.GridLines.ExtendMode = iGGridLinesMode.Both
            IGrid1.Header.DrawSystem = False
            IGrid1.RowHeader.DrawSystem = False

            IGrid1.Header.VGridLinesStyle.Width = 1
            IGrid1.Header.HGridLinesStyle.Width = 1

            IGrid1.RowHeader.Visible = False

            IGrid1.RowHeader.UseXPStyles = False
            IGrid1.RowHeader.Appearance = iGControlPaintAppearance.Normal

            IGrid1.SelectionMode = iGSelectionMode.One
            IGrid1.ProcessEnter = True
            IGrid1.ProcessTab = True
            IGrid1.Header.BackColor = Color.FromArgb(224, 224, 224)
            IGrid1.BackColorOddRows = Color.FromArgb(245, 245, 245)
            IGrid1.BackColorEvenRows = Color.White
            IGrid1.Refresh()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Paints the delete icon centred in the cell. For a 100-pixel-wide cell and an image 16 wide,
    ''' x is Bounds.X + 50 - 8. Exceptions during painting are dropped without logging.
    ''' </summary>
    Private Sub IGrid1_CustomDrawCellForeground(ByVal sender As Object, ByVal e As iGCustomDrawCellEventArgs) Handles IGrid1.CustomDrawCellForeground
        Dim gridCol As iGCol
        Try
            gridCol = IGrid1.Cols(e.ColIndex)
            If gridCol.Key Is Nothing Then Exit Sub
            ' Free rows have no key, so they get no icon and the delete column looks empty there.
            If IGrid1.Rows(e.RowIndex).Key Is Nothing Then Exit Sub
            Select Case gridCol.Key
                Case "COL_delete"
                    e.Graphics.DrawImage(My.Resources.cancl_16, CInt(e.Bounds.X + e.Bounds.Width / 2 - My.Resources.cancl_16.Width / 2), _
                                         CInt(e.Bounds.Y + e.Bounds.Height / 2 - My.Resources.cancl_16.Height / 2))

            End Select
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Any button except the right one starts the delete in the delete column; other columns are
    ''' ignored here.
    ''' </summary>
    Private Sub IGrid1_CellMouseDown(ByVal sender As Object, ByVal e As iGCellMouseDownEventArgs) Handles IGrid1.CellMouseDown
        Dim colKey As String
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then Exit Sub
            colKey = IGrid1.Cols(e.ColIndex).Key
            Select Case colKey
                Case "COL_delete"
                    ' An edit in progress is committed first, which runs CommitEdit through
                    ' AfterCommitEdit, so the row's key is settled before DeleteRecord reads it.
                    IGrid1.PerformAction(iGActions.CommitEdit)
                    IGrid1.SetCurRow(e.RowIndex)
                    IGrid1.Rows(e.RowIndex).Selected = True
                    DeleteRecord(IGrid1.Rows(e.RowIndex).Key)
            End Select
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Free rows have no key, so clicking them does nothing. The row is removed by the index found
    ''' from its key, only after the user answers Yes. KeepSomeFreeRows is not called, so the row
    ''' count drops by one.
    ''' </summary>
    Private Sub DeleteRecord(ByVal rowKey As String)
        Try

            If rowKey Is Nothing OrElse Not IGrid1.Rows.KeyExists(rowKey) Then Exit Sub
            If MsgBox(cls_TextTranslation.ArabizingFormText("watchlist_form_msgbox_deleteselectiondetailsquestion", 16), _
                          MsgBoxStyle.YesNo, _
                          cls_TextTranslation.ArabizingFormText("NoButtonIsDefault", 0)) = MsgBoxResult.Yes Then
                IGrid1.Rows.RemoveAt(IGrid1.Rows(rowKey).Index)
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Clearing first keeps repeated calls from adding the tickers twice.
    ''' </summary>
    Public Sub setAutoCompleteItems()
        Try
            myAutoCompleteList.Items.Clear()

            Dim dt As DataTable
            dt = cls_Globals.DB_Manager.CompanyTable
            For Each row As DataRow In dt.Rows
                myAutoCompleteList.Items.Add(row.Item("temp_ticker"))
            Next


        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Clearing first resets the grid to 25 free rows. A new watchlist stops there with an empty
    ''' grid.
    ''' </summary>
    Private Sub FillWatchListCompanies(ByVal watchlistID As String)
        Try

            TSP_ClearAll_Click(Nothing, Nothing)
            ' In Visual Basic a string compared to Nothing equals "", so the first two tests both
            ' cover empty input.
            If watchlistID = Nothing OrElse watchlistID = "" OrElse watchlistID = "NULL" Then Exit Sub

            Dim dt As DataTable
            dt = cls_Globals.DB_Manager.GetAllCompaniesByMarketID(watchlistID)
            Dim gridRow As Integer = 0
            For Each row As DataRow In dt.Rows
                ' Rows are filled in database order from row 0, with the company ID as the row
                ' key.
                IGrid1.Rows(gridRow).Key = row.Item("CompanyID")
                IGrid1.Rows(gridRow).Cells("COL_symbol").Value = row.Item("CompanySymbol")
                IGrid1.Rows(gridRow).Cells("COL_hidden").Value = row.Item("CompanyName")

                gridRow += 1
                ' Keeps the count at last keyed row plus 25, so Rows(gridRow) exists on the next
                ' pass; without it a list longer than 25 would run past the grid. After row 0 is
                ' filled the count is 26.
                KeepSomeFreeRows()
            Next


        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The Add button sends the text box content through the same path as picking a suggestion.
    ''' </summary>
    Private Sub TSB_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_Add.Click
        Try
            txtSuggestion_AutoCompleteSelectSuggestion(txtSuggestion.Text)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Also called directly by TSB_Add_Click with the raw text box content.
    ''' </summary>
    Private Sub txtSuggestion_AutoCompleteSelectSuggestion(ByVal symbol As String) Handles txtSuggestion.AutoCompleteSelectSuggestion
        Try
            ' The text between brackets is taken as the symbol. For "[ABC]" the start is 1 and
            ' the length is 4 - 1 = 3, giving "ABC".
            If symbol.Contains("[") AndAlso symbol.Contains("]") Then
                symbol = symbol.Substring(symbol.IndexOf("[") + 1, symbol.IndexOf("]") - 1)
            End If
            SelectSuggestion(symbol)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The bulk dialog returns an array of symbols. Blank entries are skipped, and each remaining
    ''' symbol goes through SelectSuggestion on its own, so each unknown or duplicate one shows its
    ''' own message.
    ''' </summary>
    Private Sub TSB_AddBulk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_AddBulk.Click
        Dim frm As frm_BulkCompanyInsert
        Dim symbolArr() As String
        Dim symbolIndex As Integer
        Try

            frm = New frm_BulkCompanyInsert()
            Dim answer As DialogResult = frm.ShowDialog()
            If answer = Windows.Forms.DialogResult.OK Then
                symbolArr = frm.SymbolsList
                For symbolIndex = 0 To symbolArr.Length - 1
                    If symbolArr(symbolIndex).Trim() = "" Then Continue For
                    SelectSuggestion(symbolArr(symbolIndex))
                Next
            End If


        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Also used by FillWatchListCompanies and advanced search to empty the grid before refilling
    ''' it.
    ''' </summary>
    Private Sub TSP_ClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSP_ClearAll.Click
        Try
            IGrid1.Rows.Clear()
            KeepSomeFreeRows()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub IGrid1_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles IGrid1.MouseDoubleClick
        Dim gridCell As iGCell
        Try
            ' A double-click on the header row is ignored.
            If IGrid1.Header.Rows.FromY(e.Y) IsNot Nothing Then Exit Sub

            gridCell = IGrid1.Cells.FromPoint(e.X, e.Y)
            If gridCell.ColKey = "COL_SymbolCompanyName" Then
                IGrid1.CurCell = IGrid1.Rows(gridCell.RowIndex).Cells("COL_site")
                IGrid1.RequestEditCurCell()
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub IGrid1_RequestEdit(ByVal sender As Object, ByVal e As iGRequestEditEventArgs) Handles IGrid1.RequestEdit
        RequestEdit(e.RowIndex)
    End Sub

    ''' <summary>
    ''' Rows without a key, or with a blank COL_site value, are left unchanged. Otherwise the row
    ''' loses its key, and it then counts as free for saving and for SelectSuggestion.
    ''' </summary>
    Private Sub RequestEdit(ByVal rowIndex As Integer)
        Dim key As String
        Dim url As String
        Try
            If IGrid1.Rows(rowIndex).Key Is Nothing Then Exit Sub
            key = IGrid1.Rows(rowIndex).Key
            url = CType(IGrid1.Rows(key).Cells("COL_site").Value, String)
            If url Is Nothing OrElse Trim(url) = "" Then Exit Sub
            IGrid1.Rows(rowIndex).Key = Nothing

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    Private Sub IGrid1_AfterCommitEdit(ByVal sender As Object, ByVal e As iGAfterCommitEditEventArgs) Handles IGrid1.AfterCommitEdit
        CommitEdit(e.RowIndex)
    End Sub

    ''' <summary>
    ''' The typed text is read first and then every cell in the row is blanked and its key cleared.
    ''' The row is filled again only through SelectSuggestion from database values, so raw input
    ''' never stays in the grid.
    ''' </summary>
    Private Sub CommitEdit(ByVal rowIndex As Integer)
        Dim _selectedSymbol As String
        Dim cell As iGCell
        Try
            ' The text must be read before the loop below blanks the cells.
            _selectedSymbol = IGrid1.Rows(rowIndex).Cells("COL_symbol").Value

            For Each cell In IGrid1.Rows(rowIndex).Cells
                cell.Value = ""
            Next
            ' With the key cleared first, typing the same symbol again in this row is not flagged
            ' as a duplicate. The row also becomes a candidate for SelectSuggestion's search for
            ' the first free row.
            IGrid1.Rows(rowIndex).Key = Nothing
            If _selectedSymbol Is Nothing OrElse Trim(_selectedSymbol) = "" Then Exit Sub


            SelectSuggestion(_selectedSymbol)

            ' SelectSuggestion has added one row; this brings the count back to the last keyed row
            ' plus 25.
            KeepSomeFreeRows()


        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves a ticker to a company ID and adds it. One match is taken directly. Several matches
    ''' open frm_SelectCompany, and the ID is read from the chosen item's fourth sub-item (index 3).
    ''' No match or a cancelled dialog leaves "NULL", which counts as unknown.
    ''' </summary>
    Public Sub SelectSuggestion(ByVal symbol As String)
        Dim instrumentID As String
        Dim row As DataRow
        Dim rows() As DataRow
        Dim f As frm_SelectCompany
        Dim lvItem As ListViewItem
        Dim rowIndex As Integer
        Dim loopIndex As Integer
        Try


            'get the InstrumentID
            rows = cls_Globals.DB_Manager.CompanyInfoByTicker(symbol, "")
            instrumentID = "NULL"
            If rows.Length = 1 Then
                instrumentID = CType(rows(0).Item("temp_company_id"), String)
            ElseIf rows.Length > 1 Then
                f = New frm_SelectCompany(symbol)
                Dim diaResult As DialogResult = f.ShowDialog(Me)
                If diaResult = Windows.Forms.DialogResult.OK Then
                    lvItem = f.SelectedLstvItem
                    instrumentID = lvItem.SubItems(3).Text
                End If
            End If
            ' The message text has "_ticker_" replaced by the symbol. The form caption is also
            ' blanked.
            If instrumentID = "NULL" Then
                MsgBox(Replace(cls_TextTranslation.ArabizingFormText("watchlist_form_msgbox_unknowntickercode", 14), _
                        "_ticker_", symbol), _
                        MsgBoxStyle.OkOnly, _
                        cls_TextTranslation.ArabizingFormText("OkButtonIsDefault", 0))
                Me.Text = ""
                Me.Focus()
                ' If the current cell still holds the rejected text, it is blanked and editing
                ' reopens so the user can retype it.
                If Not IGrid1.CurCell Is Nothing AndAlso IGrid1.CurCell.Value = symbol Then
                    IGrid1.CurCell.Value = ""
                    IGrid1.RequestEditCurCell()
                End If
                Exit Sub
            End If
            ' Rows are keyed by company ID, so a second symbol that resolves to a listed company
            ' is refused even if it is typed differently.
            If IGrid1.Rows.KeyExists(instrumentID) Then
                MsgBox(Replace(cls_TextTranslation.ArabizingFormText("watchlist_form_msgbox_codealreadyinlist", 15), _
                        "_ticker_", symbol), _
                        MsgBoxStyle.OkOnly, _
                        cls_TextTranslation.ArabizingFormText("OkButtonIsDefault", 0))

                ' Unlike the unknown case, the cell is blanked but editing is not reopened.
                If Not IGrid1.CurCell Is Nothing AndAlso IGrid1.CurCell.Value = symbol Then
                    IGrid1.CurCell.Value = ""
                End If
                Exit Sub
            End If


            ' The row is filled from the database record rather than the typed text, so the symbol
            ' cell shows the stored ticker.
            row = cls_Globals.DB_Manager.CompanyInfoByID(instrumentID)
            rowIndex = 0
            ' The company goes into the first row without a key, which fills gaps left by edits
            ' before adding rows at the end.
            For loopIndex = 0 To IGrid1.Rows.Count - 1
                If IGrid1.Rows(loopIndex).Key Is Nothing Then
                    rowIndex = loopIndex
                    Exit For
                End If
            Next

            IGrid1.Rows(rowIndex).Key = instrumentID
            IGrid1.Rows(rowIndex).Cells("COL_symbol").Value = row.Item("temp_ticker")
            ' The English layout shows the English name, and any other language the local one.
            If cls_Globals.language = "en" Then
                IGrid1.Rows(rowIndex).Cells("COL_hidden").Value = row.Item("temp_company_name_e")
            Else
                IGrid1.Rows(rowIndex).Cells("COL_hidden").Value = row.Item("temp_company_name_c")
            End If

            'Ensure the row is visible
            IGrid1.Rows(rowIndex).EnsureVisible()

            ' Adds one row so the free margin does not shrink. With 3 keyed rows and 28 rows in
            ' all, filling the fourth makes the count 29.
            IGrid1.Rows.Count += 1

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' This counts rows up to the last keyed row (a row freed by an edit stays counted), then sets
    ''' the count to that number plus 25. For example, with 3 filled rows Rows.Count becomes 28.
    ''' </summary>
    Private Sub KeepSomeFreeRows()
        Dim assignedNumOfRows As Integer
        Dim loopIndex As Integer
        Dim newNumOfRows As Object
        Try
            assignedNumOfRows = 0
            For loopIndex = 0 To IGrid1.Rows.Count - 1
                If Not IGrid1.Rows(loopIndex).Key Is Nothing Then assignedNumOfRows = loopIndex + 1
            Next
            newNumOfRows = (assignedNumOfRows + 25)
            IGrid1.Rows.Count = CInt(newNumOfRows)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' "NULL" means a new watchlist, which gets a random ID from 0 to 999 that no saved watchlist
    ''' has (a taken ID is drawn again). For example, ID 417 gives the default name plus "_417".
    ''' </summary>
    Private Sub SetWatchListName(ByVal watchlistID As String)
        Try
            If watchlistID = "NULL" Then
                Do
                    m_WatchListID = m_RandomNumber.Next(1000).ToString
                Loop While cls_Globals.DB_Manager.WatchListName(m_WatchListID) <> ""
                txtWatchlistName.Text = cls_TextTranslation.ArabizingFormText("mdi_form_tsdd_watchlists_txtItem_default_value", 0) & "_" & m_WatchListID
            Else
                m_WatchListID = watchlistID
                ' An existing watchlist keeps its ID and takes its stored name.
                txtWatchlistName.Text = cls_Globals.DB_Manager.WatchListName(m_WatchListID)
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Closes with Cancel and saves nothing.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keys are collected in grid row order, and that list is what gets saved. A blank name or an
    ''' empty list stops the save with a message and the form stays open.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim selectedItems As ArrayList
        Dim rowIndex As Integer
        Try
            selectedItems = New ArrayList
            For rowIndex = 0 To IGrid1.Rows.Count - 1
                If Not IGrid1.Rows(rowIndex).Key Is Nothing Then selectedItems.Add(IGrid1.Rows(rowIndex).Key)
            Next

            If txtWatchlistName.Text.Trim = "" Then
                MsgBox(cls_TextTranslation.ArabizingFormText("watchlist_form_msgbox_insertwatchlistname", 1), _
                            MsgBoxStyle.OkOnly, _
                            cls_TextTranslation.ArabizingFormText("OkButtonIsDefault", 0))
                Exit Sub
            End If
            If selectedItems.Count < 1 Then
                MsgBox(cls_TextTranslation.ArabizingFormText("watchlist_form_msgbox_selectcompanyorsectorfisrt", 2), _
                            MsgBoxStyle.OkOnly, _
                            cls_TextTranslation.ArabizingFormText("OkButtonIsDefault", 0))
                Exit Sub
            End If

            ' The watchlist record is created or renamed before its items are written under the
            ' same ID. If either call throws, the error is logged, DialogResult is never set to OK
            ' and the form stays open.
            cls_Globals.DB_Manager.AddRenameWatchList(m_WatchListID, txtWatchlistName.Text)
            cls_Globals.DB_Manager.FillWatchListItem(m_WatchListID, selectedItems)

            Me.DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the current company IDs to the advanced search form, then replaces the grid with the
    ''' IDs it returns.
    ''' </summary>
    Private Sub TSB_AdvancedSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_AdvancedSearch.Click
        Dim selectedItems As ArrayList
        Dim rowIndex As Integer
        Dim frm As frm_WatchList_AdvancedSearch
        Dim iGridRowCount As Integer
        Dim index As Integer
        Dim company As String
        Dim row As DataRow
        Dim loopIndex As Integer
        Try
            selectedItems = New ArrayList
            For rowIndex = 0 To IGrid1.Rows.Count - 1
                If Not IGrid1.Rows(rowIndex).Key Is Nothing Then selectedItems.Add(IGrid1.Rows(rowIndex).Key)
            Next

            'view module
            frm = New frm_WatchList_AdvancedSearch
            ' With no listed companies, SelectedCompanies is left as the search form sets it.
            If selectedItems.Count > 0 Then frm.SelectedCompanies = CType(selectedItems.ToArray(GetType(String)), String())
            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' Clearing means the result replaces the list rather than merging with it.
                TSP_ClearAll_Click(Nothing, Nothing)
                For index = 0 To frm.SelectedCompanies.Length - 1
                    company = frm.SelectedCompanies(index)
                    ' IDs repeated in the returned list are added once. The rows are filled
                    ' directly from CompanyInfoByID, so no unknown-ticker or choice dialog appears
                    ' on this path.
                    If Not IGrid1.Rows.KeyExists(company) Then
                        row = cls_Globals.DB_Manager.CompanyInfoByID(company)
                        iGridRowCount = 0
                        For loopIndex = 0 To IGrid1.Rows.Count - 1
                            If IGrid1.Rows(loopIndex).Key Is Nothing Then
                                iGridRowCount = loopIndex
                                Exit For
                            End If
                        Next

                        IGrid1.Rows(iGridRowCount).Key = company
                        IGrid1.Rows(iGridRowCount).Cells("COL_symbol").Value = row.Item("temp_ticker")

                        If cls_Globals.language = "en" Then
                            IGrid1.Rows(iGridRowCount).Cells("COL_hidden").Value = row.Item("temp_company_name_e")
                        Else
                            IGrid1.Rows(iGridRowCount).Cells("COL_hidden").Value = row.Item("temp_company_name_c")
                        End If

                        'Ensure the row is visible
                        IGrid1.Rows(iGridRowCount).EnsureVisible()

                        IGrid1.Rows.Count += 1
                    End If
                    ' Runs for every returned ID, including skipped ones, keeping the count at the
                    ' last keyed row plus 25.
                    KeepSomeFreeRows()
                Next
            End If
            'end view module

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

End Class
