' Saves a chart's visual settings and indicator list as an XML template, and applies them back to
' a TickerChartChartControl. The constructor builds an in-memory DataSet named "Templates" with
' two tables. "Template" holds one row with every chart property, and "Indicator" holds one row
' per indicator. SaveTemplate copies the control's properties and IndicatorsTable into those
' tables and writes them to disk, while LoadTemplate reads a file into the same tables and copies
' the values back onto the control. DefaultTemplate sets fixed values on the control without
' touching the DataSet. Colors are stored as the text of their ARGB integers, so Color.ToArgb on
' save and Color.FromArgb on load must stay paired, and each public method logs its own exceptions
' through cls_Globals.ErrorLog instead of raising them.
Imports System.IO
Imports System.Xml

Public Class cls_Template

    ''' <summary>
    ''' Both directions share this buffer. LoadTemplate clears and refills it, and SaveTemplate
    ''' replaces the contents of both tables before writing. It therefore keeps whatever was last
    ''' loaded or saved, and a later LoadTemplate whose file is missing applies that leftover
    ''' content instead.
    ''' </summary>
    Private dsTemplates As Data.DataSet

    ''' <summary>
    ''' Both tables must exist before LoadTemplate or SaveTemplate run, because those methods look
    ''' the tables up by name, and a missing table gives Nothing and then an exception on first use.
    ''' Each creator has its own handler, so a failure in one is logged and the other still runs.
    ''' </summary>
    Sub New()
        Try
            ' The DataSet name becomes the root element of the XML that SaveTemplate writes.
            dsTemplates = New Data.DataSet("Templates")
            CreateTemplateDataTable()
            CreateIndicatorDataTable()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies a template file to the chart in three stages. It refills dsTemplates from the file,
    ''' copies row 0 of "Template" onto the control's properties one at a time, and then rebuilds
    ''' the control's IndicatorsTable from the "Indicator" rows. A conversion failure, such as a
    ''' DBNull or non-numeric value in a column, jumps to the handler. The properties already
    ''' assigned stay changed, and the rest, including the indicators, keep their old values. The
    ''' method returns without effect when the control is Nothing.
    ''' </summary>
    Sub LoadTemplate(ByVal templatePath As String, ByRef lChartControl As TickerChartChartControl, ByRef lIndicatorsManager As cls_Indecator)
        Try
            ' The check must come first because every later step writes through the control.
            If lChartControl Is Nothing Then Exit Sub

            ' When the file does not exist, the DataSet is not cleared, so the last loaded or
            ' saved content is applied instead. If nothing has been loaded or saved yet, the row
            ' check below exits.
            If IO.File.Exists(templatePath) Then
                ' Clear removes rows from both tables but keeps their columns, so the file's data
                ' is read into the typed schema built in the constructor. Without this, rows from
                ' the file would be added after the ones already there.
                dsTemplates.Clear()
                Dim lReaderSettings As New XmlReaderSettings()
                ' Prohibit makes the reader throw on any document type declaration, and a Nothing
                ' resolver keeps the reader from fetching external resources. A rejected file
                ' reaches the error handler after the Clear above but before any chart property
                ' changes.
                lReaderSettings.DtdProcessing = DtdProcessing.Prohibit
                lReaderSettings.XmlResolver = Nothing
                ' Using disposes the reader and releases the file even when ReadXml throws.
                Using lReader As XmlReader = XmlReader.Create(templatePath, lReaderSettings)
                    dsTemplates.ReadXml(lReader)
                End Using
                ' Marks the rows just read as Unchanged, so they carry no pending-change state
                ' into later edits or saves.
                dsTemplates.AcceptChanges()
            End If
            ' A file without a Template row, or no file with nothing loaded before, leaves both
            ' the chart and its indicators untouched, because the exit comes before the indicator
            ' table is cleared.
            If dsTemplates.Tables("Template").Rows.Count < 1 Then Exit Sub
            ' Load chart properties
            Dim lTemplateRow As DataRow = Nothing
            ' Only the first row is read, which is the single row SaveTemplate writes.
            lTemplateRow = dsTemplates.Tables("Template").Rows(0)
            ' Item returns Object, and each value relies on implicit late-bound conversion into
            ' its property. A column type and the property it feeds must therefore stay
            ' convertible.
            lChartControl.DefaultFormulas = lTemplateRow.Item("DefaultFormulas")
            lChartControl.AreaPercent = lTemplateRow.Item("AreaPercent")
            Dim lChartProperties As cls_ChartControlProperties = lChartControl.ChartProperties
            ' Colors are stored as ARGB integer text, which is converted to Integer for FromArgb.
            ' For example, Color.White saves as "-1", and FromArgb(-1) rebuilds opaque white.
            ' Alpha is part of the integer, so transparency survives the round trip.
            lChartControl.ChartProperties.Chart_Area_BackgroundColor = Color.FromArgb(lTemplateRow.Item("Chart_Area_BackgroundColor"))
            lChartControl.ChartProperties.Chart_Area_Title_Forecolor = Color.FromArgb(lTemplateRow.Item("Chart_Area_Title_Forecolor"))
            lChartControl.ChartProperties.Chart_Area_Title_Alignment = lTemplateRow.Item("Chart_Area_Title_Alignment")
            lChartControl.ChartProperties.Chart_Area_Title_FontFamily = lTemplateRow.Item("Chart_Area_Title_Font_FontFamily")
            lChartControl.ChartProperties.Chart_Area_Title_Font_Size = lTemplateRow.Item("Chart_Area_Title_Font_Size")
            lChartControl.ChartProperties.Chart_Area_Title_Font_Style = lTemplateRow.Item("Chart_Area_Title_Font_Style")
            lChartControl.ChartProperties.Chart_PriceStyle_Type = lTemplateRow.Item("Chart_PriceStyle_Type")
            lChartControl.ChartProperties.Chart_PriceStyle_Upoutline = Color.FromArgb(lTemplateRow.Item("Chart_PriceStyle_Upoutline"))
            lChartControl.ChartProperties.Chart_PriceStyle_Upfill = Color.FromArgb(lTemplateRow.Item("Chart_PriceStyle_Upfill"))
            lChartControl.ChartProperties.Chart_PriceStyle_Downoutline = Color.FromArgb(lTemplateRow.Item("Chart_PriceStyle_Downoutline"))
            lChartControl.ChartProperties.Chart_PriceStyle_Downfill = Color.FromArgb(lTemplateRow.Item("Chart_PriceStyle_Downfill"))


            ' These come from Boolean columns, so a file holding anything other than a Boolean
            ' literal fails while reading rather than here.
            lChartControl.ChartProperties.Chart_Options_Show_X_Axis = lTemplateRow.Item("Chart_Options_Show_X_Axis")
            lChartControl.ChartProperties.Chart_Options_Show_Y_Axis = lTemplateRow.Item("Chart_Options_Show_Y_Axis")
            lChartControl.ChartProperties.Chart_Options_ShowTitle = lTemplateRow.Item("Chart_Options_ShowTitle")
            lChartControl.ChartProperties.Chart_Options_ShowAdjustmentMarks = lTemplateRow.Item("Chart_Options_ShowAdjustmentMarks")

            lChartControl.ChartProperties.X_Axis_Area_Height = lTemplateRow.Item("X_Axis_Area_Height")
            lChartControl.ChartProperties.X_AXis_Area_Background = Color.FromArgb(lTemplateRow.Item("X_AXis_Area_Background"))
            lChartControl.ChartProperties.X_AXis_Area_Foreground = Color.FromArgb(lTemplateRow.Item("X_AXis_Area_Foreground"))
            lChartControl.ChartProperties.X_Axis_Area_Font_FontFamily = lTemplateRow.Item("X_Axis_Area_Font_FontFamily")
            ' CSng matches the Single column that SaveTemplate writes for this size. The Y axis
            ' font size below uses the same conversion.
            lChartControl.ChartProperties.X_Axis_Area_Font_Size = CSng(lTemplateRow.Item("X_Axis_Area_Font_Size"))
            lChartControl.ChartProperties.X_Axis_Area_Font_Style = lTemplateRow.Item("X_Axis_Area_Font_Style")

            lChartControl.ChartProperties.X_Axis_Grid_ShowGrid = lTemplateRow.Item("X_Axis_Grid_ShowGrid")
            lChartControl.ChartProperties.X_Axis_Grid_Color = Color.FromArgb(lTemplateRow.Item("X_Axis_Grid_Color"))
            lChartControl.ChartProperties.X_Axis_Grid_Weight = lTemplateRow.Item("X_Axis_Grid_Weight")
            lChartControl.ChartProperties.X_Axis_Grid_Style = lTemplateRow.Item("X_Axis_Grid_Style")

            lChartControl.ChartProperties.X_Axis_Options_ShowLabels = lTemplateRow.Item("X_Axis_Options_ShowLabels")
            lChartControl.ChartProperties.X_Axis_Options_ShowTwo_X_Axes = lTemplateRow.Item("X_Axis_Options_ShowTwo_X_Axes")
            lChartControl.ChartProperties.X_Axis_Options_Show_X_Axis_InLastArea = lTemplateRow.Item("X_Axis_Options_Show_X_Axis_InLastArea")

            lChartControl.ChartProperties.Y_Axis_Area_Background = Color.FromArgb(lTemplateRow.Item("Y_Axis_Area_Background"))
            lChartControl.ChartProperties.Y_Axis_Area_Foreground = Color.FromArgb(lTemplateRow.Item("Y_Axis_Area_Foreground"))
            lChartControl.ChartProperties.Y_Axis_Area_Font_FontFamily = lTemplateRow.Item("Y_Axis_Area_Font_FontFamily")
            lChartControl.ChartProperties.Y_Axis_Area_Font_Size = CSng(lTemplateRow.Item("Y_Axis_Area_Font_Size"))
            lChartControl.ChartProperties.Y_Axis_Area_Font_Style = lTemplateRow.Item("Y_Axis_Area_Font_Style")

            lChartControl.ChartProperties.Y_Axis_Grid_ShowGrid = lTemplateRow.Item("Y_Axis_Grid_ShowGrid")
            lChartControl.ChartProperties.Y_Axis_Grid_Color = Color.FromArgb(lTemplateRow.Item("Y_Axis_Grid_Color"))
            lChartControl.ChartProperties.Y_Axis_Grid_Weight = lTemplateRow.Item("Y_Axis_Grid_Weight")
            lChartControl.ChartProperties.Y_Axis_Grid_Style = lTemplateRow.Item("Y_Axis_Grid_Style")

            lChartControl.ChartProperties.Y_Axis_Options_ShowLabels = lTemplateRow.Item("Y_Axis_Options_ShowLabels")
            lChartControl.ChartProperties.Y_Axis_Options_ShowLatestValue = lTemplateRow.Item("Y_Axis_Options_ShowLatestValue")
            lChartControl.ChartProperties.Y_Axis_Options_Scale = lTemplateRow.Item("Y_Axis_Options_Scale")
            lChartControl.ChartProperties.Y_Axis_Options_Alignment = lTemplateRow.Item("Y_Axis_Options_Alignment")


            ' The indicator list is replaced, not merged. Existing rows are removed before the
            ' template's rows are added, so a template with no Indicator rows leaves the chart
            ' with none.
            lChartControl.IndicatorManger.IndicatorsTable.Rows.Clear()
            ' Load indicators
            Dim newDefaultIndicator As Boolean = True
            Dim newLineUpColor As String = ""
            Dim newLineDownColor As String = ""

            ' Each row is normalised to the up/down color form. Rows whose LineColor is DBNull or
            ' "-1" already use LineUpColor, LineDownColor and IsLineSameColor. Any other LineColor
            ' is a single color, which is copied into both the up and down slots.
            For Each lIndicatorRow As DataRow In dsTemplates.Tables("Indicator").Rows
                ' These are reset for every row, so a DBNull column never inherits the previous
                ' indicator's colors or flag. The colors fall back to empty strings, and the flag
                ' falls back to True.
                newDefaultIndicator = True
                newLineUpColor = ""
                newLineDownColor = ""
                ' The DBNull test must run first. Comparing DBNull with "-1" through late binding
                ' throws, and OrElse short-circuits so that comparison is never made.
                If IsDBNull(lIndicatorRow.Item("LineColor")) OrElse lIndicatorRow.Item("LineColor") = "-1" Then

                    If Not IsDBNull(lIndicatorRow.Item("LineUpColor")) Then
                        newLineUpColor = lIndicatorRow.Item("LineUpColor")
                    End If
                    If Not IsDBNull(lIndicatorRow.Item("LineDownColor")) Then
                        newLineDownColor = lIndicatorRow.Item("LineDownColor")
                    End If
                    If Not IsDBNull(lIndicatorRow.Item("IsLineSameColor")) Then
                        ' The Boolean column is converted through its text: True becomes "True",
                        ' and CBool gives back True. When the column is DBNull, the flag keeps its
                        ' reset value of True.
                        newDefaultIndicator = CBool(CStr(lIndicatorRow.Item("IsLineSameColor")))
                    End If

                Else
                    If Not IsDBNull(lIndicatorRow.Item("LineColor")) Then
                        ' Example: a stored LineColor of "100" with no up/down pair yields up
                        ' "100", down "100" and a same-color flag of True.
                        newLineUpColor = lIndicatorRow.Item("LineColor")
                        newLineDownColor = lIndicatorRow.Item("LineColor")
                    End If
                    newDefaultIndicator = True
                    ' Writing "-1" into the source row means the row added below carries the
                    ' marker. A later save and reload then takes the up/down branch and does not
                    ' convert the color a second time. This also changes the row held in
                    ' dsTemplates.
                    lIndicatorRow.Item("LineColor") = "-1"
                End If

                ' Values are passed by position, so their order must match the column order of
                ' IndicatorsTable. The three computed values take the places of IsLineSameColor,
                ' LineUpColor and LineDownColor, and every other value is copied from the file as
                ' read.
                lChartControl.IndicatorManger.IndicatorsTable.Rows.Add( _
                    lIndicatorRow.Item("AreaID"), _
                    lIndicatorRow.Item("FormulaID"), _
                    lIndicatorRow.Item("SeriesIndex"), _
                    lIndicatorRow.Item("IsDeleted"), _
                    lIndicatorRow.Item("LineColor"), _
                    newDefaultIndicator, _
                    newLineUpColor, _
                    newLineDownColor, _
                    lIndicatorRow.Item("LineWidth"), _
                    lIndicatorRow.Item("LineDashStyle"), _
                    lIndicatorRow.Item("LineRenderType"), _
                    lIndicatorRow.Item("LineDot"), _
                    lIndicatorRow.Item("HLineValue"), _
                    lIndicatorRow.Item("HLineFill"), _
                    lIndicatorRow.Item("HLineRgn"), _
                    lIndicatorRow.Item("HLineColor"), _
                    lIndicatorRow.Item("HLineWidth"), _
                    lIndicatorRow.Item("HLineDashStyle"))

            Next

        Catch ex As Exception
            ' Errors are logged and swallowed, so the caller gets no signal that the template was
            ' missing, rejected or only partly applied.
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Restores fixed default chart settings directly on the control and empties its indicator
    ''' list. It neither reads nor changes dsTemplates, so these values reach a file only when
    ''' SaveTemplate later reads them back from the control. The axis font styles are not assigned
    ''' here and keep whatever the control already holds.
    ''' </summary>
    Sub DefaultTemplate(ByRef lChartControl As TickerChartChartControl, ByRef lIndicatorsManager As cls_Indecator)

        Try
            ' With a Nothing control the method does nothing, matching LoadTemplate.
            If lChartControl Is Nothing Then Exit Sub
            ' Load chart properties

            lChartControl.DefaultFormulas = "MAIN"
            ' AreaPercent is held as text, the same form that LoadTemplate reads from the String
            ' column of that name.
            lChartControl.AreaPercent = "3;1"

            lChartControl.ChartProperties.Chart_Area_BackgroundColor = Color.White
            lChartControl.ChartProperties.Chart_Area_Title_Forecolor = Color.Black
            lChartControl.ChartProperties.Chart_Area_Title_Alignment = ContentAlignment.MiddleCenter
            lChartControl.ChartProperties.Chart_Area_Title_FontFamily = "Tahoma"
            lChartControl.ChartProperties.Chart_Area_Title_Font_Size = 16
            lChartControl.ChartProperties.Chart_Area_Title_Font_Style = FontStyle.Bold

            ' The enum is saved into an Integer column and converted back implicitly on load.
            lChartControl.ChartProperties.Chart_PriceStyle_Type = ePriceStyleType.Candle
            lChartControl.ChartProperties.Chart_PriceStyle_Upoutline = Color.Black
            lChartControl.ChartProperties.Chart_PriceStyle_Upfill = Color.White
            lChartControl.ChartProperties.Chart_PriceStyle_Downoutline = Color.Black
            lChartControl.ChartProperties.Chart_PriceStyle_Downfill = Color.Black

            lChartControl.ChartProperties.Chart_Options_Show_X_Axis = True
            lChartControl.ChartProperties.Chart_Options_Show_Y_Axis = True
            lChartControl.ChartProperties.Chart_Options_ShowTitle = True
            lChartControl.ChartProperties.Chart_Options_ShowAdjustmentMarks = True

            lChartControl.ChartProperties.X_Axis_Area_Height = 14
            lChartControl.ChartProperties.X_AXis_Area_Background = Color.White
            lChartControl.ChartProperties.X_AXis_Area_Foreground = Color.Black
            lChartControl.ChartProperties.X_Axis_Area_Font_FontFamily = "Tahoma"
            ' Font sizes set here are saved as Single by SaveTemplate's CSng conversion, so whole
            ' numbers like this one come back unchanged.
            lChartControl.ChartProperties.X_Axis_Area_Font_Size = 6

            lChartControl.ChartProperties.X_Axis_Grid_ShowGrid = False
            lChartControl.ChartProperties.X_Axis_Grid_Color = Color.Gray
            lChartControl.ChartProperties.X_Axis_Grid_Weight = 0
            lChartControl.ChartProperties.X_Axis_Grid_Style = Drawing2D.DashStyle.Dot

            lChartControl.ChartProperties.X_Axis_Options_ShowLabels = True
            lChartControl.ChartProperties.X_Axis_Options_ShowTwo_X_Axes = False
            lChartControl.ChartProperties.X_Axis_Options_Show_X_Axis_InLastArea = True

            lChartControl.ChartProperties.Y_Axis_Area_Background = Color.White
            lChartControl.ChartProperties.Y_Axis_Area_Foreground = Color.Black
            lChartControl.ChartProperties.Y_Axis_Area_Font_FontFamily = "Tahoma"
            lChartControl.ChartProperties.Y_Axis_Area_Font_Size = 8

            lChartControl.ChartProperties.Y_Axis_Grid_ShowGrid = True
            lChartControl.ChartProperties.Y_Axis_Grid_Color = Color.Gray
            lChartControl.ChartProperties.Y_Axis_Grid_Weight = 0
            lChartControl.ChartProperties.Y_Axis_Grid_Style = Drawing2D.DashStyle.Dot

            lChartControl.ChartProperties.Y_Axis_Options_ShowLabels = True
            lChartControl.ChartProperties.Y_Axis_Options_ShowLatestValue = True
            lChartControl.ChartProperties.Y_Axis_Options_Scale = 0
            lChartControl.ChartProperties.Y_Axis_Options_Alignment = 1

            ' Only the indicator rows are removed, so no indicator from a previously loaded
            ' template survives a reset to defaults.
            lChartControl.IndicatorManger.IndicatorsTable.Rows.Clear()

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Captures the control's current state into dsTemplates and writes it to templatePath,
    ''' building the Template row first and then the Indicator rows. There is no Nothing check on
    ''' the control, so a Nothing control raises an exception that the handler logs, and no file is
    ''' written. Because the DataSet is shared, the saved content remains loaded afterwards and is
    ''' what LoadTemplate applies if later given a missing path.
    ''' </summary>
    Sub SaveTemplate(ByVal templatePath As String, ByRef lChartControl As TickerChartChartControl, ByRef lIndicatorsManager As cls_Indecator)
        Try
            ' NewRow gives a detached row with the table's columns. Each assignment below is
            ' converted to its column's type, such as a FontStyle into the FontStyle column or a
            ' Boolean option into a Boolean column. The row joins the table only at Rows.Add.
            Dim lTemplateRow As DataRow = dsTemplates.Tables("Template").NewRow
            lTemplateRow.Item("DefaultFormulas") = lChartControl.DefaultFormulas
            lTemplateRow.Item("AreaPercent") = lChartControl.AreaPercent
            ' Colors are written as the decimal text of ToArgb, the exact inverse of
            ' Color.FromArgb in LoadTemplate. Any other text format here would break loading.
            lTemplateRow.Item("Chart_Area_BackgroundColor") = lChartControl.ChartProperties.Chart_Area_BackgroundColor.ToArgb.ToString
            lTemplateRow.Item("Chart_Area_Title_Forecolor") = lChartControl.ChartProperties.Chart_Area_Title_Forecolor.ToArgb.ToString
            lTemplateRow.Item("Chart_Area_Title_Alignment") = lChartControl.ChartProperties.Chart_Area_Title_Alignment
            lTemplateRow.Item("Chart_Area_Title_Font_FontFamily") = lChartControl.ChartProperties.Chart_Area_Title_FontFamily
            lTemplateRow.Item("Chart_Area_Title_Font_Style") = lChartControl.ChartProperties.Chart_Area_Title_Font_Style
            lTemplateRow.Item("Chart_Area_Title_Font_Size") = lChartControl.ChartProperties.Chart_Area_Title_Font_Size
            lTemplateRow.Item("Chart_PriceStyle_Type") = lChartControl.ChartProperties.Chart_PriceStyle_Type
            lTemplateRow.Item("Chart_PriceStyle_Upoutline") = lChartControl.ChartProperties.Chart_PriceStyle_Upoutline.ToArgb.ToString
            lTemplateRow.Item("Chart_PriceStyle_Upfill") = lChartControl.ChartProperties.Chart_PriceStyle_Upfill.ToArgb.ToString
            lTemplateRow.Item("Chart_PriceStyle_Downoutline") = lChartControl.ChartProperties.Chart_PriceStyle_Downoutline.ToArgb.ToString
            lTemplateRow.Item("Chart_PriceStyle_Downfill") = lChartControl.ChartProperties.Chart_PriceStyle_Downfill.ToArgb.ToString

            lTemplateRow.Item("Chart_Options_Show_X_Axis") = lChartControl.ChartProperties.Chart_Options_Show_X_Axis
            lTemplateRow.Item("Chart_Options_Show_Y_Axis") = lChartControl.ChartProperties.Chart_Options_Show_Y_Axis
            lTemplateRow.Item("Chart_Options_ShowTitle") = lChartControl.ChartProperties.Chart_Options_ShowTitle
            lTemplateRow.Item("Chart_Options_ShowAdjustmentMarks") = lChartControl.ChartProperties.Chart_Options_ShowAdjustmentMarks


            lTemplateRow.Item("X_Axis_Area_Height") = lChartControl.ChartProperties.X_Axis_Area_Height

            lTemplateRow.Item("X_AXis_Area_Background") = lChartControl.ChartProperties.X_AXis_Area_Background.ToArgb.ToString
            lTemplateRow.Item("X_AXis_Area_Foreground") = lChartControl.ChartProperties.X_AXis_Area_Foreground.ToArgb.ToString
            lTemplateRow.Item("X_Axis_Area_Font_FontFamily") = lChartControl.ChartProperties.X_Axis_Area_Font_FontFamily
            lTemplateRow.Item("X_Axis_Area_Font_Style") = lChartControl.ChartProperties.X_Axis_Area_Font_Style
            ' CSng matches the Single column type, and the same applies to the Y axis size below.
            lTemplateRow.Item("X_Axis_Area_Font_Size") = CSng(lChartControl.ChartProperties.X_Axis_Area_Font_Size)

            lTemplateRow.Item("X_Axis_Grid_ShowGrid") = lChartControl.ChartProperties.X_Axis_Grid_ShowGrid
            lTemplateRow.Item("X_Axis_Grid_Color") = lChartControl.ChartProperties.X_Axis_Grid_Color.ToArgb.ToString
            lTemplateRow.Item("X_Axis_Grid_Weight") = lChartControl.ChartProperties.X_Axis_Grid_Weight
            lTemplateRow.Item("X_Axis_Grid_Style") = lChartControl.ChartProperties.X_Axis_Grid_Style

            lTemplateRow.Item("X_Axis_Options_ShowLabels") = lChartControl.ChartProperties.X_Axis_Options_ShowLabels
            lTemplateRow.Item("X_Axis_Options_ShowTwo_X_Axes") = lChartControl.ChartProperties.X_Axis_Options_ShowTwo_X_Axes
            lTemplateRow.Item("X_Axis_Options_Show_X_Axis_InLastArea") = lChartControl.ChartProperties.X_Axis_Options_Show_X_Axis_InLastArea


            lTemplateRow.Item("Y_Axis_Area_Background") = lChartControl.ChartProperties.Y_Axis_Area_Background.ToArgb.ToString
            lTemplateRow.Item("Y_Axis_Area_Foreground") = lChartControl.ChartProperties.Y_Axis_Area_Foreground.ToArgb.ToString
            lTemplateRow.Item("Y_Axis_Area_Font_FontFamily") = lChartControl.ChartProperties.Y_Axis_Area_Font_FontFamily
            lTemplateRow.Item("Y_Axis_Area_Font_Style") = lChartControl.ChartProperties.Y_Axis_Area_Font_Style
            lTemplateRow.Item("Y_Axis_Area_Font_Size") = CSng(lChartControl.ChartProperties.Y_Axis_Area_Font_Size)

            lTemplateRow.Item("Y_Axis_Grid_ShowGrid") = lChartControl.ChartProperties.Y_Axis_Grid_ShowGrid
            lTemplateRow.Item("Y_Axis_Grid_Color") = lChartControl.ChartProperties.Y_Axis_Grid_Color.ToArgb.ToString
            lTemplateRow.Item("Y_Axis_Grid_Weight") = lChartControl.ChartProperties.Y_Axis_Grid_Weight
            lTemplateRow.Item("Y_Axis_Grid_Style") = lChartControl.ChartProperties.Y_Axis_Grid_Style


            lTemplateRow.Item("Y_Axis_Options_ShowLabels") = lChartControl.ChartProperties.Y_Axis_Options_ShowLabels
            lTemplateRow.Item("Y_Axis_Options_ShowLatestValue") = lChartControl.ChartProperties.Y_Axis_Options_ShowLatestValue
            lTemplateRow.Item("Y_Axis_Options_Scale") = lChartControl.ChartProperties.Y_Axis_Options_Scale
            lTemplateRow.Item("Y_Axis_Options_Alignment") = lChartControl.ChartProperties.Y_Axis_Options_Alignment

            ' Clearing before adding keeps exactly one Template row, the only row LoadTemplate
            ' reads.
            dsTemplates.Tables("Template").Rows.Clear()
            dsTemplates.Tables("Template").Rows.Add(lTemplateRow)
            dsTemplates.Tables("Template").AcceptChanges()

            ' Save indicators
            dsTemplates.Tables("Indicator").Rows.Clear()

            ' Select with no filter returns an array of the table's current rows. The loop
            ' therefore runs over a fixed set taken before any row is added to the Indicator
            ' table.
            Dim lIndicatorRows As DataRow() = lChartControl.IndicatorManger.IndicatorsTable.Select
            For Each lIndicatorRow As DataRow In lIndicatorRows
                ' Values are passed by position and follow the column order defined in
                ' CreateIndicatorDataTable. Unlike LoadTemplate, no color conversion happens here,
                ' so rows that came through LoadTemplate are written with LineColor "-1" and their
                ' up/down colors.
                dsTemplates.Tables("Indicator").Rows.Add( _
                    lIndicatorRow.Item("AreaID"), _
                    lIndicatorRow.Item("FormulaID"), _
                    lIndicatorRow.Item("SeriesIndex"), _
                    lIndicatorRow.Item("IsDeleted"), _
                    lIndicatorRow.Item("LineColor"), _
                    lIndicatorRow.Item("IsLineSameColor"), _
                    lIndicatorRow.Item("LineUpColor"), _
                    lIndicatorRow.Item("LineDownColor"), _
                    lIndicatorRow.Item("LineWidth"), _
                    lIndicatorRow.Item("LineDashStyle"), _
                    lIndicatorRow.Item("LineRenderType"), _
                    lIndicatorRow.Item("LineDot"), _
                    lIndicatorRow.Item("HLineValue"), _
                    lIndicatorRow.Item("HLineFill"), _
                    lIndicatorRow.Item("HLineRgn"), _
                    lIndicatorRow.Item("HLineColor"), _
                    lIndicatorRow.Item("HLineWidth"), _
                    lIndicatorRow.Item("HLineDashStyle"))
            Next

            ' Marks the new Indicator rows Unchanged, matching the Template table before writing.
            dsTemplates.Tables("Indicator").AcceptChanges()
            ' WriteXml with only a path writes the data without an inline schema. The result has a
            ' "Templates" root holding one "Template" element and one "Indicator" element per row.
            ' Column types come back on load only through the tables the constructor creates.
            dsTemplates.WriteXml(templatePath)
        Catch ex As Exception
            ' A failure before WriteXml leaves the file as it was, while dsTemplates may already
            ' hold the new Template row and a partial Indicator table.
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Defines the single-row Template table. Colors use String columns because they hold ARGB
    ''' integers as text. Font styles use the FontStyle type, enumerations and flags-like settings
    ''' use Integer or Boolean, and sizes use Single or Double. Column names are the keys that both
    ''' LoadTemplate and SaveTemplate use, so renaming a column means changing all three methods
    ''' together.
    ''' </summary>
    Private Sub CreateTemplateDataTable()
        Try
            ' Create Template DataTable
            Dim dtTemplate As New DataTable("Template")

            Dim dcDefaultFormula As New Data.DataColumn("DefaultFormulas", GetType(String))
            Dim dcAreaPercent As New Data.DataColumn("AreaPercent", GetType(String))

            Dim dcChart_Area_BackgroundColor As New Data.DataColumn("Chart_Area_BackgroundColor", GetType(String))

            Dim dcChart_Area_Title_Forecolor As New Data.DataColumn("Chart_Area_Title_Forecolor", GetType(String))
            Dim dcChart_Area_Title_Alignment As New Data.DataColumn("Chart_Area_Title_Alignment", GetType(Integer))
            Dim dcChart_Area_Title_Font_FontFamily As New Data.DataColumn("Chart_Area_Title_Font_FontFamily", GetType(String))
            Dim dcChart_Area_Title_Font_Style As New Data.DataColumn("Chart_Area_Title_Font_Style", GetType(FontStyle))
            Dim dcChart_Area_Title_Font_Size As New Data.DataColumn("Chart_Area_Title_Font_Size", GetType(Single))

            Dim dcChart_PriceStyle_Type As New Data.DataColumn("Chart_PriceStyle_Type", GetType(Integer))
            Dim dcChart_PriceStyle_Upoutline As New Data.DataColumn("Chart_PriceStyle_Upoutline", GetType(String))
            Dim dcChart_PriceStyle_Upfill As New Data.DataColumn("Chart_PriceStyle_Upfill", GetType(String))
            Dim dcChart_PriceStyle_Downoutline As New Data.DataColumn("Chart_PriceStyle_Downoutline", GetType(String))
            Dim dcChart_PriceStyle_Downfill As New Data.DataColumn("Chart_PriceStyle_Downfill", GetType(String))

            Dim dcChart_Options_Show_X_Axis As New Data.DataColumn("Chart_Options_Show_X_Axis", GetType(Boolean))
            Dim dcChart_Options_Show_Y_Axis As New Data.DataColumn("Chart_Options_Show_Y_Axis", GetType(Boolean))
            Dim dcChart_Options_ShowTitle As New Data.DataColumn("Chart_Options_ShowTitle", GetType(Boolean))
            Dim dcChart_Options_ShowAdjustmentMarks As New Data.DataColumn("Chart_Options_ShowAdjustmentMarks", GetType(Boolean))

            ' The height column is Double while font sizes are Single, and LoadTemplate assigns it
            ' without an explicit conversion.
            Dim dcX_Axis_Area_Height As New Data.DataColumn("X_Axis_Area_Height", GetType(Double))

            Dim dcX_AXis_Area_Background As New Data.DataColumn("X_AXis_Area_Background", GetType(String))
            Dim dcX_AXis_Area_Foreground As New Data.DataColumn("X_AXis_Area_Foreground", GetType(String))
            Dim dcX_Axis_Area_Font_FontFamily As New Data.DataColumn("X_Axis_Area_Font_FontFamily", GetType(String))
            Dim dcX_Axis_Area_Font_Style As New Data.DataColumn("X_Axis_Area_Font_Style", GetType(FontStyle))
            Dim dcX_Axis_Area_Font_Size As New Data.DataColumn("X_Axis_Area_Font_Size", GetType(Single))

            Dim dcX_Axis_Grid_ShowGrid As New Data.DataColumn("X_Axis_Grid_ShowGrid", GetType(Boolean))
            Dim dcX_Axis_Grid_Color As New Data.DataColumn("X_Axis_Grid_Color", GetType(String))
            Dim dcX_Axis_Grid_Weight As New Data.DataColumn("X_Axis_Grid_Weight", GetType(Integer))
            Dim dcX_Axis_Grid_Style As New Data.DataColumn("X_Axis_Grid_Style", GetType(Integer))

            Dim dcX_Axis_Options_ShowLabels As New Data.DataColumn("X_Axis_Options_ShowLabels", GetType(Boolean))

            Dim dcX_Axis_Options_ShowTwo_X_Axes As New Data.DataColumn("X_Axis_Options_ShowTwo_X_Axes", GetType(Boolean))
            Dim dcX_Axis_Options_Show_X_Axis_InLastArea As New Data.DataColumn("X_Axis_Options_Show_X_Axis_InLastArea", GetType(Boolean))

            Dim dcY_Axis_Area_Background As New Data.DataColumn("Y_Axis_Area_Background", GetType(String))
            Dim dcY_Axis_Area_Foreground As New Data.DataColumn("Y_Axis_Area_Foreground", GetType(String))
            Dim dcY_Axis_Area_Font_FontFamily As New Data.DataColumn("Y_Axis_Area_Font_FontFamily", GetType(String))
            Dim dcY_Axis_Area_Font_Style As New Data.DataColumn("Y_Axis_Area_Font_Style", GetType(FontStyle))
            Dim dcY_Axis_Area_Font_Size As New Data.DataColumn("Y_Axis_Area_Font_Size", GetType(Single))

            Dim dcY_Axis_Grid_ShowGrid As New Data.DataColumn("Y_Axis_Grid_ShowGrid", GetType(Boolean))
            Dim dcY_Axis_Grid_Color As New Data.DataColumn("Y_Axis_Grid_Color", GetType(String))
            Dim dcY_Axis_Grid_Weight As New Data.DataColumn("Y_Axis_Grid_Weight", GetType(Integer))
            Dim dcY_Axis_Grid_Style As New Data.DataColumn("Y_Axis_Grid_Style", GetType(Integer))

            Dim dcY_Axis_Options_ShowLabels As New Data.DataColumn("Y_Axis_Options_ShowLabels", GetType(Boolean))
            Dim dcY_Axis_Options_ShowLatestValue As New Data.DataColumn("Y_Axis_Options_ShowLatestValue", GetType(Boolean))
            Dim dcY_Axis_Options_Scale As New Data.DataColumn("Y_Axis_Options_Scale", GetType(Integer))
            Dim dcY_Axis_Options_Alignment As New Data.DataColumn("Y_Axis_Options_Alignment", GetType(Integer))

            Dim dcDefaultLinePenColor As New Data.DataColumn("DefaultLinePenColor", GetType(String))
            Dim dcDefaultLinePenWidth As New Data.DataColumn("DefaultLinePenWidth", GetType(Integer))
            Dim dcDefaultLinePenStyle As New Data.DataColumn("DefaultLinePenStyle", GetType(Integer))

            ' Template values are always accessed by column name, so this array's order only sets
            ' the order of child elements in the written XML.
            dtTemplate.Columns.AddRange(New Data.DataColumn() {dcDefaultFormula, dcAreaPercent, _
                                                               dcChart_Area_BackgroundColor, _
                                                               dcChart_Area_Title_Forecolor, _
                                                               dcChart_Area_Title_Alignment, _
                                                               dcChart_Area_Title_Font_FontFamily, _
                                                               dcChart_Area_Title_Font_Style, _
                                                               dcChart_Area_Title_Font_Size, _
                                                               dcChart_PriceStyle_Type, _
                                                               dcChart_PriceStyle_Upoutline, _
                                                               dcChart_PriceStyle_Upfill, _
                                                               dcChart_PriceStyle_Downoutline, _
                                                               dcChart_PriceStyle_Downfill, _
                                                               dcChart_Options_Show_X_Axis, _
                                                               dcChart_Options_Show_Y_Axis, _
                                                               dcChart_Options_ShowTitle, _
                                                               dcChart_Options_ShowAdjustmentMarks, _
                                                               dcX_Axis_Area_Height, _
                                                               dcX_AXis_Area_Background, _
                                                               dcX_AXis_Area_Foreground, _
                                                               dcX_Axis_Area_Font_FontFamily, _
                                                               dcX_Axis_Area_Font_Style, _
                                                               dcX_Axis_Area_Font_Size, _
                                                               dcX_Axis_Grid_ShowGrid, _
                                                               dcX_Axis_Grid_Color, _
                                                               dcX_Axis_Grid_Weight, _
                                                               dcX_Axis_Grid_Style, _
                                                               dcX_Axis_Options_ShowLabels, _
                                                               dcX_Axis_Options_ShowTwo_X_Axes, _
                                                               dcX_Axis_Options_Show_X_Axis_InLastArea, _
                                                               dcY_Axis_Area_Background, _
                                                               dcY_Axis_Area_Foreground, _
                                                               dcY_Axis_Area_Font_FontFamily, _
                                                               dcY_Axis_Area_Font_Style, _
                                                               dcY_Axis_Area_Font_Size, _
                                                               dcY_Axis_Grid_ShowGrid, _
                                                               dcY_Axis_Grid_Color, _
                                                               dcY_Axis_Grid_Weight, _
                                                               dcY_Axis_Grid_Style, _
                                                               dcY_Axis_Options_ShowLabels, _
                                                               dcY_Axis_Options_ShowLatestValue, _
                                                               dcY_Axis_Options_Scale, _
                                                               dcY_Axis_Options_Alignment, _
                                                                dcDefaultLinePenColor, dcDefaultLinePenWidth, dcDefaultLinePenStyle})

            ' Adding the table to the DataSet is what lets Tables("Template") find it by name, and
            ' it also places the table's rows under the "Templates" root when written.
            dsTemplates.Tables.Add(dtTemplate)

            dsTemplates.AcceptChanges()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Defines the Indicator table, with one row per indicator. SaveTemplate fills it with
    ''' positional Rows.Add calls, so the column order here must match the order of values passed
    ''' there. LoadTemplate reads these columns by name and passes them on positionally to the
    ''' control's IndicatorsTable.
    ''' </summary>
    Private Sub CreateIndicatorDataTable()
        Try
            ' Create Indicator DataTable
            Dim dtIndicator As New DataTable("Indicator")

            Dim dcAreaID As New Data.DataColumn("AreaID", GetType(Integer))
            Dim dcFormulaID As New Data.DataColumn("FormulaID", GetType(Integer))
            Dim dcSeriesIndex As New Data.DataColumn("SeriesIndex", GetType(Integer))

            Dim dcIsDeleted As New Data.DataColumn("IsDeleted", GetType(Boolean))

            ' LineColor holds either a single color as text or the marker "-1", meaning the
            ' up/down pair in the next columns applies. LoadTemplate also treats DBNull here as
            ' that marker.
            Dim dcLineColor As New Data.DataColumn("LineColor", GetType(String))
            Dim dcIsLineSameColor As New Data.DataColumn("IsLineSameColor", GetType(Boolean))
            Dim dcLineUpColor As New Data.DataColumn("LineUpColor", GetType(String))
            Dim dcLineDownColor As New Data.DataColumn("LineDownColor", GetType(String))
            Dim dcLineWidth As New Data.DataColumn("LineWidth", GetType(Integer))
            Dim dcLineDashStyle As New Data.DataColumn("LineDashStyle", GetType(Integer))
            Dim dcLineRenderType As New Data.DataColumn("LineRenderType", GetType(Integer))
            Dim dcLineDot As New Data.DataColumn("LineDot", GetType(Integer))

            ' HLineValue is the only floating-point column in this table. A non-numeric value in
            ' the file fails while the file is read, before any indicator is touched.
            Dim dcHLineValue As New Data.DataColumn("HLineValue", GetType(Double))
            Dim dcHLineFill As New Data.DataColumn("HLineFill", GetType(Boolean))
            Dim dcHLineRgn As New Data.DataColumn("HLineRgn", GetType(String))
            Dim dcHLineColor As New Data.DataColumn("HLineColor", GetType(String))
            Dim dcHLineWidth As New Data.DataColumn("HLineWidth", GetType(Integer))
            Dim dcHLineDashStyle As New Data.DataColumn("HLineDashStyle", GetType(Integer))

            ' Position matters here. Index 0 is AreaID and index 17 is HLineDashStyle, 18 columns
            ' in all, mirroring the argument lists in SaveTemplate and LoadTemplate.
            dtIndicator.Columns.AddRange(New Data.DataColumn() { _
                                         dcAreaID, _
                                         dcFormulaID, _
                                         dcSeriesIndex, _
                                         dcIsDeleted, _
                                         dcLineColor, dcIsLineSameColor, dcLineUpColor, dcLineDownColor, _
                                         dcLineWidth, dcLineDashStyle, dcLineRenderType, dcLineDot, _
                                         dcHLineValue, dcHLineFill, dcHLineRgn, dcHLineColor, dcHLineWidth, dcHLineDashStyle})

            ' Once added, the table is found by name and written as repeated "Indicator" elements,
            ' one per row.
            dsTemplates.Tables.Add(dtIndicator)

            ' At this point both tables are empty, so AcceptChanges leaves the DataSet with no
            ' pending rows before its first load or save.
            dsTemplates.AcceptChanges()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

End Class
