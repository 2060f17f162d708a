' Context-menu actions for the chart control that restyle whichever target the user right-clicked:
' the formula selected in the selected area, or the drawing object found at contextMenuPosition.
' Each handler reads both targets, acts only when exactly one of them exists, and ends with a
' redraw; formula edits also call SaveIndicator with the selected area's index, while
' drawing-object edits do not. contextMenuPosition must already hold the click point when a
' handler runs, since every object lookup depends on it. Other members duplicate or edit drawings,
' build a SeriesProperties value from a formula package, and remove an area together with its
' drawings and its indicator and formula entries. Every handler catches its exceptions and sends
' them to ErrorLog.
Option Strict Off
Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports RalreVel.TickerDrawing
Imports RalreVel.TickerForm
Imports RalreVel.ChartItemEventArgs
Imports RalreVel

Partial Public Class TickerChartChartControl
    Inherits System.Windows.Forms.UserControl

#Region "TechnicalDrawing ContextMenu Drawing Color"

    ''' <summary>
    ''' Write-only color setter for the right-clicked target. A formula gets the color on both its
    ''' up and down lines plus an opaque area brush. A drawing object gets it on its text brush
    ''' (label objects) or line pen, and then on its fill brush. If a formula is selected and an
    ''' object also lies under the click, neither branch runs and only the redraw happens.
    ''' </summary>
    Public WriteOnly Property FormulaLineColor() As Color
        Set(ByVal value As Color)
            Try
                Dim lFormula As FormulaData
                lFormula = ChartWinControl1.Chart.SelectedArea.SelectedData
                Dim lObj As TickerDrawing.BaseObject
                lObj = Object_Manager.GetObjectAt(contextMenuPosition.X, contextMenuPosition.Y)

                If (lFormula Is Nothing) And (lObj Is Nothing) Then
                    Exit Property
                ElseIf (Not (lFormula Is Nothing)) And lObj Is Nothing Then
                    lFormula.FormulaUpColor = value
                    lFormula.FormulaDownColor = value
                    Dim lBrush As New SolidBrush(lFormula.FormulaUpColor)
                    ' Color.FromArgb(255, color) keeps the RGB and forces full opacity, so a
                    ' chosen color with alpha 128 still fills the area solidly.
                    lBrush.Color = Color.FromArgb(255, lBrush.Color)
                    lFormula.AreaBrush = lBrush
                    SaveIndicator("Area", ChartWinControl1.Chart.Areas.IndexOf(ChartWinControl1.Chart.SelectedArea), -1, -1)
                End If
                If (Not (lObj Is Nothing)) And lFormula Is Nothing Then
                    If lObj.GetType.Equals(GetType(TickerDrawing.LabelObject)) Then
                        frm_TechnicalDrawingProperties.CCType(lObj).LabelFont.TextBrush = New BrushMapper(value)
                    Else
                        frm_TechnicalDrawingProperties.CCType(lObj).LinePen.Color = value
                    End If
                    ' Setting the fill brush is wrapped on its own and failures are swallowed, so
                    ' the pen or text color set just above stays applied even when the object's
                    ' fill cannot be set.
                    Try
                        If lObj.GetType.ToString = "TickerChart.TickerDrawing.LabelObject" Then
                            frm_TechnicalDrawingProperties.CCType(lObj).BackBrush.Color = value
                        Else
                            frm_TechnicalDrawingProperties.CCType(lObj).Brush.Color = value
                        End If
                    Catch innerEx As Exception
                    End Try
                End If
                ChartWinControl1.NeedRedraw(ChartWinControl1.Chart.SelectedArea)
            Catch ex As Exception
                ErrorLog(ex)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Compares references, so it is True only when the selected area is the chart's MainArea
    ''' instance itself; a Nothing selection gives False unless MainArea is also Nothing.
    ''' </summary>
    Public ReadOnly Property IsMainArea() As Boolean
        Get
            Return ChartWinControl1.Chart.SelectedArea Is ChartWinControl1.Chart.MainArea
        End Get
    End Property

    ''' <summary>
    ''' Opens the properties dialog for the drawing under the click point, on its control-points
    ''' tab. The Using block disposes the form however the dialog closes. Only an OK result triggers
    ''' the redraw, and that redraw covers the whole chart rather than one area.
    ''' </summary>
    Public Sub TechnicalDrawing_EditPoints()
        Try
            Dim lObj As TickerDrawing.BaseObject
            lObj = Object_Manager.GetObjectAt(contextMenuPosition.X, contextMenuPosition.Y)
            Using lForm As New frm_TechnicalDrawingProperties(lObj, Me.ChartWinControl1)
                lForm.DefaultTab = frm_TechnicalDrawingProperties.TabType.ControlPoints
                If lForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Me.ChartWinControl1.NeedRedraw()
                End If
            End Using
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Duplicates the drawing under the click point and offsets the copy vertically so it does not
    ''' sit exactly on top of the original. A selected formula, with no object under the click,
    ''' makes this a no-op. If both a formula and an object are present, no branch matches and only
    ''' the redraw runs.
    ''' </summary>
    Public Sub TechnicalDrawing_Duplicate()
        Try
            Dim lFormula As FormulaData
            lFormula = ChartWinControl1.Chart.SelectedArea.SelectedData
            Dim lObj As TickerDrawing.BaseObject
            lObj = Object_Manager.GetObjectAt(contextMenuPosition.X, contextMenuPosition.Y)
            If (lFormula Is Nothing) And (lObj Is Nothing) Then
                Exit Sub
            ElseIf (Not (lFormula Is Nothing)) And lObj Is Nothing Then
                Exit Sub
            ElseIf (Not (lObj Is Nothing)) And lFormula Is Nothing Then

                Dim newObj As TickerDrawing.BaseObject
                ' The object must be made the selection before Copy, because Copy and Paste work
                ' on Object_Manager's current selection.
                Object_Manager.SelectedObject = lObj
                Object_Manager.Copy()
                Object_Manager.Paste()

                ' The copy is taken as the last entry in Objects, so this relies on Paste
                ' appending the new object to the end of the list.
                newObj = Object_Manager.Objects.Item(Object_Manager.Objects.Count - 1)
                ' Control points are converted to pixel coordinates so the offset can be applied
                ' in pixels. Each copied point keeps the original X. Its Y becomes the axis value
                ' at pixel Y + 20: a point drawn at pixel 100 is moved to the value shown at pixel
                ' 120. In screen coordinates, where Y grows downward, that is 20 pixels lower.
                Dim arPts() As PointF = lObj.ToPoints(lObj.ControlPoints)
                For n As Integer = 0 To lObj.ControlPointNum - 1
                    Dim newCP As New ObjectPoint(lObj.ControlPoints(n).X, newObj.Area.AxisY.GetValueFromY(arPts(n).Y + 20))
                    newObj.ControlPoints(n) = newCP
                Next
                ' Clears the selection and empties the Windows clipboard after the paste, so the
                ' duplicate leaves no selected object and no clipboard contents behind.
                Object_Manager.SelectedObject = Nothing
                Clipboard.Clear()
            End If
            ChartWinControl1.NeedRedraw(ChartWinControl1.Chart.SelectedArea)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

#End Region

#Region "Formula contextMenu Line"

#Region "Thin Line"
    ''' <summary>
    ''' Sets line width 1 on the right-clicked target. The next four handlers repeat this pattern
    ''' with widths 2, 3, 4 and 5. A formula change goes through SelectedArea.SelectedData and is
    ''' saved with SaveIndicator; a drawing change sets the object's pen width directly and is not
    ''' saved here.
    ''' </summary>
    Public Sub FormulaLine_Thin()
        Try
            Dim lFormula As FormulaData
            lFormula = ChartWinControl1.Chart.SelectedArea.SelectedData
            Dim lObj As TickerDrawing.BaseObject
            lObj = Object_Manager.GetObjectAt(contextMenuPosition.X, contextMenuPosition.Y)

            If (lFormula Is Nothing) And (lObj Is Nothing) Then
                Exit Sub
            ElseIf (Not (lFormula Is Nothing)) And lObj Is Nothing Then
                ' Writes through SelectedArea.SelectedData, which is the same object already read
                ' into lFormula above.
                ChartWinControl1.Chart.SelectedArea.SelectedData.LineWidth = 1
                SaveIndicator("Area", ChartWinControl1.Chart.Areas.IndexOf(ChartWinControl1.Chart.SelectedArea), -1, -1)
            End If
            If (Not (lObj Is Nothing)) And lFormula Is Nothing Then
                lObj.LinePen.Width = 1
            End If
            ChartWinControl1.NeedRedraw(ChartWinControl1.Chart.SelectedArea)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Width 2 variant of FormulaLine_Thin; the branching and save behaviour are identical.
    ''' </summary>
    Public Sub FormulaLineThinSolid()
        Try
            Dim lFormula As RalreVel.FormulaData
            lFormula = Me.ChartWinControl1.Chart.SelectedArea.SelectedData
            Dim lObj As BaseObject
            lObj = Object_Manager.GetObjectAt(contextMenuPosition.X, contextMenuPosition.Y)

            If (lFormula Is Nothing) And (lObj Is Nothing) Then
                Exit Sub
            ElseIf (Not (lFormula Is Nothing)) And lObj Is Nothing Then
                Me.ChartWinControl1.Chart.SelectedArea.SelectedData.LineWidth = 2
                SaveIndicator("Area", Me.ChartWinControl1.Chart.Areas.IndexOf(Me.ChartWinControl1.Chart.SelectedArea), -1, -1)
            End If
            If (Not (lObj Is Nothing)) And lFormula Is Nothing Then
                lObj.LinePen.Width = 2
            End If
            Me.ChartWinControl1.NeedRedraw(Me.ChartWinControl1.Chart.SelectedArea)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Public Sub FormulaLineSolid()
        Try
            Dim lFormula As RalreVel.FormulaData
            lFormula = Me.ChartWinControl1.Chart.SelectedArea.SelectedData
            Dim lObj As BaseObject
            lObj = Object_Manager.GetObjectAt(contextMenuPosition.X, contextMenuPosition.Y)

            If (lFormula Is Nothing) And (lObj Is Nothing) Then
                Exit Sub
            ElseIf (Not (lFormula Is Nothing)) And lObj Is Nothing Then
                Me.ChartWinControl1.Chart.SelectedArea.SelectedData.LineWidth = 3
                SaveIndicator("Area", Me.ChartWinControl1.Chart.Areas.IndexOf(Me.ChartWinControl1.Chart.SelectedArea), -1, -1)
            End If
            If (Not (lObj Is Nothing)) And lFormula Is Nothing Then
                lObj.LinePen.Width = 3
            End If
            Me.ChartWinControl1.NeedRedraw(Me.ChartWinControl1.Chart.SelectedArea)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Public Sub FormulaLineExtraSolid()
        Try
            Dim lFormula As RalreVel.FormulaData
            lFormula = Me.ChartWinControl1.Chart.SelectedArea.SelectedData
            Dim lObj As BaseObject
            lObj = Object_Manager.GetObjectAt(contextMenuPosition.X, contextMenuPosition.Y)

            If (lFormula Is Nothing) And (lObj Is Nothing) Then
                Exit Sub
            ElseIf (Not (lFormula Is Nothing)) And lObj Is Nothing Then
                Me.ChartWinControl1.Chart.SelectedArea.SelectedData.LineWidth = 4
                SaveIndicator("Area", Me.ChartWinControl1.Chart.Areas.IndexOf(Me.ChartWinControl1.Chart.SelectedArea), -1, -1)
            End If
            If (Not (lObj Is Nothing)) And lFormula Is Nothing Then
                lObj.LinePen.Width = 4
            End If
            Me.ChartWinControl1.NeedRedraw(Me.ChartWinControl1.Chart.SelectedArea)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Width 5, the widest of the five line-width handlers.
    ''' </summary>
    Public Sub FormulaLineExtraExtraSolid()
        Try
            Dim lFormula As RalreVel.FormulaData
            lFormula = Me.ChartWinControl1.Chart.SelectedArea.SelectedData
            Dim lObj As BaseObject
            lObj = Object_Manager.GetObjectAt(contextMenuPosition.X, contextMenuPosition.Y)

            If (lFormula Is Nothing) And (lObj Is Nothing) Then
                Exit Sub
            ElseIf (Not (lFormula Is Nothing)) And lObj Is Nothing Then
                Me.ChartWinControl1.Chart.SelectedArea.SelectedData.LineWidth = 5
                SaveIndicator("Area", Me.ChartWinControl1.Chart.Areas.IndexOf(Me.ChartWinControl1.Chart.SelectedArea), -1, -1)
            End If
            If (Not (lObj Is Nothing)) And lFormula Is Nothing Then
                lObj.LinePen.Width = 5
            End If
            Me.ChartWinControl1.NeedRedraw(Me.ChartWinControl1.Chart.SelectedArea)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "Formula contextMenu Style"

    ''' <summary>
    ''' Sets a solid dash style on the right-clicked target. The next four handlers use Dash, Dot,
    ''' DashDot and DashDotDot in the same way. The formula's DashStyle and the object's pen
    ''' DashStyle both take the System.Drawing.Drawing2D enumeration value.
    ''' </summary>
    Public Sub FormulaStyle_Line()
        Try
            Dim lFormula As FormulaData
            lFormula = Me.ChartWinControl1.Chart.SelectedArea.SelectedData
            Dim lObj As BaseObject
            lObj = Object_Manager.GetObjectAt(contextMenuPosition.X, contextMenuPosition.Y)

            If (lFormula Is Nothing) And (lObj Is Nothing) Then
                Exit Sub
            ElseIf (Not (lFormula Is Nothing)) And lObj Is Nothing Then
                Me.ChartWinControl1.Chart.SelectedArea.SelectedData.DashStyle = Drawing2D.DashStyle.Solid
                SaveIndicator("Area", Me.ChartWinControl1.Chart.Areas.IndexOf(Me.ChartWinControl1.Chart.SelectedArea), -1, -1)
            End If
            If (Not (lObj Is Nothing)) And lFormula Is Nothing Then
                lObj.LinePen.DashStyle = Drawing2D.DashStyle.Solid
            End If
            Me.ChartWinControl1.NeedRedraw(Me.ChartWinControl1.Chart.SelectedArea)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Public Sub FormulaStyleDash()
        Try
            Dim lFormula As FormulaData
            lFormula = Me.ChartWinControl1.Chart.SelectedArea.SelectedData
            Dim lObj As BaseObject
            lObj = Object_Manager.GetObjectAt(contextMenuPosition.X, contextMenuPosition.Y)

            If (lFormula Is Nothing) And (lObj Is Nothing) Then
                Exit Sub
            ElseIf (Not (lFormula Is Nothing)) And lObj Is Nothing Then
                Me.ChartWinControl1.Chart.SelectedArea.SelectedData.DashStyle = Drawing2D.DashStyle.Dash
                SaveIndicator("Area", Me.ChartWinControl1.Chart.Areas.IndexOf(Me.ChartWinControl1.Chart.SelectedArea), -1, -1)
            End If
            If (Not (lObj Is Nothing)) And lFormula Is Nothing Then
                lObj.LinePen.DashStyle = Drawing2D.DashStyle.Dash
            End If
            Me.ChartWinControl1.NeedRedraw(Me.ChartWinControl1.Chart.SelectedArea)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Public Sub FormulaStyleDot()
        Try
            Dim lFormula As FormulaData
            lFormula = Me.ChartWinControl1.Chart.SelectedArea.SelectedData
            Dim lObj As BaseObject
            lObj = Object_Manager.GetObjectAt(contextMenuPosition.X, contextMenuPosition.Y)

            If (lFormula Is Nothing) And (lObj Is Nothing) Then
                Exit Sub
            ElseIf (Not (lFormula Is Nothing)) And lObj Is Nothing Then
                Me.ChartWinControl1.Chart.SelectedArea.SelectedData.DashStyle = Drawing2D.DashStyle.Dot
                SaveIndicator("Area", Me.ChartWinControl1.Chart.Areas.IndexOf(Me.ChartWinControl1.Chart.SelectedArea), -1, -1)
            End If
            If (Not (lObj Is Nothing)) And lFormula Is Nothing Then
                lObj.LinePen.DashStyle = Drawing2D.DashStyle.Dot
            End If
            Me.ChartWinControl1.NeedRedraw(Me.ChartWinControl1.Chart.SelectedArea)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Public Sub FormulaStyleDashDot()
        Try
            Dim lFormula As FormulaData
            lFormula = Me.ChartWinControl1.Chart.SelectedArea.SelectedData
            Dim lObj As BaseObject
            lObj = Object_Manager.GetObjectAt(contextMenuPosition.X, contextMenuPosition.Y)

            If (lFormula Is Nothing) And (lObj Is Nothing) Then
                Exit Sub
            ElseIf (Not (lFormula Is Nothing)) And lObj Is Nothing Then
                Me.ChartWinControl1.Chart.SelectedArea.SelectedData.DashStyle = Drawing2D.DashStyle.DashDot
                SaveIndicator("Area", Me.ChartWinControl1.Chart.Areas.IndexOf(Me.ChartWinControl1.Chart.SelectedArea), -1, -1)
            End If
            If (Not (lObj Is Nothing)) And lFormula Is Nothing Then
                lObj.LinePen.DashStyle = Drawing2D.DashStyle.DashDot
            End If
            Me.ChartWinControl1.NeedRedraw(Me.ChartWinControl1.Chart.SelectedArea)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Public Sub FormulaStyleDashDotDot()
        Try
            Dim lFormula As FormulaData
            lFormula = Me.ChartWinControl1.Chart.SelectedArea.SelectedData
            Dim lObj As BaseObject
            lObj = Object_Manager.GetObjectAt(contextMenuPosition.X, contextMenuPosition.Y)

            If (lFormula Is Nothing) And (lObj Is Nothing) Then
                Exit Sub
            ElseIf (Not (lFormula Is Nothing)) And lObj Is Nothing Then
                Me.ChartWinControl1.Chart.SelectedArea.SelectedData.DashStyle = Drawing2D.DashStyle.DashDotDot
                SaveIndicator("Area", Me.ChartWinControl1.Chart.Areas.IndexOf(Me.ChartWinControl1.Chart.SelectedArea), -1, -1)
            End If
            If (Not (lObj Is Nothing)) And lFormula Is Nothing Then
                lObj.LinePen.DashStyle = Drawing2D.DashStyle.DashDotDot
            End If
            Me.ChartWinControl1.NeedRedraw(Me.ChartWinControl1.Chart.SelectedArea)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

