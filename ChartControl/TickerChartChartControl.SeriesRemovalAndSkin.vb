' Removes chart series, formulas and drawing objects on user request, and reapplies saved
' indicator styling after a skin is applied. FormulaDelete chooses between a drawing object and
' the selected series. RemoveSelectedSeries locates that series by package and position, then
' hands off to RemoveFormula, RemoveSeries or RemoveSelectedArea. Each removal keeps an area's
' Packages, its flat FormulaDataArray and the m_IndicatorManager records in step, so that a
' position in one still matches the others. The AfterApplySkin handler replays rows from
' m_IndicatorManager to delete, restyle or add series, then sets the future bar count depending on
' whether IchimokuKinkoHyo is listed.
Imports RalreVel
Imports RalreVel.TickerForm
Partial Public Class TickerChartChartControl
  Inherits System.Windows.Forms.UserControl

  ''' <summary>
  ''' Decides how much to remove for the selected series: the whole formula, the whole area, or one
  ''' series. The two Return guards mean nothing happens without a selection.
  ''' </summary>
  Private Sub RemoveSelectedSeries()
    Try
      If ChartWinControl1.Chart.SelectedArea Is Nothing Then Return
      If ChartWinControl1.Chart.SelectedArea.SelectedData Is Nothing Then Return

      Dim areaIndex, formulaIndex, seriesIndex As Integer
      areaIndex = ChartWinControl1.Chart.Areas.IndexOf(ChartWinControl1.Chart.SelectedArea)
      Dim selectedFormula As FormulaBase = ChartWinControl1.Chart.SelectedArea.SelectedFormula
      Dim selectedData As FormulaData = ChartWinControl1.Chart.SelectedArea.SelectedData

      'get formulaIndex and seriesIndex   
      formulaIndex = 0 : seriesIndex = 0
      ' Packages are scanned in order. formulaIndex counts packages and seriesIndex restarts for
      ' each one, so the jump to outer leaves both pointing at the match. For example, matching
      ' the second series of the third package gives formulaIndex 2 and seriesIndex 1. Each
      ' candidate is passed with the selected data to FormulaData.MakeSameLength before the shared
      ' Equals comparison.
      For Each Package As FormulaPackage In ChartWinControl1.Chart.SelectedArea.Packages
        seriesIndex = 0
        For Each Data As FormulaData In Package
          FormulaData.MakeSameLength(Data, selectedData)
          If Equals(Data, selectedData) Then
            GoTo outer
          End If
          seriesIndex += 1
        Next
        formulaIndex += 1
      Next
