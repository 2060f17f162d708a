''' <summary>
''' Stores the display settings of a stock chart: its title, price bars, axes, grids and volume
''' bars. Each setting lives in a private field with a default value and a plain Public property
''' that reads or writes it. Because the setters store values without checks, valid font sizes or
''' known codes must be enforced by whoever reads the properties. Many settings are Integer codes
''' rather than enum types, and the enums after the properties give the numbering for grid weight,
''' grid style, volume bar weight and price style. The class inherits cls_BaseProperties and
''' overrides DefualtsSavePath to supply the relative path Defaults/ChartProperties.tct.
''' </summary>
Public Class cls_ChartControlProperties
    Inherits cls_BaseProperties

#Region " Properties "


    ''' <summary>
    ''' Fill behind the chart's plotting area. System.Drawing.Color is a structure, so the property
    ''' hands out a copy, and a change only takes effect when it is assigned back through the
    ''' setter.
    ''' </summary>
    Private m_Chart_Area_BackgroundColor As System.Drawing.Color = Color.White

    Private m_Chart_Area_Title_Forecolor As System.Drawing.Color = Color.Black
    ''' <summary>
    ''' Integer code for where the title sits, default 0. No enum here names the codes, so the
    ''' setter accepts any integer, negatives included.
    ''' </summary>
    Private m_Chart_Area_Title_Alignment As Integer = 0
    Private m_Chart_Area_Title_FontFamily As String = "Tahoma"
    ''' <summary>
    ''' Holds a System.Drawing.FontStyle value as an Integer, and FontStyle.Bold converts to 1.
    ''' FontStyle is a flag enum, so sums such as Bold plus Italic (1 + 2 = 3) are valid codes too.
    ''' </summary>
    Private m_Chart_Area_Title_Font_Style As Integer = FontStyle.Bold
    ''' <summary>
    ''' Single, matching the size type the System.Drawing.Font constructors take, unlike the Double
    ''' axis font sizes below.
    ''' </summary>
    Private m_Chart_Area_Title_Font_Size As Single = 10



    ''' <summary>
    ''' Code in the RalreVel.StockRenderType numbering, which ePriceStyleType and
    ''' ChartProperties.ChartPriceStyleType copy member by member. The default is written as the raw
    ''' number 3 rather than through those enums.
    ''' </summary>
    Private m_Chart_PriceStyle_Type As Integer = 3

    ''' <summary>
    ''' All four outline and fill colours for up and down bars default to black, so rising and
    ''' falling bars look the same until they are set apart.
    ''' </summary>
    Private m_Chart_PriceStyle_Upoutline As System.Drawing.Color = Color.Black
    Private m_Chart_PriceStyle_Upfill As System.Drawing.Color = Color.Black
    Private m_Chart_PriceStyle_Downoutline As System.Drawing.Color = Color.Black
    Private m_Chart_PriceStyle_Downfill As System.Drawing.Color = Color.Black


    ''' <summary>
    ''' Switches for whole chart parts: the title starts hidden, while both axes and the adjustment
    ''' marks start shown.
    ''' </summary>
    Private m_Chart_Options_Show_X_Axis As Boolean = True
    Private m_Chart_Options_Show_Y_Axis As Boolean = True
    Private m_Chart_Options_ShowTitle As Boolean = False
    Private m_Chart_Options_ShowAdjustmentMarks As Boolean = True

    ''' <summary>
    ''' Height given to the X axis band, default 14, held as a Double like the axis font sizes.
    ''' </summary>
    Private m_X_Axis_Area_Height As Double = 14
    Private m_X_AXis_Area_Background As System.Drawing.Color = Color.White
    Private m_X_AXis_Area_Foreground As System.Drawing.Color = Color.Black
    Private m_X_Axis_Area_Font_FontFamily As String = "Tahoma"
    ''' <summary>
    ''' FontStyle code as at the title style. 0 is FontStyle.Regular, so axis labels start plain
    ''' while the title starts bold.
    ''' </summary>
    Private m_X_Axis_Area_Font_Style As Integer = 0
    ''' <summary>
    ''' Double, so building a System.Drawing.Font, whose size is a Single, narrows it; the default 8
    ''' converts exactly.
    ''' </summary>
    Private m_X_Axis_Area_Font_Size As Double = 8

    ''' <summary>
    ''' The X grid starts hidden, while the Y grid, with the same colour, weight and style, starts
    ''' shown.
    ''' </summary>
    Private m_X_Axis_Grid_ShowGrid As Boolean = False
    Private m_X_Axis_Grid_Color As System.Drawing.Color = Color.LightGray
    ''' <summary>
    ''' Index in LineWidthOptions, where 0 is UltraThin.
    ''' </summary>
    Private m_X_Axis_Grid_Weight As Integer = 0
    ''' <summary>
    ''' Number in DashStyleOptions, which follows System.Drawing.Drawing2D.DashStyle. 1 is Dash, so
    ''' grid lines default to dashed rather than solid.
    ''' </summary>
    Private m_X_Axis_Grid_Style As Integer = 1

    Private m_X_Axis_Options_ShowLabels As Boolean = True
    Private m_X_Axis_Options_ShowTwo_X_Axes As Boolean = False
    Private m_X_Axis_Options_Show_X_Axis_InLastArea As Boolean = True


    Private m_Y_Axis_Area_Background As System.Drawing.Color = Color.White
    Private m_Y_Axis_Area_Foreground As System.Drawing.Color = Color.Black
    Private m_Y_Axis_Area_Font_FontFamily As String = "Tahoma"
    Private m_Y_Axis_Area_Font_Style As Integer = 0
    Private m_Y_Axis_Area_Font_Size As Double = 8

    ''' <summary>
    ''' Uses the same codes as the X grid: weight 0 is UltraThin and style 1 is Dash.
    ''' </summary>
    Private m_Y_Axis_Grid_ShowGrid As Boolean = True
    Private m_Y_Axis_Grid_Color As System.Drawing.Color = Color.LightGray
    Private m_Y_Axis_Grid_Weight As Integer = 0
    Private m_Y_Axis_Grid_Style As Integer = 1

    Private m_Y_Axis_Options_ShowLabels As Boolean = True
    Private m_Y_Axis_Options_ShowLatestValue As Boolean = True
    ''' <summary>
    ''' Integer code for the Y scale, default 0. No enum here names its values, and any integer is
    ''' stored.
    ''' </summary>
    Private m_Y_Axis_Options_Scale As Integer = 0
    ''' <summary>
    ''' Alignment code with default 1, unlike the title alignment's 0; both accept any integer.
    ''' </summary>
    Private m_Y_Axis_Options_Alignment As Integer = 1

    ''' <summary>
    ''' Index in StockRenderWeight. The default 1 is Regular, between Thin (0) and Thick (2).
    ''' </summary>
    Private m_VolumeBarWeight As Integer = 1

