''' <summary>
''' Custom ToolStrip items that draw state images over the normal rendering: a split button whose
''' face follows the chosen drop-down entry, a toolbar button with hover and selected images, a menu
''' entry that shows selection by its back colour, a vertical step picker, and a collection that
''' reports additions. Items reach a CustomSplitButton through its DropDownItems property. The
''' CustomDropDownItemsList puts each one into the base drop-down and raises ItemAdded, and the
''' split button handles that by hooking the item's Click. A click on an entry then updates the face
''' image, the remembered entry and the selected flags. A click on the main part replays the
''' remembered entry's click.
''' </summary>
Public Class CustomSplitButton

    Inherits ToolStripSplitButton
    ''' <summary>
    ''' These flags decide which image OnPaint picks. isMouseDown is cleared on click, on mouse up
    ''' and after every paint.
    ''' </summary>
    Private isMouseIn As Boolean = False, isMouseDown As Boolean = False
    Private w As Integer = 0
    Private arrow_image As Image
    Private itemsPanel As New Panel
    ''' <summary>
    ''' Entry whose click is replayed from the main part. It is set by the first added item that has
    ''' an image, then by each clicked entry.
    ''' </summary>
    Private selected_tool_item As ToolStripItem
    Private destRect As Rectangle
    Private srcRect As Rectangle
    Private foucs_image As Image
    Private mouse_enter_image As Image
    Private mouse_down_image As Image
    Private is_selected As Boolean = False
    ''' <summary>
    ''' Wrapper created in the constructor. Only items added through it get the click handler that
    ''' keeps the face and selection in step.
    ''' </summary>
    Private dditems As CustomDropDownItemsList

    Property DestImageRect() As Rectangle
        Get
            Return destRect
        End Get
        Set(ByVal value As Rectangle)
            destRect = value
        End Set
    End Property
    Property SrcImageRect() As Rectangle
        Get
            Return srcRect
        End Get
        Set(ByVal value As Rectangle)
            srcRect = value
        End Set
    End Property
    Property FoucsImage() As Image
        Get
            Return foucs_image
        End Get
        Set(ByVal src As Image)
            foucs_image = src
        End Set
    End Property
    Property MouseEnterImage() As Image
        Get
            Return mouse_enter_image
        End Get
        Set(ByVal src As Image)
            mouse_enter_image = src
        End Set
    End Property
    Property MouseDownImage() As Image
        Get
            Return mouse_down_image
        End Get
        Set(ByVal src As Image)
            mouse_down_image = src
        End Set
    End Property

    Private Property Selected() As Boolean
        Get
            Return is_selected
        End Get
        Set(ByVal value As Boolean)
            is_selected = value
        End Set
    End Property

    Protected Overrides Sub OnDropDownItemClicked(ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        MyBase.OnDropDownItemClicked(e)
    End Sub

    Sub New(ByVal owner As ToolStrip)
        MyBase.New()
        ' The empty array means the collection starts with no items and only learns of items
        ' through its own Add.
        dditems = New CustomDropDownItemsList(owner, New ToolStripItem() {}, Me)
        AddHandler dditems.ItemAdded, AddressOf NewItemAdded

        Me.DropDown.DropShadowEnabled = False
        Me.BackColor = owner.BackColor
        ' Owner is set here so OnMouseLeave can put the owner's back colour back after the hover
        ' colour.
        Me.Owner = owner
        w = Me.Width
        Me.ImageScaling = Windows.Forms.ToolStripItemImageScaling.None
    End Sub

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)
        isMouseDown = False
        ' DropDownButtonPressed is true while the drop-down part is pressed, so only a main-part
        ' click replays the remembered entry. With no remembered entry, nothing more happens.
        If Me.DropDownButtonPressed = False Then
            If IsNothing(selected_tool_item) = False Then
                selected_tool_item.PerformClick()
            End If
        End If
    End Sub
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        isMouseDown = True
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        isMouseDown = False
    End Sub
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        MyBase.OnMouseEnter(e)
        Me.BackColor = Color.FromArgb(250, 250, 250)
        isMouseIn = True
        ' Width / 3 is floating division, rounded on assignment. For example, a width of 40 gives
        ' 40 - 13.33 = 26.67, which is stored as 27.
        w = Me.Width - (Me.Width / 3)
    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        Me.BackColor = Me.Owner.BackColor
    
        isMouseIn = False
        w = Me.Width
    End Sub
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The back colour is cleared first, so the hover colour shows under any image. The order
        ' of priority is pressed, then selected, then hover, and each image is stretched to the
        ' full bounds.
        e.Graphics.Clear(Me.BackColor)
        If isMouseDown Or DropDownButtonPressed Then
            If Me.MouseDownImage IsNot Nothing Then
                e.Graphics.DrawImage(MouseDownImage, New Rectangle(0, 0, Me.Width, Me.Height))
            End If
        ElseIf is_selected = True AndAlso foucs_image IsNot Nothing Then
            e.Graphics.DrawImage(FoucsImage, New Rectangle(0, 0, Me.Width, Me.Height))
        ElseIf isMouseIn = True AndAlso MouseEnterImage IsNot Nothing Then
            e.Graphics.DrawImage(MouseEnterImage, New Rectangle(0, 0, Me.Width, Me.Height))
        End If
        ' The pressed image lasts only until the next repaint, even while the button is still
        ' held.
        isMouseDown = False
        ' The base draws text and Image over whatever image was painted above.
        MyBase.OnPaint(e)
    End Sub
    ReadOnly Property DropDownItems() As CustomDropDownItemsList
        Get
            Return dditems
        End Get
    End Property

    Private Sub NewItemAdded(ByVal sender As Object, ByVal item As ToolStripItem)
        ' An item becomes the face and the remembered entry only if it carries an image while the
        ' button has none. Later items leave the face alone.
        If Me.Image Is Nothing And item.Image IsNot Nothing Then
            Me.Image = item.Image
            ' GetType.Equals matches the exact type only, so subclasses of CustomToolStripItem are
            ' not marked selected here.
            If item.GetType.Equals(GetType(CustomToolStripItem)) Then
                CType(item, CustomToolStripItem).Selected = True
            End If
            selected_tool_item = item
        End If

        ' Every added item gets the click handler, whether or not it became the face.
        AddHandler item.Click, AddressOf itemClicked
    End Sub

    ''' <summary>
    ''' Keeps at most one CustomToolStripItem selected. Items of other types are never marked
    ''' selected, but a clicked one still becomes the face image and the remembered item.
    ''' </summary>
    Private Sub itemClicked(ByVal sender As Object, ByVal e As EventArgs)
        ' The base collection holds the items that Add forwarded, so each CustomToolStripItem's
        ' flag is recomputed on every click.
        For Each tsi As ToolStripItem In MyBase.DropDownItems
            If tsi.GetType.Equals(GetType(CustomToolStripItem)) Then
                If tsi.Equals(sender) Then
                    CType(tsi, CustomToolStripItem).Selected = True
                    Me.Image = tsi.Image
                    selected_tool_item = tsi
                Else
                    CType(tsi, CustomToolStripItem).Selected = False
                End If
            ElseIf tsi.Equals(sender) Then
                Me.Image = tsi.Image
                selected_tool_item = tsi
            End If
        Next
    End Sub
