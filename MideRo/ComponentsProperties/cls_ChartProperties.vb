' Holds the settings for one chart as a flat set of read/write properties. Each property is backed
' by a private field whose default is set when the instance is constructed, and the class also
' inherits members from cls_BaseProperties. Most properties store and return their value
' unchanged. The exceptions are AutoLink, which keeps a Boolean as text, and ExtendRatio and
' SnapRatio, which expose Single but store Integer. Option Strict Off on this line is what lets
' those Single-to-Integer assignments compile without an explicit conversion, and it governs every
' implicit conversion in the file.
Option Strict Off

Namespace ComponentsProperties
    ''' <summary>
    ''' Holds plain state only: no constructor, events or cross-property checks, so setting one
    ''' property never changes another. A caller that needs related values to agree, such as drawing
    ''' strings and their count, must set each one itself.
    ''' </summary>
    Public Class cls_ChartProperties
        Inherits cls_BaseProperties
#Region "General"

        ''' <summary>
        ''' The initial chart type comes from the ySdEOnZ47 call with a numeric argument, evaluated
        ''' once for each new instance. Any string may later be assigned, because the setter does
        ''' not check it against a list.
        ''' </summary>
        Private m_Type As String = CmD6QmcsgiPn76lhP6.LSH1IvEDia2sKbWgPr.ySdEOnZ47(26934)
        Public Property Type() As String
            Get
                Return m_Type
            End Get
            Set(ByVal value As String)
                m_Type = value
            End Set
        End Property


        ''' <summary>
        ''' Starts as an empty string until a caller assigns one. The setter stores any text,
        ''' including Nothing, without checking its format.
        ''' </summary>
        Private m_WindowGUID As String = ""
        Public Property WindowGUID() As String
            Get
                Return m_WindowGUID
            End Get
            Set(ByVal value As String)
                m_WindowGUID = value
            End Set
        End Property

        ''' <summary>
        ''' Starts at -1 until a caller assigns a value. The setter accepts any Integer, including
        ''' other negatives, without checks.
        ''' </summary>
        Private m_CompanyID As Integer = -1
        Public Property CompanyID() As Integer
            Get
                Return m_CompanyID
            End Get
            Set(ByVal value As Integer)
                m_CompanyID = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to the Daily member of the enum in ChartControl.cls_Globals. Because VB enums
        ''' are not range-checked, an integer cast to this type is stored even if no member matches
        ''' it.
        ''' </summary>
        Private m_Interval As ChartControl.cls_Globals.EnumIntervals =  _
            ChartControl.cls_Globals.EnumIntervals.Daily
        Public Property Interval() As ChartControl.cls_Globals.EnumIntervals
            Get
                Return m_Interval
            End Get
            Set(ByVal value As ChartControl.cls_Globals.EnumIntervals)
                m_Interval = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to the ALL member of ChartControl.cls_Globals.EnumPeriods. As with Interval,
        ''' any value of the enum's underlying type can be stored.
        ''' </summary>
        Private m_Period As ChartControl.cls_Globals.EnumPeriods =  _
            ChartControl.cls_Globals.EnumPeriods.ALL
        Public Property Period() As ChartControl.cls_Globals.EnumPeriods
            Get
                Return m_Period
            End Get
            Set(ByVal value As ChartControl.cls_Globals.EnumPeriods)
                m_Period = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to True, so a new instance carries the adjust flag switched on until it is set
        ''' to False.
        ''' </summary>
        Private m_AdjustData As Boolean = True
        Public Property AdjustData() As Boolean
            Get
                Return m_AdjustData
            End Get
            Set(ByVal value As Boolean)
                m_AdjustData = value
            End Set
        End Property


        ''' <summary>
        ''' The sector-index and general-index comparison flags are independent fields that both
        ''' default to False. Nothing here stops both from being True at once.
        ''' </summary>
        Private m_CompareWithSectorIndex As Boolean = False
        Public Property CompareWithSectorIndex() As Boolean
            Get
                Return m_CompareWithSectorIndex
            End Get
            Set(ByVal value As Boolean)
                m_CompareWithSectorIndex = value
            End Set
        End Property

        Private m_CompareWithGeneralIndex As Boolean = False
        Public Property CompareWithGeneralIndex() As Boolean
            Get
                Return m_CompareWithGeneralIndex
            End Get
            Set(ByVal value As Boolean)
                m_CompareWithGeneralIndex = value
            End Set
        End Property
        ''' <summary>
        ''' The default comes from the same ySdEOnZ47 lookup as Type, with a different numeric
        ''' argument. The text is stored as given and never parsed in this class.
        ''' </summary>
        Private m_DefaultFormulas As String = CmD6QmcsgiPn76lhP6.LSH1IvEDia2sKbWgPr.ySdEOnZ47(26956)
        Public Property DefaultFormulas() As String
            Get
                Return m_DefaultFormulas
            End Get
            Set(ByVal value As String)
                m_DefaultFormulas = value
            End Set
        End Property
        ''' <summary>
        ''' The default comes from the ySdEOnZ47 lookup. Although the name suggests a number, it is
        ''' held as a String, so any conversion to a numeric value happens wherever the text is
        ''' read.
        ''' </summary>
        Private m_AreaPercent As String = CmD6QmcsgiPn76lhP6.LSH1IvEDia2sKbWgPr.ySdEOnZ47(26968)
        Public Property AreaPercent() As String
            Get
                Return m_AreaPercent
            End Get
            Set(ByVal value As String)
                m_AreaPercent = value
            End Set
        End Property
