''' <summary>
''' Edits a list of horizontal line values, one editor control per line, stacked in a scrolling
''' panel whose last child is always an "Add New HLine" button. FillLines builds the editors from an
''' ArrayList of lines, and adding or removing one rebuilds the stack and calls
''' UpdateControlsLocations to lay it out again. When an editor's value changes, LineValueChanged
''' rejects a value another editor already holds and otherwise calls SortControls. The code indexes
''' editors as children 0 to Count-2 and assumes the button is the final child, so every change to
''' the panel must keep that order.
''' </summary>
Public Class HLineIndicatorsEditor


#Region "Prop"

    Public ReadOnly Property Lines() As cls_IndicatorsHorizantelLines()
        Get
            Dim ss As New List(Of cls_IndicatorsHorizantelLines)
            ' Stops at Count-2 so the trailing button is skipped, and the type test skips any
            ' other non-editor child.
            For I As Integer = 0 To Me.pnlContainerPanel.Controls.Count - 2 '-Last one is the button
                If TypeOf Me.pnlContainerPanel.Controls(I) Is cntrl_FormulaHLineEdit Then
                    ss.Add(CType(Me.pnlContainerPanel.Controls(I), cntrl_FormulaHLineEdit).Line)
                End If
            Next
            Return ss.ToArray()
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Vertical gap in pixels between stacked editors.
    ''' </summary>
    Dim ypadding As Integer = 5
    Dim yloc As Integer = 10
    ''' <summary>
    ''' Left margin in pixels shared by every editor and the button.
    ''' </summary>
    Dim xloc As Integer = 5
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

    End Sub
    Sub New(ByVal indicatorName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

        FillLines(indicatorName)
    End Sub
    Sub New(ByVal hlines As RalreVel.FormulaPackage)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

        FillLines(hlines)
    End Sub
    Sub FillLines(ByVal indicatorName As String)
        Dim hlines As ArrayList = cls_IndicatorsHorizantelLines.GethLines(indicatorName)
    End Sub
    Sub FillLines(ByVal hlines As RalreVel.FormulaPackage)
    End Sub
    Sub FillLines(ByVal lines As ArrayList)


        ' Clearing first means the editors from an earlier call are replaced, not added to.
        Me.pnlContainerPanel.Controls.Clear()

        Dim loc As Integer = 10

        For Each line As cls_IndicatorsHorizantelLines In lines
            Dim ctrl As New cntrl_FormulaHLineEdit(line)
            AddHandler ctrl.AddLineRequisted, AddressOf AddLineRequisted
            AddHandler ctrl.RemoveLineRequisted, AddressOf RemoveLineRequisted
            AddHandler ctrl.ValueChanged, AddressOf Me.LineValueChanged
            ctrl.Location = New Point(xloc, loc)
            ' Each editor starts at the previous top plus its height plus 5, so two editors 20
            ' pixels high sit at y 10 and 35 and leave loc at 60.
            loc += ypadding + ctrl.Height
            Me.pnlContainerPanel.Controls.Add(ctrl)
        Next
        ' The button is added last, after all editors, which the Count-2 loops and the Paint
        ' handler depend on.
        Dim btn As New Button
        btn.Location = New Point(xloc, loc + 5)
        btn.Size = New Size(296, btn.Size.Height)
        btn.Text = "Add New HLine"
        AddHandler btn.Click, AddressOf AddLineRequisted
        Me.pnlContainerPanel.Controls.Add(btn)
        Me.pnlContainerPanel.Height = loc + btn.Height + 10
    End Sub

    Sub SortControls()
        Try
            Dim ss As New List(Of cls_IndicatorsHorizantelLines)
            'collect all the values inside this container
            Dim ctrl As cntrl_FormulaHLineEdit
            ' Collects the line objects in panel order, then the sort and Reverse give them the
            ' reverse of their own sort order.
            For I As Integer = 0 To Me.pnlContainerPanel.Controls.Count - 2 '-Last one is the button
                ctrl = CType(Me.pnlContainerPanel.Controls(I), cntrl_FormulaHLineEdit)
                ss.Add(ctrl.Line)
            Next
            'sort them
            ss.Sort()
            ss.Reverse()
            'refill them in forward order
            Dim th As cntrl_FormulaHLineEdit
            ' The editor controls stay where they are and only their Line objects are reassigned,
            ' so panel order and the button position don't change.
            For I As Integer = 0 To Me.pnlContainerPanel.Controls.Count - 2 '-Last one is the button
                th = CType(Me.pnlContainerPanel.Controls(I), cntrl_FormulaHLineEdit)
                th.Line = ss(I)
                th.Invalidate()
            Next
            Me.pnlContainerPanel.Invalidate()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    Sub UpdateControlsLocations()
        Try
            ' An empty panel would make the button index below -1, so the method returns early.
            If Me.pnlContainerPanel.Controls.Count = 0 Then Return
            Dim Button As Button
            Dim loc As Integer = 10
            Dim ctrl As cntrl_FormulaHLineEdit

            For I As Integer = 0 To Me.pnlContainerPanel.Controls.Count - 2 '-Last one is the button
                ctrl = CType(Me.pnlContainerPanel.Controls(I), cntrl_FormulaHLineEdit)
                ' Restacks from y 10 with the same spacing as FillLines, so removals close gaps.
                ctrl.Location = New Point(xloc, loc)
                loc = loc + ypadding + ctrl.Height
            Next
            Button = Me.pnlContainerPanel.Controls(Me.pnlContainerPanel.Controls.Count - 1)
            ' With two 20-pixel editors, loc is 60 and the button goes to y 70, then the panel
            ' height is that loc plus padding plus twice the button height plus 10.
            Button.Location = New Point(xloc, loc + 10)
            loc = loc + ypadding + Button.Height
            Me.pnlContainerPanel.Height = loc + Button.Height + 10
            Me.pnlContainerPanel.Invalidate()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub
    Private Sub AddLineRequisted(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim ctrl As New cntrl_FormulaHLineEdit
            AddHandler ctrl.RemoveLineRequisted, AddressOf RemoveLineRequisted
            AddHandler ctrl.ValueChanged, AddressOf Me.LineValueChanged
            ' Copies the children out, inserts the new editor at index Count-1 so it lands just
            ' before the button, then re-adds all of them in that order so the button stays last.
            Dim arrControls(Me.pnlContainerPanel.Controls.Count - 1) As Control
            Me.pnlContainerPanel.Controls.CopyTo(arrControls, 0)
            Dim lControls As New List(Of Windows.Forms.Control)
            lControls.AddRange(arrControls)
            lControls.Insert(Me.pnlContainerPanel.Controls.Count - 1, ctrl)
            Me.pnlContainerPanel.Controls.Clear()
            Me.pnlContainerPanel.Controls.AddRange(lControls.ToArray())

            ' Focus goes to the new editor's value box so the user can type the line value at
            ' once.
            ctrl.txtLineValue.Focus()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        ' Runs outside the Try so the layout is recomputed even if the insertion threw.
        Me.UpdateControlsLocations()
    End Sub
    Private Sub RemoveLineRequisted(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender is the editor that asked to be removed; it is taken out of the panel and
        ' disposed before the remaining ones are restacked.
        Me.pnlContainerPanel.Controls.Remove(sender)
        CType(sender, Control).Dispose()
        Me.UpdateControlsLocations()
    End Sub
    Private Function util_ArraySortComparer(ByVal value1 As cls_IndicatorsHorizantelLines, ByVal value2 As cls_IndicatorsHorizantelLines) As Integer
        Return value1.Value.CompareTo(value2.Value)
    End Function
    Private Sub LineValueChanged(ByVal sender As Object, ByVal oldvalue As Double, ByVal newvalue As Double)
        Dim th As cntrl_FormulaHLineEdit
        For I As Integer = 0 To Me.pnlContainerPanel.Controls.Count - 2 '-Last one is the button
            th = CType(Me.pnlContainerPanel.Controls(I), cntrl_FormulaHLineEdit)
            ' A value that equals another editor's value is rolled back on the sender and no sort
            ' happens, which keeps the values distinct.
            If th.LineValue = newvalue AndAlso sender IsNot th Then
                sender.LineValue = oldvalue
                sender.Invalidate()
                Return
            End If
        Next

        ' Reached only when the new value is unique, so the list is re-sorted after every accepted
        ' change.
        Me.SortControls()
    End Sub
    Private Sub pnlContainerPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlContainerPanel.Paint
        If Me.pnlContainerPanel.Controls.Count = 0 Then Return
        ' The last child is the button, so the gray separator is drawn across the full width 8
        ' pixels above it.
        Dim pp As Point = Me.pnlContainerPanel.Controls(Me.pnlContainerPanel.Controls.Count - 1).Location
        e.Graphics.DrawLine(Pens.Gray, New PointF(0, pp.Y - 8), New PointF(Me.pnlContainerPanel.Width, pp.Y - 8))
    End Sub
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Styles are set again on load as well as in the constructors.
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
    End Sub
End Class
