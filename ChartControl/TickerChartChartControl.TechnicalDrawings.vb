' Saves, restores, exports, imports and edits the chart's technical drawings for the current
' symbol, and relays drawing events to the control's host. Visible drawings live in
' Object_Manager; UpdateTechnicalDrawings serializes them to XML and stores them per symbol
' through m_TechnicalDrawingManager, and PutTechnicalDrawings reads them back. Hidden drawings sit
' in hiddenDrawings, outside Object_Manager. Methods that save, count or export therefore re-add
' them, serialize, then remove them again. The write-only color properties act on the selected
' series, or on a drawing found under contextMenuPosition, and most methods log errors through
' cls_Globals.ErrorLog instead of rethrowing.
Imports System.Collections.Generic
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports RalreVel.TickerDrawing
Imports RalreVel.TickerForm
Imports RalreVel.TickerForm.ChartWinControl
Imports RalreVel.TickerForm.NeuroIntelligence.[Constructor]
Imports RalreVel.TickerForm.NeuroIntelligence.Inputs.Masters
Imports RalreVel.TickerDrawing.ObjectManager
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class TickerChartChartControl
    Inherits UserControl

#Region " Events "


    ''' <summary>
    ''' Both handlers re-raise Object_Manager events as the control's own events, passing the sender
    ''' and drawing object through unchanged.
    ''' </summary>
    Private Sub Object_Manager_AfterCreateFinished(ByVal sender As Object, ByVal Object_Arg As RalreVel.TickerDrawing.BaseObject) Handles Object_Manager.AfterCreateFinished
        RaiseEvent TickerChart_Object_Manager_AfterCreateFinished(sender, Object_Arg)
    End Sub
    Private Sub Object_Manager_AfterSelect(ByVal sender As Object, ByVal Object_Arg As RalreVel.TickerDrawing.BaseObject) Handles Object_Manager.AfterSelect
        RaiseEvent TickerChart_Object_Manager_AfterSelect(sender, Object_Arg)
    End Sub

