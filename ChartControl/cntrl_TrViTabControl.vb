''' <summary>
''' Replaces a standard TabControl with a panel that shows the tab titles as clickable labels in a
''' grey header strip. Each page's controls sit in a panel, and only one panel is visible at a time.
''' The owner constructors move each TabPage's child controls into a new hidden panel and link each
''' label to its panel through Tag. They then swap this control into the owner in place of the
''' original and lay everything out. Clicking a label bolds it and hides the previous panel, showing
''' its own. The header strip can also drag MoveForm and draws a close image that closes it, placed
''' on the left when Mirrored is set.
''' </summary>
Public Class cntrl_TrViTabControl
    Inherits Panel
#Region "properties defintion"
    ''' <summary>
    ''' Its Tag holds the panel currently shown; it stays Nothing until the first page has been
    ''' filled.
    ''' </summary>
    Private active_header As Label
    ''' <summary>
    ''' headers and tabsContents are filled together, so the same index gives a tab's label and its
    ''' panel.
    ''' </summary>
    Private headers As New List(Of Label)
    Private tabsContents As New List(Of Panel)
    ''' <summary>
    ''' Recomputed by ArrangeContents, and used by OnPaint for the background height, the separator
    ''' line and the marker.
    ''' </summary>
    Private titleAreaHeight As Integer = 20
    Private view_panel As New Panel
    Private WithEvents titlePanel As New Panel
    ''' <summary>
    ''' Maps each original TabPage to the panel that now holds its controls.
    ''' </summary>
    Public TabPages As New Dictionary(Of TabPage, Panel)
#End Region
    ''' <summary>
    ''' The form that header dragging moves and the close image closes; while it is Nothing,
    ''' dragging is skipped.
    ''' </summary>
    Private mf As Form
    Public Property MoveForm() As Form
        Get
            Return mf
        End Get
        Set(ByVal value As Form)
            mf = value
        End Set
    End Property
    ''' <summary>
    ''' ArrangeContents reads this only during layout, so changing it later does not move the
    ''' labels. The close hit area and its image follow the new value at once.
    ''' </summary>
    Private mirr As Boolean
    Public Property Mirrored() As Boolean
        Get
            Return mirr
        End Get
        Set(ByVal value As Boolean)
            mirr = value
        End Set
    End Property
