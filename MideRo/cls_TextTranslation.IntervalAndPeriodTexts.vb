' Maps chart interval and period enum values to display text by passing each value's fixed pair of
' a string key and a number to ArabizingFormText. Both functions are shared and hold no state, and
' both fall back to an empty string when no text applies.
Imports RalreVel.cls_Settings
Imports ChartControl.cls_Globals

Partial Public Class cls_TextTranslation

#Region "text Translation"

#Region "chart and Form text"

#End Region

#Region "TickerDrawingToolBase"


#End Region

#Region "IndicatorGaugeserieslist "


#End Region

#Region "TickerStockList"

#End Region

#Region "FrmFormulaEditor"


#End Region

#Region "FrmIndicators"

#End Region

#Region "Texts"
    ''' <summary>
    ''' Returns text for six intervals only. Any other EnumIntervals value leaves the Select without
    ''' a match and reaches the final Return "", so callers get an empty string rather than an
    ''' error. For example, FifteenMinutes yields ArabizingFormText("752", 196).
    ''' </summary>
    Friend Shared Function ArabizingInterval(ByVal value As ChartControl.cls_Globals.EnumIntervals) As String
        Try
            Select Case value
                Case EnumIntervals.FiveMinutes
                    Return ArabizingFormText("750", 194)

                Case EnumIntervals.TenMinutes
                    Return ArabizingFormText("751", 195)


                Case EnumIntervals.FifteenMinutes
                    Return ArabizingFormText("752", 196)


                Case EnumIntervals.HalfHour
                    Return ArabizingFormText("753", 197)


                Case EnumIntervals.Hourly
                    Return ArabizingFormText("755", 119)

                Case EnumIntervals.Daily
                    Return ArabizingFormText("761", 125)

            End Select
        Catch ex As Exception
            ' An exception from the lookup is logged and swallowed, and execution continues to the
            ' empty-string return below.
            cls_Globals.ErrorLog(ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Covers ten periods, and unlisted values return an empty string, as failures do. For example,
    ''' OneYear resolves through the pair "767" and 128.
    ''' </summary>
    Friend Shared Function ArabizingPeriod(ByVal value As ChartControl.cls_Globals.EnumPeriods) As String
        Try
            Select Case value
                Case EnumPeriods.OneDay
                    Return ArabizingFormText("762", 126)

                Case EnumPeriods.OneMonth
                    Return ArabizingFormText("763", 199)

                Case EnumPeriods.TwoMonths
                    Return ArabizingFormText("764", 200)

                Case EnumPeriods.ThreeMonths
                    Return ArabizingFormText("765", 201)

                Case EnumPeriods.SixMonths
                    Return ArabizingFormText("766", 127)

                Case EnumPeriods.OneYear
                    Return ArabizingFormText("767", 128)

                Case EnumPeriods.TwoYears
                    Return ArabizingFormText("768", 129)

                Case EnumPeriods.ThreeYears
                    Return ArabizingFormText("769", 218)


                Case EnumPeriods.FiveYears
                    Return ArabizingFormText("770", 130)

                Case EnumPeriods.TenYears
                    Return ArabizingFormText("772", 132)

            End Select
        Catch ex As Exception
            ' Handled the same way as in the interval lookup: the exception is logged, then "" is
            ' returned.
            cls_Globals.ErrorLog(ex)
        End Try
        Return ""
    End Function

#End Region

#End Region
End Class
