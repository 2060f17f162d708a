' A drop-down menu item that paints a grid of colour swatches and a custom colour button instead
' of its text, and reports each choice through ColorSelected. The constructor fills five preset
' rows. StartThread then adds a black-to-white ramp, builds one ColorBox per colour and places the
' button. Until that is done, the booting flag makes the mouse handlers ignore input. Mouse moves
' update the hovered box and the button state, and releases pick a swatch or open a ColorDialog.
' Each handler invalidates, so OnPaint redraws from SelectedBox and OverBox. Setting Color from
' outside selects the matching swatch.
Imports System.Windows.Forms
Imports System.Drawing

Partial Public Class ColorMenuStripItem
    Inherits ToolStripMenuItem
    Event ColorSelected(ByVal sender As Object, ByVal color As Drawing.Color)

    Private SelectedBox As ColorBox = Nothing
    Private OverBox As ColorBox = Nothing

    ''' <summary>
    ''' 0 means the pointer is away from the custom button, 1 means it is over it, and 2 means it
    ''' was pressed on it. OnPaint picks the button fill from this value.
    ''' </summary>
    Private customMouseState As Integer = 0


    ''' <summary>
    ''' Preset rows of colours. Centring and the ramp length are both taken from the length of row
    ''' 0.
    ''' </summary>
    Private colors()() As Drawing.Color
    Private baseColors() As Drawing.Color
    ''' <summary>
    ''' One cell step is box size plus padding, 4 + 14 = 18 pixels, and the whole layout is measured
    ''' in these steps.
    ''' </summary>
    Private colorPadding As Integer = 4
    Private colorBoxSize As Integer = 14
    Private colorsBoxs As New List(Of ColorBox)

    Private txt As String
    Public Property ShowCustomText() As String
        Get
            Return txt
        End Get
        Set(ByVal value As String)
            txt = value
        End Set
    End Property

    ''' <summary>
    ''' Passes straight through to the base item's font, which OnPaint uses to measure and draw the
    ''' button caption.
    ''' </summary>
    Private Shadows Property Font() As System.Drawing.Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            MyBase.Font = value
        End Set
    End Property

    Private customRect As Rectangle = Rectangle.Empty
    ''' <summary>
    ''' Created once with the item and reused for every custom pick.
    ''' </summary>
    Private colorDialog As New ColorDialog

    Public Property Color() As Drawing.Color
        Get
            Return col
        End Get
        Set(ByVal value As Drawing.Color)
            col = value
            ' Color.Equals also compares how a color was created, not only its ARGB value. If no
            ' swatch matches, SelectedBox is cleared.
            SelectedBox = Nothing
            For Each menuItem As ColorBox In colorsBoxs
                If menuItem.Color.Equals(value) Then
                    SelectedBox = menuItem
                    Exit For
                End If
            Next
        End Set
    End Property

    Dim col As Color
    ''' <summary>
    ''' True until StartThread has built the swatches and the button rectangle. While it is set, the
    ''' mouse handlers exit early and OnPaint skips the button.
    ''' </summary>
    Private booting As Boolean = True
    Public Sub New()
        ' Custom colors
        colorDialog.AnyColor = True
        colorDialog.FullOpen = True
        colorDialog.SolidColorOnly = False
        ' ToWin32 turns each colour into the integer form that the dialog's custom colour slots
        ' take. The alpha of 0 is not part of that value.
        colorDialog.CustomColors = {ColorTranslator.ToWin32(Color.FromArgb(0, 245, 40, 40)), ColorTranslator.ToWin32(Color.FromArgb(0, 149, 204, 40)), ColorTranslator.ToWin32(Color.FromArgb(0, 40, 204, 40)), ColorTranslator.ToWin32(Color.FromArgb(0, 40, 204, 149)), ColorTranslator.ToWin32(Color.FromArgb(0, 40, 40, 204)), ColorTranslator.ToWin32(Color.FromArgb(0, 204, 40, 40)), ColorTranslator.ToWin32(Color.FromArgb(0, 149, 40, 204)), ColorTranslator.ToWin32(Color.FromArgb(0, 204, 40, 149)), ColorTranslator.ToWin32(Color.FromArgb(0, 64, 131, 142)), ColorTranslator.ToWin32(Color.FromArgb(0, 125, 27, 139)), ColorTranslator.ToWin32(Color.FromArgb(0, 40, 149, 204)), ColorTranslator.ToWin32(Color.FromArgb(0, 204, 149, 40)), ColorTranslator.ToWin32(Color.FromArgb(0, 142, 131, 64))}

        AutoSize = False
        Text = "'''''''''''''''''''''''''"
        ' Nine cell steps across and six down, plus room for the button: 4*9 + 14*9 = 162 wide and
        ' 4*6 + 14*6 + 4 + 26 = 138 high.
        Size = New Size((colorPadding * 9) + (colorBoxSize * 9), (colorPadding * 6) + (colorBoxSize * 6) + (colorPadding) + 26)

        ' Set the colors
        ReDim colors(4)
        ' ReDim colors(4) gives indices 0 to 4, one per preset row, and each row here holds eight
        ' colours.
        colors(0) = New Drawing.Color() {Color.FromArgb(0, 0, 0), _
        Color.FromArgb(153, 51, 0), _
        Color.FromArgb(51, 51, 0), _
        Color.FromArgb(0, 51, 0), _
        Color.FromArgb(0, 51, 102), _
        Color.FromArgb(0, 0, 128), _
        Color.FromArgb(51, 51, 153), _
        Color.FromArgb(51, 51, 51)}

        colors(1) = New Drawing.Color() {Color.FromArgb(128, 0, 0), _
        Color.FromArgb(255, 102, 0), _
        Color.FromArgb(128, 128, 0), _
        Color.FromArgb(0, 128, 0), _
        Color.FromArgb(0, 128, 128), _
        Color.FromArgb(0, 0, 255), _
        Color.FromArgb(102, 102, 153), _
        Color.FromArgb(128, 128, 128)}

        colors(2) = New Drawing.Color() {Color.FromArgb(255, 0, 0), _
        Color.FromArgb(255, 153, 0), _
        Color.FromArgb(153, 204, 0), _
        Color.FromArgb(51, 153, 102), _
        Color.FromArgb(51, 204, 204), _
        Color.FromArgb(51, 102, 255), _
        Color.FromArgb(128, 0, 128), _
        Color.FromArgb(153, 153, 153)}

        colors(3) = New Drawing.Color() {Color.FromArgb(255, 0, 255), _
        Color.FromArgb(255, 204, 0), _
        Color.FromArgb(255, 255, 0), _
        Color.FromArgb(0, 255, 0), _
        Color.FromArgb(0, 255, 255), _
        Color.FromArgb(0, 204, 255), _
        Color.FromArgb(153, 51, 102), _
        Color.FromArgb(192, 192, 192)}

        colors(4) = New Drawing.Color() {Color.FromArgb(255, 153, 204), _
        Color.FromArgb(255, 204, 153), _
        Color.FromArgb(255, 255, 153), _
        Color.FromArgb(204, 255, 204), _
        Color.FromArgb(204, 255, 255), _
        Color.FromArgb(153, 204, 255), _
        Color.FromArgb(204, 153, 255), _
        Color.FromArgb(255, 255, 255)}

        ShowCustomText = "Custom Color ..."
        ' Runs on the calling thread inside the constructor, so booting is already False before
        ' the item can receive mouse or paint events.
        StartThread()

    End Sub

    ''' <summary>
    ''' Lays out the swatches: the five preset rows and a grey ramp from black to white under them,
    ''' centred, with the custom colour button below the grid. Mouse input and the button work from
    ''' then on.
    ''' </summary>
    Private Sub StartThread()
        ' Copies the preset rows into a new list, so the ramp row is added to the list and not to
        ' colors.
        Dim rows As New List(Of Drawing.Color())(colors)
        ' With eight steps, each channel rises by 255/8 truncated to 31, which gives greys 31, 62,
        ' up to 248. Black itself is not in the row, and the last grey is just short of white.
        rows.Add(CreateColorTrasition(Drawing.Color.Black, Drawing.Color.White, colors(0).Length))
        Dim cell As Integer = colorBoxSize + colorPadding
        ' Centres the grid. Eight cells span 8*18 - 4 = 140 pixels, with no padding after the last
        ' one, so on a 162-wide item left is (162 - 140) \ 2 = 11.
        Dim left As Integer = (Width - (colors(0).Length * cell - colorPadding)) \ 2
        For r As Integer = 0 To rows.Count - 1
            For c As Integer = 0 To rows(r).Length - 1
                ' Rows stack down from the top padding one cell step apart, so row r starts at y =
                ' 4 + 18r.
                colorsBoxs.Add(New ColorBox(rows(r)(c), left + c * cell, colorPadding + r * cell, colorBoxSize, colorBoxSize))
            Next
        Next
        ' The button spans the width inside the padding just below the six rows. It starts at y =
        ' 4 + 6*18 = 112 and is 23 high, so it ends at 135 within the 138-pixel item.
        customRect = New Rectangle(colorPadding, colorPadding + rows.Count * cell, Width - colorPadding * 2, 23)
        booting = False
    End Sub

    ''' <summary>
    ''' Builds a gradient by adding a fixed step per channel to the previous colour, starting one
    ''' step after fromColor. Each step is the channel difference divided by steps and truncated, so
    ''' toColor is reached only when the difference divides evenly.
    ''' </summary>
    Private Function CreateColorTrasition(ByVal fromColor As System.Drawing.Color, ByVal toColor As System.Drawing.Color, ByVal steps As Integer) As System.Drawing.Color()
        Try
            Dim transitionColors(steps - 1) As System.Drawing.Color

            Dim precent As Double = System.Math.Truncate(-255 / 10)
            Dim r As Integer = System.Math.Truncate(CDbl(toColor.R - fromColor.R) / steps)
            Dim g As Integer = System.Math.Truncate(CDbl(toColor.G - fromColor.G) / steps)
            Dim b As Integer = System.Math.Truncate(CDbl(toColor.B - fromColor.B) / steps)

            Dim beforeColor As Drawing.Color = Drawing.Color.Empty

            For i As Integer = 0 To transitionColors.Length - 1
                If i > 0 Then
                    beforeColor = transitionColors(i - 1)
                Else
                    beforeColor = fromColor
                End If
                transitionColors(i) = Drawing.Color.FromArgb(beforeColor.R + r, beforeColor.G + g, beforeColor.B + b)
            Next

            Return transitionColors
        Catch exep As Exception

        End Try


        ' Reached only when the try block throws, for example with a step count of zero or less.
        Return Nothing
    End Function

    ''' <summary>
    ''' The first box under the pointer becomes OverBox, or Nothing over a gap.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal mea As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(mea)
        If booting Then Exit Sub


        Dim match As ColorBox = Nothing
        For Each menuItem As ColorBox In colorsBoxs
            If menuItem.HasPoint(mea.X, mea.Y) Then
                match = menuItem
                Exit For
            End If
        Next
        OverBox = match

        If customRect.Contains(mea.Location) Then
            ' Keeps state 2 while a press that began on the button is still moving inside it.
            ' Leaving the button drops the state to 0.
            If customMouseState <> 2 Then customMouseState = 1
        Else
            customMouseState = 0
        End If

        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        If booting Then Exit Sub
        ' Only the button reacts to a press, since swatches are chosen on release.
        If customRect.Contains(e.Location) Then customMouseState = 2

    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        If booting Then Exit Sub

        Dim match As ColorBox = Nothing
        For Each menuItem As ColorBox In colorsBoxs
            If menuItem.HasPoint(e.X, e.Y) Then
                Dim c As Color = menuItem.Color
                ' A swatch with an empty colour is passed over, and the search goes on to later
                ' boxes at the same point.
                If Not c.IsEmpty Then
                    match = menuItem
                    Exit For
                End If
            End If
        Next
        ' A release outside every swatch and the custom button clears the selection.
        If Not customRect.Contains(e.Location) Then SelectedBox = match

        ' After release the button falls back to the hover state or the away state.
        If customRect.Contains(e.Location) Then customMouseState = 1 Else customMouseState = 0

        ' Raised on every release over a swatch, even when that swatch was already selected.
        If Not (match Is Nothing) Then
            RaiseEvent ColorSelected(Me, match.Color)
        End If

        If customRect.Contains(e.Location) Then
            ' The dialog opens on the current colour. Only OK sets Color, whose setter then
            ' selects a matching swatch if there is one, and raises the event.
            colorDialog.Color = Color
            If colorDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Color = colorDialog.Color
                RaiseEvent ColorSelected(Me, colorDialog.Color)
            End If
        End If

        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)

        ' Clears hover so that no box keeps its outline after the pointer leaves. The button state
        ' is left as it was.
        OverBox = Nothing
        Invalidate()
    End Sub

    Dim firstPaint As Boolean = True

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        ' Clears everything the base class drew, including its text, so only the swatches and the
        ' button show.
        e.Graphics.Clear(Color.FromArgb(240, 240, 240))

        ' Selection and hover flags are set again on every paint by comparing each box with
        ' SelectedBox and OverBox, so no box keeps an old flag.
        For Each box As ColorBox In colorsBoxs
            If box.Equals(SelectedBox) Then
                box.IsSelected = True
            Else
                box.IsSelected = False
            End If

            If box.Equals(OverBox) Then
                box.IsOver = True
            Else
                box.IsOver = False
            End If

            box.Draw(e.Graphics)

        Next
        If booting Then Exit Sub

        Dim size As SizeF = e.Graphics.MeasureString(ShowCustomText, Font)
        ' The base fill is drawn first, then state 1 or 2 paints over it. State 0 keeps the base
        ' fill.
        Using backBrush As New SolidBrush(Color.FromArgb(249, 249, 249))
            e.Graphics.FillRectangle(backBrush, customRect)
        End Using
        Select Case customMouseState
            Case 1
                Using overBrush As New SolidBrush(Color.FromArgb(240, 247, 249))
                    e.Graphics.FillRectangle(overBrush, customRect)
                End Using
            Case 2
                Using downBrush As New SolidBrush(Color.FromArgb(233, 233, 240))
                    e.Graphics.FillRectangle(downBrush, customRect)
                End Using
        End Select

        Using borderPen As New Pen(Color.FromArgb(201, 203, 205), 1)
            e.Graphics.DrawRectangle(borderPen, customRect)
        End Using
        ' Centres the caption horizontally on the button and vertically on a point 11.5 pixels
        ' down, which is half the 23-pixel height.
        e.Graphics.DrawString(ShowCustomText, Font, Brushes.Black, New Point(customRect.X + (customRect.Width / 2) - (size.Width / 2), customRect.Y + 11.5 - (size.Height / 2)))

    End Sub

End Class
