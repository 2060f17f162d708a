' A dialog for choosing one company. On construction it sets right-to-left layout and localized
' captions, on load it binds the market combo, and each market change rebinds the category combo.
' A search, started by the button or by Enter in a filter control, passes the trimmed name,
' market, category and indices-only flag to DB_Manager.GetAllCompanies and fills the list view,
' whose column headers sort on click. OK or a double-click stores the chosen row's company ID and
' closes with DialogResult.OK, after which the caller reads selectedCompanyID.
Imports System.Windows.Forms
Imports RalreVel
Public Class frm_Search

#Region " Constructor / Destructor "

    ''' <summary>
    ''' Direction and caption setup must follow InitializeComponent because both touch
    ''' designer-created controls, and SetCtrlText expects lstvCompanies to already have at least
    ''' three columns.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        'Arabization
        SetCtrlDirection()
        SetCtrlText()
    End Sub

#End Region


#Region "Functions"
    ''' <summary>
    ''' English returns early and keeps the designer's left-to-right layout; any other language
    ''' mirrors both the form and the list view. Errors are logged, not rethrown, so the constructor
    ''' still completes.
    ''' </summary>
    Private Sub SetCtrlDirection()
        Try
            'Arabization
            If language = LANG_EN Then Exit Sub
            Me.RightToLeftLayout = True
            Me.RightToLeft = Windows.Forms.RightToLeft.Yes
            lstvCompanies.RightToLeftLayout = True
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub SetCtrlText()
        Try
            Me.Text = ArabizingFormText("Select company", 0)
            lblCompanyName.Text = ArabizingFormText("Company Name:", 1)
            ' Label alignment is set to MiddleLeft whatever the language, after the caption is
            ' assigned.
            lblCompanyName.TextAlign = ContentAlignment.MiddleLeft
            lblMarket.Text = ArabizingFormText(VIEW_MARKET, 2)
            lblMarket.TextAlign = ContentAlignment.MiddleLeft
            lblSector.Text = ArabizingFormText(VIEW_SECTOR, 3)
            lblSector.TextAlign = ContentAlignment.MiddleLeft
            chkSearchIndicesOnly.Text = ArabizingFormText(SEARCH_INDICES_ONLY, 4)
            btnSearch.Text = ArabizingFormText(SEARCH_BTN, 5)

            ' These captions are later prefixed with a sort arrow by lstvCompanies_ColumnClick,
            ' which strips and re-adds that prefix.
            lstvCompanies.Columns(0).Text = ArabizingFormText(CHART_TICKER, 6)
            lstvCompanies.Columns(1).Text = ArabizingFormText(CHART_COMPANYNAME, 7)
            lstvCompanies.Columns(2).Text = ArabizingFormText(VIEW_MARKET, 8)

            btnOK.Text = ArabizingFormText("&OK", 9)
            btnCancel.Text = ArabizingFormText(CANCEL_BTN, 10)
        Catch ex As Exception
            ErrorLog(ex)

        End Try
    End Sub

#End Region

#Region "FORM EVENTS"
    Private Sub frm_Search_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If language = LANG_EN Then
                cmboMarket.DisplayMember = "temp_region_name_e"
            Else
                cmboMarket.DisplayMember = "temp_region_name_c"
            End If
            ' DisplayMember and ValueMember are set before DataSource so that the
            ' SelectedValueChanged raised by binding already gets a market id rather than a row
            ' object.
            cmboMarket.ValueMember = "temp_market_id"
            cmboMarket.DataSource = DB_Manager.MarketTable
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub cmboMarket_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboMarket.SelectedValueChanged
        Try
            ' This also runs while the Load handler binds the market combo. The sector table is
            ' rebuilt on every market change, so the category combo always resets to its first
            ' row.
            Dim SectorTable As DataTable = DB_Manager.GetAllSectorsByMarketID(cmboMarket.SelectedValue, COMPANY_WORLD_SECTOR)

            ' An "All Categories" row with code 0 is put at index 0, so it is the default
            ' selection and "0" (every category) reaches GetAllCompanies as the sector code.
            Dim row As DataRow = SectorTable.NewRow()
            row(DB_Manager.GET_SECTOR_LT) = ArabizingFormText("All Categories", 11)
            row(DB_Manager.GET_SECTOR_ID) = "0"

            SectorTable.Rows.InsertAt(row, 0)
            ' AcceptChanges marks the inserted row as unchanged, so the bound table carries no
            ' pending addition.
            SectorTable.AcceptChanges()

            cmboCategory.DisplayMember = DB_Manager.GET_SECTOR_LT
            cmboCategory.ValueMember = DB_Manager.GET_SECTOR_ID
            cmboCategory.DataSource = SectorTable
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Enter in any of these four controls runs the same search as the button. The control is
    ''' passed as sender, and btnSearch_Click does not read it.
    ''' </summary>
    Private Sub txtCompanyName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkSearchIndicesOnly.KeyDown, txtCompanyName.KeyDown, cmboMarket.KeyDown, cmboCategory.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                btnSearch_Click(sender, e)
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            Dim strCompanyName As String
            Dim strMarketCode As String
            Dim strSectorCode As String
            Dim bolSearchIndicesOnly As Boolean
            strCompanyName = Trim(txtCompanyName.Text)
            strMarketCode = CStr(cmboMarket.SelectedValue)
            strSectorCode = CStr(cmboCategory.SelectedValue)
            bolSearchIndicesOnly = chkSearchIndicesOnly.Checked
            Dim CompanyTable As DataTable = DB_Manager.GetAllCompanies(strCompanyName, strMarketCode, strSectorCode, bolSearchIndicesOnly)
            Dim row As DataRow
            Dim lvi As ListViewItem
            ' Clearing first makes each search replace the previous results instead of appending
            ' to them.
            lstvCompanies.Items.Clear()
            ' Each row becomes a ticker item plus three subitems: name, market abbreviation and
            ' company ID. A DBNull value becomes empty text so the columns stay aligned; for
            ' example, a row with no symbol still gets its name in column 1. The item Name is set
            ' to the ID only when the ID is present.
            For Each row In CompanyTable.Rows
                If IsDBNull(row.Item("CompanySymbol")) = True Then
                    lvi = lstvCompanies.Items.Add("")
                Else
                    lvi = lstvCompanies.Items.Add(row.Item("CompanySymbol"))
                End If
                If IsDBNull(row.Item("CompanyName")) = True Then
                    lvi.SubItems.Add("")
                Else
                    lvi.SubItems.Add(row.Item("CompanyName"))
                End If
                If IsDBNull(row.Item("MarketAbrv")) Then
                    lvi.SubItems.Add("")
                Else
                    lvi.SubItems.Add(row.Item("MarketAbrv"))
                End If
                If IsDBNull(row.Item("CompanyID")) Then
                    lvi.SubItems.Add("")
                Else
                    lvi.SubItems.Add(row.Item("CompanyID"))
                    lvi.Name = CStr(row("CompanyID"))
                End If
            Next
            ' Preselecting the first result lets OK or Enter-free confirmation work straight after
            ' a search.
            If lstvCompanies.Items.Count > 0 Then
                lstvCompanies.Items(0).Selected = True
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub lstvCompanies_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstvCompanies.DoubleClick
        Try
            btnOk_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' m_SortingColumn holds the last sorted header, and the current direction is read back from
    ''' its caption prefix (▲ ascending, ▼ descending). Example: the first click on Ticker sorts
    ''' ascending and shows "▲ Ticker". A second click finds ▲ and switches to descending, "▼
    ''' Ticker". A click on Market then sorts that column ascending and removes the arrow from
    ''' Ticker.
    ''' </summary>
    Private Sub lstvCompanies_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstvCompanies.ColumnClick
        Try
            Dim clickedCol As ColumnHeader = lstvCompanies.Columns(e.Column)
            Dim sortDir As SortOrder
            If m_SortingColumn Is Nothing Then
                'defaults to ascending if no column is sorted or column never sorted
                sortDir = SortOrder.Ascending
            Else
                'for already sorted column change sort direction
                If clickedCol.Equals(m_SortingColumn) Then
                    'already sorted column, change direction
                    If m_SortingColumn.Text.StartsWith(ChrW(9650)) Then
                        sortDir = SortOrder.Descending
                    Else
                        sortDir = SortOrder.Ascending
                    End If
                Else
                    'column not sorted before default to ascending
                    sortDir = SortOrder.Ascending
                End If
                'remove old sort annotation
                m_SortingColumn.Text = m_SortingColumn.Text.Replace(ChrW(9660) & " ", "")
                m_SortingColumn.Text = m_SortingColumn.Text.Replace(ChrW(9650) & " ", "")
            End If
            m_SortingColumn = clickedCol
            'add new sort annotation
            If sortDir = SortOrder.Ascending Then
                m_SortingColumn.Text = ChrW(9650) & " " & m_SortingColumn.Text
            ElseIf sortDir = SortOrder.Descending Then
                m_SortingColumn.Text = ChrW(9660) & " " & m_SortingColumn.Text
            End If
            If Not sortDir = SortOrder.None Then
                ' The comparer is built from the clicked column index and the chosen direction.
                ' Assigning it and calling Sort reorders the items that are already in the list.
                Dim comparer As ChartControl.cls_ListViewComparer = New ChartControl.cls_ListViewComparer(e.Column, sortDir, False)

                lstvCompanies.ListViewItemSorter = comparer
                lstvCompanies.Sort()
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' With nothing selected, the message box has only an OK button, so this path returns
            ' and the dialog stays open.
            If (lstvCompanies.SelectedItems.Count = 0) Then
                If MsgBox(ArabizingFormText("Select a company from the list", 6), MsgBoxStyle.OkOnly, ArabizingFormText("Select company", 0)) = MsgBoxResult.Ok Then Return
            End If
            Dim strTemp As String
            ' If several rows are selected, the ID of the last one in the loop is the one kept.
            For Each lvi As ListViewItem In lstvCompanies.SelectedItems
                strTemp = lvi.SubItems(3).Text
                ' SubItems(3) is the company ID column filled by btnSearch_Click. An empty ID
                ' makes CInt throw; the handler logs it, and the dialog stays open without setting
                ' DialogResult.
                selectedCompany = CInt(strTemp)
            Next
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "DECLARATION"
    Private selectedCompany As Integer
    ''' <summary>
    ''' This stays 0 until OK succeeds, so callers should check DialogResult before using it.
    ''' </summary>
    Public ReadOnly Property selectedCompanyID() As Integer
        Get
            Return selectedCompany
        End Get
    End Property
    ''' <summary>
    ''' Header currently showing a sort arrow, or Nothing before the first column click.
    ''' </summary>
    Dim m_SortingColumn As ColumnHeader

#End Region


End Class
