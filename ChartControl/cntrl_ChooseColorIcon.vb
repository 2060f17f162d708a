''' <summary>
''' Provides an icon-style color chooser that draws an image above a bar filled with the current
''' color, and swaps to a second image while the pointer is over it. A click anywhere on the control
''' opens ContextMenuStrip1 beneath it, and that strip hosts a ColorMenuStripItem. A color picked
''' there flows through ColorSelectedFromMenu into the Color setter, which syncs the dialog and menu
''' item, repaints and raises ColorChanged.
''' </summary>
Public Class cntrl_ChooseColorIcon
    Inherits UserControl

    Public Event ColorChanged As EventHandler
    ''' <summary>
    ''' Set by OnMouseEnter and cleared by OnMouseLeave; OnPaint reads it to choose between Image
    ''' and MouseOverImage.
    ''' </summary>
    Dim isMouseOver As Boolean = False
    Dim col As Color
    Dim img, moImg As Image
    Dim item As New ColorMenuStripItem

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        With ColorDialog1
            .CustomColors = New Integer() {ColorTranslator.ToWin32(Color.FromArgb(0, 245, 40, 40)), _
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
                                           ColorTranslator.ToWin32(Color.FromArgb(0, 142, 131, 64))}
        End With


        item.BackColor = Color.White
        AddHandler item.ColorSelected, AddressOf ColorSelectedFromMenu
        ContextMenuStrip1.Items.Add(item)

        DoubleBuffered = True

    End Sub

#Region "Event Handlers"

    ''' <summary>
    ''' Handles Me.Click, so the whole control surface opens the menu.
    ''' </summary>
    Private Sub ColorPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        ContextMenuStrip1.Show(PointToScreen(New Point(0, Height)))
    End Sub

    Private Sub ColorSelectedFromMenu(ByVal sender As Object, ByVal selectedColor As System.Drawing.Color)
        Me.Color = selectedColor
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        MyBase.OnMouseEnter(e)
        isMouseOver = True
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        isMouseOver = False
        Invalidate()
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Invalidate is needed because the color bar is painted from this value in OnPaint.
    ''' ColorChanged is raised on every assignment, even when the value is unchanged.
    ''' </summary>
    Public Property Color() As Color
        Get
            Return col
        End Get
        Set(ByVal value As Color)
            col = value
            ColorDialog1.Color = col
            item.Color = value
            Invalidate()
            RaiseEvent ColorChanged(Me, New EventArgs)
        End Set
    End Property

    ''' <summary>
    ''' Neither image setter requests a repaint, so a new image shows only on the next paint.
    ''' </summary>
    Public Property Image() As Image
        Get
            Return img
        End Get
        Set(ByVal value As Image)
            img = value
        End Set
    End Property

    Public Property MouseOverImage() As Image
        Get
            Return moImg
        End Get
        Set(ByVal value As Image)
            moImg = value
        End Set
    End Property

#End Region

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        ' The bottom 23% of the height is reserved for the color bar. For Height 40, bh is 9.2 and
        ' the bar starts at y = CInt(30.8) = 31.
        Dim bh As Single = Height * 0.23
        If isMouseOver Then
            ' While hovering without a MouseOverImage, no image is drawn at all; the code does not
            ' fall back to Image.
            If MouseOverImage IsNot Nothing Then
                ' The image is centred horizontally at its native width and drawn Height - bh - 4
                ' pixels tall. Its top is placed using its own height. For Height 40 and a
                ' 16-pixel image, the top is at CInt(15.4 - 8) = 7 and the drawn height is
                ' CInt(26.8) = 27.
                Dim imgloc As New Point(CInt(Width / 2 - MouseOverImage.Width / 2), CInt((Height - bh) / 2 - MouseOverImage.Height / 2))
                e.Graphics.DrawImage(MouseOverImage, New Rectangle(imgloc, New Size(MouseOverImage.Width, CInt(Height - bh - 4))))
            End If
        Else
            If Image IsNot Nothing Then
                Dim imgloc As New Point(CInt(Width / 2 - Image.Width / 2), CInt((Height - bh) / 2 - Image.Height / 2))
                e.Graphics.DrawImage(Image, New Rectangle(imgloc, New Size(Image.Width, CInt(Height - bh - 4))))
            End If
        End If

        ' The brush is disposed after each paint and recreated from the current Color next time.
        Using barBrush As New SolidBrush(Color)
            e.Graphics.FillRectangle(barBrush, New Rectangle(0, CInt(Height - bh), Width, Height))
        End Using
        ' The gray border is drawn last so it sits over both the image and the bar.
        e.Graphics.DrawRectangle(Pens.Gray, New Rectangle(0, 0, Width - 1, Height - 1))
    End Sub

End Class
