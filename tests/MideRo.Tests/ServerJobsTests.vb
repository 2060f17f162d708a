Imports System.Net

''' <summary>
''' The program's jobs that talk to the maker's servers, against the server stand-in (stubs/Servers) started
''' on free loopback ports: the registry's proxy setting and live port point the program at it. Import, update and
''' activation are behind the stored-credentials gate; their tests begin at the code after it.
''' </summary>
Partial Public Class MideRoTests

    ''' <summary>
    ''' Starts the stand-in, points the registry's proxy at it and gives the test an empty database of its own. Its
    ''' output (ports first, then one line a request) goes to the log.
    ''' </summary>
    Private Shared Function StartServers(ByVal log As Concurrent.ConcurrentQueue(Of String)) As Process
        Dim exe As String = IO.Path.GetFullPath(AppDomain.CurrentDomain.BaseDirectory & "/../../../../../stubs/Servers/bin/Debug/net48/Servers.exe")
        Dim servers As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ --http 0 --live 0") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        AddHandler servers.OutputDataReceived, Sub(s, e) log.Enqueue(e.Data)
        servers.BeginOutputReadLine()
        WaitFor(Function() log.Count >= 3)
        SharedDB = UseOwnDatabase()
        cls_Globals.RegistryManger = New cls_Registry With {.IUseProxyServer = "True", .ProxyServerName = "127.0.0.1", .ProxyServerPort = Port(log, 1)}
        cls_Globals.DB_Manager = New cls_DatabaseOperation
        cls_Globals.RegistryManger.DontShowWhatsNewVersionNumber = cls_Globals.DB_Manager.GetTickerChartTrendVersion()
        ' The stand-in answers https inside the proxy's tunnel with a certificate of its own, trusted here for the maker's hosts only.
        ServicePointManager.ServerCertificateValidationCallback = Function(sender, cert, chain, errors) errors = Security.SslPolicyErrors.None OrElse DirectCast(sender, HttpWebRequest).Host.EndsWith(".charting.example")
        Return servers
    End Function

    Private Shared SharedDB As String

    ''' <summary>Stops the stand-in and gives the other tests back their database, with no proxy.</summary>
    Private Shared Sub StopServers(ByVal servers As Process)
        servers.Kill()
        cls_Globals.flatDBPath = SharedDB
        cls_Globals.RegistryManger.IUseProxyServer = "False"
    End Sub

    ''' <summary>The stand-in's log lines of requests for that page, once there are as many as expected.</summary>
    Private Shared Function Requests(ByVal log As Concurrent.ConcurrentQueue(Of String), ByVal page As String, ByVal count As Integer) As String()
        WaitFor(Function() log.Where(Function(l) l IsNot Nothing AndAlso l.Contains(page)).Count() >= count)
        Return log.Where(Function(l) l IsNot Nothing AndAlso l.Contains(page)).ToArray()
    End Function

    ''' <summary>The port the stand-in printed on that line of its output (1 http, 2 live).</summary>
    Private Shared Function Port(ByVal log As Concurrent.ConcurrentQueue(Of String), ByVal line As Integer) As Integer
        Return CInt(log.ElementAt(line).Split(":"c)(1).Split(" "c)(0))
    End Function

    Private Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(30)
        While Not done() AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Private Shared Function Quotes(ByVal companyID As Integer, ByVal interval As ChartControl.cls_Globals.EnumIntervals) As Double()()
        Return cls_Globals.DB_Manager.GetCompanyData(companyID, ChartControl.cls_Globals.EnumPeriods.All, interval, False, Nothing)
    End Function

    ''' <summary>Presses OK in the import window once its import is over.</summary>
    Private Shared Function AnswerImport() As Timer
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each import As frm_ImportFromFile In Application.OpenForms.OfType(Of frm_ImportFromFile).ToArray()
                                       If import.lblStatus.Text.EndsWith("successfully") OrElse import.lblStatus.Text.EndsWith("failed") Then import.btnOK.PerformClick()
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    <Fact>
    Public Sub AddMarketListsTheStandInsMarketsAndImportsTheChosenOne()
        Dim log As New Concurrent.ConcurrentQueue(Of String)
        Using servers As Process = StartServers(log)
            Try
                Using dialogs As Timer = AnswerDialogs(), importing As Timer = AnswerImport()
                    Dim main As frm_Main = StartMain()
                    Dim add As New frm_AddMarket
                    add.Show(main)
                    add.btnShowMarkets.PerformClick()
                    WaitFor(Function() add.pnlAvailableMarkets.Controls.Count = 4)
                    Dim links() As LinkLabel = add.pnlAvailableMarkets.Controls.OfType(Of LinkLabel).OrderBy(Function(l) l.Links(0).LinkData).ToArray()
                    Assert.Equal({"XMKT", "YMKT"}, add.pnlAvailableMarkets.Controls.OfType(Of Label).Where(Function(l) Not TypeOf l Is LinkLabel).Select(Function(l) l.Text.Substring(36, 4)))
                    Assert.Equal(2, links.Length)

                    ' The link of the first market downloads its zip and imports it; the list then offers only the other one.
                    GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(links(0), {New LinkLabelLinkClickedEventArgs(links(0).Links(0))})
                    Assert.Equal(1, add.pnlAvailableMarkets.Controls.OfType(Of LinkLabel).Count)
                    Assert.Equal("1", main.cmboMarkets.SelectedValue)
                    Assert.Equal({"100", "101", "102"}, Enumerable.Range(0, main.IGrid1.Rows.Count).Select(Function(i) CStr(main.IGrid1.Rows(i).Cells("ID").Value)).OrderBy(Function(id) id))
                    Assert.Equal(45, Quotes(101, ChartControl.cls_Globals.EnumIntervals.OneMinute)(0).Length)

                    ' A list with no entries is said so.
                    Dim said As New List(Of String)
                    Using ReadMessages(said)
                        GetType(frm_AddMarket).GetField("m_XML_Markets", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(add, "")
                        GetType(frm_AddMarket).GetMethod("HideWaitingImage", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(add, Nothing)
                    End Using
                    Assert.Equal("There is no available markets!", Assert.Single(said))

                    ' A market zip the server doesn't have: the update says it failed and opens no import.
                    Using missing As New frm_AddMarketUpdator("http://www.charting.example/markets/NONE.c1zip")
                        missing.Show(add)
                        WaitFor(Function() missing.btnOK.Enabled)
                        Assert.Equal("An error has occured during update market data.", missing.lblStatus.Text)
                    End Using
                    add.Close()
                    CloseMain(main)
                End Using
            Finally
                StopServers(servers)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ImportFromFileStoresTheMarketsFileInTheDatabase()
        Dim log As New Concurrent.ConcurrentQueue(Of String)
        Using servers As Process = StartServers(log)
            Try
                Dim file As String = Root & "/YMKT.c1zip"
                Using client As New WebClient With {.Proxy = New WebProxy("127.0.0.1", Port(log, 1))}
                    client.DownloadFile("http://www.charting.example/markets/YMKT.c1zip", file)
                End Using
                Using dialogs As Timer = AnswerDialogs(), importing As Timer = AnswerImport()
                    Dim main As frm_Main = StartMain()
                    ' As the menu item does once it is past the stored credentials and the file dialog.
                    Dim import As New frm_ImportFromFile(file)
                    import.ShowDialog(main)
                    Assert.Equal("Import of historical data was completed successfully", import.lblStatus.Text)
                    Assert.Equal("Sample Bourse", cls_Globals.DB_Manager.GetEnglishMarketName(2))
                    Assert.Equal({"YIDX.YMKT", "CRUX.YMKT"}, {cls_Globals.DB_Manager.CompanyTicker(200), cls_Globals.DB_Manager.CompanyTicker(201)})
                    Dim crux()() As Double = Quotes(201, ChartControl.cls_Globals.EnumIntervals.Daily)
                    Assert.Equal(35, crux(0).Length)
                    Assert.Equal(7.54, crux(3).Last(), 2)
                    Assert.Equal(New Date(2024, 3, 29).ToOADate(), crux(5).Last())
                    CloseMain(main)
                End Using
            Finally
                StopServers(servers)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub UpdateViaInternetAndAutoUpdateStoreTheStandInsQuotes()
        Dim log As New Concurrent.ConcurrentQueue(Of String)
        Using servers As Process = StartServers(log)
            Try
                cls_Globals.DB_Manager.ImportMarket(MarketFolder("1", "XMKT"))
                cls_Globals.DB_Manager.ImportMarket(MarketFolder("2", "YMKT"))
                Using AnswerDialogs()
                    Dim main As frm_Main = StartMain()
                    ' As the menu item does once it is past the stored credentials.
                    Dim updater As frm_DataUpdater = frm_DataUpdater.Instance(main, "Update Data Via Internet")
                    WaitFor(Function() updater.Controls(2).Text = "Close")
                    Assert.True(updater.Visible)
                    Assert.Equal({"ACME.XMKT", "CRUX.YMKT"}, {cls_Globals.DB_Manager.CompanyTicker(101), cls_Globals.DB_Manager.CompanyTicker(201)})
                    Assert.Equal(35, Quotes(101, ChartControl.cls_Globals.EnumIntervals.Daily)(0).Length)
                    Assert.Equal(42.24, Quotes(101, ChartControl.cls_Globals.EnumIntervals.Daily)(3).Last(), 2)
                    Assert.Equal(7.54, Quotes(201, ChartControl.cls_Globals.EnumIntervals.Daily)(3).Last(), 2)
                    Assert.Equal(45, Quotes(101, ChartControl.cls_Globals.EnumIntervals.OneMinute)(0).Length)
                    ' An answer of the message kind ("cf#:020|") shows the server's message.
                    IO.File.WriteAllText(cls_Globals.pathDataDownloadedFile, "TickerChartTrend|" & vbCrLf & "cf#:020|" & vbLf & "Wrong user name." & vbCrLf & "cf#:022|")
                    GetType(cls_DataLoader).GetMethod("ProcessData", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Field(updater, "m_Loader"), Nothing)
                    Assert.Equal("Wrong user name.", updater.Controls(0).Text)
                    ' A split stored where the decimal separator is a comma (as on the update's own thread there) reads back as sent.
                    Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                    Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                    cls_Globals.DB_Manager.InsertSplit("2024-03-11|101|1.5|40.5|41|40|40.25|1000|40250|Y")
                    Threading.Thread.CurrentThread.CurrentCulture = culture
                    Dim split As Data.DataRow = New cls_DatabaseOperation().GetCompanyDailySplits(101, "DESC")(0)
                    Assert.Equal({1.5F, 40.5F}, {split("temp_P"), split("temp_O")})
                    updater.Close()

                    ' The auto-update timer's update runs hidden, asks for what is newer than the time tags the first one
                    ' stored, and closes itself.
                    updater = frm_DataUpdater.Instance(main, "Updating Data...", False, True)
                    WaitFor(Function() updater.IsDisposed)
                    Assert.False(updater.Visible)
                    Assert.Contains("DataLoader_v2.aspx1,20240329000000,0_", Requests(log, "DataLoader_v2.aspx", 2)(1))
                    Assert.Equal(35, Quotes(101, ChartControl.cls_Globals.EnumIntervals.Daily)(0).Length)
                    CloseMain(main)
                End Using
            Finally
                StopServers(servers)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub PinLoginAndActivationAreRefusedByTheStandIn()
        Dim log As New Concurrent.ConcurrentQueue(Of String)
        Using servers As Process = StartServers(log)
            Try
                ' English, as the main window sets it at its start.
                cls_Globals.language = "en"
                Dim login As New frm_Login, shown As New List(Of String)
                Using timer As New Timer With {.Interval = 100}
                    AddHandler timer.Tick, Sub()
                                               For Each form As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                                   ' With no PIN stored the activation window asks for one first: cancelled, as a user without one does.
                                                   If TypeOf form Is frm_Login AndAlso form IsNot login Then DirectCast(form, frm_Login).btnCancel.PerformClick()
                                                   If TypeOf form Is frmCustomMsgBox Then
                                                       ' The login's refusal offers OK alone.
                                                       Dim box As frmCustomMsgBox = DirectCast(form, frmCustomMsgBox)
                                                       shown.Add(form.Text & ":" & String.Join(",", {box.btnOK, box.btnYes, box.btnNo, box.btnCancel}.Where(Function(b) b.Visible).Select(Function(b) b.Name)))
                                                       form.Close()
                                                   ElseIf form.GetType().Name = "MessageBoxForm" Then
                                                       shown.Add(form.Text)
                                                       form.Close()
                                                   End If
                                               Next
                                           End Sub
                    timer.Start()
                    login.Show()
                    login.txtUserName.Text = "user"
                    ' Enter with no PIN only moves to the PIN box.
                    GetType(Control).GetMethod("OnKeyUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(login.txtPassword, {New KeyEventArgs(Keys.Enter)})
                    login.txtPassword.Text = "1234"
                    login.btnOK.PerformClick()
                    Assert.Equal({"Error Message:btnOK"}, shown)
                    login.Close()

                    Dim activation As New frm_ActivationCode
                    activation.Show()
                    activation.txtActivationCode.Text = "12345"
                    activation.btnOK.PerformClick()
                    Assert.Equal({"Error Message:btnOK", "Messages"}, shown)
                    activation.Close()
                End Using
                Assert.Contains("?UserName=USER&PinCode=1234&", Assert.Single(Requests(log, "ActivateTickerChart", 1)))
                Assert.Contains("&ActivationCode=12345&", Assert.Single(Requests(log, "Process-Activation-Code.aspx", 1)))
                Assert.Equal({"", ""}, {cls_Globals.RegistryManger.UserName, cls_Globals.RegistryManger.UserPassword})
                ' A refusal text with a code past the decoder's table, or a lead code at its end, keeps the rest of its text.
                Assert.Equal("PIN " & ChrW(170), cls_Globals.DecodeUTF8("PIN " & ChrW(217) & ChrW(170) & ChrW(216)))
            Finally
                StopServers(servers)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub LiveClientConnectsAndItsFramesReachTheDatabaseAndTheOpenChart()
        Dim log As New Concurrent.ConcurrentQueue(Of String)
        Using servers As Process = StartServers(log)
            Try
                cls_Globals.DB_Manager.ImportMarket(MarketFolder("1", "XMKT"))
                cls_Globals.DB_Manager.InsertCompany(Join({"101|10|ACME|1|Acme|Acme|10|N|Y", "102|20|BOLT|1|Bolt|Bolt|20|N|Y"}, vbNewLine))
                cls_Globals.RegistryManger.ChartCenterPort = Port(log, 2)
                Using AnswerDialogs()
                    Dim main As frm_Main = StartMain()
                    ' The chart window the live server's open-chart command opens.
                    main.OnProcessOpenNewChart("ACME.XMKT")
                    Dim chart As frm_Chart = main.m_ActiveChartControl
                    Dim field As Func(Of String, String) = Function(name) GetType(frm_Chart).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(chart)
                    ' (The client reconnects after 10 s without data, which a busy test run can cause.)
                    WaitFor(Function() field("lastClose") IsNot Nothing AndAlso Quotes(102, ChartControl.cls_Globals.EnumIntervals.Daily)(5).Length > 0 AndAlso main.lblConnectionLog.Text = "Connected")
                    Assert.Equal("Connected", main.lblConnectionLog.Text)
                    ' The day's quote, moved a little from the last close of the stand-in's data, in the database and the chart window.
                    Assert.Equal(Date.Today.ToString("yyyy-MM-dd"), field("lastDateTime"))
                    Assert.InRange(CDbl(field("lastClose")), 42.0, 42.5)
                    ' A locale with a decimal comma reads the feed's prices as written, with a point.
                    Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                    Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                    chart.pushRealTimeData("DAY.ACME.XMKT", "ReadRealTime", False, Nothing, Nothing, Nothing, Nothing, "42.75", Nothing, Nothing)
                    Threading.Thread.CurrentThread.CurrentCulture = culture
                    Assert.Equal(42.75, CDbl(MideRoTests.Field(chart.TickerChartChartControl1, "m_dClose")))
                    For Each quote In {New With {.ID = 101, .Close = 42.24}, New With {.ID = 102, .Close = 19.8}}
                        Dim day()() As Double = Quotes(quote.ID, ChartControl.cls_Globals.EnumIntervals.Daily)
                        Assert.Equal(Date.Today.ToOADate(), day(5).Single())
                        Assert.InRange(day(3).Single(), quote.Close * 0.99, quote.Close * 1.01)
                    Next
                    CloseMain(main)
                End Using
            Finally
                StopServers(servers)
            End Try
        End Using
    End Sub

End Class
