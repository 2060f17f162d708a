' Hosts the editor for one chart line: a split value or name, a colour, a line size from 1 to 4, a
' dash style and a transparency amount, and reports each user change through its own event. Public
' properties push values in and move the matching handle or combo selection, while mouse, key and
' dialog handlers update the same private fields and then raise the event. The isbooting and
' exit_change flags mark updates made in code, so the colour chooser and the style combo do not
' report them as user changes. A host picks one layout with the SetAs methods. It should set
' MaxTransparncyValue before TransparncyValue, and call SetComboImageList before setting
' LineStyle, because both setters depend on that earlier state.
Imports System.Drawing.Drawing2D
Public Class SplitColorsControl
    ''' <summary>
    ''' Shared by all instances and seeded once, so every control draws from one sequence;
    ''' SetAsAddSplitControl uses it to pick a starting colour.
    ''' </summary>
    Private Shared rand As New Random(Environment.TickCount)
    Private xs() As Integer
    ''' <summary>
    ''' Current line size, kept in 1 to 4 by RefreshLineSizePanel and the drag handler; ls - 1
    ''' indexes xs.
    ''' </summary>
    Private ls As Integer = 1
    ''' <summary>
    ''' Last committed split value. The text box falls back to it when its text does not parse, and
    ''' change events fire only when a parsed value differs from it.
    ''' </summary>
    Private splValue As Single
    ''' <summary>
    ''' True while LineColor is being assigned in code, so the chooser's ColorChanged is not
    ''' forwarded.
    ''' </summary>
    Private isbooting As Boolean = False

    Public Event LineSizeChanged As EventHandler
    Public Event LineStyleChanged As EventHandler
    Public Event ColorChanged As EventHandler
    Public Event EnableLineChanged As EventHandler
    Public Event SplitValueChanged As EventHandler
    Public Event TransparncyValueChanged As EventHandler
    Public Event AddSplitRequisted As EventHandler
    Public Event RemoveSplitRequisted As EventHandler

    Private splText As String

    Private maxTransValue As Integer
    Private transValue As Integer
    ''' <summary>
    ''' 1-based stop index of the line-style handle; the drag handler keeps it in 1 to 3 to match
    ''' the three stops of LineStyleHandleX.
    ''' </summary>
    Private lis As Integer
    Private lstyle As Drawing2D.DashStyle
    Private m_originalSplitValue As Single

