''' <summary>
''' The live-data link's constants. COP_ are command codes: the first field of a message to or from
''' the live server, or a prefix of a data request. COF_/COL_ name a field: a column of the
''' database's market and company rows (as cls_DatabaseOperation names them) or a key of a
''' received JSON packet. DATA_SEP separates the fields of a received message. A command's code
''' is its name without "COP_".
''' </summary>
Public Class clsData
    Public Const DATA_SEP As String = "~"

    ' Database rows
    Public Const COF_ID As String = "temp_company_id"
    Public Const COF_MARKET_ID As String = "temp_market_id"
    Public Const COF_MARKET_ABRV As String = "temp_markt_abrv"
    Public Const COF_TIME_TAG As String = "temp_last_daily_update"
    Public Const COF_INTERVAL As String = "temp_has_one_minute"
    Public Const COL_TICKER As String = "temp_ticker"
    ''' <summary>A market row whose COF_INTERVAL holds this has one-minute data.</summary>
    Public Const COP_Company_1_MIN As String = "True"

    ' Keys of a quote packet
    Public Const COF_TICKER As String = "Ticker"
    Public Const COF_TIME As String = "Time"
    Public Const COF_TIME_OF_DAY As String = "TimeOfDay"
    Public Const COF_OPEN As String = "Open"
    Public Const COF_HIGH As String = "High"
    Public Const COF_LOW As String = "Low"
    Public Const COF_CLOSE As String = "Close"
    Public Const COF_VOLUME As String = "Volume"
    Public Const COF_VALUE As String = "Value"

    ' Status values kept in the registry
    Public Const INTERNET_CONNECTED As String = "connected"
    Public Const DATABASE_BUSY As String = "True"
    Public Const DATABASE_AVAILABLE As String = "False"

    ' Received from the live server
    Public Const COP_HEARTBEAT As String = "HEARTBEAT"
    Public Const COP_CLOSE_LIVE_CHART As String = "CLOSE_LIVE_CHART"
    Public Const COP_RESET_TOOLS_UPDATE As String = "RESET_TOOLS_UPDATE"
    Public Const COP_SEND_TREND_DATA As String = "SEND_TREND_DATA"
    Public Const COP_SEND_HIST_DATA As String = "SEND_HIST_DATA"
    Public Const COP_SEND_HIST_1MIN_DATA As String = "SEND_HIST_1MIN_DATA"
    Public Const COP_PushPressEx_UPDATE As String = "PushPressEx_UPDATE"
    Public Const COP_PushPress_UPDATE As String = "PushPress_UPDATE"
    Public Const COP_SendTickerChartStatusOff As String = "SendTickerChartStatusOff"
    Public Const COP_SendTickerChartStatusOn As String = "SendTickerChartStatusOn"
    Public Const COP_SendCloseTickerChart As String = "SendCloseTickerChart"
    ''' <summary>Received as a request for a chart's history, and sent back with the data.</summary>
    Public Const COP_SEND_HISTORICAL_DATA As String = "SEND_HISTORICAL_DATA"

    ' Sent to the live server
    Public Const COP_GetSubscribedMarkets As String = "GetSubscribedMarkets"
    Public Const COP_Subscribe_All_Companies_Full_Day As String = "Subscribe_All_Companies_Full_Day"
    Public Const COP_Subscribe_All_Companies_Full_Minute As String = "Subscribe_All_Companies_Full_Minute"
    Public Const COP_Subscribe_Selected_Company_Company_Real_Time As String = "Subscribe_Selected_Company_Company_Real_Time"
    Public Const COP_Subscribe_Selected_Company_Full_Minute As String = "Subscribe_Selected_Company_Full_Minute"
    Public Const COP_Subscribe_Selected_Company_Full_Day As String = "Subscribe_Selected_Company_Full_Day"
    Public Const COP_Unsubscribe_All_Companies_Full_Day As String = "Unsubscribe_All_Companies_Full_Day"
    Public Const COP_Unsubscribe_All_Companies_Full_Minute As String = "Unsubscribe_All_Companies_Full_Minute"
    Public Const COP_Unsubscribe_Selected_Company_Company_Real_Time As String = "Unsubscribe_Selected_Company_Company_Real_Time"
    Public Const COP_Unsubscribe_Selected_Company_Full_Minute As String = "Unsubscribe_Selected_Company_Full_Minute"
    Public Const COP_Unsubscribe_Selected_Company_Full_Day As String = "Unsubscribe_Selected_Company_Full_Day"
    Public Const COP_SendStopSendingOrders As String = "SendStopSendingOrders"
    Public Const COP_SendContinueSendingOrders As String = "SendContinueSendingOrders"
    Public Const COP_Database_Is_Ready As String = "Database_Is_Ready"
    Public Const COP_SendChartCenterFileError As String = "SendChartCenterFileError"
    Public Const COP_Close_ChartCenter As String = "Close_ChartCenter"
    ''' <summary>Leads a company's data request to the data loader.</summary>
    Public Const COP_Request_Company_Data As String = "REQ:"
End Class
