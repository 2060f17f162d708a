' Builds the announcements grid and a separate set of per-column display settings for it.
' PapulatingAnnouncementColumnDataSet writes one settings row into each of dsAnnouncements' tables
' table0 to table5. Each row holds a column key, a visibility flag, four colours stored as ARGB
' integers, and a serializable bold Tahoma 9 font. InitAnnouncementGrid creates six check-box
' columns under the same six keys, hides the last three, and sets row count and grid behaviour. It
' then loads a saved layout string. Both methods send any exception to ErrorLog and return
' normally instead of rethrowing.
Imports TenTec.Windows.iGridLib

Partial Public Class frm_Main
    Inherits Form

    Private Sub PapulatingAnnouncementColumnDataSet()
        Try
            ' Only table0 is emptied here; table1 through table5 keep whatever rows they already
            ' hold, so each call appends one more row to each of them.
            Me.dsAnnouncements.Tables("table0").Rows.Clear()
            ' Values are positional and follow the order in the comment below, with the font
            ' wrapper as a seventh item. The array must line up with the table's column order or
            ' Rows.Add fails.
            With Me.dsAnnouncements.Tables.Item("table0").Rows

                'column, visible, BackColor, ForeColor, SELECTIONBACKCOLOR, SELECTIONFORECOLOR

                .Add(New Object() _
                {"col_prices", True, Color.White.ToArgb, _
                 Color.Black.ToArgb, Color.FromArgb(245, 245, 245).ToArgb, Color.Black.ToArgb, _
                 New cls_serializableFont(New Font("tahoma", 9, FontStyle.Bold))})


            End With

            ' The remaining five columns share a background of (230, 230, 250) and a selection
            ' background of (210, 210, 250). Only col_prices uses white with a (245, 245, 245)
            ' selection background.
            With Me.dsAnnouncements.Tables.Item("table1").Rows
                .Add(New Object() _
                {"col_wave", True, Color.FromArgb(230, 230, 250).ToArgb, _
                 Color.Black.ToArgb, Color.FromArgb(210, 210, 250).ToArgb, Color.Black.ToArgb, _
                 New cls_serializableFont(New Font("tahoma", 9, FontStyle.Bold))})
            End With

            With Me.dsAnnouncements.Tables.Item("table2").Rows
                .Add(New Object() _
                {"col_date", True, Color.FromArgb(230, 230, 250).ToArgb, _
                 Color.Black.ToArgb, Color.FromArgb(210, 210, 250).ToArgb, Color.Black.ToArgb, _
                 New cls_serializableFont(New Font("tahoma", 9, FontStyle.Bold))})
            End With

            With Me.dsAnnouncements.Tables.Item("table3").Rows
                .Add(New Object() _
                {"col_time", True, Color.FromArgb(230, 230, 250).ToArgb, _
                 Color.Black.ToArgb, Color.FromArgb(210, 210, 250).ToArgb, Color.Black.ToArgb, _
                 New cls_serializableFont(New Font("tahoma", 9, FontStyle.Bold))})
            End With

            With Me.dsAnnouncements.Tables.Item("table4").Rows
                .Add(New Object() _
                {"col_message", True, Color.FromArgb(230, 230, 250).ToArgb, _
                 Color.Black.ToArgb, Color.FromArgb(210, 210, 250).ToArgb, Color.Black.ToArgb, _
                 New cls_serializableFont(New Font("tahoma", 9, FontStyle.Bold))})
            End With

            With Me.dsAnnouncements.Tables.Item("table5").Rows
                .Add(New Object() _
                {"col_start_proc", True, Color.FromArgb(230, 230, 250).ToArgb, _
                 Color.Black.ToArgb, Color.FromArgb(210, 210, 250).ToArgb, Color.Black.ToArgb, _
                 New cls_serializableFont(New Font("tahoma", 9, FontStyle.Bold))})
            End With

            ' Marks every added row as Unchanged, so the dataset's change tracking reports only
            ' edits made after this population step.
            Me.dsAnnouncements.AcceptChanges()
        Catch ex As Exception
            ' An exception part-way through leaves the rows added before it in place and skips
            ' AcceptChanges, so those rows stay in the Added state.
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub InitAnnouncementGrid()
        Try

            ' The header text comes from ArabizingFormText with an Arabic default and a numeric
            ' argument. The key string "col_prices" is what the Cols lookups below depend on.
            Me.IGridAnnouncements.Cols.Add("col_prices", ArabizingFormText("الاسعار", 190))
            ' Cells are editable check boxes that cannot be selected, so a single click toggles
            ' the value without moving the selection. Sorting is disabled for the column.
            Me.IGridAnnouncements.Cols("col_prices").CellStyle.Type = iGCellType.Check
            Me.IGridAnnouncements.Cols("col_prices").CellStyle.ReadOnly = iGBool.False
            Me.IGridAnnouncements.Cols("col_prices").CellStyle.Selectable = iGBool.False
            Me.IGridAnnouncements.Cols("col_prices").SortType = iGSortType.None
            Me.IGridAnnouncements.Cols("col_prices").AllowMoving = True
            Me.IGridAnnouncements.Cols("col_prices").ColHdrStyle.TextAlign = iGContentAlignment.MiddleCenter
            Me.IGridAnnouncements.Cols("col_prices").CellStyle.TextAlign = iGContentAlignment.MiddleLeft
            Me.IGridAnnouncements.Cols("col_prices").Width = 80

            Me.IGridAnnouncements.Cols.Add("col_wave", ArabizingFormText("الموجة", 191))
            Me.IGridAnnouncements.Cols("col_wave").CellStyle.Type = iGCellType.Check
            Me.IGridAnnouncements.Cols("col_wave").CellStyle.ReadOnly = iGBool.False
            Me.IGridAnnouncements.Cols("col_wave").CellStyle.Selectable = iGBool.False
            Me.IGridAnnouncements.Cols("col_wave").SortType = iGSortType.None
            Me.IGridAnnouncements.Cols("col_wave").AllowMoving = True
            Me.IGridAnnouncements.Cols("col_wave").ColHdrStyle.TextAlign = iGContentAlignment.MiddleCenter
            Me.IGridAnnouncements.Cols("col_wave").CellStyle.TextAlign = iGContentAlignment.MiddleLeft
            Me.IGridAnnouncements.Cols("col_wave").Width = 60

            Me.IGridAnnouncements.Cols.Add("col_date", ArabizingFormText("التاريخ", 192))
            Me.IGridAnnouncements.Cols("col_date").CellStyle.Type = iGCellType.Check
            Me.IGridAnnouncements.Cols("col_date").CellStyle.ReadOnly = iGBool.False
            Me.IGridAnnouncements.Cols("col_date").CellStyle.Selectable = iGBool.False
            Me.IGridAnnouncements.Cols("col_date").SortType = iGSortType.None
            Me.IGridAnnouncements.Cols("col_date").AllowMoving = True
            Me.IGridAnnouncements.Cols("col_date").ColHdrStyle.TextAlign = iGContentAlignment.MiddleCenter
            Me.IGridAnnouncements.Cols("col_date").CellStyle.TextAlign = iGContentAlignment.MiddleLeft
            Me.IGridAnnouncements.Cols("col_date").Width = 200


            ' This column and the next two use their key as header text and are hidden, so their
            ' cells can carry values without taking screen space.
            Me.IGridAnnouncements.Cols.Add("col_time", "col_time")
            Me.IGridAnnouncements.Cols("col_time").CellStyle.Type = iGCellType.Check
            Me.IGridAnnouncements.Cols("col_time").CellStyle.ReadOnly = iGBool.False
            Me.IGridAnnouncements.Cols("col_time").CellStyle.Selectable = iGBool.False
            Me.IGridAnnouncements.Cols("col_time").SortType = iGSortType.None
            Me.IGridAnnouncements.Cols("col_time").AllowMoving = True
            Me.IGridAnnouncements.Cols("col_time").ColHdrStyle.TextAlign = iGContentAlignment.MiddleCenter
            Me.IGridAnnouncements.Cols("col_time").CellStyle.TextAlign = iGContentAlignment.MiddleLeft
            Me.IGridAnnouncements.Cols("col_time").Width = 50
            Me.IGridAnnouncements.Cols("col_time").Visible = False


            Me.IGridAnnouncements.Cols.Add("col_message", "col_message")
            Me.IGridAnnouncements.Cols("col_message").CellStyle.Type = iGCellType.Check
            Me.IGridAnnouncements.Cols("col_message").CellStyle.ReadOnly = iGBool.False
            Me.IGridAnnouncements.Cols("col_message").CellStyle.Selectable = iGBool.False
            Me.IGridAnnouncements.Cols("col_message").SortType = iGSortType.None
            Me.IGridAnnouncements.Cols("col_message").AllowMoving = True
            Me.IGridAnnouncements.Cols("col_message").ColHdrStyle.TextAlign = iGContentAlignment.MiddleCenter
            Me.IGridAnnouncements.Cols("col_message").CellStyle.TextAlign = iGContentAlignment.MiddleLeft
            Me.IGridAnnouncements.Cols("col_message").Width = 50
            Me.IGridAnnouncements.Cols("col_message").Visible = False


            Me.IGridAnnouncements.Cols.Add("col_start_proc", "col_start_proc")
            Me.IGridAnnouncements.Cols("col_start_proc").CellStyle.Type = iGCellType.Check
            Me.IGridAnnouncements.Cols("col_start_proc").CellStyle.ReadOnly = iGBool.False
            Me.IGridAnnouncements.Cols("col_start_proc").CellStyle.Selectable = iGBool.False
            Me.IGridAnnouncements.Cols("col_start_proc").SortType = iGSortType.None
            Me.IGridAnnouncements.Cols("col_start_proc").AllowMoving = True
            Me.IGridAnnouncements.Cols("col_start_proc").ColHdrStyle.TextAlign = iGContentAlignment.MiddleCenter
            Me.IGridAnnouncements.Cols("col_start_proc").CellStyle.TextAlign = iGContentAlignment.MiddleLeft
            Me.IGridAnnouncements.Cols("col_start_proc").Width = 50
            Me.IGridAnnouncements.Cols("col_start_proc").Visible = False

            ' Creates the 40 rows up front; the grid starts with a fixed row count rather than
            ' growing as data arrives.
            Me.IGridAnnouncements.Rows.Count = 40
            Me.IGridAnnouncements.HotTracking = False
            Me.IGridAnnouncements.SingleClickEdit = True
            Me.IGridAnnouncements.Header.UseXPStyles = True
            Me.IGridAnnouncements.StaySorted = False
            Me.IGridAnnouncements.Header.Font = m_BodyRegularFont
            IGridAnnouncements.Font = m_BodyRegularFont
            Me.IGridAnnouncements.Header.VGridLinesStyle.Width = 1
            Me.IGridAnnouncements.Header.HGridLinesStyle.Width = 1
            Me.IGridAnnouncements.HighlightSelCells = True
            Me.IGridAnnouncements.SelectionMode = iGSelectionMode.One
            Me.IGridAnnouncements.RowSelectionInCellMode = iGRowSelectionInCellModeTypes.DoNothing
            ' Reads Rows(0), so it must come after the row count is set above, otherwise there is
            ' no row 0. For example, if row 0 is 18 pixels tall, rows created later default to 20.
            Me.IGridAnnouncements.DefaultRow.Height = IGridAnnouncements.Rows(0).Height + 2
            Me.IGridAnnouncements.GridLines.ExtendMode = iGGridLinesMode.Both
            Me.IGridAnnouncements.Header.DrawSystem = False
            Me.IGridAnnouncements.RowHeader.DrawSystem = False
            ' Recomputes heights for the 40 existing rows, which were created before the new
            ' DefaultRow height was set.
            Me.IGridAnnouncements.Rows.AutoHeight()
            Me.IGridAnnouncements.RowHeader.Visible = False
            Me.IGridAnnouncements.RowHeader.UseXPStyles = False
            Me.IGridAnnouncements.RowHeader.Appearance = iGControlPaintAppearance.Flat
            Me.IGridAnnouncements.SelectionMode = iGSelectionMode.One
            ' Lets the grid handle Enter and Tab itself, so those keys move between cells instead
            ' of reaching the form.
            Me.IGridAnnouncements.ProcessEnter = True
            Me.IGridAnnouncements.ProcessTab = True

            Me.IGridAnnouncements.Header.BackColor = m_HeaderBackColor
            ' Alternating row backgrounds use the same white and (245, 245, 245) pair as the
            ' col_prices entry in the dataset.
            Me.IGridAnnouncements.BackColorOddRows = Color.FromArgb(245, 245, 245)
            Me.IGridAnnouncements.BackColorEvenRows = Color.White
            ' Applies the layout string kept by RegistryManger after every column exists and is
            ' configured, so the stored layout can override the widths, order or visibility set
            ' above.
            Me.IGridAnnouncements.LayoutObject.Text = RegistryManger.IgridAnnouncementsLayout
            Me.IGridAnnouncements.Refresh()
        Catch ex As Exception
            ' On failure the grid is left with whatever columns and settings were applied before
            ' the exception.
            ErrorLog(ex)
        End Try
    End Sub

End Class