#End Region

#Region "Formula contextMenu Type"

    ''' <summary>
    ''' Switches the selected formula to plain line rendering. All four render-type handlers use the
    ''' same three guards: they do nothing when no formula is selected, when it is itself a
    ''' fm_SeriesProperties fill series, or when its FormulaType is Formula. GetSeriesProperties
    ''' sets FormulaType to Formula on horizontal-line data, so after that call these menu items no
    ''' longer affect that line.
    ''' </summary>
    Public Sub FormulaType_LINE()
        Try
            Dim lFormula As FormulaData
            lFormula = Me.ChartWinControl1.Chart.SelectedArea.SelectedData
            If lFormula Is Nothing Then Exit Sub
            If lFormula.RenderType = FormulaRenderType.fm_SeriesProperties Then Exit Sub
            If lFormula.FormulaType = FormulaType.Formula Then Exit Sub
            lFormula.Dot = FormulaDot.Line
            lFormula.RenderType = FormulaRenderType.fm_LINE
            SaveIndicator("Area", Me.ChartWinControl1.Chart.Areas.IndexOf(Me.ChartWinControl1.Chart.SelectedArea), -1, -1)
            Me.ChartWinControl1.NeedRedraw(Me.ChartWinControl1.Chart.SelectedArea)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Dot rendering uses the fm_LINE render type with Dot set to FormulaDot.Dot; the Dot flag
    ''' alone separates it from FormulaType_LINE.
    ''' </summary>
    Public Sub FormulaType_DOT()
        Try
            Dim lFormula As FormulaData
            lFormula = Me.ChartWinControl1.Chart.SelectedArea.SelectedData
            If lFormula Is Nothing Then Exit Sub
            If lFormula.RenderType = FormulaRenderType.fm_SeriesProperties Then Exit Sub
            If lFormula.FormulaType = FormulaType.Formula Then Exit Sub
            lFormula.RenderType = FormulaRenderType.fm_LINE
            lFormula.Dot = FormulaDot.Dot
            SaveIndicator("Area", Me.ChartWinControl1.Chart.Areas.IndexOf(Me.ChartWinControl1.Chart.SelectedArea), -1, -1)
            Me.ChartWinControl1.NeedRedraw(Me.ChartWinControl1.Chart.SelectedArea)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Stick rendering, except for formulas whose parent's full name contains "VOL" or "OVERLAY" in
    ''' any case. Those get histogram rendering instead: a parent named "Volume" upper-cases to
    ''' "VOLUME", which contains "VOL", so it becomes fm_HISTOGRAM.
    ''' </summary>
    Public Sub FormulaType_STICK()
        Try
            Dim lFormula As FormulaData
            lFormula = Me.ChartWinControl1.Chart.SelectedArea.SelectedData
            If lFormula Is Nothing Then Exit Sub
            If lFormula.RenderType = FormulaRenderType.fm_SeriesProperties Then Exit Sub
            If lFormula.FormulaType = FormulaType.Formula Then Exit Sub
            lFormula.Dot = FormulaDot.Line
            ' ParentFormula.FullName is read without a null check; a failure here is caught and
            ' logged, and the formula keeps its previous render type.
            Dim strNAme As String = lFormula.ParentFormula.FullName
            If Not strNAme.ToUpper.IndexOf("VOL") = -1 Or _
                Not strNAme.ToUpper.IndexOf("OVERLAY") = -1 Then
                lFormula.RenderType = FormulaRenderType.fm_HISTOGRAM
            Else
                lFormula.RenderType = FormulaRenderType.fm_STICK
            End If
            SaveIndicator("Area", Me.ChartWinControl1.Chart.Areas.IndexOf(Me.ChartWinControl1.Chart.SelectedArea), -1, -1)
            Me.ChartWinControl1.NeedRedraw(Me.ChartWinControl1.Chart.SelectedArea)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Public Sub FormulaType_AREA()
        Try
            Dim lFormula As FormulaData
            lFormula = Me.ChartWinControl1.Chart.SelectedArea.SelectedData
            If lFormula Is Nothing Then Exit Sub
            If lFormula.RenderType = FormulaRenderType.fm_SeriesProperties Then Exit Sub
            If lFormula.FormulaType = FormulaType.Formula Then Exit Sub
            lFormula.Dot = FormulaDot.Line ' fm_AREA is displayed if FormulaRenderType is fm_Area and FormulaDot is Line. 
            ' Alpha is set to 255 so the area fill is drawn fully opaque.
            lFormula.Alpha = 255
            lFormula.RenderType = FormulaRenderType.fm_AREA

            SaveIndicator("Area", Me.ChartWinControl1.Chart.Areas.IndexOf(Me.ChartWinControl1.Chart.SelectedArea), -1, -1)
            Me.ChartWinControl1.NeedRedraw(Me.ChartWinControl1.Chart.SelectedArea)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

