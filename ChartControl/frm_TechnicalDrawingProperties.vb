' Declares the designer-managed side of a Windows Forms dialog for editing technical drawing
' properties: the child controls it hosts, a shared table of editable property configurations,
' per-instance state for the selected drawing and chart, and the disposal of its component
' container. The controls are WithEvents fields, so handlers can attach to them through Handles
' clauses, and the form implements ISyncronizable. A GDI import that builds rounded-rectangle
' regions and a drop-shadow class-style constant are declared alongside.
Imports System.Runtime.InteropServices
Imports RalreVel.LineStyle
Imports System.Drawing.Drawing2D
Imports RalreVel.TechnicalDrawing
Imports RalreVel
Imports RalreVel.TickerDrawing
Imports RalreVel.TickerForm

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_TechnicalDrawingProperties
    Inherits System.Windows.Forms.Form
    Implements ISyncronizable

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets code in the same assembly reach each control and lets methods bind to
    ''' its events with Handles clauses; assigning a new control to a field moves those handlers to
    ''' the new instance.
    ''' </summary>
    Friend WithEvents btnAddNewSplit As System.Windows.Forms.Button
    Friend WithEvents lstSplits As System.Windows.Forms.ListView
    Friend WithEvents CH_Split As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblNewSplit As System.Windows.Forms.Label
    Friend WithEvents txtNewSplit As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnRestoreDefaults As System.Windows.Forms.Button
    Friend WithEvents btnSetAsDefaults As System.Windows.Forms.Button
    Friend WithEvents tabSplitsColor As System.Windows.Forms.TabPage
    Friend WithEvents ViewSplitsPanel As ChartControl.cntrl_PanleEx
    Friend WithEvents ColumnCaptionPanel As ChartControl.cntrl_PanleEx
    Friend WithEvents AddSplitPanel As ChartControl.cntrl_PanleEx
    Friend WithEvents AddSplitColumnsPanel As ChartControl.cntrl_PanleEx
    Friend WithEvents FillTransparncyTrackBar As ChartControl.TransparncyTrackBar
    Friend WithEvents groupBoxSize As ChartControl.cntl_GroupBoxEx
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents numericUpDownRadius As System.Windows.Forms.NumericUpDown
    Friend WithEvents groupBoxLine As ChartControl.cntl_GroupBoxEx
    Friend WithEvents cmboLineStyle As ChartControl.cntrl_ComboIcon
    Friend WithEvents lineSizeBar As ChartControl.LineWidthBar
    Friend WithEvents chkVisible As System.Windows.Forms.CheckBox
    Friend WithEvents FontButton As System.Windows.Forms.Button
    Friend WithEvents BackGroundCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents groupBoxBackground As ChartControl.cntl_GroupBoxEx
    Friend WithEvents BGTransparncyTrackBar As ChartControl.TransparncyTrackBar
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents groupBoxSplitSettings As ChartControl.cntl_GroupBoxEx
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents grpTextAlignements As ChartControl.cntl_GroupBoxEx
    Friend WithEvents groupBoxText As ChartControl.cntl_GroupBoxEx
    Friend WithEvents TransparncyTrackBar2 As ChartControl.TransparncyTrackBar
    Friend WithEvents lblTextTransparancy As System.Windows.Forms.Label
    Friend WithEvents btnTextFont As System.Windows.Forms.Button
    Friend WithEvents cmboTextHorizontalAlign As System.Windows.Forms.ComboBox
    Friend WithEvents cmboTextVerticalAlign As System.Windows.Forms.ComboBox
    Friend WithEvents lblTextColor As System.Windows.Forms.Label
    Friend WithEvents lblTextHorizontalAlign As System.Windows.Forms.Label
    Friend WithEvents lblTextVerticalAlign As System.Windows.Forms.Label
    Friend WithEvents btnRestoreDrawingDefautls As System.Windows.Forms.Button
    Friend WithEvents chooseColorLineColor As ChartControl.cntrl_ChooseColorIcon
    Friend WithEvents chooseColorFillColor As ChartControl.cntrl_ChooseColorIcon
    Friend WithEvents choserTextColor As ChartControl.cntrl_ChooseColorIcon
    Friend WithEvents btnSetDrawingDefault As System.Windows.Forms.Button

    ''' <summary>
    ''' Shared, so one dictionary keyed by string serves every instance of the form; it starts as
    ''' Nothing and is not created by this declaration.
    ''' </summary>
    Private Shared EditableProperties As Dictionary(Of String, cls_DrawingPropertyConfig)

    ''' <summary>
    ''' Win32 CreateRoundRectRgn returns a region handle for the rectangle from left/top to
    ''' right/bottom, with corners rounded by an ellipse of the given width and height, all in
    ''' pixels; it returns zero on failure.
    ''' </summary>
    Private Declare Function CreateRoundRectRgn Lib "Gdi32.dll" (ByVal nLeftRect As Integer, ByVal nTopRect As Integer, ByVal nRightRect As Integer, ByVal nBottomRect As Integer, ByVal nWidthEllipse As Integer, ByVal nHeightEllipse As Integer) As IntPtr

#Region "Variables & Proprties"
    ''' <summary>
    ''' Win32 window class style that gives a window a drop shadow when it is included in the class
    ''' style bits.
    ''' </summary>
    Private Const CS_DROPSHADOW As Integer = &H20000

    Private Manager As ObjectManager

    Private localSelectedObject As Object


    Private onMainSelectedObject As Object
    Private originalSeletedObject As Object


    Private TechnicalDrawingDescription As Hashtable

    Private ChartWinControl6 As ChartWinControl

    Private pChartBackColor As Color

    Private m_DefalutTab As TabType

    ''' <summary>
    ''' Starts True for each new instance, while first starts False, the default for Boolean.
    ''' </summary>
    Private isBooting As Boolean = True
    Private first As Boolean

    Private mu As MultiSplitDrawingPropertiesEditoR

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on explicit disposal, not from a finalizer, while the base
        ' call always runs so the form's own handle and child controls are released.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