#End Region

#Region " Chart Control Area Properies "

    Public Property Chart_Area_BackgroundColor() As System.Drawing.Color
        Get
            Return m_Chart_Area_BackgroundColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_Chart_Area_BackgroundColor = Value
        End Set
    End Property

#End Region

#Region " Chart Control Title Properies "

    Public Property Chart_Area_Title_Forecolor() As System.Drawing.Color
        Get
            Return m_Chart_Area_Title_Forecolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_Chart_Area_Title_Forecolor = Value
        End Set
    End Property

    Public Property Chart_Area_Title_Alignment() As Integer
        Get
            Return m_Chart_Area_Title_Alignment
        End Get
        Set(ByVal Value As Integer)
            m_Chart_Area_Title_Alignment = Value
        End Set
    End Property

    Public Property Chart_Area_Title_FontFamily() As String
        Get
            Return m_Chart_Area_Title_FontFamily
        End Get
        Set(ByVal Value As String)
            m_Chart_Area_Title_FontFamily = Value
        End Set
    End Property

    ''' <summary>
    ''' Turning this back into a FontStyle needs a CType conversion, which accepts any integer, even
    ''' one that matches no flag combination.
    ''' </summary>
    Public Property Chart_Area_Title_Font_Style() As Integer
        Get
            Return m_Chart_Area_Title_Font_Style
        End Get
        Set(ByVal Value As Integer)
            m_Chart_Area_Title_Font_Style = Value
        End Set
    End Property

    Public Property Chart_Area_Title_Font_Size() As Single
        Get
            Return m_Chart_Area_Title_Font_Size
        End Get
        Set(ByVal Value As Single)
            m_Chart_Area_Title_Font_Size = Value
        End Set
    End Property

#End Region

