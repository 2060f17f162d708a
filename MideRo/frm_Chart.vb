' Declares the chart window as a Windows Forms form that also implements IChartDataSource,
' together with its designer-managed disposal, its menu and tool strip controls, and the hosted
' TickerChartChartControl. The remaining fields hold per-chart state: the selected company, period
' and interval, the previous company and interval, unsized arrays for open, high, low, close,
' volume and date values, a thread slot, a delegate slot, and the last received values kept as
' strings. Every field starts at its type default (Nothing, 0 or False) until assigned.
Imports System.Windows.Forms
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Threading
Imports System.Data.SqlClient
Imports OfficePickers.ColorPicker
Imports RalreVel.TickerDrawing.cls_TickerDrawing
Imports System.Drawing
Imports TenTec.Windows.iGridLib
Imports RalreVel.TickerForm
Imports ChartControl

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Chart
    Inherits System.Windows.Forms.Form
    Implements IChartDataSource

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose call, when disposing is True. During
        ' finalization other managed objects may already be gone, so they are left alone.
        ' components stays Nothing when the designer added nothing to it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases and comes last, so the form's own handle and controls
        ' are released after the component list.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these items' events through Handles clauses, and assigning
    ''' a new object to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents YAxisPropertiesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ShowVerticalGridToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As ToolStripSeparator
    Friend WithEvents XAxisPropertiesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RescaleYAxisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditPointsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator43 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChartBackgroundToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These are labels rather than menu items, so they show text in the strip instead of acting as
    ''' commands.
    ''' </summary>
    Friend WithEvents TSMI_MainCompanyName As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SymbolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PeriodToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IntervalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowVolumeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowChartValuesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseChartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_YCompanyName As ToolStripLabel
    Friend WithEvents TSMI_XCompanyName As ToolStripLabel
    Friend WithEvents TSMI_SeriesCompanyName As ToolStripLabel
    Friend WithEvents TSMI_LabelCompanyName As ToolStripLabel
    Friend WithEvents Color2ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UpColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UseSameColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picWaitingData As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MyTechnicalDrawingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportTechnicalDrawingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportTechnicalDrawingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveTechnicalDrawingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllCompaniesDrawingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThisCompanyDrawingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TickerChartChartControl1 As ChartControl.TickerChartChartControl

#Region "Properties"
    ''' <summary>
    ''' The company is held as an integer identifier, and the period and interval use the chart
    ''' control's own enumerations.
    ''' </summary>
    Private m_CompanyID As Integer
    Private m_CompanyPeriod As ChartControl.cls_Globals.EnumPeriods
    Private m_CompanyInterval As ChartControl.cls_Globals.EnumIntervals
    Private m_formulaUpColorPicker As OfficeColorPicker
    Private m_formulaDownColorPicker As OfficeColorPicker
    Private m_colorPicker As OfficeColorPicker
    ''' <summary>
    ''' Dim at class level declares a Private field, the same as the Private declarations above.
    ''' </summary>
    Dim downloadingMessage As String

#End Region

#Region "Declare"

    ''' <summary>
    ''' This is Nothing until a thread is assigned.
    ''' </summary>
    Dim m_threadOnLoadData As Threading.Thread
    ''' <summary>
    ''' It is stored as a String while m_CompanyID is an Integer, so comparing the two needs a
    ''' conversion.
    ''' </summary>
    Dim m_PreCompanyID As String
    Dim m_PreCompanyInterval As ChartControl.cls_Globals.EnumIntervals
    ''' <summary>
    ''' These arrays are declared without bounds, so each is Nothing until assigned, and reading
    ''' Length before then throws. Dates are held as Double values, not Date.
    ''' </summary>
    Dim m_Open() As Double
    Dim m_High() As Double
    Dim m_Low() As Double
    Dim m_Close() As Double
    Dim m_Volume() As Double
    Dim m_Date() As Double
    Dim m_rowSplit() As DataRow
    ''' <summary>
    ''' This is an untyped ArrayList, so items come back as Object and must be cast.
    ''' </summary>
    Dim arrListDataPackets As ArrayList

    Dim directDataToChart As Boolean

    ''' <summary>
    ''' This is Nothing until a DelegatePostLoadData instance is assigned, and invoking it before
    ''' then throws.
    ''' </summary>
    Dim m_DelPostLoadData As DelegatePostLoadData

    Dim postLoadDataObject As Object

    ''' <summary>
    ''' The latest values are kept as text, so any arithmetic on them requires parsing first.
    ''' </summary>
    Dim lastDateTime As String
    Dim lastOpen As String
    Dim lastHigh As String
    Dim lastLow As String
    Dim lastClose As String
    Dim lastVolume As String
    Dim lastAmount As String

    Dim pushRealTimeDataObject As Object
    Dim addingNewPacketObject As Object
#End Region


End Class
