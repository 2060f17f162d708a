' A split button that shows one or two colour areas and opens a ColorMenuStripItem drop-down to
' change them. A press on either area records which colour is being edited, preselects it in the
' picker and shows the drop-down. The picker's ColorSelected event then reaches MenuColorSelected,
' which stores the colour and raises Color1Changed or Color2Changed. The areas are worked out
' again on each paint, so hit testing relies on a paint having happened first.
Imports system.Windows.Forms
Imports System.Drawing

Public Class ColorPickToolStripItem
    Inherits ToolStripSplitButton

    Public Delegate Sub ColorSelectedEventHandler(ByVal sender As Object, ByVal color As Drawing.Color)

    Event Color1Changed As ColorSelectedEventHandler
    Event Color2Changed As ColorSelectedEventHandler

    Private col As Drawing.Color
    Private col2 As Drawing.Color
    ''' <summary>
    ''' Overwritten by the constructor, whose parameter defaults to False.
    ''' </summary>
    Private mulCol As Boolean = True

    Private color1Rect As Rectangle = Rectangle.Empty
    Private color2Rect As Rectangle = Rectangle.Empty
    ''' <summary>
    ''' One picker serves both colours, and selectedColorIndex decides which colour a pick goes to.
    ''' </summary>
    Private colorPicker As New ColorMenuStripItem()

    Public Property Color() As Drawing.Color
        Get
            Return col
        End Get
        Set(ByVal value As Drawing.Color)
            col = value
            ' Setting a colour here only repaints. Unlike a pick from the menu, it raises no
            ' change event.
            Invalidate()
        End Set
    End Property

    Public Property Color2() As Drawing.Color
        Get
            Return col2
        End Get
        Set(ByVal value As Drawing.Color)
            col2 = value
            Invalidate()
        End Set
    End Property

    Public Property MultiColor() As Boolean
        Get
            Return mulCol
        End Get
        Set(ByVal value As Boolean)
            ' Does not repaint by itself, so the new layout appears at the next paint.
            mulCol = value
        End Set
    End Property

    Public Sub New(Optional ByVal multi As Boolean = False)
        AutoSize = False
        MultiColor = multi

        col = System.Drawing.Color.FromArgb(142, 131, 64)
        col2 = System.Drawing.Color.FromArgb(40, 149, 204)

        Me.Width = 100
        Me.Height = 100

        AddHandler colorPicker.ColorSelected, AddressOf Me.MenuColorSelected

        DropDownItems.Add(colorPicker)
    End Sub

    Private selectedColorIndex As Integer = 1

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)

        ' Resets to the first colour before testing, so after a press elsewhere on the button,
        ' later picks go to Color.
        selectedColorIndex = 1
        If color1Rect.Contains(e.Location) Then
            selectedColorIndex = 1
            colorPicker.Color = col
            ShowDropDown()
        ElseIf color2Rect.Contains(e.Location) Then
            selectedColorIndex = 2
            colorPicker.Color = col2
            ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Shows the colour on the button, the second colour beside it when MultiColor: the areas a press opens
    ''' the picker for.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim box As Rectangle = ButtonBounds
        box.Inflate(-3, -3)
        ' Example: a 60-wide button area inflated by -3 becomes 54 wide. With MultiColor, each
        ' area is then 27 wide and the second starts where the first ends.
        If MultiColor Then box.Width \= 2
        color1Rect = box
        ' With a single colour, color2Rect is empty, so no press can choose index 2.
        color2Rect = If(MultiColor, New Rectangle(box.Right, box.Top, box.Width, box.Height), Rectangle.Empty)
        e.Graphics.FillRectangle(New SolidBrush(col), color1Rect)
        If MultiColor Then e.Graphics.FillRectangle(New SolidBrush(col2), color2Rect)
    End Sub

    Private Sub MenuColorSelected(ByVal sender As Object, ByVal color As Drawing.Color)
        ' Index 1 is the default, so a pick made before any press on an area goes to the first
        ' colour.
        If selectedColorIndex = 1 Then
            Me.col = color
            RaiseEvent Color1Changed(Me, col)
        Else
            Me.col2 = color
            RaiseEvent Color2Changed(Me, col2)
        End If
        Invalidate()


    End Sub


End Class
