Partial Public Class cls_Globals

    ' Flat database tables (cls_FlatDB): every field but a row's last ends with COLUMN_SEPERATOR, a
    ' row's last field ends with COLUMN_VERTICAL_BAR_SEPERATOR, and rows are split on
    ' VERTICAL_BAR_SEPERATOR, so a row reads back with exactly its own fields.
    Friend Const COLUMN_SEPERATOR As String = "^"
    Friend Const VERTICAL_BAR_SEPERATOR As String = "|"
    Friend Const COLUMN_VERTICAL_BAR_SEPERATOR As String = VERTICAL_BAR_SEPERATOR
    ''' <summary>Joins a company id and an interval into one subscription key.</summary>
    Friend Const SEPARATOR As String = "_"
    Friend Const DATA_SEP As String = clsData.DATA_SEP
    ''' <summary>Splits a pushed live message into its key and its JSON body.</summary>
    Friend Const msgSplitString As String = "@@"
    ''' <summary>The prefix of a watch list's value in the markets combo (FillMarketsCombo).</summary>
    Friend Const intWatchList As String = "WL:"
    ''' <summary>The market a MetaStock update without a form exports: "=" is the first market.</summary>
    Friend Const TradingIsBg As String = "="
    Friend Const COMPANY_WORLD_SECTOR As String = "0"
    ''' <summary>Names of the bid and ask series, which the series menu leaves alone.</summary>
    Friend Const INSIDE_BID_CHART As String = "InsideBid"
    Friend Const INSIDE_ASK_CHART As String = "InsideAsk"
    Friend Const tgen_BodyRegularFontName As String = "Verdana"
    Friend Const tgen_BodyBoldFontName As String = "Verdana"
    Friend Const LANG_EN As String = "en"

    ' Text keys of the search form
    Friend Const VIEW_MARKET As String = "Market"
    Friend Const VIEW_SECTOR As String = "Sector"
    Friend Const SEARCH_INDICES_ONLY As String = "Search indices only"
    Friend Const SEARCH_BTN As String = "Search"
    Friend Const CANCEL_BTN As String = "Cancel"
    Friend Const CHART_TICKER As String = "Ticker"
    Friend Const CHART_COMPANYNAME As String = "Company name"

End Class

''' <summary>The language value (cls_Registry keeps "en" or "ar") that means English.</summary>
Public Class langNames
    Public Const ENGLISH As String = "en"
End Class

Public Class langDic
    ''' <summary>The font of the tab headers.</summary>
    Public Const TrdFnt As String = "Tahoma"
    ''' <summary>Text key of the splash screen's version line; its "X" is replaced by the version.</summary>
    Public Const Version As String = "Version X"
End Class

''' <summary>Keys of a saved page's form block (frm_Main.LoadPage).</summary>
Public Class TickerChartConstants
    Public Const FORM_NAME As String = "FormName"
    Public Const FORM_CHART As String = "frm_Chart"
End Class

Public Class cls_CompanyInfo
    ''' <summary>No company has this id; the live client subscribes no quotes for it.</summary>
    Public Const CURR_INDEX_ID As String = "-1"
End Class

''' <summary>Column keys of the companies grid.</summary>
Public Class cls_IGridColorManager
    Public Const InstrumentCode As String = "ID"
End Class

''' <summary>The chart's y-axis scales, as the chart properties dialog numbers them.</summary>
Public Enum Y_Axis_Scale
    Linear = 0
    Logarithmic = 1
    SquareRoot = 2
End Enum

''' <summary>
''' The program's built-in page layouts. They are empty: a first start lays out the default page in
''' code (frm_Main.LoadPage), and later starts read the saved page.
''' </summary>
Public Class ProgramData
    Public Class templates
        Public Const default_page As String = ""
        Public Const default_page_ar As String = ""
        Public Const default_page_chart_center As String = ""
        Public Const default_page_chart_center_ar As String = ""
    End Class
End Class
