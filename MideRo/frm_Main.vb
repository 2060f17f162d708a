' Declarations for the designer-generated main form: the controls it holds, such as the watch-list
' context menu, the status-bar labels, the drawing toolbars, a suggestion text box and iGrid
' styles. It also holds state for booting, grid row positions, column and announcement datasets
' and an announcement window. Win32 user32 functions and ShowWindow command constants are declared
' alongside for working with native window handles. All of this is shared with the other parts of
' the partial class frm_Main.
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Data
Imports System.Data.SqlClient
Imports ProviderManagerLib
Imports RalreVel.TickerDrawing
Imports System.Threading
Imports RalreVel.TickerForm
Imports System.ComponentModel

Imports cntl_TextBox
Imports ChartControl.Drawings

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in other parts of frm_Main attach through Handles clauses, and
    ''' assigning a different control to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents CMS_WatchList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TMSI_CompanyName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_OpenInNewTab As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_AddCompany As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_RemoveCompany As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblConnectionLog As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SBI_Connection As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SBI_downloading As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSP_MyTechnicalDrawings As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ImportTechnicalDrawingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportTechnicalDrawingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveTechnicalDrawingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllCompaniesDrawingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThisCompanyDrawingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RemoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpandToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ShrinkToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtSuggestions As cntrl_TextBox
    Friend WithEvents tsmiIchimokuKinkoHyo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WhatsNewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IGrid2DefaultColHdrStyle1 As TenTec.Windows.iGridLib.iGColHdrStyle
    Friend WithEvents IGrid2DefaultCellStyle1 As TenTec.Windows.iGridLib.iGCellStyle
    Friend WithEvents DrawingsQuickAccessToolStrip As ChartControl.DrawingsQuickAccessToolBar

    'System variables
    Private m_TickerChartSplashScreen As frm_SplashScreen

    ''' <summary>
    ''' Storing the mutex in an instance field keeps it referenced for as long as the form itself is
    ''' reachable.
    ''' </summary>
    Private myRunningApplication As System.Threading.Mutex 'Thread Running 
    ''' <summary>
    ''' Because it is Shared, this one toolbar reference is common to every frm_Main instance,
    ''' unlike DrawingsQuickAccessToolStrip above, which each instance holds separately.
    ''' </summary>
    Friend Shared WithEvents DrawingToolStrip As ChartControl.DrawingsQuickAccessToolBar

    'Very Important Boot and Load Properties
    Private isBooting As Boolean

    ''' <summary>
    ''' Integer fields start at 0, which is also a valid first-row index, so the default value alone
    ''' cannot mean "no row selected".
    ''' </summary>
    Private Grid1RowIndex As Integer
    Private m_dsColumns As DataSet
    Private GridAnnouncementRowIndex As Integer

    Private dsAnnouncements As DataSet
    Private myFormMarketAnn As frm_ShowMarketAnn

    ''' <summary>
    ''' These are the standard Win32 nCmdShow values for ShowWindowAsync below; without an As
    ''' clause, each constant takes the Integer type of its literal. Values 6 to 8 are not declared.
    ''' </summary>
    Const SW_HIDE = 0
    Const SW_SHOWNORMAL = 1
    Const SW_SHOWMINIMIZED = 2
    Const SW_SHOWMAXIMIZED = 3
    Const SW_SHOWNOACTIVATE = 4
    Const SW_SHOW = 5
    Const SW_RESTORE = 9

    Private indicnames As String()

    ''' <summary>
    ''' Each Declare binds to the user32 export of the same name. ShowWindowAsync posts the show
    ''' command to the thread that owns the window instead of waiting for that thread to process it.
    ''' </summary>
    Private Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean
    Private Declare Function ShowWindowAsync Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    Private Declare Function IsIconic Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean
    Private Declare Function BringWindowToTop Lib "user32.dll" (ByVal hWnd As IntPtr) As Long
End Class
