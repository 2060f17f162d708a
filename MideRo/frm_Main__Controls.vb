' Loads the market-announcement grid and the chart interval combo box on the main form.
' FillMarketAnnouncements clears the grid and refills it from DB_Manager using the options held in
' RegistryManger. The radio buttons, the language check box and the last-days text box each store
' their setting in RegistryManger before calling it, so the fill reads the newest value. MouseMove
' records the row under the pointer in GridAnnouncementRowIndex, which DoubleClick reads to open
' that announcement in the shared frm_ShowMarketAnn instance.
Imports System.Math
Imports ChartControl.cls_Globals
Imports System.Object
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports TenTec.Windows.iGridLib
Imports RalreVel
Imports RalreVel.TickerForm.Controls

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form


        ''' <summary>
        ''' The caller string only matters to the two guards below, which skip a reload when the
        ''' stored mode does not depend on what that caller changed.
        ''' </summary>
        Public Sub FillMarketAnnouncements(ByVal caller As String)
            Try
                If isBooting Then Exit Sub
                If Not dockMarketAnnouncements.IsOpen Then Exit Sub
                ' With "Selected" mode a chart init call is ignored, and with "Last" mode a change
                ' of the day count is ignored; every other caller reloads.
                If RegistryManger.MarketAnnSelectedOptions = "Selected" And caller = "ChartControl.init" Then Exit Sub
                If RegistryManger.MarketAnnSelectedOptions = "Last" And caller = "RegistryManger.MarketAnnLastDays" Then Exit Sub

                ' The grid is cleared before the chart check, so with no active chart the grid is
                ' left empty.
                IGridAnnouncements.Rows.Clear()
                If m_ActiveChartControl Is Nothing Then Exit Sub
                Dim dt As DataTable = DB_Manager.GetMarketAnns(RegistryManger.MarketAnnSelectedOptions, RegistryManger.SelectedWatchList, m_ActiveChartControl.CompanyID, CType(RegistryManger.MarketAnnLastDays, Integer), RegistryManger.MarketAnnShowAllLanguages)
                ' An empty result still shows 40 blank rows rather than a bare grid.
                If dt.Rows.Count < 1 Then
                    IGridAnnouncements.Rows.Count = 40
                    Exit Sub
                End If
                IGridAnnouncements.Rows.Count = dt.Rows.Count
                Dim i As Integer = 0
                For Each dr As DataRow In dt.Rows
                    ' Each field that is DBNull becomes an empty string, so later reads of the
                    ' cells never meet DBNull.
                    If IsDBNull(dr("annID")) Then
                        IGridAnnouncements.Rows(i).Cells("col_date").Value = ""
                    Else
                        IGridAnnouncements.Rows(i).Cells("col_date").Value = Date.FromOADate(dr("annID")).ToString("dd MMM yyyy") '59340.2337152778
                    End If
                    If IsDBNull(dr("annURL")) Then
                        IGridAnnouncements.Rows(i).Cells("col_prices").Value = ""
                    Else
                        IGridAnnouncements.Rows(i).Cells("col_prices").Value = dr("annURL")
                    End If
                    If IsDBNull(dr("annSource")) Then
                        IGridAnnouncements.Rows(i).Cells("col_wave").Value = ""
                    Else
                        ' Line breaks are turned into spaces so the source shows on one grid line.
                        IGridAnnouncements.Rows(i).Cells("col_wave").Value = Replace(dr("annSource"), vbCrLf, " ")
                    End If
                    If IsDBNull(dr("annTitle")) Then
                        IGridAnnouncements.Rows(i).Cells("col_time").Value = ""
                    Else  'annTitle: the announcement's id, which a double-click opens
                        IGridAnnouncements.Rows(i).Cells("col_time").Value = dr("annTitle")
                        ' The row key is set only when the announcement's id is present.
                        IGridAnnouncements.Rows(i).Key = dr("annTitle")
                    End If
                    If IsDBNull(dr("annHasSupplement")) Then
                        IGridAnnouncements.Rows(i).Cells("col_message").Value = ""
                    Else
                        IGridAnnouncements.Rows(i).Cells("col_message").Value = dr("annHasSupplement")
                    End If

                    ' A true annHasSupplement makes the row bold; DoubleClick sets the row back to
                    ' the regular font once it is opened.
                    If Not IsDBNull(dr("annHasSupplement")) Then
                        If dr("annHasSupplement") = True Then
                            IGridAnnouncements.Rows(i).Font = m_BodyBoldFont
                        End If
                    End If

                    i += +1
                    If i = dt.Rows.Count Then Exit For
                    IGridAnnouncements.Rows.Count = i + 1
                Next

            Catch ex As Exception
                ' Any failure is logged and swallowed, leaving the grid as far as it was filled.
                ErrorLog(ex)
            End Try
        End Sub

        ''' <summary>
        ''' CheckedChanged also fires when the button is unchecked, so only the newly checked button
        ''' acts.
        ''' </summary>
        Private Sub rdoMarketAnnShowLast_CheckedChanged(sender As Object, e As EventArgs) Handles rdoMarketAnnShowLast.CheckedChanged
            Try
                If isBooting Then Exit Sub
                If Not rdoMarketAnnShowLast.Checked Then Exit Sub

                ' The mode is stored before the fill because FillMarketAnnouncements reads it from
                ' RegistryManger, not from the control.
                RegistryManger.MarketAnnSelectedOptions = "Last"
                FillMarketAnnouncements("rdoMarketAnnShowSelected")

            Catch ex As Exception
                ErrorLog(ex)
            End Try

        End Sub

        Private Sub rdoMarketAnnShowSelectedCompany_CheckedChanged(sender As Object, e As EventArgs) Handles rdoMarketAnnShowSelectedCompany.CheckedChanged
            Try
                If isBooting Then Exit Sub
                If Not rdoMarketAnnShowSelectedCompany.Checked Then Exit Sub

                RegistryManger.MarketAnnSelectedOptions = "Selected"
                FillMarketAnnouncements("rdoMarketAnnShowLast")
            Catch ex As Exception
                ErrorLog(ex)
            End Try

        End Sub

        ''' <summary>
        ''' There is no isBooting check here; the fill itself returns early while booting, but the
        ''' setting is still stored.
        ''' </summary>
        Private Sub chkShowAllLanguages_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowAllLanguages.CheckedChanged
            Try
                RegistryManger.MarketAnnShowAllLanguages = chkShowAllLanguages.Checked
                FillMarketAnnouncements("chkShowAllLanguages")

            Catch ex As Exception
                ErrorLog(ex)
            End Try

        End Sub

        ''' <summary>
        ''' Only Enter applies the value. Non-numeric text such as "abc" makes Integer.Parse throw,
        ''' the catch logs it, and the stored day count and grid stay unchanged.
        ''' </summary>
        Private Sub txtMarketAnnLastDays_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMarketAnnLastDays.KeyDown
            Try
                If e.KeyCode <> Keys.Enter Then Return
                RegistryManger.MarketAnnLastDays = Integer.Parse(txtMarketAnnLastDays.Text)
                ' If the button was not already checked, this raises
                ' rdoMarketAnnShowLast_CheckedChanged, which runs its own fill before the one
                ' below.
                rdoMarketAnnShowLast.Checked = True
                FillMarketAnnouncements("txtLastDays_KeyDown")

            Catch ex As Exception
                ErrorLog(ex)
            End Try
        End Sub

        Private Sub IGridAnnouncements_MouseMove(sender As Object, e As MouseEventArgs) Handles IGridAnnouncements.MouseMove
            Try
                ' FromY gives Nothing when the pointer is not over a row, for example below the
                ' last row.
                If IGridAnnouncements.Rows.FromY(e.Y) IsNot Nothing Then
                    GridAnnouncementRowIndex = IGridAnnouncements.Rows.FromY(e.Y).Index
                Else
                    'NO rows , reset the row Index to -1  
                    GridAnnouncementRowIndex = -1

                End If

            Catch ex As Exception
                ErrorLog(ex)
            End Try
        End Sub

        Private Sub IGridAnnouncements_DoubleClick(sender As Object, e As EventArgs) Handles IGridAnnouncements.DoubleClick
            Try
                myFormMarketAnn = frm_ShowMarketAnn.Instance

                ' -1 means the last mouse position was not over a row, so a double-click there
                ' does nothing.
                If GridAnnouncementRowIndex = -1 Then
                    Exit Sub
                End If

                ' Rows without an announcement id have an empty col_time, so blank rows cannot
                ' open the viewer.
                If Trim(IGridAnnouncements.Rows(GridAnnouncementRowIndex).Cells("col_time").Value) = String.Empty Then
                    Exit Sub
                End If

                ' The id is stored in RegistryManger before loading, and the bold font is dropped
                ' to mark the row as opened.
                RegistryManger.Ann_AnnID = IGridAnnouncements.Rows(GridAnnouncementRowIndex).Cells("col_time").Value
                IGridAnnouncements.Rows(GridAnnouncementRowIndex).Font = m_BodyRegularFont

                ' The form is shown only before its handle exists; later double-clicks reuse the
                ' open instance and just load another announcement.
                If Not myFormMarketAnn.IsHandleCreated Then myFormMarketAnn.Show(Me)
                myFormMarketAnn.LoadAnnouncement(RegistryManger.Ann_AnnID)

            Catch ex As Exception
                ErrorLog(ex)
            End Try

        End Sub

        ''' <summary>
        ''' Builds the interval list and binds it to cmboIntervals, with the enum value as the value
        ''' and the translated text as the display.
        ''' </summary>
        Private Sub FillIntervals()
            Try
                Dim dtIntervals As New DataTable("Intervals")
                Dim dtcIntNumber, dtcText As DataColumn
                dtcIntNumber = New DataColumn("int_Number", GetType(ChartControl.cls_Globals.EnumIntervals))
                dtcText = New DataColumn("col_strText", GetType(String))
                dtIntervals.Columns.AddRange({dtcIntNumber, dtcText})

                With dtIntervals.Rows
                    ' One-minute data takes precedence: it adds six intraday entries,
                    ' fifteen-minute data alone adds two, and with neither only the four
                    ' daily-and-longer entries remain.
                    If DB_Manager.AnyMarketHasOneMinuteData Then
                        '1 minutes
                        .Add(EnumIntervals.OneMinute, ArabizingFormText("1 min", 194))
                        .Add(EnumIntervals.FiveMinutes, ArabizingFormText("5 min", 195))
                        .Add(EnumIntervals.TenMinutes, ArabizingFormText("10 min", 196))
                        .Add(EnumIntervals.FifteenMinutes, ArabizingFormText("15 min", 197))
                        .Add(EnumIntervals.HalfHour, ArabizingFormText("30 min", 198))
                        .Add(EnumIntervals.Hourly, ArabizingFormText("1 hour", 119))

                    ElseIf DB_Manager.AnyMarketHasFifteenMinutesData Then
                        .Add(EnumIntervals.FifteenMinutes, ArabizingFormText("15 min", 197))
                        .Add(EnumIntervals.Hourly, ArabizingFormText("1 hour", 119))

                    End If
                    .Add(EnumIntervals.Daily, ArabizingFormText("Daily", 121))
                    .Add(EnumIntervals.Weekly, ArabizingFormText("Weekly", 122))
                    .Add(EnumIntervals.Monthly, ArabizingFormText("Monthly", 123))
                    .Add(EnumIntervals.Quarterly, ArabizingFormText("Quarterly", 124))
                End With

                ' AcceptChanges marks the added rows as unchanged before binding.
                dtIntervals.AcceptChanges()

                ' DisplayMember and ValueMember are set before DataSource so the binding uses
                ' these columns from the start.
                cmboIntervals.ComboBox.DisplayMember = "col_strText"
                cmboIntervals.ComboBox.ValueMember = "int_Number"
                cmboIntervals.ComboBox.DataSource = dtIntervals
                ' One minute is selected as the default interval.
                cmboIntervals.ComboBox.SelectedValue = EnumIntervals.OneMinute

            Catch ex As Exception
                ErrorLog(ex)
            End Try
        End Sub

    End Class
