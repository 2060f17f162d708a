' Builds and maintains an editor for a chart drawing's split levels and per-split pens, reaching
' them by reflection through properties named from an optional prefix plus "Split", "Pens" and
' "Strings". On load, FillSplitsSettings stacks one SplitColorsControl row per split, 40 pixels
' apart, then adds an add-split row when the drawing has no strings property, and sizes the form
' to fit. Edits in a row raise events whose handlers write into the drawing's arrays at the row's
' TabIndex and then ask the chart to redraw. Adding or removing a split builds arrays one element
' longer or shorter, assigns them back through reflection and reruns the layout.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports RalreVel
Imports RalreVel.TickerForm


Public Class MultiSplitDrawingPropertiesEditoR

    ''' <summary>
    ''' The drawing being edited, accessed late-bound. It is also stored as each row's Tag, so
    ''' handlers that read sender.Tag reach this same object.
    ''' </summary>
    Private myDrawing As Object
    Private il As ImageList
    Private ChartWinControl6 As ChartWinControl
    ''' <summary>
    ''' TransValueChanged turns this into the drawing's value as the absolute difference from 255,
    ''' so 0 gives 255 and 255 gives 0.
    ''' </summary>
    Private transValue As Integer
    Private maxTransValue As Integer = 255
    ''' <summary>
    ''' Set by MirrorAll. It is read only when rows and the new-split panel are created, so it
    ''' affects only controls built after it is set.
    ''' </summary>
    Private mirrord As Boolean = False
    ''' <summary>
    ''' The two gradient end colors for the header rules. MirrorAll swaps them so the gradient runs
    ''' the other way.
    ''' </summary>
    Private griColor1 As Color = Color.FromArgb(255, 255, 255, 255)
    Private griColor2 As Color = Color.FromArgb(255, 200, 200, 200)
    ''' <summary>
    ''' Resolved once in the constructor. If the drawing has no property with the built name, this
    ''' is Nothing, and the later GetValue calls fail inside the Try blocks, where the error is
    ''' logged.
    ''' </summary>
    Private floatProp As Reflection.PropertyInfo
    Private pensProp As Reflection.PropertyInfo
    ''' <summary>
    ''' Optional. When present, each row shows its text and the add-split row is never built.
    ''' </summary>
    Private stringProp As Reflection.PropertyInfo
    Private pnlTrendLine As SplitColorsControl
    Private pnlSplits As cntrl_PanleEx
    Private pnlNewSplit As cntrl_PanleEx
    Private pnlTopHeader As Panel
    Private pnlBottomHeader As Panel

    ''' <summary>
    ''' The name prefix picks which set of properties is edited: "Fib" looks up FibSplit, FibPens
    ''' and FibStrings, while the default empty prefix looks up Split, Pens and Strings.
    ''' </summary>
    Sub New(ByVal chart As ChartWinControl, ByVal drawing As Object, ByVal list As ImageList, Optional ByVal name As String = "")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ChartWinControl6 = chart
        myDrawing = drawing
        il = list
        floatProp = drawing.GetType.GetProperty(name & "Split")
        pensProp = drawing.GetType.GetProperty(name & "Pens")
        stringProp = drawing.GetType.GetProperty(name & "Strings")
        SetTextTranslation()
    End Sub

    Private Sub SetTextTranslation()
        If language = "ENGLISH" Then Exit Sub
    End Sub

    ''' <summary>
    ''' Builds the layout after the base load. Any exception is logged, so the form still opens.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        Try
            Me.FillSplitsSettings()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Configures a row for the drawing's main LinePen. A pen width of 0 stands for a hidden line,
    ''' so the checkbox is cleared in that case. The handlers wired here write straight back to
    ''' myDrawing.LinePen.
    ''' </summary>
    Private Sub FillPanelTrendLine(ByRef mainCtype As Object)
        Try
            Dim pos As New Point(0, 5)


            pnlTrendLine = New SplitColorsControl
            pnlTrendLine.Height = 40
            pnlTrendLine.SetAsTrendLineProperties()
            pnlTrendLine.SetComboImageList(il)
            pnlTrendLine.LineColor = mainCtype.LinePen.Color
            pnlTrendLine.LineSize = mainCtype.LinePen.Width
            pnlTrendLine.LineStyle = mainCtype.LinePen.DashStyle

            If myDrawing.LinePen.Width = 0 Then
                pnlTrendLine.EnableCheckBox.Checked = False
            Else
                pnlTrendLine.EnableCheckBox.Checked = True
            End If
            AddHandler pnlTrendLine.LineSizeChanged, AddressOf TrendControlLineSize
            AddHandler pnlTrendLine.LineStyleChanged, AddressOf TrendControlLineStyle
            AddHandler pnlTrendLine.ColorChanged, AddressOf TrendControlColor
            AddHandler pnlTrendLine.EnableLineChanged, AddressOf TrendControlEnabled

            pnlTrendLine.SettingNameLabelText = ArabizingFormText("TechnicalDrawing", 58)
            pnlTrendLine.Tag = myDrawing

            pnlTrendLine.Size = New Size(DrawingSplitsPropertiesPanel.Size.Width, pnlTrendLine.Height)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the row for split i. The shown value is a percentage rounded to 3 decimals, so 0.618
    ''' shows as 61.8. OriginalSplitValue keeps the raw fraction, which FillSplitsPanel and
    ''' RemoveSplitClicked use to match rows to array entries.
    ''' </summary>
    Private Function CreateSplitColorControl(ByVal splits As Single(), ByVal loc As Point, ByVal mainCtype As Object, ByVal i As Integer) As SplitColorsControl
        Dim scc As New SplitColorsControl
        scc.Height = 40

        scc.SplitValue = Math.Round(splits(i) * 100, 3)
        scc.OriginalSplitValue = splits(i)
        scc.Location = loc


        scc.SetComboImageList(il)

        ' The pens array is read as parallel to the splits array, so pen i styles split i.
        Dim ar = CType(pensProp.GetValue(mainCtype, Nothing), PenMapper())
        scc.LineColor = ar(i).Color
        scc.LineSize = ar(i).Width
        scc.LineStyle = ar(i).DashStyle

        If Not stringProp Is Nothing Then
            scc.SplitText = stringProp.GetValue(myDrawing, Nothing)(i)
        End If


        ' The add and remove handlers find the drawing through this Tag.
        scc.Tag = myDrawing

        scc.Width = DrawingSplitsPropertiesPanel.Width

        ' A width of 0 means the split line is disabled. SplitControlEnabled restores the row's
        ' LineSize when the box is checked again.
        If (ar(i).Width) = 0 Then
            scc.EnableCheckBox.Checked = False
        Else
            scc.EnableCheckBox.Checked = True
        End If

        AddHandler scc.LineSizeChanged, AddressOf SplitControlLineSize
        AddHandler scc.LineStyleChanged, AddressOf SplitControlLineStyle
        AddHandler scc.ColorChanged, AddressOf SplitControlColor
        AddHandler scc.SplitValueChanged, AddressOf SplitControlText
        AddHandler scc.EnableLineChanged, AddressOf SplitControlEnabled
        AddHandler scc.RemoveSplitRequisted, AddressOf RemoveSplitClicked
        ' Rows pick up mirroring only at creation, based on the flag MirrorAll sets.
        If mirrord Then
            scc.MirrorAll()
        End If
        Return scc
    End Function

    ''' <summary>
    ''' Has two paths. When the panel already holds rows, it reconciles: each split value is matched
    ''' to an existing row by OriginalSplitValue, which is reused and moved, and a new row is
    ''' created only when no match is found. Otherwise every row is built from scratch.
    ''' </summary>
    Private Sub FillSplitsPanel(ByRef mainCtype As Object)
        Try
            Dim loc As Point = Me.Location
            Dim pos As Point = New Point(0, 2)




            ' Read fresh on every call, so it reflects the arrays that add or remove has just
            ' assigned.
            Dim splits As Single() = floatProp.GetValue(mainCtype, Nothing)
            If Not pnlSplits Is Nothing AndAlso pnlSplits.Controls.Count > 0 Then
                For i As Integer = 0 To splits.Length - 1

                    Dim foundc As Control = Nothing
                    For Each c As Control In pnlSplits.Controls
                        Dim spr = splits(i)
                        ' Matching uses exact Single equality with the stored raw value.
                        ' SplitControlText refreshes OriginalSplitValue after an edit, so an
                        ' edited row still matches here.
                        If DirectCast(c, SplitColorsControl).OriginalSplitValue = spr Then
                            foundc = c
                            Exit For
                        End If
                    Next
                    If foundc Is Nothing Then
                        'only add

                        Dim splitctrl As SplitColorsControl = CreateSplitColorControl(splits, pos, mainCtype, i)
                        pnlSplits.Controls.Add(splitctrl)
                        ' The SplitControl handlers use TabIndex as the array index, so it must
                        ' track the split's current position.
                        splitctrl.TabIndex = i
                    Else
                        'keep the tab index but change the location only
                        foundc.TabIndex = i
                        foundc.Location = New Point(foundc.Location.X, pos.Y)
                    End If


                    ' Rows are spaced 40 pixels apart, which matches the row height set in
                    ' CreateSplitColorControl.
                    pos = New Point(pos.X, pos.Y + 40)
                Next
                ' Scrolling back to the top means the Y offsets just assigned line up with the
                ' visible area.
                pnlSplits.VerticalScroll.Value = 0
                Me.DrawingSplitsPropertiesPanel.VerticalScroll.Value = 0
                pnlSplits.VerticalScroll.Value = 0
            Else

                If pnlSplits Is Nothing Then
                    pnlSplits = New cntrl_PanleEx
                End If

                ' The clear here removes any rows left over, for example after
                ' RestoreDefaultsClicked, before the rebuild.
                pnlSplits.Controls.Clear()
                For i As Integer = 0 To splits.Length - 1
                    Dim splitctrl As SplitColorsControl = CreateSplitColorControl(splits, pos, mainCtype, i)
                    pnlSplits.Controls.Add(splitctrl)

                    pos = New Point(pos.X, pos.Y + 40)

                Next


            End If
            ' The height covers every row plus margins. With 3 splits, pos.Y is 2 + 120 = 122, so
            ' the panel is 127 pixels tall.
            pnlSplits.Size = New Size(Me.DrawingSplitsPropertiesPanel.Size.Width, pos.Y + 5)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the heading label, a thin top rule, the add-split row and a bottom rule, stacked from
    ''' (5,5). Both rules are painted with a gradient by DoMePainted.
    ''' </summary>
    Private Sub FillNewSplit(ByRef mainCtype As Object)
        Try


            pnlNewSplit = New cntrl_PanleEx


            Dim pos As New Point(5, 5)


            Dim lbl As New Label()
            lbl.Text = ArabizingFormText("TechnicalDrawing", 59)
            lbl.Font = New Font(lbl.Font.Name, 12)

            ' Placing the label at 5 minus half its height makes it straddle the top rule.
            lbl.Location = New Point(20, pos.Y - lbl.Height / 2)
            lbl.ForeColor = Color.Blue

            lbl.BackColor = Color.FromArgb(255, 255, 255, 255)
            pnlNewSplit.Controls.Add(lbl)
            pnlTopHeader = New Panel
            pnlTopHeader.Location = pos
            pnlTopHeader.Size = New Size(Me.DrawingSplitsPropertiesPanel.Width, 2)
            pnlTopHeader.BackColor = Color.Black
            AddHandler pnlTopHeader.Paint, AddressOf DoMePainted
            pnlNewSplit.Controls.Add(pnlTopHeader)

            ' The add row starts half a label height below the rule, so it clears the label.
            pos = New Point(pos.X, pos.Y + lbl.Height / 2)


            Dim addSplit As New SplitColorsControl
            addSplit.SetAsAddSplitControl()
            ' The row's Tag lets AddNewSplitClicked find the drawing.
            AddHandler addSplit.AddSplitRequisted, AddressOf AddNewSplitClicked
            addSplit.Location = pos
            addSplit.Tag = myDrawing
            addSplit.SetComboImageList(il)
            pnlNewSplit.Controls.Add(addSplit)

            pos = New Point(pos.X, pos.Y + addSplit.Height + 5)

            Me.pnlBottomHeader = New Panel
            pnlBottomHeader.Location = New Point(5, pos.Y)
            pnlBottomHeader.Size = New Size(Me.DrawingSplitsPropertiesPanel.Width - 10, 2)
            pnlBottomHeader.BackColor = Color.Black
            AddHandler pnlBottomHeader.Paint, AddressOf DoMePainted
            pnlNewSplit.Controls.Add(pnlBottomHeader)

            pos = New Point(pos.X, pos.Y + pnlBottomHeader.Height + 5)
            pnlNewSplit.Size = New Size(DrawingSplitsPropertiesPanel.Width, pos.Y)
            If mirrord Then
                pnlNewSplit.Mirrored = True
                addSplit.MirrorAll()
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The public entry point, rerun after every structural change. It places the splits panel,
    ''' then the new-split panel 5 pixels below it, and resizes the container and the form so both
    ''' grow or shrink with the split count.
    ''' </summary>
    Public Sub FillSplitsSettings()
        Try

            Dim mainCtype As Object = myDrawing
            Dim pos As New Point(0, 5)


            FillSplitsPanel(mainCtype)

            If Not DrawingSplitsPropertiesPanel.Controls.Contains(Me.pnlSplits) Then
                DrawingSplitsPropertiesPanel.Controls.Add(Me.pnlSplits)
            End If

            pos = New Point(pos.X, pos.Y + Me.pnlSplits.Height + 5)
            ' The new-split panel is built once, and only for drawings without a strings property.
            ' Later calls just move it.
            If Not DrawingSplitsPropertiesPanel.Controls.Contains(Me.pnlNewSplit) AndAlso stringProp Is Nothing Then
                FillNewSplit(mainCtype)
                DrawingSplitsPropertiesPanel.Controls.Add(Me.pnlNewSplit)
            End If

            ' It is repositioned on every call because the splits panel height may have changed.
            If pnlNewSplit IsNot Nothing Then
                pnlNewSplit.Location = pos
                pos = New Point(pos.X, pos.Y + pnlNewSplit.Height + 10)
            End If

            DrawingSplitsPropertiesPanel.Focus()
            DrawingSplitsPropertiesPanel.Height = pos.Y
            Me.Height = DrawingSplitsPropertiesPanel.Height
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the container, sets the flag read when rows are created, and swaps the gradient
    ''' colors.
    ''' </summary>
    Public Sub MirrorAll()

        DrawingSplitsPropertiesPanel.Mirrored = True
        Me.mirrord = True
        Dim t = griColor1
        griColor1 = griColor2
        griColor2 = t

    End Sub

