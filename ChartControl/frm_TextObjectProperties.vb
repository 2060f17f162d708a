' Edits a chart text drawing object live: each control change writes straight into the object
' being edited and asks the chart control to redraw, so the chart shows the change while the
' dialog is still open. The constructor prepares the controls and calls LoadObject. LoadObject
' snapshots the object through CopyObject and fills the controls while booting keeps the change
' handlers silent. OK leaves the edits in place, while Cancel and PostHide copy the snapshot back.
' The object is used late-bound as Object, so it must expose LinePen, Text, ObjectFont and Brush,
' and may expose DrawTextVerticaly.
Imports RalreVel
Imports RalreVel.TickerDrawing

Public Class frm_TextObjectProperties
    Implements ISyncronizable

    ''' <summary>
    ''' Win32 window class style bit that gives the window a drop shadow; CreateParams ORs it in
    ''' when the handle is created.
    ''' </summary>
    Private Const CS_DROPSHADOW As Integer = &H20000
    ''' <summary>
    ''' Chart whose ChartNeedRedraw is called after every edit, and after Cancel restores the
    ''' snapshot.
    ''' </summary>
    Private m_ChartControl As TickerChartChartControl

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim param As System.Windows.Forms.CreateParams = MyBase.CreateParams
            param.ClassStyle = param.ClassStyle Or CS_DROPSHADOW
            Return param
        End Get
    End Property

#Region "Declarations"

    ''' <summary>
    ''' The object being edited itself, not a copy; every handler below changes it directly.
    ''' </summary>
    Private localObject As Object
    ''' <summary>
    ''' Snapshot made in LoadObject; Cancel restores only the members that CopyObject copies.
    ''' </summary>
    Private originalObject As Object

#End Region

