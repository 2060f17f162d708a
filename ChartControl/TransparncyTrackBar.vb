Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Public Class TransparncyTrackBar

    'To raise an event whenever the transparncy value is changed by the user
    Public Event ValueChanged As EventHandler

    Private transValue As Integer = 0       'The transparncy value
    Private maxTransValue As Integer = 0    'Maximum transparncy value (same as the maximum alpha color)
    Private image As Bitmap                 'The picture that is displayed on the horizontal bar
    ''' <summary>
    ''' Press point in handle coordinates. A drag shifts the handle by the pointer's offset from it,
    ''' so the grip point stays under the cursor.
    ''' </summary>
    Private down_point As Point = Point.Empty

    'Properties
    ''' <summary>
    ''' Get or set the value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property Value() As Integer
        Get
            Return transValue
        End Get
        Set(ByVal value As Integer)
            ' The stored value is not clamped, only the handle position is. Setting it raises no
            ' ValueChanged.
            transValue = value
            RefreashTransBar()
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the max value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property MaximumValue() As Integer
        Get
            Return maxTransValue
        End Get
        Set(ByVal value As Integer)
            maxTransValue = value
            RefreashTransBar()
        End Set
    End Property

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
        'Initializes component.
        InitializeComponent()
        'Sets max and min values.
        maxTransValue = 255
        transValue = 0
        Using clone As Image = CType(TransperncyBarPanel.BackgroundImage.Clone, Image)
            image = New Bitmap(clone)
        End Using
    End Sub

    Private Sub TransparncyTrackBar_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If image IsNot Nothing Then
            image.Dispose()
            image = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Changes the width of the control
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
        ' The bar follows the control's width. The handle is repositioned to match the value.
        TransperncyBarPanel.Width = Width
        RefreashTransBar()
        MyBase.OnSizeChanged(e)
    End Sub

    ''' <summary>
    ''' Refreashes the handle location
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreashTransBar()
        Try
            ' Maps the value linearly onto the handle's travel (bar width minus handle width). At
            ' the default 110 and 21, travel is 89, and value 128 of 255 gives x = 45. If
            ' MaximumValue is 0, the conversion throws and the handle stays where it was.
            Dim new_x As Integer = transValue / maxTransValue * (TransperncyBarPanel.Width - TransperncyHandlePanel.Width)
            ' Keeps the handle 1 px inside each end of the bar, x = 1 to 88 at default sizes.
            If new_x <= 0 Then new_x = 1
            If new_x + TransperncyHandlePanel.Width + 1 > TransperncyBarPanel.Width Then
                new_x = TransperncyBarPanel.Width - TransperncyHandlePanel.Width - 1
            End If
            TransperncyHandlePanel.Location = New Point(new_x, TransperncyHandlePanel.Location.Y)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TransValueChanged()
        RaiseEvent ValueChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Handels the dragging of the handle
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TransperncyHandlePanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TransperncyHandlePanel.MouseMove
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' The handle moves with each step, so e.X minus the press point is the offset
                ' since the last move.
                Dim new_x As Integer = TransperncyHandlePanel.Location.X + (e.X - down_point.X)
                If new_x <= 0 Then new_x = 1
                If new_x + TransperncyHandlePanel.Width + 1 > TransperncyBarPanel.Width Then
                    new_x = TransperncyBarPanel.Width - TransperncyHandlePanel.Width - 1
                End If
                ' Inverse of the mapping in RefreashTransBar. Because of the 1 px margins, the
                ' mouse yields about 3 to 252 at default sizes.
                transValue = maxTransValue * (new_x / (TransperncyBarPanel.Width - TransperncyHandlePanel.Width))
                TransperncyHandlePanel.Location = New Point(new_x, TransperncyHandlePanel.Location.Y)
                ' Raised on every left-button move, even when the position is unchanged.
                TransValueChanged()
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the mouse down location
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TransperncyHandlePanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TransperncyHandlePanel.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            down_point = e.Location
        End If
    End Sub

    ''' <summary>
    ''' Checks where the use double/clicked on the panel and snaps the handle to fit this point
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TransperncyBarPanel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TransperncyBarPanel.MouseClick
        Try
            ' Centres the handle on the click. Here e.X is in bar coordinates, so a click at 60
            ' gives x = 50 and a value of about 143.
            Dim new_x As Integer = e.X - (TransperncyHandlePanel.Width / 2)
            If new_x <= 0 Then new_x = 1
            If new_x + TransperncyHandlePanel.Width + 1 > TransperncyBarPanel.Width Then
                new_x = TransperncyBarPanel.Width - TransperncyHandlePanel.Width - 1
            End If
            TransperncyHandlePanel.Location = New Point(new_x, TransperncyHandlePanel.Location.Y)
            transValue = maxTransValue * (new_x / (TransperncyBarPanel.Width - TransperncyHandlePanel.Width))
            TransValueChanged()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub TransperncyBarPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TransperncyBarPanel.Paint
    End Sub

End Class