outer:
      If formulaIndex < 0 Then formulaIndex = 0
      If seriesIndex < 0 Then seriesIndex = 0

      ' In the main area the selection goes to RemoveFormula instead of removing a single series.
      ' RemoveFormula does nothing when the selected data belongs to FML.MAIN or
      ' FML.NATIVE.CustomFormula.
      If ChartWinControl1.Chart.SelectedArea.IsMain Then
        RemoveFormula()
        Return
      End If

      ' The first series of a package stands for its whole formula. When the package holds more
      ' series, the user must answer Yes to the translated MsgBox prompt. The formula is then
      ' removed, or the area if that formula is its only package.
      If seriesIndex = 0 And ChartWinControl1.Chart.SelectedArea.Packages(formulaIndex).Count > 1 Then
        If ChartWinControl1.Chart.SelectedArea.Packages.Count > 1 Then
          If MsgBox(cls_TextTranslation.ArabizingFormText("Messages", 4), cls_TextTranslation.ArabizingFormText("Message", 3), cls_TextTranslation.ArabizingFormText("Message", 0)) = MsgBoxResult.Yes Then
            RemoveFormula()
          End If
        Else
          If MsgBox(cls_TextTranslation.ArabizingFormText("Messages", 3), cls_TextTranslation.ArabizingFormText("Message", 3), cls_TextTranslation.ArabizingFormText("Message", 0)) = MsgBoxResult.Yes Then
            RemoveSelectedArea()
          End If
        End If
      ElseIf seriesIndex = 0 And ChartWinControl1.Chart.SelectedArea.Packages(formulaIndex).Count = 1 Then
        If ChartWinControl1.Chart.SelectedArea.Packages.Count > 1 Then
          RemoveFormula()
        Else
          RemoveSelectedArea()
        End If
      Else
        ' Any later series in the package is removed on its own.
        RemoveSeries(areaIndex, formulaIndex, seriesIndex)
      End If
    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Removes one formula from an area. Passing removedAreaID and removedFormulaIndex overrides the
  ''' position taken from the selection, but that area's SelectedData is still read, so it must not
  ''' be Nothing.
  ''' </summary>
  Private Sub RemoveFormula(Optional ByVal removedAreaID As Integer = -1, Optional ByVal removedFormulaIndex As Integer = -1)
    Try
      If ChartWinControl1.Chart.SelectedArea.SelectedData Is Nothing Then Return
      If ChartWinControl1.Chart.SelectedArea.SelectedData.ParentFormula.FullName = "FML.MAIN" Then
        Return
      End If
      If ChartWinControl1.Chart.SelectedArea.SelectedData.ParentFormula.FullName = "FML.NATIVE.CustomFormula" Then
        Return
      End If

      Dim areaPos As Integer
      If removedAreaID = -1 Then
        areaPos = ChartWinControl1.Chart.Areas.IndexOf(ChartWinControl1.Chart.SelectedArea)
      Else
        areaPos = removedAreaID
      End If

      Dim formulaPos As Integer = 0

      Dim i As Integer
      Dim selectedIndecatorName As String
      selectedIndecatorName = ChartWinControl1.Chart.Areas(areaPos).SelectedData.ParentFormula.FormulaName
      If removedFormulaIndex = -1 Then
        ' The formula that owns the selected data is removed. With no match, position 0 is removed.
        For i = 0 To ChartWinControl1.Chart.Areas(areaPos).Formulas.Count - 1
          Dim CurrentFormula As FormulaBase = ChartWinControl1.Chart.Areas(areaPos).Formulas(i)
          If CurrentFormula Is ChartWinControl1.Chart.Areas(areaPos).SelectedData.ParentFormula Then
            formulaPos = i
          End If
        Next
      Else
        formulaPos = removedFormulaIndex
      End If

      ' Packages and Formulas are parallel lists, so both drop the same index to stay aligned.
      ChartWinControl1.Chart.Areas(areaPos).Packages.RemoveAt(formulaPos)
      ChartWinControl1.Chart.Areas(areaPos).Formulas.RemoveAt(formulaPos)
      ChartWinControl1.Chart.Areas(areaPos).SelectedData = Nothing
      ' An area left with no packages is made the selected area and removed whole. Only a
      ' surviving area has its entry at the same position dropped from m_IndicatorManager and
      ' m_ChartFormulas.
      If ChartWinControl1.Chart.Areas(areaPos).Packages.Count = 0 Then
        ChartWinControl1.Chart.SelectedArea = ChartWinControl1.Chart.Areas(areaPos)
        RemoveSelectedArea()
      Else
        m_IndicatorManager.RemoveFormula(areaPos, formulaPos)
        m_ChartFormulas.RemoveIndicator(areaPos, formulaPos)
      End If

      ChartWinControl1.NeedRefresh()
    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Removes one series from a package and from the area's flat FormulaDataArray. A FillArea series
  ''' cannot be removed on its own; it is removed here only together with the series before it.
  ''' </summary>
  Private Sub RemoveSeries(ByVal areaIndex As Integer, ByVal formulaIndex As Integer, ByVal seriesIndex As Integer)
    Try
      Dim selectedData As FormulaData = ChartWinControl1.Chart.SelectedArea.SelectedData

      If selectedData.RenderType = FormulaRenderType.FillArea Then Return

      Dim isIndicator As Boolean = False
      If selectedData.FormulaType = FormulaType.Indicator Then
        isIndicator = True
      End If

      Dim pos As Integer = 0
      If isIndicator Then
        ' RemoveHLine receives an index that skips fills, so PlusLines subtracts every FillArea
        ' series before the selected one. For seriesIndex 3 with one fill among series 0 to 2,
        ' PlusLines is 2.
        Dim j As Integer : Dim PlusLines As Integer = seriesIndex
        For j = 0 To seriesIndex - 1
          Dim d As FormulaData = ChartWinControl1.Chart.Areas(areaIndex).Packages(formulaIndex)(j)
          If d.RenderType = FormulaRenderType.FillArea Then
            PlusLines -= 1
          End If
        Next

        m_IndicatorManager.RemoveHLine(areaIndex, formulaIndex, PlusLines)

        Dim tmpPos As Integer = 0
        Dim tmpj As Integer = 0
        ' Finds the selected series in the flat array; when several entries are equal, the last
        ' one wins.
        For Each d As FormulaData In ChartWinControl1.Chart.Areas(areaIndex).FormulaDataArray
          If Equals(d, selectedData) Then
            tmpPos = tmpj
          End If
          tmpj += 1
        Next

        ChartWinControl1.Chart.SelectedArea.Packages(formulaIndex).RemoveAt(seriesIndex)
        ChartWinControl1.Chart.SelectedArea.FormulaDataArray.RemoveAt(tmpPos)

        ChartWinControl1.Chart.SelectedArea.SelectedData = Nothing

        ' After RemoveAt, the series that followed slides into seriesIndex. If that series is a
        ' fill, it goes with the removed line and is removed from both lists too.
        If ChartWinControl1.Chart.SelectedArea.Packages(formulaIndex).Count > seriesIndex Then
          Dim dd As FormulaData = ChartWinControl1.Chart.SelectedArea.Packages(formulaIndex)(seriesIndex)

          If dd.RenderType = FormulaRenderType.FillArea Then
            tmpPos = 0 : tmpj = 0
            For Each d As FormulaData In ChartWinControl1.Chart.Areas(areaIndex).FormulaDataArray
              If Equals(d, dd) Then
                tmpPos = tmpj
              End If
              tmpj += 1
            Next
            ChartWinControl1.Chart.SelectedArea.Packages(formulaIndex).RemoveAt(seriesIndex)
            ChartWinControl1.Chart.SelectedArea.FormulaDataArray.RemoveAt(tmpPos)
          End If
        End If

      Else
        ' Non-indicator series are reported to the manager through SetSeriesIsDeleted instead of
        ' RemoveHLine.
        m_IndicatorManager.SetSeriesIsDeleted(areaIndex, formulaIndex, seriesIndex)

        Dim tmpPos As Integer = 0
        Dim tmpj As Integer = 0
        For Each d As FormulaData In ChartWinControl1.Chart.Areas(areaIndex).FormulaDataArray
          If Equals(d, selectedData) Then
            tmpPos = tmpj
          End If
          tmpj += 1
        Next

        ChartWinControl1.Chart.SelectedArea.Packages(formulaIndex).RemoveAt(seriesIndex)
        ChartWinControl1.Chart.SelectedArea.FormulaDataArray.RemoveAt(tmpPos)

        ChartWinControl1.Chart.SelectedArea.SelectedData = Nothing
      End If

      ' An area whose flat list becomes empty is removed.
      If ChartWinControl1.Chart.SelectedArea.FormulaDataArray.Count = 0 Then
        RemoveSelectedArea()
      End If

      ChartWinControl1.NeedRefresh()
    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try
  End Sub

  ''' <summary>
  ''' A drawing object under contextMenuPosition takes precedence over selected series data. The
  ''' selected series is removed only when no object is there.
  ''' </summary>
  Public Sub FormulaDelete()
    Try
      Dim selectedData As FormulaData = ChartWinControl1.Chart.SelectedArea.SelectedData
      Dim selectedObj As RalreVel.TickerDrawing.BaseObject = Object_Manager.GetObjectAt(contextMenuPosition.X, contextMenuPosition.Y)

      If selectedData Is Nothing And selectedObj Is Nothing Then
        Return
      ElseIf Not selectedData Is Nothing And selectedObj Is Nothing Then
        RemoveSelectedSeries()
      ElseIf Not selectedObj Is Nothing Then
        Object_Manager.Objects.Remove(selectedObj)
        ChartWinControl1.NeedRedraw()
      End If
    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Zoom dragging follows m_AllowChartDrag, and None is also returned after a logged error.
  ''' </summary>
  Private Function DragMode() As RalreVel.ChartDragMode
    Try
      If m_AllowChartDrag Then
        Return ChartDragMode.Zoom
      Else
        Return ChartDragMode.None
      End If

    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try

    Return ChartDragMode.None
  End Function
  Private Sub ChartWinControl1_BeforeApplySkin(ByVal sender As System.Object, ByVal fs As RalreVel.FormulaSkin) Handles ChartWinControl1.BeforeApplySkin
    Try
      ' Uses the .NET fixed-point format "f4", so Y axis labels show four decimals.
      fs.AxisY.Format = "f4"
    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Replays saved indicator settings onto the rebuilt areas. The Finally block still runs after
  ''' any of the early Returns below.
  ''' </summary>
  Private Sub ChartWinControl1_AfterApplySkin(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartWinControl1.AfterApplySkin
    Try

      BindComparision()
      SetChartProperties()
      ReloadLastCalculatedHeights()

      ' Saved rows are applied only when the area count matches the semicolon-separated entries of
      ' DefaultFormulas; for example, "A;B;C" needs three areas.
      Dim areas() As String = ChartWinControl1.DefaultFormulas.Split(";"c)
      If ChartWinControl1.Chart.Areas.Count <> areas.Length Then
        Return
      End If

      Dim TB As DataRow() = m_IndicatorManager.GetIndicatorsProperties()

      If TB.Length < 1 Then
        Return
      End If

      ' T maps "AreaID_FormulaID" to the number of series of that package deleted so far, so later
      ' saved indices shift down. Rows for area 1, formula 0 that delete series 1 and then style
      ' series 3 leave T("1_0") at 1, so series 2 is restyled. A missing key counts as zero,
      ' because CInt(Nothing) is 0 and Nothing + 1 is 1.
      Dim T As New Hashtable
      For Each R As DataRow In TB
        ' A row naming an area that does not exist ends the whole replay, which also skips the
        ' AREABB/AREAENV pass below.
        If ChartWinControl1.Chart.Areas.Count - 1 < CInt(R("AreaID")) Then
          Return
        End If

        ' The row for area 0, formula 0, series 0 is not replayed.
        If CInt(R("AreaID")) = 0 And CInt(R("FormulaID")) = 0 And CInt(R("SeriesIndex")) = 0 Then
          Continue For
        End If

        Dim AreaID As Integer = R("AreaID")
        Dim FormulaID As Integer = R("FormulaID")
        Dim SeriesIndex As Integer = R("SeriesIndex")

        ' A deleted row whose HLineValue is -999999 removes the shifted series from its package,
        ' along with the matching entry in the flat array.
        If CBool(R("IsDeleted")) AndAlso CInt(CStr(R("HLineValue"))) = -999999 Then
          If Not T(CStr(AreaID) + "_" + CStr(FormulaID)) Is Nothing Then
            SeriesIndex -= CInt(T(CStr(AreaID) + "_" + CStr(FormulaID)))
          End If

          Dim tmpPos As Integer = 0
          Dim tmpj As Integer = 0
          For Each d As FormulaData In ChartWinControl1.Chart.Areas(AreaID).FormulaDataArray
            If Equals(d, ChartWinControl1.Chart.Areas(AreaID).Packages(FormulaID)(SeriesIndex)) Then
              tmpPos = tmpj
            End If
            tmpj += 1
          Next

          ChartWinControl1.Chart.Areas(AreaID).Packages(FormulaID).RemoveAt(SeriesIndex)
          ChartWinControl1.Chart.Areas(AreaID).FormulaDataArray.RemoveAt(tmpPos)

          T(CStr(AreaID) + "_" + CStr(FormulaID)) += 1
          Continue For
        End If

        SeriesIndex = CInt(R("SeriesIndex")) - CInt(T(CStr(AreaID) + "_" + CStr(FormulaID)))

        ' HLineValue -999999 restyles an existing series; any other value adds a horizontal line
        ' at that value.
        If CInt(CStr(R("HLineValue"))) = -999999 Then

          If ChartWinControl1.Chart.Areas.Count > CInt(R("AreaID")) Then
            If ChartWinControl1.Chart.Areas(R("AreaID")).Packages.Count > CInt(R("FormulaID")) Then
              If ChartWinControl1.Chart.Areas(R("AreaID")).Packages(R("FormulaID")).Count > SeriesIndex Then

                Dim a As FormulaArea = ChartWinControl1.Chart.Areas(R("AreaID"))

                Dim SelectedData As FormulaData
                SelectedData = a.Packages(R("FormulaID"))(SeriesIndex)

                ' The down color equals the up color when SameColor is set or when the stored down
                ' color has ARGB 0. The area brush is the up color forced fully opaque.
                SelectedData.SameColor = R("IsLineSameColor")
                SelectedData.FormulaUpColor = Color.FromArgb(CStr(R("LineUpColor")))
                SelectedData.FormulaDownColor = IIf(SelectedData.SameColor, SelectedData.FormulaUpColor, Color.FromArgb(CStr(R("LineDownColor"))))

                If SelectedData.FormulaDownColor.ToArgb = 0 Then
                  SelectedData.FormulaDownColor = SelectedData.FormulaUpColor
                End If

                Dim sb As SolidBrush
                sb = New SolidBrush(SelectedData.FormulaUpColor)
                sb.Color = Color.FromArgb(255, sb.Color)
                SelectedData.AreaBrush = sb

                SelectedData.LineWidth = 1
                ' A stored LineWidth of -1 keeps the default width of 1.
                If CInt(R("LineWidth")) <> -1 Then
                  SelectedData.LineWidth = R("LineWidth")
                End If

                SelectedData.DashStyle = R("LineDashStyle")
                SelectedData.RenderType = R("LineRenderType")
                SelectedData.Dot = R("LineDot")

                Dim sName As String
                sName = SelectedData.Name

                Me.UpdateIchimockoFilling(SelectedData, a)

              End If
            End If
          End If

        Else
          Dim FormulaName As String
          FormulaName = ChartWinControl1.Chart.Areas(R("AreaID")).Packages(FormulaID)(0).ParentFormula.FullName

          Dim a3 As FormulaPackage
          a3 = ChartWinControl1.Chart.Areas(R("AreaID")).Packages(FormulaID)
          Dim counter As Integer = 0
          Dim SelectedData As FormulaData

          ' The parsed line value is converted to a FormulaData and given the package's first
          ' parent formula, and a clone of it is added to that package.
          SelectedData = Double.Parse(R("HLineValue"))
          SelectedData.ParentFormula = ChartWinControl1.Chart.Areas(R("AreaID")).Packages(FormulaID)(0).ParentFormula

          SelectedData.SameColor = True
          SelectedData.FormulaUpColor = Color.FromArgb(CStr(R("HLineColor")))
          SelectedData.FormulaDownColor = SelectedData.FormulaUpColor

          SelectedData.LineWidth = CInt(R("HLineWidth"))
          SelectedData.DashStyle = R("HLineDashStyle")

          ChartWinControl1.Chart.Areas(R("AreaID")).Packages(FormulaID).Add(SelectedData.Clone)

          ' FormulaDataArray is rebuilt from all packages in order, so it matches them after the
          ' Add.
          ChartWinControl1.Chart.Areas(R("AreaID")).FormulaDataArray.Clear()

          For Each a2 As FormulaPackage In ChartWinControl1.Chart.Areas(R("AreaID")).Packages
            ChartWinControl1.Chart.Areas(R("AreaID")).FormulaDataArray.AddRange(a2)
          Next

          ' counter stays 0, so the fill is computed against the package's first series. FILLRGN
          ' covers the points above or below the line value and is drawn in the line color at
          ' alpha 40.
          If CBool(R("HLineFill")) Then

            SelectedData = ChartWinControl1.Chart.Areas(R("AreaID")).Packages(FormulaID)(counter)
            If CStr(R("HLineRgn")) = "Above" Then
              SelectedData = (SelectedData.ParentFormula).FILLRGN(SelectedData > Double.Parse(R("HLineValue")), SelectedData, Double.Parse(R("HLineValue")))
            Else
              SelectedData = (SelectedData.ParentFormula).FILLRGN(SelectedData < Double.Parse(R("HLineValue")), SelectedData, Double.Parse(R("HLineValue")))
            End If

            SelectedData.ParentFormula = ChartWinControl1.Chart.Areas(R("AreaID")).Packages(FormulaID)(0).ParentFormula

            Dim br As New SolidBrush(Color.FromArgb(CStr(R("HLineColor"))))
            br.Color = Color.FromArgb(40, br.Color)

            SelectedData.AreaBrush = br

            ChartWinControl1.Chart.Areas(R("AreaID")).Packages(FormulaID).Add(SelectedData.Clone)

            ChartWinControl1.Chart.Areas(R("AreaID")).FormulaDataArray.Clear()
            For Each a2 As FormulaPackage In ChartWinControl1.Chart.Areas(R("AreaID")).Packages
              ChartWinControl1.Chart.Areas(R("AreaID")).FormulaDataArray.AddRange(a2)
            Next
          End If

        End If

      Next

      ' Fill series of any formula whose full name contains AREABB or AREAENV, in any letter case,
      ' get the package's first up color at alpha 40.
      For Each a As FormulaArea In ChartWinControl1.Chart.Areas

        For Each p As FormulaPackage In a.Packages
          For Each d As FormulaData In p
            If Not (d.ParentFormula.FullName.ToUpper.IndexOf("AREABB") = -1 And d.ParentFormula.FullName.ToUpper.IndexOf("AREAENV") = -1) Then
              If d.RenderType = FormulaRenderType.FillArea Then
                Dim br As New SolidBrush(p(0).FormulaUpColor)
                br.Color = Color.FromArgb(40, br.Color)

                d.AreaBrush = br
              End If
            End If
          Next
        Next

      Next

    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    Finally
      ' The minimum future bar count is 26 when DefaultFormulas contains IchimokuKinkoHyo and 4
      ' otherwise. Future data is reloaded only when the count switches between these two values.
      If m_MinimumFutureBarsNum = 4 AndAlso ChartWinControl1.DefaultFormulas.Contains("IchimokuKinkoHyo") Then
        m_MinimumFutureBarsNum = 26
        LoadFuturData(True, Nothing)
      ElseIf m_MinimumFutureBarsNum = 26 AndAlso Not ChartWinControl1.DefaultFormulas.Contains("IchimokuKinkoHyo") Then
        m_MinimumFutureBarsNum = 4
        LoadFuturData(True, Nothing)
      End If
    End Try

  End Sub

  Private Sub ChartWinControl1_AfterBindData(ByVal sender As System.Object, ByVal e As RalreVel.TickerForm.BindDataEventArgs) Handles ChartWinControl1.AfterBindData
    Try
      ' Each data bind reapplies the stored area percentage from m_AreaPercent.
      ChartWinControl1.AreaPercent = m_AreaPercent
    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try
  End Sub

  ''' <summary>
  ''' A double click first schedules any open custom tooltip form to hide. Clicking empty space,
  ''' with no drawing object under the cursor and none selected, resets the zoom; anything else
  ''' opens the properties form.
  ''' </summary>
  Private Sub ChartWinControl1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChartWinControl1.MouseDoubleClick
    Try

      If CustomToolTip.GlobalForm IsNot Nothing Then
        If Not CustomToolTip.GlobalForm.IsDisposed Then
          m_Syncronizer.ScheduleToHide(CustomToolTip.GlobalForm)
        End If
      End If

      Dim hitinfo As FormulaHitInfo = ChartWinControl1.Chart.GetHitInfo(e.X, e.Y)

      If hitinfo.Data Is Nothing AndAlso Object_Manager.GetObjectAt(e.X, e.Y) Is Nothing AndAlso Object_Manager.SelectedObject Is Nothing Then
        Chart_ZoomReset()
      Else
        ShowPropertiesForm()
      End If

    Catch ex As Exception
      cls_Globals.ErrorLog(ex)
    End Try
  End Sub

End Class
