' Keeps drawing settings for chart indicator series in one DataTable inside a DataSet, and turns
' the whole set into a one-line XML string for saving and restoring. Each row is identified by
' area, formula and series index. SetIndicatorProperties inserts or updates a row. RemoveArea and
' RemoveFormula delete rows and renumber the IDs above them so the numbering has no gaps.
' SetSeriesIsDeleted only flags a row, and later calls treat flagged rows differently. Each edit
' ends with AcceptChanges, and most methods log exceptions through ErrorLog instead of rethrowing
' them.
Imports System.Xml
Imports RalreVel
Imports System.Data

Public Class cls_Indecator

    ''' <summary>
    ''' The DataSet name and the table name become the root and row element names in the XML that
    ''' ToStringIndicators writes and ParseIndicators reads back, so renaming either one breaks
    ''' strings saved earlier.
    ''' </summary>
    Private dsIndicators As New DataSet("Indicators")
    Private dtIndicator As New DataTable("Indicator")

    Public Sub New()
        Try
            'Init columns
            InitIndicatorTable()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once from the constructor. The table must be in dsIndicators before any XML is produced
    ''' or read, because GetXml and ReadXml work on the DataSet.
    ''' </summary>
    Private Sub InitIndicatorTable()
        Try
            'Adding table
            dsIndicators.Tables.Add(dtIndicator)
            'Init columns
            Dim dcmAreaID As New DataColumn("AreaID", GetType(Integer))
            Dim dcmFormulaID As New DataColumn("FormulaID", GetType(Integer))
            Dim dcmSeriesIndex As New DataColumn("SeriesIndex", GetType(Integer))
            Dim dcmIsDeleted As New DataColumn("IsDeleted", GetType(Boolean))
            Dim dcmLineColor As New DataColumn("LineColor", GetType(String))
            Dim dcmIsLineSameColor As New DataColumn("IsLineSameColor", GetType(Boolean))

            Dim dcmLineUpColor As New DataColumn("LineUpColor", GetType(String))
            Dim dcmLineDownColor As New DataColumn("LineDownColor", GetType(String))
            Dim dcmLineWidth As New DataColumn("LineWidth", GetType(Integer))
            Dim dcmLineDashStyle As New DataColumn("LineDashStyle", GetType(Integer))
            Dim dcmLineRenderType As New DataColumn("LineRenderType", GetType(Integer))
            Dim dcmLineDot As New DataColumn("LineDot", GetType(Integer))
            Dim dcmHLineValue As New DataColumn("HLineValue", GetType(Double))
            Dim dcmHLineFill As New DataColumn("HLineFill", GetType(Boolean))
            Dim dcmHLineRgn As New DataColumn("HLineRgn", GetType(String))
            Dim dcmHLineColor As New DataColumn("HLineColor", GetType(String))
            Dim dcmHLineWidth As New DataColumn("HLineWidth", GetType(Integer))
            Dim dcmHLineDashStyle As New DataColumn("HLineDashStyle", GetType(Integer))

            ' These names and types are the schema that ReadXml fills. AreaID, FormulaID and
            ' SeriesIndex together identify a row in the queries below. IsDeleted marks rows set
            ' aside by SetSeriesIsDeleted.
            dtIndicator.Columns.AddRange(New DataColumn() {dcmAreaID, dcmFormulaID, dcmSeriesIndex, dcmIsDeleted, dcmLineColor, dcmIsLineSameColor, dcmLineUpColor, dcmLineDownColor, dcmLineWidth, dcmLineDashStyle, dcmLineRenderType, dcmLineDot, dcmHLineValue, dcmHLineFill, dcmHLineRgn, dcmHLineColor, dcmHLineWidth, dcmHLineDashStyle})

            dsIndicators.AcceptChanges()
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Reading serializes the whole table to a single-line XML string, and assigning such a string
    ''' parses it back into the table.
    ''' </summary>
    Public Property Indicators() As String
        Get
            Return ToStringIndicators()
        End Get
        Set(ByVal value As String)
            ParseIndicators(value)
        End Set
    End Property

    Public Function ToStringIndicators() As String
        Try
            ' Removing the CR-LF pairs puts the XML on one line. On any exception an empty string
            ' is returned instead.
            Return Replace(dsIndicators.GetXml(), ControlChars.CrLf, "", , , CompareMethod.Binary)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return ""
    End Function
    Public Sub ParseIndicators(ByVal strIndicators As String)
        Try
            Dim strIndicatorsReader As New System.IO.StringReader(strIndicators)
            Dim indicatroXMLReader As XmlReader = XmlReader.Create(strIndicatorsReader)
            ' Existing rows are cleared before reading, so the result holds only the rows in the
            ' string. If ReadXml throws, the table is left cleared or partly filled and the error
            ' is only logged.
            dsIndicators.Clear()
            dsIndicators.ReadXml(indicatroXMLReader)

            dsIndicators.AcceptChanges()
            indicatroXMLReader.Close()


        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Public Property IndicatorsTable() As DataTable
        Get
            Return dtIndicator
        End Get
        Set(ByVal Value As DataTable)
            ' Swapping the table inside dsIndicators makes serialization through Indicators use
            ' the assigned table rather than the old one.
            dsIndicators.Tables.Remove(dtIndicator)
            dtIndicator = Value
            dsIndicators.Tables.Add(dtIndicator)
        End Set
    End Property
    ''' <summary>
    ''' The series index actually used is computed inside the method. The caller's seriesIndex is
    ''' only a starting point in one branch and is ignored in the other.
    ''' </summary>
    Public Sub SetIndicatorProperties(ByVal areaID As Integer, ByVal formulaID As Integer, ByVal seriesIndex As Integer, ByVal isLineSameColor As Boolean, ByVal lineUpColor As String, ByVal lineDownColor As String, ByVal lineWidth As Integer, ByVal lineDashStyle As Integer, ByVal lineRenderType As Integer, ByVal lineDot As Integer, ByVal hLineValue As Double, ByVal hLineFill As Boolean, ByVal hLineRgn As String, ByVal hLineColor As String, ByVal hLineWidth As Integer, ByVal hLineDashStyle As Integer)
        ' A call with area, formula and series all zero stores nothing.
        If areaID = 0 And formulaID = 0 And seriesIndex = 0 Then Exit Sub
        Try
            Dim dr() As DataRow
            ' When hLineValue formats as -999999 in the invariant culture, the method recurses
            ' upward to the first series index with no row. It first jumps past flagged rows, then
            ' steps by one past any existing row. Example: rows at index 0 (flagged) and 1, called
            ' with 0. One flagged row moves the search to 1, a row there moves it to 2, and
            ' nothing at 2 falls through to insert at 2.
            If hLineValue.ToString(System.Globalization.CultureInfo.InvariantCulture) = "-999999" Then
                Dim i As Integer = 0
                dr = dtIndicator.Select("AreaID=" & areaID & " AND FormulaID = " & formulaID & "  AND SeriesIndex = " & seriesIndex & " AND IsDeleted = true")
                i = dr.Length
                seriesIndex += i
                If i > 0 Then
                    SetIndicatorProperties(areaID, formulaID, seriesIndex, isLineSameColor, lineUpColor, lineDownColor, lineWidth, lineDashStyle, lineRenderType, lineDot, hLineValue, hLineFill, hLineRgn, hLineColor, hLineWidth, hLineDashStyle)
                    Exit Sub
                End If
                dr = dtIndicator.Select("AreaID=" & areaID & " AND FormulaID = " & formulaID & "  AND SeriesIndex = " & seriesIndex)
                If dr.Length > 0 AndAlso hLineValue.ToString(System.Globalization.CultureInfo.InvariantCulture) = "-999999" Then
                    seriesIndex += 1
                    SetIndicatorProperties(areaID, formulaID, seriesIndex, isLineSameColor, lineUpColor, lineDownColor, lineWidth, lineDashStyle, lineRenderType, lineDot, hLineValue, hLineFill, hLineRgn, hLineColor, hLineWidth, hLineDashStyle)
                    Exit Sub
                End If


            Else
                ' Any other hLineValue uses the count of rows already stored for this area and
                ' formula, flagged ones included. With rows at 0 and 1, the new series gets index
                ' 2.
                dr = dtIndicator.Select("AreaID=" & areaID & " AND FormulaID = " & formulaID)
                seriesIndex = dr.Length
            End If
            ' A row already at the computed index has its settings overwritten in place, keeping
            ' its key columns and IsDeleted. Otherwise a new row is added with IsDeleted set to
            ' False.
            dr = dtIndicator.Select("AreaID=" & areaID & " AND FormulaID = " & formulaID & "  AND SeriesIndex = " & seriesIndex)
            If dr.Length = 0 Then
                Dim newRow As DataRow
                newRow = dtIndicator.NewRow()
                newRow.Item("AreaID") = areaID
                newRow.Item("FormulaID") = formulaID
                newRow.Item("SeriesIndex") = seriesIndex
                newRow.Item("IsDeleted") = False
                newRow.Item("IsLineSameColor") = isLineSameColor
                newRow.Item("LineUpColor") = lineUpColor
                newRow.Item("LineDownColor") = lineDownColor
                newRow.Item("LineWidth") = lineWidth
                newRow.Item("LineDashStyle") = lineDashStyle
                newRow.Item("LineRenderType") = lineRenderType
                newRow.Item("LineDot") = lineDot
                newRow.Item("HLineValue") = hLineValue
                newRow.Item("HLineFill") = hLineFill
                newRow.Item("HLineRgn") = hLineRgn
                newRow.Item("HLineColor") = hLineColor
                newRow.Item("HLineWidth") = hLineWidth
                newRow.Item("HLineDashStyle") = hLineDashStyle

                dtIndicator.Rows.Add(newRow)
                dtIndicator.AcceptChanges()
            Else
                Dim DataRowNumber As Integer
                ' dr(0) comes from Select, so its position in Rows is looked up first. Only the
                ' first match is updated if several rows share the key.
                DataRowNumber = dtIndicator.Rows.IndexOf(dr(0))
                With dtIndicator
                    .Rows(DataRowNumber).Item("IsLineSameColor") = isLineSameColor
                    .Rows(DataRowNumber).Item("LineUpColor") = lineUpColor
                    .Rows(DataRowNumber).Item("LineDownColor") = lineDownColor
                    .Rows(DataRowNumber).Item("LineWidth") = lineWidth
                    .Rows(DataRowNumber).Item("LineDashStyle") = lineDashStyle
                    .Rows(DataRowNumber).Item("LineRenderType") = lineRenderType
                    .Rows(DataRowNumber).Item("LineDot") = lineDot
                    .Rows(DataRowNumber).Item("HLineValue") = hLineValue
                    .Rows(DataRowNumber).Item("HLineFill") = hLineFill
                    .Rows(DataRowNumber).Item("HLineRgn") = hLineRgn
                    .Rows(DataRowNumber).Item("HLineColor") = hLineColor
                    .Rows(DataRowNumber).Item("HLineWidth") = hLineWidth
                    .Rows(DataRowNumber).Item("HLineDashStyle") = hLineDashStyle
                End With


                dtIndicator.AcceptChanges()

            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Public Function GetIndicatorsProperties() As DataRow()
        Try
            ' Returns every row whose AreaID is zero or more, ordered by SeriesIndex only, so rows
            ' of different areas and formulas are interleaved. On error an empty array is
            ' returned.
            Return dtIndicator.Select("AreaID >= " & 0, "SeriesIndex ASC")

        Catch ex As Exception
            ErrorLog(ex)
        End Try
        Return New DataRow() {}
    End Function

    Public Sub RemoveArea(ByVal areaID As Integer)
        Try
            Dim drSetIndex() As DataRow
            drSetIndex = dtIndicator.Select("AreaID=" & areaID)
            If drSetIndex.Length = 0 Then
                Exit Sub
            End If
            For Each dtr As DataRow In drSetIndex
                ' Rows.Remove deletes rows outright rather than marking them, so they no longer
                ' appear in the XML.
                dtIndicator.Rows.Remove(dtr)

            Next
            ' Area IDs above the removed one are lowered by one to keep the numbering gap-free.
            ' Removing area 1 from areas 0, 1 and 2 turns area 2 into area 1.
            drSetIndex = dtIndicator.Select("AreaID > " & areaID, "AreaID ASC")

            For Each dtr As DataRow In drSetIndex
                dtr("AreaID") -= 1
            Next
            dtIndicator.AcceptChanges()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Public Sub RemoveFormula(ByVal areaID As Integer, ByVal formulaID As Integer)
        Try
            Dim drSetIndex() As DataRow
            drSetIndex = dtIndicator.Select("AreaID=" & areaID & " AND FormulaID=" & formulaID)
            If drSetIndex.Length = 0 Then
                Exit Sub
            End If
            For Each dtr As DataRow In drSetIndex
                dtIndicator.Rows.Remove(dtr)
            Next
            ' Same renumbering as RemoveArea, limited to formulas of the same area. Removing
            ' formula 0 from formulas 0, 1 and 2 leaves formulas 0 and 1.
            drSetIndex = dtIndicator.Select("AreaID = " & areaID & " AND FormulaID > " & formulaID, " FormulaID ASC")
            For Each dtr As DataRow In drSetIndex
                dtr("FormulaID") -= 1
            Next
            dtIndicator.AcceptChanges()
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub

    Public Sub ClearFormula(ByVal areaID As Integer, ByVal formulaID As Integer)
        Try
            Dim drSetIndex() As DataRow
            ' Only rows not flagged by SetSeriesIsDeleted are removed, and no IDs are renumbered,
            ' so flagged rows keep their series indexes.
            drSetIndex = dtIndicator.Select("AreaID=" & areaID & " AND FormulaID=" & formulaID & " AND IsDeleted = false")
            If drSetIndex.Length = 0 Then
                Exit Sub
            End If

            For Each dtr As DataRow In drSetIndex

                dtIndicator.Rows.Remove(dtr)


            Next

            dtIndicator.AcceptChanges()


        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
    Public Sub RemoveHLine(ByVal areaID As Integer, ByVal formulaID As Integer, ByVal seriesIndex As Integer)
        Dim decementValue As Integer
        Try
            Dim drSetIndex() As DataRow
            ' seriesIndex is a position in this list of non-flagged rows sorted by SeriesIndex,
            ' not a SeriesIndex value.
            drSetIndex = dtIndicator.Select("AreaID=" & areaID & " AND FormulaID = " & formulaID & " AND IsDeleted=false", " SeriesIndex ASC")
            If drSetIndex.Length = 0 Then
                Exit Sub
            End If
            ' Rows after the removed one shift down by one, or by two when the removed row has
            ' HLineFill set. Example without fill: non-flagged indexes 0, 1, 2, 3; removing
            ' position 1 leaves 0, 2, 3, and the loop turns them into 0, 1, 2.
            decementValue = 1
            If CType(drSetIndex(seriesIndex).Item("HLineFill"), Boolean) Then
                decementValue = 2
            End If
            dtIndicator.Rows.Remove(drSetIndex(seriesIndex))
            ' Selecting again after the removal puts the row that followed the removed one at
            ' position seriesIndex, where the loop starts.
            drSetIndex = dtIndicator.Select("AreaID=" & areaID & " AND FormulaID = " & formulaID & " AND IsDeleted=false", " SeriesIndex ASC")

            Dim i As Integer = 0
            For i = seriesIndex To drSetIndex.Length - 1
                drSetIndex(i)("SeriesIndex") -= decementValue
            Next
            dtIndicator.AcceptChanges()
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
    Public Sub SetSeriesIsDeleted(ByVal areaID As Integer, ByVal formulaID As Integer, ByVal seriesIndex As Integer)
        ' Same all-zero guard as SetIndicatorProperties.
        If areaID = 0 And formulaID = 0 And seriesIndex = 0 Then Exit Sub
        Try
            Dim drSetIndex() As DataRow
            ' The row is picked by its position among the non-flagged rows of the area and
            ' formula, in the order Select returns them. A position past the end changes nothing.
            ' Once flagged, the row is skipped by ClearFormula and RemoveHLine but still counted
            ' when SetIndicatorProperties picks a new index.
            drSetIndex = dtIndicator.Select("AreaID=" & areaID & " AND FormulaID = " & formulaID & " AND IsDeleted = false")
            If drSetIndex.Length > seriesIndex Then
                drSetIndex(seriesIndex)("IsDeleted") = True
                dtIndicator.AcceptChanges()

            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
End Class
