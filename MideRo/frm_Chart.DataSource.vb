' Supplies chart data to the chart control through IChartDataSource by forwarding each request to
' cls_Globals.DB_Manager. Three of the data methods ignore their symbol argument and read the
' m_CompanyID, m_CompanyPeriod and m_CompanyInterval fields instead, so the CompanyID and
' CompanyPeriod properties should be set before the chart asks for data. Mouse-move values go to
' the main form.
Imports System.Data.SqlClient
Imports RalreVel
Imports RalreVel.TickerDrawing
Imports RalreVel.TickerForm
Imports ChartControl.cls_Globals
Partial Public Class frm_Chart
    Inherits System.Windows.Forms.Form
    Implements ChartControl.IChartDataSource

#Region "Data Source Interface"
    ' This function is only used in compare chart of MC --> Symbol
    Public Function CompanyName(ByVal symbol As String) As String Implements ChartControl.IChartDataSource.CompanyName
        ' Any lookup error is logged and an empty string is returned instead of throwing.
        Try
            Return cls_Globals.DB_Manager.CompanyName(m_CompanyID)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return ""
    End Function
    Public Function GetCompanySectorData(ByVal symbol As String) As Double()() Implements ChartControl.IChartDataSource.GetCompanySectorData
        ' There is no Try here, so database errors reach the chart control; the control's
        ' AdjustedData flag chooses adjusted or raw values.
        Return cls_Globals.DB_Manager.GetCompanySectorData(m_CompanyID, m_CompanyPeriod, m_CompanyInterval, TickerChartChartControl1.AdjustedData)
    End Function
    Public Function GetCompanyGeneralIndexData(ByVal symbol As String) As Double()() Implements ChartControl.IChartDataSource.GetCompanyGeneralIndexData
        Return cls_Globals.DB_Manager.GetCompanyGeneralIndexData(m_CompanyID, m_CompanyPeriod, m_CompanyInterval, TickerChartChartControl1.AdjustedData)
    End Function
    Public Function GetMarketLastTradingDate(ByVal symbol As String) As Double Implements ChartControl.IChartDataSource.GetMarketLastTradingDate
        Try
            ' The symbol must split on the decrypted separator into exactly two parts, the second
            ' being the market abbreviation.
            Dim l_Symbol() As String = Split(symbol, EncryptedStrings.Decrypt(367112))
            If l_Symbol.Length <> 2 Then
                ' Malformed symbols return Double.MinValue, the same value returned after an
                ' error.
                Return Double.MinValue
            End If
            ' The abbreviation is resolved to a market ID, whose latest daily date is returned.
            Return cls_Globals.DB_Manager.GetDailyMaxDate(cls_Globals.DB_Manager.MarketIDByAbrv(l_Symbol(1)))
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return Double.MinValue
    End Function
    Public Sub OnMouseMoveChartValues(ByVal companyName As String, ByVal chartData As String) Implements ChartControl.IChartDataSource.OnMouseMoveChartValues
        My.Forms.frm_Main.FillChartValues(companyName, chartData)
    End Sub
#End Region

    Public Property CompanyID() As Integer Implements ChartControl.IChartDataSource.CompanyID
        Get
            Return m_CompanyID
        End Get
        Set(ByVal value As Integer)
            m_CompanyID = value
        End Set
    End Property

    Public Property CompanyPeriod() As ChartControl.cls_Globals.EnumPeriods Implements ChartControl.IChartDataSource.CompanyPeriod
        Get
            Return m_CompanyPeriod
        End Get
        Set(ByVal value As ChartControl.cls_Globals.EnumPeriods)
            m_CompanyPeriod = value
        End Set
    End Property

End Class