#Region "Functions/Subroutines"

    Public Sub New(ByRef ctrl As TickerChartChartControl, ByRef bo As Object)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' ColorDialog takes custom colors as Win32 color integers, so each Color is converted with
        ' ToWin32; the alpha of 0 plays no part in that value. Thirteen presets are given here.
        ColorDialog1.CustomColors = _
            New Integer() _
            {
                ColorTranslator.ToWin32(Color.FromArgb(0, 245, 40, 40)), _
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

        m_ChartControl = ctrl

        ' The combos must be filled before LoadObject runs, because it sets SelectedIndex 0 to 2
        ' on them. Any error during setup is swallowed, and the dialog still opens.
        Try
            ' Add any initialization after the InitializeComponent() call.
            ControlsDirection()

            TranslateWindow()

            FillTextAlignementCombo()
            FillTextDirectionCombo()

            LoadObject(bo)
        Catch ex As Exception

        End Try
        booting = False

    End Sub

    Private Sub ControlsDirection()
        ' English keeps the designer layout; every other language switches these controls to
        ' right-to-left.
        If cls_Globals.language = "ENGLISH" Then Return

        BackGroundCheckBox.RightToLeft = Windows.Forms.RightToLeft.Yes
        BorderCheckBox.RightToLeft = Windows.Forms.RightToLeft.Yes
        cmboTextAlignement.RightToLeft = Windows.Forms.RightToLeft.Yes
        cmboTxtDirection.RightToLeft = Windows.Forms.RightToLeft.Yes
        pnlMainContainer.Mirrored = True
    End Sub
    Private Sub TranslateWindow()
        If cls_Globals.language = "ENGLISH" Then Return

        Me.UserTextTextBox.RightToLeft = Windows.Forms.RightToLeft.Yes

        ' Each caption comes from cls_TextTranslation by section name and number; the numbers are
        ' only keys there.
        Me.lblTitle.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 1)
        Me.BorderCheckBox.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 80)
        Me.BackGroundCheckBox.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 17)
        Me.lblTextAlignement.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 77)
        Me.lblTxtDirection.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 76)
        Me.btnOk.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 18)
        Me.btnCancel.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 19)
        Me.btnSetDefault.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 47)
        Me.btnRestoreDrawingDefautls.Text = cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 46)
    End Sub

    Private Sub FillTextDirectionCombo()
        ' Item order matters: index 0 is read as vertical text and index 1 as horizontal, both in
        ' LoadObject and in cmboTxtDirection_SelectedIndexChanged.
        cmboTxtDirection.Items.Add(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 78))
        cmboTxtDirection.Items.Add(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 79))
    End Sub

    Private Sub FillTextAlignementCombo()
        ' Index 0 maps to Near, 1 to Far and 2 to Center, and this must stay in step with
        ' LoadObject and cmboTextAlignement_SelectedValueChanged.
        cmboTextAlignement.Items.Add(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 23))
        cmboTextAlignement.Items.Add(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 24))
        cmboTextAlignement.Items.Add(cls_TextTranslation.ArabizingFormText("TechnicalDrawing", 25))
    End Sub

    ''' <summary>
    ''' booting is raised for the whole load, so setting controls here never writes back into the
    ''' object or triggers redraws.
    ''' </summary>
    Public Sub LoadObject(ByVal obj As Object)
        booting = True
        Try
            localObject = obj

            ' The snapshot is a new instance of the same runtime type, so that type needs a public
            ' parameterless constructor. If it has none, the exception is logged and the controls
            ' stay unfilled.
            originalObject = Activator.CreateInstance(obj.GetType())
            CopyObject(localObject, originalObject)

            'Determine accurate SelectedIndex to handle multiple-type values counted as strings
            Dim FontSize As Integer = FontSizeComboBox.Items.IndexOf(localObject.ObjectFont.TextFont.Size.ToString)
            ' The size is matched as text against the list items: a size of 12 matches an item
            ' "12", but 13 with no such item falls back to the first item. Because booting is set,
            ' that fallback changes only the combo, not the object's font.
            If FontSize = -1 Then FontSize = 0
            FontSizeComboBox.SelectedIndex = FontSize

            FontSize = -1
            ' Family names are compared ordinally and case-insensitively, and a name that is not
            ' found selects item 0.
            For i As Integer = 0 To FontFamilyComboBox.Items.Count - 1
                Dim FontName As String = FontFamilyComboBox.Items.Item(i).ToString
                If obj.ObjectFont.TextFont.Name.ToString.Equals(FontName, StringComparison.OrdinalIgnoreCase) Then
                    FontSize = i
                    Exit For
                End If
            Next

            If FontSize = -1 Then FontSize = 0
            FontFamilyComboBox.SelectedIndex = FontSize

            'SET TEXT DIRECTION
            If Not localObject.GetType().GetProperty("DrawTextVerticaly") Is Nothing Then
                ' Objects that have the property show index 0 for vertical and 1 for horizontal;
                ' objects without it get a disabled combo, so its handler never writes the missing
                ' property.
                If localObject.DrawTextVerticaly Then
                    cmboTxtDirection.SelectedIndex = 0
                Else
                    cmboTxtDirection.SelectedIndex = 1
                End If
            Else
                cmboTxtDirection.Enabled = False
            End If

            'SET TEXT ALIGNEMENT
            Select Case localObject.ObjectFont.Alignment
                ' An alignment value outside these three leaves the combo without a selection.
                Case StringAlignment.Near : cmboTextAlignement.SelectedIndex = 0
                Case StringAlignment.Far : cmboTextAlignement.SelectedIndex = 1
                Case StringAlignment.Center : cmboTextAlignement.SelectedIndex = 2
            End Select

            'SET BACKGROUND TRANSPARANCY
            BackgroundTransparncyTrackBar.Value = Math.Abs(255 - localObject.Brush.Alpha)

            'DISPLAY COLORS
            backgroundColorChooser.Color = localObject.Brush.Color
            ' These assignments may raise ColorChanged, which the booting check ignores.
            borderColorChooser.Color = localObject.LinePen.Color
            textColorChooser.Color = localObject.ObjectFont.TextBrush.Color

            'DISPLAY TEXT
            Me.UserTextTextBox.Text = localObject.Text

            'SET BACKGROUND CHECK BOX
            Me.BackGroundCheckBox.Checked = (localObject.Brush.BrushStyle <> BrushMapperStyle.Clear)

            'SET BORDER CHECK BOX
            Me.BorderCheckBox.Checked = (localObject.LinePen.Alpha <> 0)

            ' Focus is requested here and again in OnShown, because the form is not yet visible
            ' when LoadObject runs from the constructor.
            UserTextTextBox.Focus()
        Catch Ex As Exception
            cls_Globals.ErrorLog(Ex)
        End Try

        ' These lines sit after the Try, so they apply even if loading failed part way. The text
        ' of numbers and letters circle objects cannot be edited, and no CircleTextBase object can
        ' change its alignment.
        UserTextTextBox.ReadOnly = TypeOf obj Is NumbersCircleObject OrElse TypeOf obj Is LettersCircleObject
        cmboTextAlignement.Enabled = Not TypeOf obj Is CircleTextBase

        booting = False
    End Sub


    ''' <summary>
    ''' Copies only the members the dialog edits. The pen and brush are cloned, so later edits to
    ''' one object's pen or brush do not reach the other. The font is shared by reference, which
    ''' holds because the handlers assign a new Font instead of changing one. The text brush colour
    ''' and alpha are copied into obj2's existing ObjectFont, so obj2 must already have an
    ''' ObjectFont and a TextBrush.
    ''' </summary>
    Private Sub CopyObject(ByRef obj1 As Object, ByRef obj2 As Object)
        obj2.LinePen = obj1.LinePen.Clone
        obj2.Text = obj1.Text
        obj2.ObjectFont.Alignment = obj1.ObjectFont.Alignment
        obj2.ObjectFont.TextBrush.Color = obj1.ObjectFont.TextBrush.Color
        obj2.ObjectFont.TextBrush.Alpha = obj1.ObjectFont.TextBrush.Alpha

        obj2.ObjectFont.TextFont = obj1.ObjectFont.TextFont
        obj2.Brush = obj1.Brush.Clone
        ' The property is looked up on obj1's type; here both objects always share a type because
        ' the snapshot is made by CreateInstance.
        If Not obj1.GetType().GetProperty("DrawTextVerticaly") Is Nothing Then obj2.DrawTextVerticaly = obj1.DrawTextVerticaly
    End Sub

    Private Sub UserTextTextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.UserTextTextBox.BackColor = Color.FromArgb(244, 247, 250)
    End Sub

    Private Sub UserTextTextBox_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.UserTextTextBox.BackColor = Color.FromArgb(239, 243, 246)
    End Sub

    ''' <summary>
    ''' Skipped while loading, so filling the colour chooser does not count as an edit.
    ''' </summary>
    Private Sub ColorPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textColorChooser.ColorChanged
        If booting Then Exit Sub
        localObject.ObjectFont.TextBrush.Color = textColorChooser.Color
        m_ChartControl.ChartNeedRedraw()
    End Sub

    ''' <summary>
    ''' Cursor position inside the title area when the button went down. Each move shifts the form
    ''' by the offset from it: a press at (10,5) and a move to (14,7) moves the form by (4,2), which
    ''' keeps the grabbed point under the cursor.
    ''' </summary>
    Dim downPoint As Point = Point.Empty
    Private Sub Panel1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseMove, lblTitle.MouseMove
        If (e.Button = Windows.Forms.MouseButtons.Left) Then
            Me.Location = New Point(Me.Location.X + (e.X - downPoint.X), Me.Location.Y + (e.Y - downPoint.Y))
        End If
    End Sub

    Private Sub Panel1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDown, lblTitle.MouseDown
        downPoint = e.Location
    End Sub

    Private Sub Panel1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseUp, lblTitle.MouseUp
        downPoint = Point.Empty
    End Sub
#End Region

#Region "Button Events"
    ''' <summary>
    ''' Nothing needs copying here: the edits are already in the object, so closing keeps them.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Restores the snapshot into the edited object and redraws the chart so the old look returns.
    ''' DialogResult is left as it is.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        CopyObject(originalObject, localObject)
        m_ChartControl.ChartNeedRedraw()
        Me.Close()
    End Sub
