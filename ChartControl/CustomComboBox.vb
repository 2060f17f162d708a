''' <summary>
''' Provides a drop-down style picker that shows the chosen item's image and opens a menu of images
''' when clicked. The constructor places the ComboMenuStripItem held in menu inside
''' ContextMenuStrip1, and AddItem fills that menu with ImagedComboItem entries. When the user picks
''' an entry, the menu's SelectedItemChanged event updates m_SelectedItem, raises ItemSelected and
''' repaints. SelectedItem and SelectedIndex read and write the same m_SelectedItem field.
''' SelectedIndex finds positions by looking the item up in menu.Items. Hover state changes only the
''' color of the small arrow drawn by OnPaint. ImagedComboItem is a ComboItem that wraps an Image,
''' sizes itself from it and draws it.
''' </summary>
Public Class CustomComboBox
    Inherits UserControl
    Public Event ItemSelected(ByVal sender As Object, ByVal selectedItem As ComboItem)
    ''' <summary>
    ''' Both pens get arrow end caps in the constructor, and OnPaint chooses between them by
    ''' isMouseOn.
    ''' </summary>
    Dim penIdle, penMouseOn As Pen
    Dim isMouseOn As Boolean = False
    Private WithEvents menu As ComboMenuStripItem = New ComboMenuStripItem
    Dim m_SelectedItem As ImagedComboItem

    Public Property SelectedItem() As ImagedComboItem
        Get
            Return m_SelectedItem
        End Get
        Set(ByVal value As ImagedComboItem)
            m_SelectedItem = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Returns -1 when nothing is selected, otherwise the item's position found with IndexOf.
    ''' Neither this setter nor SelectedItem raises ItemSelected; only a pick made in the menu does.
    ''' </summary>
    Public Property SelectedIndex() As Integer
        Get
            If m_SelectedItem Is Nothing Then Return -1
            Return menu.Items.IndexOf(m_SelectedItem)
        End Get
        Set(ByVal value As Integer)
            If value = -1 Then
                m_SelectedItem = Nothing
                Invalidate()
                Return
            End If
            m_SelectedItem = menu.Items(value)
            Invalidate()
        End Set
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        DoubleBuffered = True
        ' Add any initialization after the InitializeComponent() call.
        penIdle = New Pen(Color.Black, 3)
        penIdle.EndCap = Drawing2D.LineCap.ArrowAnchor
        penMouseOn = New Pen(Color.FromArgb(40, 140, 204), 3)
        penMouseOn.EndCap = Drawing2D.LineCap.ArrowAnchor
        ' The menu item is hosted in ContextMenuStrip1, which OnMouseClick shows.
        ContextMenuStrip1.Items.Add(menu)
    End Sub

    ''' <summary>
    ''' The first item added becomes the selection when none exists yet. No repaint is requested
    ''' here, so the image appears on the next paint.
    ''' </summary>
    Public Sub AddItem(ByVal item As ImagedComboItem)
        If m_SelectedItem Is Nothing Then
            m_SelectedItem = item
        End If
        menu.Items.Add(item)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Only the first move after entering triggers a repaint, so continued movement does not
        ' repaint on every event.
        If isMouseOn <> True Then
            isMouseOn = True
            Invalidate()
        End If
        isMouseOn = True
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        isMouseOn = False
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseClick(e)
        menu.CalculateSize()
        ' Point (0, Height) in client coordinates is the control's bottom-left corner, so the menu
        ' opens directly beneath it.
        ContextMenuStrip1.Show(PointToScreen(New Point(0, Height)))
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        ' With no selection, nothing is painted, not even the border.
        If m_SelectedItem Is Nothing Then Return
        Dim freewidth, textwidth As Single
        ' Reserves 80% of the width for the image. The image is cropped to its centre slice and
        ' drawn from x=4. For Width 100 and an item 120 wide, freewidth is 80 and the source
        ' starts at 120/2 - 80/2 = 20, covering columns 20 to 100.
        freewidth = Width - Width * 0.2
        textwidth = freewidth
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

        e.Graphics.DrawRectangle(Pens.Black, 0, 0, Width - 1, Height - 1)
        e.Graphics.DrawImage(m_SelectedItem.Item, New Rectangle(New Point(4, CInt(Height / 2 - m_SelectedItem.Item.Height / 2)), New Size(freewidth, m_SelectedItem.Height)), New Rectangle(CInt(m_SelectedItem.Width / 2 - textwidth / 2), 0, freewidth, m_SelectedItem.Height), GraphicsUnit.Pixel)

        If isMouseOn Then
            ' Draws a 4-pixel vertical stroke at x = textwidth + 5, centred vertically, with the
            ' arrow cap at its lower end. Only the pen color changes while hovering.
            e.Graphics.DrawLine(penMouseOn, New Point(CInt(textwidth + 5), CInt(Height / 2 - 2)), New Point(CInt(textwidth + 5), CInt(Height / 2 + 2)))
        Else
            e.Graphics.DrawLine(penIdle, New Point(CInt(textwidth + 5), CInt(Height / 2 - 2)), New Point(CInt(textwidth + 5), CInt(Height / 2 + 2)))
        End If

    End Sub

    ''' <summary>
    ''' Keeps the control's selection in step with the menu, then notifies listeners before
    ''' repainting.
    ''' </summary>
    Private Sub menu_SelectedItemChanged(ByVal sender As Object, ByVal item As ComboItem) Handles menu.SelectedItemChanged
        m_SelectedItem = item
        RaiseEvent ItemSelected(Me, item)
        Invalidate()
    End Sub

End Class


Public Class ImagedComboItem
    Inherits ComboItem

    Private m_Item As Image
    Public Property Item() As Image
        Get
            Return m_Item
        End Get
        Set(ByVal value As Image)
            m_Item = value
        End Set
    End Property

    ''' <summary>
    ''' The initial Size matches the image exactly; Calculate later widens it.
    ''' </summary>
    Public Sub New(ByVal item As Image)
        MyBase.New(item)
        m_Item = item
        Size = New Size(Me.Item.Width, Me.Item.Height)
    End Sub

    Public Overrides Sub Calculate(ByVal g As System.Drawing.Graphics)
        ' Adds five Paddings of width. For example, an image 50 wide with Padding 2 gives a width
        ' of 60.
        Size = New Size(Item.Width + Padding * 5, Item.Height)
    End Sub

    Protected Overrides Sub DrawItem(ByVal g As System.Drawing.Graphics)
        ' Draws the image at its native size, offset by Padding from the left and centred
        ' vertically within the item's Height.
        g.DrawImage(m_Item, New Point(Location.X + Padding, CInt(Location.Y + Height / 2 - Item.Height / 2)))
    End Sub

End Class
