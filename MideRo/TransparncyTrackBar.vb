''' <summary>
''' Acts as a horizontal slider built from a bar panel and a handle panel, keeping transValue and
''' the handle's X position in step through a linear mapping. Setting Value or MaximumValue only
''' moves the handle. Dragging the handle or clicking the bar moves it, recomputes transValue and
''' raises ValueChanged. Setting Value from code does not raise ValueChanged.
''' </summary>
Public Class TransparncyTrackBar

    Public Event ValueChanged As EventHandler
    Private transValue As Integer = 0
    Private maxTransValue As Integer = 0
    ''' <summary>
    ''' Holds this control's own copy of the bar's background image; it is built in the constructor
    ''' and released in the Disposed handler.
    ''' </summary>
    Dim image As Bitmap
    ''' <summary>
    ''' Holds the point inside the handle where the left button went down; MouseMove measures the
    ''' drag from it, so the handle keeps the same grab point under the cursor.
    ''' </summary>
    Dim down_point As Point = Point.Empty

    Public Property Value() As Integer
        Get
            Return transValue
        End Get
        Set(ByVal value As Integer)
            transValue = value
            RefreashTransBar()

        End Set
    End Property

    Public Property MaximumValue() As Integer
        Get
            Return maxTransValue
        End Get
        Set(ByVal value As Integer)
            maxTransValue = value
            RefreashTransBar()
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()
        maxTransValue = 255
        transValue = 0
        ' The clone only lives long enough to be copied into a new Bitmap, so the field does not
        ' share the panel's image object.
        Using src As Image = CType(TransperncyBarPanel.BackgroundImage.Clone, Image)
            image = New Bitmap(src)
        End Using
    End Sub

    Private Sub TransparncyTrackBar_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If image IsNot Nothing Then
            image.Dispose()
            image = Nothing
        End If
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)

        ' The bar follows the control's width, because every position calculation uses the bar
        ' width minus the handle width as its travel.
        TransperncyBarPanel.Width = Me.Width
        MyBase.OnSizeChanged(e)
    End Sub

    Private Sub RefreashTransBar()

        Try

            ' VB's / is floating-point division, so the ratio is not truncated. For example, value
            ' 128, max 255, bar 200 and handle 20 give 128/255*180 ≈ 90.35, which becomes 90. A
            ' maximum of 0 makes the conversion throw, and the Catch leaves the handle where it
            ' was.
            Dim handlX As Integer = transValue / maxTransValue * (TransperncyBarPanel.Width - TransperncyHandlePanel.Width)
            ' Clamps the handle to 1 through bar − handle − 1, leaving a 1px margin at each end.
            ' With the widths above, that range is 1 to 179.
            If handlX <= 0 Then handlX = 1
            If (handlX + TransperncyHandlePanel.Width + 1) > TransperncyBarPanel.Width Then handlX = TransperncyBarPanel.Width - TransperncyHandlePanel.Width - 1

            TransperncyHandlePanel.Location = New Point(handlX, TransperncyHandlePanel.Location.Y)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TransValueChanged()
        RaiseEvent ValueChanged(Me, New EventArgs())
    End Sub


    Private Sub TransperncyHandlePanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TransperncyHandlePanel.MouseMove
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then

                ' e.X is relative to the handle, so subtracting the grab point gives the drag
                ' distance from the handle's current position.
                Dim newPos As Integer = TransperncyHandlePanel.Location.X + (e.X - down_point.X)
                If newPos <= 0 Then newPos = 1
                If (newPos + TransperncyHandlePanel.Width + 1) > TransperncyBarPanel.Width Then newPos = TransperncyBarPanel.Width - TransperncyHandlePanel.Width - 1

                ' This is the inverse of the mapping in RefreashTransBar. With the widths above,
                ' the clamped positions 1 and 179 give 1 and 254, so dragging or clicking cannot
                ' reach exactly 0 or 255.
                transValue = maxTransValue * (newPos / (TransperncyBarPanel.Width - TransperncyHandlePanel.Width))
                TransperncyHandlePanel.Location = New Point(newPos, TransperncyHandlePanel.Location.Y)
                TransValueChanged()
            End If
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub TransperncyHandlePanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TransperncyHandlePanel.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            down_point = e.Location
        End If
    End Sub

    Private Sub TransperncyBarPanel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TransperncyBarPanel.MouseClick
        Try

            ' Centres the handle on the clicked point; half the width is a Double, and the result
            ' is rounded to Integer.
            Dim newPos As Integer = e.X - (TransperncyHandlePanel.Width / 2)
            If newPos <= 0 Then newPos = 1
            If (newPos + TransperncyHandlePanel.Width + 1) > TransperncyBarPanel.Width Then newPos = TransperncyBarPanel.Width - TransperncyHandlePanel.Width - 1
            TransperncyHandlePanel.Location = New Point(newPos, TransperncyHandlePanel.Location.Y)
            transValue = maxTransValue * (newPos / (TransperncyBarPanel.Width - TransperncyHandlePanel.Width))

            TransValueChanged()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    Private Sub TransperncyBarPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TransperncyBarPanel.Paint
    End Sub
End Class