#End Region

#Region "Text Changed Event"

    Private Sub UserTextTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserTextTextBox.TextChanged
        If booting Then Exit Sub
        localObject.Text = Me.UserTextTextBox.Text
        m_ChartControl.ChartNeedRedraw()
    End Sub
#End Region

#Region "FontFamilyComboBox and FontSizeComboBox"

    Private Sub FontFamilyComboBox_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontFamilyComboBox.SelectedValueChanged
        If booting Then Exit Sub
        ' The font is rebuilt from the two combo selections only, with no style argument. The size
        ' text must parse as Single under the current culture.
        localObject.ObjectFont.TextFont = New Font(Me.FontFamilyComboBox.SelectedItem.ToString(), Single.Parse(Me.FontSizeComboBox.SelectedItem.ToString()))
        m_ChartControl.ChartNeedRedraw()
    End Sub

    Private Sub FontSizeComboBox_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontSizeComboBox.SelectedValueChanged
        If booting Then Exit Sub
        ' Same rebuild as the family handler, so changing either combo produces the same font.
        localObject.ObjectFont.TextFont = New Font(Me.FontFamilyComboBox.SelectedItem.ToString(), Single.Parse(Me.FontSizeComboBox.SelectedItem.ToString()))
        m_ChartControl.ChartNeedRedraw()
    End Sub
