<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_settings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_settings))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabGeneral = New System.Windows.Forms.TabPage
        Me.gbIndexDataUpdate = New cntl_GroupBoxEx
        Me.rdbValue = New System.Windows.Forms.RadioButton
        Me.rdbNumberOfShares = New System.Windows.Forms.RadioButton
        Me.gbDataUpdate = New cntl_GroupBoxEx
        Me.rdbUpdateAllIntradayData = New System.Windows.Forms.RadioButton
        Me.rdbUpdate15minDataOnly = New System.Windows.Forms.RadioButton
        Me.lblMessage = New System.Windows.Forms.Label
        Me.cbUpdateIntradayData = New System.Windows.Forms.CheckBox
        Me.rlGroupBoxAutoupdate = New cntl_GroupBoxEx
        Me.lblMinutes = New System.Windows.Forms.Label
        Me.nud_interval = New System.Windows.Forms.NumericUpDown
        Me.chkbox_IuseAutoUpdate = New System.Windows.Forms.CheckBox
        Me.tabMetaStock = New System.Windows.Forms.TabPage
        Me.rlGroupBoxCompanySelection = New cntl_GroupBoxEx
        Me.cbChartCenterMetaStock = New System.Windows.Forms.CheckBox
        Me.grpMetaStockUpdateOptions = New cntl_GroupBoxEx
        Me.chk_UseDailyDataWithMetaStock = New System.Windows.Forms.CheckBox
        Me.chk_UseIntraday1minDataWithMetaStock = New System.Windows.Forms.CheckBox
        Me.chk_UseIntraday15minDataWithMetaStock = New System.Windows.Forms.CheckBox
        Me.lblMarketOrWatchList = New System.Windows.Forms.Label
        Me.cmbMetaMarkets = New System.Windows.Forms.ComboBox
        Me.btnBrowseMSDirectory = New System.Windows.Forms.Button
        Me.chkbox_UpdateMetaStockWithTickerChart = New System.Windows.Forms.CheckBox
        Me.btnRebuildMSData = New System.Windows.Forms.Button
        Me.txtbox_MetaStockOutputDirectory = New System.Windows.Forms.TextBox
        Me.lblMetaStockOutput = New System.Windows.Forms.Label
        Me.tabInternetConnection = New System.Windows.Forms.TabPage
        Me.rlGroupBoxIuseProxy = New cntl_GroupBoxEx
        Me.chkbox_IuseProxyServer = New System.Windows.Forms.CheckBox
        Me.rlGroupBoxProxy = New cntl_GroupBoxEx
        Me.txtbox_ServerPort = New System.Windows.Forms.TextBox
        Me.lblServer = New System.Windows.Forms.Label
        Me.txtbox_ServerName = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.txtbox_ServerPassword = New System.Windows.Forms.TextBox
        Me.lblUsername = New System.Windows.Forms.Label
        Me.lblport = New System.Windows.Forms.Label
        Me.txtbox_ServerUserName = New System.Windows.Forms.TextBox
        Me.lbl_IntCon1 = New System.Windows.Forms.Label
        Me.ImageList_Weight = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_Style = New System.Windows.Forms.ImageList(Me.components)
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.btn_OK = New System.Windows.Forms.Button
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.TabControl1.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.gbIndexDataUpdate.SuspendLayout()
        Me.gbDataUpdate.SuspendLayout()
        Me.rlGroupBoxAutoupdate.SuspendLayout()
        CType(Me.nud_interval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMetaStock.SuspendLayout()
        Me.rlGroupBoxCompanySelection.SuspendLayout()
        Me.grpMetaStockUpdateOptions.SuspendLayout()
        Me.tabInternetConnection.SuspendLayout()
        Me.rlGroupBoxIuseProxy.SuspendLayout()
        Me.rlGroupBoxProxy.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabGeneral)
        Me.TabControl1.Controls.Add(Me.tabMetaStock)
        Me.TabControl1.Controls.Add(Me.tabInternetConnection)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(466, 281)
        Me.TabControl1.TabIndex = 0
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.gbIndexDataUpdate)
        Me.tabGeneral.Controls.Add(Me.gbDataUpdate)
        Me.tabGeneral.Controls.Add(Me.rlGroupBoxAutoupdate)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeneral.Size = New System.Drawing.Size(458, 255)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "General"
        Me.tabGeneral.UseVisualStyleBackColor = True
        '
        'gbIndexDataUpdate
        '
        Me.gbIndexDataUpdate.Controls.Add(Me.rdbValue)
        Me.gbIndexDataUpdate.Controls.Add(Me.rdbNumberOfShares)
        Me.gbIndexDataUpdate.Location = New System.Drawing.Point(6, 184)
        Me.gbIndexDataUpdate.Mirrored = False
        Me.gbIndexDataUpdate.Name = "gbIndexDataUpdate"
        Me.gbIndexDataUpdate.Size = New System.Drawing.Size(442, 61)
        Me.gbIndexDataUpdate.TabIndex = 2
        Me.gbIndexDataUpdate.TabStop = False
        Me.gbIndexDataUpdate.Text = "Indexes updating preferences"
        '
        'rdbValue
        '
        Me.rdbValue.AutoSize = True
        Me.rdbValue.Location = New System.Drawing.Point(10, 21)
        Me.rdbValue.Name = "rdbValue"
        Me.rdbValue.Size = New System.Drawing.Size(221, 17)
        Me.rdbValue.TabIndex = 1
        Me.rdbValue.TabStop = True
        Me.rdbValue.Text = "Use Value of Shares in calculating volume"
        Me.rdbValue.UseVisualStyleBackColor = True
        '
        'rdbNumberOfShares
        '
        Me.rdbNumberOfShares.AutoSize = True
        Me.rdbNumberOfShares.Location = New System.Drawing.Point(10, 39)
        Me.rdbNumberOfShares.Name = "rdbNumberOfShares"
        Me.rdbNumberOfShares.Size = New System.Drawing.Size(231, 17)
        Me.rdbNumberOfShares.TabIndex = 0
        Me.rdbNumberOfShares.TabStop = True
        Me.rdbNumberOfShares.Text = "Use number of Shares in calculatin volume"
        Me.rdbNumberOfShares.UseVisualStyleBackColor = True
        '
        'gbDataUpdate
        '
        Me.gbDataUpdate.Controls.Add(Me.rdbUpdateAllIntradayData)
        Me.gbDataUpdate.Controls.Add(Me.rdbUpdate15minDataOnly)
        Me.gbDataUpdate.Controls.Add(Me.lblMessage)
        Me.gbDataUpdate.Controls.Add(Me.cbUpdateIntradayData)
        Me.gbDataUpdate.Location = New System.Drawing.Point(6, 67)
        Me.gbDataUpdate.Mirrored = False
        Me.gbDataUpdate.Name = "gbDataUpdate"
        Me.gbDataUpdate.Size = New System.Drawing.Size(442, 112)
        Me.gbDataUpdate.TabIndex = 1
        Me.gbDataUpdate.TabStop = False
        Me.gbDataUpdate.Text = "Data Updating preferences"
        '
        'rdbUpdateAllIntradayData
        '
        Me.rdbUpdateAllIntradayData.AutoSize = True
        Me.rdbUpdateAllIntradayData.Enabled = False
        Me.rdbUpdateAllIntradayData.Location = New System.Drawing.Point(30, 54)
        Me.rdbUpdateAllIntradayData.Name = "rdbUpdateAllIntradayData"
        Me.rdbUpdateAllIntradayData.Size = New System.Drawing.Size(145, 17)
        Me.rdbUpdateAllIntradayData.TabIndex = 5
        Me.rdbUpdateAllIntradayData.Text = "Update all intraday Data"
        Me.rdbUpdateAllIntradayData.UseVisualStyleBackColor = True
        '
        'rdbUpdate15minDataOnly
        '
        Me.rdbUpdate15minDataOnly.AutoSize = True
        Me.rdbUpdate15minDataOnly.Enabled = False
        Me.rdbUpdate15minDataOnly.Location = New System.Drawing.Point(30, 37)
        Me.rdbUpdate15minDataOnly.Name = "rdbUpdate15minDataOnly"
        Me.rdbUpdate15minDataOnly.Size = New System.Drawing.Size(166, 17)
        Me.rdbUpdate15minDataOnly.TabIndex = 4
        Me.rdbUpdate15minDataOnly.Text = "Update 15min data only"
        Me.rdbUpdate15minDataOnly.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(7, 74)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(404, 33)
        Me.lblMessage.TabIndex = 1
        Me.lblMessage.Text = "Disabling ""Update Intraday Data"" will decrease data updating time, but it will af" & _
            "fect intraday charting rendering."
        '
        'cbUpdateIntradayData
        '
        Me.cbUpdateIntradayData.AutoSize = True
        Me.cbUpdateIntradayData.Location = New System.Drawing.Point(10, 19)
        Me.cbUpdateIntradayData.Name = "cbUpdateIntradayData"
        Me.cbUpdateIntradayData.Size = New System.Drawing.Size(132, 17)
        Me.cbUpdateIntradayData.TabIndex = 0
        Me.cbUpdateIntradayData.Text = "Update Intraday Data"
        Me.cbUpdateIntradayData.UseVisualStyleBackColor = True
        '
        'rlGroupBoxAutoupdate
        '
        Me.rlGroupBoxAutoupdate.Controls.Add(Me.lblMinutes)
        Me.rlGroupBoxAutoupdate.Controls.Add(Me.nud_interval)
        Me.rlGroupBoxAutoupdate.Controls.Add(Me.chkbox_IuseAutoUpdate)
        Me.rlGroupBoxAutoupdate.Location = New System.Drawing.Point(6, 6)
        Me.rlGroupBoxAutoupdate.Mirrored = False
        Me.rlGroupBoxAutoupdate.Name = "rlGroupBoxAutoupdate"
        Me.rlGroupBoxAutoupdate.Size = New System.Drawing.Size(442, 55)
        Me.rlGroupBoxAutoupdate.TabIndex = 0
        Me.rlGroupBoxAutoupdate.TabStop = False
        Me.rlGroupBoxAutoupdate.Text = "Autoupdate Details"
        '
        'lblMinutes
        '
        Me.lblMinutes.AutoSize = True
        Me.lblMinutes.Location = New System.Drawing.Point(260, 28)
        Me.lblMinutes.Name = "lblMinutes"
        Me.lblMinutes.Size = New System.Drawing.Size(150, 13)
        Me.lblMinutes.TabIndex = 2
        Me.lblMinutes.Text = "minutes (between 10 and 720)"
        '
        'nud_interval
        '
        Me.nud_interval.Location = New System.Drawing.Point(211, 26)
        Me.nud_interval.Maximum = New Decimal(New Integer() {720, 0, 0, 0})
        Me.nud_interval.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nud_interval.Name = "nud_interval"
        Me.nud_interval.Size = New System.Drawing.Size(43, 20)
        Me.nud_interval.TabIndex = 1
        Me.nud_interval.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'chkbox_IuseAutoUpdate
        '
        Me.chkbox_IuseAutoUpdate.AutoSize = True
        Me.chkbox_IuseAutoUpdate.Location = New System.Drawing.Point(10, 27)
        Me.chkbox_IuseAutoUpdate.Name = "chkbox_IuseAutoUpdate"
        Me.chkbox_IuseAutoUpdate.Size = New System.Drawing.Size(186, 17)
        Me.chkbox_IuseAutoUpdate.TabIndex = 0
        Me.chkbox_IuseAutoUpdate.Text = "Use TickerChart AutoUpdate after"
        Me.chkbox_IuseAutoUpdate.UseVisualStyleBackColor = True
        '
        'tabMetaStock
        '
        Me.tabMetaStock.Controls.Add(Me.rlGroupBoxCompanySelection)
        Me.tabMetaStock.Location = New System.Drawing.Point(4, 22)
        Me.tabMetaStock.Name = "tabMetaStock"
        Me.tabMetaStock.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMetaStock.Size = New System.Drawing.Size(458, 255)
        Me.tabMetaStock.TabIndex = 1
        Me.tabMetaStock.Text = "MetaStock"
        Me.tabMetaStock.UseVisualStyleBackColor = True
        '
        'rlGroupBoxCompanySelection
        '
        Me.rlGroupBoxCompanySelection.Controls.Add(Me.cbChartCenterMetaStock)
        Me.rlGroupBoxCompanySelection.Controls.Add(Me.grpMetaStockUpdateOptions)
        Me.rlGroupBoxCompanySelection.Controls.Add(Me.lblMarketOrWatchList)
        Me.rlGroupBoxCompanySelection.Controls.Add(Me.cmbMetaMarkets)
        Me.rlGroupBoxCompanySelection.Controls.Add(Me.btnBrowseMSDirectory)
        Me.rlGroupBoxCompanySelection.Controls.Add(Me.chkbox_UpdateMetaStockWithTickerChart)
        Me.rlGroupBoxCompanySelection.Controls.Add(Me.btnRebuildMSData)
        Me.rlGroupBoxCompanySelection.Controls.Add(Me.txtbox_MetaStockOutputDirectory)
        Me.rlGroupBoxCompanySelection.Controls.Add(Me.lblMetaStockOutput)
        Me.rlGroupBoxCompanySelection.Location = New System.Drawing.Point(6, 6)
        Me.rlGroupBoxCompanySelection.Mirrored = False
        Me.rlGroupBoxCompanySelection.Name = "rlGroupBoxCompanySelection"
        Me.rlGroupBoxCompanySelection.Size = New System.Drawing.Size(439, 239)
        Me.rlGroupBoxCompanySelection.TabIndex = 0
        Me.rlGroupBoxCompanySelection.TabStop = False
        '
        'cbChartCenterMetaStock
        '
        Me.cbChartCenterMetaStock.AutoSize = True
        Me.cbChartCenterMetaStock.Location = New System.Drawing.Point(9, 220)
        Me.cbChartCenterMetaStock.Name = "cbChartCenterMetaStock"
        Me.cbChartCenterMetaStock.Size = New System.Drawing.Size(203, 17)
        Me.cbChartCenterMetaStock.TabIndex = 1
        Me.cbChartCenterMetaStock.Text = "data to the new ChartCenter software"
        Me.cbChartCenterMetaStock.UseVisualStyleBackColor = True
        '
        'grpMetaStockUpdateOptions
        '
        Me.grpMetaStockUpdateOptions.Controls.Add(Me.chk_UseDailyDataWithMetaStock)
        Me.grpMetaStockUpdateOptions.Controls.Add(Me.chk_UseIntraday1minDataWithMetaStock)
        Me.grpMetaStockUpdateOptions.Controls.Add(Me.chk_UseIntraday15minDataWithMetaStock)
        Me.grpMetaStockUpdateOptions.Location = New System.Drawing.Point(9, 88)
        Me.grpMetaStockUpdateOptions.Mirrored = False
        Me.grpMetaStockUpdateOptions.Name = "grpMetaStockUpdateOptions"
        Me.grpMetaStockUpdateOptions.Size = New System.Drawing.Size(419, 77)
        Me.grpMetaStockUpdateOptions.TabIndex = 13
        Me.grpMetaStockUpdateOptions.TabStop = False
        '
        'chk_UseDailyDataWithMetaStock
        '
        Me.chk_UseDailyDataWithMetaStock.AutoSize = True
        Me.chk_UseDailyDataWithMetaStock.Location = New System.Drawing.Point(6, 15)
        Me.chk_UseDailyDataWithMetaStock.Name = "chk_UseDailyDataWithMetaStock"
        Me.chk_UseDailyDataWithMetaStock.Size = New System.Drawing.Size(199, 17)
        Me.chk_UseDailyDataWithMetaStock.TabIndex = 7
        Me.chk_UseDailyDataWithMetaStock.Text = "Use Daily Interval with MetaStock"
        Me.chk_UseDailyDataWithMetaStock.UseVisualStyleBackColor = True
        '
        'chk_UseIntraday1minDataWithMetaStock
        '
        Me.chk_UseIntraday1minDataWithMetaStock.AutoSize = True
        Me.chk_UseIntraday1minDataWithMetaStock.Location = New System.Drawing.Point(6, 54)
        Me.chk_UseIntraday1minDataWithMetaStock.Name = "chk_UseIntraday1minDataWithMetaStock"
        Me.chk_UseIntraday1minDataWithMetaStock.Size = New System.Drawing.Size(246, 17)
        Me.chk_UseIntraday1minDataWithMetaStock.TabIndex = 12
        Me.chk_UseIntraday1minDataWithMetaStock.Text = "Use Intraday 1 minute Interval with MetaStock"
        Me.chk_UseIntraday1minDataWithMetaStock.UseVisualStyleBackColor = True
        '
        'chk_UseIntraday15minDataWithMetaStock
        '
        Me.chk_UseIntraday15minDataWithMetaStock.AutoSize = True
        Me.chk_UseIntraday15minDataWithMetaStock.Location = New System.Drawing.Point(6, 33)
        Me.chk_UseIntraday15minDataWithMetaStock.Name = "chk_UseIntraday15minDataWithMetaStock"
        Me.chk_UseIntraday15minDataWithMetaStock.Size = New System.Drawing.Size(252, 17)
        Me.chk_UseIntraday15minDataWithMetaStock.TabIndex = 8
        Me.chk_UseIntraday15minDataWithMetaStock.Text = "Use Intraday 15 minute Interval with MetaStock"
        Me.chk_UseIntraday15minDataWithMetaStock.UseVisualStyleBackColor = True
        '
        'lblMarketOrWatchList
        '
        Me.lblMarketOrWatchList.AutoSize = True
        Me.lblMarketOrWatchList.Location = New System.Drawing.Point(5, 65)
        Me.lblMarketOrWatchList.Name = "lblMarketOrWatchList"
        Me.lblMarketOrWatchList.Size = New System.Drawing.Size(61, 13)
        Me.lblMarketOrWatchList.TabIndex = 1
        Me.lblMarketOrWatchList.Text = "by market:"
        '
        'cmbMetaMarkets
        '
        Me.cmbMetaMarkets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMetaMarkets.FormattingEnabled = True
        Me.cmbMetaMarkets.Location = New System.Drawing.Point(79, 62)
        Me.cmbMetaMarkets.Name = "cmbMetaMarkets"
        Me.cmbMetaMarkets.Size = New System.Drawing.Size(226, 21)
        Me.cmbMetaMarkets.TabIndex = 11
        '
        'btnBrowseMSDirectory
        '
        Me.btnBrowseMSDirectory.Location = New System.Drawing.Point(353, 31)
        Me.btnBrowseMSDirectory.Name = "btnBrowseMSDirectory"
        Me.btnBrowseMSDirectory.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseMSDirectory.TabIndex = 4
        Me.btnBrowseMSDirectory.Text = "Browse"
        Me.btnBrowseMSDirectory.UseVisualStyleBackColor = True
        '
        'chkbox_UpdateMetaStockWithTickerChart
        '
        Me.chkbox_UpdateMetaStockWithTickerChart.AutoSize = True
        Me.chkbox_UpdateMetaStockWithTickerChart.Location = New System.Drawing.Point(9, 171)
        Me.chkbox_UpdateMetaStockWithTickerChart.Name = "chkbox_UpdateMetaStockWithTickerChart"
        Me.chkbox_UpdateMetaStockWithTickerChart.Size = New System.Drawing.Size(371, 17)
        Me.chkbox_UpdateMetaStockWithTickerChart.TabIndex = 0
        Me.chkbox_UpdateMetaStockWithTickerChart.Text = "Update MetaStock files with data when TickerChart is updating data"
        Me.chkbox_UpdateMetaStockWithTickerChart.UseVisualStyleBackColor = True
        '
        'btnRebuildMSData
        '
        Me.btnRebuildMSData.Location = New System.Drawing.Point(108, 194)
        Me.btnRebuildMSData.Name = "btnRebuildMSData"
        Me.btnRebuildMSData.Size = New System.Drawing.Size(197, 23)
        Me.btnRebuildMSData.TabIndex = 4
        Me.btnRebuildMSData.Text = "Refill MetaStock files with latest data"
        Me.btnRebuildMSData.UseVisualStyleBackColor = True
        '
        'txtbox_MetaStockOutputDirectory
        '
        Me.txtbox_MetaStockOutputDirectory.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtbox_MetaStockOutputDirectory.ForeColor = System.Drawing.Color.Gray
        Me.txtbox_MetaStockOutputDirectory.Location = New System.Drawing.Point(9, 33)
        Me.txtbox_MetaStockOutputDirectory.Name = "txtbox_MetaStockOutputDirectory"
        Me.txtbox_MetaStockOutputDirectory.Size = New System.Drawing.Size(338, 20)
        Me.txtbox_MetaStockOutputDirectory.TabIndex = 0
        '
        'lblMetaStockOutput
        '
        Me.lblMetaStockOutput.AutoSize = True
        Me.lblMetaStockOutput.Location = New System.Drawing.Point(6, 17)
        Me.lblMetaStockOutput.Name = "lblMetaStockOutput"
        Me.lblMetaStockOutput.Size = New System.Drawing.Size(170, 13)
        Me.lblMetaStockOutput.TabIndex = 0
        Me.lblMetaStockOutput.Text = "MetaStock Output Directory:"
        '
        'tabInternetConnection
        '
        Me.tabInternetConnection.Controls.Add(Me.rlGroupBoxIuseProxy)
        Me.tabInternetConnection.Location = New System.Drawing.Point(4, 22)
        Me.tabInternetConnection.Name = "tabInternetConnection"
        Me.tabInternetConnection.Padding = New System.Windows.Forms.Padding(3)
        Me.tabInternetConnection.Size = New System.Drawing.Size(458, 255)
        Me.tabInternetConnection.TabIndex = 2
        Me.tabInternetConnection.Text = "Proxy Settings"
        Me.tabInternetConnection.UseVisualStyleBackColor = True
        '
        'rlGroupBoxIuseProxy
        '
        Me.rlGroupBoxIuseProxy.Controls.Add(Me.chkbox_IuseProxyServer)
        Me.rlGroupBoxIuseProxy.Controls.Add(Me.rlGroupBoxProxy)
        Me.rlGroupBoxIuseProxy.Controls.Add(Me.lbl_IntCon1)
        Me.rlGroupBoxIuseProxy.Location = New System.Drawing.Point(6, 6)
        Me.rlGroupBoxIuseProxy.Mirrored = False
        Me.rlGroupBoxIuseProxy.Name = "rlGroupBoxIuseProxy"
        Me.rlGroupBoxIuseProxy.Size = New System.Drawing.Size(442, 166)
        Me.rlGroupBoxIuseProxy.TabIndex = 0
        Me.rlGroupBoxIuseProxy.TabStop = False
        '
        'chkbox_IuseProxyServer
        '
        Me.chkbox_IuseProxyServer.AutoSize = True
        Me.chkbox_IuseProxyServer.Location = New System.Drawing.Point(6, 49)
        Me.chkbox_IuseProxyServer.Name = "chkbox_IuseProxyServer"
        Me.chkbox_IuseProxyServer.Size = New System.Drawing.Size(115, 17)
        Me.chkbox_IuseProxyServer.TabIndex = 0
        Me.chkbox_IuseProxyServer.Text = "I use proxy server"
        Me.chkbox_IuseProxyServer.UseVisualStyleBackColor = True
        '
        'rlGroupBoxProxy
        '
        Me.rlGroupBoxProxy.Controls.Add(Me.txtbox_ServerPort)
        Me.rlGroupBoxProxy.Controls.Add(Me.lblServer)
        Me.rlGroupBoxProxy.Controls.Add(Me.txtbox_ServerName)
        Me.rlGroupBoxProxy.Controls.Add(Me.lblPassword)
        Me.rlGroupBoxProxy.Controls.Add(Me.txtbox_ServerPassword)
        Me.rlGroupBoxProxy.Controls.Add(Me.lblUsername)
        Me.rlGroupBoxProxy.Controls.Add(Me.lblport)
        Me.rlGroupBoxProxy.Controls.Add(Me.txtbox_ServerUserName)
        Me.rlGroupBoxProxy.Location = New System.Drawing.Point(30, 69)
        Me.rlGroupBoxProxy.Mirrored = False
        Me.rlGroupBoxProxy.Name = "rlGroupBoxProxy"
        Me.rlGroupBoxProxy.Size = New System.Drawing.Size(393, 85)
        Me.rlGroupBoxProxy.TabIndex = 1
        Me.rlGroupBoxProxy.TabStop = False
        Me.rlGroupBoxProxy.Text = "Proxy details"
        '
        'txtbox_ServerPort
        '
        Me.txtbox_ServerPort.Enabled = False
        Me.txtbox_ServerPort.Location = New System.Drawing.Point(284, 22)
        Me.txtbox_ServerPort.Name = "txtbox_ServerPort"
        Me.txtbox_ServerPort.Size = New System.Drawing.Size(100, 20)
        Me.txtbox_ServerPort.TabIndex = 1
        Me.txtbox_ServerPort.Text = "80"
        '
        'lblServer
        '
        Me.lblServer.AutoSize = True
        Me.lblServer.Location = New System.Drawing.Point(12, 25)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(46, 13)
        Me.lblServer.TabIndex = 2
        Me.lblServer.Text = "Server :"
        '
        'txtbox_ServerName
        '
        Me.txtbox_ServerName.Enabled = False
        Me.txtbox_ServerName.Location = New System.Drawing.Point(97, 22)
        Me.txtbox_ServerName.Name = "txtbox_ServerName"
        Me.txtbox_ServerName.Size = New System.Drawing.Size(100, 20)
        Me.txtbox_ServerName.TabIndex = 0
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(213, 58)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(57, 13)
        Me.lblPassword.TabIndex = 5
        Me.lblPassword.Text = "Password:"
        '
        'txtbox_ServerPassword
        '
        Me.txtbox_ServerPassword.Enabled = False
        Me.txtbox_ServerPassword.Location = New System.Drawing.Point(284, 55)
        Me.txtbox_ServerPassword.Name = "txtbox_ServerPassword"
        Me.txtbox_ServerPassword.Size = New System.Drawing.Size(100, 20)
        Me.txtbox_ServerPassword.TabIndex = 3
        '
        'lblUsername
        '
        Me.lblUsername.AutoSize = True
        Me.lblUsername.Location = New System.Drawing.Point(12, 58)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(59, 13)
        Me.lblUsername.TabIndex = 4
        Me.lblUsername.Text = "Username:"
        '
        'lblport
        '
        Me.lblport.AutoSize = True
        Me.lblport.Location = New System.Drawing.Point(213, 25)
        Me.lblport.Name = "lblport"
        Me.lblport.Size = New System.Drawing.Size(31, 13)
        Me.lblport.TabIndex = 3
        Me.lblport.Text = "Port :"
        '
        'txtbox_ServerUserName
        '
        Me.txtbox_ServerUserName.Enabled = False
        Me.txtbox_ServerUserName.Location = New System.Drawing.Point(97, 55)
        Me.txtbox_ServerUserName.Name = "txtbox_ServerUserName"
        Me.txtbox_ServerUserName.Size = New System.Drawing.Size(100, 20)
        Me.txtbox_ServerUserName.TabIndex = 2
        '
        'lbl_IntCon1
        '
        Me.lbl_IntCon1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lbl_IntCon1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_IntCon1.Location = New System.Drawing.Point(6, 8)
        Me.lbl_IntCon1.Name = "lbl_IntCon1"
        Me.lbl_IntCon1.Size = New System.Drawing.Size(383, 43)
        Me.lbl_IntCon1.TabIndex = 0
        Me.lbl_IntCon1.Text = "Some computers use proxy server in order to connect to the internet, in this case" & _
            " you should specify a valid proxy to use this program, otherwise it will not be a" & _
            "ble to connect to the internet."
        Me.lbl_IntCon1.UseCompatibleTextRendering = True
        '
        'ImageList_Weight
        '
        Me.ImageList_Weight.ImageStream = CType(resources.GetObject("ImageList_Weight.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_Weight.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_Weight.Images.SetKeyName(0, "1.bmp")
        Me.ImageList_Weight.Images.SetKeyName(1, "2.bmp")
        Me.ImageList_Weight.Images.SetKeyName(2, "3.bmp")
        Me.ImageList_Weight.Images.SetKeyName(3, "4.bmp")
        Me.ImageList_Weight.Images.SetKeyName(4, "5.bmp")
        Me.ImageList_Weight.Images.SetKeyName(5, "6.bmp")
        Me.ImageList_Weight.Images.SetKeyName(6, "7.bmp")
        Me.ImageList_Weight.Images.SetKeyName(7, "8.bmp")
        Me.ImageList_Weight.Images.SetKeyName(8, "9.bmp")
        Me.ImageList_Weight.Images.SetKeyName(9, "10.bmp")
        '
        'ImageList_Style
        '
        Me.ImageList_Style.ImageStream = CType(resources.GetObject("ImageList_Style.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_Style.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_Style.Images.SetKeyName(0, "1.bmp")
        Me.ImageList_Style.Images.SetKeyName(1, "2.bmp")
        Me.ImageList_Style.Images.SetKeyName(2, "3.bmp")
        Me.ImageList_Style.Images.SetKeyName(3, "4.bmp")
        Me.ImageList_Style.Images.SetKeyName(4, "5.bmp")
        Me.ImageList_Style.Images.SetKeyName(5, "6.bmp")
        Me.ImageList_Style.Images.SetKeyName(6, "7.bmp")
        Me.ImageList_Style.Images.SetKeyName(7, "8.bmp")
        Me.ImageList_Style.Images.SetKeyName(8, "9.bmp")
        Me.ImageList_Style.Images.SetKeyName(9, "10.bmp")
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(403, 299)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 2
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(322, 299)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'FontDialog1
        '
        Me.FontDialog1.Color = System.Drawing.SystemColors.ControlText
        '
        'frm_settings
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(485, 328)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_settings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.gbIndexDataUpdate.ResumeLayout(False)
        Me.gbIndexDataUpdate.PerformLayout()
        Me.gbDataUpdate.ResumeLayout(False)
        Me.gbDataUpdate.PerformLayout()
        Me.rlGroupBoxAutoupdate.ResumeLayout(False)
        Me.rlGroupBoxAutoupdate.PerformLayout()
        CType(Me.nud_interval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMetaStock.ResumeLayout(False)
        Me.rlGroupBoxCompanySelection.ResumeLayout(False)
        Me.rlGroupBoxCompanySelection.PerformLayout()
        Me.grpMetaStockUpdateOptions.ResumeLayout(False)
        Me.grpMetaStockUpdateOptions.PerformLayout()
        Me.tabInternetConnection.ResumeLayout(False)
        Me.rlGroupBoxIuseProxy.ResumeLayout(False)
        Me.rlGroupBoxIuseProxy.PerformLayout()
        Me.rlGroupBoxProxy.ResumeLayout(False)
        Me.rlGroupBoxProxy.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tabMetaStock As System.Windows.Forms.TabPage
    Friend WithEvents tabInternetConnection As System.Windows.Forms.TabPage
    Friend WithEvents lbl_IntCon1 As System.Windows.Forms.Label
    Friend WithEvents chkbox_IuseProxyServer As System.Windows.Forms.CheckBox
    Friend WithEvents txtbox_ServerPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtbox_ServerUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtbox_ServerName As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblUsername As System.Windows.Forms.Label
    Friend WithEvents lblport As System.Windows.Forms.Label
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents chkbox_UpdateMetaStockWithTickerChart As System.Windows.Forms.CheckBox
    Friend WithEvents lblMetaStockOutput As System.Windows.Forms.Label
    Friend WithEvents btnRebuildMSData As System.Windows.Forms.Button
    Friend WithEvents txtbox_ServerPort As System.Windows.Forms.TextBox
    Friend WithEvents rlGroupBoxCompanySelection As cntl_GroupBoxEx
    Friend WithEvents rlGroupBoxProxy As cntl_GroupBoxEx
    Friend WithEvents rlGroupBoxIuseProxy As cntl_GroupBoxEx
    Friend WithEvents txtbox_MetaStockOutputDirectory As System.Windows.Forms.TextBox
    Friend WithEvents rlGroupBoxAutoupdate As cntl_GroupBoxEx
    Friend WithEvents lblMinutes As System.Windows.Forms.Label
    Friend WithEvents nud_interval As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkbox_IuseAutoUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents ImageList_Weight As System.Windows.Forms.ImageList
    Friend WithEvents ImageList_Style As System.Windows.Forms.ImageList
    Friend WithEvents btnBrowseMSDirectory As System.Windows.Forms.Button
    Friend WithEvents chk_UseIntraday15minDataWithMetaStock As System.Windows.Forms.CheckBox
    Friend WithEvents chk_UseDailyDataWithMetaStock As System.Windows.Forms.CheckBox
    Friend WithEvents gbDataUpdate As cntl_GroupBoxEx
    Friend WithEvents cmbMetaMarkets As System.Windows.Forms.ComboBox
    Friend WithEvents lblMarketOrWatchList As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents cbUpdateIntradayData As System.Windows.Forms.CheckBox
    Friend WithEvents chk_UseIntraday1minDataWithMetaStock As System.Windows.Forms.CheckBox
    Friend WithEvents grpMetaStockUpdateOptions As cntl_GroupBoxEx
    Friend WithEvents gbIndexDataUpdate As cntl_GroupBoxEx
    Friend WithEvents rdbValue As System.Windows.Forms.RadioButton
    Friend WithEvents rdbNumberOfShares As System.Windows.Forms.RadioButton
    Friend WithEvents rdbUpdateAllIntradayData As System.Windows.Forms.RadioButton
    Friend WithEvents rdbUpdate15minDataOnly As System.Windows.Forms.RadioButton
    Friend WithEvents cbChartCenterMetaStock As System.Windows.Forms.CheckBox
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
End Class
