' Adds, edits and records technical indicators on the chart's formula areas, turns a volume
' overlay on the main area on or off, and starts the placing of technical drawings. Each add path
' first shortens the indicator name through EngineFormulaName. It then adds the formula to a new
' or existing area, calls BindData, and reads the resulting package to style its series and append
' horizontal lines and fill regions. SaveIndicator then copies the result into m_ChartFormulas and
' m_IndicatorManager, which are keyed by area index and formula index, so they must stay in step
' with the chart's Areas, Formulas and Packages lists. Most paths finish by refreshing the chart
' and raising an event.
Imports RalreVel

Partial Public Class TickerChartChartControl
    Inherits System.Windows.Forms.UserControl

#Region "Indicators"

    ''' <summary>
    ''' Adds an indicators on a new area or on a selected Area.
    ''' </summary>
    ''' <param name="indicatorName">Name of the indicator to be added.</param>
    Public Sub AddIndicator(ByVal indicatorName As String)
        Try
            indicatorName = EngineFormulaName(indicatorName)
            ' The dialog opens in "new" mode. Area is preset to -2, which matches neither of the
            ' values read after the dialog closes: -1 means the user chose a new area, and any
            ' other value is the index of an existing area.
            Dim myFrm = New frm_IndicatorProperties(Me, "new")
            myFrm.IndicatorName = indicatorName
            myFrm.Area = -2
            ' Filled band variants are recognised by the prefix that EngineFormulaName left on the
            ' name, and the dialog's fill checkbox starts out ticked for them.
            If indicatorName.Contains("AreaBB") OrElse indicatorName.Contains("AreaENV") Then
                myFrm.BB_ENV_Filled = True
            End If
            If myFrm.ShowDialog(Me) = DialogResult.OK Then
                ' The formula name is rebuilt from the text before the first "(" plus the dialog's
                ' parameter string, so any parameters passed in are dropped.
                indicatorName = indicatorName.Split("(")(0)

                Dim params = myFrm.FormulaParams

                indicatorName &= "(" & params & ")"

                ' Prefixes are first reduced to plain BB/ENV, and the Area prefix is added back
                ' only if the user left fill on. For example, "AreaBB(20,2)" with fill turned off
                ' becomes "BB(20,2)".
                indicatorName = indicatorName.Replace("FML.", "")
                indicatorName = indicatorName.Replace("AreaBB", "BB")
                indicatorName = indicatorName.Replace("AreaENV", "ENV")

                If myFrm.BB_ENV_Filled Then
                    indicatorName = indicatorName.Replace("BB", "AreaBB")
                    indicatorName = indicatorName.Replace("ENV", "AreaENV")
                End If
                If myFrm.Area = -1 Then 'new area
                    ' Inserting at Areas.Count appends the new area at the end, so dataIndex is
                    ' also the new area's index once it exists.
                    Dim dataIndex As Integer = ChartWinControl1.Chart.Areas.Count
                    ChartWinControl1.Chart.InsertArea(dataIndex, indicatorName, 1)
                    ChartWinControl1.BindData()

                    ' Dialog series are matched to chart series by position: the dialog's series i
                    ' styles the area's FormulaDataArray entry i.
                    For index As Integer = 0 To myFrm.FormulaSeries.Count - 1
                        UpdateFormulaDataProperties(ChartWinControl1.Chart.Areas(dataIndex).FormulaDataArray(index), myFrm.FormulaSeries(index))
                    Next
                    AddFormulaData_HLines_FillRGN(dataIndex, -1, myFrm.GetHLines)
                    SaveIndicator("Area", dataIndex)
                Else ' existing area
                    ChartWinControl1.Chart.Areas(myFrm.Area).Formulas.Add(indicatorName)
                    ChartWinControl1.BindData()
                    ' After BindData, the package for the formula just added is taken to be the
                    ' last package in that area, and its series are styled by position.
                    Dim dataIndex As Integer = ChartWinControl1.Chart.Areas(myFrm.Area).Packages.Count - 1

                    For index As Integer = 0 To myFrm.FormulaSeries.Count - 1
                        UpdateFormulaDataProperties(ChartWinControl1.Chart.Areas(myFrm.Area).Packages(dataIndex)(index), myFrm.FormulaSeries(index))
                    Next
                    AddFormulaData_HLines_FillRGN(myFrm.Area, dataIndex, myFrm.GetHLines)
                    ' The record is keyed by the chosen area and the new package's index, which
                    ' keeps the stored indicator aligned with the chart's package order.
                    SaveIndicator("Formula", myFrm.Area, dataIndex)
                End If
                ClearMaxMinState()
                ChartWinControl1.NeedRefresh()
                ChartWinControl1.NeedRedraw()

                ' The third event argument is True only for names starting with "MA(" or "EMA(",
                ' ignoring case. For example, "EMA(50)" gives True and "RSI(14)" gives False.
                RaiseEvent IndicatorAdded(Me, indicatorName, indicatorName.StartsWith("MA(", StringComparison.OrdinalIgnoreCase) OrElse _
                 indicatorName.StartsWith("EMA(", StringComparison.OrdinalIgnoreCase))
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds Indicators to the selected area which is the main area.
    ''' </summary>
    ''' <param name="indicatorName">formula name to be added</param>
    ''' <remarks>formula name must be complete with parameters</remarks>
    Public Sub AddIndicatorOnMainArea(ByVal indicatorName As String)
        Try
            ' No dialog is shown here, so the caller must pass the full name with its parameters.
            indicatorName = EngineFormulaName(indicatorName)
            ChartWinControl1.Chart.MainArea.Formulas.Add(indicatorName)
            ChartWinControl1.BindData()

            ' The newly bound formula's package is assumed to be the last one in the main area.
            Dim dataIndex As Integer = ChartWinControl1.Chart.MainArea.Packages.Count - 1

            Dim formulaPackage As FormulaPackage = ChartWinControl1.Chart.MainArea.Packages(dataIndex)
            ' A package with a single series gets one random colour, used for both its up and down
            ' colours. Packages with two or more series keep their own up colours, and each down
            ' colour is set to match the up colour.
            If formulaPackage.Count < 2 Then
                For Each myFormulaData As FormulaData In formulaPackage
                    Dim color As Color = RandomColor()
                    myFormulaData.FormulaUpColor = color
                    myFormulaData.FormulaDownColor = color
                Next
            Else
                For Each formulaData As FormulaData In formulaPackage
                    formulaData.FormulaDownColor = formulaData.FormulaUpColor
                Next
            End If

            ' Main-area formulas are always recorded under area 0.
            SaveIndicator("Formula", 0, dataIndex)

            ClearMaxMinState()
            ChartWinControl1.NeedRefresh()

            RaiseEvent IndicatorAdded(Me, indicatorName, indicatorName.StartsWith("MA(", StringComparison.OrdinalIgnoreCase) OrElse _
             indicatorName.StartsWith("EMA(", StringComparison.OrdinalIgnoreCase))
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a new area holding the given formula, gives each of its series one colour, adds any
    ''' default horizontal lines for that indicator, and records the result.
    ''' </summary>
    Public Sub AddIndicatorOnNewArea(ByVal indicatorName As String)
        Try
            indicatorName = EngineFormulaName(indicatorName)
            Dim dataIndex As Integer = ChartWinControl1.Chart.Areas.Count
            ChartWinControl1.Chart.InsertArea(dataIndex, indicatorName, 1)
            ChartWinControl1.BindData()

            ' A new area has only one formula, so its series sit in package 0.
            For Each formulaData As FormulaData In ChartWinControl1.Chart.Areas(dataIndex).Packages(0)
                formulaData.FormulaDownColor = formulaData.FormulaUpColor
            Next

            ' Default horizontal lines are looked up by the full indicator name. When the lookup
            ' returns Nothing, no lines or fills are added.
            Dim arrListHlines As ArrayList = cls_IndicatorsHorizantelLines.GetHLinesStringed(indicatorName)
            If Not (arrListHlines Is Nothing) Then
                AddFormulaData_HLines_FillRGN(dataIndex, 0, arrListHlines)
            End If

            SaveIndicator("Area", dataIndex)

            ClearMaxMinState()
            ChartWinControl1.NeedRefresh()
            ChartWinControl1.NeedRedraw()
            RaiseEvent IndicatorAdded(Me, indicatorName, indicatorName.StartsWith("MA(", StringComparison.OrdinalIgnoreCase) OrElse _
               indicatorName.StartsWith("EMA(", StringComparison.OrdinalIgnoreCase))
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Edits an indicator by adding a replacement formula with the new settings, copying the
    ''' dialog's series styling onto it, and then removing the original formula from its old area.
    ''' </summary>
    Public Sub UpdateIndicator(ByVal areaID As Integer, ByVal formulaParams As String, ByVal formulaSeries As FormulaPackage)
        Try
            ' The name of the area's currently selected formula is the identity used later to find
            ' and remove the original formula.
            Dim indName As String = ChartWinControl1.Chart.Areas(areaID).SelectedFormula.FormulaName '    "IndicatorName" e.g: "MA(14,0,0)"
            Dim myFrm = New frm_IndicatorProperties(Me, "Edit")
            myFrm.IndicatorName = indName
            myFrm.Area = areaID
            myFrm.FormulaParams = formulaParams
            myFrm.FormulaSeries = formulaSeries

            ' After the dialog, myFrm.Area may differ from areaID, so tempAreaID holds the
            ' original area for the removal step at the end.
            If myFrm.ShowDialog(Me) = DialogResult.OK Then
                Dim newParams As String = "" '"MA(20,0,0)"
                Dim areaIndex As Integer = 0
                Dim tempAreaID As Integer
                Dim formulaName As String 'string that has only parameters "20,0,0" without formula name

                tempAreaID = areaID
                newParams = indName
                'Getting Parameters From The Chart Control Series
                newParams = newParams.Split("(")(0)

                formulaName = ""
                If Not (myFrm.FormulaParams Is Nothing) Then
                    formulaName = myFrm.FormulaParams.ToString()
                End If
                newParams = newParams & "(" & formulaName & ")"
                ' If the parameter string is empty, the empty brackets are removed. For example,
                ' "OVERLAYV" with no parameters gives "OVERLAYV()" and then "OVERLAYV".
                newParams = Replace(newParams, "()", "")
                newParams = newParams.Replace("FML.", "")
                newParams = newParams.Replace("AREABB", "BB")
                newParams = newParams.Replace("AREAENV", "ENV")
                If myFrm.BB_ENV_Filled Then
                    newParams = newParams.Replace("BB", "AREABB")
                    newParams = newParams.Replace("ENV", "AREAENV")
                End If

                ' Names containing "OVERLAYV" get a trailing "!". The next Replace collapses a
                ' doubled "!!" into one, so "OVERLAYV!" stays "OVERLAYV!" and does not become
                ' "OVERLAYV!!".
                If newParams.IndexOf("OVERLAYV") <> -1 Then
                    newParams &= "!"
                End If

                'New Replace Statement for new Call back functions
                newParams = newParams.Replace("!!", "!")

                'Adding Indicator With The New Parameters
                areaID = myFrm.Area

                ' In a new area the replacement formula is that area's only one, so its package
                ' index is 0. In an existing area it is the last formula.
                If (areaID = -1) Then ' NEW AREA
                    ChartWinControl1.Chart.AddArea(newParams)
                    ChartWinControl1.BindData()
                    areaID = ChartWinControl1.Chart.Areas.Count - 1
                    areaIndex = 0
                Else 'NEW INDICATOR
                    ChartWinControl1.Chart.Areas(areaID).Formulas.Add(newParams)
                    ChartWinControl1.BindData()

                    areaIndex = ChartWinControl1.Chart.Areas(areaID).Formulas.Count - 1
                End If

                'Generate Series From formula series In Myfrm
                For seriesCount As Integer = 0 To myFrm.FormulaSeries.Count - 1
                    'Update Color , values , Digits , lines in all series
                    UpdateFormulaDataProperties(ChartWinControl1.Chart.Areas(areaID).Packages(areaIndex)(seriesCount), myFrm.FormulaSeries(seriesCount))
                Next
                'Prevously Drawn Horizantel Lines Regenerated
                AddFormulaData_HLines_FillRGN(areaID, areaIndex, myFrm.GetHLines)
                ' The replacement is saved as a Formula record even when it created a new area,
                ' using package index 0 in that case.
                SaveIndicator("Formula", areaID, areaIndex)

                'Remove Last Indicator
                For inIndex As Integer = 0 To ChartWinControl1.Chart.Areas(tempAreaID).Formulas.Count - 1
                    ' The search stops at the first formula whose name matches. The replacement
                    ' was appended at the end, so when the name is unchanged the older entry
                    ' earlier in the list is the one that is found.
                    If ChartWinControl1.Chart.Areas(tempAreaID).Formulas(inIndex).FormulaName = indName Then
                        areaIndex = inIndex
                        Exit For
                    End If
                Next
                ' The original formula is made the selected one before RemoveFormula is called
                ' with its area and index.
                ChartWinControl1.Chart.Areas(tempAreaID).SelectedFormula = ChartWinControl1.Chart.Areas(tempAreaID).Formulas(areaIndex)
                Me.RemoveFormula(tempAreaID, areaIndex)

                ChartWinControl1.NeedRefresh()
                ChartWinControl1.NeedRedraw()

                RaiseEvent IndicatorUpdated(Me, indName)
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the chart's current series styling into m_ChartFormulas and m_IndicatorManager. Type
    ''' "Area" records every package in the area, and type "Formula" records the single package at
    ''' formulaID.
    ''' </summary>
    Private Sub SaveIndicator(ByVal type As String, Optional ByVal areaID As Integer = -1, _
     Optional ByVal formulaID As Integer = -1, Optional ByVal seriesID As Integer = -1)
        Try
            Dim tempID As Integer = 0
            Dim formulaDataCount As Integer = 0

            If (type = "Area") Then
                ' An area is registered in m_ChartFormulas under its first formula's CreateName at
                ' formula index 0. The styling of every one of its packages is then stored in
                ' m_IndicatorManager.
                m_ChartFormulas.AddIndicator(ChartWinControl1.Chart.Areas(areaID).Formulas.Item(0).CreateName, areaID, 0)
                Dim formulaPackage As FormulaPackage
                For Each formulaPackage In ChartWinControl1.Chart.Areas(areaID).Packages
                    m_IndicatorManager.ClearFormula(areaID, formulaDataCount)
                    Dim formulaData As FormulaData
                    For Each formulaData In formulaPackage
                        Dim seriesProperties As SeriesProperties
                        seriesProperties = GetSeriesProperties(formulaPackage, formulaData)
                        ' Fill-region series are not stored, but tempID still advances past them,
                        ' so each stored series ID equals its position in the package.
                        If formulaData.RenderType <> FormulaRenderType.FillRGN Then
                            m_IndicatorManager.SetIndicatorProperties(areaID, formulaDataCount, tempID, seriesProperties.isLineSameColor, seriesProperties.lineUpColor, seriesProperties.lineDownColor, seriesProperties.lineWidth, seriesProperties.lineDashStyle, seriesProperties.lineRenderType, seriesProperties.lineDot, seriesProperties.hLineValue, seriesProperties.hLineFill, seriesProperties.hLineRgn, seriesProperties.hLineColor, seriesProperties.hLineWidth, seriesProperties.hLineDashStyle)
                        End If
                        tempID += 1
                    Next
                    ' The series counter restarts at zero for each package, while formulaDataCount
                    ' tracks the package index.
                    tempID = 0
                    formulaDataCount += 1
                Next
            ElseIf (type = "Formula") Then
                m_ChartFormulas.AddIndicator(ChartWinControl1.Chart.Areas(areaID).Formulas.Item(formulaID).CreateName, areaID, formulaID)
                ' The formula's old stored styling is cleared first, so series that were removed
                ' do not leave stale entries behind.
                m_IndicatorManager.ClearFormula(areaID, formulaID)
                Dim formulaPacakge As FormulaPackage
                formulaPacakge = ChartWinControl1.Chart.Areas(areaID).Packages(formulaID)
                Dim formulaData As FormulaData
                For Each formulaData In formulaPacakge
                    Dim seriesProperties As SeriesProperties
                    seriesProperties = GetSeriesProperties(formulaPacakge, formulaData)
                    If formulaData.RenderType <> FormulaRenderType.FillRGN Then
                        m_IndicatorManager.SetIndicatorProperties(areaID, formulaID, tempID, seriesProperties.isLineSameColor, seriesProperties.lineUpColor, seriesProperties.lineDownColor, seriesProperties.lineWidth, seriesProperties.lineDashStyle, seriesProperties.lineRenderType, seriesProperties.lineDot, seriesProperties.hLineValue, seriesProperties.hLineFill, seriesProperties.hLineRgn, seriesProperties.hLineColor, seriesProperties.hLineWidth, seriesProperties.hLineDashStyle)
                    End If
                    tempID += 1
                Next
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each ArrayList entry has the form "level|fill|side|colour": a numeric level, a Boolean fill
    ''' flag, "Above" or another word for below, and a packed ARGB integer. Entries that do not
    ''' split into exactly four parts are skipped.
    ''' </summary>
    Private Sub AddFormulaData_HLines_FillRGN(ByVal areaId As Integer, ByVal packageIndex As Integer, ByRef arrListHlines As ArrayList)
        Try
            ' Area 0 is the main area, and it never receives horizontal lines or fills from here.
            If areaId = 0 Then
                Exit Sub
            End If
            For Each strhLine As String In arrListHlines
                Dim strArHorLine As String() = strhLine.Split("|")
                If strArHorLine.Length = 4 Then
                    ' A packageIndex of -1 means the area's last package. It is resolved once and
                    ' then kept for the remaining entries.
                    If packageIndex = -1 Then
                        packageIndex = ChartWinControl1.Chart.Areas(areaId).Packages.Count - 1
                    End If

                    Dim hlinedataOld As FormulaData
                    'Adding New Horizantel Line
                    hlinedataOld = Double.Parse(strArHorLine(0))
                    hlinedataOld.ParentFormula = ChartWinControl1.Chart.Areas(areaId).Packages(packageIndex)(0).ParentFormula
                    hlinedataOld.SameColor = True
                    hlinedataOld.FormulaUpColor = System.Drawing.Color.FromArgb(CInt(strArHorLine(3)))
                    hlinedataOld.FormulaDownColor = hlinedataOld.FormulaUpColor
                    hlinedataOld.LineWidth = 1
                    hlinedataOld.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                    ' Separate clones go into the package and into the area's FormulaDataArray, so
                    ' the two lists hold different objects.
                    ChartWinControl1.Chart.Areas(areaId).Packages(packageIndex).Add(DirectCast(hlinedataOld.Clone(), FormulaData))
                    ChartWinControl1.Chart.Areas(areaId).FormulaDataArray.Add(DirectCast(hlinedataOld.Clone(), FormulaData))
                    'Adding New Fill Region
                    If CBool(strArHorLine(1)) Then
                        Dim scolor As SolidBrush
                        ' The fill is built against the package's first series, shading where that
                        ' series is above or below the level depending on the "Above" field.
                        hlinedataOld = ChartWinControl1.Chart.Areas(areaId).Packages(packageIndex)(0)
                        If strArHorLine(2) = "Above" Then
                            hlinedataOld = hlinedataOld.ParentFormula.FILLRGN(hlinedataOld > Double.Parse(strArHorLine(0)), hlinedataOld, Double.Parse(strArHorLine(0)))
                        Else
                            hlinedataOld = hlinedataOld.ParentFormula.FILLRGN(hlinedataOld < Double.Parse(strArHorLine(0)), hlinedataOld, Double.Parse(strArHorLine(0)))
                        End If
                        hlinedataOld.ParentFormula = ChartWinControl1.Chart.Areas(areaId).Packages(packageIndex)(0).ParentFormula
                        scolor = New SolidBrush(System.Drawing.Color.FromArgb(CInt(strArHorLine(3))))
                        ' The fill reuses the line's colour with its alpha set to 50, so the
                        ' shading is translucent.
                        scolor.Color = System.Drawing.Color.FromArgb(50, scolor.Color)
                        hlinedataOld.AreaBrush = scolor
                        ChartWinControl1.Chart.Areas(areaId).FormulaDataArray.Add(DirectCast(hlinedataOld.Clone(), FormulaData))
                        ChartWinControl1.Chart.Areas(areaId).Packages(packageIndex).Add(DirectCast(hlinedataOld.Clone(), FormulaData))
                    End If
                End If
            Next
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

#End Region

#Region "OverlayVolume"

    Public Property ShowOverlayVolume() As Boolean
        Get
            ' The overlay counts as shown whenever the default formula list contains "OVERLAYV",
            ' ignoring case.
            Return m_ChartFormulas.DefaultFormulas.ToUpper.IndexOf("OVERLAYV") <> -1
        End Get

        Set(ByVal showVolumeOverlay As Boolean)
            UpdateChartOverlayVolume(showVolumeOverlay)
        End Set
    End Property

    ''' <summary>
    ''' Adds or removes the "OverlayV!" formula on the main area. Index positions in
    ''' m_ChartFormulas' main-area list are treated as chart formula indexes.
    ''' </summary>
    Private Sub UpdateChartOverlayVolume(ByVal showVolumeOverlay As Boolean)
        Try
            Dim indexOfVolumeOverlay As Integer = -1
            Dim allIndeicators As String() = m_ChartFormulas.GetAllFormulas(0)
            Dim c As Integer


            ' If the overlay appears more than once, the last match is the one used.
            For c = 0 To allIndeicators.Length - 1
                If (allIndeicators(c).ToUpper() = "OVERLAYV!") Then
                    indexOfVolumeOverlay = c
                End If
            Next

            ' Adding is skipped when an overlay is already present, and removing is skipped when
            ' none is present, so setting the same value twice changes nothing.
            If showVolumeOverlay AndAlso indexOfVolumeOverlay = -1 Then
                ChartWinControl1.Chart.MainArea.Formulas.Add("OverlayV!")
                ' The overlay is registered at the end of the stored list, which matches its
                ' position as the last formula in the chart's main area.
                m_ChartFormulas.AddIndicator("OverlayV!", 0, allIndeicators.Length)
                ChartWinControl1.BindData()
                SaveIndicator("Formula", 0, ChartWinControl1.Chart.MainArea.Formulas.Count - 1)
                ChartWinControl1.NeedRefresh()
            ElseIf Not showVolumeOverlay AndAlso indexOfVolumeOverlay <> -1 Then
                ' The package, the formula and both stored records are removed at the same index
                ' so the lists stay aligned. SelectedData is cleared because it could still refer
                ' to the removed series.
                ChartWinControl1.Chart.MainArea.Packages.RemoveAt(indexOfVolumeOverlay)
                ChartWinControl1.Chart.MainArea.Formulas.RemoveAt(indexOfVolumeOverlay)
                ChartWinControl1.Chart.MainArea.SelectedData = Nothing
                m_IndicatorManager.RemoveFormula(0, indexOfVolumeOverlay)
                m_ChartFormulas.RemoveIndicator(0, indexOfVolumeOverlay)
                ChartWinControl1.NeedRefresh()
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub


#End Region

#Region "I've Added iT"
    ''' <summary>
    ''' The program names indicators in full ("SimpleMovingAverage(Period:=20)"); the chart and this
    ''' control's own lists name them short ("MA(Period:=20)"). Other names pass unchanged.
    ''' </summary>
    Private Shared Function EngineFormulaName(ByVal indicatorName As String) As String
        ' Only the text before the first "(" is looked up, ignoring case, and the rest is appended
        ' unchanged. For example, "ExponentialMovingAverage(Period:=20)" becomes
        ' "EMA(Period:=20)". A name that is already short, such as "MA(14)", is not a key and is
        ' returned as it is.
        Dim fullName As String = indicatorName.Split("("c)(0)
        Dim shortNames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {{"SimpleMovingAverage", "MA"}, {"ExponentialMovingAverage", "EMA"},
            {"BollingerBands", "BB"}, {"Envelope", "ENV"}, {"ParabolicSar", "SAR"}, {"RelativeStrengthIndex", "RSI"}, {"MoneyFlowIndex", "MFI"}, {"Volume", "VOL"}}
        Return If(shortNames.ContainsKey(fullName), shortNames(fullName) & indicatorName.Substring(fullName.Length), indicatorName)
    End Function

    Private Function RandomColor() As Color
        Try
            ' Random.Next's upper bound is exclusive, so each channel falls between 0 and 254. The
            ' colour is fully opaque.
            Dim red As Integer = RandomClass.Next(0, 255)
            Dim green As Integer = RandomClass.Next(0, 255)
            Dim blue As Integer = RandomClass.Next(0, 255)
            Return Color.FromArgb(red, green, blue)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        ' Red is returned only when picking a random colour throws.
        Return Color.Red
    End Function

    ''' <summary>
    ''' When an IchimokuKinkoHyo series named SenkouSpanA or SenkouSpanB is restyled, this repaints
    ''' the matching cloud fill using that series' up colour at alpha 100.
    ''' </summary>
    Private Sub UpdateIchimockoFilling(ByVal myFormulaData As FormulaData, ByVal area As FormulaArea)
        If Not myFormulaData.ParentFormula Is Nothing AndAlso _
         myFormulaData.ParentFormula.Name.Equals("IchimokuKinkoHyo", StringComparison.OrdinalIgnoreCase) Then

            Try

                If Not myFormulaData.Name.Equals("SenkouSpanA", StringComparison.OrdinalIgnoreCase) AndAlso _
                 Not myFormulaData.Name.Equals("SenkouSpanB", StringComparison.OrdinalIgnoreCase) Then

                    Exit Sub
                End If
                Dim arrayFormulaData As FormulaPackage = area.FormulaDataArray
                Dim senkouA As FormulaData = Nothing
                Dim senkouB As FormulaData = Nothing

                Dim myColor As Color

                ' Fill-region entries are matched to the Ichimoku formula by object reference. The
                ' first match is treated as the SenkouSpanA fill and later matches as SenkouSpanB,
                ' so this relies on the order of FormulaDataArray.
                For Each formulaCheck As FormulaData In arrayFormulaData
                    If Object.ReferenceEquals(formulaCheck.ParentFormula, myFormulaData.ParentFormula) AndAlso _
                     formulaCheck.RenderType = FormulaRenderType.FillRGN Then
                        If senkouA Is Nothing Then
                            senkouA = formulaCheck
                        Else
                            senkouB = formulaCheck
                        End If
                    End If
                Next

                ' Both fills must be present, otherwise nothing is changed.
                If senkouA Is Nothing OrElse senkouB Is Nothing Then
                    Exit Sub
                End If
                If myFormulaData.Name.Equals("SenkouSpanA", StringComparison.OrdinalIgnoreCase) Then
                    myColor = myFormulaData.FormulaUpColor
                    senkouA.AreaBrush = New SolidBrush(Color.FromArgb(100, myColor.R, myColor.G, myColor.B))
                Else
                    myColor = myFormulaData.FormulaUpColor
                    senkouB.AreaBrush = New SolidBrush(Color.FromArgb(100, myColor.R, myColor.G, myColor.B))
                End If
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Counts formulas with a non-empty display name that does not start with "ma(" or "ema(". The
    ''' count starts at 1, so with MA(20), EMA(50) and RSI(14) on the chart the result is 2. The
    ''' result is 0 only when an exception occurs.
    ''' </summary>
    Public Function IndicatorsCount() As Integer
        Try
            Dim IndCounter As Integer = 1
            Dim area As RalreVel.FormulaArea
            Dim formulaBase As RalreVel.FormulaBase
            For Each area In ChartWinControl1.Chart.Areas
                For Each formulaBase In area.Formulas
                    If Not (formulaBase.DisplayName Is Nothing) AndAlso _
                    formulaBase.DisplayName <> "" AndAlso Not _
                    (formulaBase.DisplayName.ToLower.StartsWith("ma(") Or formulaBase.DisplayName.ToLower.StartsWith("ema(")) Then

                        IndCounter = IndCounter + 1
                    End If
                Next
            Next
            Return IndCounter
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' This is the reverse of IndicatorsCount: it counts only MA and EMA display names, also
    ''' starting from 1. For the same three formulas the result is 3.
    ''' </summary>
    Public Function MovingAveragesCount() As Integer
        Try
            Dim MACounter As Integer = 1
            Dim area As RalreVel.FormulaArea
            Dim formulaBase As RalreVel.FormulaBase
            For Each area In ChartWinControl1.Chart.Areas
                For Each formulaBase In area.Formulas
                    If Not (formulaBase.DisplayName Is Nothing) AndAlso _
                    formulaBase.DisplayName <> "" AndAlso _
                    (formulaBase.DisplayName.ToLower.StartsWith("ma(") Or formulaBase.DisplayName.ToLower.StartsWith("ema(")) Then

                        MACounter = MACounter + 1
                    End If
                Next
            Next
            Return MACounter
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return 0
    End Function
