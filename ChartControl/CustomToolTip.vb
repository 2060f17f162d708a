' Shows a floating tooltip form that paints a two-column grid of label/value rows onto Panel1,
' mirroring the columns when the shared right-to-left flag is set. Rows come from AddLabel or
' FillFromHashable, which also sizes the form to the widest row; the panel's Paint handler then
' calls DrawGrid, which places every cell through FlipRightToLeft. Hiding is deferred: Close only
' sets scheduledHides to 1 and the timerHide tick does the real close, while Show resets it to 0
' so a pending hide is cancelled. The ISyncronizable members let an outside synchronizer show,
' hide and re-show the tip over a parent control, to which key presses are passed on.
Imports System.Runtime.InteropServices

Public Class CustomToolTip
    Inherits Form
    Implements ISyncronizable

    ''' <summary>
    ''' Paints entirely inside WM_PAINT with double buffering, so frequent redraws of the grid do
    ''' not flicker from a separate background erase.
    ''' </summary>
    Class FastDrawPanel
        Inherits Panel
        Public Sub New()
            SetStyle(ControlStyles.UserPaint, True)
            SetStyle(ControlStyles.AllPaintingInWmPaint, True)
            SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            Me.DoubleBuffered = True
        End Sub

    End Class

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

    <DllImport("Gdi32.dll", EntryPoint:="CreateRoundRectRgn")> _
    Private Shared Function CreateRoundRectRgn(ByVal nLeftRect As Integer, ByVal nTopRect As Integer, ByVal nRightRect As Integer, ByVal nBottomRect As Integer, ByVal nWidthEllipse As Integer, ByVal nHeightEllipse As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' Used by OnKeyDown and OnKeyUp to hand raw key messages to the parent control's window.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Returning True keeps the chart under the mouse focused when the tip appears.
    ''' </summary>
    Protected Overloads Overrides ReadOnly Property ShowWithoutActivation() As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overloads Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Evaluated once, when the class is first used, so later changes to language are not picked
    ''' up.
    ''' </summary>
    Private Shared isRightToLeft As Boolean = language = "ARABIC"
    ''' <summary>
    ''' -1 before any Show, 0 after Show, 1 after Close, PostHide or ForceClose; only 1 lets the
    ''' hide timer close the form.
    ''' </summary>
    Private scheduledHides As Integer = -1
    ''' <summary>
    ''' A missing or disposed instance is replaced on access, so a tip that was closed (and thereby
    ''' disposed) is rebuilt the next time it is asked for.
    ''' </summary>
    Public Shared Property GlobalForm() As CustomToolTip
        Get
            If m_GlobalForm Is Nothing OrElse m_GlobalForm.IsDisposed Then
                m_GlobalForm = New CustomToolTip
            End If
            Return m_GlobalForm
        End Get
        Set(ByVal value As CustomToolTip)
            m_GlobalForm = value
        End Set
    End Property
    Private Shared m_GlobalForm As CustomToolTip


    ''' <summary>
    ''' Fades the tip in by 0.1 per tick until opacity reaches at least 0.85, e.g. from 0 it takes
    ''' nine ticks, ending near 0.9.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Me.Opacity < 0.85 Then
            Me.Opacity = Me.Opacity + 0.1
        End If
    End Sub
    Private Sub timerHideTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerHide.Tick

        ' If Show ran after Close, the flag is back to 0 and this tick does nothing, so the hide
        ' is dropped.
        If scheduledHides = 1 Then
            MyBase.Close()
        End If

    End Sub

    ''' <summary>
    ''' Mirrors only the horizontal position inside the form width: X becomes Width - rect.Width -
    ''' X, e.g. form 200 wide, rect at X 4 and 150 wide gives X 46; when not right-to-left the
    ''' rectangle is returned as is.
    ''' </summary>
    Private Function FlipRightToLeft(ByRef rect As RectangleF) As RectangleF
        If Not isRightToLeft Then Return rect

        Dim recWidth As Single = Me.Width
        Dim rectSize As SizeF = rect.Size
        Dim rectPoint As New RectangleF(recWidth - rectSize.Width - rect.X, rect.Y, rect.Width, rect.Height)
        Return rectPoint
    End Function

    Public Sub FillFromHashable(ByVal dataContainer As Dictionary(Of String, Object))
        Dim keybuf As String
        Dim keybuf2() As String
        Dim singlestring As String
        ' An exception keeps whatever rows were already added and skips the resizing below.
        Try
            For Each keybuf In dataContainer.Keys
                keybuf2 = Split(dataContainer.Item(keybuf), " ")
                For Each singlestring In keybuf2
                    singlestring = singlestring.Trim()
                    If singlestring.Trim().Length > 0 Then
                        singlestring = Replace(singlestring, "@@", " ")
                        Me.AddLabel(keybuf, singlestring.Trim())
                    End If
                Next
            Next
            ' Width is the widest measured label plus value text, at least 40, plus 30 padding;
            ' height is 20 per row plus 5, e.g. 3 rows give 65.
            m_RowWidth = 40
            Using g As Graphics = Me.CreateGraphics
                For i As Integer = 0 To lbls.Count - 1
                    m_RowWidth = Math.Max(m_RowWidth, g.MeasureString(lbls(i) + vals(i), m_Font).Width)
                Next
            End Using
            m_RowWidth += 30
            Me.Size = New Size(m_RowWidth, lbls.Count * m_RowHeight + 5)
            Me.Invalidate()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Errors while drawing are swallowed so one bad paint cannot escape the Paint event.
    ''' </summary>
    Protected Sub OnPanelPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Try
            Panel1.SuspendLayout()
            Me.DrawGrid(e.Graphics)
            Panel1.ResumeLayout()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DrawGrid(ByVal g As Graphics)
        Try
            ' The label column is as wide as the widest label, at least 40, plus 5; the divider is
            ' drawn at that x, or at the same distance from m_RowWidth when right-to-left.
            Dim LBLWidth As Integer = 40
            For i As Integer = 0 To lbls.Count - 1
                LBLWidth = Math.Max(LBLWidth, g.MeasureString(lbls(i), m_Font).Width)
            Next
            LBLWidth += 5

            Dim sf As StringFormat
            Using linePen As New Pen(Brushes.LightBlue)
                If isRightToLeft Then
                    sf = New StringFormat(StringFormatFlags.DirectionRightToLeft)
                    sf.LineAlignment = StringAlignment.Center
                    g.DrawLine(linePen, m_RowWidth - LBLWidth, 0, m_RowWidth - LBLWidth, Me.ClientRectangle.Height)
                Else
                    sf = New StringFormat()
                    sf.LineAlignment = StringAlignment.Center
                    g.DrawLine(linePen, LBLWidth, 0, LBLWidth, Me.ClientRectangle.Height)
                End If
            End Using
            Dim xOffset As Single = 4
            Dim yOffset As Single = 2
            For i As Integer = 0 To lbls.Count - 1
                ' Row i sits at y = 2 + 20 * i; the label starts at x 4 and the value at x 4 +
                ' LBLWidth, and both rectangles go through FlipRightToLeft so they swap sides in
                ' right-to-left mode.
                g.DrawString(lbls(i), m_Font, m_Brush, FlipRightToLeft(New RectangleF(New PointF(xOffset, yOffset + m_RowHeight * i), New SizeF(m_RowWidth, m_RowHeight))), sf)
                g.DrawString(vals(i), m_Font, m_Brush, FlipRightToLeft(New RectangleF(New PointF(xOffset + LBLWidth, yOffset + m_RowHeight * i), New SizeF(m_RowWidth, m_RowHeight))), sf)

            Next
            sf.Dispose()
        Catch e As Exception

        End Try
    End Sub

    ''' <summary>
    ''' lbls and vals are parallel lists where the same index is one row; m_RowWidth is set by
    ''' FillFromHashable and read by DrawGrid.
    ''' </summary>
    Private m_Pen As Pen = New Pen(Brushes.Black)
    Private m_Brush As Brush = Brushes.Black
    Private m_Font As Font = New Font("Tahoma", 8)
    Private m_RowWidth As Integer = 40
    Private lbls As New List(Of String)
    Private vals As New List(Of String)
    Private m_RowHeight As Integer = 20

    Public Sub ClearLabels()
        lbls.Clear()
        vals.Clear()
    End Sub
    Public Sub AddLabel(ByVal lbl As String, ByVal value As String)
        lbls.Add(lbl)
        vals.Add(value)
    End Sub
    ''' <summary>
    ''' Only the first row with that label changes, so later duplicate rows keep their value; an
    ''' unknown label is ignored and nothing is repainted here.
    ''' </summary>
    Public Sub UpdateLabel(ByVal lbl As String, ByVal value As String)
        Dim i As Integer = lbls.IndexOf(lbl)
        If i <> -1 Then
            vals(i) = value
        End If
    End Sub

    ''' <summary>
    ''' Needs m_ParentControl, which PostShow sets; the tip appears only while the cursor is inside
    ''' that control's client area and IamIActive returns True, and setting scheduledHides to 0
    ''' cancels a pending Close.
    ''' </summary>
    Public Overloads Sub Show()
        Dim mp As Point = Control.MousePosition
        Dim iAmActive As Boolean = IamIActive()
        If m_ParentControl.ClientRectangle.Contains(m_ParentControl.PointToClient(mp)) Then
            If Not iAmActive Then Return
            scheduledHides = 0
            MyBase.Show()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the panel inset by 2 pixels, matching the 4-pixel shrink in OnSizeChanged, and
    ''' repaints it; ReInvalidate calls this with Nothing just to force that refresh.
    ''' </summary>
    Protected Overrides Sub OnLocationChanged(ByVal e As System.EventArgs)
        MyBase.OnLocationChanged(e)
        Panel1.Location = New Point(2, 2)
        Panel1.Refresh()
    End Sub
    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
        MyBase.OnSizeChanged(e)
        Panel1.Width = Me.Width - 4
        Panel1.Height = Me.Height - 4
    End Sub
    ''' <summary>
    ''' Shadows Form.Close so callers only request a hide; the form really closes on the next
    ''' timerHide tick unless Show runs first.
    ''' </summary>
    Public Overloads Sub Close()
        scheduledHides = 1
    End Sub

    ''' <summary>
    ''' Bypasses the timer and closes at once.
    ''' </summary>
    Public Sub ForceClose()
        scheduledHides = 1
        MyBase.Close()
    End Sub

    Private m_ParentControl As Control
    Public Sub PostShow(ByVal cont As Control) Implements ISyncronizable.PostShow
        If Me.IsDisposed Then Return
        m_ParentControl = cont
        Me.Show()
    End Sub

    ''' <summary>
    ''' &amp;H100 and &amp;H101 are WM_KEYDOWN and WM_KEYUP; lParam 1 gives a repeat count of one,
    ''' so keys typed while the tip has focus still reach the chart.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        If m_ParentControl IsNot Nothing Then
            SendMessage(m_ParentControl.Handle, &H100, e.KeyValue, 1)
        End If
    End Sub
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyUp(e)
        If m_ParentControl IsNot Nothing Then
            SendMessage(m_ParentControl.Handle, &H101, e.KeyValue, 1)
        End If
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        MyBase.OnLostFocus(e)
        ' Closes immediately and bypasses the timer schedule; not again while closing (Mono takes the focus away then).
        If Not Disposing Then MyBase.Close()
    End Sub
    ''' <summary>
    ''' Losing activation closes the tip at once through the base Close, skipping the hide schedule.
    ''' </summary>
    Protected Overrides Sub OnDeactivate(ByVal e As System.EventArgs)
        MyBase.OnDeactivate(e)
        MyBase.Close()
    End Sub