#End Region

    ''' <summary>
    ''' Only objects currently in Object_Manager are written, so hidden drawings are saved only if
    ''' the caller has re-added them first. When there is nothing to write, the symbol's stored
    ''' record is deleted, so an emptied chart does not reload old drawings.
    ''' </summary>
    Public Sub UpdateTechnicalDrawings(ByVal companySymbol As String)
        Try
            If Me.Object_Manager.Objects IsNot Nothing AndAlso Me.Object_Manager.Objects.Count > 0 Then
                Dim Drawings As String
                ' The XML is built in memory and handed to the manager as one string per symbol.
                Dim writer As New StringWriter
                Object_Manager.WriteXml(writer)
                Drawings = writer.ToString()
                m_TechnicalDrawingManager.UpdateTechnicalDrawings(companySymbol, Drawings)
            Else
                Me.m_TechnicalDrawingManager.DeleteTechnicalDrawingsBySymbol(companySymbol)
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the stored drawings for m_CompanySymbol into Object_Manager, replacing whatever is on
    ''' the chart. With no stored row, the chart is simply left empty.
    ''' </summary>
    Public Sub PutTechnicalDrawings()
        Try


            Dim dr() As DataRow
            dr = m_TechnicalDrawingManager.GetAllDrawings(Me.m_CompanySymbol)
            If dr.Length < 1 Then
                Object_Manager.Clear()
                Return
            End If

            Object_Manager.Clear()
            ' Only the first returned row is used; its Drawings column holds the XML that
            ' UpdateTechnicalDrawings wrote.
            Dim SR As New StringReader(dr(0)("Drawings"))

            Object_Manager.ReadXml(SR, False)
        Catch ex As Exception
            ' Clearing on failure keeps a partly read set of drawings off the chart.
            Object_Manager.Clear()
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Public Function TechnicalDrawingsCount() As Integer
        Try
            ' The current chart is saved first, so the count includes drawings not yet stored. On
            ' an error the function returns 0. Hidden drawings are saved too and stay hidden.
            For Each Obj As BaseObject In hiddenDrawings : Object_Manager.AddObject(Obj) : Next
            UpdateTechnicalDrawings(Me.m_CompanySymbol)
            ' UpdateTechnicalDrawings logs its own errors, so this removal still runs and the
            ' drawings return to the hidden state even if saving failed.
            For Each Obj As BaseObject In hiddenDrawings : Object_Manager.Objects.Remove(Obj) : Next
            ' The count comes from the storage manager after the save, not from Object_Manager.
            Return Me.m_TechnicalDrawingManager.GetTechnicalDrawingsCount
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Function

    Public Sub SaveDrawingsToFile()
        Try
            ' Unlike export, this calls ShowHideDrawings, which moves every hidden drawing back
            ' onto the chart and empties hiddenDrawings, so the drawings stay visible after
            ' saving.
            If hiddenDrawings.Count > 0 Then ShowHideDrawings()
            Me.UpdateTechnicalDrawings(Me.m_CompanySymbol)
            ' The file write goes through ChartTechnicalDrawingManager after the current symbol
            ' has been stored.
            Me.ChartTechnicalDrawingManager.SaveToFile()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same re-add, save, remove sequence as TechnicalDrawingsCount, so hidden drawings
    ''' are exported but remain hidden on screen.
    ''' </summary>
    Public Sub ExportTechnicalDrawings()
        Try
            For Each Obj As BaseObject In hiddenDrawings : Object_Manager.AddObject(Obj) : Next
            Me.UpdateTechnicalDrawings(Me.m_CompanySymbol)
            For Each Obj As BaseObject In hiddenDrawings : Object_Manager.Objects.Remove(Obj) : Next
            ' With nothing stored, no save dialog is shown.
            If Me.m_TechnicalDrawingManager.GetTechnicalDrawingsCount < 1 Then Return
            Dim ofd As New SaveFileDialog
            ofd.InitialDirectory = Application.StartupPath
            ofd.FileName = Me.m_TechnicalDrawingManager.FileName
            ofd.Filter = "TickerChart Technical Drawings (*.tcd)|*.tcd"
            ofd.FilterIndex = 1
            If ofd.ShowDialog = DialogResult.OK Then
                Me.m_TechnicalDrawingManager.SaveToExternalFile(ofd.FileName)
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Public Sub ImportTechnicalDrawings()
        Try

            ' TechnicalDrawingsCount also saves the current chart, so a count above zero means the
            ' user is asked to confirm before importing, and answering No keeps everything
            ' unchanged.
            If Me.TechnicalDrawingsCount > 0 Then
                If MsgBox(cls_TextTranslation.ArabizingFormText("Messages", 5), CType(cls_TextTranslation.ArabizingFormText("Message", 3), MsgBoxStyle), cls_TextTranslation.ArabizingFormText("Message", 0)) = MsgBoxResult.No Then
                    Return
                End If
            End If
            Dim ofd As New OpenFileDialog
            ofd.InitialDirectory = Application.StartupPath
            ofd.Filter = "TickerChart Technical Drawings (*.tcd)|*.tcd"
            ofd.FilterIndex = 1
            If ofd.ShowDialog = DialogResult.OK Then
                Me.m_TechnicalDrawingManager.ReadFromExternalFile(ofd.FileName)
            End If
            ' Runs whether or not a file was chosen; after a cancel it reloads the drawings
            ' already stored for this symbol.
            Me.PutTechnicalDrawings()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Empties the chart and removes stored drawings for every symbol; hiddenDrawings is left as it
    ''' is.
    ''' </summary>
    Public Sub DeleteAllCompaniesTechnicalDrawings()
        Try
            Object_Manager.Clear()
            Me.m_TechnicalDrawingManager.DeleteTechnicalDrawings()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Empties the chart and removes only the stored record for the current symbol.
    ''' </summary>
    Public Sub DeleteThisCompanyTechnicalDrawings()
        Try
            Object_Manager.Clear()
            Me.m_TechnicalDrawingManager.DeleteTechnicalDrawingsBySymbol(Me.m_CompanySymbol)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns Nothing when Object_Manager is Nothing or when reading the selection throws.
    ''' </summary>
    Public Function SelectedTechnicalDrawingObject() As Object
        Try
            If Me.Object_Manager IsNot Nothing Then
                Return Object_Manager.SelectedObject
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Function

    Public Property RemoveOnClick() As Boolean
        Get
            Return m_RemoveOnClick
        End Get
        Set(ByVal value As Boolean)
            m_RemoveOnClick = value
        End Set
    End Property

    ''' <summary>
    ''' A click erases a drawing only when RemoveOnClick is on, a drawing lies under the pointer and
    ''' Object_Manager has no ObjectType set.
    ''' </summary>
    Private Sub TechnicalDrawing_Erase(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChartWinControl1.MouseClick
        Try

            Dim Object_Clicked As Object = Object_Manager.GetObjectAt(e.X, e.Y)
            If RemoveOnClick AndAlso Object_Clicked IsNot Nothing AndAlso Object_Manager.ObjectType Is Nothing Then
                Object_Manager.Objects.Remove(Object_Clicked)
                Me.ChartWinControl1.NeedRedraw()
                ' Once the last drawing is erased, the toolbar's erase mode is switched off.
                If Object_Manager.Objects.Count = 0 Then
                    m_DrawingsToolStrip.EraseOnClick = False
                End If
                ' If the quick properties editor is showing, it is scheduled to hide after the
                ' erase.
                If Not frm_QuickDrawingsPropertiesEditor.GlobalForm Is Nothing AndAlso frm_QuickDrawingsPropertiesEditor.GlobalForm.IsControlShown Then
                    Me.m_Syncronizer.ScheduleToHide(frm_QuickDrawingsPropertiesEditor.GlobalForm)
                End If
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Duplicates the selected drawing through Copy and Paste, then places the copy 20 pixels below
    ''' the original while keeping its X positions.
    ''' </summary>
    Public Sub TechnicalDrawing_Clone()
        Try
            If Object_Manager.SelectedObject Is Nothing Then Return
            Dim SelectedObject = Object_Manager.SelectedObject
            Object_Manager.Copy()
            Object_Manager.Paste()
            Dim NewObject = Object_Manager.Objects(Object_Manager.Objects.Count - 1)
            ' The pasted copy is expected at the end of Objects; if the last object is still the
            ' original, nothing was pasted and the method stops.
            If SelectedObject Is NewObject Then Return
            Dim pointsArr As PointF() = SelectedObject.ToPoints(SelectedObject.ControlPoints)

            ' Each control point is converted to pixels, moved down 20 pixels and converted back
            ' to an axis value. For example, a point drawn at pixel y 100 becomes the value at
            ' pixel y 120 on the copy's Y axis.
            For i As Integer = 0 To SelectedObject.ControlPointNum - 1
                Dim p As New RalreVel.ObjectPoint(SelectedObject.ControlPoints(i).X, NewObject.Area.AxisY.GetValueFromY(pointsArr(i).Y + 20))
                NewObject.ControlPoints(i) = p
            Next
            Clipboard.Clear()
            Me.ChartWinControl1.NeedRedraw(Me.ChartWinControl1.Chart.SelectedArea)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles visibility of all drawings. If any are hidden, all hidden drawings are restored and
    ''' the list is emptied. Otherwise every visible drawing moves to hiddenDrawings. After
    ''' TechnicalDrawingsHideSelected, a toggle therefore shows everything rather than hiding the
    ''' rest.
    ''' </summary>
    Public Sub ShowHideDrawings()
        Try
            Dim Obj As BaseObject
            If hiddenDrawings.Count > 0 Then
                For Each Obj In hiddenDrawings
                    Object_Manager.AddObject(Obj)
                Next
                hiddenDrawings.Clear()
            Else
                For Each Obj In Object_Manager.Objects

                    hiddenDrawings.Add(Obj)
                Next
                Object_Manager.Objects.Clear()
            End If
            Me.ChartWinControl1.NeedRedraw()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Moves only the selected drawing to hiddenDrawings; clearing the selection keeps later
    ''' selection-based calls from acting on the hidden object.
    ''' </summary>
    Public Sub TechnicalDrawingsHideSelected()
        Try
            If Object_Manager.SelectedObject Is Nothing Then Return
            hiddenDrawings.Add(Object_Manager.SelectedObject)
            Object_Manager.Objects.Remove(Object_Manager.SelectedObject)
            Object_Manager.SelectedObject = Nothing
            ChartNeedRedraw()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes a given drawing; the overload below removes the current selection instead.
    ''' </summary>
    Public Sub RemoveTechnicalDrawingObject(ByVal obj As RalreVel.TickerDrawing.BaseObject)
        Try
            Object_Manager.Objects.Remove(obj)
            Me.ChartWinControl1.NeedRedraw()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    Public Sub RemoveTechnicalDrawingObject()
        Try
            If SelectedTechnicalDrawingObject() IsNot Nothing Then
                Object_Manager.Objects.Remove(SelectedTechnicalDrawingObject)
                Me.ChartWinControl1.NeedRedraw()
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Text drawings get the text properties form and all other drawings get the general form. Each
    ''' form is disposed once PostShow returns, and the chart is redrawn so edits appear.
    ''' </summary>
    Public Sub ShowTechnicalDrawingsPropertiesWindow()
        Try
            If SelectedTechnicalDrawingObject() IsNot Nothing Then
                If TypeOf SelectedTechnicalDrawingObject() Is TickerTextBase Then
                    Dim frm_text As New frm_TextObjectProperties(Me, SelectedTechnicalDrawingObject)
                    ChartElementsSyncronizer.Instance.PostShow(frm_text, Me)
                    frm_text.Dispose()
                Else
                    Dim frm_prop As New frm_TechnicalDrawingProperties(SelectedTechnicalDrawingObject, Me.ChartWinControl1)
                    ChartElementsSyncronizer.Instance.PostShow(frm_prop, Me)
                    frm_prop.Dispose()
                End If
                Me.ChartWinControl1.NeedRedraw()
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Public Sub ChartNeedRedraw()
        Me.ChartWinControl1.NeedRedraw()
    End Sub

    Public Property ChartDesigningMode() As Boolean
        Get
            Return Me.ChartWinControl1.Designing
        End Get
        Set(ByVal value As Boolean)
            Me.ChartWinControl1.Designing = value
        End Set
    End Property

    ''' <summary>
    ''' Any exception while reading the selected area's series is swallowed without logging, and
    ''' Nothing is returned.
    ''' </summary>
    Public ReadOnly Property SelectedSeries() As RalreVel.FormulaData
        Get
            Try
                Return Me.ChartWinControl1.Chart.SelectedArea.SelectedData
            Catch ex As Exception

            End Try
            Return Nothing
        End Get

    End Property

    ''' <summary>
    ''' Copies only display settings (colors, line, render type, dot and area brush) from the second
    ''' series onto the first.
    ''' </summary>
    Private Sub UpdateFormulaDataProperties(ByRef orignFormulaData As RalreVel.FormulaData, ByRef newFormulaData As RalreVel.FormulaData)
        Try
            orignFormulaData.SameColor = newFormulaData.SameColor
            orignFormulaData.FormulaUpColor = newFormulaData.FormulaUpColor
            orignFormulaData.FormulaDownColor = newFormulaData.FormulaDownColor
            orignFormulaData.LineWidth = newFormulaData.LineWidth
            orignFormulaData.DashStyle = newFormulaData.DashStyle
            orignFormulaData.RenderType = newFormulaData.RenderType
            orignFormulaData.Dot = newFormulaData.Dot
            orignFormulaData.AreaBrush = newFormulaData.AreaBrush
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Normalizes the name before matching: "fml.MA(14)" becomes "FML.MA(14)", then "MA(14)", then
    ''' "MA", which matches and returns True. Mixed-case entries are uppercased so the comparison
    ''' ignores case. On error, Exit Function returns the default False.
    ''' </summary>
    Public Function IsOnMainArea(ByVal indicatorName As String) As Boolean
        '//////////// Main Area Indicators Check for change color (same-up/down) ///////////
        Try
            indicatorName = UCase(indicatorName)
            indicatorName = indicatorName.Replace("FML.", "")
            If indicatorName.IndexOf("(") <> -1 Then
                indicatorName = indicatorName.Substring(0, indicatorName.IndexOf("("))
            End If
            Select Case indicatorName.ToUpper
                Case "IchimokuKinkoHyo".ToUpper, "MA", "EMA", "TSMA", "TRIANGULARMA", "VARIABLEMA", "VIDYA", "WEIGHTEDMA", _
                 "BB", "AREABB", "ENV", "AREAENV", _
                 "BBI", "HLBAND", "KELTNER", "MPRICE", "SAR", "SR2", _
                 "TPRICE" _
                          , "WCLOSE", "WWSMOOTHING", "ZIG", "ZigLabel".ToUpper
                    Return True
            End Select
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
            Exit Function
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Applies only when a series is selected and no drawing lies under contextMenuPosition.
    ''' Turning the setting on copies the up color into the down color; turning it off leaves the
    ''' down color unchanged. The area setting is then saved through SaveIndicator.
    ''' </summary>
    Public WriteOnly Property UseSameColor() As Boolean
        Set(ByVal value As Boolean)
            Try

                Dim Data As RalreVel.FormulaData
                Data = Me.ChartWinControl1.Chart.SelectedArea.SelectedData
                Dim obj = Object_Manager.GetObjectAt(contextMenuPosition.X, contextMenuPosition.Y)
                If Data Is Nothing And obj Is Nothing Then Return
                If Not Data Is Nothing And obj Is Nothing Then
                    Data.SameColor = value
                    If Data.SameColor Then Data.FormulaDownColor = Data.FormulaUpColor Else Data.FormulaDownColor = Data.FormulaDownColor
                    Me.SaveIndicator("Area", Me.ChartWinControl1.Chart.Areas.IndexOf(Me.ChartWinControl1.Chart.SelectedArea), -1, -1)
                End If
                Me.ChartWinControl1.NeedRedraw(Me.ChartWinControl1.Chart.SelectedArea)
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Sets the color on the selected series when no drawing is under contextMenuPosition, or on
    ''' that drawing when no series is selected. If both are present, neither branch runs and only a
    ''' redraw happens.
    ''' </summary>
    Public WriteOnly Property FormulaUpColor() As Color
        Set(ByVal value As Color)
            Try
                Dim Data As RalreVel.FormulaData
                Data = Me.ChartWinControl1.Chart.SelectedArea.SelectedData
                Dim obj = Object_Manager.GetObjectAt(contextMenuPosition.X, contextMenuPosition.Y)
                If Data Is Nothing And obj Is Nothing Then Return
                If Not Data Is Nothing And obj Is Nothing Then
                    Data.FormulaUpColor = value
                    If Data.SameColor Then Data.FormulaDownColor = Data.FormulaUpColor
                    UpdateIchimockoFilling(Data, Me.ChartWinControl1.Chart.SelectedArea)

                    ' The area fill is rebuilt from the up color with alpha forced to 255. For
                    ' example, a color with alpha 80 yields an opaque fill brush.
                    Dim newBrush As New SolidBrush(Data.FormulaUpColor)
                    newBrush.Color = Color.FromArgb(255, newBrush.Color)
                    Data.AreaBrush = newBrush
                    Me.SaveIndicator("Area", Me.ChartWinControl1.Chart.Areas.IndexOf(Me.ChartWinControl1.Chart.SelectedArea), -1, -1)
                End If
                If Not obj Is Nothing And Data Is Nothing Then
                    ' The type is matched by its full name string: labels get text and background
                    ' colors, while other drawings get pen and fill colors.
                    If obj.GetType().ToString = "RalreVel.TickerDrawing.LabelObject" Then
                        frm_TechnicalDrawingProperties.CCType(obj).LabelFont.TextBrush.Color = value
                    Else
                        frm_TechnicalDrawingProperties.CCType(obj).LinePen.Color = value
                    End If
                    ' Failures while setting the fill color are ignored, so the line or text color
                    ' set above still applies.
                    Try
                        If obj.GetType().ToString = "RalreVel.TickerDrawing.LabelObject" Then
                            frm_TechnicalDrawingProperties.CCType(obj).BackBrush.Color = value
                        Else
                            frm_TechnicalDrawingProperties.CCType(obj).Brush.Color = value
                        End If
                    Catch ex As Exception
                    End Try
                End If

                Me.ChartWinControl1.NeedRedraw(Me.ChartWinControl1.Chart.SelectedArea)
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Setting a down color switches SameColor off, so the two colors can differ. The area fill is
    ''' still rebuilt from the up color, not the new down color.
    ''' </summary>
    Public WriteOnly Property FormulaDownColor() As Color
        Set(ByVal value As Color)
            Try
                Dim Data As RalreVel.FormulaData
                Data = Me.ChartWinControl1.Chart.SelectedArea.SelectedData
                Dim obj = Object_Manager.GetObjectAt(contextMenuPosition.X, contextMenuPosition.Y)
                If Data Is Nothing And obj Is Nothing Then Return
                If Not Data Is Nothing And obj Is Nothing Then
                    If Data.SameColor Then Data.SameColor = False
                    Data.FormulaDownColor = value
                    Dim newBrush As New SolidBrush(Data.FormulaUpColor)
                    newBrush.Color = Color.FromArgb(255, newBrush.Color)
                    Data.AreaBrush = newBrush
                    Me.SaveIndicator("Area", Me.ChartWinControl1.Chart.Areas.IndexOf(Me.ChartWinControl1.Chart.SelectedArea), -1, -1)
                End If
                If Not obj Is Nothing And Data Is Nothing Then
                    If obj.GetType().ToString = "RalreVel.TickerDrawing.LabelObject" Then
                        frm_TechnicalDrawingProperties.CCType(obj).LabelFont.TextBrush.Color = value
                    Else
                        frm_TechnicalDrawingProperties.CCType(obj).LinePen.Color = value
                    End If
                    Try
                        If obj.GetType().ToString = "RalreVel.TickerDrawing.LabelObject" Then
                            frm_TechnicalDrawingProperties.CCType(obj).BackBrush.Color = value
                        Else
                            frm_TechnicalDrawingProperties.CCType(obj).Brush.Color = value
                        End If
                    Catch ex As Exception
                    End Try
                End If
                Me.ChartWinControl1.NeedRedraw(Me.ChartWinControl1.Chart.SelectedArea)
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        End Set
    End Property

End Class