#Region "Public prop"
    Public Property LineSize() As Integer
        Get
            Return ls
        End Get
        Set(ByVal value As Integer)
            ls = value
            ' Out-of-range values are clamped by RefreshLineSizePanel and written back to ls, so
            ' reading LineSize after setting 9 gives 4.
            RefreshLineSizePanel()
        End Set
    End Property
    Public Property LineColor() As Color
        Get
            Return splitColorChooser.Color
        End Get
        Set(ByVal value As Color)
            ' Raising isbooting around the assignment keeps splitColorChooser_ColorChanged from
            ' raising ColorChanged for a colour set in code.
            isbooting = True
            splitColorChooser.Color = value
            isbooting = False
        End Set
    End Property
    Public Property SplitValue() As Single
        Get
            ' Reads the live text first, so an edit not yet committed by Leave or Enter is still
            ' returned. If the text does not parse as a Single in the current culture, the last
            ' committed splValue is returned instead.
            Try
                Return Single.Parse(SplitValueTextBox.Text)
            Catch ex As Exception
                Return splValue
            End Try
        End Get
        Set(ByVal value As Single)
            ' Switches the control to value mode: the editable value panel is shown and the name
            ' label hidden, the reverse of SplitText.
            splValue = value
            SplitValuePanel.Visible = True
            SplitValueTextBox.Text = value.ToString
            SplitSettingsNameLabel.Visible = False
        End Set
    End Property
    Public Property SplitText() As String
        Get
            Return splText
        End Get
        Set(ByVal value As String)
            ' Switches to name mode: the value panel and both split buttons are hidden and the
            ' enable check box is shown, so the line can only be switched on or off and styled.
            splText = value
            SplitSettingsNameLabel.Visible = True
            SplitSettingsNameLabel.Text = value
            SplitValuePanel.Visible = False
            AddSplitButton.Visible = False
            RemoveSplitButton.Visible = False
            EnableControlCheckBox.Visible = True
        End Set
    End Property
    Public Property MaxTransparncyValue() As Integer
        Get
            Return maxTransValue
        End Get
        Set(ByVal value As Integer)
            maxTransValue = value
        End Set
    End Property
    Public Property TransparncyValue() As Integer
        Get
            Return transValue
        End Get
        Set(ByVal value As Integer)
            transValue = value
            ' The handle moves at once, so MaxTransparncyValue must already be set. For example,
            ' 50 of 100 on a 120-pixel bar with a 20-pixel handle puts the handle at x = 50.
            RefreashTransBar()
        End Set
    End Property
    Public Property LineStyle() As Drawing2D.DashStyle
        Get
            Return lstyle
        End Get
        Set(ByVal value As Drawing2D.DashStyle)
            lstyle = value
            ' RefreshLineStylePanel selects the matching combo item under exit_change, so setting
            ' this in code raises no LineStyleChanged; the combo must already hold its five items.
            RefreshLineStylePanel()
        End Set
    End Property
    Public ReadOnly Property EnableCheckBox() As CheckBox
        Get
            Return EnableControlCheckBox
        End Get
    End Property
    Public ReadOnly Property SplitTextBox() As TextBox
        Get
            Return SplitValueTextBox
        End Get
    End Property
    ''' <summary>
    ''' Declared without a type, so it is Object; the setter converts with CStr.
    ''' </summary>
    Public Property SettingNameLabelText()
        Get
            Return SplitSettingsNameLabel.Text
        End Get
        Set(ByVal value)
            SplitSettingsNameLabel.Text = CStr(value)
        End Set
    End Property
    Public Property OriginalSplitValue() As Single
        Get
            Return m_originalSplitValue
        End Get
        Set(ByVal value As Single)
            m_originalSplitValue = value
        End Set
    End Property

#End Region

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Left edges of the four line-size stops; RefreshLineSizePanel, the drag handler and the
        ' click handler all index this array.
        xs = New Integer() {0, 27, 60, 89}
        GetColorDialog.AnyColor = True
        GetColorDialog.FullOpen = True
        GetColorDialog.SolidColorOnly = False
        ' Thirteen preset colours. ToWin32 keeps only red, green and blue, so the zero alpha has
        ' no effect. SetAsAddSplitControl picks one at random with rand.Next(0, 13), which yields
        ' 0 to 12, matching the count.
        GetColorDialog.CustomColors = New Integer() {ColorTranslator.ToWin32(Color.FromArgb(0, 245, 40, 40)), _
                                                     ColorTranslator.ToWin32(Color.FromArgb(0, 149, 204, 40)), _
                                                     ColorTranslator.ToWin32(Color.FromArgb(0, 40, 204, 40)), _
                                                     ColorTranslator.ToWin32(Color.FromArgb(0, 40, 204, 149)), _
                                                     ColorTranslator.ToWin32(Color.FromArgb(0, 40, 40, 204)), _
                                                     ColorTranslator.ToWin32(Color.FromArgb(0, 204, 40, 40)), _
                                                     ColorTranslator.ToWin32(Color.FromArgb(0, 149, 40, 204)), _
                                                     ColorTranslator.ToWin32(Color.FromArgb(0, 204, 40, 149)), _
                                                     ColorTranslator.ToWin32(Color.FromArgb(0, 64, 131, 142)), _
                                                     ColorTranslator.ToWin32(Color.FromArgb(0, 125, 27, 139)), _
                                                     ColorTranslator.ToWin32(Color.FromArgb(0, 40, 149, 204)), _
                                                     ColorTranslator.ToWin32(Color.FromArgb(0, 204, 149, 40)), _
                                                     ColorTranslator.ToWin32(Color.FromArgb(0, 142, 131, 64)) _
                                                     }

        EnableCheckBox.AutoSize = False
        SplitSettingsNameLabel.AutoSize = False
        ' Centres the name label in the gap between the check box's right edge and the combo's
        ' left edge. With the check box ending at 25, the combo at 125 and a 40-pixel label, it
        ' lands at 25 + 50 - 20 = 55.
        SplitSettingsNameLabel.Location = New Point((EnableControlCheckBox.Location.X + EnableControlCheckBox.Width) + ((LineStyleComboBox.Location.X - (EnableControlCheckBox.Location.X + EnableControlCheckBox.Width)) / 2) - (SplitSettingsNameLabel.Width / 2), SplitSettingsNameLabel.Location.Y)
    End Sub
    ''' <summary>
    ''' Shadows rather than overrides, so this setter runs only when called through a
    ''' SplitColorsControl reference; it keeps DrawingSettingsPanel 3 pixels narrower than the
    ''' control.
    ''' </summary>
    Public Shadows Property Width() As Integer
        Get
            Return MyBase.Width
        End Get
        Set(ByVal value As Integer)
            MyBase.Width = value
            DrawingSettingsPanel.Width = value - 3
        End Set
    End Property
    Public Sub MirrorAll()
        SplitSettingsPanel.Mirrored = True
        RowsHeadersPanel.Mirrored = True
    End Sub
    Public Sub SetFillLabelText(ByVal txt As String)
        BackGroundSettingsLabel.Text = txt
        TransparentGroupBox.Text = txt
    End Sub
    Public Sub SetLebelsText(ByVal txt1 As String, ByVal txt2 As String, ByVal txt3 As String, ByVal txt4 As String, ByVal txt5 As String)
        Label1.Text = txt1
        Label2.Text = txt2
        Label3.Text = txt3
        Label4.Text = txt4
        Label5.Text = txt5
    End Sub
    ''' <summary>
    ''' The five items take images 0 to 4. The image list must be in the order Solid, Dash, Dot,
    ''' DashDot, DashDotDot to agree with the index mapping in RefreshLineStylePanel and the combo
    ''' handler.
    ''' </summary>
    Public Sub SetComboImageList(ByVal il As ImageList)
        LineStyleComboBox.ImageList = il
        LineStyleComboBox.Items.Clear()
        Dim item0 As New ComboBoxIconItem
        item0.ImageIndex = 0
        item0.Text = ""
        Dim item1 As New ComboBoxIconItem
        item1.ImageIndex = 1
        item1.Text = ""
        Dim item2 As New ComboBoxIconItem
        item2.ImageIndex = 2
        item2.Text = ""
        Dim item3 As New ComboBoxIconItem
        item3.ImageIndex = 3
        item3.Text = ""
        Dim item4 As New ComboBoxIconItem
        item4.ImageIndex = 4
        item4.Text = ""
        LineStyleComboBox.Items.AddRange(New Object() {item0, item1, item2, item3, item4})
        ' This selection change runs FontStyleComboBox_SelectedIndexChanged with exit_change
        ' false, so filling the combo sets LineStyle to Solid and raises LineStyleChanged.
        LineStyleComboBox.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Shows the name label with fixed text in place of the value editor; unlike SplitText, it
    ''' leaves AddSplitButton and the check box as they are.
    ''' </summary>
    Public Sub SetAsTrendLineProperties()
        SplitValuePanel.Visible = False
        SplitValueTextBox.Visible = False
        SplitSettingsNameLabel.Visible = True
        RemoveSplitButton.Visible = False
        SplitSettingsNameLabel.Text = "Trend Line"
    End Sub
    ''' <summary>
    ''' Panels at y = 3 form the active layout; those moved to y = 100 are set aside below it.
    ''' </summary>
    Public Sub SetAsAddSplitControl()
        SplitSettingsPanel.Location = New Point(3, 3)
        DrawingSettingsPanel.Location = New Point(3, 100)
        RowsHeadersPanel.Location = DrawingSettingsPanel.Location
        EnableControlCheckBox.Visible = False
        AddSplitButton.Visible = True
        RemoveSplitButton.Visible = False
        ' The preset comes back from FromWin32 and is rebuilt with alpha 255, so a new split
        ' starts with an opaque random colour; LineColor's setter keeps this from raising
        ' ColorChanged.
        Dim c As Color = ColorTranslator.FromWin32(GetColorDialog.CustomColors(rand.Next(0, 13)))
        LineColor = Color.FromArgb(255, c.R, c.G, c.B)
    End Sub
    Public Sub SetAsSplitColorControl()
        SplitSettingsPanel.Location = New Point(3, 3)
        ' RowsHeadersPanel copies DrawingSettingsPanel's location before that panel moves, so it
        ' takes the drawing panel's previous spot rather than y = 100.
        RowsHeadersPanel.Location = DrawingSettingsPanel.Location
        DrawingSettingsPanel.Location = New Point(3, 100)
    End Sub
    Public Sub SetAsRowHeaders()
        RowsHeadersPanel.Location = New Point(3, 3)
        DrawingSettingsPanel.Location = New Point(3, 100)
        SplitSettingsPanel.Location = DrawingSettingsPanel.Location
    End Sub
    Public Sub SetAsDrawingSettings()
        SplitSettingsPanel.Location = New Point(3, 100)
        DrawingSettingsPanel.Location = New Point(3, 3)
    End Sub
    Private Sub RefreashTransBar()
        Dim p As Integer
        ' The ratio is a Double and the product is rounded into an Integer; with 50 of 100 and 100
        ' pixels of travel, p = 50.
        p = (transValue / maxTransValue) * (TransperncyBarPanel.Width - TransperncyHandlePanel.Width)
        ' Keeps the handle at least one pixel inside each end: on a 120-pixel bar with a 20-pixel
        ' handle, p is held between 1 and 99.
        If p <= 0 Then p = 1
        If p + TransperncyHandlePanel.Width + 1 > TransperncyBarPanel.Width Then p = TransperncyBarPanel.Width - TransperncyHandlePanel.Width - 1
        TransperncyHandlePanel.Location = New Point(p, TransperncyHandlePanel.Location.Y)
    End Sub
    Private exit_change As Boolean = False
    Private Sub RefreshLineStylePanel()
        ' The flag makes FontStyleComboBox_SelectedIndexChanged ignore the selection made here. A
        ' DashStyle outside the five cases, such as Custom, leaves the selection unchanged.
        exit_change = True
        Select Case lstyle
            Case Drawing2D.DashStyle.Solid
                LineStyleComboBox.SelectedIndex = 0
            Case Drawing2D.DashStyle.Dash
                LineStyleComboBox.SelectedIndex = 1
            Case Drawing2D.DashStyle.Dot
                LineStyleComboBox.SelectedIndex = 2
            Case Drawing2D.DashStyle.DashDot
                LineStyleComboBox.SelectedIndex = 3
            Case Drawing2D.DashStyle.DashDotDot
                LineStyleComboBox.SelectedIndex = 4
        End Select
        exit_change = False
    End Sub
    Private Sub RefreshLineSizePanel()
        ' Clamps in place, so the field itself is corrected, then moves the handle to the stop for
        ' that size.
        If ls < 1 Then ls = 1
        If ls > 4 Then ls = 4
        LineSizeHandlePanel.Location = New Point(xs(ls - 1), LineSizeHandlePanel.Location.Y)
    End Sub
    ''' <summary>
    ''' The check box gates every editor for the line, including the value box; the event fires
    ''' whether Checked changed by click or in code.
    ''' </summary>
    Private Sub EnableControlCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableControlCheckBox.CheckedChanged
        SplitValueTextBox.Enabled = EnableControlCheckBox.Checked
        ColorPanel.Enabled = EnableControlCheckBox.Checked
        LineSizePanel.Enabled = EnableControlCheckBox.Checked
        LineStylePanel.Enabled = EnableControlCheckBox.Checked
        LineStyleComboBox.Enabled = EnableControlCheckBox.Checked
        RaiseEvent EnableLineChanged(Me, New EventArgs)
    End Sub
    ''' <summary>
    ''' Dragging steps one size per move event. Once the pointer is more than 10 pixels past the
    ''' handle's right edge, or more than 10 pixels left of it, ls changes by one and the handle
    ''' jumps to that stop, which resets the next move's relative X.
    ''' </summary>
    Private Sub Panel4_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LineSizeHandlePanel.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If e.X > LineSizeHandlePanel.Width + 10 And ls < 4 Then
                ls += 1
                LineSizeHandlePanel.Location = New Point(xs(ls - 1), LineSizeHandlePanel.Location.Y)
                RaiseEvent LineSizeChanged(Me, New EventArgs)
            ElseIf e.X < -10 And ls > 1 Then
                ls -= 1
                LineSizeHandlePanel.Location = New Point(xs(ls - 1), LineSizeHandlePanel.Location.Y)
                RaiseEvent LineSizeChanged(Me, New EventArgs)
            End If
        End If
    End Sub
    Private Sub ColorPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorPanel.Click
        ' Only OK commits, so cancelling changes nothing. ColorChanged is raised here explicitly
        ' because assigning LineColor suppresses the chooser's own event.
        If GetColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ColorPanel.BackColor = GetColorDialog.Color
            LineColor = GetColorDialog.Color
            RaiseEvent ColorChanged(Me, New EventArgs)
        End If
    End Sub
    Private Sub SplitValueTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplitValueTextBox.Enter
        ' While the value is typed in add mode, the add button is drawn as the default button;
        ' Leave clears it.
        If AddSplitButton.Visible Then AddSplitButton.NotifyDefault(True)
    End Sub
    Private Sub SplitValueTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplitValueTextBox.Leave
        Dim v As Single
        Try
            ' Commits on focus loss. A changed value updates splValue and raises
            ' SplitValueChanged, an unchanged one raises nothing, and unparseable text is replaced
            ' by the last committed value.
            v = Single.Parse(SplitValueTextBox.Text)
            If v <> splValue Then
                splValue = v
                RaiseEvent SplitValueChanged(Me, New EventArgs)
            End If
        Catch ex As Exception
            SplitValueTextBox.Text = splValue
        End Try
        AddSplitButton.NotifyDefault(False)
    End Sub
    Private Sub LineSizePanel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LineSizePanel.MouseClick
        Dim nearestIndex As Integer = -1
        Dim dist As Double = Double.MaxValue
        Dim t As Double
        For I = 0 To xs.Length - 1
            ' Each stop's centre is its left edge plus half the handle width; with a 20-pixel
            ' handle the centres are 10, 37, 70 and 99. The smallest distance wins, and a tie
            ' keeps the lower index because the test is strict.
            t = cls_Globals.Distance(New Point(e.X, LineSizePanel.Height / 2), New Point(xs(I) + LineSizeHandlePanel.Width / 2, LineSizePanel.Height / 2))
            If t < dist Then
                dist = t
                nearestIndex = I
            End If
        Next
        ' No event is raised when the click resolves to the stop the handle already occupies.
        If LineSizeHandlePanel.Location.X <> xs(nearestIndex) Then
            ls = nearestIndex + 1
            LineSizeHandlePanel.Location = New Point(xs(nearestIndex), LineSizeHandlePanel.Location.Y)
            RaiseEvent LineSizeChanged(Me, New EventArgs)
        End If
    End Sub
    Private Function LineStyleHandleX(ByVal index As Integer) As Integer
        ' Three fixed left positions. The last is pinned one pixel short of the panel's right
        ' edge, so it follows the panel width; index lis - 1 picks one.
        Dim stops() As Integer = New Integer() {1, 30, LineStylePanel.Width - LineStyleHandlePanel.Width - 1}
        Return stops(index)
    End Function
    Private Sub LineStyleHandlePanel_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LineStyleHandlePanel.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Same stepping rule as the line-size drag, over three stops; each step resyncs the
            ' combo from lstyle before moving the handle.
            If e.X > LineSizeHandlePanel.Width + 10 And lis < 3 Then
                lis += 1
                RefreshLineStylePanel()
                LineStyleHandlePanel.Location = New Point(LineStyleHandleX(lis - 1), LineStyleHandlePanel.Location.Y)
                RaiseEvent LineStyleChanged(Me, New EventArgs)
            ElseIf e.X < -10 And lis > 1 Then
                lis -= 1
                RefreshLineStylePanel()
                LineStyleHandlePanel.Location = New Point(LineStyleHandleX(lis - 1), LineStyleHandlePanel.Location.Y)
                RaiseEvent LineStyleChanged(Me, New EventArgs)
            End If
        End If
    End Sub
    Private Sub LineStylePanel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LineStylePanel.MouseClick
        Dim nearestIndex As Integer = -1
        Dim dist As Double = Double.MaxValue
        Dim t As Double
        ' Same stops as LineStyleHandleX, recomputed here. The nearest centre wins as in
        ' LineSizePanel_MouseClick, and only lis and the handle are updated.
        Dim xs2() As Integer = New Integer() {1, 30, LineStylePanel.Width - LineStyleHandlePanel.Width - 1}
        For I = 0 To xs2.Length - 1
            t = cls_Globals.Distance(New Point(e.X, LineStylePanel.Height / 2), New Point(xs2(I) + LineStyleHandlePanel.Width / 2, LineStylePanel.Height / 2))
            If t < dist Then
                dist = t
                nearestIndex = I
            End If
        Next
        If LineStyleHandlePanel.Location.X <> xs2(nearestIndex) Then
            lis = nearestIndex + 1
            LineStyleHandlePanel.Location = New Point(xs2(nearestIndex), LineStyleHandlePanel.Location.Y)
            RaiseEvent LineStyleChanged(Me, New EventArgs)
        End If
    End Sub
    ''' <summary>
    ''' Pointer position inside the handle when the left button went down, used as the grab offset
    ''' while dragging.
    ''' </summary>
    Private down_point As Point = Point.Empty
    Private Sub TransperncyHandlePanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TransperncyHandlePanel.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim x As Integer
            ' e.X is relative to the handle, so subtracting the grab point gives how far the
            ' pointer moved and keeps the handle under the same spot of the pointer.
            x = TransperncyHandlePanel.Location.X + (e.X - down_point.X)
            If x <= 0 Then x = 1
            If x + TransperncyHandlePanel.Width + 1 > TransperncyBarPanel.Width Then x = TransperncyBarPanel.Width - TransperncyHandlePanel.Width - 1
            ' Inverse of RefreashTransBar: with 100 pixels of travel and a maximum of 100, x = 40
            ' gives transValue 40, and the clamped x keeps the value between 1 and 99.
            transValue = maxTransValue * (x / (TransperncyBarPanel.Width - TransperncyHandlePanel.Width))
            TransperncyHandlePanel.Location = New Point(x, TransperncyHandlePanel.Location.Y)
            RaiseEvent TransparncyValueChanged(Me, New EventArgs)
        End If
    End Sub
    Private Sub TransperncyHandlePanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TransperncyHandlePanel.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            down_point = e.Location
        End If
    End Sub
    Private Sub TransperncyHandlePanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TransperncyHandlePanel.MouseUp

    End Sub
    Private Sub TransperncyBarPanel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TransperncyBarPanel.MouseClick
        Dim x As Integer
        ' Centres the handle on the click point, clamped as in the drag: a click at X = 60 with a
        ' 20-pixel handle puts its left edge at 50.
        x = e.X - (TransperncyHandlePanel.Width / 2)
        If x <= 0 Then x = 1
        If x + TransperncyHandlePanel.Width + 1 > TransperncyBarPanel.Width Then x = TransperncyBarPanel.Width - TransperncyHandlePanel.Width - 1
        TransperncyHandlePanel.Location = New Point(x, TransperncyHandlePanel.Location.Y)
        transValue = maxTransValue * (x / (TransperncyBarPanel.Width - TransperncyHandlePanel.Width))
        RaiseEvent TransparncyValueChanged(Me, New EventArgs)
    End Sub
    Private Sub FontStyleComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LineStyleComboBox.SelectedIndexChanged
        Try
            ' Returns before doing anything while RefreshLineStylePanel is selecting an item in
            ' code.
            If exit_change Then Exit Sub
            Select Case LineStyleComboBox.SelectedIndex
                Case 0
                    ' Assigning the property runs RefreshLineStylePanel, which reselects the same
                    ' index under exit_change, so only the single LineStyleChanged below is
                    ' raised.
                    LineStyle = Drawing2D.DashStyle.Solid
                Case 1
                    LineStyle = Drawing2D.DashStyle.Dash
                Case 2
                    LineStyle = Drawing2D.DashStyle.Dot
                Case 3
                    LineStyle = Drawing2D.DashStyle.DashDot
                Case 4
                    LineStyle = Drawing2D.DashStyle.DashDotDot
            End Select
            RaiseEvent LineStyleChanged(Me, New EventArgs)
        Catch ex As Exception
            ' Failures are logged rather than thrown back into the combo's event.
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The buttons only raise requests; whoever handles the event adds or removes the split.
    ''' </summary>
    Private Sub AddSplitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddSplitButton.Click
        RaiseEvent AddSplitRequisted(Me, New EventArgs)
    End Sub
    Private Sub RemoveSplitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveSplitButton.Click
        RaiseEvent RemoveSplitRequisted(Me, New EventArgs)
    End Sub
    Private Sub SplitValueTextBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SplitValueTextBox.KeyUp
        If e.KeyCode = Keys.Enter Then
            If AddSplitButton.Visible Then
                Dim v As Single
                Try
                    ' A multiline box can hold the typed Enter as a new line, so only the first
                    ' line is kept before parsing.
                    If SplitValueTextBox.Lines.Length > 1 Then SplitValueTextBox.Text = SplitValueTextBox.Lines(0)
                    v = Single.Parse(SplitValueTextBox.Text)
                    ' In add mode, Enter commits the value and requests a new split only when the
                    ' value differs from the last committed one, so pressing Enter twice adds one
                    ' split.
                    If v <> splValue Then
                        splValue = v
                        SplitValueTextBox.Text = SplitValueTextBox.Lines(0)
                        RaiseEvent AddSplitRequisted(Me, New EventArgs)
                    End If
                Catch ex As Exception
                    SplitValueTextBox.Text = splValue.ToString
                End Try
            Else
                Dim v As Single
                Try
                    ' Outside add mode, the trimmed text is parsed and written back, and the caret
                    ' moves to its end so typing continues after the value.
                    v = Single.Parse(SplitValueTextBox.Text.Trim().Trim(Environment.NewLine))
                    SplitTextBox.Text = SplitValueTextBox.Text.Trim().Trim(Environment.NewLine)
                    SplitTextBox.SelectionStart = SplitTextBox.Text.Length
                    If v <> splValue Then
                        splValue = v
                        RaiseEvent SplitValueChanged(Me, New EventArgs)
                    End If
                Catch ex As Exception
                    ' Restores the last committed value, so the box never keeps text that failed
                    ' to parse.
                    SplitValueTextBox.Text = splValue
                End Try
            End If
        End If
    End Sub
    Private Sub splitColorChooser_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles splitColorChooser.ColorChanged
        ' Set only by LineColor's setter, so colours set in code are not reported.
        If isbooting Then Exit Sub
        RaiseEvent ColorChanged(Me, New EventArgs)
    End Sub
End Class
