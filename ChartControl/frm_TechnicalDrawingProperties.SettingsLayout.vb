' Loads the selected drawing object's settings into the property form's tab pages. Each setup
' routine adds a prepared group box to a tab page and fills its controls from localSelectedObject.
' Label objects are read through BackBrush and LabelFont, and all other objects through Brush and
' ObjectFont. Some routines place their group below the last control already on the page, so the
' order the routines run decides the stacking. ReArrangeControls restacks every page, and
' SetControlsSize sizes Panel1, the buttons and the form from the lowest control it finds. Split
' and text-alignment editors are built at runtime from PropertyInfo, and are mirrored when the
' language is not English.
Imports System.Reflection
Imports RalreVel

Partial Public Class frm_TechnicalDrawingProperties
    Inherits System.Windows.Forms.Form
    Implements ISyncronizable

    Private Sub SetupFillSettings()
        Me.tabColorStyle.Controls.Add(Me.groupBoxFill)
        ' The check compares the runtime type's full name as a string, so a class derived from
        ' LabelObject takes the Else branch.
        If Me.localSelectedObject.GetType.ToString = "RalreVel.TickerDrawing.LabelObject" Then
            ' The fill box is ticked only for a Solid brush; any other brush style leaves it
            ' unticked.
            If Me.localSelectedObject.BackBrush.BrushStyle = BrushMapperStyle.Solid Then
                Me.chkFill.Checked = True
            Else
                Me.chkFill.Checked = False
            End If
            Me.chooseColorFillColor.Color = CType(Me.localSelectedObject.BackBrush.Color, Color)
            ' The track bar shows transparency as the inverse of alpha: alpha 255 gives 0, and
            ' alpha 55 gives 200.
            Me.FillTransparncyTrackBar.Value = Math.Abs(255 - Me.localSelectedObject.BackBrush.Alpha)
        Else
            If Me.localSelectedObject.Brush.BrushStyle = BrushMapperStyle.Solid Then
                Me.chkFill.Checked = True
            Else
                Me.chkFill.Checked = False
            End If
            Me.chooseColorFillColor.Color = CType(Me.localSelectedObject.Brush.Color, Color)
            Me.FillTransparncyTrackBar.Value = Math.Abs(255 - Me.localSelectedObject.Brush.Alpha)
        End If

        ' The colour picker and track bar are usable only while fill is ticked.
        Me.chooseColorFillColor.Enabled = Me.chkFill.Checked
        Me.FillTransparncyTrackBar.Enabled = Me.chkFill.Checked
    End Sub

    Private Sub SetupTextSettings()
        Me.tabText.Controls.Add(Me.groupBoxText)
        If Me.localSelectedObject.GetType.ToString = "RalreVel.TickerDrawing.LabelObject" Then
            ' Near, Center and Far map to combo indices 0, 1 and 2, so the combo items must stay
            ' in that order.
            Dim alignVer = Me.localSelectedObject.LabelFont.LineAlignment
            If alignVer = System.Drawing.StringAlignment.Near Then
                Me.cmboTextVerticalAlign.SelectedIndex = 0
            ElseIf alignVer = System.Drawing.StringAlignment.Center Then
                Me.cmboTextVerticalAlign.SelectedIndex = 1
            ElseIf alignVer = System.Drawing.StringAlignment.Far Then
                Me.cmboTextVerticalAlign.SelectedIndex = 2
            End If

            Dim alignHor = Me.localSelectedObject.LabelFont.Alignment
            If alignHor = System.Drawing.StringAlignment.Near Then
                Me.cmboTextHorizontalAlign.SelectedIndex = 0
            ElseIf alignHor = System.Drawing.StringAlignment.Center Then
                Me.cmboTextHorizontalAlign.SelectedIndex = 1
            ElseIf alignHor = System.Drawing.StringAlignment.Far Then
                Me.cmboTextHorizontalAlign.SelectedIndex = 2
            End If

            Me.choserTextColor.Color = CType(Me.localSelectedObject.LabelFont.TextBrush.Color, Color)
            ' Text transparency uses the same inversion as the fill, so 255 minus alpha.
            Me.TransparncyTrackBar2.Value = Math.Abs(255 - Me.localSelectedObject.LabelFont.TextBrush.Alpha)
        Else
            ' Non-label objects use the same alignment mapping, read from ObjectFont.
            Dim alignVer = Me.localSelectedObject.ObjectFont.LineAlignment
            If alignVer = System.Drawing.StringAlignment.Near Then
                Me.cmboTextVerticalAlign.SelectedIndex = 0
            ElseIf alignVer = System.Drawing.StringAlignment.Center Then
                Me.cmboTextVerticalAlign.SelectedIndex = 1
            ElseIf alignVer = System.Drawing.StringAlignment.Far Then
                Me.cmboTextVerticalAlign.SelectedIndex = 2
            End If

            Dim alignHor = Me.localSelectedObject.ObjectFont.Alignment
            If alignHor = System.Drawing.StringAlignment.Near Then
                Me.cmboTextHorizontalAlign.SelectedIndex = 0
            ElseIf alignHor = System.Drawing.StringAlignment.Center Then
                Me.cmboTextHorizontalAlign.SelectedIndex = 1
            ElseIf alignHor = System.Drawing.StringAlignment.Far Then
                Me.cmboTextHorizontalAlign.SelectedIndex = 2
            End If

            Me.choserTextColor.Color = CType(Me.localSelectedObject.ObjectFont.TextBrush.Color, Color)
            Me.TransparncyTrackBar2.Value = Math.Abs(255 - Me.localSelectedObject.ObjectFont.TextBrush.Alpha)
        End If

    End Sub

    Private Sub SetupImageSettings()
        Me.tabImage.Controls.Add(Me.groupBoxImage)
        ' Unlike fill and text, the image track bar takes alpha directly, without inverting it.
        Me.trackImageTransparancy.Value = Me.localSelectedObject.Alpha
    End Sub

    Private Sub SetupTextLabelSettings()
        ' The text box is added straight to the text tab rather than inside a group.
        Me.tabText.Controls.Add(Me.txtTextLabel)
        Me.txtTextLabel.Text = Me.localSelectedObject.Text
    End Sub

    Private Sub SetupControlPointsSettings()
        Me.tabControlPoints.Controls.Add(Me.grpControlPoints)
        ' The counter picks the designer's numbered controls, so the first point uses lblPoint1,
        ' DTPValue1 and so on. The group must hold one numbered set for each control point.
        Dim i As Integer = 1

        For Each point As ObjectPoint In Me.localSelectedObject.ControlPoints
            Dim lblPoint As Label = Me.grpControlPoints.Controls("lblPoint" & i)
            Dim lblDate As Label = Me.grpControlPoints.Controls("lblDate" & i)
            Dim DTPValue As DateTimePicker = Me.grpControlPoints.Controls("DTPValue" & i)
            Dim lblValue As Label = Me.grpControlPoints.Controls("lblValue" & i)
            Dim txtValue As TextBox = Me.grpControlPoints.Controls("txtValue" & i)

            lblPoint.Visible = True
            lblDate.Visible = True
            DTPValue.Visible = True
            lblValue.Visible = True
            txtValue.Visible = True

            ' X is held as an OLE Automation date number, and Y is shown through
            ' convertDoubleData.
            DTPValue.Value = Date.FromOADate(point.X)
            txtValue.Text = cls_Globals.convertDoubleData(CStr(point.Y))

            ' Each pass grows the group to 5 px below the current text box, so after the loop it
            ' ends under the last shown row. With no points the size is unchanged.
            Me.grpControlPoints.Size = New Size(Me.grpControlPoints.Size.Width, txtValue.Location.Y + txtValue.Size.Height + 5)

            i += 1
        Next
    End Sub

    Private Sub SetupSplitSettings()
        Me.tabSplits.Controls.Add(Me.grpSplits)

        Me.lstSplits.Items.Clear()
        ' The splits come from onMainSelectedObject, not from the local copy.
        Dim lst As Single() = Me.onMainSelectedObject.Split

        ' Each Single is turned into a string by the loop variable, then checked and parsed back
        ' as a number.
        For Each ele As String In lst

            'list each spplit 
            If IsNumeric(ele) = True Then
                ' Items are named with their percentage, so a lookup by name drops duplicates. Two
                ' splits of 0.5 give a single item "50".
                If Me.lstSplits.Items.Find((CDbl(ele) * 100), False).Length <= 0 Then

                    Dim itm As ListViewItem = Me.lstSplits.Items.Add((CDbl(ele) * 100))
                    itm.Name = (CDbl(ele) * 100)
                End If
            End If
        Next
        Me.lstSplits.Sort()
        Me.checkDefaults()
    End Sub

    Private Sub SetupSizeSettings()

        ' This takes the last control on the colour tab without checking the count, so another
        ' group must already be on that tab.
        Dim lastTabControl As Control = Me.tabColorStyle.Controls(Me.tabColorStyle.Controls.Count - 1)

        Me.groupBoxSize.Location = New Point(Me.groupBoxSize.Location.X, lastTabControl.Location.Y + lastTabControl.Height + 7)
        Me.tabColorStyle.Controls.Add(Me.groupBoxSize)
        ' The radius spin box shows the object's Width.
        Me.numericUpDownRadius.Value = CDec(Me.localSelectedObject.Width)
        Me.numericUpDownRadius.Maximum = 1000
    End Sub


    Private Sub SetupTransparentSettings()

        ' On an empty colour tab the background group starts at y 6; otherwise it goes 7 px below
        ' the last control.
        If (Me.tabColorStyle.Controls.Count > 0) Then
            Dim lastTabControl As Control = Me.tabColorStyle.Controls(Me.tabColorStyle.Controls.Count - 1)
            Me.groupBoxBackground.Location = New Point(Me.groupBoxBackground.Location.X, lastTabControl.Location.Y + lastTabControl.Height + 7)
        Else
            Me.groupBoxBackground.Location = New Point(Me.groupBoxBackground.Location.X, 6)
        End If

        Me.tabColorStyle.Controls.Add(Me.groupBoxBackground)
        ' A Transparet of 0 unticks the box. The track bar shows 255 minus the value, so 55 gives
        ' 200.
        Me.BackGroundCheckBox.Checked = Me.localSelectedObject.Transparet <> 0
        Me.BGTransparncyTrackBar.Value = 255 - Me.localSelectedObject.Transparet
        Me.BGTransparncyTrackBar.Enabled = Me.BackGroundCheckBox.Checked

        ' A mirrored group puts the check box text right to left.
        If (groupBoxBackground.Mirrored) Then
            Me.BackGroundCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        End If
    End Sub

    ''' <summary>
    ''' Restacks each tab page's controls in the order they were added, each 7 px below the one
    ''' before, as the setup steps place the groups they stack themselves. Groups placed from the
    ''' designer, or that changed height after being placed, then neither overlap nor leave gaps. The
    ''' first control on a page keeps its position.
    ''' </summary>
    Private Sub ReArrangeControls()
        Try
            For Each tp As System.Windows.Forms.TabPage In Me.tabBackSettings.TabPages
                For i As Integer = 1 To tp.Controls.Count - 1
                    tp.Controls(i).Top = tp.Controls(i - 1).Bottom + 7
                Next
            Next
        Catch ex As Exception
            ' Errors are logged and swallowed, which can leave a page only partly restacked.
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub SetControlsSize()

        Try

            ' The height is the largest control bottom across every tab page, not just the visible
            ' one. A lowest bottom of 300 gives a panel 350 tall.
            Dim ContainerHeight As Integer = 0
            For Each tp As System.Windows.Forms.TabPage In Me.tabBackSettings.TabPages

                For Each ctl As System.Windows.Forms.Control In tp.Controls
                    ContainerHeight = Math.Max(ContainerHeight, ctl.Location.Y + ctl.Size.Height)
                Next
            Next
            Me.Panel1.Size = New Size(Me.tabBackSettings.Width, ContainerHeight + 50)
            ' The OK button goes 10 px below the panel, and the other buttons share its row.
            Me.btnOk.Location = New Point(Me.btnOk.Location.X, Me.Panel1.Location.Y + Me.Panel1.Size.Height + 10)
            Me.btnSetDrawingDefault.Location = New Point(Me.btnSetDrawingDefault.Location.X, Me.btnOk.Location.Y)
            Me.btnRestoreDrawingDefautls.Location = New Point(Me.btnRestoreDrawingDefautls.Location.X, Me.btnOk.Location.Y)
            Me.btnCancel.Location = New Point(Me.btnCancel.Location.X, Me.btnOk.Location.Y)
            ' The form ends 10 px below the button row.
            Me.Size = New Size(Me.Size.Width, Me.btnSetDrawingDefault.Location.Y + Me.btnSetDrawingDefault.Size.Height + 10)

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one alignment editor per property to grpTextAlignements. The first goes at (3, 15).
    ''' Each later one goes 5 px below the last control, and the group's height grows to fit it.
    ''' </summary>
    Private Sub CreateTextAlignementControl(ByVal conf As cls_DrawingPropertyConfig, ByVal prop As PropertyInfo)
        Dim obj As New cntrl_TextAlignementEditor(Me.ChartWinControl6, Me.localSelectedObject, prop, Nothing)
        obj.Text = conf.Text

        ' The captions are translated texts looked up by index in the "TechnicalDrawing" table.
        obj.SetVerticalText(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 13)))

        obj.SetVeticalComboText(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 25)), CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 24)), CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 23)))

        obj.Location = New Drawing.Point(3, 15)
        If (Me.grpTextAlignements.Controls.Count > 0) Then
            Dim lastObject As Control = Me.grpTextAlignements.Controls(Me.grpTextAlignements.Controls.Count - 1)
            obj.Location = New Drawing.Point(3, lastObject.Location.Y + lastObject.Height + 5)
            Me.grpTextAlignements.Height = obj.Location.Y + obj.Height + 3
        End If

        ' Any language other than "ENGLISH" mirrors the editor.
        If cls_Globals.language <> "ENGLISH" Then
            obj.MirrorAll()
        End If

        Me.grpTextAlignements.Controls.Add(obj)
    End Sub

    ''' <summary>
    ''' Only properties ending in "Split" that have a matching "Pens" property get a tab. For
    ''' example, FanSplit needs FanPens, and the editor gets the base name "Fan".
    ''' </summary>
    Private Sub CreateSplitPropertyEditor(ByVal prop As PropertyInfo)
        If prop.Name.EndsWith("Split") Then
            If Me.localSelectedObject.GetType.GetProperty(prop.Name.Replace("Split", "Pens")) Is Nothing Then
                Return
            End If

            Dim displayName As String = prop.Name
            ' The tab caption uses the EditableProperties text, falling back to the property name
            ' when the entry is missing or empty.
            If EditableProperties.ContainsKey(prop.Name) Then
                displayName = EditableProperties(prop.Name).Text
                If displayName = "" Then
                    displayName = prop.Name
                End If
            End If

            Dim tp1 As New TabPage
            Dim pnlDraw As New cntrl_PanleEx
            Dim pnlCaption As New cntrl_PanleEx
            Dim ctl As New SplitColorsControl
            Dim editor As New MultiSplitDrawingPropertiesEditoR(Me.ChartWinControl6, Me.localSelectedObject, Me.ImageList_style, prop.Name.Replace("Split", ""))

            ' The caption panel sits at the top, above a scrolling drawing panel at y 36 that
            ' holds the editor.
            tp1.Size = New Drawing.Size(447, 412)
            tp1.Padding = New Padding(3)
            tp1.Margin = New Padding(3)
            tp1.Text = displayName

            pnlDraw.Size = New Drawing.Size(422, 364)
            pnlDraw.Location = New Drawing.Point(12, 36)
            pnlDraw.AutoScroll = True
            pnlCaption.Size = New Drawing.Size(422, 34)
            pnlCaption.Location = New Drawing.Point(12, 0)

            ctl.Location = New Drawing.Point(0, 0)
            ctl.SetAsRowHeaders()
            ctl.SetLebelsText(CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 49)), CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 50)), CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 51)),
                              CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 52)), CStr(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 53)))

            editor.Parent = pnlDraw
            pnlDraw.Controls.Add(editor)
            pnlCaption.Controls.Add(ctl)
            tp1.Controls.Add(pnlCaption)
            tp1.Controls.Add(pnlDraw)

            Dim handle As IntPtr = Me.tabBackSettings.Handle ' To avoid the page not put at the right place because TabPage created not handled
            ' The new page goes before the last two pages, so the tab control needs at least two
            ' pages. With 5 pages it lands at index 3.
            Me.tabBackSettings.TabPages.Insert(Me.tabBackSettings.TabPages.Count - 2, tp1)
            If cls_Globals.language <> "ENGLISH" Then
                pnlDraw.Mirrored = True
                ctl.MirrorAll()
                editor.MirrorAll()
                ' When mirrored, the caption panel lines up 40 px right of ColumnCaptionPanel.
                pnlCaption.Location = New Drawing.Point(Me.ColumnCaptionPanel.Location.X + 40, Me.ColumnCaptionPanel.Location.Y)
            End If
        End If
    End Sub

End Class