#End Region

#Region "BoldButton and ItalicButton Click"
    Private Sub BoldButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoldButton.Click
        If booting Then Exit Sub
        Try
            ' The style is tested for an exact match with Bold. Bold|Italic is not equal to Bold,
            ' so a click sets plain Bold, and only a font that is exactly Bold goes back to
            ' Regular. Family and size come from the combos, not from the current font.
            Dim style As FontStyle = CType(localObject.ObjectFont.TextFont.Style, Integer)

            If style = FontStyle.Bold Then
                style = FontStyle.Regular
            Else
                style = FontStyle.Bold
            End If
            localObject.ObjectFont.TextFont = New Font(Me.FontFamilyComboBox.SelectedItem.ToString(), Single.Parse(Me.FontSizeComboBox.SelectedItem.ToString()), style)

        Catch ex As Exception
        End Try
        m_ChartControl.ChartNeedRedraw()
    End Sub
    Private Sub ItalicButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItalicButton.Click
        If booting Then Exit Sub
        ' Toggles the same way as bold, exactly Italic against anything else, but has no Try, so a
        ' missing combo selection raises the exception to the caller.
        Dim style As FontStyle = CType(localObject.ObjectFont.TextFont.Style, Integer)

        If style = FontStyle.Italic Then
            style = FontStyle.Regular
        Else
            style = FontStyle.Italic
        End If

        localObject.ObjectFont.TextFont = New Font(Me.FontFamilyComboBox.SelectedItem.ToString(), Single.Parse(Me.FontSizeComboBox.SelectedItem.ToString()), style)

        m_ChartControl.ChartNeedRedraw()
    End Sub
#End Region

#Region "Background Transparancy"

    Private Sub BackgroundTransparncyTrackBar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackgroundTransparncyTrackBar.ValueChanged
        If booting Then Exit Sub
        ' Reverses the slider: value 0 gives alpha 255, fully opaque, and value 55 gives alpha
        ' 200. Math.Abs keeps the alpha non-negative even if the slider goes above 255.
        localObject.Brush.Alpha = Math.Abs(255 - BackgroundTransparncyTrackBar.Value)
        m_ChartControl.ChartNeedRedraw()
    End Sub

