' Holds the main window's state and its constructor, which starts the application in a fixed
' order: a single-instance check, culture setup, registry settings and language, the database
' connection, the splash screen, localized controls, the grids, and finally the live client wired
' to this form's handlers. Several shared globals (MainMDI, RegistryManger, DB_Manager,
' LiveClient) are assigned along the way. A failing step is only logged, and the steps after it
' are skipped.
Imports ChartControl.cls_Globals
Imports MideRo.ColorLib
Imports Newtonsoft.Json
Imports RalreVel.Utils
Imports System.Threading
Imports System.ComponentModel

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    Dim m_BodyBoldFont As Font = New Font(tgen_BodyBoldFontName, 9, FontStyle.Bold)
    Dim m_BodyRegularFont As Font = New Font(tgen_BodyRegularFontName, 9, FontStyle.Regular)
    Dim m_HeaderBackColor As Color = Color.FromArgb(224, 224, 224)
    Public isLoading As Boolean = False
    Dim isCtrlDown As Boolean = False
    Dim reloadLiveChartObject As Object = New Object()
    Dim IsLiveAsktoClose As Boolean = False
    Dim m_CurrentChartTemplatePath As String = ""
    ''' <summary>
    ''' The 5 is only an initial capacity; a Queue grows past it on its own.
    ''' </summary>
    Dim m_LastLoadedChartTemplatesStack As System.Collections.Queue = New System.Collections.Queue(5)
    Dim reFillGrid As Boolean = False
    Dim showsReceiveIcon As Boolean = True
    Public WithEvents m_ActiveChartControl As frm_Chart
    Private WithEvents m_AutoUpdate As cls_DataLoader

#End Region

#Region "SHARED DECLARATIONS"

    Private WithEvents Object_Manager As RalreVel.TickerDrawing.ObjectManager

#End Region

#Region "Constructor"

    Public Sub New()
        MyBase.New()
        Try
            MainMDI = Me

            isBooting = True
            isLoading = True
            'This call is required by the Windows Form Designer.
            InitializeComponent()
            Dim myApplicationCreated As Boolean = False
            ' The mutex is requested with initial ownership, and myApplicationCreated comes back
            ' False when another process already holds one with this name, so a second copy exits
            ' at once; keeping it in a field keeps it alive.
            myRunningApplication = New System.Threading.Mutex(True, "TickerChartTrend", myApplicationCreated)
            If Not (myApplicationCreated) Then
                Environment.Exit(0)

            End If

            My.Application.Culture.ClearCachedData()
            My.Application.ChangeCulture("en")
            My.Application.ChangeUICulture("en-Us")
            Dim info As New System.Globalization.CultureInfo(System.Globalization.CultureInfo.CurrentCulture.Name, True)
            System.Threading.Thread.CurrentThread.CurrentCulture = info
            ' This changes the culture just assigned to the thread, so dates format as
            ' year/month/day with no zero padding.
            System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern = "yyyy/M/d"

            RegistryManger = New cls_Registry()
            ReadRegistry()

            ' With no stored language, the dialog asks for one and the choice is then read back
            ' from RegistryManger.
            If Trim(RegistryManger.TickerChartLanguage) = "" Then
                Dim TickerChartDefaultLanguage As New frm_DefaultLanguage
                TickerChartDefaultLanguage.ShowDialog()
                cls_Globals.language = Trim(RegistryManger.TickerChartLanguage)
            End If

            ' Only "ar" maps to ARABIC; any other value, empty included, becomes ENGLISH.
            ChartControl.cls_Globals.language = If(cls_Globals.language = "ar", "ARABIC", "ENGLISH")


            ' This is a plain string test, so any value other than "False", empty included, takes
            ' the Else branch.
            If RegistryManger.NewFlatFiles = "False" Then

                frm_InitApplicationForFirstTime.ShowInitForm()
                ' DoEvents lets the init form paint before the blocking database setup and the
                ' three-second sleep hold the UI thread.
                Windows.Forms.Application.DoEvents()

                'connect with database
                DB_Manager = New cls_DatabaseOperation

                Threading.Thread.Sleep(3000)
                frm_InitApplicationForFirstTime.CloseForm()
            Else
                DB_Manager = New cls_DatabaseOperation
            End If

            m_TickerChartSplashScreen = New frm_SplashScreen
            m_TickerChartSplashScreen.Show(Me)
            ' Update paints the splash screen right away, since the rest of the constructor keeps
            ' the UI thread busy.
            m_TickerChartSplashScreen.Update()
            SBIUserName.Text = cls_TextTranslation.ArabizingFormText("Welcome", 203) & ", " & RegistryManger.UserName

            GetSubscriptionExpireDate()

            SetCtrlDirection()
            SetCtrlText()
            SetCtrlVisability()

            ' Each grid's column data set is created and filled before its grid is built.
            InitColumnDataSet()
            PapulatingMainColumnDataSet()

            InitMainGrid()

            InitAnnColumnDataSet()
            PapulatingAnnouncementColumnDataSet()
            InitAnnouncementGrid()

            MetaStockManager = New cls_TickerChart_MetaStock
            ' The live client gets this form and delegates to its handlers, so pushed data and
            ' chart requests arrive through frm_Main's methods.
            LiveClient = New cls_LiveClient(Me, AddressOf onPushRealTimeData, AddressOf OnReloadLiveChart, AddressOf OnOpenNewChart, AddressOf OnShowHideTickerChart, AddressOf OnCloseChartCenter, AddressOf OnRecieveRealTimeData, AddressOf OnRefreshStatusStrip, AddressOf OnShowDownoladingLiveDataImage)

            cls_Globals.ServerLogger = ServerLogger.Instance()
            DrawingToolStrip = DrawingsQuickAccessToolStrip
            DrawingToolStrip.InitDrawings(language)

            ChartControl.cls_Globals.CurrentApplicationVersion = RegistryManger.TickerChartTrendVersion
            ChartControl.cls_Globals.UserName = RegistryManger.UserName
            ChartControl.cls_Globals.EnableExceptionLogs = RegistryManger.EnableExceptionLogs
            ChartControl.cls_Globals.EnableUsageLogs = RegistryManger.EnableUsageLogs
            ChartControl.cls_Globals.InternetConnectionStatus = RegistryManger.InternetConnectionStatus
            ChartControl.cls_Globals.MainFormReference = Me

        Catch Ex As Exception
            ErrorLog(Ex)
        End Try
        ' This runs after the Try, so the loading flag is cleared even when a step failed;
        ' isBooting stays set.
        isLoading = False
    End Sub

#End Region

End Class