#Region " Chart Control Price Styel Properties "

    ''' <summary>
    ''' An integer outside the RalreVel.StockRenderType values is still stored, since no check is
    ''' made.
    ''' </summary>
    Public Property Chart_PriceStyle_Type() As Integer
        Get
            Return m_Chart_PriceStyle_Type
        End Get
        Set(ByVal Value As Integer)
            m_Chart_PriceStyle_Type = Value
        End Set
    End Property

    Public Property Chart_PriceStyle_Upoutline() As System.Drawing.Color
        Get
            Return m_Chart_PriceStyle_Upoutline
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_Chart_PriceStyle_Upoutline = Value
        End Set
    End Property

    Public Property Chart_PriceStyle_Upfill() As System.Drawing.Color
        Get
            Return m_Chart_PriceStyle_Upfill
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_Chart_PriceStyle_Upfill = Value
        End Set
    End Property

    Public Property Chart_PriceStyle_Downoutline() As System.Drawing.Color
        Get
            Return m_Chart_PriceStyle_Downoutline
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_Chart_PriceStyle_Downoutline = Value
        End Set
    End Property

    Public Property Chart_PriceStyle_Downfill() As System.Drawing.Color
        Get
            Return m_Chart_PriceStyle_Downfill
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_Chart_PriceStyle_Downfill = Value
        End Set
    End Property

#End Region

#Region " Chart Control Options Properties "

    Public Property Chart_Options_Show_X_Axis() As Boolean
        Get
            Return m_Chart_Options_Show_X_Axis
        End Get
        Set(ByVal Value As Boolean)
            m_Chart_Options_Show_X_Axis = Value
        End Set
    End Property

    Public Property Chart_Options_Show_Y_Axis() As Boolean
        Get
            Return m_Chart_Options_Show_Y_Axis
        End Get
        Set(ByVal Value As Boolean)
            m_Chart_Options_Show_Y_Axis = Value
        End Set
    End Property

    Public Property Chart_Options_ShowTitle() As Boolean
        Get
            Return m_Chart_Options_ShowTitle
        End Get
        Set(ByVal Value As Boolean)
            m_Chart_Options_ShowTitle = Value
        End Set
    End Property

    Public Property Chart_Options_ShowAdjustmentMarks() As Boolean
        Get
            Return m_Chart_Options_ShowAdjustmentMarks
        End Get
        Set(ByVal Value As Boolean)
            m_Chart_Options_ShowAdjustmentMarks = Value
        End Set
    End Property

#End Region

#Region " Chart Control X Axis Properties "

    Public Property X_Axis_Area_Height() As Double
        Get
            Return m_X_Axis_Area_Height
        End Get
        Set(ByVal Value As Double)
            m_X_Axis_Area_Height = Value
        End Set
    End Property

    Public Property X_AXis_Area_Background() As System.Drawing.Color
        Get
            Return m_X_AXis_Area_Background
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_X_AXis_Area_Background = Value
        End Set
    End Property

    Public Property X_AXis_Area_Foreground() As System.Drawing.Color
        Get
            Return m_X_AXis_Area_Foreground
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_X_AXis_Area_Foreground = Value
        End Set
    End Property

    Public Property X_Axis_Area_Font_FontFamily() As String
        Get
            Return m_X_Axis_Area_Font_FontFamily
        End Get
        Set(ByVal Value As String)
            m_X_Axis_Area_Font_FontFamily = Value
        End Set
    End Property

    Public Property X_Axis_Area_Font_Style() As Integer
        Get
            Return m_X_Axis_Area_Font_Style
        End Get
        Set(ByVal Value As Integer)
            m_X_Axis_Area_Font_Style = Value
        End Set
    End Property

    Public Property X_Axis_Area_Font_Size() As Double
        Get
            Return m_X_Axis_Area_Font_Size
        End Get
        Set(ByVal Value As Double)
            m_X_Axis_Area_Font_Size = Value
        End Set
    End Property

    Public Property X_Axis_Grid_ShowGrid() As Boolean
        Get
            Return m_X_Axis_Grid_ShowGrid
        End Get
        Set(ByVal Value As Boolean)
            m_X_Axis_Grid_ShowGrid = Value
        End Set
    End Property

    Public Property X_Axis_Grid_Color() As System.Drawing.Color
        Get
            Return m_X_Axis_Grid_Color
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_X_Axis_Grid_Color = Value
        End Set
    End Property

    ''' <summary>
    ''' The property is Integer, not LineWidthOptions, so comparing it with a LineWidthOptions
    ''' member needs a cast.
    ''' </summary>
    Public Property X_Axis_Grid_Weight() As Integer
        Get
            Return m_X_Axis_Grid_Weight
        End Get
        Set(ByVal Value As Integer)
            m_X_Axis_Grid_Weight = Value
        End Set
    End Property

    ''' <summary>
    ''' Casting this value to System.Drawing.Drawing2D.DashStyle gives the matching style directly,
    ''' because DashStyleOptions shares that numbering.
    ''' </summary>
    Public Property X_Axis_Grid_Style() As Integer
        Get
            Return m_X_Axis_Grid_Style
        End Get
        Set(ByVal Value As Integer)
            m_X_Axis_Grid_Style = Value
        End Set
    End Property

    Public Property X_Axis_Options_ShowLabels() As Boolean
        Get
            Return m_X_Axis_Options_ShowLabels
        End Get
        Set(ByVal Value As Boolean)
            m_X_Axis_Options_ShowLabels = Value
        End Set
    End Property

    Public Property X_Axis_Options_ShowTwo_X_Axes() As Boolean
        Get
            Return m_X_Axis_Options_ShowTwo_X_Axes
        End Get
        Set(ByVal Value As Boolean)
            m_X_Axis_Options_ShowTwo_X_Axes = Value
        End Set
    End Property

    Public Property X_Axis_Options_Show_X_Axis_InLastArea() As Boolean
        Get
            Return m_X_Axis_Options_Show_X_Axis_InLastArea
        End Get
        Set(ByVal Value As Boolean)
            m_X_Axis_Options_Show_X_Axis_InLastArea = Value
        End Set
    End Property

