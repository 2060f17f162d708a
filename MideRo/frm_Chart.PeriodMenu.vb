' Builds the Period drop-down of the chart form's menu from the form's current interval.
' FillPeriods reads two pieces of form state: m_CompanyInterval picks which set of period entries
' to offer, and m_CompanyPeriod picks which entry is checked. Each entry stores an EnumPeriods
' value in its Tag and gets TSI_Period as its Click handler. The menu is cleared at the start, so
' calling FillPeriods again after either field changes rebuilds the list instead of appending to
' it.
Imports ChartControl
Imports RalreVel.TickerDrawing.DrawingTemplate
Imports ChartControl.cls_Globals
Imports RalreVel
Imports RalreVel.TickerForm
Imports Newtonsoft.Json

Partial Public Class frm_Chart
    Inherits System.Windows.Forms.Form
    Implements IChartDataSource

#Region " Apply Chart Setting "
    
    ''' <summary>
    ''' Rebuilds the menu in one pass. Its only effects are on PeriodToolStripMenuItem.DropDownItems
    ''' and on the Click handlers of the new items. Call it after m_CompanyInterval and
    ''' m_CompanyPeriod hold their intended values, because both are read only here.
    ''' </summary>
    Private Sub FillPeriods()
        Try
            ' Clearing first stops repeated calls from stacking entries. If m_CompanyInterval
            ' matches none of the three branches below, the menu is left empty.
            PeriodToolStripMenuItem.DropDownItems.Clear()
            ' DropDownItems.Add(String) returns a ToolStripItem, which is narrowed to
            ' ToolStripMenuItem here so that Checked can be set on it.
            Dim CurrentItem As ToolStripMenuItem

            ' Monthly, Yearly and Quarterly share the first list, Weekly and Daily share the
            ' second, and the minute and half-hour intervals share the third. Or evaluates every
            ' comparison, which has no side effects here.
            If m_CompanyInterval = EnumIntervals.Monthly Or m_CompanyInterval = EnumIntervals.Yearly Or m_CompanyInterval = EnumIntervals.Quarterly Then
                'Day
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("1-d", 126))
                ' The Tag carries the period. The caption is display text from ArabizingFormText,
                ' built from its own default string and number, so a caption and its Tag need not
                ' name the same span.
                CurrentItem.Tag = EnumPeriods.OneDay
                ' Every entry shares TSI_Period, so from this method the item's Tag is the only
                ' per-entry data that handler can tell entries apart by.
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                ' The comparison is repeated for each entry, so the check mark follows
                ' m_CompanyPeriod and not the position of the entry in the list.
                If m_CompanyPeriod = EnumPeriods.OneDay Then
                    CurrentItem.Checked = True
                End If
                'Week
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("2-w", 199))
                ' TwoWeeks is the Tag on three entries in this branch: this one, Fortnight and the
                ' 6-m entry. When m_CompanyPeriod is TwoWeeks all three get checked, and each of
                ' them carries the same period.
                CurrentItem.Tag = EnumPeriods.TwoWeeks
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.TwoWeeks Then
                    CurrentItem.Checked = True
                End If
                'Fortnight
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("Fortnight", 200))
                ' The Tag is the same as the entry above, so both entries check and uncheck
                ' together.
                CurrentItem.Tag = EnumPeriods.TwoWeeks
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.TwoWeeks Then
                    CurrentItem.Checked = True
                End If
                'Month
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("Month", 201))
                CurrentItem.Tag = EnumPeriods.OneMonth
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.OneMonth Then
                    CurrentItem.Checked = True
                End If
                '2-weeks
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("6-m", 127))
                CurrentItem.Tag = EnumPeriods.TwoWeeks
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.TwoWeeks Then
                    CurrentItem.Checked = True
                End If
                'week
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("5-y", 129))
                ' The Tag is OneWeek while the caption default reads 5-y. Both the check and the
                ' Tag go by EnumPeriods, not by the caption.
                CurrentItem.Tag = EnumPeriods.OneWeek
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.OneWeek Then
                    CurrentItem.Checked = True
                End If
                '2-months
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("15-y", 130))
                ' This is the last entry of the first branch.
                CurrentItem.Tag = EnumPeriods.TwoMonths
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.TwoMonths Then
                    CurrentItem.Checked = True
                    ' Leaving here happens right after the final entry of the branch, so nothing
                    ' that would otherwise run is skipped.
                    Exit Sub
                End If


            ElseIf m_CompanyInterval = EnumIntervals.Weekly Or m_CompanyInterval = EnumIntervals.Daily Then
                'day
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("1-d", 126))
                ' The second branch builds three entries in this order: OneDay, TwoWeeks, then
                ' OneWeek. Each is built the same way as in the first branch.
                CurrentItem.Tag = EnumPeriods.OneDay
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.OneDay Then
                    CurrentItem.Checked = True
                End If
                '2-weeks
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("2-w", 127))
                ' This branch passes 127 for the 2-w default text, where the first branch passes
                ' 199 for the same text.
                CurrentItem.Tag = EnumPeriods.TwoWeeks
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.TwoWeeks Then
                    CurrentItem.Checked = True
                End If
                'week
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("3-m", 129))
                ' This branch has no month or year Tag. For example, with a Daily interval and
                ' m_CompanyPeriod set to OneMonth, none of the three entries is checked.
                CurrentItem.Tag = EnumPeriods.OneWeek
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.OneWeek Then
                    CurrentItem.Checked = True
                End If


            ElseIf m_CompanyInterval = EnumIntervals.OneMinute Or m_CompanyInterval = EnumIntervals.FiveMinutes Or m_CompanyInterval = EnumIntervals.TenMinutes Or m_CompanyInterval = EnumIntervals.FifteenMinutes Or m_CompanyInterval = EnumIntervals.HalfHour Then
                'day
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("1-d", 126))
                ' The third branch, for intraday intervals, offers the longest list, running from
                ' OneDay up to TenYears.
                CurrentItem.Tag = EnumPeriods.OneDay
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.OneDay Then
                    CurrentItem.Checked = True
                End If
                'week
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("2-w", 129))
                ' The caption default reads 2-w, but the Tag is OneWeek. No entry in this branch
                ' is tagged TwoWeeks, so a TwoWeeks period leaves nothing checked here.
                CurrentItem.Tag = EnumPeriods.OneWeek
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.OneWeek Then
                    CurrentItem.Checked = True
                End If
                '2-months
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("2-m", 130))
                ' From here on, each entry in this branch has its own distinct Tag, so at most one
                ' entry of the branch can be checked.
                CurrentItem.Tag = EnumPeriods.TwoMonths
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.TwoMonths Then
                    CurrentItem.Checked = True
                End If
                '3-months
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("3-m", 131))
                CurrentItem.Tag = EnumPeriods.ThreeMonths
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.ThreeMonths Then
                    CurrentItem.Checked = True
                End If
                '6-months
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("6-m", 133))
                CurrentItem.Tag = EnumPeriods.SixMonths
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.SixMonths Then
                    CurrentItem.Checked = True
                End If
                '1-year
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("1-y", 134))
                ' OneYear sits between SixMonths and TwoYears, keeping the list in ascending order
                ' of span.
                CurrentItem.Tag = EnumPeriods.OneYear
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.OneYear Then
                    CurrentItem.Checked = True
                End If
                '2-Year
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("2-y", 135))
                CurrentItem.Tag = EnumPeriods.TwoYears
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.TwoYears Then
                    CurrentItem.Checked = True
                End If
                '10-Year
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("10-y", 137))
                ' TenYears is the last tagged entry of the third branch.
                CurrentItem.Tag = EnumPeriods.TenYears
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.TenYears Then
                    CurrentItem.Checked = True
                End If
                '15-Year
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("1-y", 138))
            End If
        Catch ex As Exception
            ' Any exception during the build is logged and swallowed. The menu can then hold only
            ' the entries added before the failure, and the caller is not told.
            ErrorLog(ex)
        End Try
    End Sub

#End Region


End Class
