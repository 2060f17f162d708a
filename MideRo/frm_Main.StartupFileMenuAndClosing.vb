' Runs the main window's startup, the File menu, live chart reloads, pushed real-time quotes and
' shutdown. Load calls InitMain, which restores window geometry from the registry manager, fills
' the interval, period, indicator and market lists, selects a watch list, loads the page and
' recent chart templates, closes the splash screen, and then either asks for a login or syncs the
' toolbar with the active chart. Push messages are split, parsed into a dictionary and passed to
' each open chart whose company and interval kind match. Closing saves drawings, grid layouts, the
' page and registry settings, releases the mutex held in myRunningApplication and ends the
' process.
Imports System.Threading
Imports System.Data.SqlClient
Imports RalreVel
Imports RalreVel.TickerDrawing
Imports System.Runtime.InteropServices
Imports RalreVel.cls_Enums
Imports ChartControl
Imports RalreVel.TickerForm
Imports System.Management
Imports MetaLib
Imports System.Drawing.Printing
Imports TD.SandDock

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    Private Sub frm_Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Load runs once, as on .NET: Mono raises it again when InitMain makes the window visible.
        RemoveHandler Me.Load, AddressOf frm_Main_Load
        Try
            ' A logger that is already set is kept.
            If cls_Globals.ServerLogger Is Nothing Then
                cls_Globals.ServerLogger = ServerLogger.Instance
            End If

            InitMain()

            ' Runs after InitMain, so the main window is already shown when the dialog opens. An
            ' exception in either call is logged and the form stays open.
            ShowWhatsNewGif()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub


#Region "What's new?"
    Private Sub ShowWhatsNewGif()
        Try


            Dim m_appVersion = cls_Globals.DB_Manager.GetTickerChartTrendVersion()
            ' If this version matches the one the user chose to skip, no page is downloaded.
            If m_appVersion = cls_Globals.RegistryManger.DontShowWhatsNewVersionNumber Then
                Exit Sub
            End If

            Dim m_clsDownload As New cls_Download
            ' The content is lowercased, so the "<img" test ignores case. A failed download throws
            ' into the catch below and no dialog is shown.
            Dim urlContent = m_clsDownload.GetPageContent(String.Format(cls_Globals.checkForWhatsNewUrl, ChartControl.cls_Enums.OperatingSystem.Android.GetDescription, m_appVersion)).ToLower
            If Not urlContent.Contains("<img") Then
                Exit Sub
            End If

            Dim m_frm_WhatsNew As New frm_WhatsNew
            ' Modal, so Load does not finish until the dialog is closed.
            m_frm_WhatsNew.ShowDialog()

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "Reload live Chart (Every ?? Min or When the How Much Recent Has changed ...)"

    Public Sub OnReloadLiveChart()
        Try
            ' TryEnter has no timeout. If a reload is already running, this call returns at once
            ' and does nothing rather than waiting, and the lock is released in Finally only when
            ' it was taken.
            If System.Threading.Monitor.TryEnter(reloadLiveChartObject) Then
                Try
                    For Each m_dockPanel As TabbedDocument In ChartDockManager1.GetDockControls()
                        ' Each tabbed document's first control is cast to frm_Chart. The chart's
                        ' company row gives the market id, which is turned into an abbreviation
                        ' for the licence check.
                        Dim m_dr As DataRow = cls_Globals.DB_Manager.CompanyInfoByID(CStr(DirectCast(m_dockPanel.Controls(0), frm_Chart).CompanyID))
                        'check if licence is authorized for this market
                        If Not cls_Globals.LiveClient.IsAuthorizedMarket(cls_Globals.DB_Manager.MarketAbrv(m_dr("temp_market_id"))) Then
                            ' Charts in markets the licence does not cover are skipped. An
                            ' exception from any chart ends the loop, so the charts after it are
                            ' not reloaded on this pass.
                            Continue For
                        End If
                        DirectCast(m_dockPanel.Controls(0), frm_Chart).LoadData()
                    Next
                Catch ex As Exception
                    ErrorLog(ex)
                Finally
                    System.Threading.Monitor.Exit(reloadLiveChartObject)
                End Try
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

#End Region