#End Region

#Region "Save Series Properties "

    ''' <summary>
    ''' Builds a SeriesProperties value describing how the given formula data is drawn. Formula data
    ''' of type SeriesProperties has its line styling copied and horizontal-line fields left at
    ''' their defaults. Any other data is treated as a horizontal line at Data(0), and its fill
    ''' settings are derived from the package's fm_SeriesProperties series. Data that is itself a
    ''' fill series returns the value as first initialised. On any exception the error is logged and
    ''' Nothing is returned.
    ''' </summary>
    Private Function GetSeriesProperties(ByRef lFormulaPackage As FormulaPackage, ByRef lFormulaData As FormulaData) As SeriesProperties
        Try
            Dim tempSeriesProperties As SeriesProperties = Nothing
            If lFormulaData.RenderType = FormulaRenderType.fm_SeriesProperties Then
                Return tempSeriesProperties
            End If
            ' Gathers every fill series in the package first, so the horizontal-line branch can
            ' look for the one that fills against this line.
            Dim arFSP As New ArrayList
            For Each tempFD As FormulaData In lFormulaPackage
                If tempFD.RenderType = FormulaRenderType.fm_SeriesProperties Then
                    arFSP.Add(tempFD)
                End If
            Next

            ' Default values for every field; each branch below overwrites only the fields it
            ' owns.
            tempSeriesProperties.isLineSameColor = True
            tempSeriesProperties.lineUpColor = Color.White.ToArgb.ToString
            tempSeriesProperties.lineDownColor = Color.White.ToArgb.ToString
            tempSeriesProperties.lineWidth = 1
            tempSeriesProperties.lineDashStyle = 0
            tempSeriesProperties.lineRenderType = 0
            tempSeriesProperties.lineDot = 0

            tempSeriesProperties.hLineValue = -999999
            tempSeriesProperties.hLineFill = False
            tempSeriesProperties.hLineRgn = ""
            tempSeriesProperties.hLineColor = Color.White.ToArgb.ToString
            tempSeriesProperties.hLineWidth = 1
            tempSeriesProperties.hLineDashStyle = 0

            If lFormulaData.FormulaType = FormulaType.SeriesProperties Then
                tempSeriesProperties.isLineSameColor = lFormulaData.SameColor
                tempSeriesProperties.lineUpColor = lFormulaData.FormulaUpColor.ToArgb.ToString
                tempSeriesProperties.lineDownColor = lFormulaData.FormulaDownColor.ToArgb.ToString
                tempSeriesProperties.lineWidth = lFormulaData.LineWidth
                tempSeriesProperties.lineDashStyle = lFormulaData.DashStyle
                tempSeriesProperties.lineRenderType = lFormulaData.RenderType
                tempSeriesProperties.lineDot = lFormulaData.Dot

                tempSeriesProperties.hLineValue = -999999
                tempSeriesProperties.hLineFill = False
                tempSeriesProperties.hLineRgn = ""
                tempSeriesProperties.hLineColor = Color.White.ToArgb.ToString
                tempSeriesProperties.hLineWidth = 1
                tempSeriesProperties.hLineDashStyle = 0
            Else
                ' This mutates the caller's formula data: its FormulaType becomes Formula, which
                ' makes the FormulaType_* handlers skip it from then on.
                lFormulaData.FormulaType = FormulaType.Formula
                tempSeriesProperties.hLineValue = lFormulaData.Data(0)
                tempSeriesProperties.hLineFill = False
                tempSeriesProperties.hLineRgn = ""
                ' A fill series matches this line when the first value of its PRICE2 sub-series
                ' equals the line's value. When several series match, the last one decides
                ' hLineRgn.
                For Each tempfd As FormulaData In arFSP
                    Dim lPrice2 As Double = tempfd.SubData.Item("PRICE2")(0)
                    If lPrice2 = lFormulaData.Data(0) Then
                        tempSeriesProperties.hLineFill = True
                        Dim index As Integer = 0
                        ' Finds the first non-NaN sample, checking only up to Length - 2. If every
                        ' checked value is NaN, the For loop leaves index at Length - 1, the last
                        ' element.
                        For index = 0 To tempfd.Data.Length - 2
                            If Not Double.IsNaN(tempfd.Data(index)) Then Exit For
                        Next

                        ' Region rule: with COND = 1, a sample below PRICE2 gives "Below",
                        ' otherwise "Above". Any other COND inverts this. Example: PRICE2 = 50,
                        ' sample 40, COND 1 gives "Below"; the same values with COND 0 give
                        ' "Above".
                        If tempfd.SubData.Item("COND")(index) = 1 Then
                            If tempfd.Data(index) < lPrice2 Then
                                tempSeriesProperties.hLineRgn = "Below"
                            Else
                                tempSeriesProperties.hLineRgn = "Above"
                            End If
                        Else
                            If tempfd.Data(index) < lPrice2 Then
                                tempSeriesProperties.hLineRgn = "Above"
                            Else
                                tempSeriesProperties.hLineRgn = "Below"
                            End If
                        End If
                    End If
                Next
                ' The horizontal line's color comes from the down color.
                tempSeriesProperties.hLineColor = lFormulaData.FormulaDownColor.ToArgb.ToString
                ' A LineWidth of -1 is stored as width 1; any other width is copied unchanged.
                If lFormulaData.LineWidth = -1 Then
                    tempSeriesProperties.hLineWidth = 1
                Else
                    tempSeriesProperties.hLineWidth = lFormulaData.LineWidth
                End If
                tempSeriesProperties.hLineDashStyle = lFormulaData.DashStyle
            End If

            Return tempSeriesProperties
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return Nothing
    End Function

