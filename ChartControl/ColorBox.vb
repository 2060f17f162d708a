' A coloured rectangular swatch that fills itself with its colour and, when flagged, outlines
' itself in the inverse colour. When selected it also draws three horizontal and three vertical
' lines that split it into a 4x4 grid. Position and size are stored as separate values and
' combined into a Rectangle on demand, which hit tests and drawing both use. The owner sets
' IsSelected and IsOver before each Draw call, because the box does not work these states out
' itself.
Imports System.Drawing
Public Class ColorBox
    Private bru As SolidBrush
    Private p As Pen
    Private neg As Color = Color.Empty

    Public Sub New(ByVal c As Color, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
        col = c
        xloc = x
        yloc = y
        Width = w
        Height = h
        bru = New SolidBrush(col)
        ' The outline pen subtracts each RGB component from 255 so that it contrasts with the
        ' fill: red (255, 0, 0) gets a cyan (0, 255, 255) outline, 2 pixels wide.
        p = New Pen(Drawing.Color.FromArgb(255 - c.R, 255 - c.G, 255 - c.B), 2)
    End Sub

    Private xloc As Integer
    Public Property X() As Integer
        Get
            Return xloc
        End Get
        Set(ByVal value As Integer)
            xloc = value
        End Set
    End Property

    Private yloc As Integer
    Public Property Y() As String
        Get
            Return yloc
        End Get
        Set(ByVal value As String)
            yloc = value
        End Set
    End Property

    Private w As Integer
    Public Property Width() As Integer
        Get
            Return w
        End Get
        Set(ByVal value As Integer)
            w = value
        End Set
    End Property

    Private h As Integer
    Public Property Height() As Integer
        Get
            Return h
        End Get
        Set(ByVal value As Integer)
            h = value
        End Set
    End Property

    ''' <summary>
    ''' Built again from the current X, Y, Width and Height on every read, so moves and resizes take
    ''' effect in hit tests and drawing at once.
    ''' </summary>
    Public ReadOnly Property Rect() As Rectangle
        Get
            Return New Rectangle(X, Y, Width, Height)
        End Get
    End Property

    Private col As System.Drawing.Color

    Public Property Color() As System.Drawing.Color
        Get
            Return col
        End Get
        Set(ByVal value As System.Drawing.Color)
            col = value
            ' The old brush and pen are disposed before they are replaced, since they hold GDI+
            ' resources. The new pen is 1.5 pixels wide, not the constructor's 2.
            bru.Dispose()
            bru = New SolidBrush(value)
            p.Dispose()
            p = New Pen(Drawing.Color.FromArgb(255 - col.R, 255 - col.G, 255 - col.B), 1.5)

        End Set
    End Property

    Private selc As Boolean
    Public Property IsSelected() As Boolean
        Get
            Return selc
        End Get
        Set(ByVal value As Boolean)
            selc = value
        End Set
    End Property


    Private isov As Boolean
    Public Property IsOver() As Boolean
        Get
            Return isov
        End Get
        Set(ByVal value As Boolean)
            isov = value
        End Set
    End Property

    Public Overloads Function HasPoint(ByVal loc As System.Drawing.Point) As Boolean
        Return HasPoint(loc.X, loc.Y)
    End Function

    Public Overloads Function HasPoint(ByVal x As Integer, ByVal y As Integer) As Boolean
        ' Rectangle.Contains includes the left and top edges but not the right and bottom, so a
        ' 14-wide box at X = 10 covers x from 10 to 23.
        Return Rect.Contains(x, y)
    End Function

    ''' <summary>
    ''' Equality depends on position, size and colour, not on identity. Passing Nothing or a
    ''' non-ColorBox gives False, so no box is flagged when the owner's SelectedBox or OverBox is
    ''' Nothing.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then
            Return False
        End If
        If TypeOf obj IsNot ColorBox Then
            Return False
        End If

        Return (X = obj.X AndAlso Y = obj.Y AndAlso Width = obj.Width AndAlso Height = obj.Height AndAlso Color.Equals(obj.Color))

    End Function

    Public Sub Draw(ByVal g As Graphics)
        g.FillRectangle(bru, Rect)
        If IsSelected Then

            ' The divisions give fractions that are rounded to even whole pixels when the points
            ' are built. For a 14-wide box at X = 10, the vertical lines fall at 13.5, 17 and
            ' 20.5, which become 14, 17 and 20.
            g.DrawLine(p, New Drawing.Point(X, Y + Height / 4), New Drawing.Point(X + Width - 1, Y + Height / 4))
            g.DrawLine(p, New Drawing.Point(X, Y + Height / 2), New Drawing.Point(X + Width - 1, Y + Height / 2))
            g.DrawLine(p, New Drawing.Point(X, Y + Height / 2 + Height / 4), New Drawing.Point(X + Width - 1, Y + Height / 2 + Height / 4))

            g.DrawLine(p, New Drawing.Point(X + Width / 4, Y), New Drawing.Point(X + Width / 4, Y + Height - 1))
            g.DrawLine(p, New Drawing.Point(X + Width / 2, Y), New Drawing.Point(X + Width / 2, Y + Height - 1))
            g.DrawLine(p, New Drawing.Point(X + Width / 2 + Width / 4, Y), New Drawing.Point(X + Width / 2 + Width / 4, Y + Height - 1))

            g.DrawRectangle(p, Rect)
        End If
        ' Hover draws only the border, on top of the selection border when both flags are set.
        If IsOver Then
            g.DrawRectangle(p, Rect)
        End If
    End Sub


End Class
