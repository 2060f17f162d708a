' A settings dialog that copies stored preferences from cls_Globals.RegistryManger into its
' controls, lets the user edit them, and writes them back when OK is pressed. The constructor
' prepares the controls once: a right-to-left layout for any language but "en", translated
' captions through cls_TextTranslation, and one hidden checkbox. The Load event fills the controls
' by calling LoadDefaultValues, which also binds the market and watch-list combo built by
' MetaDataTable. CheckedChanged handlers keep dependent controls enabled or disabled in step with
' their checkboxes. The rebuild button saves only the MetaStock settings, starts
' frm_Main.UpdateMetaStockData and closes the form; Cancel writes nothing back, though a folder
' picked with the browse button is already stored.
Option Explicit On
Imports std = MideRo.cls_TextTranslation

Public Class frm_settings
    Dim cn As OleDb.OleDbConnection
    Dim da As OleDb.OleDbDataAdapter
    Dim cmd As OleDb.OleDbCommand
    Dim dr As OleDb.OleDbDataReader

    ''' <summary>
    ''' True only while LoadDefaultValues runs; it is set on entry and cleared in that method's
    ''' Finally block, so it drops back to False even when a load step throws.
    ''' </summary>
    Private isLoadingDefault As Boolean = False

    Public Sub New()
        Try
            InitializeComponent()
            ' These three steps use the controls created by InitializeComponent, so they must come
            ' after it; each catches and logs its own exceptions, so a failure in one does not
            ' stop the next.
            SetCtrlDirection()
            SetCtrlText()
            SetCtrlVisability()
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub SetCtrlDirection()
        Try
            ' Any language other than "en" gets the right-to-left layout.
            If cls_Globals.language = "en" Then Exit Sub

            ' RightToLeftLayout only mirrors the form when RightToLeft is Yes as well, so both are
            ' set together.
            Me.RightToLeftLayout = True
            Me.RightToLeft = Windows.Forms.RightToLeft.Yes

            'tabControls 
            TabControl1.RightToLeftLayout = True

            'General tab
            rlGroupBoxAutoupdate.Mirrored = True
            ' The Autoupdate, CompanySelection, DataUpdate and IndexDataUpdate group boxes are
            ' mirrored but keep RightToLeft = No, while the controls inside them are switched to
            ' Yes one by one; rlGroupBoxProxy is instead set to Yes itself.
            rlGroupBoxAutoupdate.RightToLeft = Windows.Forms.RightToLeft.No
            lblMinutes.RightToLeft = Windows.Forms.RightToLeft.Yes
            chkbox_IuseAutoUpdate.RightToLeft = Windows.Forms.RightToLeft.Yes

            'MetaStock tab
            rlGroupBoxCompanySelection.Mirrored = True
            rlGroupBoxCompanySelection.RightToLeft = Windows.Forms.RightToLeft.No
            lblMetaStockOutput.RightToLeft = Windows.Forms.RightToLeft.Yes
            cmbMetaMarkets.RightToLeft = Windows.Forms.RightToLeft.Yes
            lblMarketOrWatchList.RightToLeft = Windows.Forms.RightToLeft.Yes

            'Internet Connection Tab
            rlGroupBoxIuseProxy.Mirrored = True
            rlGroupBoxProxy.Mirrored = True

            rlGroupBoxProxy.RightToLeft = Windows.Forms.RightToLeft.Yes
            lblServer.RightToLeft = Windows.Forms.RightToLeft.Yes
            lblport.RightToLeft = Windows.Forms.RightToLeft.Yes
            lblUsername.RightToLeft = Windows.Forms.RightToLeft.Yes
            lblPassword.RightToLeft = Windows.Forms.RightToLeft.Yes

            lblMetaStockOutput.RightToLeft = Windows.Forms.RightToLeft.Yes
            txtbox_MetaStockOutputDirectory.RightToLeft = Windows.Forms.RightToLeft.Yes
            btnBrowseMSDirectory.RightToLeft = Windows.Forms.RightToLeft.Yes
            chk_UseDailyDataWithMetaStock.RightToLeft = Windows.Forms.RightToLeft.Yes
            chk_UseIntraday1minDataWithMetaStock.RightToLeft = Windows.Forms.RightToLeft.Yes
            chk_UseIntraday15minDataWithMetaStock.RightToLeft = Windows.Forms.RightToLeft.Yes
            chkbox_UpdateMetaStockWithTickerChart.RightToLeft = Windows.Forms.RightToLeft.Yes
            btnRebuildMSData.RightToLeft = Windows.Forms.RightToLeft.Yes

            gbDataUpdate.Mirrored = True
            gbDataUpdate.RightToLeft = Windows.Forms.RightToLeft.No

            Me.cbUpdateIntradayData.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.rdbUpdateAllIntradayData.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.rdbUpdate15minDataOnly.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.lblMessage.RightToLeft = Windows.Forms.RightToLeft.Yes

            gbIndexDataUpdate.Mirrored = True
            gbIndexDataUpdate.RightToLeft = Windows.Forms.RightToLeft.No
            Me.rdbNumberOfShares.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.rdbValue.RightToLeft = Windows.Forms.RightToLeft.Yes

            Me.grpMetaStockUpdateOptions.Mirrored = True
            Me.chk_UseDailyDataWithMetaStock.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.chk_UseIntraday15minDataWithMetaStock.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.chk_UseIntraday1minDataWithMetaStock.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.cbChartCenterMetaStock.RightToLeft = Windows.Forms.RightToLeft.Yes

        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub SetCtrlText()
        Try
            ' Every caption comes from std.ArabizingFormText, called with a key string and a
            ' number; changing either argument here changes which translated text appears.
            Me.Text = std.ArabizingFormText("frm_settings", 0)

            tabGeneral.Text = std.ArabizingFormText("tabGeneral", 1)
            tabMetaStock.Text = std.ArabizingFormText("tabMetastock", 2)
            tabInternetConnection.Text = std.ArabizingFormText("tabInternetconnection", 3)

            chkbox_IuseAutoUpdate.Text = std.ArabizingFormText("IuseAutoUpdate", 4)
            lblMinutes.Text = std.ArabizingFormText("lblMinutes", 5)
            lblMinutes.TextAlign = ContentAlignment.MiddleLeft
            lblMetaStockOutput.TextAlign = ContentAlignment.MiddleLeft
            chkbox_UpdateMetaStockWithTickerChart.Text = std.ArabizingFormText("chkbox_UpdateMetaStockWithTickerChart", 11)
            btnRebuildMSData.Text = "Refill MetaStock data with the latest data"


            lbl_IntCon1.Text = std.ArabizingFormText("lbl_IntCon1", 15)
            lbl_IntCon1.TextAlign = ContentAlignment.MiddleLeft
            chkbox_IuseProxyServer.Text = std.ArabizingFormText("chkbox_IuseProxyServer", 16)
            rlGroupBoxProxy.Text = std.ArabizingFormText("lblserver", 17)
            lblServer.Text = std.ArabizingFormText("lblserver", 18)
            lblServer.TextAlign = ContentAlignment.MiddleLeft
            lblport.Text = std.ArabizingFormText("lblport", 19)
            lblport.TextAlign = ContentAlignment.MiddleLeft
            lblUsername.Text = std.ArabizingFormText("lblUsername", 20)
            lblUsername.TextAlign = ContentAlignment.MiddleLeft
            lblPassword.Text = std.ArabizingFormText("lblPassword", 21)
            lblPassword.TextAlign = ContentAlignment.MiddleLeft

            btn_OK.Text = std.ArabizingFormText("btn_OK", 22)
            btn_Cancel.Text = std.ArabizingFormText("btn_Cancel", 23)

            lblMetaStockOutput.Text = std.ArabizingFormText("lblUpdateMetaStock", 28)
            btnBrowseMSDirectory.Text = std.ArabizingFormText("btnMetaStockBrowse", 29)
            chk_UseDailyDataWithMetaStock.Text = std.ArabizingFormText("chk_UseDailyDataWithMetaStock", 30)
            chk_UseIntraday15minDataWithMetaStock.Text = std.ArabizingFormText("chk_UseIntraday15minDataWithMetaStock", 31)
            chk_UseIntraday1minDataWithMetaStock.Text = std.ArabizingFormText("chk_UseIntraday1minDataWithMetaStock", 36)
            btnRebuildMSData.Text = std.ArabizingFormText("rebuildMetaStock", 32)

            cbUpdateIntradayData.Text = std.ArabizingFormText("Update Intraday Data", 34)

            rdbUpdateAllIntradayData.Text = std.ArabizingFormText("Update All Intraday Data", 54)
            rdbUpdate15minDataOnly.Text = std.ArabizingFormText("Update 15min Data Only", 53)
            lblMessage.Text = std.ArabizingFormText("disclaimer label", 35)
            Me.gbDataUpdate.Text = std.ArabizingFormText("Data updating box", 37)
            rlGroupBoxAutoupdate.Text = std.ArabizingFormText("autoupdate box", 38)
            Me.lblMarketOrWatchList.Text = std.ArabizingFormText("market or watchlist", 40)
            Me.gbIndexDataUpdate.Text = std.ArabizingFormText("Indexes Data Update groupbox", 41)
            rdbNumberOfShares.Text = std.ArabizingFormText("Number of shares radiobutton", 42)
            rdbValue.Text = std.ArabizingFormText("Value of shares radiobutton", 43)

            cbChartCenterMetaStock.Text = std.ArabizingFormText("Chart Center Metastock checkbox", 55)

        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub SetCtrlVisability()
        Try
            ' Hidden at construction, so the user cannot toggle it;
            ' cbChartCenterMetaStock_CheckedChanged then runs only if code changes Checked, and
            ' the browse and rebuild buttons keep the Enabled state they were given in the
            ' designer.
            Me.cbChartCenterMetaStock.Visible = False
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub frm_settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' LoadDefaultValues is Public, so besides this Load call it can be called again to put
            ' the controls back to the stored values.
            LoadDefaultValues()
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Public Sub LoadDefaultValues()
        Try
            isLoadingDefault = True

            If cls_Globals.RegistryManger.IUseAutomaticUpdate Then
                ' Setting Checked raises chkbox_IuseAutoUpdate_CheckedChanged only when the value
                ' changes; the explicit Enabled line covers the case where Checked already had
                ' this value and no event fires.
                Me.chkbox_IuseAutoUpdate.Checked = True
                Me.nud_interval.Enabled = True
            Else
                Me.chkbox_IuseAutoUpdate.Checked = False
                Me.nud_interval.Enabled = False
            End If

            ' The stored interval is text: anything non-numeric or below 10 becomes 10, so "abc"
            ' or "5" gives 10 while "30" gives 30. No upper bound is applied, so a stored value
            ' above nud_interval.Maximum makes NumericUpDown throw and the Catch skips every later
            ' step of this method.
            If IsNumeric(cls_Globals.RegistryManger.AutomaticUpdateInterval) Then
                If CInt(cls_Globals.RegistryManger.AutomaticUpdateInterval) < 10 Then
                    nud_interval.Value = 10
                Else
                    nud_interval.Value = CInt(cls_Globals.RegistryManger.AutomaticUpdateInterval)
                End If
            Else
                nud_interval.Value = 10
            End If


            ' After this loop isMinuteChecked is True when any market row has the one-minute or
            ' fifteen-minute flag equal to "True", and is1MinuteChecked when any row has the
            ' one-minute flag. The "Or" keeps a flag True for the rest of the loop once set.
            ' Example: a row with only the fifteen-minute flag, then a row with neither, gives
            ' isMinuteChecked = True and is1MinuteChecked = False.
            Dim isMinuteChecked As Boolean = False
            Dim is1MinuteChecked As Boolean = False
            For Each rw As DataRow In cls_Globals.DB_Manager.MarketTable.Rows
                If rw("temp_has_one_minute") = "True" Or is1MinuteChecked Then
                    is1MinuteChecked = True
                    isMinuteChecked = True

                    Continue For
                ElseIf rw("temp_has_fifteen_minutes") = "True" Or isMinuteChecked Then
                    isMinuteChecked = True

                    Continue For
                End If
            Next

            ' Ticked only when the stored setting is on and at least one market has intraday data;
            ' since a one-minute row also sets isMinuteChecked, the test amounts to the stored
            ' flag And isMinuteChecked. A change of Checked raises
            ' cbUpdateIntradayData_CheckedChanged, which enables or disables the two intraday
            ' radio buttons to match.
            If cls_Globals.RegistryManger.UpdateIntradayData And (is1MinuteChecked Or isMinuteChecked) Then
                Me.cbUpdateIntradayData.Checked = True
            Else : Me.cbUpdateIntradayData.Checked = False
            End If

            ' The two intraday radio buttons come from two separate stored flags rather than one
            ' stored choice.
            rdbUpdateAllIntradayData.Checked = cls_Globals.RegistryManger.Update1minData
            rdbUpdate15minDataOnly.Checked = cls_Globals.RegistryManger.Update15minData

            ' Set as opposites from one stored flag; the check below falls back to rdbValue if
            ' neither ends up checked.
            rdbValue.Checked = cls_Globals.RegistryManger.UseValueOfSharesInCalculatingVolume
            rdbNumberOfShares.Checked = Not CBool(cls_Globals.RegistryManger.UseValueOfSharesInCalculatingVolume)
            If Not rdbValue.Checked And Not rdbNumberOfShares.Checked Then
                rdbValue.Checked = True
            End If

            Me.txtbox_MetaStockOutputDirectory.Text = cls_Globals.RegistryManger.MetaStockOutputDirectory

            Me.chk_UseDailyDataWithMetaStock.Checked = CBool(cls_Globals.RegistryManger.UpdateMetaStockDailyData)
            Me.chk_UseIntraday1minDataWithMetaStock.Checked = CBool(cls_Globals.RegistryManger.UpdateMetaStock1minData)
            Me.chk_UseIntraday15minDataWithMetaStock.Checked = CBool(cls_Globals.RegistryManger.UpdateMetaStock15minData)
            Me.chkbox_UpdateMetaStockWithTickerChart.Checked = CBool(cls_Globals.RegistryManger.UpdateMetastockWhenTickerChartUpdate)

            ' DisplayMember and ValueMember are set before DataSource, so the first binding
            ' already shows DescriptionDisplay and gives the ID string as SelectedValue, which the
            ' OK and rebuild handlers store.
            Me.cmbMetaMarkets.DisplayMember = "DescriptionDisplay"
            Me.cmbMetaMarkets.ValueMember = "ID"
            Me.cmbMetaMarkets.DataSource = MetaDataTable()

            ' "=" is a stored marker meaning "use the first market" rather than a
            ' real ID.
            If cls_Globals.RegistryManger.MetaStockUpdateDefaultValue = "=" Then
                Me.cmbMetaMarkets.SelectedValue = cls_Globals.DB_Manager.GetFirstMarketID
            Else
                ' A stored ID that matches no combo row leaves SelectedIndex at -1, which the
                ' check below catches.
                Me.cmbMetaMarkets.SelectedValue = cls_Globals.RegistryManger.MetaStockUpdateDefaultValue

            End If

            ' Falls back to the first market so the combo still has a selection when the stored ID
            ' matched no row.
            If cmbMetaMarkets.SelectedIndex = -1 Then
                Me.cmbMetaMarkets.SelectedValue = cls_Globals.DB_Manager.GetFirstMarketID
            End If

            ' Both branches load the stored proxy values into the text boxes; only Enabled
            ' differs, so disabled boxes still show the stored details, and btn_OK_Click writes
            ' them back unchanged.
            If cls_Globals.RegistryManger.IUseProxyServer Then
                chkbox_IuseProxyServer.Checked = True

                txtbox_ServerName.Enabled = True
                txtbox_ServerPort.Enabled = True
                txtbox_ServerUserName.Enabled = True
                txtbox_ServerPassword.Enabled = True

                txtbox_ServerName.Text = cls_Globals.RegistryManger.ProxyServerName

                txtbox_ServerPort.Text = cls_Globals.RegistryManger.ProxyServerPort
                txtbox_ServerUserName.Text = cls_Globals.RegistryManger.ProxyServerUserName
                txtbox_ServerPassword.Text = cls_Globals.RegistryManger.ProxyServerPassword

            Else
                chkbox_IuseProxyServer.Checked = False
                txtbox_ServerName.Enabled = False
                txtbox_ServerPort.Enabled = False
                txtbox_ServerUserName.Enabled = False
                txtbox_ServerPassword.Enabled = False

                txtbox_ServerName.Text = cls_Globals.RegistryManger.ProxyServerName
                txtbox_ServerPort.Text = cls_Globals.RegistryManger.ProxyServerPort
                txtbox_ServerUserName.Text = cls_Globals.RegistryManger.ProxyServerUserName
                txtbox_ServerPassword.Text = cls_Globals.RegistryManger.ProxyServerPassword

            End If

        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        Finally
            isLoadingDefault = False
        End Try
    End Sub

    Private Sub chkbox_IuseAutoUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkbox_IuseAutoUpdate.CheckedChanged
        Try
            ' Keeps the interval usable only while automatic update is ticked; btn_OK_Click saves
            ' the interval either way.
            If chkbox_IuseAutoUpdate.Checked Then
                nud_interval.Enabled = True
            Else
                nud_interval.Enabled = False
            End If
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub btnBrowseMSDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseMSDirectory.Click
        Try
            Dim fbd As New System.Windows.Forms.FolderBrowserDialog

            ' The dialog opens at the stored output directory; a folder confirmed with OK is
            ' written to RegistryManger at once, so it stays stored even if this form is then
            ' cancelled.
            fbd.RootFolder = Environment.SpecialFolder.Desktop
            fbd.SelectedPath = cls_Globals.RegistryManger.MetaStockOutputDirectory
            fbd.ShowNewFolderButton = True
            Dim res As DialogResult = fbd.ShowDialog
            If res = Windows.Forms.DialogResult.OK Then
                cls_Globals.RegistryManger.MetaStockOutputDirectory = fbd.SelectedPath
                Me.txtbox_MetaStockOutputDirectory.Text = fbd.SelectedPath

            End If

        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub btnRebuildMSData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRebuildMSData.Click
        Try
            ' Same check as btn_OK_Click: at least one of the three MetaStock data kinds must be
            ' ticked, otherwise a message is shown and the form stays open.
            If chk_UseDailyDataWithMetaStock.Checked = False And chk_UseIntraday15minDataWithMetaStock.Checked = False And chk_UseIntraday1minDataWithMetaStock.Checked = False Then
                MsgBox(std.ArabizingFormText("select metastock interval to work with", 42), MsgBoxStyle.Information, std.ArabizingFormText("Button", 0))
                Exit Sub
            Else
                Dim dt As DataTable = Nothing
                ' The whole company table is used only when the selected ID equals "ALL" (the
                ' "Markets" entry) in any letter case. Every other ID, markets and "WL:" watch-list
                ' entries, goes to GetAllCompaniesByMarketID as it stands.
                If cmbMetaMarkets.SelectedValue.ToString.ToLower = "all" Then
                    dt = cls_Globals.DB_Manager.CompanyTable
                Else
                    dt = cls_Globals.DB_Manager.GetAllCompaniesByMarketID(cmbMetaMarkets.SelectedValue)
                End If
                ' The limit counts companies in the selection: 2000 rows still pass, while 2001
                ' stop here before anything is saved.
                If dt.Rows.Count > 2000 Then
                    MsgBox(std.ArabizingFormText("metastock limit exceeded, try smaller selection", 52), MsgBoxStyle.Information, std.ArabizingFormText("Button", 0))

                    Exit Sub
                End If
            End If


            ' Only the MetaStock settings are written on this path; the form's other edits are not
            ' saved, and DialogResult is not set before the form closes.
            cls_Globals.RegistryManger.MetaStockOutputDirectory = txtbox_MetaStockOutputDirectory.Text
            cls_Globals.RegistryManger.UpdateMetaStockDailyData = chk_UseDailyDataWithMetaStock.Checked
            cls_Globals.RegistryManger.UpdateMetaStock1minData = chk_UseIntraday1minDataWithMetaStock.Checked
            cls_Globals.RegistryManger.UpdateMetaStock15minData = chk_UseIntraday15minDataWithMetaStock.Checked
            cls_Globals.RegistryManger.MetaStockUpdateDefaultValue = cmbMetaMarkets.SelectedValue

            ' The values above are stored before frm_Main.UpdateMetaStockData is called, and this
            ' form closes only after that call returns.
            Call frm_Main.UpdateMetaStockData(True)
            Me.Close()
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)

        End Try
    End Sub

    Private Sub chkbox_IuseProxyServer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkbox_IuseProxyServer.CheckedChanged
        Try
            ' Matches the Enabled handling in LoadDefaultValues; the boxes keep their text while
            ' disabled.
            If chkbox_IuseProxyServer.Checked = True Then
                txtbox_ServerName.Enabled = True
                txtbox_ServerPort.Enabled = True
                txtbox_ServerUserName.Enabled = True
                txtbox_ServerPassword.Enabled = True
            Else
                txtbox_ServerName.Enabled = False
                txtbox_ServerPort.Enabled = False
                txtbox_ServerUserName.Enabled = False
                txtbox_ServerPassword.Enabled = False
            End If
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)

        End Try
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            ' Validation comes before any write, so a rejected OK leaves every stored setting
            ' unchanged.
            If chk_UseDailyDataWithMetaStock.Checked = False And chk_UseIntraday15minDataWithMetaStock.Checked = False And chk_UseIntraday1minDataWithMetaStock.Checked = False Then
                MsgBox(std.ArabizingFormText("select metastock interval to work with", 42), MsgBoxStyle.Information, std.ArabizingFormText("Button", 0))
                Exit Sub
            End If

            ' Values are written one at a time; if a line throws, the Catch logs it, the settings
            ' already written stay saved, the later ones are not, and the form stays open.
            cls_Globals.RegistryManger.IUseAutomaticUpdate = chkbox_IuseAutoUpdate.Checked
            cls_Globals.RegistryManger.AutomaticUpdateInterval = Me.nud_interval.Value.ToString

            cls_Globals.RegistryManger.UpdateMetastockWhenTickerChartUpdate = chkbox_UpdateMetaStockWithTickerChart.Checked

            cls_Globals.RegistryManger.MetaStockOutputDirectory = txtbox_MetaStockOutputDirectory.Text
            cls_Globals.RegistryManger.UpdateMetaStockDailyData = chk_UseDailyDataWithMetaStock.Checked

            cls_Globals.RegistryManger.IUseProxyServer = chkbox_IuseProxyServer.Checked

            cls_Globals.RegistryManger.ProxyServerName = txtbox_ServerName.Text
            cls_Globals.RegistryManger.ProxyServerUserName = txtbox_ServerUserName.Text
            ' CLng runs whether or not the proxy is used, so an empty or non-numeric port throws
            ' InvalidCastException here, after the server name and user name have already been
            ' saved.
            cls_Globals.RegistryManger.ProxyServerPort = CLng(txtbox_ServerPort.Text)
            cls_Globals.RegistryManger.ProxyServerPassword = txtbox_ServerPassword.Text

            cls_Globals.RegistryManger.UpdateIntradayData = cbUpdateIntradayData.Checked
            cls_Globals.RegistryManger.Update15minData = rdbUpdate15minDataOnly.Checked
            cls_Globals.RegistryManger.Update1minData = rdbUpdateAllIntradayData.Checked

            cls_Globals.RegistryManger.UpdateMetaStock1minData = chk_UseIntraday1minDataWithMetaStock.Checked
            cls_Globals.RegistryManger.UpdateMetaStock15minData = chk_UseIntraday15minDataWithMetaStock.Checked
            ' SelectedValue is the ID column from MetaDataTable ("ALL", a market id or a prefixed
            ' watch-list id), which is the value LoadDefaultValues reads back into the combo.
            cls_Globals.RegistryManger.MetaStockUpdateDefaultValue = cmbMetaMarkets.SelectedValue

            cls_Globals.RegistryManger.UseValueOfSharesInCalculatingVolume = rdbValue.Checked

            ' DialogResult is set before Close, so a caller that opened the form with ShowDialog
            ' receives OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)

        End Try

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Try
            ' Nothing is written back here; only a folder already picked with the browse button
            ' has been stored.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the combo list in this order: one "Markets" row (every market, "ALL"), then each market
    ''' keyed by its id, then each watch list. Watch list IDs are prefixed so they cannot clash with
    ''' market IDs; watch list 7 becomes "WL:7".
    ''' </summary>
    Private Function MetaDataTable() As DataTable
        Try
            Dim tbl_WatchLists As DataTable = cls_Globals.DB_Manager.GetAllWatchLists()

            ' ID is a String column for every row, so "ALL", market ids and watch-list ids all
            ' compare as text, in the combo and in btnRebuildMSData_Click.
            Dim dt As New DataTable("dt_allWatchlists")
            dt.Columns.Add(New DataColumn("ID", GetType(String)))
            dt.Columns.Add(New DataColumn("DescriptionDisplay", GetType(String)))

            Dim rw As DataRow = dt.NewRow
            rw.Item("ID") = "ALL"
            rw.Item("DescriptionDisplay") = std.ArabizingFormText("Markets", 39)

            dt.Rows.Add(rw)

            For Each row As DataRow In cls_Globals.DB_Manager.MarketTable.Rows
                rw = dt.NewRow
                rw.Item("ID") = row("temp_market_id").ToString
                ' Market names come from temp_region_name_e for "en" and from temp_region_name_c
                ' for every other language, the same language test that SetCtrlDirection uses.
                If cls_Globals.language = "en" Then
                    rw.Item("DescriptionDisplay") = row("temp_region_name_e").ToString()
                Else
                    rw.Item("DescriptionDisplay") = row("temp_region_name_c").ToString()
                End If
                dt.Rows.Add(rw)

            Next
            For Each row As DataRow In tbl_WatchLists.Rows
                rw = dt.NewRow
                rw.Item("ID") = intWatchList & row("temp_watchlist_id").ToString()
                rw.Item("DescriptionDisplay") = row("temp_watchlist_name").ToString
                dt.Rows.Add(rw)
            Next


            Return dt
        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)

            ' On any failure the combo receives an empty table, so SelectedIndex stays -1 and
            ' LoadDefaultValues falls back to the first market ID.
            Return New Data.DataTable
        End Try
    End Function

    Private Sub cbUpdateIntradayData_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbUpdateIntradayData.CheckedChanged
        Try
            ' Both radio buttons follow the checkbox, so the intraday mode can only be changed
            ' while intraday updating is on; their Checked values are still saved on OK.
            Me.rdbUpdate15minDataOnly.Enabled = cbUpdateIntradayData.Checked
            Me.rdbUpdateAllIntradayData.Enabled = cbUpdateIntradayData.Checked

        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub cbChartCenterMetaStock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbChartCenterMetaStock.CheckedChanged
        Try
            ' The browse and rebuild buttons are enabled together with this checkbox, which
            ' SetCtrlVisability keeps hidden.
            btnBrowseMSDirectory.Enabled = cbChartCenterMetaStock.Checked
            btnRebuildMSData.Enabled = cbChartCenterMetaStock.Checked

        Catch ex As Exception
            Call cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub btnTextFont_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Only opens FontDialog1; neither its result nor the chosen font is read, and any
            ' exception is discarded rather than passed to ErrorLog.
            FontDialog1.ShowDialog()
        Catch ex As Exception

        End Try
    End Sub

End Class