#Region "ISyncronizable"
    Public ReadOnly Property IsShown() As Boolean Implements ISyncronizable.IsShown
        Get
            Return Visible
        End Get
    End Property

    ''' <summary>
    ''' Goes through the scheduled Close, not an immediate one.
    ''' </summary>
    Public Sub PostHide() Implements ISyncronizable.PostHide
        Close()
    End Sub

    Public Sub ReShow() Implements ISyncronizable.ReShow
        If Me.IsDisposed Then Return
        Show()
    End Sub

    ''' <summary>
    ''' Forwards the scheduling request to the synchronizer's timer.
    ''' </summary>
    Public Sub OnSchedule() Implements ISyncronizable.OnSchedule
        ChartElementsSyncronizer.instance.ResetTimer()
    End Sub

    Public Sub ReInvalidate() Implements ISyncronizable.ReInvalidate
        If Me.IsDisposed Then Return
        OnLocationChanged(Nothing)
    End Sub

    ''' <summary>
    ''' Fixed value the synchronizer reads when ordering this element among others.
    ''' </summary>
    Public ReadOnly Property Priority() As Integer Implements ISyncronizable.Priority
        Get
            Return 3
        End Get
    End Property
#End Region

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
    End Sub

    Public Delegate Function BeforeShowDel() As Boolean
    Public BeforeTipShown As BeforeShowDel = Nothing


End Class
