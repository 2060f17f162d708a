' Implements a floating toolbar that edits the text color, line color, fill color, line style and
' line width of one chart drawing. Setting Drawing runs LoadDrawing, which uses reflection on the
' drawing's type to decide which editors to show. It fills those editors with the drawing's
' current values, places the toolbar, and lays it out with ArrangeControls. Each editor event
' writes its value back to the drawing through late binding and calls ChartNeedRedraw on the
' chart. Chart and parentControl must be assigned before Drawing and before Show, because
' placement, layout and hosting all read them. A shared instance and a shared last drag position
' are kept across uses, and the toolbar closes whenever the main form deactivates or loses focus.
Imports RalreVel
Imports RalreVel.TickerDrawing
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Public Class frm_QuickDrawingsPropertiesEditor
    Implements ISyncronizable


#Region "Members & Properties"

    Public ReadOnly Property IsControlShown As Object
        Get
            Return m_isShown
        End Get
    End Property
    ''' <summary>
    ''' Set by Show and cleared by Close; MainFormLostFoucs and IsShown read it, so it tracks
    ''' whether the toolbar is currently hosted in parentControl.
    ''' </summary>
    Dim m_isShown As Boolean = False

    Public Property Chart As TickerChartChartControl
        Get
            Return m_chart
        End Get
        Set(ByVal value As TickerChartChartControl)
            m_chart = value
        End Set
    End Property
    Dim m_chart As TickerChartChartControl
    ''' <summary>
    ''' Late-bound on purpose: editors read and write members such as LinePen, Brush and ObjectFont
    ''' by name, so any drawing type exposing those members works. Assigning a value immediately
    ''' rebuilds the editors.
    ''' </summary>
    Public Property Drawing As Object
        Get
            Return m_drawing
        End Get
        Set(ByVal value As Object)
            m_drawing = value
            LoadDrawing()
        End Set
    End Property
    Dim m_drawing As Object
    ''' <summary>
    ''' Host container: Show adds the toolbar to its Controls, ArrangeControls keeps the toolbar
    ''' inside its bounds, and key presses are forwarded to its handle. Show and
    ''' pnlFormHandle_MouseUp use it without a null check.
    ''' </summary>
    Public parentControl As Control
    Dim toolTip As CBalloonToolTip
    ''' <summary>
    ''' Shared across instances so a position dragged by the user carries over to the next drawing;
    ''' Point.Empty means "place above the drawing instead".
    ''' </summary>
    Shared LastLocation As Point = Point.Empty
#End Region

