''' <summary>
''' Shows a vertical list of custom-drawn, selectable text entries inside a single menu strip item.
''' The items collection calls back into its owner after each Add or AddRange, and the owner then
''' measures every entry on a scratch 1x1 bitmap and resizes itself. Mouse events that reach the
''' host are hit-tested against each entry's ClientRectangle and passed on. A mouse-up inside an
''' entry selects it, clears the others and raises SelectedItemChanged. Each paint lays the entries
''' out again from top to bottom, resetting their index, location and size before drawing them.
''' </summary>
Public Class ComboMenuStripItem
    Inherits ToolStripMenuItem
    ''' <summary>
    ''' Raised once for each entry whose rectangle contains the mouse-up point, with the host as
    ''' sender and the hit entry as the argument.
    ''' </summary>
    Public Event SelectedItemChanged As ItemSelectedEventHandler
    ''' <summary>
    ''' hpaddding is the vertical spacing: the first entry starts this far down, and the same gap
    ''' separates entries in both CalculateSize and OnPaint.
    ''' </summary>
    Private hpaddding As Integer = 5
    ''' <summary>
    ''' Pushed into each entry's Padding, and also added once on each side of the widest entry's
    ''' width.
    ''' </summary>
    Private vpadding As Integer = 5
    ''' <summary>
    ''' Created in the constructor with this instance as owner, so that Add and AddRange can call
    ''' back into ItemAdded and ItemsAdded.
    ''' </summary>
    Private m_Items As ComboItemsCollection
    Public ReadOnly Property Items() As ComboItemsCollection
        Get
            Return m_Items
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        m_Items = New ComboItemsCollection(Me)
        ' AutoSize is turned off so that the Size assigned in CalculateSize is kept rather than
        ' derived from Text.
        Me.AutoSize = False
    End Sub

    ''' <summary>
    ''' Both callbacks ignore their argument and measure the whole list again.
    ''' </summary>
    Public Sub ItemAdded(ByVal item As ComboItem)
        CalculateSize()
    End Sub
    Public Sub ItemsAdded(ByVal item() As ComboItem)
        CalculateSize()
    End Sub
    ''' <summary>
    ''' Measures with a Graphics taken from a throwaway bitmap, so it can run outside a paint pass,
    ''' and stacks the entries at x 0 starting from top = hpaddding.
    ''' </summary>
    Public Sub CalculateSize()
        Dim top As Integer = hpaddding
        Dim w, h As Integer
        Using measureBitmap As New Bitmap(1, 1)
            Using measureGraphics As Graphics = Graphics.FromImage(measureBitmap)
                For Each it As ComboItem In Items
                    it.Location = New Point(0, top)
                    it.Padding = vpadding
                    it.Calculate(measureGraphics)
                    ' The width follows the widest entry and the height follows the tallest entry,
                    ' not the sum of the heights.
                    w = Math.Max(it.Size.Width, w)
                    h = Math.Max(it.Size.Height, h)
                    top += it.Size.Height + hpaddding
                Next it
            End Using
        End Using
        w = w + vpadding * 2
        ' Every row is treated as being as tall as the tallest one. For entries 18, 20 and 18 high
        ' with a gap of 5, h = 20*3 + 5*3 = 75.
        h = h * Items.Count + hpaddding * Items.Count
        Me.Text = "-"
        ' For a widest entry of 100, w becomes 100 + 5*2 = 110, and the item is given a width of
        ' 140.
        Me.Size = New Size(w + 30, h)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal mea As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(mea)
        ' Sends a leave notification once the pointer is outside the last hovered entry. After
        ' that, only the first entry hit gets OnMouseMove and becomes the hovered one.
        If mouseEnterItem IsNot Nothing Then
            If Not mouseEnterItem.ClientRectangle.Contains(mea.Location) Then
                mouseEnterItem.OnMouseLeave()
                mouseEnterItem = Nothing
            End If
        End If

        For Each item As ComboItem In Items
            If (item.ClientRectangle.Contains(mea.Location)) Then
                item.OnMouseMove(mea.Location)
                mouseEnterItem = item
                Exit For
            End If
        Next
        ' Repaints so that the change in hover colour is shown.
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Forwards to every entry that contains the point but leaves the selection unchanged; only
        ' mouse-up changes the selection.
        For Each item As ComboItem In Items
            If (item.ClientRectangle.Contains(e.Location)) Then
                item.OnMouseDown(e.Location)
            End If
        Next
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' Visits every entry: each one containing the point is selected and raises the event, and
        ' all the others are deselected. A release outside every entry clears the selection
        ' without raising anything.
        For Each item As ComboItem In Items
            If (item.ClientRectangle.Contains(e.Location)) Then
                item.OnMouseUp(e.Location)
                item.Selected = True
                RaiseEvent SelectedItemChanged(Me, item)
            Else
                item.Selected = False
            End If
        Next
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' The entry that last received OnMouseMove, kept so that OnMouseMove and OnMouseLeave can each
    ''' send it one leave notification.
    ''' </summary>
    Private mouseEnterItem As ComboItem = Nothing
    ''' <summary>
    ''' The body is empty, so entering the host does nothing here; hover state comes only from
    ''' OnMouseMove.
    ''' </summary>
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' When the pointer leaves the whole host, the hovered entry is reset so its hover colour does
    ''' not stay.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        If mouseEnterItem IsNot Nothing Then
            mouseEnterItem.OnMouseLeave()
            mouseEnterItem = Nothing
        End If
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Uses the same starting offset and gaps as CalculateSize and numbers the entries by position.
    ''' Each Draw measures its entry again, so the rows follow the current text and font.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim left As Integer = vpadding
        Dim top As Integer = hpaddding

        Dim index As Integer = 0

        For Each item As ComboItem In Items
            item.Index = index
            item.Location = New Point(0, top)
            item.Padding = vpadding
            item.Draw(e.Graphics)
            top += item.Size.Height + hpaddding
            index += 1
        Next
    End Sub
    ''' <summary>
    ''' Signature used by SelectedItemChanged.
    ''' </summary>
    Public Delegate Sub ItemSelectedEventHandler(ByVal sender As Object, ByVal item As ComboItem)
