''' <summary>
''' Identifiers of the chart's tooltips, passed to ChartElementsSyncronizer.ScheduleToShow as the
''' number of timer ticks to wait before the tooltip shows.
''' </summary>
Public Class cls_ChartControlSubToolTipSync
    Public Enum EnumToolTipsId
        BuyAndSellTooTips
    End Enum
End Class
