' A partial form class that holds the settings for a chart properties dialog and sets the dialog
' up when it is constructed. The constructor builds the controls, mirrors them for right-to-left
' languages and sets their text. It then copies the passed settings into the form's own settings
' object, fills the combo boxes, binds an object manager to ChartWinControl2 and initializes the
' chart, in that order. Every step reports its exceptions through cls_Globals.ErrorLog instead of
' letting them escape.
Imports System.Windows.Forms
Imports RalreVel
Imports OfficePickers


Partial Public Class frm_Properties_Chart
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Write-only; the value lands in pDefaultTab, which holds "htArea" until this is set.
    ''' </summary>
    Public WriteOnly Property DefaultTab() As String
        Set(ByVal Value As String)
            pDefaultTab = Value
        End Set
    End Property

    '///to be used when user click to see chart properties

    Public Property AllowChartDrag() As Boolean
        Get
            Return m_AllowChartDrag
        End Get
        Set(ByVal value As Boolean)
            m_AllowChartDrag = value
        End Set
    End Property


    '///user chart properties
    Public Property ChartProperties() As cls_ChartControlProperties
        Get
            ' Returns the form's own instance, which the constructor filled from its argument, not
            ' the object passed to the constructor; the setter replaces that instance outright.
            Return m_ChartProperties
        End Get
        Set(ByVal Value As cls_ChartControlProperties)

            m_ChartProperties = Value
        End Set
    End Property

    Dim randomData As New RalreVel.DataProvider.RandomDataManager
    Dim isBooting As Boolean = True
    Dim pDefaultTab As String = "htArea"

    Private m_AllowChartDrag As Boolean = False
    ''' <summary>
    ''' Created at field initialization so the instance exists before the constructor calls
    ''' LoadFromClone on it.
    ''' </summary>
    Dim m_ChartProperties As cls_ChartControlProperties = New cls_ChartControlProperties
    Public Sub New(ByVal propers As cls_ChartControlProperties)
        Try
            InitializeComponent()
            SetCtrlDirection()
            SetCtrlText()
            m_ChartProperties.LoadFromClone(propers)

            FillPriceStyles()
            FillDefaultBarsStyles()
            FillCmboWeight()
            FillCmboStyle()
            FillCmboScaleAndAlignment()
            ' Made after the combo fills and before InitializeChart, bound to ChartWinControl2.
            Object_Manager = New RalreVel.TickerDrawing.ObjectManager(ChartWinControl2)
            InitializeChart()

        Catch ex As Exception
            ' Any exception aborts the remaining steps and is only logged, so the form can still
            ' open partly set up.
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub SetCtrlDirection()
        Try
            ' Exact, case-sensitive match: only "ENGLISH" skips mirroring; any other value,
            ' "English" included, gets the right-to-left layout.
            If cls_Globals.language = "ENGLISH" Then
                Exit Sub
            End If

            Me.RightToLeftLayout = True
            Me.RightToLeft = Windows.Forms.RightToLeft.Yes

            Me.TabControl2.RightToLeftLayout = True
            ' Each cast needs the first three pages to be cntrl_TabPageEx; a missing page or
            ' another type throws, and the later mirroring steps are skipped.
            DirectCast(Me.TabControl2.TabPages(0), cntrl_TabPageEx).Mirrored = True
            DirectCast(Me.TabControl2.TabPages(1), cntrl_TabPageEx).Mirrored = True
            DirectCast(Me.TabControl2.TabPages(2), cntrl_TabPageEx).Mirrored = True

            Me.TabControl3.RightToLeftLayout = True
            DirectCast(Me.TabControl3.TabPages(0), cntrl_TabPageEx).Mirrored = True
            DirectCast(Me.TabControl3.TabPages(1), cntrl_TabPageEx).Mirrored = True
            DirectCast(Me.TabControl3.TabPages(2), cntrl_TabPageEx).Mirrored = True

            Me.TabControl4.RightToLeftLayout = True
            DirectCast(Me.TabControl4.TabPages(0), cntrl_TabPageEx).Mirrored = True
            DirectCast(Me.TabControl4.TabPages(1), cntrl_TabPageEx).Mirrored = True
            DirectCast(Me.TabControl4.TabPages(2), cntrl_TabPageEx).Mirrored = True

            Me.groupBoxChartBackground.Mirrored = True
            ' RTL sets the group and its direct children to Yes, then the next line puts the group
            ' back to No, so only the children stay right-to-left.
            RTL(Me.groupBoxChartBackground)
            Me.groupBoxChartBackground.RightToLeft = Windows.Forms.RightToLeft.No

            Me.groupBoxSeriesTypeColor.Mirrored = True
            RTL(Me.groupBoxSeriesTypeColor)
            Me.groupBoxSeriesTypeColor.RightToLeft = Windows.Forms.RightToLeft.No


            Me.groupVolumeBars.Mirrored = True
            RTL(Me.groupVolumeBars)
            Me.groupVolumeBars.RightToLeft = Windows.Forms.RightToLeft.No

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Visits direct children only, not nested controls, and left-aligns every Label it finds.
    ''' </summary>
    Private Sub RTL(ByRef ctrl As Control)
        Try
            ctrl.RightToLeft = Windows.Forms.RightToLeft.Yes
            For Each c As Control In ctrl.Controls
                c.RightToLeft = Windows.Forms.RightToLeft.Yes
                If TypeOf c Is Label Then
                    CType(c, Label).TextAlign = ContentAlignment.MiddleLeft
                End If
            Next
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
End Class