End Class

''' <summary>
''' An entry that displays Item.ToString(); its Size comes from measuring that text in Calculate,
''' and the host sets its Location.
''' </summary>
Public Class ComboItem
    Private m_Index As Integer
    Public Property Index() As Integer
        Get
            Return m_Index
        End Get
        Set(ByVal value As Integer)
            m_Index = value
        End Set
    End Property
    Private m_Tag As Object
    Public Property Tag() As Object
        Get
            Return m_Tag
        End Get
        Set(ByVal value As Object)
            m_Tag = value
        End Set
    End Property
    ''' <summary>
    ''' Set by the host on mouse-up and read by DrawBackground.
    ''' </summary>
    Private m_Seleceted As Boolean = False
    Public Property Selected() As Boolean
        Get
            Return m_Seleceted
        End Get
        Set(ByVal value As Boolean)
            m_Seleceted = value
        End Set
    End Property
    Private m_Size As Size
    Public Property Size() As Size
        Get
            Return m_Size
        End Get
        Set(ByVal value As Size)
            m_Size = value
        End Set
    End Property
    ''' <summary>
    ''' Height and Width rebuild the whole Size, and the next Calculate overwrites both.
    ''' </summary>
    Public Property Height() As Integer
        Get
            Return Size.Height
        End Get
        Set(ByVal value As Integer)
            Me.Size = New Size(Size.Width, value)
        End Set
    End Property
    Public Property Width() As Integer
        Get
            Return Size.Width
        End Get
        Set(ByVal value As Integer)
            Me.Size = New Size(value, Size.Height)
        End Set
    End Property
    Private m_Location As Point
    Public Property Location() As Point
        Get
            Return m_Location
        End Get
        Set(ByVal value As Point)
            m_Location = value
        End Set
    End Property
    ''' <summary>
    ''' The rectangle is in host coordinates and is used both for hit-testing and for drawing, so it
    ''' is only meaningful after the host has laid the entry out.
    ''' </summary>
    Public ReadOnly Property ClientRectangle() As Rectangle
        Get
            Return New Rectangle(Location, Size)
        End Get
    End Property
    Private m_SelectionColor As Color
    Public Property SelectionColor() As Color
        Get
            Return m_SelectionColor
        End Get
        Set(ByVal value As Color)
            m_SelectionColor = value
        End Set
    End Property
    Private m_BackColor As Color
    Public Property BackColor() As Color
        Get
            Return m_BackColor
        End Get
        Set(ByVal value As Color)
            m_BackColor = value
        End Set
    End Property
    Private m_Font As Font
    Public Property Font() As Font
        Get
            Return m_Font
        End Get
        Set(ByVal value As Font)
            m_Font = value
        End Set
    End Property
    Private m_ForeColor As Color
    Public Property ForeColor() As Color
        Get
            Return m_ForeColor
        End Get
        Set(ByVal value As Color)
            m_ForeColor = value
        End Set
    End Property
    Private m_MouseOverColor As Color
    Public Property MouseOverColor() As Color
        Get
            Return m_MouseOverColor
        End Get
        Set(ByVal value As Color)
            m_MouseOverColor = value
        End Set
    End Property
    Private m_Item As Object
    Public Property Item() As Object
        Get
            Return m_Item
        End Get
        Set(ByVal value As Object)
            m_Item = value
        End Set
    End Property
    ''' <summary>
    ''' Horizontal inset added to each side of the measured text; the host overwrites it with its
    ''' own vpadding.
    ''' </summary>
    Private m_Padding As Integer
    Public Property Padding() As Integer
        Get
            Return m_Padding
        End Get
        Set(ByVal value As Integer)
            m_Padding = value
        End Set
    End Property


    Public Sub New(ByVal item As Object)
        m_Item = item
        m_Padding = 5
        m_BackColor = Color.White
        m_SelectionColor = Color.FromArgb(220, 220, 220)
        m_MouseOverColor = Color.FromArgb(200, 200, 200)
        m_Font = New Font("Tahoma", 11)
    End Sub

    ''' <summary>
    ''' Calculate runs first so that the background and the text use the size for the current text
    ''' and font.
    ''' </summary>
    Public Sub Draw(ByVal g As Graphics)
        Me.Calculate(g)
        Me.DrawBackground(g)
        Me.DrawItem(g)
    End Sub

    Public Overridable Sub Calculate(ByVal g As Graphics)
        ' Item must not be Nothing. For text measuring 80x18 with Padding 5, Size becomes 90x18;
        ' the height gets no padding.
        Dim ItemMeasure As SizeF = g.MeasureString(Me.Item.ToString(), Me.Font)
        Me.Size = New Size(CInt(ItemMeasure.Width + Me.Padding * 2), CInt(ItemMeasure.Height))
    End Sub

    Protected Overridable Sub DrawBackground(ByVal g As Graphics)
        ' Hover colour takes precedence over the selection colour, which in turn takes precedence
        ' over BackColor.
        If isMouseIn Then
            Using b As New SolidBrush(MouseOverColor)
                g.FillRectangle(b, Me.ClientRectangle)
            End Using
        ElseIf Me.m_Seleceted Then
            Using b As New SolidBrush(SelectionColor)
                g.FillRectangle(b, Me.ClientRectangle)
            End Using
        Else
            Using b As New SolidBrush(BackColor)
                g.FillRectangle(b, Me.ClientRectangle)
            End Using
        End If
        Using p As New Pen(ForeColor)
            g.DrawRectangle(p, Me.ClientRectangle)
        End Using
    End Sub

    Protected Overridable Sub DrawItem(ByVal g As Graphics)
        Using b As New SolidBrush(ForeColor)
            ' The text is laid out inside ClientRectangle from its left edge; Padding widens the
            ' box but does not move the text.
            g.DrawString(Item.ToString(), Me.Font, b, Me.ClientRectangle)
        End Using
    End Sub

    ''' <summary>
    ''' Changed only by the host, through OnMouseMove and OnMouseLeave.
    ''' </summary>
    Private isMouseIn As Boolean = False
    Public Overridable Sub OnMouseMove(ByVal p As Point)
        isMouseIn = True
    End Sub

    ''' <summary>
    ''' Hooks for subclasses. The host calls OnMouseDown and OnMouseUp but never calls OnMouseClick.
    ''' </summary>
    Public Overridable Sub OnMouseDown(ByVal p As Point)

    End Sub

    Public Overridable Sub OnMouseUp(ByVal p As Point)

    End Sub

    Public Overridable Sub OnMouseClick()

    End Sub

    Public Overridable Sub OnMouseLeave()
        isMouseIn = False
    End Sub
End Class

''' <summary>
''' Only Add and AddRange are shadowed to notify the owner, so other List members such as Insert or
''' Remove do not trigger a new measurement.
''' </summary>
Public Class ComboItemsCollection
    Inherits List(Of ComboItem)
    Private m_Owner As ComboMenuStripItem
    Public ReadOnly Property Owner() As ComboMenuStripItem
        Get
            Return m_Owner
        End Get
    End Property

    ''' <summary>
    ''' The owner must not be Nothing, because Add and AddRange call into it.
    ''' </summary>
    Public Sub New(ByVal owner As ComboMenuStripItem)
        m_Owner = owner
    End Sub

    Public Overloads Sub Add(ByVal item As ComboItem)
        MyBase.Add(item)
        m_Owner.ItemAdded(item)
    End Sub

    Public Overloads Sub AddRange(ByVal items() As ComboItem)
        MyBase.AddRange(items)
        m_Owner.ItemsAdded(items)
    End Sub
End Class
