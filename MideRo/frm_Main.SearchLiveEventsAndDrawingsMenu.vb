' Backs the main form's search box, chart opening, status strip, drawings menu, most-used
' indicators menu and keyboard focus. Search text is matched against the autocomplete items and
' passed to selectSuggestion. That method resolves a company through
' DB_Manager.CompanyInfoByTicker and then either selects its grid row or charts it directly.
' OnOpenNewChart moves a "symbol.suffix" request onto the UI thread, where a new chart tab is
' built and stored in m_ActiveChartControl, the chart every drawings menu handler acts on. Timer3
' starts either a login or the data updater, whose callback arms Timer4 to hide the progress bar
' later.
Imports System.Management
Imports RalreVel
Imports ChartControl.cls_Globals
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Math
Imports System.Linq
Imports ICSharpCode.SharpZipLib.Core

Imports System.Threading.Thread
Imports System.Threading.Timer
Imports iGrid = TenTec.Windows.iGridLib.iGrid
Imports iGCol = TenTec.Windows.iGridLib.iGCol
Imports igGroup = TenTec.Windows.iGridLib.iGGroup
Imports iGRow = TenTec.Windows.iGridLib.iGRow
Imports System.Collections.Generic
Imports System.Windows.Forms

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Text holding both "{" and "}" goes straight to selectSuggestion. Otherwise each autocomplete
    ''' item is tested until the first match, and no match shows a message. An item without "]"
    ''' makes IndexOf return -1, so Substring throws and the Catch logs it.
    ''' </summary>
    Public Sub tspGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tspGo.Click

        Try

            Dim txt As String

            txt = txtSuggestions.Text

            If txt.Contains("{") And txt.Contains("}") Then
                selectSuggestion(txt)
                Exit Sub
            End If

            For Each itm As String In txtSuggestions.AutocompleteMenu1.Items
                Dim companyName As String = itm.ToString
                Dim companyName2 As String = companyName
                Dim index As Integer = companyName.IndexOf("]")


                ' Takes the text between the first character and the first "]": for "[2222] Name",
                ' index is 5 and Substring(1, 4) gives "2222".
                companyName = companyName.Substring(1, index - 1)

                ' The second form compares the whole item: RemoveString is given the bracket
                ' characters, and the italic markup and asterisks are replaced away, so the typed
                ' text can match the displayed name too.
                companyName2 = RemoveString(companyName2, "["c, "]"c).Replace("&nbsp;<i>", "").Replace("</i>", "").Replace("*", "")

                ' Both comparisons trim their sides and ignore case, so " abc " matches "[ABC]".
                If companyName.Trim.Equals(txt.Trim, StringComparison.OrdinalIgnoreCase) OrElse _
                        companyName2.Trim.Equals(txt.Trim, StringComparison.OrdinalIgnoreCase) Then

                    selectSuggestion(itm)
                    Exit Sub
                End If

            Next

            ' Reached only when no item matched in either form.
            MsgBox(cls_TextTranslation.ArabizingFormText("Can't find ", 12), cls_TextTranslation.ArabizingFormText("0", 2), cls_TextTranslation.ArabizingFormText("", 0))

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub txtSuggestions_AutoCompleteSelectSuggestion(ByVal symbol As String) Handles txtSuggestions.AutoCompleteSelectSuggestion
        selectSuggestion(symbol)
    End Sub
    ''' <summary>
    ''' Parses the id between the first character and the first "]", then looks it up. No rows shows
    ''' a message and clears the box. One row gives temp_company_id directly. Several rows open
    ''' frm_SelectCompany so the user can pick one. The grid selection is cleared before the chosen
    ''' company is loaded.
    ''' </summary>
    Public Sub selectSuggestion(ByVal txt As String)
        Try
            Dim cID As String = ""
            Dim ticker As String = ""
            Dim countryName As String = ""

            ' Get ID of current-selected row in Li

            Dim currCompanyID As Integer

            ' The loop leaves currCompanyID at the ID of the last selected row, or 0 when nothing
            ' is selected; LoadChart later receives it as the previous company.
            For Each row As iGRow In IGrid1.SelectedRows
                currCompanyID = row.Cells("ID").Value
            Next

            Dim currcID As Integer = currCompanyID

            Dim index_com_name As Integer = txt.IndexOf("]")


            cID = txt.Substring(1, index_com_name - 1)

            ' An empty id comes from input like "[]x", where "]" sits at index 1 and Substring(1,
            ' 0) returns "".
            If cID = "" Then
                txtSuggestions.Text = ""
                txtSuggestions.Focus()
                Exit Sub
            End If
            Dim rows() = DB_Manager.CompanyInfoByTicker(cID, "")
            If rows.Length < 1 Then
                MsgBox(cls_TextTranslation.ArabizingFormText("No Data matching this Text", 12), cls_TextTranslation.ArabizingFormText("0", 2), cls_TextTranslation.ArabizingFormText("", 0))
                txtSuggestions.Text = ""
                txtSuggestions.Focus()
                Exit Sub
            ElseIf rows.Length = 1 Then
                ticker = rows(0)("temp_company_id")

            ElseIf rows.Length > 1 Then

                ' Bring dialog to choose better
                Using sltCompDialog As New frm_SelectCompany(cID)


                    ' If the dialog is not confirmed, ticker stays "" and the Integer conversion
                    ' below throws, so the Catch logs it and nothing is loaded.
                    If sltCompDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        Dim lstvItem As ListViewItem = sltCompDialog.SelectedLstvItem
                        ' Sub-item 3 of the chosen row holds the company id, which "ticker" holds from here on.
                        ticker = lstvItem.SubItems(3).Text
                    End If
                End Using
            End If

            ' Implicit String-to-Integer conversion: text that is not numeric throws here and ends
            ' up in ErrorLog.
            Dim currTickerID As Integer = ticker

            ' Unhighlight Grid if was highlighted before
            For Each row As iGRow In IGrid1.SelectedRows
                ' Clearing first leaves the target row, when it exists, as the grid's only
                ' selection.
                row.Selected = False
            Next

            ' Grid rows are keyed by company id. A listed company is selected and loaded through the
            ' grid, and any other company is charted without a highlight.
            If (IGrid1.Rows.KeyExists(ticker)) Then
                IGrid1.Rows(ticker).EnsureVisible()
                IGrid1.Rows(ticker).Selected = True
                LoadSelectedCompany()
            Else
                ' If not in favorite List, load this chart without highlight
                LoadChart("IGrid1_SelectionChanged", True, currcID, currTickerID)
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Missing or blank stored credentials lead to Login. Otherwise the data updater is started
    ''' with OnStartProgressBarTimer as its callback, which arms Timer4.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Try

            Dim username, password As String

            username = RegistryManger.UserName
            password = RegistryManger.UserPassword

            If username Is Nothing OrElse password Is Nothing OrElse Trim(username) = "" OrElse Trim(password) = "" Then
                Login()
            Else
                Dim dfupdater = frm_DataUpdater.Instance(Me, "Updating Data...", False, True, AddressOf OnStartProgressBarTimer)
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Invoke runs OnProcessOpenNewChart on the thread that owns the form and waits for it to
    ''' finish, so callers on other threads can request a chart.
    ''' </summary>
    Public Sub OnOpenNewChart(ByVal ticker As String)
        Try

            Dim del As New DelProcessOpenNewChart(AddressOf OnProcessOpenNewChart)
            Me.Invoke(del, New Object() {ticker})

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The ticker must contain exactly one ".". "2222.SA" splits into "2222" and "SA", while "ABC"
    ''' or "A.B.C" returns without doing anything, as does a lookup that finds no rows.
    ''' </summary>
    Public Sub OnProcessOpenNewChart(ByVal ticker As String)
        Try
            Dim tickerArr() As String = ticker.Split("."c)
            If tickerArr.Length <> 2 Then
                Exit Sub
            End If

            Dim rows() As System.Data.DataRow
            rows = DB_Manager.CompanyInfoByTicker(tickerArr(0), tickerArr(1))


            If rows Is Nothing Then
                Exit Sub
            End If
            If rows.Length < 1 Then
                Exit Sub
            End If


            Dim newChart As frm_Chart = New frm_Chart()


            ' When several rows match, only the first one is charted.
            newChart.CompanyID = rows(0)("temp_company_id")
            newChart.CompanyInterval = ChartControl.cls_Globals.EnumIntervals.OneMinute
            newChart.CompanyPeriod = ChartControl.cls_Globals.EnumPeriods.All
            ' isBooting is True only while the interval and period combos are set to one-minute
            ' and All. FillPeriods runs between the two assignments, so the period list is rebuilt
            ' for the new interval before a period is chosen.
            isBooting = True

            cmboIntervals.ComboBox.SelectedValue = ChartControl.cls_Globals.EnumIntervals.OneMinute
            FillPeriods()

            cmboPeriods.ComboBox.SelectedValue = ChartControl.cls_Globals.EnumPeriods.All
            isBooting = False

            ' The new chart opens as its own document when none is active. Otherwise it joins the
            ' active document's tab group.
            Dim d As TD.SandDock.TabbedDocument = New TD.SandDock.TabbedDocument(Me.ChartDockManager1, newChart, "Chart")
            If (ChartDockManager1.ActiveTabbedDocument Is Nothing) Then
                d.OpenDocument(TD.SandDock.WindowOpenMethod.OnScreenActivate)
            Else
                d.OpenWith(ChartDockManager1.ActiveTabbedDocument)
            End If
            ' After loading, the new chart becomes m_ActiveChartControl, and the drawing toolstrip
            ' points at its chart control. The menu handlers below therefore act on this chart.
            newChart.LoadData()
            m_ActiveChartControl = newChart
            DrawingToolStrip.CurrentActiveChart = m_ActiveChartControl.TickerChartChartControl1
            d.Activate()

            ' DoEvents lets queued window messages run before the process window is raised.
            Application.DoEvents()

            ' A minimized main window is passed to ShowWindowAsync, and any other is brought to
            ' the top. Both paths then ask for the foreground and activate and focus the form.
            Dim hWnd As IntPtr = System.Diagnostics.Process.GetCurrentProcess.MainWindowHandle
            If IsIconic(hWnd) Then 'if iconic 
                ShowWindowAsync(hWnd, 9)
            Else
                BringWindowToTop(hWnd)
            End If
            SetForegroundWindow(hWnd)
            Me.BringToFront()
            Me.Activate()
            Me.Focus()


        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub OnRefreshStatusStrip(ByVal connected As Boolean)
        Try
            If connected Then
                lblConnectionLog.Text = (cls_TextTranslation.ArabizingFormText("Connected", 214))
                SBI_Connection.Image = My.Resources.ConnectionGreen
            Else
                lblConnectionLog.Text = (cls_TextTranslation.ArabizingFormText("Disconnected", 215))
                SBI_Connection.Image = My.Resources.ConnectionRed
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each True call flips showsReceiveIcon, so successive arrivals alternate the images. Starting
    ''' from False, the first call shows network_receive and the next network_transmit. False always
    ''' shows the offline image and leaves the flag alone.
    ''' </summary>
    Private Sub OnRecieveRealTimeData(ByVal action As Boolean)
        Try
            If action = False Then
                ToolStripStatusLabel1.Image = My.Resources.network_offline
            Else
                showsReceiveIcon = Not showsReceiveIcon
                If Not showsReceiveIcon Then
                    ToolStripStatusLabel1.Image = My.Resources.network_transmit
                Else
                    ToolStripStatusLabel1.Image = My.Resources.network_receive
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Timer4 fires after 10000 ms, that is 10 seconds.
    ''' </summary>
    Private Sub OnStartProgressBarTimer()
        Try
            Timer4.Enabled = True
            Timer4.Interval = 10000
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Timer4 acts once: it disables itself on its first tick, so the progress bar and status item
    ''' are hidden only one time per arming.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        Try
            Timer4.Enabled = False
            If ToolStripProgressBar1.Visible Then
                ToolStripProgressBar1.Visible = False
                SBIStatus.Visible = False
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub OnShowDownoladingLiveDataImage(ByVal show As Boolean)
        Try
            If show Then
                SBI_downloading.Visible = True
            Else
                SBI_downloading.Visible = False
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub ImportTechnicalDrawingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportTechnicalDrawingsToolStripMenuItem.Click
        Try
            ' Import, export and both delete commands go to the chart control of
            ' m_ActiveChartControl, the chart last opened or activated.
            m_ActiveChartControl.TickerChartChartControl1.ImportTechnicalDrawings()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub ExportTechnicalDrawingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportTechnicalDrawingsToolStripMenuItem.Click
        Try
            m_ActiveChartControl.TickerChartChartControl1.ExportTechnicalDrawings()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub AllCompaniesDrawingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllCompaniesDrawingsToolStripMenuItem.Click
        Try
            m_ActiveChartControl.TickerChartChartControl1.DeleteAllCompaniesTechnicalDrawings()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub ThisCompanyDrawingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThisCompanyDrawingsToolStripMenuItem.Click
        Try
            m_ActiveChartControl.TickerChartChartControl1.DeleteThisCompanyTechnicalDrawings()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub TSP_MyTechnicalDrawings_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSP_MyTechnicalDrawings.DropDownOpening
        Try
            ' Export is enabled only while the active chart has at least one drawing, and this is
            ' checked each time the menu opens.
            If m_ActiveChartControl.TickerChartChartControl1.TechnicalDrawingsCount < 1 Then
                ExportTechnicalDrawingsToolStripMenuItem.Enabled = False
            Else
                ExportTechnicalDrawingsToolStripMenuItem.Enabled = True
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sums the heights of the Help drop-down items above the given item, adds the sum to p.Y and
    ''' converts the result to client coordinates. With items of height 22 and the target third, the
    ''' offset is 44. An item that is not found gets the total height of all items. Errors are shown
    ''' in two message boxes and Point.Empty is returned.
    ''' </summary>
    Public Function GetHelpMenuItem(ByVal item As ToolStripMenuItem, ByVal p As Point) As Point
        Try
            Dim itemOffset As Integer = 0
            Dim menuoffset As Integer = 0
            For i As Integer = 0 To MenuStrip1.Items.Count - 1
                If MenuStrip1.Items.Item(i).Equals(HelpToolStripMenuItem) Then
                End If
            Next
            For i As Integer = 0 To HelpToolStripMenuItem.DropDownItems.Count - 1
                If HelpToolStripMenuItem.DropDownItems.Item(i).Equals(item) Then
                    Exit For
                Else
                    itemOffset += HelpToolStripMenuItem.DropDownItems.Item(i).Height
                End If
            Next
            Return PointToClient(New Point(p.X, p.Y + itemOffset))
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            System.Windows.Forms.MessageBox.Show(ex.StackTrace)
            Return Point.Empty
        End Try
    End Function

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
    End Sub

    Private Sub ShrinkToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShrinkToolStripButton.Click
        Try

            ' A usage message goes to ServerLogger before the chart layout changes. The Expand
            ' handler below follows the same order.
            cls_Globals.ServerLogger.SendLog(LogMessage.chartcenter_remove_extra_space, "", "")

            m_ActiveChartControl.TickerChartChartControl1.ExpandChart()

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub ExpandToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpandToolStripButton.Click
        Try

            cls_Globals.ServerLogger.SendLog(LogMessage.chartcenter_add_extra_space, "", "")

            m_ActiveChartControl.TickerChartChartControl1.ShrinkChart()

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the Add Indicator drop-down from the most-used names. Each name splits on "_" into
    ''' display text and a Tag, and names with fewer than two parts are skipped. The menu ends with
    ''' a separator and the Other Indicators item.
    ''' </summary>
    Private Sub RefreshMostUsedIndics(ByVal name As String, ByVal count As Integer)
        Try
            indicnames = IndicatorsUsage.GetMostUsedNames(SW_SHOWDEFAULT)

            TSP_AddIndicator.DropDownItems.Clear()
            Dim i As Integer
            For i = 0 To indicnames.Length - 1
                ' Separators go in before positions 2 and 3. With five names the menu reads A, B,
                ' separator, C, separator, D, E.
                If i = 2 OrElse i = 3 Then TSP_AddIndicator.DropDownItems.Add(New ToolStripSeparator)
                Dim parts() As String = indicnames(i).Split("_"c)
                If parts.Length >= 2 Then
                    Dim item As ToolStripItem
                    item = New ToolStripMenuItem
                    item.Text = parts(0)
                    item.Tag = parts(1)
                    item.Image = My.Resources.Indicator
                    item.ImageScaling = ToolStripItemImageScaling.None
                    item.RightToLeft = Windows.Forms.RightToLeft.No
                    ' Each item shares Any_Indic_Click, and the Tag set above is what
                    ' distinguishes them.
                    AddHandler item.Click, AddressOf Any_Indic_Click
                    TSP_AddIndicator.DropDownItems.Add(item)
                    ' A Tag containing "MA" gets the moving-average image, and every other Tag
                    ' keeps the general indicator image.
                    If parts(1).ToString.Contains("MA") OrElse parts(1).ToString.StartsWith("~/TIMA") Then
                        item.Image = My.Resources.MovAvg
                    Else
                        item.Image = My.Resources.Indicator
                    End If
                End If
            Next
            TSP_AddIndicator.DropDownItems.Add(New ToolStripSeparator)
            ' Clear also removed OtherIndicatorsToolStripMenuItem, so it is added back as the last
            ' entry.
            TSP_AddIndicator.DropDownItems.Add(OtherIndicatorsToolStripMenuItem)
            ' Usage data is saved only when none exists yet, so existing counters are not
            ' overwritten here.
            If IndicatorsUsage.IsDataExist = False Then IndicatorsUsage.SaveData()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same menu as RefreshMostUsedIndics, and also applies the Arabic layout and passes
    ''' the shown names to RefineCounters after the menu is built.
    ''' </summary>
    Private Sub MostUsedIndicsLoaded()
        Try
            indicnames = IndicatorsUsage.GetMostUsedNames(SW_SHOWDEFAULT)
            ' For "ar", the button is laid out right-to-left, while its drop-down and items stay
            ' left-to-right.
            If cls_Globals.language = "ar" Then
                TSP_AddIndicator.RightToLeft = Windows.Forms.RightToLeft.Yes
                TSP_AddIndicator.DropDown.RightToLeft = Windows.Forms.RightToLeft.No
            End If

            TSP_AddIndicator.DropDownItems.Clear()
            Dim i As Integer
            For i = 0 To indicnames.Length - 1
                If i = 2 OrElse i = 3 Then TSP_AddIndicator.DropDownItems.Add(New ToolStripSeparator)
                Dim parts() As String = indicnames(i).Split("_"c)
                If parts.Length >= 2 Then
                    Dim item As ToolStripItem
                    item = New ToolStripMenuItem
                    item.Text = parts(0)
                    item.Tag = parts(1)
                    item.Image = My.Resources.Indicator
                    item.ImageScaling = ToolStripItemImageScaling.None
                    item.RightToLeft = Windows.Forms.RightToLeft.No
                    AddHandler item.Click, AddressOf Any_Indic_Click
                    TSP_AddIndicator.DropDownItems.Add(item)
                    If parts(1).ToString.Contains("MA") OrElse parts(1).ToString.StartsWith("~/TIMA") Then
                        item.Image = My.Resources.MovAvg
                    Else
                        item.Image = My.Resources.Indicator
                    End If
                End If
            Next
            TSP_AddIndicator.DropDownItems.Add(New ToolStripSeparator)
            TSP_AddIndicator.DropDownItems.Add(OtherIndicatorsToolStripMenuItem)
            If IndicatorsUsage.IsDataExist = False Then IndicatorsUsage.SaveData()
            IndicatorsUsage.RefineCounters(indicnames)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub WhatsNewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WhatsNewToolStripMenuItem.Click

        Try
            ' Process.Start opens allNewFeaturesPath with the shell's default handler for that
            ' path.
            Process.Start(allNewFeaturesPath)
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Most key presses move focus to the search box, so typing on the form starts a search. Focus
    ''' stays put when the grid has focus. It also stays put for Delete while the chart has focus or
    ''' a label is selected, and for any key while a label drawing is selected.
    ''' </summary>
    Private Sub frm_Main_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If IGrid1.Focused Then
            Exit Sub
        End If
        If DrawingsQuickAccessToolStrip.CurrentActiveChart IsNot Nothing Then
            If DrawingsQuickAccessToolStrip.CurrentActiveChart.Chart.Focused OrElse TypeOf (DrawingsQuickAccessToolStrip.SelectedObject) Is RalreVel.TickerDrawing.LabelObject Then
                If e.KeyCode = Keys.Delete Then
                    Exit Sub
                Else
                    If TypeOf (DrawingsQuickAccessToolStrip.SelectedObject) Is RalreVel.TickerDrawing.LabelObject Then Return
                End If
            End If
        End If
        txtSuggestions.Focus()

    End Sub

    Private Sub frm_Main_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

    End Sub
End Class