#End Region

#Region "Technical Drawing"

    ''' <summary>
    ''' The selected drawing is stored in Object_Manager, not in this control.
    ''' </summary>
    Public Property SelectedDrawing() As RalreVel.TickerDrawing.BaseObject
        Get
            Return Object_Manager.SelectedObject
        End Get
        Set(ByVal Value As RalreVel.TickerDrawing.BaseObject)
            Object_Manager.SelectedObject = Value
        End Set
    End Property

    ''' <summary>
    ''' Switches the chart into designing mode and gives Object_Manager the type and init method for
    ''' the next drawing. No drawing object is created in this method.
    ''' </summary>
    Public Sub AddTechnicalDrawing(ByVal obj As Type, ByVal initMethod As String)
        Try
            ChartWinControl1.Designing = True
            Me.Object_Manager.ObjectType = New RalreVel.TickerDrawing.ObjectInit("Technical Drawing", obj, initMethod)
            RaiseEvent TechnicalDrawingAdded(Me, obj, initMethod)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub Object_Manager_AfterCreateStart(ByVal sender As Object, _
     ByVal obj As RalreVel.TickerDrawing.BaseObject) _
      Handles Object_Manager.AfterCreateStart
        ' The manager's create-start notification is passed on to this control's subscribers with
        ' the same sender and object.
        RaiseEvent TickerChart_Object_Manager_AfterCreateStart(sender, obj)
    End Sub
#End Region

End Class
