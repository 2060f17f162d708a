''' <summary>
''' Lets the user pick a line width from 1 to 4 by dragging or clicking a handle panel that snaps to
''' one of four fixed x positions. The field ls holds the current size and xs maps size n to
''' position xs(n-1), so every path that changes the size also moves the handle. The property setter
''' clamps the value without raising the event, while mouse drags and clicks raise LineSizeChanged
''' only when the size actually moves.
''' </summary>
Public Class LineWidthBar
    Private xs() As Integer = New Integer() {0, 27, 60, 89}
    Private ls As Integer = 1
    Public Property LineSize() As Integer
        Get
            Return ls
        End Get
        Set(ByVal value As Integer)
            ls = value
            RefreshLineSizePanel()
        End Set
    End Property
    Private Sub RefreshLineSizePanel()
        ' Clamping to 1 through 4 keeps xs(ls - 1) inside the four-entry table.
        If ls < 1 Then
            ls = 1
        End If
        If ls > 4 Then
            ls = 4
        End If
        Me.LineSizeHandlePanel.Location = New Point(xs(ls - 1), Me.LineSizeHandlePanel.Location.Y)
    End Sub
    Private Sub Panel4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LineSizeHandlePanel.MouseMove
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        ' e.X is relative to the handle, so dragging more than 10 pixels past its right edge steps
        ' up one size and more than 10 pixels left of it steps down, at most one step per move
        ' event.
        If e.X > Me.LineSizeHandlePanel.Width + 10 And ls < 4 Then
            ls += 1
            Me.LineSizeHandlePanel.Location = New Point(xs(ls - 1), Me.LineSizeHandlePanel.Location.Y)
            RaiseEvent LineSizeChanged(Me, New EventArgs())
        ElseIf e.X < -10 And ls > 1 Then
            ls -= 1
            Me.LineSizeHandlePanel.Location = New Point(xs(ls - 1), Me.LineSizeHandlePanel.Location.Y)
            RaiseEvent LineSizeChanged(Me, New EventArgs())
        End If
    End Sub
    Public Event LineSizeChanged As EventHandler
    Private Sub LineSizePanel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LineSizePanel.MouseClick
        Dim indexOfNearest As Integer = -1
        Dim distance As Double = Double.MaxValue
        Dim ptClick As Point
        ' Finds the snap position whose handle center is nearest the click; with a 10-pixel handle
        ' the centers are 5, 32, 65 and 94, so a click at x 50 is 15 from 65 and picks size 3.
        For I As Integer = 0 To xs.Length - 1
            ptClick = New Point(e.X, CInt(Me.LineSizePanel.Height / 2))
            Dim lnesizeCenter As Point = New Point(CInt(xs(I) + Me.LineSizeHandlePanel.Width / 2), CInt(Me.LineSizePanel.Height / 2))
            Dim distanceTmp As Double = cls_Globals.Distance(ptClick, lnesizeCenter)
            If distanceTmp < distance Then
                distance = distanceTmp
                indexOfNearest = I
            End If
        Next
        ' The event is raised only when the nearest position differs from where the handle already
        ' is.
        If Me.LineSizeHandlePanel.Location.X <> xs(indexOfNearest) Then
            ls = indexOfNearest + 1
            Me.LineSizeHandlePanel.Location = New Point(xs(indexOfNearest), Me.LineSizeHandlePanel.Location.Y)
            RaiseEvent LineSizeChanged(Me, New EventArgs())
        End If
    End Sub
End Class