#Region "Constructor"



    ''' <summary>
    ''' Used only to forward key presses to parentControl as WM_KEYDOWN (&amp;H100) messages.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function


    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        Me.DoubleBuffered = True
        ' User painting with double buffering avoids flicker while the toolbar is dragged and
        ' repainted on every move.
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)


        ' The toolbar is closed whenever the main form deactivates, loses focus or loses its
        ' handle; these handlers are removed again in the Disposed handler. Any failure while
        ' hooking them is ignored.
        Try
            If cls_Globals.MainFormReference IsNot Nothing Then
                AddHandler cls_Globals.MainFormReference.LostFocus, AddressOf MainFormLostFoucs
                AddHandler cls_Globals.MainFormReference.Deactivate, AddressOf MainFormLostFoucs
                AddHandler cls_Globals.MainFormReference.HandleDestroyed, AddressOf MainFormLostFoucs
            End If
        Catch ex As Exception

        End Try


        cmboLineStyle.BackColor = Color.White
        cmboLineSize.BackColor = Color.White
        ' Item order matters: LoadDrawing and the ItemSelected handlers translate between combo
        ' indexes and pen widths or dash styles purely by position.
        FillCmboStyle()
        FillCmboLineSize()

    End Sub

    ''' <summary>
    ''' Returns the topmost control point, the one with the smallest Y. The search starts from the
    ''' chart's bottom-right corner, so a point wins only if it lies above the chart's bottom edge.
    ''' For example, points (10,50) and (40,20) on an 800x600 chart give (40,20). If no point lies
    ''' above that edge, the corner itself is returned, and the result is rounded to integers.
    ''' </summary>
    Private Function FindMinPoint(ByVal obj As Object) As Point
        Dim min As PointF
        ' ToPoints is called late-bound on the drawing with its own ControlPoints; the result is
        ' compared against the chart control's size, so it is treated as being in that control's
        ' coordinates.
        Dim points() As PointF = obj.ToPoints(obj.ControlPoints)
        min = New PointF(m_chart.ChartWinControl1.Width, m_chart.ChartWinControl1.Height)
        For Each p In points
            If p.Y < min.Y Then

                min = p

            End If
        Next
        Return Point.Round(min)
    End Function
    Private Sub LoadDrawing()

        Try

            If m_drawing Is Nothing Then Exit Sub
            ' With no remembered position, the toolbar sits 10 pixels above the topmost point. For
            ' example, a point at Y 120 with a toolbar height of 30 gives Y 80. A negative result
            ' is pushed back inside the parent later by ArrangeControls.
            If LastLocation.IsEmpty Then

                Dim minp As Point = FindMinPoint(m_drawing)
                minp = New Point(minp.X, minp.Y - Me.Height - 10)
                Me.Location = minp
            Else
                Me.Location = LastLocation
            End If

            ' All optional editors are removed first and only those the new drawing supports are
            ' added back, so switching drawing types leaves no stale editors behind.
            Me.Controls.Remove(cciLinePenColor)
            Me.Controls.Remove(cmboLineSize)
            Me.Controls.Remove(cciFillColor)
            Me.Controls.Remove(cciTextColor)
            Me.Controls.Remove(cmboLineStyle)
            Dim tp As Type = Drawing.GetType()
            ' The text color editor appears only for drawings that have an ObjectFont property and
            ' no Split property.
            If tp.GetProperty("ObjectFont") IsNot Nothing AndAlso tp.GetProperty("Split") Is Nothing Then
                Me.Controls.Add(cciTextColor)
                cciTextColor.Color = m_drawing.ObjectFont.TextBrush.Color

            End If

            If tp.GetProperty("LinePen") IsNot Nothing Then
                Me.Controls.Add(cciLinePenColor)
                Me.Controls.Add(cmboLineSize)
                Me.Controls.Add(cmboLineStyle)

                cciLinePenColor.Color = m_drawing.LinePen.Color
                ' Widths 1 to 4 map to indexes 0 to 3. A width outside that range makes this
                ' assignment throw, so the remaining steps are skipped and the error is logged by
                ' the Catch block below.
                cmboLineSize.SelectedIndex = m_drawing.LinePen.Width - 1
                ' These indexes mirror the item order in FillCmboStyle. A dash style not listed
                ' here leaves the previous selection in place.
                Select Case m_drawing.LinePen.DashStyle
                    Case DashStyle.Dash
                        cmboLineStyle.SelectedIndex = 2
                    Case DashStyle.Dot
                        cmboLineStyle.SelectedIndex = 1
                    Case DashStyle.DashDot
                        cmboLineStyle.SelectedIndex = 3
                    Case DashStyle.DashDotDot
                        cmboLineStyle.SelectedIndex = 4
                    Case DashStyle.Solid
                        cmboLineStyle.SelectedIndex = 0

                End Select

            End If
            If tp.GetProperty("Brush") IsNot Nothing Then
                Me.Controls.Add(cciFillColor)
                cciFillColor.Color = m_drawing.Brush.Color
            End If

            ' Resets the action panels in case a mouse hover left one of them LightGray.
            Me.pnlShowProperties.BackColor = Me.BackColor
            Me.pnlCloneObject.BackColor = Me.BackColor
            Me.pnlRemoveObject.BackColor = Me.BackColor


            ArrangeControls()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)

        End Try

    End Sub
    ''' <summary>
    ''' Lays out the visible editors left to right with 6-pixel gaps, starting 2 pixels right of the
    ''' grip. For example, with the grip at X 0 and width 10, the first editor goes to X 12; if that
    ''' editor is 24 wide, the next goes to X 42. The form is then sized to end 6 pixels past
    ''' pnlRemoveObject.
    ''' </summary>
    Private Sub ArrangeControls()
        Dim newX As Integer
        Dim r As Control

        newX = Me.pnlFormHandle.Location.X + Me.pnlFormHandle.Width + 2
        r = cciTextColor
        If Me.Controls.Contains(r) Then
            r.Location = New Point(newX, r.Location.Y)
            newX = r.Location.X + r.Width + 6
        End If
        r = cciLinePenColor
        If Me.Controls.Contains(r) Then
            r.Location = New Point(newX, r.Location.Y)
            newX = r.Location.X + r.Width + 6
        End If
        r = cciFillColor
        If Me.Controls.Contains(r) Then
            r.Location = New Point(newX, r.Location.Y)
            newX = r.Location.X + r.Width + 6
        End If


        r = cmboLineStyle
        If Me.Controls.Contains(r) Then
            r.Location = New Point(newX, r.Location.Y)
            newX = r.Location.X + r.Width + 6
        End If
        r = cmboLineSize
        If Me.Controls.Contains(r) Then
            r.Location = New Point(newX, r.Location.Y)
            newX = r.Location.X + r.Width + 6
        End If

        r = pnlShowProperties

        If Me.Controls.Contains(r) Then
            r.Location = New Point(newX, r.Location.Y)
            newX = r.Location.X + r.Width + 6
        End If

        r = pnlCloneObject

        If Me.Controls.Contains(r) Then
            r.Location = New Point(newX, r.Location.Y)
            newX = r.Location.X + r.Width + 6
        End If

        r = pnlRemoveObject

        If Me.Controls.Contains(r) Then
            r.Location = New Point(newX, r.Location.Y)
            newX = r.Location.X + r.Width + 6
        End If

        Me.Width = pnlRemoveObject.Location.X + pnlRemoveObject.Width + 6

        ' The right and bottom edges are clamped first and the left and top edges last, so a
        ' toolbar larger than its parent ends up at the 6-pixel left or top margin.
        If parentControl IsNot Nothing Then
            If Me.Location.X + Me.Width > Me.parentControl.Width Then
                Me.Location = New Point(parentControl.Width - Me.Width - 6, Me.Location.Y)
            End If
            If Me.Location.Y + Me.Height > Me.parentControl.Height Then
                Me.Location = New Point(Me.Location.X, parentControl.Height - Me.Height - 6)
            End If
            If Me.Location.X <= 0 Then
                Me.Location = New Point(6, Me.Location.Y)
            End If
            If Me.Location.Y <= 0 Then
                Me.Location = New Point(Me.Location.X, 6)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds four items; index n stands for pen width n+1.
    ''' </summary>
    Private Sub FillCmboLineSize()
        Try

            Dim imc As ImagedComboItem
            imc = New ImagedComboItem(My.Resources.LineSize_1)
            imc.BackColor = Color.White
            imc.MouseOverColor = Color.FromArgb(200, 204, 202)
            cmboLineSize.AddItem(imc)

            imc = New ImagedComboItem(My.Resources.LineSize_2)
            imc.BackColor = Color.White
            imc.MouseOverColor = Color.FromArgb(200, 204, 202)
            cmboLineSize.AddItem(imc)

            imc = New ImagedComboItem(My.Resources.LineSize_3)
            imc.BackColor = Color.White
            imc.MouseOverColor = Color.FromArgb(200, 204, 202)
            cmboLineSize.AddItem(imc)

            imc = New ImagedComboItem(My.Resources.LineSize_4)
            imc.BackColor = Color.White
            imc.MouseOverColor = Color.FromArgb(200, 204, 202)
            cmboLineSize.AddItem(imc)

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Item order is Solid, Dot, Dash, DashDot, DashDotDot, matching indexes 0 to 4 in LoadDrawing
    ''' and cmboLineStyle_ItemSelected.
    ''' </summary>
    Private Sub FillCmboStyle()
        Try
            Dim imc As ImagedComboItem
            imc = New ImagedComboItem(My.Resources.LineStyle_Solid)
            imc.BackColor = Color.White
            imc.MouseOverColor = Color.FromArgb(200, 204, 202)
            cmboLineStyle.AddItem(imc)

            imc = New ImagedComboItem(My.Resources.LineStyles_Dotted)
            imc.BackColor = Color.White
            imc.MouseOverColor = Color.FromArgb(200, 204, 202)
            cmboLineStyle.AddItem(imc)

            imc = New ImagedComboItem(My.Resources.LineStyles_Dashed)
            imc.BackColor = Color.White
            imc.MouseOverColor = Color.FromArgb(200, 204, 202)
            cmboLineStyle.AddItem(imc)

            imc = New ImagedComboItem(My.Resources.LineStyles_DashDot)
            imc.BackColor = Color.White
            imc.MouseOverColor = Color.FromArgb(200, 204, 202)
            cmboLineStyle.AddItem(imc)


            imc = New ImagedComboItem(My.Resources.LineStyles_Dash2XDot)
            imc.BackColor = Color.White
            imc.MouseOverColor = Color.FromArgb(200, 204, 202)
            cmboLineStyle.AddItem(imc)

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)

        End Try
    End Sub
    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
        MyBase.OnSizeChanged(e)


    End Sub
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        ' Draws a 1-pixel gray border just inside the bounds; the right and bottom edges use
        ' Width-1 and Height-1 so they stay visible.
        e.Graphics.DrawRectangle(Pens.Gray, 0, 0, Width - 1, Height - 1)

    End Sub
    Private Sub frm_QuickDrawingsPropertiesEditor_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        ' Close only detaches the toolbar from its parent; it does not dispose it.
        Close()

    End Sub
#End Region

#Region "Class Global Funcs "
    Private Sub frm_QuickDrawingsPropertiesEditor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Lazily creates a shared instance and creates a new one only when the previous instance is
    ''' missing or disposed, so callers can always use the returned value.
    ''' </summary>
    Shared Property GlobalForm As frm_QuickDrawingsPropertiesEditor
        Get
            If m_GlobalForm Is Nothing OrElse m_GlobalForm.IsDisposed Then
                m_GlobalForm = New frm_QuickDrawingsPropertiesEditor()
            End If

            Return m_GlobalForm
        End Get
        Set(ByVal value As frm_QuickDrawingsPropertiesEditor)
            m_GlobalForm = value
        End Set
    End Property
    Shared m_GlobalForm As frm_QuickDrawingsPropertiesEditor
#End Region

#Region "Header"

    ''' <summary>
    ''' Draws the drag grip as two columns of 2x2 black squares at X 2 and X 6, one row every 4
    ''' pixels. The row count is the panel height divided by 4, converted to Integer.
    ''' </summary>
    Private Sub FormHandlePanel(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlFormHandle.Paint


        Dim NumberOfRows As Integer = pnlFormHandle.Height / 4
        Dim NumberOfCol As Integer = pnlFormHandle.Width / 2
        Dim starty As Integer
        starty = 2

        For c = 1 To NumberOfRows

            e.Graphics.FillRectangle(Brushes.Black, New Rectangle(2, starty, 2, 2))
            e.Graphics.FillRectangle(Brushes.Black, New Rectangle(6, starty, 2, 2))
            starty += 4
        Next


    End Sub
    Dim downLocation As Point = Point.Empty
    Private Sub pnlFormHandle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlFormHandle.MouseDown

        ' The grab point is stored relative to the grip panel.
        downLocation = e.Location
    End Sub
    Private Sub pnlFormHandle_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlFormHandle.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The grip moves together with the form, so moving the form by the mouse's offset from
            ' the grab point keeps the cursor over the same spot.
            Me.Location = New Point(Me.Location.X + (e.X - downLocation.X), Me.Location.Y + (e.Y - downLocation.Y))
        End If

    End Sub

    ''' <summary>
    ''' Remembers the dropped position for the next LoadDrawing. If the top-left corner ends up
    ''' outside the parent, the memory is cleared so the next toolbar is placed relative to its
    ''' drawing again.
    ''' </summary>
    Private Sub pnlFormHandle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlFormHandle.MouseUp
        downLocation = Point.Empty
        LastLocation = Me.Location
        If Me.Location.X < 0 OrElse Me.Location.X > parentControl.Width OrElse _
           Me.Location.Y < 0 OrElse Me.Location.Y > parentControl.Height Then
            LastLocation = Point.Empty
        End If

    End Sub
    Private Sub PanelClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlShowProperties.Click, pnlRemoveObject.Click, pnlCloneObject.Click

        ' The toolbar closes before the action runs; the sender's Tag selects the chart action,
        ' and a Tag outside 1 to 4 only closes the toolbar.
        Me.Close()
        Select Case sender.Tag
            Case 1
                m_chart.ShowTechnicalDrawingsPropertiesWindow()
                Exit Select
            Case 2
                m_chart.TechnicalDrawing_Clone()
                Exit Select
            Case 3
                m_chart.RemoveTechnicalDrawingObject()
                Exit Select
            Case 4
                m_chart.TechnicalDrawingsHideSelected()
        End Select
    End Sub

    Private Sub PanelPainted(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlShowProperties.Paint, pnlRemoveObject.Paint, pnlCloneObject.Paint
        e.Graphics.DrawRectangle(Pens.Gray, New Rectangle(0, 0, sender.Width - 1, sender.Height - 1))

    End Sub

    Private Sub PanelMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlShowProperties.MouseEnter, pnlRemoveObject.MouseEnter, pnlCloneObject.MouseEnter
        sender.BackColor = Color.LightGray
        ' The tooltip text is looked up by the panel's TabIndex, so changing tab order changes
        ' which text is shown.
        ToolTip1.SetToolTip(sender, cls_TextTranslation.ArabizingFormText("TechnicalDrawingTools", sender.TabIndex))
    End Sub
    Private Sub PanelMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlShowProperties.MouseLeave, pnlRemoveObject.MouseLeave, pnlCloneObject.MouseLeave
        sender.BackColor = Me.BackColor
        ToolTip1.Hide(sender)
    End Sub

#End Region

#Region "Event Raisers "
    ''' <summary>
    ''' Unlike the line color handler, this one has no Try block, so an exception from the
    ''' late-bound write reaches the caller.
    ''' </summary>
    Private Sub cciTextColor_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cciTextColor.ColorChanged
        If m_drawing Is Nothing Then Exit Sub
        m_drawing.ObjectFont.TextBrush.Color = cciTextColor.Color

        m_chart.ChartNeedRedraw()

    End Sub
    Private Sub cciLinePenColor_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cciLinePenColor.ColorChanged
        If m_drawing Is Nothing Then Exit Sub
        ' Any failure while setting the pen color or redrawing is swallowed without logging.
        Try
            m_drawing.LinePen.Color = cciLinePenColor.Color

            m_chart.ChartNeedRedraw()

        Catch
        End Try
    End Sub
    Private Sub cciFillColor_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cciFillColor.ColorChanged
        If m_drawing Is Nothing Then Exit Sub

        m_drawing.Brush.Color = cciFillColor.Color


        m_chart.ChartNeedRedraw()

    End Sub


    Private Sub lwbLinePenWidth_LineSizeChanged(ByVal sender As Object, ByVal e As ComboItem) Handles cmboLineSize.ItemSelected
        If m_drawing Is Nothing Then Exit Sub
        ' This is the inverse of LoadDrawing: index 0 gives width 1.
        m_drawing.LinePen.Width = cmboLineSize.SelectedIndex + 1




        m_chart.ChartNeedRedraw()

    End Sub


    ''' <summary>
    ''' Forwards key presses to the host as WM_KEYDOWN with lParam 1 (a repeat count of one), so
    ''' chart shortcuts keep working while the toolbar has focus.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        If parentControl IsNot Nothing Then
            SendMessage(parentControl.Handle, &H100, e.KeyValue, 1)
        End If

    End Sub
    ''' <summary>
    ''' Child controls consume keys before the form does, so their previews are forwarded the same
    ''' way. The two combo boxes are not in this list.
    ''' </summary>
    Private Sub pnlFormHandle_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles pnlFormHandle.PreviewKeyDown, _
                   pnlRemoveObject.PreviewKeyDown, _
                 pnlCloneObject.PreviewKeyDown, pnlShowProperties.PreviewKeyDown, _
                   cciLinePenColor.PreviewKeyDown, cciFillColor.PreviewKeyDown, cciTextColor.PreviewKeyDown
        If parentControl IsNot Nothing Then
            SendMessage(parentControl.Handle, &H100, e.KeyValue, 1)
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Detaches the main form handlers added in the constructor, so a disposed toolbar no longer
    ''' receives those events.
    ''' </summary>
    Private Sub frm_QuickDrawingsPropertiesEditor_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            If cls_Globals.MainFormReference IsNot Nothing Then
                RemoveHandler cls_Globals.MainFormReference.LostFocus, AddressOf MainFormLostFoucs
                RemoveHandler cls_Globals.MainFormReference.Deactivate, AddressOf MainFormLostFoucs
                RemoveHandler cls_Globals.MainFormReference.HandleDestroyed, AddressOf MainFormLostFoucs
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub MainFormLostFoucs(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This guard keeps main form events from acting on a toolbar that is already hidden.
        If Not m_isShown Then Exit Sub
        Me.Close()
    End Sub
    ''' <summary>
    ''' Requires parentControl to be set; the toolbar is hosted as a child control and brought above
    ''' the chart.
    ''' </summary>
    Public Sub Show()
        m_isShown = True
        parentControl.Controls.Add(Me)
        Me.BringToFront()
    End Sub
    ''' <summary>
    ''' Hides the toolbar by removing it from its parent rather than disposing it, so the same
    ''' instance can be shown again.
    ''' </summary>
    Public Sub Close()
        m_isShown = False
        If parentControl IsNot Nothing Then
            parentControl.Controls.Remove(Me)
        End If

    End Sub

    Protected Overrides Sub OnLocationChanged(ByVal e As System.EventArgs)
        MyBase.OnLocationChanged(e)
        ' Repaints immediately on every move so the border and grip stay correct while dragging.
        Me.Refresh()
    End Sub

    Public Sub PostHide() Implements ISyncronizable.PostHide
        Me.Close()
    End Sub

    ''' <summary>
    ''' The parent argument is ignored; the toolbar is always hosted in parentControl.
    ''' </summary>
    Public Sub PostShow(ByVal parent As System.Windows.Forms.Control) Implements ISyncronizable.PostShow
        Me.Show()
    End Sub

    Public Sub ReShow() Implements ISyncronizable.ReShow

    End Sub

    Public ReadOnly Property IsShown() As Boolean Implements ISyncronizable.IsShown
        Get
            Return m_isShown
        End Get
    End Property
    Dim showStatus As Integer = 0

    Public Sub OnSchedule() Implements ISyncronizable.OnSchedule


    End Sub
    Public Sub ReInvalidate() Implements ISyncronizable.ReInvalidate


    End Sub

    Private Sub cmboLineStyle_ItemSelected(ByVal sender As Object, ByVal selectedItem As ComboItem) Handles cmboLineStyle.ItemSelected
        Try
            If m_drawing Is Nothing Then Exit Sub
            ' Indexes follow FillCmboStyle's item order; any other index leaves the dash style
            ' unchanged but still redraws the chart.
            Select Case cmboLineStyle.SelectedIndex
                Case 0
                    m_drawing.LinePen.DashStyle = DashStyle.Solid
                Case 1
                    m_drawing.LinePen.DashStyle = DashStyle.Dot
                Case 2
                    m_drawing.LinePen.DashStyle = DashStyle.Dash
                Case 3
                    m_drawing.LinePen.DashStyle = DashStyle.DashDot
                Case 4
                    m_drawing.LinePen.DashStyle = DashStyle.DashDotDot
            End Select


            m_chart.ChartNeedRedraw()

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)

        End Try
    End Sub

    Public ReadOnly Property Priority() As Integer Implements ISyncronizable.Priority
        Get
            Return 2
        End Get
    End Property
End Class