#Region "TrendSplit"

    ''' <summary>
    ''' Converts the add row's percentage to a fraction rounded to 3 decimals and inserts it before
    ''' the first larger split, so ascending order is kept. For example, with splits {0.382, 0.618},
    ''' entering 50 gives 0.5 at index 1, and the result is {0.382, 0.5, 0.618}. A value larger than
    ''' every split is appended.
    ''' </summary>
    Private Sub AddNewSplitClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim splits() As Single = floatProp.GetValue(sender.Tag, Nothing)
            Dim pens() As PenMapper = pensProp.GetValue(sender.Tag, Nothing)
            Dim roundedNewVal As Single = Math.Round(sender.SplitValue / 100.0F, 3)
            Dim newPene As New PenMapper(sender.LineColor, sender.LineSize)
            newPene.DashStyle = sender.LineStyle
            Dim rowIndex As Integer = -1
            For i As Integer = 0 To splits.Length - 1
                If splits(i) > roundedNewVal Then
                    rowIndex = i
                    Exit For
                ElseIf splits(i) = roundedNewVal Then
                    ' An existing equal value ends the method without any change.
                    Return
                End If
            Next
            ' No larger split was found, so the new value goes at the end.
            If rowIndex = -1 Then
                rowIndex = splits.Length
            End If
            Dim newSplits() As Single = Array.CreateInstance(GetType(Single), splits.Length + 1)
            Dim newPens() As PenMapper = Array.CreateInstance(GetType(PenMapper), pens.Length + 1)
            Dim index As Integer = 0
            Dim newAdded As Boolean = False
            For i As Integer = 0 To newSplits.Length - 1
                ' After the insert, index stays equal to rowIndex, so the newAdded flag is what
                ' stops a second insert. The new pen goes in at the same position to keep both
                ' arrays parallel.
                If index = rowIndex AndAlso Not newAdded Then
                    newSplits(i) = roundedNewVal
                    newPens(i) = newPene
                    newAdded = True
                Else
                    newSplits(i) = splits(index)
                    newPens(i) = pens(index)
                    index += 1
                End If
            Next
            ' The new arrays are assigned through the property setters before the layout rerun
            ' reads them.
            floatProp.SetValue(sender.Tag, newSplits, Nothing)
            pensProp.SetValue(sender.Tag, newPens, Nothing)

            FillSplitsSettings()

            ChartWinControl6.NeedRedraw()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Finds the split whose value equals the row's OriginalSplitValue and copies every other
    ''' element. The Finally block reruns the layout and redraws even when nothing was found or an
    ''' error was logged.
    ''' </summary>
    Private Sub RemoveSplitClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Try
                Dim splits() As Single = floatProp.GetValue(sender.Tag, Nothing)
                Dim pens() As PenMapper = pensProp.GetValue(sender.Tag, Nothing)
                Dim item As Single = sender.OriginalSplitValue
                Dim rowIndex As Integer = -1
                For i As Integer = 0 To splits.Length - 1
                    If splits(i) = item Then
                        rowIndex = i
                        Exit For
                    End If
                Next
                If rowIndex = -1 Then Exit Sub
                Dim newSplits() As Single = Array.CreateInstance(GetType(Single), splits.Length - 1)
                Dim newPens() As PenMapper = Array.CreateInstance(GetType(PenMapper), pens.Length - 1)
                Dim index As Integer = 0
                For i As Integer = 0 To splits.Length - 1
                    If i <> rowIndex Then
                        newSplits(index) = splits(i)
                        newPens(index) = pens(i)
                        index += 1
                    End If
                    ' The loop stops once the shorter arrays are full.
                    If index = newPens.Length Then Exit For
                Next
                floatProp.SetValue(sender.Tag, newSplits, Nothing)
                pensProp.SetValue(sender.Tag, newPens, Nothing)
                ' The row is removed and disposed before the layout rerun, so the reconcile cannot
                ' match it.
                pnlSplits.Controls.Remove(sender)
                DirectCast(sender, Control).Dispose()
            Catch ex As Exception
                cls_Globals.ErrorLog(ex)
            End Try
        Finally
            FillSplitsSettings()
            ChartWinControl6.NeedRedraw()
        End Try
    End Sub

    ''' <summary>
    ''' For example, a transValue of 55 gives 200.
    ''' </summary>
    Private Sub TransValueChanged()
        myDrawing.Transparet = Math.Abs(255 - transValue)
        ChartWinControl6.NeedRedraw()
    End Sub

    Private Sub TrendControlLineSize(ByVal sender As Object, ByVal e As System.EventArgs)
        myDrawing.LinePen.Width = sender.LineSize
        ChartWinControl6.NeedRedraw()
    End Sub

    Private Sub TrendControlLineStyle(ByVal sender As Object, ByVal e As System.EventArgs)
        myDrawing.LinePen.DashStyle = sender.LineStyle
        ChartWinControl6.NeedRedraw()
    End Sub

    Private Sub TrendControlColor(ByVal sender As Object, ByVal e As System.EventArgs)
        myDrawing.LinePen.Color = sender.LineColor
        ChartWinControl6.NeedRedraw()
    End Sub

    ''' <summary>
    ''' Toggles the main line between the row's LineSize and width 0.
    ''' </summary>
    Private Sub TrendControlEnabled(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.EnableCheckBox.Checked Then
            myDrawing.LinePen.Width = sender.LineSize
        Else
            myDrawing.LinePen.Width = 0
        End If
        ChartWinControl6.NeedRefresh()
    End Sub
#End Region

#Region "SplitsControls"
    ''' <summary>
    ''' Changes the element at the row's TabIndex in the array returned by the Pens property, with
    ''' no SetValue call afterwards.
    ''' </summary>
    Private Sub SplitControlLineSize(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ar = CType(pensProp.GetValue(myDrawing, Nothing), PenMapper())
        ar(sender.TabIndex).Width = sender.LineSize
        ChartWinControl6.NeedRedraw()
    End Sub

    Private Sub SplitControlLineStyle(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ar = CType(pensProp.GetValue(myDrawing, Nothing), PenMapper())
        ar(sender.TabIndex).DashStyle = sender.LineStyle
        ChartWinControl6.NeedRedraw()
    End Sub

    Private Sub SplitControlColor(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ar = CType(pensProp.GetValue(myDrawing, Nothing), PenMapper())
        ar(sender.TabIndex).Color = sender.LineColor
        ChartWinControl6.NeedRedraw()
    End Sub

    ''' <summary>
    ''' Converts the percentage to a fraction rounded to 4 decimals, so 61.8 becomes 0.618.
    ''' OriginalSplitValue is refreshed so later reconciles and removals still match this row.
    ''' </summary>
    Private Sub SplitControlText(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ar = CType(floatProp.GetValue(myDrawing, Nothing), Single())
        ar(sender.TabIndex) = Math.Round(sender.SplitValue / 100, 4)
        sender.OriginalSplitValue = ar(sender.TabIndex)
        ChartWinControl6.NeedRedraw()
    End Sub

    ''' <summary>
    ''' Stores width 0 to hide the split line, or the row's LineSize to show it again.
    ''' </summary>
    Private Sub SplitControlEnabled(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ar = CType(pensProp.GetValue(myDrawing, Nothing), PenMapper())
        If sender.EnableCheckBox.Checked Then
            ar(sender.TabIndex).Width = sender.LineSize
        Else
            ar(sender.TabIndex).Width = 0
        End If
        ChartWinControl6.NeedRefresh()
    End Sub

#End Region

#Region "Paint"
    ''' <summary>
    ''' Once both rules exist, it also fills them with the gradient by drawing on graphics created
    ''' from each panel.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        If Not Me.pnlBottomHeader Is Nothing AndAlso Not Me.pnlTopHeader Is Nothing Then

            Using griBrush As New LinearGradientBrush(New Point(0, 0), New Point(pnlTopHeader.Width, pnlTopHeader.Height), griColor1, griColor2)
                Using gTop As Graphics = Me.pnlTopHeader.CreateGraphics
                    gTop.FillRectangle(griBrush, New Rectangle(0, 0, Me.pnlTopHeader.Width, Me.pnlTopHeader.Height))
                End Using
                Using gBottom As Graphics = Me.pnlBottomHeader.CreateGraphics
                    gBottom.FillRectangle(griBrush, New Rectangle(0, 0, Me.pnlTopHeader.Width, Me.pnlTopHeader.Height))
                End Using
            End Using
        End If

    End Sub


    ''' <summary>
    ''' Fills the area being repainted with a gradient running from its top-left to its bottom-right
    ''' corner.
    ''' </summary>
    Private Sub DoMePainted(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        Using griBrush As New LinearGradientBrush(New Point(0, 0), New Point(e.ClipRectangle.Width, e.ClipRectangle.Height), griColor1, griColor2)
            e.Graphics.FillRectangle(griBrush, New Rectangle(0, 0, e.ClipRectangle.Width, e.ClipRectangle.Height))
        End Using

    End Sub

#End Region

#Region "All Controls"

    ''' <summary>
    ''' Creates a fresh instance of the drawing's type through its parameterless constructor, copies
    ''' its default splits and pens onto the drawing, and clears the rows. The clear makes
    ''' FillSplitsPanel rebuild from scratch instead of reconciling.
    ''' </summary>
    Private Sub RestoreDefaultsClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim backupCopy = Activator.CreateInstance(myDrawing.GetType())
        Dim splits() As Single = floatProp.GetValue(backupCopy, Nothing)
        Dim pens() As PenMapper = pensProp.GetValue(backupCopy, Nothing)
        floatProp.SetValue(myDrawing, splits, Nothing)
        pensProp.SetValue(myDrawing, pens, Nothing)
        pnlSplits.Controls.Clear()
        FillSplitsSettings()
        ChartWinControl6.NeedRedraw()
    End Sub

#End Region


End Class
