' Builds editing controls for a chart drawing object and copies the chosen values from the working
' object `localSelectedObject` back to `onMainSelectedObject`. Checkbox toggles and the colour and
' width handlers write straight to `localSelectedObject` and ask `ChartWinControl6` to redraw, so
' the preview follows each edit. The colour and width handlers ignore events while `isBooting` is
' set, and the Load handler clears that flag. `GetFormControlsDefalutProperties` then copies the
' listed categories from the working object to the main object.
Option Explicit On
Imports System
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Data
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Reflection
Imports RalreVel
Imports RalreVel.TickerDrawing
Imports System.ComponentModel


Partial Public Class frm_TechnicalDrawingProperties
    Inherits System.Windows.Forms.Form
    Implements ISyncronizable


    Private Sub CreateBooleansController(ByVal dic As Dictionary(Of System.Reflection.PropertyInfo, String))
        Dim ch As CheckBox

        ' The new instance is replaced at once by `groupBoxSplitSettings`, so the checkboxes go
        ' into that existing box, which is added to `tabColorStyle` only if it is not already
        ' there.
        Dim grp As New cntl_GroupBoxEx
        grp = groupBoxSplitSettings
        If Not tabColorStyle.Controls.Contains(grp) Then
            tabColorStyle.Controls.Add(grp)
        End If

        Dim grp_y As Integer = 428
        Dim grp_diffY As Integer = 10
        Dim locX As Integer = 22
        Dim locY As Integer = 24


        Dim localMaxWidth As Integer = Integer.MinValue
        Dim listOfChexBoxes As New List(Of CheckBox)
        For Each key As System.Reflection.PropertyInfo In dic.Keys
            ch = New CheckBox()
            ch.AutoSize = False
            ' The dictionary value is the caption, and a blank or whitespace caption falls back to
            ' the property name.
            ch.Text = dic(key)
            If ch.Text.Trim = String.Empty Then
                ch.Text = key.Name
            End If
            ' The initial state is read by reflection from `localSelectedObject` and converted to
            ' Boolean by implicit late-bound conversion.
            ch.Checked = key.GetValue(localSelectedObject, Nothing)
            ' The Tag keeps the `PropertyInfo` so that `OnBooleanChecked` can write the new state
            ' back to the same property.
            ch.Tag = key
            AddHandler ch.CheckedChanged, AddressOf OnBooleanChecked
            ' With AutoSize off, the size is fixed to the preferred size measured against the
            ' group box size.
            ch.Size = ch.GetPreferredSize(grp.Size)
            ch.Invalidate()
            localMaxWidth = Math.Max(ch.Width, localMaxWidth)
            If groupBoxSplitSettings.Mirrored Then
                ch.RightToLeft = RightToLeft.Yes
            End If
            listOfChexBoxes.Add(ch)

        Next
        ch = Nothing
        ' Even indexes go to the left column at `locX` and odd ones to half the group width, and
        ' `locY` moves down only after an odd index. For example, five boxes 17 high sit at y 24,
        ' 24, 46, 46 and 68, and the group height becomes 68+17+10=95.
        For count As Integer = 0 To listOfChexBoxes.Count - 1

            ch = listOfChexBoxes(count)
            If count Mod 2 = 0 Then
                ch.Location = New Point(locX, locY)

            Else
                ' `grp.Width / 2` is a Double that is implicitly converted to Integer for the
                ' Point.
                ch.Location = New Point(grp.Width / 2, locY)
                locY += ch.Height + 5

            End If

            grp.Controls.Add(ch)
        Next
        ' `ch` stays Nothing only when the dictionary is empty, and then the group height is left
        ' unchanged.
        If Not ch Is Nothing Then
            grp.Height = locY + ch.Height + grp_diffY
        End If
    End Sub

    Private Sub OnBooleanChecked(ByVal sender As Object, ByVal e As EventArgs)

        ' Late-bound: `sender.Tag` is the `PropertyInfo` stored when the box was built, and the
        ' checked state is set on `localSelectedObject` before the preview redraws.
        sender.Tag.SetValue(localSelectedObject, sender.Checked, Nothing)
        ChartWinControl6.NeedRedraw()
    End Sub
    Private Sub FillSplitsPanel()

        Try


            ViewSplitsPanel.VerticalScroll.Visible = True
            ViewSplitsPanel.AutoScroll = True
            ' An object with no `Pens` gets neither the header row nor the split editor.
            If onMainSelectedObject.Pens Is Nothing Then Exit Sub
            Dim localSelected As Object = onMainSelectedObject
            Dim ctrl As New SplitColorsControl
            ctrl.Location = New Point(0, 0)
            ctrl.SetAsRowHeaders()
            ' The five header captions come from the translation lookup for entries 49 to 53 of
            ' "TechnicalDrawing".
            ctrl.SetLebelsText(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 49), cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 50), cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 51), cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 52), cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 53))
            If ViewSplitsPanel.Mirrored Then
                ctrl.MirrorAll()
                ' When mirrored, the header moves right by the width difference between the
                ' caption panel and the view panel.
                ctrl.Location = New Point(Math.Abs((ColumnCaptionPanel.Width - ViewSplitsPanel.Width)), 0)
            End If
            ColumnCaptionPanel.Controls.Add(ctrl)

            ' The editor is kept in the field `mu` and works on `localSelectedObject` with the
            ' preview chart.
            mu = New MultiSplitDrawingPropertiesEditoR(ChartWinControl6, localSelectedObject, ImageList_style, "")
            If ViewSplitsPanel.Mirrored Then
                mu.MirrorAll()
            End If
            mu.Parent = AddSplitPanel
            ViewSplitsPanel.Controls.Add(mu)
        Catch ex As Exception
            ' Exceptions are logged and swallowed, which can leave the panels partly filled.
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub
    Private Sub GetFormControlsDefalutProperties(ByVal description() As TabType)

        Dim cap As String
        Dim ctrlPoint As RalreVel.ObjectPoint
        Dim Split As ArrayList
        Dim lvitem As ListViewItem
        Dim o As Object
        Try


            ' Each entry is converted to a string code, and only the matching categories are
            ' copied from `localSelectedObject` to `onMainSelectedObject`.
            For Each y As TabType In description
                cap = y
                Select Case cap
                    Case "1"

                        ' Cloning means the main object does not share the pen instance with the
                        ' working copy.
                        onMainSelectedObject.LinePen = localSelectedObject.LinePen.Clone()

                    Case "5"

                        ' The type is matched by its full name string: labels copy `BackBrush`,
                        ' other objects copy `Brush`.
                        If localSelectedObject.GetType.ToString = "RalreVel.TickerDrawing.LabelObject" Then
                            onMainSelectedObject.BackBrush = localSelectedObject.BackBrush.Clone
                        Else
                            onMainSelectedObject.Brush = localSelectedObject.Brush.Clone()
                        End If

                    Case "2"
                        If localSelectedObject.GetType.ToString = "RalreVel.TickerDrawing.LabelObject" Then
                            ' The font container is cloned, and then its `TextFont` and
                            ' `TextBrush` are cloned and assigned separately.
                            onMainSelectedObject.LabelFont = localSelectedObject.LabelFont.clone
                            onMainSelectedObject.LabelFont.TextFont = localSelectedObject.LabelFont.TextFont.Clone()
                            onMainSelectedObject.LabelFont.TextBrush = localSelectedObject.LabelFont.TextBrush.Clone()
                        Else
                            onMainSelectedObject.ObjectFont = localSelectedObject.ObjectFont.clone
                            onMainSelectedObject.ObjectFont.TextFont = localSelectedObject.ObjectFont.TextFont.Clone()
                            onMainSelectedObject.ObjectFont.TextBrush = localSelectedObject.ObjectFont.TextBrush.Clone()
                        End If

                    Case "4"

                        ' If the main object is not an `ImageObject`, the cast throws, and the
                        ' outer handler logs it and stops processing the remaining entries.
                        CType(onMainSelectedObject, ImageObject).ImageFile = localSelectedObject.ImageFile
                        CType(onMainSelectedObject, ImageObject).Alpha = localSelectedObject.Alpha

                    Case "3"


                        onMainSelectedObject.Text = localSelectedObject.Text

                    Case "6"
                        Dim i As Integer = 0
                        ' Point i is read from controls named `txtValue{i+1}` and `DTPValue{i+1}`,
                        ' with the date stored as an OLE Automation date. A non-numeric value
                        ' leaves that point unchanged, while i still advances.
                        For Each ctrlPoint In localSelectedObject.ControlPoints
                            If IsNumeric(CType(grpControlPoints.Controls("txtValue" & i + 1), TextBox).Text) Then
                                onMainSelectedObject.ControlPoints(i) = (New RalreVel.ObjectPoint(CType(grpControlPoints.Controls("DTPValue" & i + 1), DateTimePicker).Value.ToOADate, CDbl(CType(grpControlPoints.Controls("txtValue" & i + 1), TextBox).Text)))

                            End If
                            i += 1
                        Next
                    Case "7"
                        Split = New ArrayList
                        For Each lvitem In lstSplits.Items

                            ' Percentages become fractions, so "25" gives 0.25. Non-numeric rows
                            ' are dropped, and if none are numeric the existing Split is kept.
                            If IsNumeric(lvitem.Text) Then
                                Split.Add(CSng(lvitem.Text) / 100)
                            End If
                        Next
                        If Split.Count > 0 Then
                            onMainSelectedObject.Split = Split.ToArray(GetType(Single))
                        End If
                    Case "8"
                        o = onMainSelectedObject
                        ' These assignments pass the same objects rather than clones.
                        o.Split = localSelectedObject.Split
                        o.Pens = localSelectedObject.Pens
                        o.Transparet = localSelectedObject.Transparet

                        ' Any failure in this block, such as a member the object lacks under late
                        ' binding, is ignored, and the three assignments above stay in place.
                        Try
                            o.LinePen = localSelectedObject.LinePen
                            o.Price = localSelectedObject.Price
                            o.Levels = localSelectedObject.Levels
                            o.ExtendLines = localSelectedObject.ExtendLines
                        Catch ex As Exception

                        End Try
                End Select
            Next
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub
    Private Sub frm_TechnicalDrawingProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Clearing `isBooting` lets the colour and width handlers apply edits.
            isBooting = False
            DialogResult = Windows.Forms.DialogResult.None
            ReArrangeControls()
            SetControlsSize()

            ' The third argument is True whenever the language is not "ENGLISH", and the form is
            ' assigned as `MoveForm`.
            Dim o As New cntrl_TrViTabControl(Panel1, tabBackSettings, Not cls_Globals.language = "ENGLISH")
            o.MoveForm = Me

            ' The window is clipped to a rounded rectangle the size of the form, with 10-pixel
            ' corner ellipses.
            Me.Region = Region.FromHrgn(CreateRoundRectRgn(0, 0, Me.Width, Me.Height, 10, 10))

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

#Region " Colors Style Tab treatment "

    Private Sub cmboLineColor_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chooseColorLineColor.ColorChanged
        Try
            ' Events raised while `isBooting` is set are ignored.
            If isBooting Then Exit Sub
            ' For labels the colour replaces the text brush with a new `BrushMapper`; for other
            ' objects it sets the line pen colour.
            If localSelectedObject.GetType.ToString = "RalreVel.TickerDrawing.LabelObject" Then
                localSelectedObject.LabelFont.TextBrush = New RalreVel.BrushMapper(chooseColorLineColor.Color)
            Else
                localSelectedObject.LinePen.Color = chooseColorLineColor.Color
            End If

            ChartWinControl6.NeedRedraw()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    Private Sub cmboLineWidth_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lineSizeBar.LineSizeChanged
        Try
            If isBooting Then Exit Sub
            ' The width is applied to `LinePen` for every object type, with no check for labels.
            localSelectedObject.LinePen.Width = lineSizeBar.LineSize
            ChartWinControl6.NeedRedraw()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub


#End Region


End Class