#End Region

#Region " Chart Control Y Axis Properties "

    Public Property Y_Axis_Area_Background() As System.Drawing.Color
        Get
            Return m_Y_Axis_Area_Background
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_Y_Axis_Area_Background = Value
        End Set
    End Property

    Public Property Y_Axis_Area_Foreground() As System.Drawing.Color
        Get
            Return m_Y_Axis_Area_Foreground
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_Y_Axis_Area_Foreground = Value
        End Set
    End Property

    Public Property Y_Axis_Area_Font_FontFamily() As String
        Get
            Return m_Y_Axis_Area_Font_FontFamily
        End Get
        Set(ByVal Value As String)
            m_Y_Axis_Area_Font_FontFamily = Value
        End Set
    End Property

    Public Property Y_Axis_Area_Font_Style() As Integer
        Get
            Return m_Y_Axis_Area_Font_Style
        End Get
        Set(ByVal Value As Integer)
            m_Y_Axis_Area_Font_Style = Value
        End Set
    End Property

    Public Property Y_Axis_Area_Font_Size() As Double
        Get
            Return m_Y_Axis_Area_Font_Size
        End Get
        Set(ByVal Value As Double)
            m_Y_Axis_Area_Font_Size = Value
        End Set
    End Property

    Public Property Y_Axis_Grid_ShowGrid() As Boolean
        Get
            Return m_Y_Axis_Grid_ShowGrid
        End Get
        Set(ByVal Value As Boolean)
            m_Y_Axis_Grid_ShowGrid = Value
        End Set
    End Property

    Public Property Y_Axis_Grid_Color() As System.Drawing.Color
        Get
            Return m_Y_Axis_Grid_Color
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_Y_Axis_Grid_Color = Value
        End Set
    End Property

    Public Property Y_Axis_Grid_Weight() As Integer
        Get
            Return m_Y_Axis_Grid_Weight
        End Get
        Set(ByVal Value As Integer)
            m_Y_Axis_Grid_Weight = Value
        End Set
    End Property

    Public Property Y_Axis_Grid_Style() As Integer
        Get
            Return m_Y_Axis_Grid_Style
        End Get
        Set(ByVal Value As Integer)
            m_Y_Axis_Grid_Style = Value
        End Set
    End Property

    Public Property Y_Axis_Options_ShowLabels() As Boolean
        Get
            Return m_Y_Axis_Options_ShowLabels
        End Get
        Set(ByVal Value As Boolean)
            m_Y_Axis_Options_ShowLabels = Value
        End Set
    End Property

    Public Property Y_Axis_Options_ShowLatestValue() As Boolean
        Get
            Return m_Y_Axis_Options_ShowLatestValue
        End Get
        Set(ByVal Value As Boolean)
            m_Y_Axis_Options_ShowLatestValue = Value
        End Set
    End Property

    Public Property Y_Axis_Options_Scale() As Integer
        Get
            Return m_Y_Axis_Options_Scale
        End Get
        Set(ByVal Value As Integer)
            m_Y_Axis_Options_Scale = Value
        End Set
    End Property

    Public Property Y_Axis_Options_Alignment() As Integer
        Get
            Return m_Y_Axis_Options_Alignment
        End Get
        Set(ByVal Value As Integer)
            m_Y_Axis_Options_Alignment = Value
        End Set
    End Property