#End Region

#Region "Chart"
        ''' <summary>
        ''' Colors are Color structures, so each getter hands back a value copy. Changing the
        ''' returned value does not alter the stored setting until it is assigned back through the
        ''' setter.
        ''' </summary>
        Private m_Chart_Area_BackgroundColor As Color = Color.White
        Public Property Chart_Area_BackgroundColor() As Color
            Get
                Return m_Chart_Area_BackgroundColor
            End Get
            Set(ByVal value As Color)
                m_Chart_Area_BackgroundColor = value
            End Set
        End Property


        Private m_Chart_Area_Title_Forecolor As Color = Color.Black
        Public Property Chart_Area_Title_Forecolor() As Color
            Get
                Return m_Chart_Area_Title_Forecolor
            End Get
            Set(ByVal value As Color)
                m_Chart_Area_Title_Forecolor = value
            End Set
        End Property
        ''' <summary>
        ''' Alignment is a raw Integer defaulting to 0 with no enum or range check. Any integer a
        ''' caller assigns is kept as is.
        ''' </summary>
        Private m_Chart_Area_Title_Alignment As Integer = 0
        Public Property Chart_Area_Title_Alignment() As Integer
            Get
                Return m_Chart_Area_Title_Alignment
            End Get
            Set(ByVal value As Integer)
                m_Chart_Area_Title_Alignment = value
            End Set
        End Property

        ''' <summary>
        ''' Has no initializer, so it stays Nothing until set. The X and Y axis font families, by
        ''' contrast, are initialized by the ySdEOnZ47 lookup.
        ''' </summary>
        Private m_Chart_Area_Title_FontFamily As String
        Public Property Chart_Area_Title_FontFamily() As String
            Get
                Return m_Chart_Area_Title_FontFamily
            End Get
            Set(ByVal value As String)
                m_Chart_Area_Title_FontFamily = value
            End Set
        End Property

        ''' <summary>
        ''' Font style is kept as a raw Integer defaulting to 1, and the same default is used for
        ''' the X and Y axis font styles below.
        ''' </summary>
        Private m_Chart_Area_Title_Font_Style As Integer = 1
        Public Property Chart_Area_Title_Font_Style() As Integer
            Get
                Return m_Chart_Area_Title_Font_Style
            End Get
            Set(ByVal value As Integer)
                m_Chart_Area_Title_Font_Style = value
            End Set
        End Property

        ''' <summary>
        ''' Font size is a Double defaulting to 8, matching the default sizes of both axis fonts.
        ''' </summary>
        Private m_Chart_Area_Title_Font_Size As Double = 8
        Public Property Chart_Area_Title_Font_Size() As Double
            Get
                Return m_Chart_Area_Title_Font_Size
            End Get
            Set(ByVal value As Double)
                m_Chart_Area_Title_Font_Size = value
            End Set
        End Property

        ''' <summary>
        ''' The price style is a raw Integer defaulting to 3. It is stored without validation, so
        ''' any integer is accepted.
        ''' </summary>
        Private m_Chart_PriceStyle_Type As Integer = 3
        Public Property Chart_PriceStyle_Type() As Integer
            Get
                Return m_Chart_PriceStyle_Type
            End Get
            Set(ByVal value As Integer)
                m_Chart_PriceStyle_Type = value
            End Set
        End Property

        ''' <summary>
        ''' All four price-style colors (up and down, outline and fill) default to Black. In the
        ''' defaults alone, nothing sets rising bars apart from falling bars until a caller changes
        ''' one of them.
        ''' </summary>
        Private m_Chart_PriceStyle_Upoutline As Color = Color.Black
        Public Property Chart_PriceStyle_Upoutline() As Color
            Get
                Return m_Chart_PriceStyle_Upoutline
            End Get
            Set(ByVal value As Color)
                m_Chart_PriceStyle_Upoutline = value
            End Set
        End Property

        Private m_Chart_PriceStyle_Upfill As Color = Color.Black
        Public Property Chart_PriceStyle_Upfill() As Color
            Get
                Return m_Chart_PriceStyle_Upfill
            End Get
            Set(ByVal value As Color)
                m_Chart_PriceStyle_Upfill = value
            End Set
        End Property

        Private m_Chart_PriceStyle_Downoutline As Color = Color.Black
        Public Property Chart_PriceStyle_Downoutline() As Color
            Get
                Return m_Chart_PriceStyle_Downoutline
            End Get
            Set(ByVal value As Color)
                m_Chart_PriceStyle_Downoutline = value
            End Set
        End Property

        Private m_Chart_PriceStyle_Downfill As Color = Color.Black
        Public Property Chart_PriceStyle_Downfill() As Color
            Get
                Return m_Chart_PriceStyle_Downfill
            End Get
            Set(ByVal value As Color)
                m_Chart_PriceStyle_Downfill = value
            End Set
        End Property

        ''' <summary>
        ''' Both axis visibility flags default to True and are separate from the per-axis ShowLabels
        ''' options further down.
        ''' </summary>
        Private m_Chart_Options_Show_X_Axis As Boolean = True
        Public Property Chart_Options_Show_X_Axis() As Boolean
            Get
                Return m_Chart_Options_Show_X_Axis
            End Get
            Set(ByVal value As Boolean)
                m_Chart_Options_Show_X_Axis = value
            End Set
        End Property

        Private m_Chart_Options_Show_Y_Axis As Boolean = True
        Public Property Chart_Options_Show_Y_Axis() As Boolean
            Get
                Return m_Chart_Options_Show_Y_Axis
            End Get
            Set(ByVal value As Boolean)
                m_Chart_Options_Show_Y_Axis = value
            End Set
        End Property



        ''' <summary>
        ''' Defaults to True. This flag is independent of the title color, alignment and font
        ''' settings above, which keep their values whether or not the title is shown.
        ''' </summary>
        Private m_Chart_Options_ShowTitle As Boolean = True
        Public Property Chart_Options_ShowTitle() As Boolean
            Get
                Return m_Chart_Options_ShowTitle
            End Get
            Set(ByVal value As Boolean)
                m_Chart_Options_ShowTitle = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to True, and this class does not tie it to AdjustData, so the two flags can
        ''' differ.
        ''' </summary>
        Private m_Chart_Options_ShowAdjustmentMarks As Boolean = True
        Public Property Chart_Options_ShowAdjustmentMarks() As Boolean
            Get
                Return m_Chart_Options_ShowAdjustmentMarks
            End Get
            Set(ByVal value As Boolean)
                m_Chart_Options_ShowAdjustmentMarks = value
            End Set
        End Property
#End Region

#Region "X_Axis"

        ''' <summary>
        ''' Height is a Double defaulting to 14. No lower bound is enforced, so zero or negative
        ''' values are stored as given.
        ''' </summary>
        Private m_X_Axis_Area_Height As Double = 14
        Public Property X_Axis_Area_Height() As Double
            Get
                Return m_X_Axis_Area_Height
            End Get
            Set(ByVal value As Double)
                m_X_Axis_Area_Height = value
            End Set
        End Property

        ''' <summary>
        ''' The X axis area colors default to White background and Black foreground, the same as the
        ''' chart area and Y axis defaults.
        ''' </summary>
        Private m_X_AXis_Area_Background As Color = Color.White
        Public Property X_AXis_Area_Background() As Color
            Get
                Return m_X_AXis_Area_Background
            End Get
            Set(ByVal value As Color)
                m_X_AXis_Area_Background = value
            End Set
        End Property
        Private m_X_AXis_Area_Foreground As Color = Color.Black
        Public Property X_AXis_Area_Foreground() As Color
            Get
                Return m_X_AXis_Area_Foreground
            End Get
            Set(ByVal value As Color)
                m_X_AXis_Area_Foreground = value
            End Set
        End Property

        ''' <summary>
        ''' The font family default comes from the ySdEOnZ47 lookup with its own numeric argument,
        ''' separate from the one used for the Y axis font.
        ''' </summary>
        Private m_X_Axis_Area_Font_FontFamily As String = CmD6QmcsgiPn76lhP6.LSH1IvEDia2sKbWgPr.ySdEOnZ47(26990)
        Public Property X_Axis_Area_Font_FontFamily() As String
            Get
                Return m_X_Axis_Area_Font_FontFamily
            End Get
            Set(ByVal value As String)
                m_X_Axis_Area_Font_FontFamily = value
            End Set
        End Property

        Private m_X_Axis_Area_Font_Style As Integer = 1
        Public Property X_Axis_Area_Font_Style() As Integer
            Get
                Return m_X_Axis_Area_Font_Style
            End Get
            Set(ByVal value As Integer)
                m_X_Axis_Area_Font_Style = value
            End Set
        End Property

        Private m_X_Axis_Area_Font_Size As Double = 8
        Public Property X_Axis_Area_Font_Size() As Double
            Get
                Return m_X_Axis_Area_Font_Size
            End Get
            Set(ByVal value As Double)
                m_X_Axis_Area_Font_Size = value
            End Set
        End Property

        ''' <summary>
        ''' The X grid defaults to hidden while the Y grid (Y_Axis_Grid_ShowGrid) defaults to shown.
        ''' A new chart therefore starts with only one set of grid lines.
        ''' </summary>
        Private m_X_Axis_Grid_ShowGrid As Boolean = False
        Public Property X_Axis_Grid_ShowGrid() As Boolean
            Get
                Return m_X_Axis_Grid_ShowGrid
            End Get
            Set(ByVal value As Boolean)
                m_X_Axis_Grid_ShowGrid = value
            End Set
        End Property

        ''' <summary>
        ''' Both grids default to LightGray with weight 1 and style 1. The weight and style are raw
        ''' Integers with no range check.
        ''' </summary>
        Private m_X_Axis_Grid_Color As Color = Color.LightGray
        Public Property X_Axis_Grid_Color() As Color
            Get
                Return m_X_Axis_Grid_Color
            End Get
            Set(ByVal value As Color)
                m_X_Axis_Grid_Color = value
            End Set
        End Property

        Private m_X_Axis_Grid_Weight As Integer = 1
        Public Property X_Axis_Grid_Weight() As Integer
            Get
                Return m_X_Axis_Grid_Weight
            End Get
            Set(ByVal value As Integer)
                m_X_Axis_Grid_Weight = value
            End Set
        End Property

        Private m_X_Axis_Grid_Style As Integer = 1
        Public Property X_Axis_Grid_Style() As Integer
            Get
                Return m_X_Axis_Grid_Style
            End Get
            Set(ByVal value As Integer)
                m_X_Axis_Grid_Style = value
            End Set
        End Property

        Private m_X_Axis_Options_ShowLabels As Boolean = True
        Public Property X_Axis_Options_ShowLabels() As Boolean
            Get
                Return m_X_Axis_Options_ShowLabels
            End Get
            Set(ByVal value As Boolean)
                m_X_Axis_Options_ShowLabels = value
            End Set
        End Property

        ''' <summary>
        ''' The two X axis layout options both default to False and are stored independently.
        ''' Nothing here prevents both being True together.
        ''' </summary>
        Private m_X_Axis_Options_ShowTwo_X_Axes As Boolean = False
        Public Property X_Axis_Options_ShowTwo_X_Axes() As Boolean
            Get
                Return m_X_Axis_Options_ShowTwo_X_Axes
            End Get
            Set(ByVal value As Boolean)
                m_X_Axis_Options_ShowTwo_X_Axes = value
            End Set
        End Property

        Private m_X_Axis_Options_Show_X_Axis_InLastArea As Boolean = False
        Public Property X_Axis_Options_Show_X_Axis_InLastArea() As Boolean
            Get
                Return m_X_Axis_Options_Show_X_Axis_InLastArea
            End Get
            Set(ByVal value As Boolean)
                m_X_Axis_Options_Show_X_Axis_InLastArea = value
            End Set
        End Property
#End Region

#Region "Y_Axis_Area"

        ''' <summary>
        ''' The Y axis area mirrors the X axis defaults: White background and Black foreground, with
        ''' an initialized font family, style 1 and size 8.
        ''' </summary>
        Private m_Y_Axis_Area_Background As Color = Color.White
        Public Property Y_Axis_Area_Background() As Color
            Get
                Return m_Y_Axis_Area_Background
            End Get
            Set(ByVal value As Color)
                m_Y_Axis_Area_Background = value
            End Set
        End Property


        Private m_Y_Axis_Area_Foreground As Color = Color.Black
        Public Property Y_Axis_Area_Foreground() As Color
            Get
                Return m_Y_Axis_Area_Foreground
            End Get
            Set(ByVal value As Color)
                m_Y_Axis_Area_Foreground = value
            End Set
        End Property

        ''' <summary>
        ''' The default comes from the ySdEOnZ47 lookup, so it does not depend on the X axis font
        ''' family setting.
        ''' </summary>
        Private m_Y_Axis_Area_Font_FontFamily As String = CmD6QmcsgiPn76lhP6.LSH1IvEDia2sKbWgPr.ySdEOnZ47(27006)
        Public Property Y_Axis_Area_Font_FontFamily() As String
            Get
                Return m_Y_Axis_Area_Font_FontFamily
            End Get
            Set(ByVal value As String)
                m_Y_Axis_Area_Font_FontFamily = value
            End Set
        End Property

        Private m_Y_Axis_Area_Font_Style As Integer = 1
        Public Property Y_Axis_Area_Font_Style() As Integer
            Get
                Return m_Y_Axis_Area_Font_Style
            End Get
            Set(ByVal value As Integer)
                m_Y_Axis_Area_Font_Style = value
            End Set
        End Property

        Private m_Y_Axis_Area_Font_Size As Double = 8
        Public Property Y_Axis_Area_Font_Size() As Double
            Get
                Return m_Y_Axis_Area_Font_Size
            End Get
            Set(ByVal value As Double)
                m_Y_Axis_Area_Font_Size = value
            End Set
        End Property

        Private m_Y_Axis_Grid_ShowGrid As Boolean = True
        Public Property Y_Axis_Grid_ShowGrid() As Boolean
            Get
                Return m_Y_Axis_Grid_ShowGrid
            End Get
            Set(ByVal value As Boolean)
                m_Y_Axis_Grid_ShowGrid = value
            End Set
        End Property

        Private m_Y_Axis_Grid_Color As Color = Color.LightGray
        Public Property Y_Axis_Grid_Color() As Color
            Get
                Return m_Y_Axis_Grid_Color
            End Get
            Set(ByVal value As Color)
                m_Y_Axis_Grid_Color = value
            End Set
        End Property
        Private m_Y_Axis_Grid_Weight As Integer = 1
        Public Property Y_Axis_Grid_Weight() As Integer
            Get
                Return m_Y_Axis_Grid_Weight
            End Get
            Set(ByVal value As Integer)
                m_Y_Axis_Grid_Weight = value
            End Set
        End Property

        Private m_Y_Axis_Grid_Style As Integer = 1
        Public Property Y_Axis_Grid_Style() As Integer
            Get
                Return m_Y_Axis_Grid_Style
            End Get
            Set(ByVal value As Integer)
                m_Y_Axis_Grid_Style = value
            End Set
        End Property

        Private m_Y_Axis_Options_ShowLabels As Boolean = True
        Public Property Y_Axis_Options_ShowLabels() As Boolean
            Get
                Return m_Y_Axis_Options_ShowLabels
            End Get
            Set(ByVal value As Boolean)
                m_Y_Axis_Options_ShowLabels = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to True alongside ShowLabels. The two flags are stored separately, so showing
        ''' the latest value does not require labels to be on.
        ''' </summary>
        Private m_Y_Axis_Options_ShowLatestValue As Boolean = True
        Public Property Y_Axis_Options_ShowLatestValue() As Boolean
            Get
                Return m_Y_Axis_Options_ShowLatestValue
            End Get
            Set(ByVal value As Boolean)
                m_Y_Axis_Options_ShowLatestValue = value
            End Set
        End Property

        ''' <summary>
        ''' Scale and alignment are raw Integers defaulting to 1. No enum or range check is applied,
        ''' so any integer is accepted.
        ''' </summary>
        Private m_Y_Axis_Options_Scale As Integer = 1
        Public Property Y_Axis_Options_Scale() As Integer
            Get
                Return m_Y_Axis_Options_Scale
            End Get
            Set(ByVal value As Integer)
                m_Y_Axis_Options_Scale = value
            End Set
        End Property

        Private m_Y_Axis_Options_Alignment As Integer = 1
        Public Property Y_Axis_Options_Alignment() As Integer
            Get
                Return m_Y_Axis_Options_Alignment
            End Get
            Set(ByVal value As Integer)
                m_Y_Axis_Options_Alignment = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Zoom, Indicators, TechnicalDrawings and AreasRects are all serialized state kept as
        ''' strings that default to empty. This class stores them verbatim and never parses or
        ''' validates their contents.
        ''' </summary>
        Private m_Zoom As String = ""
        Public Property Zoom() As String
            Get
                Return m_Zoom
            End Get
            Set(ByVal value As String)
                m_Zoom = value
            End Set
        End Property

        Private m_Indicators As String = ""
        Public Property Indicators() As String
            Get
                Return m_Indicators
            End Get
            Set(ByVal value As String)
                m_Indicators = value
            End Set
        End Property

        Private m_TechnicalDrawings As String = ""

        Public Property TechnicalDrawings() As String
            Get
                Return m_TechnicalDrawings
            End Get
            Set(ByVal value As String)
                m_TechnicalDrawings = value
            End Set
        End Property

        ''' <summary>
        ''' The field is a String holding CStr of a Boolean, which starts as "False" and becomes
        ''' "True" or "False" on each set.
        ''' </summary>
        Private m_AutoLink As String = CStr(False)

        Public Property AutoLink() As Boolean
            Get
                ' CBool parses the stored text back into a Boolean. Because the only writers are
                ' the initializer and the setter below, both of which use CStr on a Boolean, the
                ' text is always one that CBool accepts.
                Return CBool(m_AutoLink)
            End Get
            Set(ByVal value As Boolean)
                ' CStr(True) stores "True", and the getter's CBool turns it back into True, so a
                ' set followed by a get returns the same value.
                m_AutoLink = CStr(value)
            End Set
        End Property

        Private m_TechnicalDrawingsFileName As String = ""
        Public Property TechnicalDrawingsFileName() As String
            Get
                Return m_TechnicalDrawingsFileName
            End Get
            Set(ByVal value As String)
                m_TechnicalDrawingsFileName = value
            End Set
        End Property


        ''' <summary>
        ''' The drawing count is a separate Integer defaulting to 0. Nothing here recomputes it from
        ''' the TechnicalDrawings string, so the caller must keep the two in step.
        ''' </summary>
        Private m_TechnicalDrawingsCount As Integer = 0
        Public Property TechnicalDrawingsCount() As Integer
            Get
                Return m_TechnicalDrawingsCount
            End Get
            Set(ByVal value As Integer)
                m_TechnicalDrawingsCount = value
            End Set
        End Property

        Private m_AreasRects As String = ""
        Public Property AreasRects() As String
            Get
                Return m_AreasRects
            End Get
            Set(ByVal value As String)
                m_AreasRects = value
            End Set
        End Property

        ''' <summary>
        ''' The backing field is an Integer even though ExtendRatio exposes Single. Fractional parts
        ''' are therefore lost when a value is stored.
        ''' </summary>
        Private m_extend_ratio As Integer = 0

        Public Property ExtendRatio() As Single
            Get
                ' Widens the stored Integer to Single, so the value read back is always a whole
                ' number.
                Return m_extend_ratio
            End Get
            Set(ByVal value As Single)
                ' The implicit Single-to-Integer conversion rounds half to even: 0.4 stores 0, 1.5
                ' stores 2, and 2.5 stores 2. A value outside the Integer range raises
                ' OverflowException.
                m_extend_ratio = value
            End Set
        End Property

        ''' <summary>
        ''' Like m_extend_ratio, this is an Integer field behind a Single property, and it starts at
        ''' 0.
        ''' </summary>
        Private m_SnapRatio As Integer = 0

        Public Property SnapRatio() As Single
            Get
                Return m_SnapRatio
            End Get
            Set(ByVal value As Single)
                ' Uses the same implicit rounding as ExtendRatio, so setting 0.75 stores 1 and a
                ' later read returns 1.0.
                m_SnapRatio = value
            End Set
        End Property

        ''' <summary>
        ''' Has no initializer, so YAxisMaxMins returns Nothing until it is assigned. The other
        ''' string fields default to empty text instead.
        ''' </summary>
        Private m_y_max_min As String

        Public Property YAxisMaxMins() As String
            Get
                Return m_y_max_min
            End Get
            Set(ByVal value As String)
                m_y_max_min = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to False, so dragging stays off on a new instance until a caller enables it.
        ''' </summary>
        Private m_Allow_chart_drag As Boolean = False

        Public Property AllowChartDrag() As Boolean
            Get
                Return m_Allow_chart_drag
            End Get
            Set(ByVal value As Boolean)
                m_Allow_chart_drag = value
            End Set
        End Property

        ''' <summary>
        ''' An Integer defaulting to 1, with no lower bound enforced by the setter.
        ''' </summary>
        Private m_VolumeBarWeight As Integer = 1
        Public Property VolumeBarWeight() As Integer
            Get
                Return m_VolumeBarWeight
            End Get
            Set(ByVal value As Integer)
                m_VolumeBarWeight = value
            End Set
        End Property

        ''' <summary>
        ''' Overrides the base member with a constant empty string. The result does not depend on
        ''' any property of this class.
        ''' </summary>
        Public Overrides ReadOnly Property DefualtsSavePath() As String
            Get
                Return ""
            End Get
        End Property
    End Class
End Namespace