#End Region

#Region "Color Changes"
    Private Sub BackGroundColorPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles backgroundColorChooser.ColorChanged
        If booting Then Exit Sub
        ' Only the background colour changes; its alpha stays under the transparency slider's
        ' control.
        localObject.Brush.Color = backgroundColorChooser.Color
        m_ChartControl.ChartNeedRedraw()
    End Sub

    Private Sub BorderColorPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles borderColorChooser.ColorChanged
        If booting Then Exit Sub
        localObject.LinePen.Color = borderColorChooser.Color
        m_ChartControl.ChartNeedRedraw()
    End Sub
#End Region

#Region "CheckBox"
    Private Sub BackGroundCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackGroundCheckBox.CheckedChanged
        If booting Then Exit Sub
        ' Solid and Clear mirror the test LoadObject uses to tick this box.
        If (BackGroundCheckBox.Checked) Then
            localObject.Brush.BrushStyle = BrushMapperStyle.Solid
        Else
            localObject.Brush.BrushStyle = BrushMapperStyle.Clear
        End If
        m_ChartControl.ChartNeedRedraw()
    End Sub

    Private Sub BorderCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorderCheckBox.CheckedChanged
        If booting Then Exit Sub
        ' Border visibility is carried by the pen alpha alone, so ticking the box again always
        ' gives alpha 255, whatever the alpha was before.
        If Not BorderCheckBox.Checked Then
            localObject.LinePen.Alpha = 0
        Else
            localObject.LinePen.Alpha = 255
        End If
        m_ChartControl.ChartNeedRedraw()
    End Sub
#End Region

#Region "Api"
    ''' <summary>
    ''' Native GDI calls that build the rounded corner region in OnShown.
    ''' </summary>
    Private Declare Function CreateRoundRectRgn Lib "Gdi32.dll" (ByVal nLeftRect As Integer, _
        ByVal nTopRect As Integer, ByVal nRightRect As Integer, _
        ByVal nBottomRect As Integer, ByVal nWidthEllipse As Integer, _
        ByVal nHeightEllipse As Integer) As IntPtr
    Private Declare Function DeleteObject Lib "Gdi32.dll" (ByVal hObject As IntPtr) As Boolean
#End Region

#Region "Form Region handle"
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)

        Try
            ' The region uses the form's size at the moment it is shown, with corner ellipses of 5
            ' by 5 pixels. Later resizing does not update it.
            Dim hRgn As IntPtr = CreateRoundRectRgn(0, 0, Me.Width, Me.Height, 5, 5)
            ' Region.FromHrgn makes its own region from the handle, so the native handle can be
            ' freed right after.
            Me.Region = Region.FromHrgn(hRgn)
            DeleteObject(hRgn)
        Catch ex As Exception
            ' As in the other rounded dialogs: without Gdi32.dll (Mono) the form keeps square corners.
            cls_Globals.ErrorLog(ex)
        End Try
        ' Repeats the focus request now that the form is visible.
        UserTextTextBox.Focus()
    End Sub
#End Region

#Region "Panel Draw"
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' Draws a grey rule at the top, and a footer band that starts 8 pixels above the OK button, is
    ''' filled with Panel1's colour and has a rule on its top edge. Widths of Me.Width + 10 make
    ''' sure both reach the right edge.
    ''' </summary>
    Private Sub Cntrl_PanleEx1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMainContainer.Paint
        Using linePen As New Pen(Color.FromArgb(200, 200, 200), 1), footerBrush As New SolidBrush(Panel1.BackColor)
            e.Graphics.DrawLine(linePen, New Point(0, 1), New Point(Me.Width + 10, 1))

            Dim offSet As Integer = btnOk.Location.Y - 8

            e.Graphics.FillRectangle(footerBrush, New Rectangle(0, offSet, Me.Width + 10, pnlMainContainer.Height - offSet))
            e.Graphics.DrawLine(linePen, New Point(0, offSet), New Point(Me.Width + 10, offSet))
        End Using
    End Sub
