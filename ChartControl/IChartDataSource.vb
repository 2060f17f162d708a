''' <summary>
''' Supplies a chart with per-symbol company names, sector and index series as jagged Double arrays
''' and a last trading date, and receives hovered values.
''' </summary>
Public Interface IChartDataSource
    Function CompanyName(ByVal symbol As String) As String

    Function GetCompanySectorData(ByVal symbol As String) As Double()()

    Function GetCompanyGeneralIndexData(ByVal symbol As String) As Double()()

    Function GetMarketLastTradingDate(ByVal symbol As String) As Double

    Sub OnMouseMoveChartValues(ByVal companyName As String, ByVal chartData As String)

    Property CompanyID() As Integer

    Property CompanyPeriod() As cls_Globals.EnumPeriods
End Interface