#Region "Initialization"
    Private Sub InitMain()
        Try

            RalreVel.PluginManager.SetAssembly(cls_Globals.pathTickerChart & "\TickerChartPlugin.dll")

            ' A stored height of -100 means the window opens maximized. Otherwise the saved size
            ' and position are applied.
            If CInt(cls_Globals.RegistryManger.MainHeight) = -100 Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal

                Me.Height = CInt(cls_Globals.RegistryManger.MainHeight)
                Me.Width = CInt(cls_Globals.RegistryManger.MainWidth)
                Me.Top = CInt(cls_Globals.RegistryManger.MainTop)
                Me.Left = CInt(cls_Globals.RegistryManger.MainLeft)

            End If

            ' The lists are filled before cmboMarkets.SelectedValue is set below, because
            ' selecting by value needs the combo's items.
            FillIntervals()

            FillPeriods()

            FillOtherIndicators()

            FillMarketsAndWatchLists()

            ' With no saved watch list, the first market id is used and saved.
            If cls_Globals.RegistryManger.SelectedWatchList = "" Then
                cls_Globals.RegistryManger.SelectedWatchList = cls_Globals.DB_Manager.GetFirstMarketID
            End If

            cmboMarkets.SelectedValue = cls_Globals.RegistryManger.SelectedWatchList
            ' If the saved id selects nothing in the combo, the code falls back to the first
            ' market id and saves that instead.
            If cmboMarkets.SelectedValue Is Nothing Then
                cls_Globals.RegistryManger.SelectedWatchList = cls_Globals.DB_Manager.GetFirstMarketID
                cmboMarkets.SelectedValue = cls_Globals.RegistryManger.SelectedWatchList
            End If

            FillCompaniesGrid(cls_Globals.RegistryManger.SelectedWatchList)

            Timer3.Enabled = cls_Globals.RegistryManger.IUseAutomaticUpdate
            ' The setting is in minutes. For example, "5" gives 5 * 60 * 1000 = 300000 ms. A
            ' non-numeric value throws, and the rest of InitMain is skipped, including closing the
            ' splash screen.
            Timer3.Interval = Integer.Parse(cls_Globals.RegistryManger.AutomaticUpdateInterval) * 60 * 1000

            isBooting = False

            LoadPage()

            'MarketAnn (ShowLastDays, ShowCurrCompany)
            txtMarketAnnLastDays.Text = CInt(cls_Globals.RegistryManger.MarketAnnLastDays)
            ' Any other stored value leaves both radio buttons as they were.
            Select Case cls_Globals.RegistryManger.MarketAnnSelectedOptions
                Case "Last"
                    rdoMarketAnnShowLast.Checked = True
                Case "Selected"
                    rdoMarketAnnShowSelectedCompany.Checked = True
            End Select
            chkShowAllLanguages.Checked = cls_Globals.RegistryManger.MarketAnnShowAllLanguages

            'Fill m_LastLoadedChartTemplatesStack From Registry
            For Each chartTemplate In cls_Globals.RegistryManger.LastLoadedChartTemplates.Split("|"c)
                ' Splitting an empty saved string gives one empty entry, which is queued like any
                ' other name.
                If Not m_LastLoadedChartTemplatesStack.Contains(chartTemplate) Then
                    m_LastLoadedChartTemplatesStack.Enqueue(chartTemplate)
                End If

                ' Keeps at most five distinct names and drops the oldest first. For example,
                ' "A|B|A|C|D|E|F" gives A, B, C, D, E; then F makes six, so A is dequeued and B,
                ' C, D, E, F remain.
                If m_LastLoadedChartTemplatesStack.Count > 5 Then
                    m_LastLoadedChartTemplatesStack.Dequeue()
                End If
            Next
            Maintain_LastLoadedChartTemplates()

            m_TickerChartSplashScreen.Close()

            ' Hiding the window, setting full opacity and showing it again brings it up in the
            ' taskbar. OnShowHideTickerChart uses the same sequence.
            Me.Visible = False
            Me.Opacity = 1
            Me.Visible = True
            Me.ShowInTaskbar = True

            ' The item is set to the opposite of the saved setting, and then its Click handler is
            ' called directly with no sender or args to apply it. The chart values item below
            ' works the same way.
            Me.DataBoxToolStripMenuItem.Checked = Not CBool(cls_Globals.RegistryManger.ShowDataBox)
            DataBoxToolStripMenuItem_Click(Nothing, Nothing)

            Me.ChartValuesToolStripMenuItem.Checked = Not CBool(cls_Globals.RegistryManger.ShowChartValues)
            ChartValuesToolStripMenuItem_Click(Nothing, Nothing)

            If CBool(cls_Globals.RegistryManger.ShowAnn) Then
                For Each _annRow As TenTec.Windows.iGridLib.iGRow In Me.IGridAnnouncements.Rows
                    ' The announcement row is matched on its col_time cell against the saved
                    ' Ann_AnnID. Only the first match is selected and scrolled into view.
                    If _annRow.Cells("col_time").Value = cls_Globals.RegistryManger.Ann_AnnID Then
                        _annRow.Selected = True
                        _annRow.EnsureVisible()
                        Exit For
                    End If
                Next
            End If

            Dim username As String = cls_Globals.RegistryManger.UserName
            Dim password As String = cls_Globals.RegistryManger.UserPassword

            ' Missing or blank credentials lead to Login. Otherwise the Esc hint is shown and, if
            ' a chart is active, the interval and period combos take that chart's values.
            If username Is Nothing OrElse password Is Nothing OrElse Trim(username) = "" OrElse Trim(password) = "" Then
                Login()
            Else
                SBIEscNote.Text = cls_TextTranslation.ArabizingFormText("Press Esc to stop Live Chart Refresh...", 202)
                If Not m_ActiveChartControl Is Nothing Then
                    cmboIntervals.ComboBox.SelectedValue = Me.m_ActiveChartControl.CompanyInterval
                    cmboPeriods.ComboBox.SelectedValue = Me.m_ActiveChartControl.CompanyPeriod
                End If

            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "Central Push Data"
    Public Sub OnShowHideTickerChart(ByVal show As Boolean)
        Try
            If show Then
                Me.Visible = False
                Me.Opacity = 1
                Me.Visible = True
                Me.ShowInTaskbar = True

                ' Uses the process's main window handle. A minimized window is restored; otherwise
                ' it is raised. In both cases it is then made the foreground window.
                Dim myCurrentWindow As IntPtr = Process.GetCurrentProcess().MainWindowHandle
                If IsIconic(myCurrentWindow) Then
                    ShowWindowAsync(myCurrentWindow, SW_RESTORE)
                Else
                    BringWindowToTop(myCurrentWindow)
                End If
                SetForegroundWindow(myCurrentWindow)
            Else
                ' Hiding sets zero opacity and removes the window from the taskbar, but it does
                ' not close the form.
                Me.Visible = True
                Me.Opacity = 0
                Me.Visible = False
                Me.ShowInTaskbar = False
            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub onPushRealTimeData(ByVal jsonString As String)
        Try
            ' The message must have exactly two parts around msgSplitString, and the second part
            ' is the JSON body. Any other shape is dropped.
            Dim data = Split(jsonString, msgSplitString)
            If data.Length <> 2 Then Exit Sub
            Dim _dict = deserializeToDictionary(data(1))
            ' Messages with status "error" are ignored. A body without "pushKey" throws at the
            ' next line and is logged.
            If (_dict.ContainsKey("status") = True) AndAlso (_dict("status") = "error") Then Exit Sub

            Dim informationParts = Split(_dict("pushKey"), "*")
            ' pushKey must have three '*' parts. The first is compared with the chart's interval
            ' kind below, and the second and third are used to look up the company by ticker.
            If informationParts.Length <> 3 Then Exit Sub
            Dim _pushKey As String = informationParts(1) & "*" & informationParts(2)

            Dim companyRows As DataRow() = cls_Globals.DB_Manager.CompanyInfoByTicker(informationParts(1), informationParts(2))
            If companyRows Is Nothing Then
                Exit Sub
            End If

            If companyRows.Length < 1 Then
                Exit Sub
            End If

            ' Only the first matching company row is used.
            Dim m_CompanyId As String = companyRows(0)("temp_company_id")
            ' Only "Y", after trimming, marks an index, which the chart window takes as such.
            Dim isIndex As Boolean = IIf(companyRows(0)("temp_is_index").ToString.Trim = "Y", True, False)

            ' Fields absent from the message stay Nothing and are passed to the chart as Nothing.
            Dim _LastUpdate As String = Nothing _
            , _AverageTradedVolume As String = Nothing _
            , _Close As String = Nothing _
            , _High As String = Nothing _
            , _Low As String = Nothing _
            , _Open As String = Nothing _
            , _Value As String = Nothing

            If _dict.ContainsKey("LastUpdate") Then
                _LastUpdate = _dict("LastUpdate")
            End If

            If _dict.ContainsKey("AverageTradedValue") Then
                ' AverageTradedValue is appended to LastUpdate after a slash. For example, "10:30"
                ' and "1500" give "10:30/1500". If LastUpdate is absent, the result is "/1500".
                _LastUpdate = _LastUpdate & "/" & _dict("AverageTradedValue")
            End If

            If _dict.ContainsKey("AverageTradedVolume") Then
                _AverageTradedVolume = _dict("AverageTradedVolume")
            End If

            If _dict.ContainsKey("Close") Then
                _Close = _dict("Close")
            End If

            If _dict.ContainsKey("High") Then
                _High = _dict("High")
            End If

            If _dict.ContainsKey("Low") Then
                _Low = _dict("Low")
            End If

            If _dict.ContainsKey("Open") Then
                _Open = _dict("Open")
            End If

            If _dict.ContainsKey("Value") Then
                _Value = _dict("Value")
            End If

            Dim m_charts = ChartDockManager1.GetDockControls()
            For Each m_chartDock As TabbedDocument In m_charts
                Dim m_chartCtrl As frm_Chart = m_chartDock.Controls.Item(0)
                Dim m_chartCtrlId As Integer = m_chartCtrl.CompanyID


                ' Only charts showing the pushed company receive the data. Several open charts can
                ' match, and each one is updated.
                If m_CompanyId <> m_chartCtrlId Then
                    Continue For
                End If

                Dim currentInterval As String = "ReadRealTime"
                Dim chartInterval = m_chartCtrl.CompanyInterval

                ' Charts at MONTHLY through YEARLY expect keys starting with "REAL-TIME". All
                ' other intervals expect "ReadRealTime". For example, a monthly chart ignores a
                ' push keyed "ReadRealTime*…".
                If chartInterval >= ChartControl.cls_Globals.EnumIntervals.MONTHLY AndAlso _
                         chartInterval <= ChartControl.cls_Globals.EnumIntervals.YEARLY Then
                    currentInterval = "REAL-TIME"
                End If

                If informationParts(0) <> currentInterval Then Continue For
                m_chartCtrl.pushRealTimeData(_dict("pushData"), currentInterval, isIndex, _LastUpdate, _Open, _High, _Low, _Close, _AverageTradedVolume, _Value)

            Next
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

