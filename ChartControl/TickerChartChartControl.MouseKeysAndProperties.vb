' Handles mouse and keyboard input on the embedded chart, opens the property dialogs for chart,
' indicator and drawing objects, applies the stored chart settings to every area and axis, and
' adds sector and general comparison lines to the main area. The mouse-down handler sets the
' shared flags isDragging and isResizingArea. MoveFormula, ShowPropertiesForm and
' ShowSeriesProperties all hit-test at contextMenuPosition, so that point must be set before any
' of them runs. ShowPropertiesForm either opens a drawing dialog or falls through to
' ShowSeriesProperties. When the chart dialog is confirmed, ShowSeriesProperties ends in
' SetChartProperties. BindComparision gets its rescaled sector series from
' GetCompanyDailyDataSector.
Imports RalreVel
Imports RalreVel.TickerDrawing
Imports System.IO

Partial Public Class TickerChartChartControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Cursor shown while a formula is being dragged. It is built from an embedded cursor resource
    ''' on the first drag and reused on every later drag.
    ''' </summary>
    Private m_FormulaDragCursor As Cursor

    Private Sub ChartWinControl1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChartWinControl1.MouseDown
        Try
            Dim hitInfo As FormulaHitInfo = Chart.Chart.GetHitInfo(e.X, e.Y)
            ' Recomputed on every press, so any press that is not a left click on a splitter line
            ' between areas clears the resize state.
            isResizingArea = (hitInfo.HitType = FormulaHitType.SplitterLine _
                And e.Button = Windows.Forms.MouseButtons.Left)

            If e.Button = Windows.Forms.MouseButtons.Right Then
                If CustomToolTip.GlobalForm IsNot Nothing Then
                    ' A right click asks the synchronizer to hide the shared custom tooltip form.
                    ' The form is not closed directly here.
                    m_Syncronizer.ScheduleToHide(CustomToolTip.GlobalForm)

                End If
            End If

            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' A press inside the area bar drawer's bounds is left to that drawer and never
                ' starts a formula drag.
                If m_areaBarDrawer.ContainesPoint(e.Location) Then Return
                If ChartWinControl1.Chart.SelectedArea.SelectedFormula Is Nothing Then Return
                ' The chart control's own drag handling is switched off before the name check, so
                ' it stays off even for a MAIN or OVERLAYV press. SetChartProperties sets it again
                ' from DragMode().
                ChartWinControl1.ChartDragMode = ChartDragMode.None
                Dim formulaName As String = ChartWinControl1.Chart.SelectedArea.SelectedFormula.FormulaName
                ' ToUpper makes the comparison case-insensitive, so "main" or "OverlayV" can never
                ' be picked up and moved to another area.
                If formulaName.ToUpper = "MAIN" Then
                    Exit Sub
                ElseIf formulaName.ToUpper = "OVERLAYV" Then
                    Exit Sub
                End If
                ' Marks that a formula drag is in progress. Nothing in this file clears the flag
                ' again.
                isDragging = True
                If m_FormulaDragCursor Is Nothing Then
                    ' The Using block disposes the memory stream over the resource bytes once the
                    ' Cursor constructor has returned.
                    Using ms As New System.IO.MemoryStream(My.Resources.cur00002)
                        m_FormulaDragCursor = New Cursor(ms)
                    End Using
                End If
                Me.Cursor = m_FormulaDragCursor

            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected formula from the selected area to the area under contextMenuPosition. It
    ''' adds a formula of the same name to the target and binds data so the target's packages exist.
    ''' It then copies each series' display properties from the old package to the new one, saves
    ''' the new placement, and removes the original. The order matters: binding must come before the
    ''' copy, or the target package has no series to copy into.
    ''' </summary>
    Private Sub MoveFormula()
        Try
            Dim hitData As FormulaHitInfo = ChartWinControl1.Chart.GetHitInfo(contextMenuPosition.X, contextMenuPosition.Y)
            Dim MainAreaIndex As Integer = ChartWinControl1.Chart.Areas.IndexOf(ChartWinControl1.Chart.SelectedArea)
            Dim toAreaIndex As Integer = ChartWinControl1.Chart.Areas.IndexOf(hitData.Area)
            ' Dropping onto the area the formula already lives in does nothing.
            If MainAreaIndex = toAreaIndex Then Exit Sub
            Dim formulaName As String = ChartWinControl1.Chart.Areas(MainAreaIndex).SelectedFormula.FormulaName
            If formulaName.ToUpper = "MAIN" Then
                Exit Sub
            ElseIf formulaName.ToUpper = "OVERLAYV" Then
                Exit Sub
            End If

            ChartWinControl1.Chart.Areas(toAreaIndex).Formulas.Add(formulaName)
            ChartWinControl1.BindData()
            Dim fromFormulaIndex As Integer = 0
            Dim toFormulaIndex As Integer = 0
            ' No Exit For, so when the name occurs more than once the last match is moved. If
            ' there is no match the index stays 0.
            For i As Integer = 0 To ChartWinControl1.Chart.Areas(MainAreaIndex).Formulas.Count - 1
                If ChartWinControl1.Chart.Areas(MainAreaIndex).Formulas(i).FormulaName = formulaName Then
                    fromFormulaIndex = i
                End If
            Next

            ' The formula just added is taken to be the last one in the target area, and its
            ' package sits at the same index.
            toFormulaIndex = ChartWinControl1.Chart.Areas(toAreaIndex).Formulas.Count - 1

            ' Series are paired by position. This relies on a formula of the same name producing
            ' the same number of series in the same order in both areas.
            For j As Integer = 0 To ChartWinControl1.Chart.Areas(toAreaIndex).Packages(toFormulaIndex).Count - 1

                UpdateFormulaDataProperties(ChartWinControl1.Chart.Areas(toAreaIndex).Packages(toFormulaIndex)(j),
                     ChartWinControl1.Chart.Areas(MainAreaIndex).Packages(fromFormulaIndex)(j))
            Next

            ' Persists the moved indicator with -1 as the last argument. BindComparision passes
            ' the inserted series position there instead.
            SaveIndicator("Formula", toAreaIndex, toFormulaIndex, -1)
            ' The source formula is made the selected one before RemoveFormula is given its area
            ' and formula indexes.
            ChartWinControl1.Chart.Areas(MainAreaIndex).SelectedFormula = ChartWinControl1.Chart.Areas(MainAreaIndex).Formulas(fromFormulaIndex)
            RemoveFormula(MainAreaIndex, fromFormulaIndex)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Before a Delete key press with a drawing selected, moves the toolbar's selection away. With
    ''' zero or one object the selection is cleared. Otherwise it points at the next-to-last object
    ''' in the manager's list, for example the second object when there are three.
    ''' </summary>
    Public Sub ChartWinControl1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChartWinControl1.KeyDown
        Try
            If Me.Object_Manager.SelectedObject IsNot Nothing AndAlso e.KeyCode = Keys.Delete Then
                If Me.Object_Manager.Objects.Count < 2 Then
                    Me.DrawingToolStrip.SelectedObject = Nothing
                Else
                    Me.DrawingToolStrip.SelectedObject = Me.Object_Manager.Objects(Me.Object_Manager.Objects.Count - 2)

                End If
            End If

            ' Both Ctrl+C and Ctrl+V only empty the system clipboard.
            Select Case e.KeyCode
                Case Windows.Forms.Keys.C
                    If e.Control Then Clipboard.Clear()
                Case Windows.Forms.Keys.V
                    If e.Control Then Clipboard.Clear()
            End Select
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Acts on key release. Delete calls RemoveSelectedSeries, Left and Right scroll the chart by
    ''' direction name, and Up and Down scale it by +0.1 and -0.1.
    ''' </summary>
    Public Sub ChartWinControl1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChartWinControl1.KeyUp
        Try
            If e.KeyCode = Keys.Delete Then RemoveSelectedSeries()
            If e.KeyCode = Keys.Right Then
                ScrollChart("right")
            ElseIf e.KeyCode = Keys.Left Then
                ScrollChart("left")
            End If
            If e.KeyCode = Keys.Up Then
                ChartWinControl1.ScaleChart(0.1)
            End If
            If e.KeyCode = Keys.Down Then
                ChartWinControl1.ScaleChart(-0.1)
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the editor that fits the current selection. A selected indicator series goes to the
    ''' indicator editor. Otherwise, the main area or a hit on the X axis or template opens the
    ''' chart properties dialog. In any other area the first series of the first package is selected
    ''' and edited.
    ''' </summary>
    Public Sub ShowSeriesProperties()
        Dim mainArea As FormulaArea = ChartWinControl1.Chart.SelectedArea
        Dim selectedData As FormulaData = ChartWinControl1.Chart.SelectedArea.SelectedData
        Dim hitData As FormulaHitInfo = ChartWinControl1.Chart.GetHitInfo(contextMenuPosition.X, contextMenuPosition.Y)

        If selectedData IsNot Nothing Then
            Dim selecteFormulaFullName As String = ChartWinControl1.Chart.SelectedArea.SelectedData.ParentFormula.FullName
            ' FML.MAIN and FML.NATIVE.CustomFormula series are never edited as indicators. That
            ' covers the comparison lines built in BindComparision, which fall through to the
            ' checks below.
            If Not selecteFormulaFullName = "FML.MAIN" And Not selecteFormulaFullName = "FML.NATIVE.CustomFormula" Then
                Dim parameters As String = ChartWinControl1.Chart.SelectedArea.SelectedFormula.Params.ToString
                Dim formulaIndex As Integer = 0
                ' Looks up the formula's position by FullName, keeping the last match or 0 if
                ' none. Packages is indexed in parallel with Formulas.
                For i As Integer = 0 To ChartWinControl1.Chart.SelectedArea.Formulas.Count - 1
                    If ChartWinControl1.Chart.SelectedArea.Formulas(i).FullName = selecteFormulaFullName Then
                        formulaIndex = i
                    End If
                Next
                Dim package As FormulaPackage = ChartWinControl1.Chart.SelectedArea.Packages(formulaIndex)

                UpdateIndicator(ChartWinControl1.Chart.Areas.IndexOf(ChartWinControl1.Chart.SelectedArea), parameters, package)
                Exit Sub
            End If
        End If
        ' Or evaluates all three conditions. hitData comes from contextMenuPosition, not from the
        ' current mouse position.
        If mainArea.IsMain Or hitData.HitType = FormulaHitType.AxisX Or hitData.HitType = FormulaHitType.Template Then
            Dim frm As New frm_Properties_Chart(m_ChartProperties)
            ' The hit type's enum name, for example "AxisX" or "Template", is passed as
            ' DefaultTab.
            frm.DefaultTab = hitData.HitType.ToString
            frm.AllowChartDrag = Me.m_AllowChartDrag
            ' Only OK applies the changes. The edited clone is loaded back, the drag permission is
            ' copied, the settings are pushed to the chart, saved as defaults, and announced.
            ' Cancel leaves everything as it was.
            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Me.m_ChartProperties.LoadFromClone(frm.ChartProperties)
                Me.m_AllowChartDrag = frm.AllowChartDrag

                Me.SetChartProperties()
                Me.SaveAsDefaults()
                RaiseEvent ChartPropertiesUpdated(Me, New EventArgs)

            End If
        ElseIf mainArea.FormulaDataArray.Count >= 1 Then
            ' Selects the first series and first formula of a non-main area so the FullName read
            ' below has something to read. This assumes Packages(0) holds at least one series
            ' whenever FormulaDataArray is non-empty.
            selectedData = mainArea.Packages(0)(0)
            mainArea.SelectedData = mainArea.Packages(0)(0)
            mainArea.SelectedFormula = mainArea.Formulas(0)

            Dim selecteFormulaFullName As String = ChartWinControl1.Chart.SelectedArea.SelectedData.ParentFormula.FullName
            ' When that first formula is the main or a custom formula, the method ends without
            ' opening any dialog.
            If Not selecteFormulaFullName = "FML.MAIN" And Not selecteFormulaFullName = "FML.NATIVE.CustomFormula" Then
                Dim parameters As String = mainArea.SelectedFormula.Params.ToString

                Dim package As FormulaPackage = ChartWinControl1.Chart.SelectedArea.Packages(0)

                UpdateIndicator(ChartWinControl1.Chart.Areas.IndexOf(ChartWinControl1.Chart.SelectedArea), parameters, package)
                Exit Sub
            End If


        End If
    End Sub

    ''' <summary>
    ''' Entry point for the properties command. A drawing object at contextMenuPosition with no
    ''' series selected gets the text-object or technical-drawing dialog, posted through the
    ''' synchronizer. With no object there, the series and chart logic runs. An object plus a
    ''' selected series does nothing.
    ''' </summary>
    Public Sub ShowPropertiesForm()
        Try
            Dim selectedArea As FormulaArea = ChartWinControl1.Chart.SelectedArea
            Dim selectedData As FormulaData = ChartWinControl1.Chart.SelectedArea.SelectedData
            Dim selectedObject As BaseObject = Object_Manager.GetObjectAt(contextMenuPosition.X, contextMenuPosition.Y)
            Dim hitData As FormulaHitInfo = ChartWinControl1.Chart.GetHitInfo(contextMenuPosition.X, contextMenuPosition.Y)

            If selectedObject IsNot Nothing AndAlso selectedData Is Nothing Then
                ' Text objects have their own dialog, and every other BaseObject uses the
                ' technical drawing dialog, which also receives the chart control.
                If TypeOf selectedObject Is TickerTextBase Then

                    Dim frm As New frm_TextObjectProperties(Me, selectedObject)
                    m_Syncronizer.PostShow(frm, Me)
                Else
                    Dim frm As New frm_TechnicalDrawingProperties(selectedObject, ChartWinControl1)
                    m_Syncronizer.PostShow(frm, Me)
                End If

                ' Raised without checking any dialog result, right after the dialog is posted.
                RaiseEvent TechnicalDrawingUpdated(Me, New EventArgs)
            ElseIf selectedObject Is Nothing Then
                ShowSeriesProperties()
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every setting in ChartProperties onto the chart control, each area, and each area's
    ''' axes. Control-wide values such as the title label, StockRenderType and ShowXAxisInLastArea
    ''' are reassigned on every pass of the area loop, so they end up the same whatever the number
    ''' of areas.
    ''' </summary>
    Public Sub SetChartProperties()
        Try
            ChartWinControl1.ChartDragMode = DragMode()
            ' Stays 1 when VolumeBarWeight matches none of the three cases.
            Dim minWidth As Integer = 1

            ' Thin maps to Simple sticks with width 3, Regular to Traditional with width 1, and
            ' Thick to Thick with width 2. For example, Thick with Candle rendering gives
            ' main-area bar pens of width 2.
            Select Case ChartProperties.VolumeBarWeight
                Case StockRenderWeight.Thin
                    ChartWinControl1.StickRenderType = RalreVel.StickRenderType.Simple
                    minWidth = 3
                Case StockRenderWeight.Regular
                    ChartWinControl1.StickRenderType = StickRenderType.Traditional
                    minWidth = 1
                Case StockRenderWeight.Thick
                    ChartWinControl1.StickRenderType = StickRenderType.Thick
                    minWidth = 2
            End Select

            For Each formArea As FormulaArea In ChartWinControl1.Chart.Areas
                formArea.Back.BackGround.Color = ChartProperties.Chart_Area_BackgroundColor
                If ChartWinControl1.Chart.CursorPen IsNot Nothing Then
                    ' The cursor colour is the RGB inverse of the area background, so a background
                    ' of (30,60,90) gives (225,195,165) and white gives black. The price label,
                    ' area name and frame reuse this colour so they contrast with the background.
                    ' All of it is skipped when there is no cursor pen.
                    ChartWinControl1.Chart.CursorPen.Color = Color.FromArgb(255, 255 - ChartProperties.Chart_Area_BackgroundColor.R _
                                    , 255 - ChartProperties.Chart_Area_BackgroundColor.G, 255 - ChartProperties.Chart_Area_BackgroundColor.B)
                    ' The layout string carries the colour as its signed ARGB integer plus OHLC
                    ' placeholders for the price label.
                    ChartWinControl1.Chart.PriceLabelLayout = RalreVel.Layout.ParseString("Color=" & ChartWinControl1.Chart.CursorPen.Color.ToArgb().ToString & ";Text=(O:{OPEN}  H:{HIGH}  L:{LOW}  C:{CLOSE})", Rectangle.Empty)
                    formArea.NameBrush = New SolidBrush(ChartWinControl1.Chart.CursorPen.Color)
                    formArea.Back.FrameColor = ChartWinControl1.Chart.CursorPen.Color
                End If
                Me.lblCompanySymbol.BackColor = ChartProperties.Chart_Area_BackgroundColor
                Me.lblCompanySymbol.ForeColor = ChartProperties.Chart_Area_Title_Forecolor
                Me.ChartWinControl1.BackColor = ChartProperties.Chart_Area_BackgroundColor
                ' An alignment of 0 is treated as unset and replaced with MiddleCenter. The
                ' replacement is written back into the properties object, not only applied to the
                ' label.
                If ChartProperties.Chart_Area_Title_Alignment = 0 Then
                    ChartProperties.Chart_Area_Title_Alignment = ContentAlignment.MiddleCenter
                End If
                Me.lblCompanySymbol.TextAlign = ChartProperties.Chart_Area_Title_Alignment
                Me.lblCompanySymbol.Font = New Font(ChartProperties.Chart_Area_Title_FontFamily _
                             , ChartProperties.Chart_Area_Title_Font_Size, CType(ChartProperties.Chart_Area_Title_Font_Style, System.Drawing.FontStyle))

                ChartWinControl1.StockRenderType = ChartProperties.Chart_PriceStyle_Type
                ' Slots 0 and 2 of BarPens and BarBrushes receive the up and down outline colours.
                ' Colors(0) receives the down outline colour.
                formArea.BarPens(0).Color = ChartProperties.Chart_PriceStyle_Upoutline
                formArea.BarBrushes(0) = New SolidBrush(ChartProperties.Chart_PriceStyle_Upoutline)
                formArea.Colors(0) = ChartProperties.Chart_PriceStyle_Downoutline

                formArea.BarPens(2).Color = ChartProperties.Chart_PriceStyle_Downoutline
                formArea.BarBrushes(2) = New SolidBrush(ChartProperties.Chart_PriceStyle_Downoutline)

                ' Widths are set only for the main area. Each is reset to 1 first, so switching
                ' render type does not leave a stale width. Example: Thin weight with SingleLine
                ' rendering gives a line pen of width 3, while the bar pens stay at 1.
                If formArea Is ChartWinControl1.Chart.MainArea Then
                    formArea.LinePen.Width = 1
                    If ChartWinControl1.StockRenderType = StockRenderType.SingleLine Then formArea.LinePen.Width = minWidth
                    formArea.BarPens(0).Width = 1
                    formArea.BarPens(2).Width = 1
                    If ChartWinControl1.StockRenderType = StockRenderType.OHLC Or ChartWinControl1.StockRenderType = StockRenderType.Candle Then
                        formArea.BarPens(0).Width = minWidth
                        formArea.BarPens(2).Width = minWidth
                    End If

                End If

                For Each formXAxis As FormulaAxisX In formArea.AxisXs
                    formXAxis.Visible = ChartProperties.Chart_Options_Show_X_Axis

                Next
                For Each formYAxis As FormulaAxisY In formArea.AxisYs
                    formYAxis.Visible = ChartProperties.Chart_Options_Show_Y_Axis

                Next
                Me.lblCompanySymbol.Visible = ChartProperties.Chart_Options_ShowTitle

                For Each formXAxis As FormulaAxisX In formArea.AxisXs
                    If ChartWinControl1.Chart.CursorPen IsNot Nothing Then
                        formXAxis.Back.FrameColor = ChartWinControl1.Chart.CursorPen.Color
                    End If
                    formXAxis.Height = CInt(ChartProperties.X_Axis_Area_Height)
                    formXAxis.Back.BackGround.Color = ChartProperties.X_AXis_Area_Background
                    formXAxis.LabelBrush.Color = ChartProperties.X_AXis_Area_Foreground

                    formXAxis.LabelFont = New Font(ChartProperties.X_Axis_Area_Font_FontFamily, CSng(ChartProperties.X_Axis_Area_Font_Size), CType(ChartProperties.X_Axis_Area_Font_Style, System.Drawing.FontStyle))

                    formXAxis.MajorTick.ShowLine = ChartProperties.X_Axis_Grid_ShowGrid
                    formXAxis.MajorTick.LinePen.Color = ChartProperties.X_Axis_Grid_Color
                    ' UltraThin through UltraThick map to pen widths 1 to 5. Any other value
                    ' leaves the current width unchanged, and the dash-style Select below behaves
                    ' the same way.
                    Select Case ChartProperties.X_Axis_Grid_Weight
                        Case cls_ChartControlProperties.LineWidthOptions.UltraThin
                            formXAxis.MajorTick.LinePen.Width = 1
                        Case cls_ChartControlProperties.LineWidthOptions.Thin
                            formXAxis.MajorTick.LinePen.Width = 2
                        Case cls_ChartControlProperties.LineWidthOptions.Medium
                            formXAxis.MajorTick.LinePen.Width = 3
                        Case cls_ChartControlProperties.LineWidthOptions.Thick
                            formXAxis.MajorTick.LinePen.Width = 4
                        Case cls_ChartControlProperties.LineWidthOptions.UltraThick
                            formXAxis.MajorTick.LinePen.Width = 5
                    End Select
                    Select Case ChartProperties.X_Axis_Grid_Style
                        Case cls_ChartControlProperties.DashStyleOptions.Solid
                            formXAxis.MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.Solid
                        Case cls_ChartControlProperties.DashStyleOptions.Dash
                            formXAxis.MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.Dash
                        Case cls_ChartControlProperties.DashStyleOptions.Dot
                            formXAxis.MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.Dot
                        Case cls_ChartControlProperties.DashStyleOptions.DashDot
                            formXAxis.MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.DashDot
                        Case cls_ChartControlProperties.DashStyleOptions.DashDotDot
                            formXAxis.MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.DashDotDot
                    End Select
                    formXAxis.MajorTick.ShowText = ChartProperties.X_Axis_Options_ShowLabels

                Next
                ' When enabled and the area has exactly one X axis, a copy of it is added as a
                ' year axis formatted "yyyy" without grid lines. When disabled, only the axis at
                ' index 1 is removed on each call.
                If ChartProperties.X_Axis_Options_ShowTwo_X_Axes Then
                    If formArea.AxisXs.Count = 1 Then
                        Dim newAxis As New FormulaAxisX
                        newAxis.CopyFrom(formArea.AxisXs(0))
                        newAxis.DataCycle = DataCycle.Year
                        newAxis.Format = "yyyy"
                        newAxis.MajorTick.ShowLine = False
                        formArea.AxisXs.Add(newAxis)
                    End If

                Else
                    If formArea.AxisXs.Count > 1 Then
                        formArea.AxisXs.RemoveAt(1)
                    End If
                End If
                ChartWinControl1.Chart.ShowXAxisInLastArea = ChartProperties.X_Axis_Options_Show_X_Axis_InLastArea

                For Each formYAxis As FormulaAxisY In formArea.AxisYs
                    If ChartWinControl1.Chart.CursorPen IsNot Nothing Then
                        formYAxis.Back.FrameColor = ChartWinControl1.Chart.CursorPen.Color
                    End If
                    formYAxis.Back.BackGround.Color = ChartProperties.Y_Axis_Area_Background
                    formYAxis.LabelBrush.Color = ChartProperties.Y_Axis_Area_Foreground
                    formYAxis.LabelFont = New Font(ChartProperties.Y_Axis_Area_Font_FontFamily,
                        CSng(ChartProperties.Y_Axis_Area_Font_Size), CType(ChartProperties.Y_Axis_Area_Font_Style, System.Drawing.FontStyle))
                Next

                ' Grid visibility, colour, weight and dash style apply only to the first Y axis.
                ' Frame, background, font and label visibility apply to every Y axis.
                formArea.AxisYs(0).MajorTick.ShowLine = ChartProperties.Y_Axis_Grid_ShowGrid
                formArea.AxisYs(0).MajorTick.LinePen.Color = ChartProperties.Y_Axis_Grid_Color
                Select Case ChartProperties.Y_Axis_Grid_Weight
                    Case cls_ChartControlProperties.LineWidthOptions.UltraThin
                        formArea.AxisYs(0).MajorTick.LinePen.Width = 1
                    Case cls_ChartControlProperties.LineWidthOptions.Thin
                        formArea.AxisYs(0).MajorTick.LinePen.Width = 2
                    Case cls_ChartControlProperties.LineWidthOptions.Medium
                        formArea.AxisYs(0).MajorTick.LinePen.Width = 3
                    Case cls_ChartControlProperties.LineWidthOptions.Thick
                        formArea.AxisYs(0).MajorTick.LinePen.Width = 4
                    Case cls_ChartControlProperties.LineWidthOptions.UltraThick
                        formArea.AxisYs(0).MajorTick.LinePen.Width = 5
                End Select
                Select Case ChartProperties.Y_Axis_Grid_Style
                    Case cls_ChartControlProperties.DashStyleOptions.Solid
                        formArea.AxisYs(0).MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.Solid
                    Case cls_ChartControlProperties.DashStyleOptions.Dash
                        formArea.AxisYs(0).MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.Dash
                    Case cls_ChartControlProperties.DashStyleOptions.Dot
                        formArea.AxisYs(0).MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.Dot
                    Case cls_ChartControlProperties.DashStyleOptions.DashDot
                        formArea.AxisYs(0).MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.DashDot
                    Case cls_ChartControlProperties.DashStyleOptions.DashDotDot
                        formArea.AxisYs(0).MajorTick.LinePen.DashStyle = Drawing2D.DashStyle.DashDotDot
                End Select

                For Each formYAxis As FormulaAxisY In formArea.AxisYs
                    formYAxis.MajorTick.ShowText = ChartProperties.Y_Axis_Options_ShowLabels
                Next

                If ChartProperties.Y_Axis_Options_ShowLatestValue Then
                    ChartWinControl1.LatestValueType = RalreVel.LatestValueType.Text
                Else
                    ChartWinControl1.LatestValueType = RalreVel.LatestValueType.None
                End If

                ChartWinControl1.ScaleType = ChartProperties.Y_Axis_Options_Scale
                ' With two or more Y axes the second is placed opposite the first. Any other
                ' position of the first axis leaves the second where it is.
                If formArea.AxisYs.Count >= 2 Then
                    Select Case formArea.AxisYs(0).AxisPos
                        Case AxisPos.Left
                            formArea.AxisYs(1).AxisPos = AxisPos.Right
                        Case AxisPos.Right
                            formArea.AxisYs(1).AxisPos = AxisPos.Left
                    End Select

                End If
            Next
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub


