''' <summary>
''' Drop-down menu entry that keeps a selected flag and shows it through its background colour. A
''' selected entry uses SelectionColor and an unselected one is white, with a pale green tint on
''' hover. Clicking an entry selects it, while clearing the other entries is left to the split
''' button's click handler.
''' </summary>
Public Class CustomToolStripItem
    Inherits ToolStripMenuItem


    Private is_selected As Boolean = False

    Public Sub New()
        MyBase.New()
        Me.BackColor = Color.White

    End Sub
    ''' <summary>
    ''' Applied only when Selected is set to True, so changing it later does not recolour an entry
    ''' that is already selected.
    ''' </summary>
    Private selectedColor As Color
    Public Property SelectionColor() As Color
        Get
            Return selectedColor
        End Get
        Set(ByVal value As Color)
            selectedColor = value
        End Set
    End Property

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

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)
        ' Selection is set after base handling, so Click handlers such as the split button's
        ' itemClicked have already run.
        Me.Selected = True

    End Sub
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        MyBase.OnMouseEnter(e)
        ' Selected entries keep their selection colour while hovered and after the pointer leaves.
        If Not Me.Selected Then
            Me.BackColor = Color.FromArgb(220, 230, 220)

        End If

    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        If Not Me.Selected Then
            Me.BackColor = Color.White

        End If

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' The background is filled before base painting, so the BackColor set by selection and
        ' hover shows beneath the text.
        Using backBrush As New SolidBrush(Me.BackColor)
            e.Graphics.FillRectangle(backBrush, New Rectangle(0, 0, Me.Width, Me.Height))
        End Using
        MyBase.OnPaint(e)

    End Sub

    Public Property Selected() As Boolean
        Get
            Return is_selected
        End Get
        Set(ByVal value As Boolean)
            is_selected = value
            If value Then
                Me.BackColor = selectedColor
            Else
                Me.BackColor = Color.White

            End If
        End Set
    End Property


End Class
