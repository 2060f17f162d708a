' Handles the chart's mouse-up, draws markers for corporate actions such as splits and dividends,
' keeps zooming and the horizontal scroll bar in step with the chart view, and exports the chart
' as an image file or a printout. ViewChanged and the scroll bar's ValueChanged share lastValue,
' so the chart and the bar can follow each other without moving the chart twice. GetChartBitmap
' stacks the symbol label above the chart image and is used both by SaveAsImage and, through
' GetBitmap, by the print page handler. SetupPrinting must run before either print dialog is
' shown.
Imports System.Math
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Collections.Generic
Partial Public Class TickerChartChartControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Ends any area resize and reports the drawing object: Nothing while RemoveOnClick is set or
    ''' an object type is pending, otherwise the selected object. A release on the area bar runs
    ''' that bar's button (1 properties, 2 remove area, 3 or 4 resize). Anywhere else it restores
    ''' the drag mode, keeps the area split, cancels rectangle zoom, resets the cursors and finishes
    ''' a pending drag.
    ''' </summary>
    Private Sub ChartWinControl1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChartWinControl1.MouseUp
        Try
            isResizingArea = False
            If RemoveOnClick OrElse Object_Manager.ObjectType IsNot Nothing Then
                RaiseEvent TechnicalDrawingObject_Changed(Nothing)
            Else
                RaiseEvent TechnicalDrawingObject_Changed(Object_Manager.SelectedObject)
            End If

            If m_areaBarDrawer.ContainesPoint(e.Location) Then
                Select Case m_areaBarDrawer.GetClickedButton(e.Location)
                    Case 1
                        ShowSeriesProperties()
                    Case 2
                        RemoveSelectedArea()
                    Case 3, 4
                        ResizeAreaClicked()

                End Select
            Else
                ChartWinControl1.ChartDragMode = DragMode()
                ' Copies the control's area percentages, which a drag on an area border may just
                ' have changed.
                m_AreaPercent = ChartWinControl1.AreaPercent
                ' Setting the mode back to None also lets Chart_Zoom arm a new rectangle zoom,
                ' since it refuses while any mode is active.
                ChartWinControl1.MouseZoomMode = RalreVel.TickerForm.MouseZoomMode.None
                Me.Cursor = OnChartDefaultCursor
                ChartWinControl1.Cursor = OnChartDefaultCursor

                If isDragging Then
                    ' The flag is cleared before MoveFormula so the move is done once per drag.
                    isDragging = False
                    MoveFormula()
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds every corporate-action sign from m_rowSplit. omDynamic is cleared before the
    ''' checks, so turning adjustment or marks off also removes signs already shown; toolTipString
    ''' is cleared only once both checks pass.
    ''' </summary>
    Private Sub SetAllSplitSigns()
        Try
            omDynamic.Objects.Clear()
            If Not m_AdjustData Then Exit Sub
            If Not ChartProperties.Chart_Options_ShowAdjustmentMarks Then Exit Sub
            toolTipString.Clear()
            Dim i As Integer
            If m_rowSplit Is Nothing Then Exit Sub
            For Each row As DataRow In m_rowSplit
                If row Is Nothing Then Continue For
                Dim splitDate As Double = CDbl(row("SplitDate"))
                Try
                    ' An empty or missing m_arrDateTime makes this lookup throw; the exception is
                    ' ignored and the row still goes on to DateToIndex. Rows dated after the last
                    ' bar are skipped.
                    If m_arrDateTime(m_arrDateTime.Length - 1) < splitDate Then Continue For
                Catch ex As Exception
                End Try
                i = ChartWinControl1.Chart.DateToIndex(splitDate, 0)
                ' Indexes below 1, including the first bar, get no sign.
                If i < 1 Then Continue For
                If m_arrHigh.Length <= i Then Continue For
                ' Signs sit 5% above that bar's high, for example a high of 40 gives 42.
                Dim high As Double = m_arrHigh(i) * 1.05
                Dim type As String = ""
                ' A row whose action columns are all null or neutral (1 for ratios, 0 for the cash
                ' dividend) gets a single sign showing the Ratio column with the bonus shares
                ' image. Each tooltip is built as "label|yyyy-MM-dd|value".
                If (IsDBNull(row("BonusShares")) OrElse CDbl(row("BonusShares")) = 1.0) And _
                   (IsDBNull(row("RightIssue")) OrElse CDbl(row("RightIssue")) = 1.0) And _
                   (IsDBNull(row("CashDividend")) OrElse CDbl(row("CashDividend")) = 0.0) And _
                   (IsDBNull(row("StockSplit")) OrElse CDbl(row("StockSplit")) = 1.0) And _
                   (IsDBNull(row("StockDividend")) OrElse CDbl(row("StockDividend")) = 1.0) And _
                   (IsDBNull(row("ExtraDividend")) OrElse CDbl(row("ExtraDividend")) = 1.0) Then
                    type = ArabizingFormText("ToolTip", 18) & "|" & Date.FromOADate(CDbl(row("SplitDate"))).ToString("yyyy-MM-dd") & "|" & row("Ratio").ToString
                    DrawSplitSign("BonusShares", type, splitDate, high)
                Else
                    ' Otherwise each non-neutral column adds its own sign at the same date and
                    ' height; DrawSplitSign raises later ones above earlier ones.
                    If Not IsDBNull(row("BonusShares")) AndAlso CDbl(row("BonusShares")) <> 1.0 Then
                        type = ArabizingFormText("ToolTip", 18) & "|" & Date.FromOADate(CDbl(row("SplitDate"))).ToString("yyyy-MM-dd") & "|" & row("BonusShares").ToString
                        DrawSplitSign("BonusShares", type, splitDate, high)
                    End If
                    If Not IsDBNull(row("RightIssue")) AndAlso CDbl(row("RightIssue")) <> 1.0 Then
                        type = ArabizingFormText("ToolTip", 19) & "|" & Date.FromOADate(CDbl(row("SplitDate"))).ToString("yyyy-MM-dd") & "|" & row("RightIssue").ToString
                        DrawSplitSign("RightIssue", type, splitDate, high)
                    End If
                    If Not IsDBNull(row("CashDividend")) AndAlso CDbl(row("CashDividend")) <> 0.0 Then
                        type = ArabizingFormText("ToolTip", 20) & "|" & Date.FromOADate(CDbl(row("SplitDate"))).ToString("yyyy-MM-dd") & "|" & row("CashDividend").ToString
                        DrawSplitSign("CashDividend", type, splitDate, high)
                    End If
                    If Not IsDBNull(row("StockSplit")) AndAlso CDbl(row("StockSplit")) <> 1.0 Then
                        type = ArabizingFormText("ToolTip", 18) & "|" & Date.FromOADate(CDbl(row("SplitDate"))).ToString("yyyy-MM-dd") & "|" & row("StockSplit").ToString
                        DrawSplitSign("StockSplit", type, splitDate, high)
                    End If
                    If Not IsDBNull(row("StockDividend")) AndAlso CDbl(row("StockDividend")) <> 1.0 Then
                        type = ArabizingFormText("ToolTip", 18) & "|" & Date.FromOADate(CDbl(row("SplitDate"))).ToString("yyyy-MM-dd") & "|" & row("StockDividend").ToString
                        DrawSplitSign("StockDividend", type, splitDate, high)
                    End If
                    If Not IsDBNull(row("ExtraDividend")) AndAlso CDbl(row("ExtraDividend")) <> 1.0 Then
                        type = ArabizingFormText("ToolTip", 18) & "|" & Date.FromOADate(CDbl(row("SplitDate"))).ToString("yyyy-MM-dd") & "|" & row("ExtraDividend").ToString
                        DrawSplitSign("ExtraDividend", type, splitDate, high)
                    End If
                End If
            Next
        Catch ex As Exception
            ErrorLog(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Adds the sign of one corporate action to omDynamic at the split date, raised above any sign
    ''' already standing at the same point, with tip ("label|date|value") as its balloon text. The
    ''' sign shows the resource image named after the kind; kinds with no image of their own show
    ''' the bonus shares image.
    ''' </summary>
    Private Sub DrawSplitSign(ByVal kind As String, ByVal tip As String, ByVal splitDate As Double, ByVal y As Double)
        Try
            UpdateObject_Y_Position(omDynamic, splitDate, y)
            ' GetObject gives Nothing when no resource has that name, which is what makes the If
            ' fall back to BonusShares.
            Dim kindImage As Image = CType(My.Resources.ResourceManager.GetObject(kind, My.Resources.Culture), Image)
            Dim sign As New SplitSignObject(If(kindImage, My.Resources.BonusShares))
            sign.ControlPoints(0) = New RalreVel.ObjectPoint(splitDate, y)
            omDynamic.AddObject(sign)
            ' The tooltip is keyed by the sign object itself.
            toolTipString(sign) = tip
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Split or dividend sign: its image centred above its one control point.
    ''' </summary>
    Private Class SplitSignObject
        Inherits RalreVel.TickerDrawing.BaseObject

        Private ReadOnly m_Image As Image

        Public Sub New(ByVal signImage As Image)
            m_Image = signImage
            ' An upper bound of 0 creates a one-element array, so the sign has exactly one control
            ' point.
            ControlPoints = New RalreVel.ObjectPoint(0) {}
        End Sub

        ''' <summary>
        ''' The image's bottom edge sits on the control point with the point at its horizontal
        ''' centre. For a 16x16 image at (100, 50) the rectangle is X 92, Y 34, 16 by 16.
        ''' </summary>
        Private Function Bounds() As RectangleF
            Dim p As PointF = ToPointF(ControlPoints(0))
            Return New RectangleF(p.X - m_Image.Width / 2.0F, p.Y - m_Image.Height, m_Image.Width, m_Image.Height)
        End Function

        Public Overrides Function InObject(ByVal X As Integer, ByVal Y As Integer) As Boolean
            ' Hit testing uses the same rectangle as Draw, so a click anywhere on the visible
            ' image hits the sign.
            Return Bounds().Contains(X, Y)
        End Function

        Public Overrides Sub Draw(ByVal g As Graphics)
            g.DrawImage(m_Image, Bounds())
        End Sub
    End Class

    Public Sub Chart_ZoomIn()
        Try
            ' Scaling is skipped on a chart with no bars; Chart_ZoomOut uses the same guard with
            ' the opposite factor.
            If ChartWinControl1.Chart.GetTotalBars = 0 Then Exit Sub
            ChartWinControl1.ScaleChart(0.1)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Public Sub Chart_ZoomOut()
        Try
            If ChartWinControl1.Chart.GetTotalBars = 0 Then Exit Sub
            ChartWinControl1.ScaleChart(-0.1)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Public Sub Chart_ZoomReset()
        Try
            ' Clears the cached area heights and the min/max area index, sets AfterBars to 20 and
            ' autoscales the Y axis before LoadCompanyZoom applies the company's zoom.
            lastCalcualtedAreaHeights.Clear()
            m_MinMaxdAreaIndex = -1
            ChartWinControl1.AfterBars = 20
            Chart.AutoScaleAxisY()
            LoadCompanyZoom()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Public Sub Chart_Zoom()
        Try
            ' Ignored while any mouse zoom mode is active; MouseUp sets the mode back to None.
            If ChartWinControl1.MouseZoomMode <> RalreVel.TickerForm.MouseZoomMode.None Then Exit Sub
            ChartWinControl1.MouseZoomMode = RalreVel.TickerForm.MouseZoomMode.Rectangle
            ' The rectangle colour inverts the area background at alpha 50, so a white background
            ' gives a faint black rectangle.
            ChartWinControl1.MouseZoomBackColor = Color.FromArgb(50, 255 - ChartProperties.Chart_Area_BackgroundColor.R, 255 - ChartProperties.Chart_Area_BackgroundColor.G, 255 - ChartProperties.Chart_Area_BackgroundColor.B)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub ChartWinControl1_ViewChanged(ByVal sender As Object, ByVal e As RalreVel.ViewChangedArgs) Handles ChartWinControl1.ViewChanged
        Try
            ' Ignores views whose start bar lies outside the data range.
            If e.StartBar < e.FirstBar Or e.StartBar > e.LastBar Then Exit Sub
            HScrollBar1.Minimum = e.FirstBar
            HScrollBar1.Maximum = e.LastBar

            ' For StartBar 100 and EndBar 149 this gives 50 visible bars, used as the thumb size.
            Dim VisibleBars As Integer = e.EndBar - e.StartBar + 1
            If VisibleBars < 1 Then Exit Sub
            HScrollBar1.LargeChange = VisibleBars


            ' lastValue is set before Value so the ValueChanged this triggers sees a difference of
            ' 0 and does not move the chart again.
            lastValue = e.StartBar
            HScrollBar1.Value = e.StartBar


        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub HScrollBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBar1.ValueChanged
        Try
            ' Moves the chart by the difference from the last position, for example from 100 to
            ' 112 moves it 12 bars.
            ChartWinControl1.MoveChartXBars(HScrollBar1.Value - lastValue)
            lastValue = HScrollBar1.Value
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub ChartWinControl1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChartWinControl1.MouseWheel
        Try
            ' Wheel up (positive delta) scrolls toward later bars, wheel down toward earlier ones.
            If e.Delta > 0 Then
                ScrollChart("right")
            Else
                ScrollChart("left")
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub ScrollChart(ByVal direction As String)
        Try
            If direction = "right" Then
                ' Steps 12 bars at a time. Near the end it stops at Maximum - LargeChange + 1, the
                ' largest value the thumb reaches: with Maximum 500, LargeChange 50 and Value 445,
                ' 445 + 50 + 12 is not below 500, so Value becomes 451.
                If HScrollBar1.Value + HScrollBar1.LargeChange + 12 < HScrollBar1.Maximum Then
                    HScrollBar1.Value += 12
                Else
                    HScrollBar1.Value = HScrollBar1.Maximum - HScrollBar1.LargeChange + 1
                End If
            Else
                ' Stepping back stops at 0 instead of going negative.
                If HScrollBar1.Value - 12 > 0 Then
                    HScrollBar1.Value -= 12
                Else
                    HScrollBar1.Value = 0
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub TSB_ZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_ZoomIn.Click
        Chart_ZoomIn()
    End Sub

    Private Sub TSB_ZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_ZoomOut.Click
        Chart_ZoomOut()
    End Sub

    Private Sub TSB_ZoomReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_ZoomReset.Click
        Chart_ZoomReset()
    End Sub

    Private Sub TSB_Zoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_Zoom.Click
        Chart_Zoom()
    End Sub

    Private Sub TSB_CrossHair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_CrossHair.Click
        Chart_CrossHair = Not Chart_CrossHair
        ' The button's checked state mirrors the crosshair setting.
        TSB_CrossHair.Checked = Chart_CrossHair
    End Sub

    Private Sub TSP_AutoLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSP_AutoLink.Click
        Try
            ' The menu item's checked state is flipped first and AutoLink then follows it.
            TSP_AutoLink.Checked = Not AutoLink
            AutoLink = TSP_AutoLink.Checked
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Public Sub SaveAsImage()
        Try
            Dim s As New SaveFileDialog()
            s.InitialDirectory = Application.StartupPath
            s.Filter = "PNG (*.png)|*.png|Bitmap (*.bmp)|*.bmp|Jpeg (*.jpg)|*.jpg|GIF (*.gif)|*.gif|WMF (*.wmf)|*.wmf|TIFF (*.tif)|*.tif"
            ' The default name is the symbol plus year, month and day joined by underscores; month
            ' and day are not zero-padded.
            s.FileName = lblCompanySymbol.Text & "_" & Date.Now.Year & "_" & Date.Now.Month & "_" & Date.Now.Day
            s.FilterIndex = 1
            s.RestoreDirectory = True
            If s.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim saveFormat As ImageFormat = ImageFormat.Png
                ' FilterIndex is 1-based and follows the order of the entries in Filter.
                Select Case s.FilterIndex
                    Case 1
                        saveFormat = ImageFormat.Png
                    Case 2
                        saveFormat = ImageFormat.Bmp
                    Case 3
                        saveFormat = ImageFormat.Jpeg
                    Case 4
                        saveFormat = ImageFormat.Gif
                    Case 5
                        saveFormat = ImageFormat.Wmf
                    Case 6
                        saveFormat = ImageFormat.Tiff

                End Select
                ' The saved image is the symbol label strip stacked above the chart.
                Dim chartImage As Bitmap = Me.GetChartBitmap
                chartImage.Save(s.FileName, saveFormat)

            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Public Sub Print()
        Try
            ' SetupPrinting builds the shared print objects the dialog and document need.
            SetupPrinting()

            If (myPrintDialog.ShowDialog = DialogResult.OK) Then
                myPrintDocument.Print()
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Public Sub PrintPreview()
        Try
            SetupPrinting()
            myPreviewDialog.ShowDialog()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub SetupPrinting()
        Try
            ' Everything is created on the first call only, so the PrintPage handler is attached
            ' once however often printing runs. Margins are in hundredths of an inch.
            If (myPrintDialog Is Nothing) Then
                myPrintDialog = New PrintDialog
                myPrintDocument = New Printing.PrintDocument
                myPreviewDialog = New PrintPreviewDialog
                mySetupDialog = New PageSetupDialog
                myPrintDocument.DefaultPageSettings.Landscape = True
                myPrintDocument.DefaultPageSettings.Margins = New Printing.Margins(30, 30, 30, 30)
                myPrintDialog.Document = myPrintDocument
                AddHandler myPrintDocument.PrintPage, AddressOf printDocument_PrintPage
                myPreviewDialog.Document = myPrintDocument
                mySetupDialog.Document = myPrintDocument
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' HasMorePages is never set, so each print or preview is one page: the chart image with extras
    ''' scaled into the margin bounds.
    ''' </summary>
    Private Sub printDocument_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Try
            Dim bm As Bitmap = GetBitmap(True)
            e.Graphics.DrawImage(bm, e.MarginBounds, New Rectangle(0, 0, bm.Width, bm.Height), GraphicsUnit.Pixel)
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    Private Function GetBitmap(ByVal ShowExtra As Boolean) As Bitmap
        Try
            ' Sets the chart's ExtraNeedRedraw flag before capturing, so the capture follows the
            ' requested ShowExtra setting.
            ChartWinControl1.Chart.ExtraNeedRedraw = ShowExtra
            Dim c1 As Bitmap = GetChartBitmap()
            Dim c As New Bitmap(c1)
            Dim g As Graphics = Graphics.FromImage(c)
            g.DrawImage(c1, 0, 0)
            ' Draws a black line along the top edge of the copy.
            g.DrawLine(Pens.Black, 0, 0, c.Width, 0)
            Return c
        Catch ex As Exception
            ErrorLog(ex)
            GoTo so
        End Try
so:
        Return New Bitmap(0, 0)
    End Function

    ''' <summary>
    ''' Paints a strip as wide as the chart and as tall as the symbol label, draws the label's text
    ''' on it, then merges the strip above the chart image.
    ''' </summary>
    Public Function GetChartBitmap() As Bitmap
        Try
            Dim w As Integer = ChartWinControl1.Width
            Dim h As Integer = ChartWinControl1.Height
            Dim chartBM As Bitmap = ChartWinControl1.GetBitmap(False, True)
            Dim aln As New Drawing.StringFormat()
            If lblCompanySymbol.RightToLeft = Windows.Forms.RightToLeft.Yes Then
                aln.FormatFlags = StringFormatFlags.DirectionRightToLeft
            Else
                aln.FormatFlags = StringFormatFlags.DisplayFormatControl
            End If
            Dim labelBM As New Bitmap(w, lblCompanySymbol.Height)
            Dim g As Graphics = Graphics.FromImage(labelBM)
            Dim labelBrush As New SolidBrush(lblCompanySymbol.ForeColor)
            Dim f As Font = lblCompanySymbol.Font
            Dim labelSize As SizeF = g.MeasureString(lblCompanySymbol.Text, lblCompanySymbol.Font)
            Dim labelX As Integer = 1
            Dim labelY As Integer = 1
            ' Only the three middle alignments move the text; any other alignment leaves it at (1,
            ' 1). labelX and labelY are Integers, so the halves are rounded: a 600-pixel chart and
            ' 80-pixel text centred give X 260, and a 24-pixel label with 16-pixel text gives Y 4.
            If lblCompanySymbol.TextAlign = ContentAlignment.MiddleLeft Then
                labelX = 1
                labelY = lblCompanySymbol.Height / 2 - labelSize.Height / 2
            ElseIf lblCompanySymbol.TextAlign = ContentAlignment.MiddleCenter Then
                labelX = ChartWinControl1.Width / 2 - labelSize.Width / 2
                labelY = lblCompanySymbol.Height / 2 - labelSize.Height / 2
            ElseIf lblCompanySymbol.TextAlign = ContentAlignment.MiddleRight Then
                labelX = ChartWinControl1.Width - labelSize.Width
                labelY = lblCompanySymbol.Height / 2 - labelSize.Height / 2
            End If
            g.FillRectangle(New SolidBrush(lblCompanySymbol.BackColor), 0, 0, ChartWinControl1.Width, lblCompanySymbol.Height)
            g.DrawString(lblCompanySymbol.Text, f, labelBrush, labelX, labelY)
            g.Flush()
            Return MergeBitmap(labelBM, chartBM)
        Catch ex As Exception
            ErrorLog(ex)
            GoTo so
        End Try
so:
        Return New Bitmap(0, 0)
    End Function

    ''' <summary>
    ''' The result is as wide as Pic1 and as tall as both images, for example 600x24 over 600x400
    ''' gives 600x424 with pic2 starting at Y 24. The border is drawn first, so only its parts not
    ''' covered by the images stay visible.
    ''' </summary>
    Private Function MergeBitmap(ByVal Pic1 As Bitmap, ByVal pic2 As Bitmap) As Bitmap
        Try
            Dim w As Integer = Pic1.Width
            Dim h As Integer = Pic1.Height + pic2.Height
            Dim fianlBM As New Bitmap(w, h)
            Dim g As Graphics = Graphics.FromImage(fianlBM)
            g.DrawRectangle(Pens.Black, 0, 0, w - 1, h - 1)
            g.DrawImage(Pic1, 0, 0)
            g.DrawImage(pic2, 0, Pic1.Height)
            g.Dispose()
            Return fianlBM
        Catch ex As Exception
            ErrorLog(ex)
            GoTo so
        End Try
so:
        Return New Bitmap(0, 0)
    End Function

End Class