#End Region

#Region " Chart Control Volume Properties "

    ''' <summary>
    ''' Integer rather than StockRenderWeight: assigning an enum member widens implicitly, but
    ''' reading the value back into the enum needs a cast.
    ''' </summary>
    Public Property VolumeBarWeight() As Integer
        Get
            Return m_VolumeBarWeight
        End Get
        Set(ByVal Value As Integer)
            m_VolumeBarWeight = Value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' The name, spelling included, must match the base class member it overrides; renaming it here
    ''' alone breaks the override.
    ''' </summary>
    Public Overrides ReadOnly Property DefualtsSavePath() As String
        Get
            ' Relative path with a forward slash and no leading separator, unlike the
            ' backslash-led path fields in cls_Globals.
            Return "Defaults/ChartProperties.tct"
        End Get
    End Property

    ''' <summary>
    ''' Grid line weights as stored in X_Axis_Grid_Weight and Y_Axis_Grid_Weight: the index in the
    ''' weight combo, drawn 1 to 5 pixels wide.
    ''' </summary>
    Public Enum LineWidthOptions
        ''' <summary>
        ''' Implicit values 0 to 4 in order, so UltraThin is 0, the default stored grid weight.
        ''' </summary>
        UltraThin
        Thin
        Medium
        Thick
        UltraThick
    End Enum

    ''' <summary>
    ''' Grid line styles as stored in X_Axis_Grid_Style and Y_Axis_Grid_Style, numbered as DashStyle.
    ''' </summary>
    Public Enum DashStyleOptions
        ''' <summary>
        ''' Implicit values 0 to 4, the same numbers DashStyle gives Solid through DashDotDot, so a
        ''' stored style casts straight across.
        ''' </summary>
        Solid
        ''' <summary>
        ''' Value 1, the default style of both the X and the Y grid.
        ''' </summary>
        Dash
        Dot
        DashDot
        DashDotDot
    End Enum

End Class

''' <summary>
''' Volume bar weights as stored in VolumeBarWeight: the index in the volume bars combo.
''' </summary>
Public Enum StockRenderWeight
    ''' <summary>
    ''' Values 0 to 2 in order; Regular (1) is the default VolumeBarWeight.
    ''' </summary>
    Thin
    Regular
    Thick
End Enum

''' <summary>
''' Price styles stored in Chart_PriceStyle_Type, the value handed to the chart's StockRenderType.
''' </summary>
Public Enum ePriceStyleType
    ''' <summary>
    ''' Takes its number from RalreVel.StockRenderType.Candle, so a CType between the two enums
    ''' keeps the value.
    ''' </summary>
    Candle = RalreVel.StockRenderType.Candle
End Enum

''' <summary>
''' Holds the price styles the program checks Chart_PriceStyle_Type against.
''' </summary>
Public Class ChartProperties
    ''' <summary>
    ''' Nested inside the class, so code names it ChartProperties.ChartPriceStyleType; the class
    ''' holds nothing else.
    ''' </summary>
    Public Enum ChartPriceStyleType
        ''' <summary>
        ''' Each member copies the number of its RalreVel.StockRenderType counterpart, so a
        ''' Chart_PriceStyle_Type integer can be compared against these with a cast and no lookup
        ''' table.
        ''' </summary>
        CandleStick = RalreVel.StockRenderType.CandleStick
        OHLC = RalreVel.StockRenderType.OHLC
        HLC = RalreVel.StockRenderType.HLC
        Line = RalreVel.StockRenderType.Line
    End Enum
End Class