#End Region

#Region "Register and Read from Registry"
    Private Sub ReadRegistry()
        Try
            ' Besides reading the language, the two install paths are written back, so the
            ' registry matches the current paths on every start.
            language = cls_Globals.RegistryManger.TickerChartLanguage

            'set constant key
            cls_Globals.RegistryManger.TickerChartPath = cls_Globals.pathTickerChart
            cls_Globals.RegistryManger.ServerPath = cls_Globals.pathTickerChartServer

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub WriteRegistry()
        Try

            ' An announcement form that is closed or disposed counts as not shown, and then the
            ' stored Ann_AnnID is left unchanged.
            If myFormMarketAnn Is Nothing OrElse myFormMarketAnn.IsDisposed Then
                cls_Globals.RegistryManger.ShowAnn = False
            Else
                cls_Globals.RegistryManger.ShowAnn = True
                cls_Globals.RegistryManger.Ann_AnnID = myFormMarketAnn.AnnID
            End If

            cls_Globals.RegistryManger.TickerChartPath = cls_Globals.pathTickerChart
            cls_Globals.RegistryManger.ServerPath = cls_Globals.pathTickerChartServer
            cls_Globals.RegistryManger.ShowWatchList = Me.dockWatchList.IsOpen
            cls_Globals.RegistryManger.ShowOtherIndicators = Me.dockIndicators.IsOpen

            If cls_Globals.DataBoxScreen Is Nothing OrElse cls_Globals.DataBoxScreen.IsDisposed Then
                cls_Globals.RegistryManger.ShowDataBox = False
            Else
                cls_Globals.RegistryManger.ShowDataBox = True
            End If

            If cls_Globals.ChartValuesScreen Is Nothing OrElse cls_Globals.ChartValuesScreen.IsDisposed Then
                cls_Globals.RegistryManger.ShowChartValues = False
            Else
                cls_Globals.RegistryManger.ShowChartValues = True
            End If

            ' Written with the same "|" separator that InitMain splits on when it restores the
            ' queue.
            cls_Globals.RegistryManger.LastLoadedChartTemplates = Join(m_LastLoadedChartTemplatesStack.ToArray, "|")

            ' Geometry is saved only when the window is not minimized, so closing while minimized
            ' keeps the previous values.
            If Me.WindowState <> FormWindowState.Minimized Then
                cls_Globals.RegistryManger.MainHeight = Me.Height
                cls_Globals.RegistryManger.MainWidth = Me.Width
                cls_Globals.RegistryManger.MainTop = Me.Top
                cls_Globals.RegistryManger.MainLeft = Me.Left
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "FileMenu"
    Private Sub FileToolStripMenuItem_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem.DropDownOpening
        Try
            ' All three items are disabled first, so every early exit leaves them disabled. They
            ' are enabled only when an active tab has non-blank text.
            Me.SaveChartAsPictureToolStripMenuItem.Enabled = False
            Me.PrintChartToolStripMenuItem.Enabled = False
            Me.PrintPreviewToolStripMenuItem.Enabled = False

            If ChartDockManager1.ActiveTabbedDocument Is Nothing Then
                Exit Sub
            End If

            Dim m_TabText As String = ChartDockManager1.ActiveTabbedDocument.TabText

            If Trim(m_TabText) = "" Then
                Exit Sub
            End If

            Me.SaveChartAsPictureToolStripMenuItem.Enabled = True
            Me.PrintChartToolStripMenuItem.Enabled = True
            Me.PrintPreviewToolStripMenuItem.Enabled = True

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub SaveChartAsPictureToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveChartAsPictureToolStripMenuItem.Click
        Try
            ' The server log entry is sent only after SaveAsImage returns. If the save throws, no
            ' entry is sent.
            m_ActiveChartControl.TickerChartChartControl1.SaveAsImage()
            cls_Globals.ServerLogger.SendLog(LogMessage.chartcenter_save_as_picture, "", "")
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub PrintChartToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintChartToolStripMenuItem.Click
        Try
            ' Relies on m_ActiveChartControl being set. If it is Nothing, the exception is logged
            ' and nothing is printed.
            m_ActiveChartControl.TickerChartChartControl1.Print()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        Try
            m_ActiveChartControl.TickerChartChartControl1.PrintPreview()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub OnCloseChartCenter(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        Try
            ' The flag is set before Close, so it is already True while the closing handlers run.
            ' Exceptions here are discarded without logging.
            IsLiveAsktoClose = True
            Me.Close()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Shutdown order: chart drawings, grid layouts, page, registry, mutex, then process exit. An
    ''' exception at any step skips the later ones, including the exit. The outer Finally still
    ''' clears waitCompactRepair, and e.Cancel is never set.
    ''' </summary>
    Private Sub frm_Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Try
                Dim m_ChartCtrl As frm_Chart
                For Each m_chartDock As TabbedDocument In ChartDockManager1.GetDockControls()
                    ' Tabs with no hosted control are skipped.
                    If m_chartDock.Controls.Count > 0 Then
                        m_ChartCtrl = m_chartDock.Controls.Item(0)
                        m_ChartCtrl.TickerChartChartControl1.SaveDrawingsToFile()
                    End If
                Next

                cls_Globals.RegistryManger.IgridAnnouncementsLayout = Me.IGridAnnouncements.LayoutObject.Text
                cls_Globals.RegistryManger.IgridCompaniesLayout = Me.IGrid1.LayoutObject.Text

                SavePage()
                WriteRegistry()

                ' The mutex is released and closed before the process exits.
                myRunningApplication.ReleaseMutex()
                myRunningApplication.Close()

                EnvironmentExit()
            Catch ex As Exception
                ErrorLog(ex)
            End Try
        Finally
            waitCompactRepair = False
        End Try
    End Sub

    Public Sub EnvironmentExit()
        Try
            ' The window is hidden and removed from the taskbar before Environment.Exit(0) ends
            ' the process with exit code 0. Code after a call to this method does not run.
            Me.Opacity = 0
            Me.Visible = False
            Me.ShowInTaskbar = False
            Environment.Exit(0)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub


#End Region


End Class