End Class

Public Class CustomToolStripButton
    Inherits ToolStripButton
    Private is_selected As Boolean = False
    Private mouseIn As Boolean = False
    ''' <summary>
    ''' Holds the normal Image while the hover image is swapped into Image.
    ''' </summary>
    Private tmpImage As Image
    Private destRect As Rectangle
    Private srcRect As Rectangle
    Private foucs_image As Image
    Private mouse_enter_image As Image

    Property DestImageRect() As Rectangle
        Get
            Return destRect
        End Get
        Set(ByVal value As Rectangle)
            destRect = value
        End Set
    End Property
    Property SrcImageRect() As Rectangle
        Get
            Return srcRect
        End Get
        Set(ByVal value As Rectangle)
            srcRect = value
        End Set
    End Property
    Property FoucsImage() As Image
        Get
            Return foucs_image
        End Get
        Set(ByVal src As Image)
            foucs_image = src
        End Set
    End Property
    Property MouseEnterImage() As Image
        Get
            Return mouse_enter_image
        End Get
        Set(ByVal src As Image)
            mouse_enter_image = src
        End Set
    End Property
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        MyBase.OnMouseEnter(e)
        ' With no hover image nothing is swapped, and OnMouseLeave returns on the same test, so
        ' tmpImage is only written back after it was saved.
        If Me.MouseEnterImage Is Nothing Then Return
        tmpImage = Image
        Image = MouseEnterImage
        Invalidate()
    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        If Me.MouseEnterImage Is Nothing Then Return
        Image = tmpImage
        Invalidate()
    End Sub
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The selected image wins over the hover image. Either one is stretched to the full bounds
        ' before the base paints on top.
        If Me.foucs_image IsNot Nothing AndAlso is_selected = True Then
            e.Graphics.DrawImage(foucs_image, New Rectangle(0, 0, Me.Width, Me.Height))
        ElseIf mouseIn = True AndAlso mouse_enter_image IsNot Nothing Then
            e.Graphics.DrawImage(mouse_enter_image, New Rectangle(0, 0, Me.Width, Me.Height))
        End If

        MyBase.OnPaint(e)
    End Sub
    Property Selected() As Boolean
        Get
            Return is_selected
        End Get
        Set(ByVal value As Boolean)
            is_selected = value
            ' Repaints so the selected image appears or disappears at once.
            Me.Invalidate()
        End Set
    End Property
End Class

Public Class CustomToolStripItem
    Inherits ToolStripMenuItem
    Private is_selected As Boolean = False
    ''' <summary>
    ''' Selected copies this into BackColor when the item is selected. Changing it later does not
    ''' recolour an item that is already selected.
    ''' </summary>
    Private selectedColor As Color

    Private destRect As Rectangle
    Private srcRect As Rectangle

    Property SelectionColor() As Color
        Get
            Return selectedColor
        End Get
        Set(ByVal value As Color)
            selectedColor = value
        End Set
    End Property

    Property DestImageRect() As Rectangle
        Get
            Return destRect
        End Get
        Set(ByVal value As Rectangle)
            destRect = value
        End Set
    End Property
    Property SrcImageRect() As Rectangle
        Get
            Return srcRect
        End Get
        Set(ByVal value As Rectangle)
            srcRect = value
        End Set
    End Property

    Sub New()
        MyBase.new()
        Me.BackColor = Color.White
    End Sub
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)
        ' The base raises Click first, so Click handlers such as the split button's run before
        ' this sets the flag.
        Selected = True
    End Sub
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        MyBase.OnMouseEnter(e)
        ' The hover tint is skipped while the item is selected so it does not replace the
        ' selection colour. Leaving the item skips the reset to white for the same reason.
        If Not Selected Then
            Me.BackColor = Color.FromArgb(220, 230, 220)
        End If
    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        If Not Selected Then
            Me.BackColor = Color.White
        End If
    End Sub
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' BackColor is filled before the base paints, so the selection or hover colour shows
        ' behind the text. Using disposes the brush.
        Using backBrush As New SolidBrush(Me.BackColor)
            e.Graphics.FillRectangle(backBrush, New Rectangle(0, 0, Me.Width, Me.Height))
        End Using
        MyBase.OnPaint(e)
    End Sub

    Property Selected() As Boolean
        Get
            Return is_selected
        End Get
        Set(ByVal value As Boolean)
            is_selected = value
            If value = True Then
                Me.BackColor = selectedColor
            Else
                ' Deselecting always restores white, even if the pointer is still over the item.
                Me.BackColor = Color.White
            End If
        End Set
    End Property
End Class

Public Class TrackBarToolStripItem
    Inherits ToolStripButton

    Event ValueChanged As EventHandler

    Private handle_location As Point = Point.Empty
    ''' <summary>
    ''' Y coordinates of the steps. Index i maps to value i + 1, so values start at 1.
    ''' </summary>
    Private locations As Integer()
    Private himg As Image
    Private curvalue As Integer = 1
    Private down_location As Point = Point.Empty

    Property HandleImage() As Image
        Get
            Return himg
        End Get
        Set(ByVal value As Image)
            himg = value
        End Set
    End Property

    ''' <summary>
    ''' Setting Value repaints the item but raises no ValueChanged. Only mouse input raises that
    ''' event.
    ''' </summary>
    Property Value() As Integer
        Get
            Return curvalue
        End Get
        Set(ByVal value As Integer)
            curvalue = value
            Me.Invalidate()
        End Set
    End Property

    Sub New()
        MyBase.New()
    End Sub

    Private Sub UpdateLocations()

    End Sub
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' A press on the handle at its current location starts a drag. A press elsewhere jumps to
        ' a step.
        Dim tmp As New Rectangle(handle_location, Me.HandleImage.Size)
        If tmp.Contains(e.Location) Then
            down_location = e.Location
        Else
            ' When locations is Nothing, If gives an upper bound of -1, so the loop does not run.
            For i = 0 To If(locations Is Nothing, -1, locations.Length - 1)
                ' The first step within 15 pixels wins, not the nearest one. For example, with
                ' steps at 40 and 60, a press at Y = 52 is 12 from 40 and picks value 1, although
                ' 60 is closer.
                If Math.Abs(e.Y - locations(i)) >= 0 AndAlso Math.Abs(e.Y - locations(i)) <= 15 Then
                    curvalue = i + 1
                    RaiseEvent ValueChanged(Me, New EventArgs)
                    Exit For
                End If
            Next
            Me.Invalidate()
        End If
    End Sub
    Protected Overrides Sub OnMouseMove(ByVal mea As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(mea)
        If Me.HandleImage Is Nothing Then Return
        ' Dragging needs a press that started on the handle (down_location set) and the left
        ' button held down.
        If Not down_location.IsEmpty AndAlso mea.Button = Windows.Forms.MouseButtons.Left Then
            For i = 0 To locations.Length - 1
                ' A step is taken only when the pointer is 11 or 12 pixels from it and it differs
                ' from the current value. With a step at Y = 40, a pointer at Y = 51 or Y = 29
                ' selects it, but Y = 45 does not.
                If Math.Abs(mea.Y - locations(i)) > 10 AndAlso Math.Abs(mea.Y - locations(i)) < 13 AndAlso i + 1 <> curvalue Then

                    curvalue = i + 1
                    RaiseEvent ValueChanged(Me, New EventArgs)
                    Exit For
                End If
            Next
            Me.Invalidate()
        End If
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' Clearing down_location ends any drag, so later moves change nothing until a new press on
        ' the handle.
        down_location = Point.Empty
    End Sub
End Class

Public Class CustomDropDownItemsList
    Inherits ToolStripItemCollection

    ''' <summary>
    ''' The split button whose own drop-down receives the added items.
    ''' </summary>
    Private list As ToolStripSplitButton

    Sub New(ByVal owner As ToolStrip, ByVal values() As ToolStripItem, ByVal col As ToolStripSplitButton)
        MyBase.New(owner, values)
        list = col

    End Sub

    Event ItemAdded(ByVal sender As Object, ByVal item As ToolStripItem)
    ''' <summary>
    ''' Overloads hides the base Add for callers holding this type. Items are stored in the split
    ''' button's drop-down, not in this collection.
    ''' </summary>
    Overloads Sub Add(ByVal value As ToolStripItem)
        ' list is typed as ToolStripSplitButton, so this reaches the base DropDownItems and not
        ' the CustomSplitButton property that returns this wrapper.
        list.DropDownItems.Add(value)
        ' The event is raised after insertion, so handlers see the item already in the drop-down.
        OnItemAdded(value)

    End Sub

    ''' <summary>
    ''' A derived type that overrides this must call the base method to keep ItemAdded raised.
    ''' </summary>
    Protected Overridable Overloads Sub OnItemAdded(ByVal item As ToolStripItem)


        RaiseEvent ItemAdded(Me, item)

    End Sub


End Class
