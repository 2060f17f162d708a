''' <summary>
''' The program's jobs on local data, each run from the main window as a user runs it, on the flat
''' database and registry of MideRoTests (the same temp folder and helpers).
''' </summary>
Partial Public Class MideRoTests

    ''' <summary>Two markets; ALF stands in both (an ambiguous ticker); three days of quotes for each company.</summary>
    Private Shared Function StartWithQuotes() As frm_Main
        ' New manager objects go into the globals before anything is imported, because every call
        ' below (ImportMarket, InsertCompany, InsertData, SelectedWatchList) reaches the data
        ' through cls_Globals.DB_Manager and cls_Globals.RegistryManger rather than through
        ' locals.
        cls_Globals.RegistryManger = New cls_Registry
        cls_Globals.DB_Manager = New cls_DatabaseOperation
        ' MarketFolder writes market id 1 with the name "AAA market", the name the market combo
        ' lists and the name the export test gives its folder under /1440.
        cls_Globals.DB_Manager.ImportMarket(MarketFolder("1", "AAA"))
        cls_Globals.DB_Manager.ImportMarket(MarketFolder("2", "BBB"))
        ' Each line is ID|0|symbol|market ID|name|...: 11 and 12 belong to market 1 and 21 and 22
        ' to market 2. ALF is given twice (11 in AAA, 22 in BBB), which is what makes the search
        ' box ask which one is meant.
        cls_Globals.DB_Manager.InsertCompany(Join({"11|0|ALF|1|Alpha|Alpha|5|N|Y", "12|0|BET|1|Beta|Beta|5|N|Y", "21|0|GAM|2|Gamma|Gamma|6|N|Y", "22|0|ALF|2|Alfa|Alfa|6|N|Y"}, vbNewLine))
        ' Twelve quote lines are built: three days for each of the four companies.
        Dim quotes As New List(Of String)
        For Each id As Integer In {11, 12, 21, 22}
            For day As Integer = 1 To 3
                ' Day 1 to 3 gives the dates Today-3, Today-2 and Today-1, and 1000, 2000 or 3000
                ' in the third field. The four prices after the 0 are id+day, id+day+2, id+day-1
                ' and id+day+1. For company 12 on day 3 that is 15, 17, 14 and 16, the row the
                ' data box test expects, and the last prices 14, 15 and 16 are the closes the
                ' chart test reads.
                quotes.Add(String.Format("{0:yyyy-MM-dd}|{1}|{2}|0|{3}|{4}|{5}|{6}|N|0", Date.Today.AddDays(day - 4), id, 1000 * day, id + day, id + day + 2, id + day - 1, id + day + 1))
            Next
        Next
        ' All twelve lines go in one call, joined by CRLF.
        cls_Globals.DB_Manager.InsertData(Join(quotes.ToArray(), vbCrLf))
        ' Selecting market 1 makes the grid open with rows 0 = 11 (ALF) and 1 = 12 (BET), the row
        ' numbers that ClickRow and BuiltChart rely on.
        cls_Globals.RegistryManger.SelectedWatchList = "1"
        Return StartMain()
    End Function

    ''' <summary>The dialogs answered, disposed by Finish (Mono's finalizer fails on a dialog's toolbar images).</summary>
    Private Shared ReadOnly Answered As New List(Of Form)

    ''' <summary>Acts once on the first open window of type T (that matches).</summary>
    Private Shared Function Answer(Of T As Form)(ByVal act As Action(Of T), Optional ByVal match As Func(Of T, Boolean) = Nothing) As Timer
        ' This is a Windows Forms timer, so it ticks only while messages are pumped: by Pump, or
        ' by the modal loop of a dialog the test opened. A dialog shown with ShowDialog is
        ' therefore answered from inside its own loop.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   ' A form counts only once it is visible. Without a match, the
                                   ' first visible form of type T is taken; ChooseFile uses match
                                   ' to pick the file dialog's form out of all forms.
                                   Dim form As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible AndAlso (match Is Nothing OrElse match(f)))
                                   If form Is Nothing Then Return
                                   ' The timer is stopped before act runs. Act may open further
                                   ' modal dialogs that pump messages, and a running timer would
                                   ' then tick again and act a second time on the same form.
                                   timer.Stop()
                                   ' The form is recorded before act runs, so that Finish disposes
                                   ' it even after act has closed it.
                                   Answered.Add(form)
                                   act(form)
                               End Sub
        timer.Start()
        ' The caller's Using disposes the timer, which stops it if no form ever came. A timer
        ' whose Enabled is False has found its form, and the language test checks that.
        Return timer
    End Function

    ''' <summary>Presses the button of that text in each message box shown while it runs; Tag counts the boxes.</summary>
    Private Shared Function Press(ByVal text As String) As Timer
        ' Tag starts at 0 and is raised with late binding, once for each button pressed; tests
        ' compare it with the number of boxes they expect.
        Dim timer As New Timer With {.Interval = 100, .Tag = 0}
        AddHandler timer.Tick, Sub()
                                   ' Boxes are taken by type name, and only when they hold a
                                   ' button with this text. Two Press timers (OK and Yes) can
                                   ' therefore run side by side, each leaving the other's boxes
                                   ' alone. ToArray copies the list first, because each click
                                   ' closes a box and changes OpenForms during the loop.
                                   For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso FindButton(f, text) IsNot Nothing).ToArray()
                                       ' Unlike Answer, this timer keeps running, so every
                                       ' matching box shown during the Using block is pressed and
                                       ' counted.
                                       timer.Tag += 1
                                       FindButton(box, text).PerformClick()
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    ''' <summary>Reads each message box shown while it runs into texts and closes it as the user does (Mono's keeps its text in a field).</summary>
    Private Shared Function ReadMessages(ByVal texts As List(Of String)) As Timer
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToArray()
                                       texts.Add(box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box))
                                       box.Close()
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    ''' <summary>
    ''' Depth-first search through the control tree. It returns the first visible Button whose text,
    ''' with the "&amp;" mnemonic marks taken out, equals text, so "&amp;Yes" matches "Yes".
    ''' </summary>
    Private Shared Function FindButton(ByVal parent As Control, ByVal text As String) As Button
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Visible AndAlso c.Text.Replace("&", "") = text Then Return c
            ' Every child is searched, containers or not; a hit found deeper is returned at once.
            Dim inner As Button = FindButton(c, text)
            If inner IsNot Nothing Then Return inner
        Next
        ' Nothing means no such button anywhere below parent, and Press reads that as "not a box
        ' of mine".
        Return Nothing
    End Function

    ''' <summary>Closes the main window and disposes the dialogs answered.</summary>
    Private Shared Sub Finish(ByVal main As frm_Main)
        ' The main window is closed first, so any dialog it still owns is closed before the
        ' answered forms are disposed.
        CloseMain(main)
        For Each form As Form In Answered
            form.Dispose()
        Next
        ' Answered is Shared, so it is cleared here to keep only this test's dialogs for the next
        ' Finish.
        Answered.Clear()
    End Sub

    ''' <summary>
    ''' Each round runs the message queue and then sleeps 30 ms, so the default ten rounds last at
    ''' least 300 ms. That gives the 100 ms answer timers a few ticks and lets a chart window finish
    ''' loading.
    ''' </summary>
    Private Shared Sub Pump(Optional ByVal times As Integer = 10)
        For i As Integer = 1 To times
            Application.DoEvents()
            Threading.Thread.Sleep(30)
        Next
    End Sub

    ''' <summary>
    ''' Each dock control of ChartDockManager1 is expected to hold a frm_Chart as its first child;
    ''' the cast fails on any other content. The length of the result is the number of chart tabs.
    ''' </summary>
    Private Shared Function Charts(ByVal main As frm_Main) As frm_Chart()
        Return main.ChartDockManager1.GetDockControls().Select(Function(d) DirectCast(d.Controls(0), frm_Chart)).ToArray()
    End Function

    ''' <summary>A private field of a window (what it holds or was handed).</summary>
    Private Shared Function Field(ByVal target As Object, ByVal name As String) As Object
        ' The search climbs the base types because GetField with NonPublic does not return private
        ' fields declared on a base class. A name that no class in the chain declares runs type
        ' down to Nothing and ends in a NullReferenceException.
        Dim type As Type = target.GetType()
        While type.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public) Is Nothing
            type = type.BaseType
        End While
        Return type.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(target)
    End Function

    ''' <summary>Answers the next file dialog as the user does: types the file's name and presses Open or Save.</summary>
    Private Shared Function ChooseFile(ByVal path As String) As Timer
        ' The file dialog is found by the type name of its form. Its "owner" field holds the
        ' dialog object, whose name box and Open/Save button are then driven directly, so no real
        ' file picking is needed.
        Return Answer(Of Form)(Sub(f)
                                   Dim dialog As Object = Field(f, "owner")
                                   DirectCast(Field(dialog, "fileNameComboBox"), ComboBox).Text = path
                                   DirectCast(Field(dialog, "openSaveButton"), Button).PerformClick()
                               End Sub, Function(f) f.GetType().Name = "DialogForm")
    End Function

    ''' <summary>The quotes the chart window read for its company and handed to the chart control.</summary>
    Private Shared Function Closes(ByVal chart As frm_Chart) As Double()
        ' m_Close is returned as the Double() the chart window holds. For company 12 it is {14,
        ' 15, 16}, oldest first.
        Return Field(chart, "m_Close")
    End Function

    ''' <summary>A click on a grid row as the user makes it: the pointer moves over the row and clicks (Ctrl+click: the "open in new tab" item it calls).</summary>
    Private Shared Sub ClickRow(ByVal main As frm_Main, ByVal row As Integer, Optional ByVal ctrl As Boolean = False)
        ' The point sits 2 pixels below the top of the row's display rectangle and 5 pixels from
        ' the left, so it falls inside that row.
        Dim y As Integer = main.IGrid1.GetRowDisplayRectangle(row, False).Y + 2
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        ' OnMouseMove is protected, so it is reached by reflection. The grid thereby sees the
        ' pointer on the row before the click arrives, as it would with a real mouse.
        GetType(Control).GetMethod("OnMouseMove", flags).Invoke(main.IGrid1, {New MouseEventArgs(MouseButtons.None, 0, 5, y, 0)})
        ' The selection is cleared first, so exactly one row is selected; the remove step of the
        ' watch list test depends on this.
        main.IGrid1.ClearSelection()
        main.IGrid1.Rows(row).Selected = True
        ' A Ctrl+click goes through the "open in new tab" menu item instead of a mouse event. A
        ' plain click is sent as a single left click at the same point.
        If ctrl Then main.TSMI_OpenInNewTab.PerformClick() Else GetType(Control).GetMethod("OnMouseClick", flags).Invoke(main.IGrid1, {New MouseEventArgs(MouseButtons.Left, 1, 5, y, 0)})
        ' The messages are pumped so the chart window opened or changed by the click can finish
        ' before the test reads it.
        Pump()
    End Sub

    <Fact>
    Public Sub ChartsOpenFromTheGridInTabsTheSearchBoxAndTheSymbolDialog()
        Using AnswerDialogs()
            Dim main As frm_Main = StartWithQuotes()
            ' Row 1 is BET, company 12. The chart it opens holds the closes 14, 15 and 16 (12 +
            ' day + 1 for days 1 to 3).
            ClickRow(main, 1)
            Dim chart As frm_Chart = main.m_ActiveChartControl
            Assert.Equal(12, chart.CompanyID)
            Assert.Equal({14.0, 15, 16}, Closes(chart))
            Assert.StartsWith("Beta - ", main.ChartDockManager1.GetDockControls().Single(Function(d) d.Controls(0) Is chart).TabText)
            Dim tabs As Integer = Charts(main).Length
            ' Ctrl on row 0 opens ALF (11) in a new tab. The BET window keeps company 12, so the
            ' tab count rises by one.
            ClickRow(main, 0, True)
            Assert.Equal(tabs + 1, Charts(main).Length)
            Assert.NotSame(chart, main.m_ActiveChartControl)
            Assert.Equal(11, main.m_ActiveChartControl.CompanyID)
            Assert.Equal(12, chart.CompanyID)
            ' "BET" is a unique ticker, so Go opens company 12 with no question asked.
            main.txtSuggestions.Text = "BET"
            main.tspGo.PerformClick() : Pump()
            Assert.Equal(12, main.m_ActiveChartControl.CompanyID)
            ' "XYZ" matches no company: exactly one message box is pressed, and the active chart
            ' stays on 12.
            Using message As Timer = Press("OK")
                main.txtSuggestions.Text = "XYZ"
                main.tspGo.PerformClick() : Pump()
                Assert.Equal(1, message.Tag)
            End Using
            Assert.Equal(12, main.m_ActiveChartControl.CompanyID)
            ' Because ALF is ambiguous, Go shows frm_SelectCompany. The item whose third column
            ' reads BBB is selected, and a click on the list takes that selection.
            Using Answer(Of frm_SelectCompany)(Sub(f)
                                                   Dim item As ListViewItem = f.lstvSelectCompany.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(2).Text = "BBB")
                                                   item.Selected = True
                                                   GetType(Control).GetMethod("OnMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.lstvSelectCompany, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                                               End Sub)
                main.txtSuggestions.Text = "ALF"
                main.tspGo.PerformClick() : Pump()
            End Using
            ' BBB's ALF is company 22: closes 23, 24, 25 + 1, that is 24, 25 and 26.
            Assert.Equal(22, main.m_ActiveChartControl.CompanyID)
            Assert.Equal({24.0, 25, 26}, Closes(main.m_ActiveChartControl))
            ' The Symbol item of the first chart window (still 12) opens frm_Search. Market 2 and
            ' "GAM" find company 21, and OK loads it into that same window, with closes 23, 24 and
            ' 25.
            Using Answer(Of frm_Search)(Sub(f)
                                            f.cmboMarket.SelectedValue = "2"
                                            f.txtCompanyName.Text = "GAM"
                                            f.btnSearch.PerformClick()
                                            f.btnOK.PerformClick()
                                        End Sub)
                chart.SymbolToolStripMenuItem.PerformClick() : Pump()
            End Using
            Assert.Equal(21, chart.CompanyID)
            Assert.Equal({23.0, 24, 25}, Closes(chart))
            ' Opening a company in a new tab saves the drawings of the chart it leaves.
            Dim drawn As ChartControl.TickerChartChartControl = BuiltChart(main, 0).TickerChartChartControl1
            ' A line object is added to the control of the chart window on row 0, running from
            ' Today-3 at 12 to Today-1 at 14.
            drawn.ObjectManager.AddObject(New RalreVel.TickerDrawing.LineObject With {.ControlPoints = {New RalreVel.ObjectPoint(Date.Today.AddDays(-3).ToOADate(), 12), New RalreVel.ObjectPoint(Date.Today.AddDays(-1).ToOADate(), 14)}})
            ' The chart that BuiltChart made active is left for a new tab holding BET. Only this
            ' departure is expected to write the drawings to the file at FilePath.
            ClickRow(main, 1, True)
            Assert.True(IO.File.Exists(drawn.ChartTechnicalDrawingManager.FilePath))
            Finish(main)
        End Using
    End Sub

    Private Shared Function GridIDs(ByVal main As frm_Main) As String()
        Return Enumerable.Range(0, main.IGrid1.Rows.Count).Select(Function(i) CStr(main.IGrid1.Rows(i).Cells("ID").Value)).ToArray()
    End Function

    <Fact>
    Public Sub WatchListsAreMadeRenamedFilledEmptiedAndDeleted()
        ' On a database of its own: the lists it leaves would show in the market list of the tests run after it.
        Dim sharedDB As String = UseOwnDatabase()
        ' The three timers run for the whole test: first-start dialogs, OK boxes (counted in
        ' message.Tag), and Yes confirmations (counted in confirm.Tag).
        Using dialogs As Timer = AnswerDialogs(), message As Timer = Press("OK"), confirm As Timer = Press("Yes")
            Dim main As frm_Main = StartWithQuotes()
            Using bulk As Timer = Answer(Of frm_BulkCompanyInsert)(Sub(f)
                                                        ' The bulk dialog must hold exactly one TextBox
                                                        ' (Single throws otherwise). It takes one symbol per
                                                        ' line, and XYZ is a symbol no company has. Setting
                                                        ' DialogResult closes the modal form.
                                                        f.Controls.OfType(Of TextBox).Single().Text = "GAM" & vbCrLf & "XYZ"
                                                        f.DialogResult = DialogResult.OK
                                                    End Sub),
                  list As Timer = Answer(Of frm_WatchList)(Sub(f)
                                               f.txtSuggestion.Text = "BET"
                                               f.TSB_Add.PerformClick()
                                               ' Emptying BET's symbol cell frees its row: GAM takes it and BET is not saved.
                                               f.IGrid1.CurCell = f.IGrid1.Rows(0).Cells("COL_symbol")
                                               f.IGrid1.RequestEditCurCell()
                                               f.IGrid1.EditingControl.Text = ""
                                               f.IGrid1.PerformAction(TenTec.Windows.iGridLib.iGActions.CommitEdit)
                                               ' TSB_AddBulk opens the bulk dialog inside this
                                               ' modal dialog. The bulk timer answers it from that
                                               ' nested loop, because this timer has already
                                               ' stopped.
                                               f.TSB_AddBulk.PerformClick()
                                               ' A name of one space is tried before "Tech". The
                                               ' test counts two OK message boxes over the making
                                               ' of this list.
                                               f.txtWatchlistName.Text = " "
                                               f.btnOk.PerformClick()
                                               f.txtWatchlistName.Text = "Tech"
                                               f.btnOk.PerformClick()
                                           End Sub)
                ' Both answer timers run inside the modal loop of the new-list dialog opened here.
                main.TSB_NewWatchList.PerformClick() : Pump()
            End Using
            Assert.Equal(2, message.Tag)
            Assert.Equal("Tech", main.cmboMarkets.Text)
            ' Only 21 remains: BET's row was emptied, XYZ matched nothing, and GAM came in through
            ' the bulk list.
            Assert.Equal({"21"}, GridIDs(main))
            ' The advanced search picks market 1 and adds all of it (11 and 12) to a list named
            ' Banks.
            Using search As Timer = Answer(Of frm_WatchList_AdvancedSearch)(Sub(f)
                                                              f.cmboMarket.SelectedValue = "1"
                                                              f.btnSearch.PerformClick()
                                                              f.btnAddAll.PerformClick()
                                                              f.btnOK.PerformClick()
                                                          End Sub),
                  list As Timer = Answer(Of frm_WatchList)(Sub(f)
                                               f.TSB_AdvancedSearch.PerformClick()
                                               f.txtWatchlistName.Text = "Banks"
                                               f.btnOk.PerformClick()
                                           End Sub)
                main.TSB_NewWatchList.PerformClick() : Pump()
            End Using
            ' The value is the list's combo value, of the form "WL:" and its id, as the check
            ' against GetAllWatchLists below shows.
            Dim banks As String = main.cmboMarkets.SelectedValue
            Assert.Equal({"11", "12"}, GridIDs(main))
            ' Rename reopens frm_WatchList filled with the current name.
            Using Answer(Of frm_WatchList)(Sub(f)
                                               Assert.Equal("Banks", f.txtWatchlistName.Text)
                                               f.txtWatchlistName.Text = "Big banks"
                                               f.btnOk.PerformClick()
                                           End Sub)
                main.TSB_RenameSelectedWatchList.PerformClick() : Pump()
            End Using
            Using Answer(Of frm_WatchList)(Sub(f)
                                               f.txtSuggestion.Text = "GAM"
                                               f.TSB_Add.PerformClick()
                                               f.btnOk.PerformClick()
                                           End Sub)
                main.TSB_AddCompanyToWatchList.PerformClick() : Pump()
            End Using
            Assert.Equal("Big banks", main.cmboMarkets.Text)
            Assert.Equal({"11", "12", "21"}, GridIDs(main))
            ' Because ClickRow clears the selection, only row 1 (company 12) is selected when
            ' Remove is pressed, and 11 and 21 stay.
            ClickRow(main, 0)
            ClickRow(main, 1)
            main.TSB_RemoveCompanyFromWatchList.PerformClick() : Pump()
            Assert.Equal({"11", "21"}, GridIDs(main))
            ' The list is read back through a new cls_DatabaseOperation, so the check covers what
            ' was stored and not only what the grid shows.
            Assert.Equal({"11", "21"}, New cls_DatabaseOperation().GetAllCompaniesByMarketID(banks).Rows.Cast(Of Data.DataRow).Select(Function(r) CStr(r("CompanyID"))).ToArray())
            ' The delete asks one Yes question, and the combo falls back to the remaining list,
            ' Tech.
            main.TSB_DeleteSelectedWatchList.PerformClick() : Pump()
            Assert.Equal(1, confirm.Tag)
            Assert.Equal("Tech", main.cmboMarkets.Text)
            Dim lists As Data.DataTable = New cls_DatabaseOperation().GetAllWatchLists()
            Assert.Contains("Tech", lists.Rows.Cast(Of Data.DataRow).Select(Function(r) CStr(r("temp_watchlist_name"))))
            ' Stored rows carry the bare id, so "WL:" is put in front to compare them with the
            ' combo value kept in banks.
            Assert.DoesNotContain(banks, lists.Rows.Cast(Of Data.DataRow).Select(Function(r) "WL:" & CStr(r("temp_watchlist_id"))))
            Finish(main)
            ' A new list does not take a saved list's id: with every id but 500 saved, it gets 500.
            Dim taken As Data.DataTable = cls_Globals.DB_Manager.GetAllWatchLists()
            taken.Clear()
            For id As Integer = 0 To 999
                ' Each row holds an id and a name, "L" followed by the id.
                If id <> 500 Then taken.Rows.Add(id.ToString, "L" & id)
            Next
            Using f As New frm_WatchList("NULL")
                Assert.Equal("500", f.CurrentWatchlistID)
            End Using
            ' The thousand rows made up here are removed again before the database path is given
            ' back.
            taken.Clear()
        End Using
        ' The shared database and market 1 are restored for the tests that follow.
        cls_Globals.flatDBPath = sharedDB
        cls_Globals.RegistryManger.SelectedWatchList = "1"
    End Sub

    <Fact>
    Public Sub TheAdvancedSearchRemovesTheSelectedCompaniesOnly()
        If cls_Globals.RegistryManger Is Nothing Then cls_Globals.RegistryManger = New cls_Registry
        If cls_Globals.DB_Manager Is Nothing Then cls_Globals.DB_Manager = New cls_DatabaseOperation
        ' The search starts with an empty selection, and three keyed rows are put straight into
        ' its selected-companies grid.
        Using search As New frm_WatchList_AdvancedSearch With {.SelectedCompanies = {}}
            search.Show()
            Dim rows As TenTec.Windows.iGridLib.iGRowCollection = search.IGridSelectedCompanies.Rows
            For Each id As String In {"11", "12", "21"}
                rows.Add().Key = id
            Next
            search.IGridSelectedCompanies.ClearSelection()
            ' Rows 0 (11) and 2 (21) are selected, so one press of Remove takes both, and OK
            ' leaves {"12"}.
            rows(0).Selected = True
            rows(2).Selected = True
            search.btnRemoveOne.PerformClick()
            search.btnOK.PerformClick()
            Assert.Equal({"12"}, search.SelectedCompanies)
        End Using
    End Sub

    <Fact>
    Public Sub DeletingTheListAfterTheOnlyMarketShowsThatMarket()
        ' This test too gets a database of its own, and the Finally gives the shared path back
        ' even when an assertion fails.
        Dim sharedDB As String = UseOwnDatabase()
        Try
            Using dialogs As Timer = AnswerDialogs(), confirm As Timer = Press("Yes")
                cls_Globals.RegistryManger = New cls_Registry
                cls_Globals.DB_Manager = New cls_DatabaseOperation
                cls_Globals.DB_Manager.ImportMarket(MarketFolder("1", "AAA"))
                cls_Globals.DB_Manager.InsertCompany("11|0|ALF|1|Alpha|Alpha|5|N|Y")
                ' The list is made directly in the database, and its returned id, with "WL:" in
                ' front, becomes the stored selection, so the window opens on "Solo".
                cls_Globals.RegistryManger.SelectedWatchList = "WL:" & cls_Globals.DB_Manager.AddRenameWatchList("WL:7", "Solo")
                Dim main As frm_Main = StartMain()
                Assert.Equal("Solo", main.cmboMarkets.Text)
                ' Deleting the only list leaves market 1 as the only entry; the Yes timer confirms
                ' the delete.
                main.TSB_DeleteSelectedWatchList.PerformClick() : Pump()
                ' The combo is refilled at the market already, so the grid and the stored selection follow it without a change event.
                Assert.Equal({"1", "1"}, {main.cmboMarkets.SelectedValue, cls_Globals.RegistryManger.SelectedWatchList})
                Assert.Equal({"11"}, GridIDs(main))
                Finish(main)
            End Using
        Finally
            cls_Globals.flatDBPath = sharedDB
        End Try
    End Sub

    <Fact>
    Public Sub TheAnnouncementsPanelListsTheMarketsAnnouncementsAndOneOpens()
        Using AnswerDialogs()
            Dim main As frm_Main = StartWithQuotes()
            ' One announcement row: Id, a date at 10:00, market abbreviation, symbol, the title in
            ' Src_CN, and the body text as the element's content.
            Dim row As String = "<row Id=""{0}"" Announcement_ID=""{1:yyyy-MM-dd} 10:00:00"" Market_ABBR=""{2}"" Source=""en"" Symbol=""{3}"" Src_CN=""{4}"">{5}</row>" & vbCrLf
            ' 7001 (ALF) and 7002 (BET) are in AAA, two days ago and yesterday; 7003 is GAM's in
            ' BBB.
            cls_Globals.DB_Manager.InsertMarketAnn(String.Format(row, 7001, Date.Today.AddDays(-2), "AAA", "ALF", "Alpha dividend", "The board approved a dividend.") &
                                                   String.Format(row, 7002, Date.Today.AddDays(-1), "AAA", "BET", "Beta results", "Results on Monday.") &
                                                   String.Format(row, 7003, Date.Today.AddDays(-1), "BBB", "GAM", "Gamma split", "Two for one."))
            ' Row 0 (ALF, market AAA) is selected, and the panel is opened only if it is not
            ' already open.
            ClickRow(main, 0)
            If Not main.dockMarketAnnouncements.IsOpen Then main.MarketAnnouncementsToolStripMenuItem.PerformClick()
            ' Both radio buttons are set, the "last" one last. The grid then holds AAA's two
            ' announcements, newest first, and leaves out BBB's 7003.
            main.rdoMarketAnnShowSelectedCompany.Checked = True
            main.rdoMarketAnnShowLast.Checked = True
            Dim grid As TenTec.Windows.iGridLib.iGrid = main.IGridAnnouncements
            Assert.Equal({"Beta results", "Alpha dividend"}, Enumerable.Range(0, grid.Rows.Count).Select(Function(i) CStr(grid.Rows(i).Cells("col_wave").Value)).ToArray())
            Assert.Equal({"AAA", "AAA"}, Enumerable.Range(0, grid.Rows.Count).Select(Function(i) CStr(grid.Rows(i).Cells("col_prices").Value)).ToArray())
            ' Row 1 is the older "Alpha dividend". The pointer is moved onto it before the double
            ' click, so the double click opens 7001.
            Dim y As Integer = grid.GetRowDisplayRectangle(1, False).Y + 2
            GetType(Control).GetMethod("OnMouseMove", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, {New MouseEventArgs(MouseButtons.None, 0, 5, y, 0)})
            GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, {EventArgs.Empty})
            Pump()
            Dim shown As frm_ShowMarketAnn = frm_ShowMarketAnn.Instance()
            Assert.True(shown.Visible)
            Assert.Equal("7001", shown.AnnID)
            ' Mono's WebBrowser keeps no page without a browser engine: the page was built when nothing was logged on the way.
            Assert.DoesNotContain("LoadAnnouncement", IO.File.ReadAllText(Root & "/ErrorLog.txt"))
            shown.Close()
            Finish(main)
        End Using
    End Sub

    <Fact>
    Public Sub TheDataBoxAndTheChartValuesWindowShowWhatTheyAreHanded()
        Using AnswerDialogs()
            Dim main As frm_Main = StartWithQuotes()
            ClickRow(main, 1)
            Dim chart As frm_Chart = main.m_ActiveChartControl
            ' An item already checked is clicked off first, so the final click always leaves each
            ' window shown.
            For Each item As ToolStripMenuItem In {main.DataBoxToolStripMenuItem, main.ChartValuesToolStripMenuItem}
                If item.Checked Then item.PerformClick()
                item.PerformClick()
            Next
            Assert.True(cls_Globals.DataBoxScreen.Visible AndAlso cls_Globals.ChartValuesScreen.Visible)
            ' The chart's own arrays are loaded in this order: open, high, low, close, volume and
            ' date.
            Dim bars As New RalreVel.DataProvider.CommonDataProvider(Nothing)
            bars.LoadBinary({"m_Open", "m_High", "m_Low", "m_Close", "m_Volume", "m_Date"}.Select(Function(name) DirectCast(Field(chart, name), Double())).ToArray())
            cls_Globals.DataBoxScreen.RefreshDataEditorData("Beta", bars)
            Dim box As TenTec.Windows.iGridLib.iGrid = cls_Globals.DataBoxScreen.IGrid1
            Assert.EndsWith(" Beta", cls_Globals.DataBoxScreen.Text)
            Assert.Equal({"Ticker", "Open", "High"}, Enumerable.Range(0, 3).Select(Function(c) box.Cols(c).Text).ToArray())
            ' The first row is the newest bar (Today-1) with 15, 17, 14, 16 and 3000, so rows run
            ' newest first, and column 4 holds the close.
            Assert.Equal({Date.Today.AddDays(-1).ToString("yyyy-MM-dd"), "15.0000", "17.0000", "14.0000", "16.0000", "3000"}, Enumerable.Range(0, 6).Select(Function(c) CStr(box.Rows(0).Cells(c).Value)).ToArray())
            Assert.Equal({"16.0000", "15.0000", "14.0000"}, Enumerable.Range(0, box.Rows.Count).Select(Function(r) CStr(box.Rows(r).Cells(4).Value)).ToArray())
            ' A bar without a high is left out, and no empty row is kept for it.
            Dim high() As Double = DirectCast(Field(chart, "m_High"), Double()).Clone()
            ' Index 0 is the oldest bar (Today-3, close 14), so that row drops out and the closes
            ' 16 and 15 are left.
            high(0) = Double.NaN
            bars.LoadBinary({DirectCast(Field(chart, "m_Open"), Double()), high})
            cls_Globals.DataBoxScreen.RefreshDataEditorData("Beta", bars)
            Assert.Equal({"16.0000", "15.0000"}, Enumerable.Range(0, box.Rows.Count).Select(Function(r) CStr(box.Rows(r).Cells(4).Value)).ToArray())
            ' The values arrive as "Name=Value" pairs separated by ";". The window keeps each pair
            ' with its name upper-cased, and keeps the company name apart.
            chart.OnMouseMoveChartValues("ALF", "Date=2026-01-02;Open=12;High=14")
            Dim values As String()() = Field(cls_Globals.ChartValuesScreen, "m_LabelValueRows")
            Assert.Equal({"DATE=2026-01-02", "OPEN=12", "HIGH=14"}, values.Select(Function(v) String.Join("=", v)).ToArray())
            Assert.Equal("ALF", Field(cls_Globals.ChartValuesScreen, "m_CompanyName"))
            Finish(main)
        End Using
    End Sub

    <Fact>
    Public Sub ChartTemplatesAreSavedOpenedAndListedAsRecent()
        Using AnswerDialogs()
            Dim main As frm_Main = StartWithQuotes()
            ClickRow(main, 0)
            Dim control As ChartControl.TickerChartChartControl = main.m_ActiveChartControl.TickerChartChartControl1
            ' BuildControl is private, so it is invoked by reflection to build the chart control
            ' before a template is saved from it.
            control.GetType().GetMethod("BuildControl", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, Nothing)
            Dim first As String = IO.Path.Combine(Root, "first.ttc"), second As String = IO.Path.Combine(Root, "second.ttc")
            Using ChooseFile(first)
                main.SaveChartTemplateAsToolStripMenuItem.PerformClick() : Pump()
            End Using
            Assert.True(IO.File.Exists(first))
            ' The second template is a copy of the first, so opening it puts second.ttc at the top
            ' of the recent list and moves first.ttc to place two.
            IO.File.Copy(first, second)
            Using ChooseFile(second)
                main.OpenChartTemplateToolStripMenuItem.PerformClick() : Pump()
            End Using
            ' The dropdown is shown because a ToolStripItem reports Visible as False while its
            ' parent menu is closed.
            main.ChartTemplateToolStripMenuItem.ShowDropDown()
            Assert.Equal({"second.ttc", "first.ttc"}, {main.TSMI_ChartTemplateLastLoaded1.Text, main.TSMI_ChartTemplateLastLoaded2.Text})
            Assert.False(main.TSMI_ChartTemplateLastLoaded3.Visible)
            ' Loading recent item 2 makes first.ttc the current template. After the file is
            ' deleted, Save with no dialog writes it back to that path.
            main.TSMI_ChartTemplateLastLoaded2.PerformClick()
            IO.File.Delete(first)
            main.SaveChartTemplateToolStripMenuItem.PerformClick()
            Assert.True(IO.File.Exists(first))
            Finish(main)
        End Using
    End Sub

    ''' <summary>Pumps the window messages until the condition holds (at most a minute).</summary>
    Private Shared Sub WaitUntil(ByVal done As Func(Of Boolean))
        ' The wait ends silently after a minute; any assertion after it then fails on the data
        ' that was not written.
        Dim limit As Date = Now.AddMinutes(1)
        ' Each round pumps messages once with a 30 ms sleep, so the background update can report
        ' back on the window's thread.
        While Not done() AndAlso Now < limit
            Pump(1)
        End While
    End Sub

    <Fact>
    Public Sub MetaStockUpdateExportsTheQuotesOfTheMarketsWithAnOutputFolder()
        Using AnswerDialogs()
            Dim main As frm_Main = StartWithQuotes()
            Dim output As String = IO.Path.Combine(Root, "MetaStock")
            ' Only AAA has a folder under /1440, so only market 1's companies are written, and no
            ' BBB folder is made.
            IO.Directory.CreateDirectory(output & "/1440/AAA market")
            cls_Globals.RegistryManger.MetaStockOutputDirectory = output
            cls_Globals.RegistryManger.UpdateMetaStockDailyData = True
            cls_Globals.RegistryManger.MetaStockUpdateDefaultValue = "ALL"
            ' The code behind the stored-credentials gate of Data > Update MetaStock data.
            Dim updater As frm_DataUpdater = frm_DataUpdater.Instance(main, "Update Metastock Data")
            WaitUntil(Function() Not CBool(Field(updater, "m_Running")))
            ' day(n) turns Today+n into a yyyyMMdd number, the form the library's record dates are
            ' compared in.
            Dim day As Func(Of Integer, Integer) = Function(n) CInt(Date.Today.AddDays(n).ToString("yyyyMMdd"))
            Dim alpha As MiveDex.Metafile = New MiveDex.Portfolio(output & "/1440/AAA market").Security("ALF")
            ' ALF of AAA is company 11, with three records from Today-3 to Today-1.
            Assert.Equal({day(-3), day(-1), 3}, {alpha.FirstRecordDate, alpha.LastRecordDate, alpha.FileRecordsCount})
            Assert.True(New MiveDex.Portfolio(output & "/1440/AAA market").Exists("BET"))
            Assert.False(IO.Directory.Exists(output & "/1440/BBB market"))
            updater.Close()
            ' A bar for today is added to company 11 only. The second run is expected to grow
            ' ALF's file to four records that end today.
            cls_Globals.DB_Manager.InsertData(String.Format("{0:yyyy-MM-dd}|11|4000|0|15|17|14|16|N|0", Date.Today))
            updater = frm_DataUpdater.Instance(main, "Update Metastock Data")
            WaitUntil(Function() Not CBool(Field(updater, "m_Running")))
            alpha = New MiveDex.Portfolio(output & "/1440/AAA market").Security("ALF")
            Assert.Equal({day(-3), day(0), 4}, {alpha.FirstRecordDate, alpha.LastRecordDate, alpha.FileRecordsCount})
            updater.Close()
            ' Market BBB's ALF (company 22) gets its own file, and AAA's ALF keeps its quotes.
            IO.Directory.CreateDirectory(output & "/1440/BBB market")
            updater = frm_DataUpdater.Instance(main, "Update Metastock Data")
            WaitUntil(Function() Not CBool(Field(updater, "m_Running")))
            Dim alfa As MiveDex.Metafile = New MiveDex.Portfolio(output & "/1440/BBB market").Security("ALF")
            Assert.Equal({day(-3), day(-1), 3}, {alfa.FirstRecordDate, alfa.LastRecordDate, alfa.FileRecordsCount})
            alpha = New MiveDex.Portfolio(output & "/1440/AAA market").Security("ALF")
            Assert.Equal({day(-3), day(0), 4}, {alpha.FirstRecordDate, alpha.LastRecordDate, alpha.FileRecordsCount})
            updater.Close()
            Finish(main)
        End Using
    End Sub

    <Fact>
    Public Sub MetaStockUpdateOfFifteenMinuteDataMergesALiveMinuteIntoTheLastBars()
        ' Yesterday's 10:15 and 10:30 bars of DEL (market CCC), 100 each; the 15-minute switch alone.
        Dim day As Date = Date.Today.AddDays(-1)
        Using AnswerDialogs()
            ' 615 and 630 minutes after midnight are 10:15 and 10:30 of yesterday.
            Dim main As frm_Main = StartWithIntervals({}, {QuoteLine(day.AddMinutes(615).ToString("yyyy-MM-dd HH:mm:ss"), 100, 50, 60, 40, 51), QuoteLine(day.AddMinutes(630).ToString("yyyy-MM-dd HH:mm:ss"), 100, 51, 61, 41, 52)}, {})
            Try
                Dim output As String = IO.Path.Combine(Root, "MetaStock15")
                IO.Directory.CreateDirectory(output)
                cls_Globals.RegistryManger.MetaStockOutputDirectory = output
                cls_Globals.RegistryManger.UpdateMetaStock15minData = True
                ' The first run writes the two bars before any live minute comes in.
                Dim updater As frm_DataUpdater = frm_DataUpdater.Instance(main, "Update Metastock Data")
                WaitUntil(Function() Not CBool(Field(updater, "m_Running")))
                updater.Close()
                ' The live minute of 10:29, as the feed's consumer hands it on, joins the 10:30 bars.
                GetType(cls_TickerChart_MetaStock).GetMethod("UpdateFullMinute", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(cls_Globals.MetaStockManager, {"DEL.CCC", day.AddMinutes(629).ToOADate().ToString(), "52.5", "53", "52", "52.5", "7", "0"})
                ' Open and volume of each file's last record (MetaStock's floats: exponent byte last, bias 2 above IEEE's).
                Dim mbf As Func(Of Byte(), Integer, Single) = Function(b, i) BitConverter.ToSingle({b(i), b(i + 1), CByte((b(i + 2) And &H7F) Or (((b(i + 3) - 2) And 1) << 7)), CByte((b(i + 2) And &H80) Or ((b(i + 3) - 2) >> 1))}, 0)
                Dim last As Func(Of String, Single()) = Function(folder)
                                                            ' The file path the library keeps is read from its
                                                            ' "File" field, with backslashes turned into slashes
                                                            ' so it opens on this file system.
                                                            Dim b() As Byte = IO.File.ReadAllBytes(CStr(Field(New MiveDex.Portfolio(output & folder).Security("DEL"), "File")).Replace("\", "/"))
                                                            ' Open and volume are read at 24 and 8 bytes from
                                                            ' the end of the file, that is from its last record.
                                                            Return {mbf(b, b.Length - 24), mbf(b, b.Length - 8)}
                                                        End Function
                ' In /900 the last record is the 10:30 bar, with open 51 and volume 100 + 7 = 107.
                ' In /1800 the single record holds both bars, with open 50 and volume 200 + 7 =
                ' 207.
                Assert.Equal({51.0!, 107.0!, 50.0!, 207.0!}, last("/900/CCC market").Concat(last("/1800/CCC market")))
            Finally
                ' The Finally turns the 15-minute switch off again, so later updates do not write
                ' it.
                cls_Globals.RegistryManger.UpdateMetaStock15minData = False
                FinishIntervals(main)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub TheSettingsDialogReadsAndWritesItsValuesInTheRegistry()
        ' The values written here are expected to appear in the dialog: the proxy name as it is,
        ' and the market choice as "1".
        Dim registry As New cls_Registry With {.ProxyServerName = "proxy.one", .MetaStockUpdateDefaultValue = "="}
        Using dialogs As Timer = AnswerDialogs(), message As Timer = Press("OK")
            Dim main As frm_Main = StartWithQuotes()
            Dim shown As New List(Of String)
            Using Answer(Of frm_settings)(Sub(f)
                                              shown.AddRange({f.txtbox_ServerName.Text, CStr(f.cmbMetaMarkets.SelectedValue)})
                                              ' The first OK is pressed with daily data off. The
                                              ' test expects one OK box over the whole act and the
                                              ' dialog still open for the changes that follow.
                                              f.chk_UseDailyDataWithMetaStock.Checked = False
                                              f.btn_OK.PerformClick()
                                              f.chk_UseIntraday15minDataWithMetaStock.Checked = True
                                              f.chkbox_IuseAutoUpdate.Checked = True
                                              f.nud_interval.Value = 25
                                              f.txtbox_MetaStockOutputDirectory.Text = "/data/ms"
                                              f.cmbMetaMarkets.SelectedValue = "2"
                                              f.chkbox_IuseProxyServer.Checked = True
                                              f.txtbox_ServerName.Text = "proxy.two"
                                              f.txtbox_ServerPort.Text = "8080"
                                              f.rdbValue.Checked = True
                                              f.btn_OK.PerformClick()
                                          End Sub)
                main.TSMI_Settings.PerformClick() : Pump()
            End Using
            Assert.Equal({"proxy.one", "1"}, shown)
            Assert.Equal(1, message.Tag)
            ' The ten stored values are compared as strings, so booleans read "True" and "False".
            Assert.Equal({"True", "25", "False", "True", "/data/ms", "2", "True", "proxy.two", "8080", "True"},
                         {registry.IUseAutomaticUpdate, registry.AutomaticUpdateInterval, registry.UpdateMetaStockDailyData, registry.UpdateMetaStock15minData, registry.MetaStockOutputDirectory,
                          registry.MetaStockUpdateDefaultValue, registry.IUseProxyServer, registry.ProxyServerName, registry.ProxyServerPort, registry.UseValueOfSharesInCalculatingVolume}.Select(Function(v) CStr(v)).ToArray())
            ' The interval is in minutes and the timer counts milliseconds: 25 × 60000 =
            ' 1,500,000.
            Assert.Equal(25 * 60000, main.Timer3.Interval)
            Using Answer(Of frm_settings)(Sub(f)
                                              ' A second opening must show the values saved the
                                              ' first time; Cancel leaves them as they are.
                                              shown.AddRange({CStr(f.nud_interval.Value), f.txtbox_MetaStockOutputDirectory.Text, CStr(f.cmbMetaMarkets.SelectedValue), CStr(f.chk_UseIntraday15minDataWithMetaStock.Checked)})
                                              f.btn_Cancel.PerformClick()
                                          End Sub)
                main.TSMI_Settings.PerformClick() : Pump()
            End Using
            ' The first two entries are from the first opening, so they are skipped.
            Assert.Equal({"25", "/data/ms", "2", "True"}, shown.Skip(2))
            ' The automatic update and the proxy are switched off again so the settings tests
            ' leave no side effects behind.
            registry.IUseAutomaticUpdate = False
            registry.IUseProxyServer = False
            Finish(main)
        End Using
    End Sub

    <Fact>
    Public Sub LanguageChoiceWhatsNewAboutAndTheLanguageSwitch()
        ' A main window that other forms made through the default instance is closed first, so the start below is a first start.
        Using AnswerDialogs()
            Finish(StartMain())
        End Using
        ' Listening on port 0 makes the system hand out a free port; it is read back and released
        ' for the HttpListener.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = DirectCast(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Dim pages As Integer = 0, listener As New Net.HttpListener, whatsNewUrl As String = cls_Globals.checkForWhatsNewUrl
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        ' The task serves exactly one request, so pages ends at 1 only if the what's-new page was
        ' fetched on the first start and never again.
        Threading.Tasks.Task.Run(Sub()
                                     Dim context As Net.HttpListenerContext = listener.GetContext()
                                     pages += 1
                                     Dim page() As Byte = Text.Encoding.UTF8.GetBytes("<html><img src=""new.png""></html>")
                                     context.Response.OutputStream.Write(page, 0, page.Length)
                                     context.Response.Close()
                                 End Sub)
        ' The what's-new address is pointed at the local listener, and the Finally restores it.
        cls_Globals.checkForWhatsNewUrl = "http://127.0.0.1:" & port & "/whatsnew"
        ' Empty values make this start behave as a first start: it asks for a language and shows
        ' what's new.
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings", "TickerChartLanguage", "")
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings", "DontShowWhatsNewVersionNumber", "")
        Try
            Dim main As frm_Main, version As String = "", aboutVersion As String = ""
            Using language As Timer = Answer(Of frm_DefaultLanguage)(Sub(f)
                                                                        ' Index 1 is the choice that the assertions below
                                                                        ' read as "ar" and ARABIC.
                                                                        f.cmboLanguage.SelectedIndex = 1
                                                                        f.btnOK.PerformClick()
                                                                    End Sub),
                  login As Timer = Answer(Of frm_Login)(Sub(f) f.btnCancel.PerformClick()),
                  whatsNew As Timer = Answer(Of frm_WhatsNew)(Sub(f) f.btnDontShow.PerformClick())
                main = StartWithQuotes()
                ' A disabled timer shows that the what's-new dialog came up and was answered.
                Assert.False(whatsNew.Enabled)
            End Using
            version = cls_Globals.DB_Manager.GetTickerChartTrendVersion()
            ' "Don't show" stored the database's version as the one not to show again.
            Assert.Equal({"ar", "ar", "ARABIC", version}, {cls_Globals.RegistryManger.TickerChartLanguage, cls_Globals.language, ChartControl.cls_Globals.language, cls_Globals.RegistryManger.DontShowWhatsNewVersionNumber})
            Assert.Equal(RightToLeft.Yes, main.RightToLeft)
            Using Answer(Of frm_AboutTickerChart)(Sub(f)
                                                      aboutVersion = f.lblVersion.Text
                                                      f.btnOK.PerformClick()
                                                  End Sub)
                main.AboutTickerChartToolStripMenuItem.PerformClick() : Pump()
            End Using
            Assert.EndsWith(": " & version, aboutVersion)
            Using message As Timer = Press("OK")
                ' The switch shows one message, but the running program stays in Arabic. The new
                ' language takes effect only at the next start, which comes up in English.
                main.SwitchLanguageToArabicToolStripMenuItem.PerformClick() : Pump()
                Assert.Equal(1, message.Tag)
            End Using
            Assert.Equal("ar", cls_Globals.language)
            Finish(main)
            Using AnswerDialogs()
                main = StartMain()
                Assert.Equal({"en", "ENGLISH"}, {cls_Globals.language, ChartControl.cls_Globals.language})
                Assert.Equal(RightToLeft.No, main.RightToLeft)
                Finish(main)
            End Using
            Assert.Equal(1, pages)
        Finally
            cls_Globals.checkForWhatsNewUrl = whatsNewUrl
            listener.Stop()
            cls_Globals.RegistryManger.TickerChartLanguage = "en"
        End Try
    End Sub

    ''' <summary>The active chart window with its chart control built behind the password check (by reflection, as tests may), showing the company of that row.</summary>
    Private Shared Function BuiltChart(ByVal main As frm_Main, ByVal row As Integer) As frm_Chart
        ' The other row is clicked first (row 0 takes row 1, and the reverse), and that window's
        ' control is built. The click on the wanted row then loads its company into the control
        ' already built.
        ClickRow(main, 1 - row)
        Dim control As ChartControl.TickerChartChartControl = main.m_ActiveChartControl.TickerChartChartControl1
        control.GetType().GetMethod("BuildControl", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, Nothing)
        ClickRow(main, row)
        Return main.m_ActiveChartControl
    End Function

    <Fact>
    Public Sub TheToolbarsReachTheChartWindowsCalls()
        Using AnswerDialogs()
            Dim main As frm_Main = StartWithQuotes()
            Dim chart As frm_Chart = BuiltChart(main, 1)
            Dim control As ChartControl.TickerChartChartControl = chart.TickerChartChartControl1
            Dim engine As RalreVel.FormulaChart = control.Chart.Chart
            ' Interval and period as the user picks them (Mono's combo keeps the enum values as integers).
            main.cmboIntervals.SelectedIndex = 1 : Pump()
            main.cmboPeriods.SelectedIndex = 2 : Pump()
            Dim period As ChartControl.cls_Globals.EnumPeriods = CType(main.cmboPeriods.ComboBox.SelectedValue, ChartControl.cls_Globals.EnumPeriods)
            Assert.Equal({"Weekly", period.ToString()}, {chart.CompanyInterval.ToString(), chart.CompanyPeriod.ToString()})
            Assert.Equal({"Weekly", period.ToString()}, {Field(control, "m_CompanyInterval").ToString(), Field(control, "m_CompanyPeriod").ToString()})
            main.cmboIntervals.SelectedIndex = 0 : Pump()
            main.LineToolStripMenuItem.PerformClick()
            Assert.Equal(RalreVel.StockRenderType.CloseLine, control.ChartProperties.Chart_PriceStyle_Type)
            Assert.True(main.LineToolStripMenuItem.Checked AndAlso Not main.CandlestickToolStripMenuItem.Checked)
            ' These are counted beforehand: RSI is expected to add one area and the simple MA one
            ' package to the main area.
            Dim areas As Integer = engine.Areas.Count, packages As Integer = engine.MainArea.Packages.Count
            main.RSIRelativeStringthIndexToolStripMenuItem.PerformClick()
            main.PeriodsSimpleMAToolStripMenuItem.PerformClick()
            Assert.Equal({areas + 1, packages + 1}, {engine.Areas.Count, engine.MainArea.Packages.Count})
            ' The adjust switch is a toggle, so its value is read first and the test expects the
            ' opposite.
            Dim adjusted As Boolean = control.AdjustedData
            main.TSP_Volume.PerformClick()
            main.CompareWithSectorIndexToolStripMenuItem.PerformClick()
            main.TSB_AdjustData.PerformClick() : Pump()
            Assert.Equal({True, True, Not adjusted}, {control.ShowOverlayVolume, control.CompareWithSectorIndex, control.AdjustedData})
            ' Shrink sets ExtendRatio to 1 and Expand sets it back to 0.
            main.ShrinkToolStripButton.PerformClick()
            Assert.Equal(1.0F, control.ExtendRatio)
            main.ExpandToolStripButton.PerformClick()
            Assert.Equal(0.0F, control.ExtendRatio)
            ' Drawings exported, removed and imported again.
            control.ObjectManager.AddObject(New RalreVel.TickerDrawing.LineObject With {.ControlPoints = {New RalreVel.ObjectPoint(Date.Today.AddDays(-3).ToOADate(), 14), New RalreVel.ObjectPoint(Date.Today.AddDays(-1).ToOADate(), 16)}})
            Dim file As String = IO.Path.Combine(Root, "drawings.tcd")
            Using ChooseFile(file)
                main.ExportTechnicalDrawingsToolStripMenuItem.PerformClick() : Pump()
            End Using
            ' Removing this company's drawings leaves 0, and importing the exported file brings
            ' back exactly 1.
            main.ThisCompanyDrawingsToolStripMenuItem.PerformClick()
            Assert.Equal(0, control.TechnicalDrawingsCount())
            Using ChooseFile(file)
                main.ImportTechnicalDrawingsToolStripMenuItem.PerformClick() : Pump()
            End Using
            Assert.Equal(1, control.TechnicalDrawingsCount())
            Finish(main)
        End Using
    End Sub

    <Fact>
    Public Sub TheFileMenuSavesTheChartAsAPictureAndPreviewsItsPrint()
        Using AnswerDialogs()
            Dim main As frm_Main = StartWithQuotes()
            Dim chart As frm_Chart = BuiltChart(main, 0)
            ' The File menu is opened as a user would open it before both items are checked for
            ' Enabled.
            main.FileToolStripMenuItem.ShowDropDown()
            Assert.True(main.SaveChartAsPictureToolStripMenuItem.Enabled AndAlso main.PrintPreviewToolStripMenuItem.Enabled)
            main.FileToolStripMenuItem.HideDropDown()
            Dim file As String = IO.Path.Combine(Root, "chart.png")
            Using ChooseFile(file)
                main.SaveChartAsPictureToolStripMenuItem.PerformClick() : Pump()
            End Using
            Using picture As New Drawing.Bitmap(file)
                ' The saved picture must be as wide as the chart it was taken from.
                Assert.Equal(chart.TickerChartChartControl1.Chart.Width, picture.Width)
            End Using
            ' The preview opens (closed with the message box Mono shows without a printer) once it is shown modal.
            Dim previewed As Boolean
            ' The handler acts only once a visible, modal PrintPreviewDialog exists. It then
            ' closes every modal form, the preview and any message box on top of it.
            Dim idle As EventHandler = Sub(o, e)
                                           If Not Application.OpenForms.OfType(Of PrintPreviewDialog)().Any(Function(f) f.Visible AndAlso f.Modal) Then Return
                                           previewed = True
                                           For Each open As Form In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.Modal).ToArray()
                                               open.Close()
                                           Next
                                       End Sub
            ' PerformClick returns only after the modal preview has closed, so the handler is
            ' attached just around it.
            AddHandler Application.Idle, idle
            main.PrintPreviewToolStripMenuItem.PerformClick()
            RemoveHandler Application.Idle, idle
            Assert.True(previewed)
            Finish(main)
        End Using
    End Sub

    <Fact>
    Public Sub TheCustomMessageBoxShowsItsButtonsAndReturnsThePressedOne()
        If cls_Globals.RegistryManger Is Nothing Then cls_Globals.RegistryManger = New cls_Registry
        Dim shown As New List(Of String)
        ' Each call starts an Answer timer that records the title and the names of the visible
        ' buttons, then presses the chosen one.
        Dim press = Function(button As Func(Of frmCustomMsgBox, Button)) Answer(Of frmCustomMsgBox)(Sub(f)
                                                                              shown.Add(f.Text & ":" & String.Join(",", {f.btnOK, f.btnYes, f.btnNo, f.btnCancel}.Where(Function(b) b.Visible).Select(Function(b) b.Name)))
                                                                              button(f).PerformClick()
                                                                          End Sub)
        ' "yn" is expected to show Yes, No and Cancel, and "o" only OK. ShowDialog returns the
        ' result of the button pressed.
        Using question As New frmCustomMsgBox("Delete", "Delete <b>Tech</b>?", MsgBoxStyle.Question, "yn"), note As New frmCustomMsgBox("Saved", "Saved.", MsgBoxStyle.Information, "o")
            Using press(Function(f) f.btnNo)
                Assert.Equal(DialogResult.No, question.ShowDialog())
            End Using
            Using press(Function(f) f.btnOK)
                Assert.Equal(DialogResult.OK, note.ShowDialog())
            End Using
            ' The Question style is expected to set a picture.
            Assert.NotNull(question.picMsgBoxStyle.Image)
        End Using
        Assert.Equal({"Delete:btnYes,btnNo,btnCancel", "Saved:btnOK"}, shown)
    End Sub

End Class
