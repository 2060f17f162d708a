' Declares the designer-held part of a Windows Forms dialog for chart settings, such as axis grid
' options, the Y axis scale, chart background, series colors, volume bar weight and chart
' dragging. Each control is a Friend WithEvents field so that handler methods can bind to its
' events through Handles clauses. Disposal releases the components container before the base form
' cleans up.
Imports RalreVel.TickerDrawing
Imports RalreVel.TickerForm
Imports RalreVel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Properties_Chart
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is only touched when disposing is True, meaning an explicit Dispose call
        ' rather than finalization, and only if components was ever created, since the field stays
        ' Nothing otherwise.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths so the base form always releases its window handle and child
        ' controls, whether or not the container existed.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new control to a WithEvents field moves its Handles bindings to that control and
    ''' unhooks the old one.
    ''' </summary>
    Friend WithEvents ComboBox_YAxis_Options_Scale As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_YAxis_Grid_Showgrid As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBoxColorPicker_YAxis_Grid_Color As OfficePickers.ColorPicker.ComboBoxColorPicker
    Friend WithEvents lblYGridColor As System.Windows.Forms.Label
    Friend WithEvents lblYGridWeight As System.Windows.Forms.Label
    Friend WithEvents lblYGridStyle As System.Windows.Forms.Label
    ''' <summary>
    ''' The weight and style selectors for both axes share the custom icon combo type rather than
    ''' the standard ComboBox.
    ''' </summary>
    Friend WithEvents ComboBox_XAxis_Grid_Weight As ChartControl.cntrl_ComboIcon
    Friend WithEvents ComboBox_YAxis_Grid_Weight As ChartControl.cntrl_ComboIcon
    Friend WithEvents ComboBox_XAxis_Grid_Style As ChartControl.cntrl_ComboIcon
    Friend WithEvents ComboBox_YAxis_Grid_Style As ChartControl.cntrl_ComboIcon
    Friend WithEvents ImageList_Weight As System.Windows.Forms.ImageList
    Friend WithEvents ImageList_Style As System.Windows.Forms.ImageList
    Friend WithEvents CheckBox_YAxis_Options_ShowLatestValue As System.Windows.Forms.CheckBox
    Friend WithEvents groupBoxChartBackground As ChartControl.cntl_GroupBoxEx
    ''' <summary>
    ''' Twenty-five icon items are declared, numbered one to twenty-five, and each has the same
    ''' type.
    ''' </summary>
    Friend WithEvents ComboBoxIconItem1 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem2 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem3 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem4 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem5 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem6 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem7 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem8 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem9 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem10 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem11 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem12 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem13 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem14 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem15 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem16 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem17 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem18 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem19 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem20 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem21 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem22 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem23 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem24 As ChartControl.ComboBoxIconItem
    Friend WithEvents ComboBoxIconItem25 As ChartControl.ComboBoxIconItem
    Friend WithEvents groupBoxSeriesTypeColor As ChartControl.cntl_GroupBoxEx
    Friend WithEvents lblChartPriceDownOut As System.Windows.Forms.Label
    Friend WithEvents groupVolumeBars As ChartControl.cntl_GroupBoxEx
    ''' <summary>
    ''' Unlike the grid weight selectors, the volume bar weight uses a plain ComboBox with no icons.
    ''' </summary>
    Friend WithEvents cmboVolumeBarsWeight As System.Windows.Forms.ComboBox
    Friend WithEvents lblVolumeBarsWeight As System.Windows.Forms.Label
    Friend WithEvents CheckBox_Chart_Options_ChartDrag As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Holds no value when the form is built. It is not WithEvents, so no Handles clause can bind
    ''' to its events.
    ''' </summary>
    Private Object_Manager As ObjectManager

End Class