#Region "controls constrictor"
    ''' <summary>
    ''' this constructor is used in the designer to create empty control
    ''' </summary>
    ''' <remarks></remarks>
    Sub New()
        ' The designer path fills no pages and attaches no strip mouse handlers, and closeImage
        ' stays Nothing, so TitlePainted draws nothing.
        Try
            Me.Controls.Add(view_panel)
            Me.Controls.Add(titlePanel)
        Catch ex As Exception
            ' Exceptions are passed to cls_Globals.ErrorLog and not rethrown; every handler in
            ' this class follows the same pattern.
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' this constructor is used to create this control from a normal windows forms tabControl
    ''' </summary>
    ''' <param name="owner">the control that hosting the tabcontrol</param>
    ''' <param name="cont">the tabcontrol</param>
    ''' <remarks></remarks>
    Sub New(ByVal owner As Control, ByVal cont As TabControl, Optional ByVal mirrord As Boolean = False)
        Try
            ' mirr is set before FillToTabControl because the layout inside it reads Mirrored;
            ' Size and Location are copied from cont before cont is removed.
            mirr = mirrord
            FillToTabControl(cont)
            ' Swaps controls in place: the TabControl leaves the owner and this control takes its
            ' slot at the copied location.
            owner.Controls.Remove(cont)
            owner.Controls.Add(Me)
            Me.Controls.Add(view_panel)
            Me.Controls.Add(titlePanel)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' this constructor is used to create this control from a normal windows forms tabControl
    ''' </summary>
    ''' <param name="owner">the control that hosting the tabcontrol</param>
    ''' <param name="cont">the tabcontrol</param>
    ''' <remarks></remarks>
    Sub New(ByVal owner As Form, ByVal cont As TabControl, Optional ByVal mirrord As Boolean = False)
        ' Same sequence as the Control overload, for a Form owner.
        Try
            mirr = mirrord
            FillToTabControl(cont)
            owner.Controls.Remove(cont)
            owner.Controls.Add(Me)
            Me.Controls.Add(view_panel)
            Me.Controls.Add(titlePanel)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    Private Sub FillToTabControl(ByVal cont As TabControl)
        Dim tmp_lbl As Label
        Dim tmp_tabpage As TabPage
        Dim tmp_panel As Panel
        Try
            'first the control self appearance
            closeImage = My.Resources.close_from_idle_state
            Me.BackColor = Color.White
            AddHandler titlePanel.MouseDown, AddressOf TitleMouseDown
            AddHandler titlePanel.MouseMove, AddressOf TitleMouseMove
            AddHandler titlePanel.MouseUp, AddressOf TitleMouseUp
            'now fill headers and contents
            Me.Size = cont.Size
            Me.Location = cont.Location
            Dim subControls As New List(Of Control)
            For Each tmp_tabpage In cont.TabPages
                'create a label to add to the contrl
                tmp_lbl = CreateLable(tmp_tabpage.Text)
                'create a new panel to store the conteant of the current tabpage
                tmp_panel = New Panel
                'get all sub controls in the current tabpage
                subControls.Clear()
                ' The children are copied to a separate list first, because moving them out of
                ' tmp_tabpage.Controls while enumerating that collection would break the loop.
                For Each subControl As Control In tmp_tabpage.Controls
                    subControls.Add(subControl)
                Next
                tmp_panel.Size = tmp_tabpage.Size
                ' ArrangeContents later moves every content panel to (0, 0).
                tmp_panel.Location = New Point(3, 3)
                'remove sub controls from tab page and add them to new panel
                For Each thing As Control In subControls
                    tmp_tabpage.Controls.Remove(thing)
                    tmp_panel.Controls.Add(thing)
                Next
                'hide this new panel toward showing it later
                tmp_panel.Visible = False
                'create relation between lable and the panel
                tmp_lbl.Tag = tmp_panel
                'add both label and panel to the tabs collections
                tabsContents.Add(tmp_panel)
                headers.Add(tmp_lbl)
                ' The first page becomes active; every later panel stays hidden until its label is
                ' clicked.
                If active_header Is Nothing Then
                    SetActive(tmp_lbl)
                End If
                'add label and panel to te control that will contain them
                titlePanel.Controls.Add(tmp_lbl)
                view_panel.Controls.Add(tmp_panel)
                TabPages.Add(tmp_tabpage, tmp_panel)
            Next
            ArrangeContents()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' XL is the running x of the labels and YL is the 23-pixel gap between them. YT holds the
    ''' tallest label, then the tallest panel.
    ''' </summary>
    Private Sub ArrangeContents()
        Dim XL As Integer = 10
        Dim YL As Integer = 23
        'first control the place of title
        Dim YT As Integer = 0
        Try
            Dim titleWidth As Integer = 0
            ' The active label gets a regular-style copy of its font before measuring, so its
            ' width matches the other labels; SetActive makes it bold again at the end.
            If Not active_header Is Nothing Then
                Dim measureFont As Font = active_header.Font
                active_header.Font = New Font(measureFont.Name, measureFont.Size)
                measureFont.Dispose()
            End If
            For Each lbl As Label In headers
                lbl.Location = New Point(XL, 10)
                ' A label at x 10 that is 40 wide puts the next label at 10 + 40 + 23 = 73.
                XL = lbl.Location.X + lbl.Width + YL
                If lbl.Height > YT Then YT = lbl.Height
            Next
            titleWidth = XL
            ' A tallest label of 13 gives 38. The strip is 33 high and the content area starts at
            ' y 43.
            titleAreaHeight = YT + 25
            'then arrange contents
            YT = 0
            For Each pnl As Panel In tabsContents
                pnl.Location = New Point(0, 0)
                If pnl.Height > YT Then YT = pnl.Height
                ' The content area is as wide as the label run or the widest panel, whichever is
                ' larger.
                If titleWidth < pnl.Width Then titleWidth = pnl.Width
            Next
            view_panel.Size = New Size(titleWidth, YT + 10)
            view_panel.Location = New Point(5, titleAreaHeight + 5)
            titlePanel.Location = New Point(0, 0)
            titlePanel.BackColor = Color.FromArgb(240, 240, 240)
            titlePanel.Size = New Size(Me.Width, titleAreaHeight - 5)
            If Mirrored Then
                For Each lbl As Label In headers
                    ' Reflects each label within the strip. In a 300-wide strip, a label at 10
                    ' that is 40 wide moves to 300 - 50 - 5 = 245.
                    Dim dif As Integer = lbl.Location.X + lbl.Width
                    lbl.Location = New Point(titlePanel.Width - dif - 5, lbl.Location.Y)
                    lbl.RightToLeft = Windows.Forms.RightToLeft.Yes
                Next
            End If
            Dim current As Label = active_header
            ' active_header is cleared so that SetActive's same-label early exit does not fire; it
            ' then bolds the label and shows its panel again.
            active_header = Nothing
            SetActive(current)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    Private Function CreateLable(ByVal txt As String) As Label
        Try
            Dim res As New Label
            res.Text = txt.Trim
            res.Font = New Font("Tahoma", 8)
            res.Cursor = Cursors.Hand
            res.AutoSize = True
            ' Labels share the drag handlers, so pressing on a label can also move the form; Click
            ' switches the tab.
            AddHandler res.MouseDown, AddressOf TitleMouseDown
            AddHandler res.MouseMove, AddressOf TitleMouseMove
            AddHandler res.MouseUp, AddressOf TitleMouseUp
            AddHandler res.Click, AddressOf lbl_clicked
            Return res
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Each switch creates a new Font and disposes the old one. Tag is read late-bound, so it must
    ''' hold the panel assigned in FillToTabControl.
    ''' </summary>
    Private Sub SetActive(ByVal lbl As Label)
        Try
            ' Clicking the active label again does nothing.
            If active_header Is lbl Then Exit Sub
            If Not active_header Is Nothing Then
                Dim oldFont As Font = active_header.Font
                active_header.Font = New Font(oldFont.Name, oldFont.Size)
                oldFont.Dispose()
                Dim tmp_tab As Object = active_header.Tag
                tmp_tab.Visible = False
            End If
            active_header = lbl
            Dim regularFont As Font = active_header.Font
            active_header.Font = New Font(regularFont.Name, regularFont.Size, FontStyle.Bold)
            regularFont.Dispose()
            Dim shownTab As Object = active_header.Tag
            shownTab.Visible = True
            ' Repaints so that the green marker moves under the new label.
            Refresh()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    Private Sub lbl_clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        SetActive(CType(sender, Label))
    End Sub
    ''' <summary>
    ''' The marker starts at titleAreaHeight - 3, below titlePanel, which ends at titleAreaHeight -
    ''' 5, so it shows in the gap above the separator line.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            Using bgBrush As New SolidBrush(Color.FromArgb(240, 240, 240))
                e.Graphics.FillRectangle(bgBrush, New Rectangle(0, 0, Me.Width, titleAreaHeight))
            End Using
            MyBase.OnPaint(e)
            Using linePen As New Pen(Color.FromArgb(200, 200, 200))
                e.Graphics.DrawLine(linePen, New Point(0, titleAreaHeight), New Point(Me.Width, titleAreaHeight))
            End Using
            If Not active_header Is Nothing Then
                Using markerBrush As New SolidBrush(Color.FromArgb(92, 184, 136))
                    e.Graphics.FillRectangle(markerBrush, New Rectangle(active_header.Location.X, titleAreaHeight - 3, active_header.Width, 3))
                End Using
            End If

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

#End Region
#Region "titleMovingEvents"
    ''' <summary>
    ''' Recorded in the sender's own coordinates; a drag moves the form by the offset from this
    ''' point.
    ''' </summary>
    Private downPoint As Point = Point.Empty
    Private Sub TitleMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Left AndAlso Not MoveForm Is Nothing Then
                ' Because the sender moves with the form, the pointer keeps its offset. A press at
                ' (50,10) followed by a move to (56,12) shifts the form by (6,2).
                MoveForm.Location = New Point(MoveForm.Location.X + (e.X - downPoint.X), MoveForm.Location.Y + (e.Y - downPoint.Y))
                Exit Sub
            End If
            ' The hit area is sized to the image and matches where TitlePainted draws it. Only
            ' events from the Panel count, so a label lying over it does not trigger it.
            Dim closeRect As Rectangle = New Rectangle(New Point(Me.Width - 27, 2), closeImage.Size)
            If mirr Then
                closeRect = New Rectangle(New Point(8, 2), closeImage.Size)
            End If
            If closeRect.Contains(e.Location) AndAlso TypeOf (sender) Is Panel Then
                ' The image is swapped and repainted only when the hover state changes.
                If Not close_image_focused Then
                    closeImage = My.Resources.close_form_mouse_hover
                    close_image_focused = True
                    titlePanel.Invalidate()
                End If
            ElseIf close_image_focused Then
                closeImage = My.Resources.close_from_idle_state
                close_image_focused = False
                titlePanel.Invalidate()
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    Private Sub TitleMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            downPoint = Point.Empty
            Dim closeRect As Rectangle = New Rectangle(New Point(Me.Width - 27, 2), closeImage.Size)
            If mirr Then
                closeRect = New Rectangle(New Point(8, 2), closeImage.Size)
            End If
            ' Releasing inside the close area of the strip sets Cancel on MoveForm and closes it.
            If closeRect.Contains(e.Location) AndAlso TypeOf (sender) Is Panel Then
                MoveForm.DialogResult = DialogResult.Cancel
                MoveForm.Close()
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    Private Sub TitleMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        downPoint = e.Location
    End Sub
#End Region
#Region "close button definition"
    ''' <summary>
    ''' Stays Nothing until FillToTabControl assigns it.
    ''' </summary>
    Private closeImage As Image
    Private close_image_focused As Boolean = False
    ''' <summary>
    ''' Draws at the same position as the hit rectangle used by the mouse handlers, which use
    ''' Me.Width; ArrangeContents gives titlePanel that same width.
    ''' </summary>
    Private Sub TitlePainted(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles titlePanel.Paint
        If closeImage Is Nothing Then Exit Sub
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        If Mirrored Then
            e.Graphics.DrawImage(closeImage, New Point(8, 2))
        Else
            e.Graphics.DrawImage(closeImage, New Point(titlePanel.Width - 27, 2))
        End If
    End Sub
#End Region
End Class