#End Region

    ''' <summary>
    ''' Stores the current edited state as the defaults for this kind of drawing and saves it. The
    ''' edits also stay on the object because the dialog closes with OK.
    ''' </summary>
    Private Sub btnSetDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetDefault.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        TechnicalDrawingDefaultsManager.Instance.UpdateDefaults(localObject)
        TechnicalDrawingDefaultsManager.Instance.SaveDefaults()
        Me.Close()
    End Sub

    Private Sub cmboTxtDirection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboTxtDirection.SelectedIndexChanged
        If booting Then Exit Sub
        ' Index 0 means vertical, which matches the order set in FillTextDirectionCombo.
        If cmboTxtDirection.SelectedIndex = 0 Then
            localObject.DrawTextVerticaly = True
        Else
            localObject.DrawTextVerticaly = False
        End If
        m_ChartControl.ChartNeedRedraw()
    End Sub

    Private Sub cmboTextAlignement_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboTextAlignement.SelectedValueChanged
        If booting Then Exit Sub
        ' Maps the combo index back to the alignment in the same order as FillTextAlignementCombo.
        Select Case cmboTextAlignement.SelectedIndex
            Case 0
                localObject.ObjectFont.Alignment = StringAlignment.Near
            Case 1
                localObject.ObjectFont.Alignment = StringAlignment.Far
            Case 2
                localObject.ObjectFont.Alignment = StringAlignment.Center
        End Select
        m_ChartControl.ChartNeedRedraw()
    End Sub

    ''' <summary>
    ''' Only a Yes answer goes on. The object is reset to the drawing defaults, the saved defaults
    ''' are deleted and saved, and the dialog then closes through the OK path. Exceptions are
    ''' swallowed.
    ''' </summary>
    Private Sub btnRestoreDrawingDefautls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreDrawingDefautls.Click
        Try
            If MessageBox.Show(cls_TextTranslation.ArabizingFormText("Messages", 1), "", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            DrawingConfigurations.RestoreDefaults(localObject)
            m_ChartControl.ChartNeedRedraw()
            TechnicalDrawingDefaultsManager.Instance.DeleteDefaults(localObject)
            TechnicalDrawingDefaultsManager.Instance.SaveDefaults()
            Me.OkButton_Click(Nothing, Nothing)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Starts as True so that control events raised during InitializeComponent and setup do not
    ''' write into the object before it is loaded.
    ''' </summary>
    Private booting As Boolean = True

    Public ReadOnly Property IsShown() As Boolean Implements ISyncronizable.IsShown
        Get

        End Get
    End Property

    Public Sub OnSchedule() Implements ISyncronizable.OnSchedule

    End Sub

    Public Sub PostHide() Implements ISyncronizable.PostHide
        ' Hiding from outside counts as a cancel: the snapshot is restored, the chart is redrawn
        ' and the form closes.
        CancelButton_Click(Nothing, Nothing)
    End Sub

    Public Sub PostShow(ByVal parent As System.Windows.Forms.Control) Implements ISyncronizable.PostShow
        ' The Visible check stops a second modal ShowDialog call while the dialog is already open.
        If Me.Visible Then Return
        ShowDialog(parent)
    End Sub

    Public Sub ReInvalidate() Implements ISyncronizable.ReInvalidate

    End Sub

    Public Sub ReShow() Implements ISyncronizable.ReShow

    End Sub

    Public ReadOnly Property Priority() As Integer Implements ISyncronizable.Priority
        Get
            ' Fixed priority reported through ISyncronizable.
            Return 1
        End Get
    End Property
End Class
