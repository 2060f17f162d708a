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
    ''' Rebuilds the period menu from m_CompanyInterval and marks the entry matching
    ''' m_CompanyPeriod. An interval outside the three groups below leaves the menu empty, because
    ''' the items were already cleared. If the current period is not offered for the interval, no
    ''' entry is checked.
    ''' </summary>
    Private Sub FillPeriods()
        Try
            ' Starting from an empty list keeps repeated calls from stacking duplicate entries. It
            ' also means every entry is rebuilt unchecked before the one match is marked.
            PeriodToolStripMenuItem.DropDownItems.Clear()
            ' Reused for each entry in turn. Only the item created most recently is touched by the
            ' Tag, handler and Checked lines that follow it.
            Dim CurrentItem As ToolStripMenuItem

            ' Monthly intervals get a list that includes longer spans such as Fortnight and Month.
            ' VB's Or evaluates every comparison, which is harmless here because each one is a
            ' plain field test.
            If m_CompanyInterval = EnumIntervals.Month Or m_CompanyInterval = EnumIntervals.Month12 Or m_CompanyInterval = EnumIntervals.MonthB Then
                'Day
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("1-d", 126))
                ' All entries share the TSI_Period handler, so Tag is the only per-entry value set
                ' here that can tell them apart. Keep it an EnumPeriods value.
                CurrentItem.Tag = EnumPeriods.Day
                ' The handler is attached to each new item once. The old items were removed by
                ' Clear, so a rebuild does not double-subscribe the entries now shown.
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                ' Within each branch every Tag is a different period, so at most one entry ends up
                ' checked. New items start unchecked, so no reset is needed for the others.
                If m_CompanyPeriod = EnumPeriods.Day Then
                    CurrentItem.Checked = True
                End If
                'Week
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("2-w", 199))
                CurrentItem.Tag = EnumPeriods.WeekB
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.WeekB Then
                    CurrentItem.Checked = True
                End If
                'Fortnight
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("Fortnight", 200))
                CurrentItem.Tag = EnumPeriods.Fortnight
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Fortnight Then
                    CurrentItem.Checked = True
                End If
                'Month
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("Month", 201))
                CurrentItem.Tag = EnumPeriods.Month
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Month Then
                    CurrentItem.Checked = True
                End If
                '2-weeks
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("6-m", 127))
                CurrentItem.Tag = EnumPeriods.Week2
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Week2 Then
                    CurrentItem.Checked = True
                End If
                '3-weeks
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("1-y", 128))
                CurrentItem.Tag = EnumPeriods.Week3
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Week3 Then
                    CurrentItem.Checked = True
                End If
                'week
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("5-y", 129))
                CurrentItem.Tag = EnumPeriods.Week
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Week Then
                    CurrentItem.Checked = True
                End If
                '5-days
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("10-y", 218))
                CurrentItem.Tag = EnumPeriods.Days5
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Days5 Then
                    CurrentItem.Checked = True
                End If
                '2-months
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("15-y", 130))
                CurrentItem.Tag = EnumPeriods.Month2
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Month2 Then
                    CurrentItem.Checked = True
                    Exit Sub
                End If


            ElseIf m_CompanyInterval = EnumIntervals.Week Or m_CompanyInterval = EnumIntervals.Week2 Or m_CompanyInterval = EnumIntervals.Day Or m_CompanyInterval = EnumIntervals.Day2 Then
                'day
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("1-d", 126))
                ' Same pattern as the monthly list: label, Tag, shared handler, then the check
                ' mark when Tag equals m_CompanyPeriod.
                CurrentItem.Tag = EnumPeriods.Day
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Day Then
                    CurrentItem.Checked = True
                End If
                '2-weeks
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("2-w", 127))
                CurrentItem.Tag = EnumPeriods.Week2
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Week2 Then
                    CurrentItem.Checked = True
                End If
                '3-weeks
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("3-w", 128))
                CurrentItem.Tag = EnumPeriods.Week3
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Week3 Then
                    CurrentItem.Checked = True
                End If
                'week
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("3-m", 129))
                CurrentItem.Tag = EnumPeriods.Week
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Week Then
                    CurrentItem.Checked = True
                End If
                '15-years
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("15-y", 138))
                CurrentItem.Tag = EnumPeriods.Year15
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Year15 Then
                    CurrentItem.Checked = True
                    Exit Sub
                End If


            ElseIf m_CompanyInterval = EnumIntervals.Minute Or m_CompanyInterval = EnumIntervals.Minute5 Or m_CompanyInterval = EnumIntervals.Minute10 Or m_CompanyInterval = EnumIntervals.Minute15 Or m_CompanyInterval = EnumIntervals.Minute30 Then
                'day
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("1-d", 126))
                ' Day is the first entry in every group, so it is always offered whichever
                ' interval is active.
                CurrentItem.Tag = EnumPeriods.Day
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Day Then
                    CurrentItem.Checked = True
                End If
                'week
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("2-w", 129))
                CurrentItem.Tag = EnumPeriods.Week
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Week Then
                    CurrentItem.Checked = True
                End If
                '5-days
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("5-Days", 218))
                CurrentItem.Tag = EnumPeriods.Days5
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Days5 Then
                    CurrentItem.Checked = True
                End If
                '2-months
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("2-m", 130))
                CurrentItem.Tag = EnumPeriods.Month2
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Month2 Then
                    CurrentItem.Checked = True
                End If
                '3-months
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("3-m", 131))
                CurrentItem.Tag = EnumPeriods.Month3
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Month3 Then
                    CurrentItem.Checked = True
                End If
                '4-months
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("4-m", 132))
                CurrentItem.Tag = EnumPeriods.Month4
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Month4 Then
                    CurrentItem.Checked = True
                End If
                '6-months
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("6-m", 133))
                CurrentItem.Tag = EnumPeriods.HalfYear
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.HalfYear Then
                    CurrentItem.Checked = True
                End If
                '1-year
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("1-y", 134))
                CurrentItem.Tag = EnumPeriods.Year
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Year Then
                    CurrentItem.Checked = True
                End If
                '2-Year
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("2-y", 135))
                CurrentItem.Tag = EnumPeriods.Year2
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Year2 Then
                    CurrentItem.Checked = True
                End If
                '5-Year
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("5-y", 136))
                CurrentItem.Tag = EnumPeriods.YearB
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.YearB Then
                    CurrentItem.Checked = True
                End If
                '10-Year
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("10-y", 137))
                CurrentItem.Tag = EnumPeriods.Year10
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Year10 Then
                    CurrentItem.Checked = True
                End If
                '15-Year
                CurrentItem = PeriodToolStripMenuItem.DropDownItems.Add(cls_TextTranslation.ArabizingFormText("1-y", 138))
                ' Year15 is the last entry in both the daily/weekly and intraday lists. Those two
                ' lists share it as their longest span.
                CurrentItem.Tag = EnumPeriods.Year15
                AddHandler CurrentItem.Click, AddressOf TSI_Period
                PeriodToolStripMenuItem.DropDownItems.Add(CurrentItem)
                If m_CompanyPeriod = EnumPeriods.Year15 Then
                    CurrentItem.Checked = True
                End If
            End If
        Catch ex As Exception
            ' Any exception is logged and swallowed, so the menu can be left holding only the
            ' entries added before the failure.
            ErrorLog(ex)
        End Try
    End Sub

#End Region


End Class