#End Region

#Region "Remove Area"
    ''' <summary>
    ''' Removes the selected area together with everything tied to it. It does nothing when no area
    ''' is selected, when the area is not in the list, or when it is the first area (index 0), so
    ''' the first area is never removed. Drawings are matched to the area by name.
    ''' </summary>
    Public Sub RemoveSelectedArea()
        Try
            If Me.ChartWinControl1.Chart.SelectedArea Is Nothing Then Exit Sub
            Dim iAreaIdx As Integer = Me.ChartWinControl1.Chart.Areas.IndexOf(Me.ChartWinControl1.Chart.SelectedArea)
            If iAreaIdx = -1 Then Exit Sub
            If iAreaIdx = 0 Then Exit Sub
            ' Matching drawings are collected into a separate list first, because removing them
            ' from Object_Manager.Objects while enumerating that same collection would fail.
            Dim arObj As New List(Of BaseObject)
            For Each obj As BaseObject In Object_Manager.Objects
                If obj.AreaName.Equals(Me.ChartWinControl1.Chart.SelectedArea.Name) Then
                    arObj.Add(obj)
                End If
            Next
            If arObj.Count > 0 Then
                For Each obj As BaseObject In arObj
                    Object_Manager.Objects.Remove(obj)
                Next
            End If
            ' iAreaIdx was taken before the removal. The indicator manager and the chart formulas
            ' are then told to remove the same index, which keeps their per-area entries aligned
            ' with Chart.Areas. The selection is cleared because the selected area no longer
            ' exists.
            Me.ChartWinControl1.Chart.Areas.RemoveAt(iAreaIdx)
            Me.ChartWinControl1.Chart.SelectedArea = Nothing
            'Adding to remove area from indicator package
            m_IndicatorManager.RemoveArea(iAreaIdx)
            m_ChartFormulas.RemoveArea(iAreaIdx)
            ' After the area list changes, the max/min state is reset and a full refresh is
            ' requested rather than a single-area redraw.
            ClearMaxMinState()
            Me.ChartWinControl1.NeedRefresh()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

End Class
