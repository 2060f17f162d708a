Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Public Class SmallLineWidthBar

    'Option fields
    Private xs() As Integer
    Private ls As Integer
    ''' <summary>
    ''' Raised only by dragging or clicking. Setting LineSize moves the handle without raising it.
    ''' </summary>
    Public Event LineSizeChanged As EventHandler     'To raise an event whenever the line size is changed by the 'line size panel'

    'Properties
    ''' <summary>
    ''' Get of set the line size
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property LineSize() As Integer
        Get
            Return ls
        End Get
        Set(ByVal value As Integer)
            ls = value
            RefreshLineSizePanel()
        End Set
    End Property

    'Methods

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.DoubleBuffered = True
        ' Handle X position for each of the four line sizes, indexed by LineSize - 1. For example,
        ' size 3 places the handle at x = 43.
        xs = New Integer() {0, 20, 43, 65}
    End Sub

    ''' <summary>
    ''' Moves the handle to the selected line size
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshLineSizePanel()
        ' Clamping keeps the index inside xs, and the clamped value is what the getter then
        ' returns.
        If ls < 1 Then ls = 1
        If ls > 4 Then ls = 4
        LineSizeHandlePanel.Location = New Point(xs(ls - 1), LineSizeHandlePanel.Location.Y)
    End Sub

    ''' <summary>
    ''' Moves the handle
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Panel4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LineSizeHandlePanel.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' e.X is relative to the handle, so the pointer must pass 10 px beyond its right edge
            ' (x > 31 for width 21) or 5 px before its left edge. Each mouse move changes the size
            ' by one step at most.
            If e.X > LineSizeHandlePanel.Width + 10 And ls < 4 Then
                ls += 1
                LineSizeHandlePanel.Location = New Point(xs(ls - 1), LineSizeHandlePanel.Location.Y)
                RaiseEvent LineSizeChanged(Me, New EventArgs)
            ElseIf e.X < -5 And ls > 1 Then
                ls -= 1
                LineSizeHandlePanel.Location = New Point(xs(ls - 1), LineSizeHandlePanel.Location.Y)
                RaiseEvent LineSizeChanged(Me, New EventArgs)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks where the use double/clicked on the panel and snaps the handle to fit this point
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub LineSizePanel_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LineSizePanel.MouseClick
        ' The nearest stop is chosen by the horizontal distance to each handle centre. A click at
        ' x = 40 is about 10 from size 2 and 14 from size 3, so it picks size 2.
        Dim nearestindex As Integer = -1
        Dim smallestdis As Double = Double.MaxValue
        For i = 0 To xs.Length - 1
            Dim p1 As New Point(e.X, LineSizePanel.Height / 2)
            Dim p2 As New Point(xs(i) + LineSizeHandlePanel.Width / 2, LineSizePanel.Height / 2)
            Dim dis As Double = Distance(p1, p2)
            If dis < smallestdis Then
                smallestdis = dis
                nearestindex = i
            End If
        Next
        ' Clicking the stop that is already selected raises no event.
        If LineSizeHandlePanel.Location.X <> xs(nearestindex) Then
            ls = nearestindex + 1
            LineSizeHandlePanel.Location = New Point(xs(nearestindex), LineSizeHandlePanel.Location.Y)
            RaiseEvent LineSizeChanged(Me, New EventArgs)
        End If
    End Sub

End Class
