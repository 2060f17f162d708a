' Copies edits from the style, text and image controls of the properties form onto the drawing
' object held in localSelectedObject, then asks ChartWinControl6 to redraw after each change. Most
' handlers choose their target by comparing the object's runtime type name with
' "RalreVel.TickerDrawing.LabelObject". A label object has its fill in BackBrush and its text in
' LabelFont, and every other object uses Brush and ObjectFont. Several handlers return early while
' isBooting is set, so values loaded into the controls at start-up are not written back. Each
' handler catches its exceptions and passes them to cls_Globals.ErrorLog, so a failed edit stops
' partway instead of reaching the form's event loop.
Partial Public Class frm_TechnicalDrawingProperties
    Inherits System.Windows.Forms.Form
    Implements ISyncronizable

    Private Sub cmboLineStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboLineStyle.SelectedIndexChanged
        Try
            If Me.isBooting Then Return
            ' Indices 0 to 4 choose a dash pattern and set the pen fully opaque (alpha 255). Index
            ' 5 keeps a solid pattern but sets alpha 0, so the line is drawn invisible. Any other
            ' index leaves the pen as it was but still triggers a redraw.
            Select Case Me.cmboLineStyle.SelectedIndex
                Case 0
                    Me.localSelectedObject.LinePen.DashStyle = Drawing2D.DashStyle.Solid
                    Me.localSelectedObject.LinePen.Alpha = 255
                Case 1
                    Me.localSelectedObject.LinePen.DashStyle = Drawing2D.DashStyle.Dash
                    Me.localSelectedObject.LinePen.Alpha = 255
                Case 2
                    Me.localSelectedObject.LinePen.DashStyle = Drawing2D.DashStyle.Dot
                    Me.localSelectedObject.LinePen.Alpha = 255
                Case 3
                    Me.localSelectedObject.LinePen.DashStyle = Drawing2D.DashStyle.DashDot
                    Me.localSelectedObject.LinePen.Alpha = 255
                Case 4
                    Me.localSelectedObject.LinePen.DashStyle = Drawing2D.DashStyle.DashDotDot
                    Me.localSelectedObject.LinePen.Alpha = 255
                Case 5
                    Me.localSelectedObject.LinePen.DashStyle = Drawing2D.DashStyle.Solid
                    Me.localSelectedObject.LinePen.Alpha = 0
            End Select
            ChartWinControl6.NeedRedraw()

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub chkFill_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFill.CheckedChanged
        Try
            ' Turning fill off only switches the brush style to Empty, and this handler leaves the
            ' brush colour and alpha untouched. There is no isBooting guard here, so a checked
            ' state set from code during load also writes the style.
            If Me.localSelectedObject.GetType.ToString = "RalreVel.TickerDrawing.LabelObject" Then
                If Me.chkFill.Checked Then
                    Me.localSelectedObject.BackBrush.BrushStyle = RalreVel.BrushMapperStyle.Solid
                Else
                    Me.localSelectedObject.BackBrush.BrushStyle = RalreVel.BrushMapperStyle.Empty
                End If
            Else
                If Me.chkFill.Checked Then
                    Me.localSelectedObject.Brush.BrushStyle = RalreVel.BrushMapperStyle.Solid
                Else
                    Me.localSelectedObject.Brush.BrushStyle = RalreVel.BrushMapperStyle.Empty
                End If
            End If
            ChartWinControl6.NeedRedraw()
            ' The fill colour picker and the fill transparency slider are usable only while fill
            ' is checked.
            Me.chooseColorFillColor.Enabled = Me.chkFill.Checked
            Me.FillTransparncyTrackBar.Enabled = Me.chkFill.Checked
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub cmboFillColor_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chooseColorFillColor.ColorChanged
        Try
            If Me.isBooting Then Return

            ' The picked colour replaces the brush colour but does not change its alpha, which the
            ' fill transparency slider sets separately.
            If Me.localSelectedObject.GetType.ToString = "RalreVel.TickerDrawing.LabelObject" Then
                Me.localSelectedObject.BackBrush.Color = Me.chooseColorFillColor.Color
            Else
                Me.localSelectedObject.Brush.Color = Me.chooseColorFillColor.Color
            End If
            ChartWinControl6.NeedRedraw()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub TransparancyTrack_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FillTransparncyTrackBar.ValueChanged
        Try
            ' The slider value is inverted into alpha, so the slider measures transparency rather
            ' than opacity. For example, 0 gives alpha 255 (opaque), 55 gives 200, and 255 gives
            ' 0.
            If Me.localSelectedObject.GetType.ToString = "RalreVel.TickerDrawing.LabelObject" Then
                Me.localSelectedObject.BackBrush.Alpha = Math.Abs(255 - Me.FillTransparncyTrackBar.Value)
            Else
                Me.localSelectedObject.Brush.alpha = Math.Abs(255 - Me.FillTransparncyTrackBar.Value)
            End If
            Me.ChartWinControl6.NeedRedraw()

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub cmboTextVerticalAlign_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboTextVerticalAlign.SelectedIndexChanged
        Try
            If Me.isBooting Then Return
            If Me.localSelectedObject.GetType.ToString = "RalreVel.TickerDrawing.LabelObject" Then
                ' Sets StringAlignment line (vertical) alignment: index 0 is Near (top), 1 is
                ' Center and 2 is Far (bottom). Other indices change nothing.
                Select Case Me.cmboTextVerticalAlign.SelectedIndex
                    Case 0 : Me.localSelectedObject.LabelFont.LineAlignment = StringAlignment.Near
                    Case 1 : Me.localSelectedObject.LabelFont.LineAlignment = StringAlignment.Center
                    Case 2 : Me.localSelectedObject.LabelFont.LineAlignment = StringAlignment.Far
                End Select
            Else
                Select Case Me.cmboTextVerticalAlign.SelectedIndex
                    Case 0 : Me.localSelectedObject.ObjectFont.LineAlignment = StringAlignment.Near
                    Case 1 : Me.localSelectedObject.ObjectFont.LineAlignment = StringAlignment.Center
                    Case 2 : Me.localSelectedObject.ObjectFont.LineAlignment = StringAlignment.Far
                End Select
            End If

            Me.ChartWinControl6.NeedRedraw()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub cmboTextHorizontalAlign_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboTextHorizontalAlign.SelectedIndexChanged
        Try
            If Me.isBooting Then Return

            If Me.localSelectedObject.GetType.ToString = "RalreVel.TickerDrawing.LabelObject" Then
                ' This mapping runs the opposite way from the vertical one: index 0 gives Far and
                ' 2 gives Near. If the combo items are reordered, both branches must change
                ' together.
                Select Case Me.cmboTextHorizontalAlign.SelectedIndex
                    Case 0 : Me.localSelectedObject.LabelFont.Alignment = StringAlignment.Far
                    Case 1 : Me.localSelectedObject.LabelFont.Alignment = StringAlignment.Center
                    Case 2 : Me.localSelectedObject.LabelFont.Alignment = StringAlignment.Near
                End Select
            Else
                Select Case Me.cmboTextHorizontalAlign.SelectedIndex
                    Case 0 : Me.localSelectedObject.ObjectFont.Alignment = StringAlignment.Far
                    Case 1 : Me.localSelectedObject.ObjectFont.Alignment = StringAlignment.Center
                    Case 2 : Me.localSelectedObject.ObjectFont.Alignment = StringAlignment.Near
                End Select
            End If


            ChartWinControl6.NeedRedraw()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub cmboTextColor_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles choserTextColor.ColorChanged
        Try
            If Me.isBooting Then Return
            ' Sets only the text brush colour; the text alpha comes from the separate text
            ' transparency slider.
            If Me.localSelectedObject.GetType.ToString = "RalreVel.TickerDrawing.LabelObject" Then
                Me.localSelectedObject.LabelFont.TextBrush.Color = Me.choserTextColor.Color
            Else
                Me.localSelectedObject.ObjectFont.TextBrush.Color = Me.choserTextColor.Color
            End If
            ChartWinControl6.NeedRedraw()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub trackTextTransparancy_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransparncyTrackBar2.ValueChanged
        Try
            If Me.isBooting Then Return
            ' Uses the same inversion as the fill slider: value 0 gives opaque text and 255 gives
            ' fully transparent text.
            If Me.localSelectedObject.GetType.ToString = "RalreVel.TickerDrawing.LabelObject" Then
                Me.localSelectedObject.LabelFont.TextBrush.Alpha = Math.Abs(255 - Me.TransparncyTrackBar2.Value)
            Else
                Me.localSelectedObject.ObjectFont.TextBrush.Alpha = Math.Abs(255 - Me.TransparncyTrackBar2.Value)
            End If
            Me.ChartWinControl6.NeedRedraw()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub btnTextFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTextFont.Click
        Try
            ' The dialog opens on the object's current font, and the Using block disposes it
            ' afterwards. Only an OK result writes the new font back and redraws, so Cancel leaves
            ' the object unchanged.
            Using selectFont As New FontDialog()
                If Me.localSelectedObject.GetType.ToString = "RalreVel.TickerDrawing.LabelObject" Then
                    selectFont.Font = Me.localSelectedObject.LabelFont.TextFont
                Else
                    selectFont.Font = Me.localSelectedObject.ObjectFont.TextFont
                End If

                If selectFont.ShowDialog() = Windows.Forms.DialogResult.[OK] Then
                    ' The type is checked again after the dialog closes, and the font is written
                    ' to the same holder it was read from.
                    If Me.localSelectedObject.GetType.ToString = "RalreVel.TickerDrawing.LabelObject" Then
                        Me.localSelectedObject.LabelFont.TextFont = selectFont.Font
                    Else
                        Me.localSelectedObject.ObjectFont.TextFont = selectFont.Font
                    End If
                    Me.ChartWinControl6.NeedRedraw()
                End If
            End Using
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub txtTextLabel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTextLabel.TextChanged
        Try
            ' Writes the whole text on every change, including changes made from code, and redraws
            ' each time.
            Me.localSelectedObject.Text = Me.txtTextLabel.Text
            ChartWinControl6.NeedRedraw()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub btnImageFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImageFile.Click
        Try
            Using selectImage As New OpenFileDialog()
                ' Each filter entry is a description and pattern pair. FilterIndex is 1-based, so
                ' 1 preselects the PNG entry.
                selectImage.Filter = "PNG (*.png)|*.png|Bitmap (*.bmp)|*.bmp|Jpeg (*.jpg)|*.jpg|GIF (*.gif)|*.gif|WMF (*.wmf)|*.wmf|TIFF (*.tif)|*.tif"
                selectImage.FilterIndex = 1
                selectImage.Title = "Pick an image to open..."
                ' Together these checks make the dialog return only an existing file. A selected
                ' shortcut is resolved to its target path rather than the link itself.
                selectImage.CheckFileExists = True
                selectImage.CheckPathExists = True
                selectImage.ValidateNames = True
                selectImage.DereferenceLinks = True
                selectImage.InitialDirectory = "C:\"
                If selectImage.ShowDialog(Me) = Windows.Forms.DialogResult.[OK] Then
                    ' On OK the file path is stored and ImageType is set to InScale. Choosing any
                    ' new file therefore resets an earlier image type to InScale.
                    Me.localSelectedObject.ImageFile = selectImage.FileName
                    Me.localSelectedObject.ImageType = RalreVel.TickerDrawing.ImageType.InScale
                    ChartWinControl6.NeedRedraw()
                End If
            End Using
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handled on Scroll, which WinForms raises for user moves of the slider but not when Value is
    ''' set from code, so loading the form does not write back here. Unlike the fill and text
    ''' sliders, the value goes to Alpha without inversion.
    ''' </summary>
    Private Sub trackImageTransparancy_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackImageTransparancy.Scroll
        Try
            Me.localSelectedObject.Alpha = Me.trackImageTransparancy.Value
            ChartWinControl6.NeedRedraw()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

End Class