#Region "Compare Indexes"
    ''' <summary>
    ''' Adds a "Sector" series at position 1 and a "General" series at position 2 of the main area's
    ''' FormulaDataArray and first package, right after the main data. Each is looked up by name
    ''' first, so repeated calls add each at most once. Nothing happens while the main area holds no
    ''' data.
    ''' </summary>
    Private Sub BindComparision()
        Try
            If ChartWinControl1.Chart.MainArea.FormulaDataArray.Count < 1 Then Exit Sub
            If ChartWinControl1.Chart.MainArea.FormulaDataArray("Sector") Is Nothing Then
                Dim sectorData As Double()() = GetCompanyDailyDataSector()
                ' The returned pair is closes then dates, so AdjustDateTime receives the dates
                ' first and the closes second, fitted against the main formula.
                Dim formulaData2 As FormulaData = ChartWinControl1.Chart.MainArea.Formulas(0).AdjustDateTime(sectorData(1), sectorData(0))
                formulaData2.Name = "Sector"
                formulaData2.ParentFormula = New FML.NATIVE.CustomFormula("CompareWithSector")
                formulaData2.ValueTextMode = ValueTextMode.Always
                formulaData2.LineWidth = 3
                ' Both colours start transparent, so the series is always added but drawn only
                ' when sector comparison is on. With it off, GetCompanyDailyDataSector supplies
                ' empty arrays anyway.
                formulaData2.FormulaUpColor = Color.Transparent
                formulaData2.FormulaDownColor = Color.Transparent
                If m_CompareWithSectorIndex Then
                    formulaData2.FormulaUpColor = Color.Aqua
                    formulaData2.FormulaDownColor = Color.Aqua
                End If
                ' FILLNAN is given the first series of area 0 as its reference.
                formulaData2 = FormulaBase.FILLNAN(formulaData2, ChartWinControl1.Chart.Areas(0).FormulaDataArray(0))
                ' Inserting at the same index in FormulaDataArray and Packages(0) keeps the two
                ' lists in step. The saved indicator records that index as its last argument.
                ChartWinControl1.Chart.MainArea.FormulaDataArray.Insert(1, formulaData2)
                ChartWinControl1.Chart.MainArea.Packages(0).Insert(1, formulaData2)
                SaveIndicator("Formula", 0, 0, 1)
            End If
            ' Same steps as the sector line, drawn in purple when general-index comparison is on.
            ' GetCompanyDailyDataGeneral supplies the data.
            If ChartWinControl1.Chart.MainArea.FormulaDataArray("General") Is Nothing Then
                Dim generalData As Double()() = GetCompanyDailyDataGeneral()
                Dim formulaData2 As FormulaData = ChartWinControl1.Chart.MainArea.Formulas(0).AdjustDateTime(generalData(1), generalData(0))
                formulaData2.Name = "General"
                formulaData2.ParentFormula = New FML.NATIVE.CustomFormula("CompareWithGeneral")
                formulaData2.ValueTextMode = ValueTextMode.Always
                formulaData2.LineWidth = 3
                formulaData2.FormulaUpColor = Color.Transparent
                formulaData2.FormulaDownColor = Color.Transparent
                If m_CompareWithGeneralIndex Then
                    formulaData2.FormulaUpColor = Color.Purple
                    formulaData2.FormulaDownColor = Color.Purple
                End If
                formulaData2 = FormulaBase.FILLNAN(formulaData2, ChartWinControl1.Chart.Areas(0).FormulaDataArray(0))
                ChartWinControl1.Chart.MainArea.FormulaDataArray.Insert(2, formulaData2)
                ChartWinControl1.Chart.MainArea.Packages(0).Insert(2, formulaData2)
                SaveIndicator("Formula", 0, 0, 2)
            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns {closes, dates} for the company's sector, rescaled so the first sector close equals
    ''' the chart's first close. Example: a chart first close of 50 and a sector first close of 200
    ''' give a ratio of 0.25, so a sector close of 220 becomes 55. With the comparison off, two
    ''' empty arrays come back.
    ''' </summary>
    Private Function GetCompanyDailyDataSector() As Double()()
        Try
            If Not m_CompareWithSectorIndex Then Return {New Double() {}, New Double() {}}
            Dim companySector As Double()() = DataSourceManager.GetCompanySectorData(m_CompanySymbol)
            ' Column 5 of the provider's jagged array is used as the dates and column 3 as the
            ' closes.
            Dim companyDate As Double() = companySector(5)
            Dim companyClose As Double() = companySector(3)
            Dim firstClosePrice As Double = 0
            ' firstClosePrice stays 0 without a data provider or Close values. The ratio then
            ' becomes 0 and every scaled close is 0, unless the first sector close is itself 0.
            If ChartWinControl1.Chart.DataProvider IsNot Nothing Then
                If ChartWinControl1.Chart.DataProvider("Close").Length > 0 Then
                    firstClosePrice = ChartWinControl1.Chart.DataProvider("Close")(0)
                End If
            End If
            Dim ratio As Double = 1
            ' The ratio stays 1 when there are no dates or the first sector close is 0, which
            ' avoids dividing by zero.
            If companyDate.Length > 0 AndAlso companyClose(0) <> 0 Then ratio = firstClosePrice / companyClose(0)
            Dim n As Integer = 0
            For i As Integer = 0 To companyDate.Length - 1
                ' Scales the close array in place, one entry per date. n advances in step with i.
                companyClose(n) *= ratio
                n += 1
            Next
            Return {companyClose, companyDate}
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        ' Reached only after an exception has been logged. It returns the same empty pair as the
        ' comparison-off case.
        Return {New Double() {}, New Double() {}}

    End Function

#End Region

End Class
