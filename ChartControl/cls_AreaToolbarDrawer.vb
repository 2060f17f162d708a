' Draws a strip of three buttons near the top right of a formula area: settings, close, and a
' third that shows maximize or minimize. It also hit-tests mouse positions against that strip.
' Draw works out Location from the area's rectangle on every paint and stores it. ContainesPoint,
' OnMouseMove and GetClickedButton test against that stored Location and the size fixed in the
' constructor, so they only match what was last drawn. OnMouseMove sets the hover flags that Draw
' reads to pick the highlighted images. IsMaximized and IsCloseDisabled change both the images
' drawn and the buttons that respond.
Imports System.Drawing

Public Class cls_AreaToolbarDrawer
    Public Property AllIdel As Image
    Public Property AllIdelMinimized As Image
    Public Property CloseIdel As Image = My.Resources.AreaCloseIdel
    Public Property CloseOn As Image = My.Resources.AreaCloseOn
    Public Property CloseDisabled As Image = My.Resources.AreaCloseDisabled
    Public Property SettingsIdel As Image = My.Resources.AreaSettingsIdel
    Public Property SettingOn As Image = My.Resources.AreaSettingsOn
    Public Property MaximizeIdel As Image = My.Resources.AreaMaximizeIdel
    Public Property MaximizeOn As Image = My.Resources.AreaMaximizeOn
    Public Property MinimizeIdle As Image = My.Resources.AreaMinimizeIdel
    Public Property MinimizedOn As Image = My.Resources.AreaMinimizeOn

    Public Property IsCloseDisabled As Boolean

    Public Property Location As Point
    Public Property IsMaximized As Boolean
    Public Property Visible As Boolean

    ''' <summary>
    ''' Hover flags. OnMouseMove clears them all before setting at most one, so only one button is
    ''' shown highlighted at a time.
    ''' </summary>
    Private isOverClose As Boolean = False
    Private isOverSettings As Boolean = False
    Private isOverMax As Boolean = False
    Private isOverMin As Boolean = False
    Private maxwidth As Integer
    Private maxHeight As Integer
    Public Sub New()
        ' The strip width is the sum of three image widths plus 9 pixels of spacing. The height
        ' comes from the close image only, so taller images would extend past the filled band and
        ' the hit area.
        maxwidth = (CloseIdel.Width + SettingOn.Width + MaximizeIdel.Width) + 9
        maxHeight = CloseIdel.Height
    End Sub

    Public Function Negative(col As Color) As Color
        ' Inverts each RGB channel and keeps full opacity, for example white (255,255,255) becomes
        ' black (0,0,0). This keeps the band visible against the area's background.
        Return Color.FromArgb(255 - col.R, 255 - col.G, 255 - col.B)
    End Function

    Public Overloads Sub Draw(g As Graphics, area As FormulaArea, Optional isMainArea As Boolean = False)
        ' Vertical offset from the area's top edge; the main area uses a larger gap.
        Dim dist As Integer = 17
        If isMainArea Then dist = 27

        ' Right-aligns the strip just left of the Y axis. For example, Rect.X=0, Width=800,
        ' AxisY.Width=50 and maxwidth=100 give X=650.
        Dim loc As New Point(area.Rect.X + area.Rect.Width - maxwidth - area.AxisY.Width, area.Rect.Y + dist)
        Location = loc

        Dim negcol As Color = Negative(area.Back.BackGround.Color)

        ' Alpha 100 out of 255 makes the band a translucent tint of the inverted background.
        Using backBrush As New SolidBrush(Color.FromArgb(100, negcol.R, negcol.G, negcol.B))
            g.FillRectangle(backBrush, New Rectangle(Location, New Size(maxwidth, maxHeight)))
        End Using
        If isOverSettings Then
            g.DrawImage(SettingOn, New Point(loc.X, loc.Y))
        Else
            g.DrawImage(SettingsIdel, New Point(loc.X, loc.Y))
        End If


        ' Each slot advances by the previous image width plus a 3-pixel gap. OnMouseMove and
        ' GetClickedButton use the same offsets, so layout changes must be made in all three
        ' places.
        loc.X += SettingsIdel.Width + 3
        ' A disabled close button is still drawn, but the hit tests never match it.
        If IsCloseDisabled Then
            g.DrawImage(CloseDisabled, New Point(loc.X, loc.Y))
        ElseIf isOverClose Then
            g.DrawImage(CloseOn, New Point(loc.X, loc.Y))
        Else
            g.DrawImage(CloseIdel, New Point(loc.X, loc.Y))
        End If

        loc.X += CloseIdel.Width + 3

        ' When maximized, the third slot offers minimize instead of maximize.
        If IsMaximized Then
            If isOverMin Then
                g.DrawImage(MinimizedOn, New Point(loc.X, loc.Y))
            Else
                g.DrawImage(MinimizeIdle, New Point(loc.X, loc.Y))
            End If
        ElseIf isOverMax Then
            g.DrawImage(MaximizeOn, New Point(loc.X, loc.Y))
        Else
            g.DrawImage(MaximizeIdel, New Point(loc.X, loc.Y))
        End If
        loc.X += SettingsIdel.Width + 3

    End Sub

    Public Function ContainesPoint(loc As Point) As Boolean
        Dim rect As New Rectangle(Location, New Size(maxwidth, maxHeight))
        Return rect.Contains(loc)
    End Function

    Public Function ContainesPoint(x As Integer, y As Integer) As Boolean
        Dim rect As New Rectangle(Location, New Size(maxwidth, maxHeight))
        Return rect.Contains(New Point(x, y))
    End Function

    Private Sub SetAllToFalse()
        isOverClose = False
        isOverMax = False
        isOverSettings = False
        isOverMin = False
    End Sub

    ''' <summary>
    ''' Returns the whole strip rectangle when the hover state changed and the strip needs
    ''' repainting, and Rectangle.Empty when nothing visible changed.
    ''' </summary>
    Public Function OnMouseMove(loc As Point) As Drawing.Rectangle
        Dim rect As New Rectangle(Location, New Size(maxwidth, maxHeight))

        If Not rect.Contains(loc) Then
            ' Leaving the strip only needs a repaint if some button was highlighted.
            If isOverClose OrElse isOverMax OrElse isOverSettings OrElse isOverMin Then
                SetAllToFalse()
                Return rect
            Else
                Return Rectangle.Empty
            End If
        End If


        ' Snapshot of the previous state, so a change can be detected after the flags are rebuilt.
        Dim hadSettings As Boolean = isOverSettings
        Dim hadClose As Boolean = isOverClose
        Dim hadMax As Boolean = isOverMax
        Dim hadMin As Boolean = isOverMin
        SetAllToFalse()

        Dim y As Integer = Location.Y
        Dim x As Integer = Location.X

        Dim btnRect As New Rectangle(x, y, SettingsIdel.Width, SettingsIdel.Height)
        If btnRect.Contains(loc) Then
            isOverSettings = True
            If Not hadSettings Then
                Return rect
            End If
        Else
            x += SettingsIdel.Width + 3

            ' A disabled close button never becomes hovered.
            If Not IsCloseDisabled Then
                btnRect = New Rectangle(x, y, CloseIdel.Width, CloseIdel.Height)
                If btnRect.Contains(loc) Then
                    isOverClose = True
                    If Not hadClose Then
                        Return rect
                    End If
                End If
            Else
                isOverClose = False
            End If
            x += CloseIdel.Width + 3

            If IsMaximized Then
                btnRect = New Rectangle(x, y, MinimizeIdle.Width, MinimizeIdle.Height)
                If btnRect.Contains(loc) Then
                    isOverMin = True
                    If Not hadMin Then
                        Return rect
                    End If
                End If
            Else
                btnRect = New Rectangle(x, y, MaximizeIdel.Width, MaximizeIdel.Height)
                If btnRect.Contains(loc) Then
                    isOverMax = True
                    If Not hadMax Then
                        Return rect
                    End If
                End If
            End If
        End If

        ' Covers moving from a button into a gap between buttons, and moving onto an
        ' already-hovered button, which returns Empty.
        If hadSettings <> isOverSettings OrElse hadClose <> isOverClose OrElse hadMax <> isOverMax OrElse hadMin <> isOverMin Then
            Return rect
        End If
        Return Rectangle.Empty
    End Function

    ''' <summary>
    ''' Returns 1 for settings, 2 for close, 3 for maximize, 4 for minimize, and -1 for no button.
    ''' </summary>
    Public Function GetClickedButton(loc As Point) As Integer
        Dim rect As New Rectangle(Location, New Size(maxwidth, maxHeight))
        If Not rect.Contains(loc) Then Return -1

        Dim y As Integer = Location.Y
        Dim x As Integer = Location.X

        rect = New Rectangle(x, y, SettingsIdel.Width, SettingsIdel.Height)
        If rect.Contains(loc) Then
            Return 1
        Else
            x += SettingsIdel.Width + 3

            ' When close is disabled, a click in its slot falls through and yields -1.
            If Not IsCloseDisabled Then
                rect = New Rectangle(x, y, CloseIdel.Width, CloseIdel.Height)
                If rect.Contains(loc) Then
                    Return 2
                End If
            End If

            x += CloseIdel.Width + 3

            If IsMaximized Then
                rect = New Rectangle(x, y, MinimizeIdle.Width, MinimizeIdle.Height)
                If rect.Contains(loc) Then
                    Return 4
                End If
            Else
                rect = New Rectangle(x, y, MaximizeIdel.Width, MaximizeIdel.Height)
                If rect.Contains(loc) Then
                    Return 3
                End If
            End If
        End If
        Return -1
    End Function
End Class
