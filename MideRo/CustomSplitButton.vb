' Provides a tool-strip split button that remembers the last chosen drop-down entry, shows that
' entry's image, and repeats its click when the main part of the button is pressed. Items reach it
' through the CustomDropDownItemsList built in the constructor. Each added item is wired to
' itemClicked, and the first item carrying an image becomes the initial choice. The mouse
' overrides keep isMouseIn and isMouseDown current, and OnPaint reads those flags to pick a state
' image before the base class draws the button content. Choosing an entry updates
' selected_tool_item, Image and the highlight of CustomToolStripItem entries together.
Imports System.Windows.Forms.ToolStripItem
Imports System.Windows.Forms

Public Class CustomSplitButton

    Inherits ToolStripSplitButton

    Private isMouseIn As Boolean = False
    ''' <summary>
    ''' True between a mouse-down and the next mouse-up, click or paint, and OnPaint shows the
    ''' pressed image while it is set.
    ''' </summary>
    Private isMouseDown As Boolean = False
    ''' <summary>
    ''' Recomputed on enter and leave. With Width 31, the enter formula gives 31 - 10.33 = 20.67,
    ''' which CInt rounds to 21.
    ''' </summary>
    Private w As Integer = 0

    Dim arrow_image As Image

    Private itemsPanel As Panel = New Panel
    ''' <summary>
    ''' The entry whose click is replayed from the main button part. It stays Nothing until an item
    ''' with an image is added or an entry is clicked.
    ''' </summary>
    Private selected_tool_item As ToolStripItem
    Private destRect As Rectangle
    Private srcRect As Rectangle
    Public Property DestImageRect() As Rectangle
        Get
            Return destRect
        End Get
        Set(ByVal value As Rectangle)
            destRect = value
        End Set
    End Property

    Public Property SrcImageRect() As Rectangle
        Get
            Return srcRect
        End Get
        Set(ByVal value As Rectangle)
            srcRect = value
        End Set
    End Property

    Private foucs_image As Image
    Public Property FoucsImage() As Image
        Set(ByVal value As Image)
            foucs_image = value

        End Set
        Get
            Return foucs_image
        End Get
    End Property


    Private mouse_enter_image As Image
    Public Property MouseEnterImage() As Image
        Get
            Return mouse_enter_image
        End Get
        Set(ByVal value As Image)
            mouse_enter_image = value
        End Set
    End Property

    Private mouse_down_image As Image
    Public Property MouseDownImage() As Image
        Get
            Return mouse_down_image
        End Get
        Set(ByVal value As Image)
            mouse_down_image = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing converts to False for a Boolean, so the focus image starts out unused by OnPaint.
    ''' </summary>
    Private is_selected As Boolean = Nothing
    Private Property Selected() As Boolean
        Get
            Return is_selected
        End Get
        Set(ByVal value As Boolean)
            is_selected = value

        End Set
    End Property

    Protected Overrides Sub OnDropDownItemClicked(ByVal e As ToolStripItemClickedEventArgs)

        MyBase.OnDropDownItemClicked(e)

    End Sub

    ' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Initialises a new instance of the <see cref="CustomSplitButton"/> class.
    ''' </summary>
    ''' <param name="owner">The <see cref="ToolStrip"/> the item belongs to.</param>
    ' --------------------------------------------------------------------------------
    Public Sub New(ByVal owner As ToolStrip)
        ' The list starts from an empty item array, and subscribing to its ItemAdded event sends
        ' each later addition through NewItemAdded.
        dditems = New CustomDropDownItemsList(owner, New ToolStripItem() {}, Me)
        AddHandler dditems.ItemAdded, AddressOf NewItemAdded
        Me.DropDown.DropShadowEnabled = False  '!!! Important, avoid flickering

        ' Matching the owner's colour makes the idle button blend into the strip, and OnMouseLeave
        ' restores this same colour.
        Me.BackColor = owner.BackColor
        Me.Owner = owner
        w = Me.Width
        Me.ImageScaling = ToolStripItemImageScaling.None

    End Sub

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)
        isMouseDown = False
        ' A press on the arrow only opens the drop-down. A press on the main part raises the
        ' remembered entry's Click, which also runs itemClicked for that entry.
        If Not Me.DropDownButtonPressed Then

            If selected_tool_item IsNot Nothing Then

                selected_tool_item.PerformClick()

            End If
        End If
    End Sub
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        isMouseDown = True

    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        isMouseDown = False

    End Sub
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)


        MyBase.OnMouseEnter(e)
        ' A near-white background marks hover until OnMouseLeave puts back the owner's colour.
        Me.BackColor = Color.FromArgb(250, 250, 250)
        isMouseIn = True
        w = CInt(Me.Width - (Me.Width / 3))

    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)

        MyBase.OnMouseLeave(e)
        Me.BackColor = Me.Owner.BackColor
        isMouseIn = False
        w = CInt(Me.Width)

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

        e.Graphics.Clear(Me.BackColor)

        ' The pressed state wins outright, even when no MouseDownImage is set. Otherwise the focus
        ' image and then the hover image are tried, each only when it exists, and each is
        ' stretched over the whole item bounds.
        If isMouseDown OrElse Me.DropDownButtonPressed Then
            If Me.MouseDownImage IsNot Nothing Then
                e.Graphics.DrawImage(Me.MouseDownImage, New Rectangle(0, 0, Me.Width, Me.Height))

            End If

        ElseIf Me.is_selected AndAlso foucs_image IsNot Nothing Then
            e.Graphics.DrawImage(Me.FoucsImage, New Rectangle(0, 0, Me.Width, Me.Height))

        ElseIf isMouseIn AndAlso Me.MouseEnterImage IsNot Nothing Then
            e.Graphics.DrawImage(Me.MouseEnterImage, New Rectangle(0, 0, Me.Width, Me.Height))

        End If

        ' Clearing the flag after every paint keeps the pressed image from lingering if no
        ' mouse-up or click resets it.
        isMouseDown = False
        ' Base painting runs last, so the button's own image, text and arrow are drawn on top of
        ' the state image.
        MyBase.OnPaint(e)


    End Sub

    Private dditems As CustomDropDownItemsList
    Public ReadOnly Property DropDownItems() As CustomDropDownItemsList
        Get
            Return dditems
        End Get
    End Property

    Private Sub NewItemAdded(ByVal sender As Object, ByVal item As ToolStripItem)
        ' Only an item with an image, added while the button still has none, becomes the default
        ' choice. Later items just get the click handler.
        If (Me.Image Is Nothing) And Not (item.Image Is Nothing) Then
            Me.Image = item.Image
            ' The exact type test means a subclass of CustomToolStripItem is not highlighted here.
            If Not item.GetType.Equals(GetType(CustomToolStripItem)) Then
            Else
                DirectCast(item, CustomToolStripItem).Selected = True
            End If

            selected_tool_item = item
        End If

        AddHandler item.Click, AddressOf itemClicked

    End Sub

    Private Sub itemClicked(ByVal sender As Object, ByVal e As EventArgs)
        ' Entries of other types are never marked selected, but a clicked one still becomes the
        ' remembered entry.
        For Each item As ToolStripItem In MyBase.DropDownItems
            ' The exact type is compared again. In the base item collection, the clicked custom
            ' entry is marked selected and every other custom entry is cleared, so at most one
            ' highlight remains.
            If Not item.GetType.Equals(GetType(CustomToolStripItem)) Then
                If item.Equals(sender) Then
                    Me.Image = item.Image
                    selected_tool_item = item
                End If
                Continue For
            Else
                If item.Equals(sender) Then
                    DirectCast(item, CustomToolStripItem).Selected = True
                    Me.Image = item.Image
                    selected_tool_item = item
                Else
                    DirectCast(item, CustomToolStripItem).Selected = False
                End If
            End If
        Next
    End Sub

   
End Class
