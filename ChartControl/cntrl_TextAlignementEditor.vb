' A user control that edits up to two StringAlignment properties of any object through reflection,
' with one combo box for vertical and one for horizontal alignment. The constructor stores the
' owner object and the two PropertyInfo handles, and hides a combo and its label when that handle
' is Nothing. The combo-text setters fill three items and select the one matching the property's
' current value. The selection handlers write the chosen alignment back and ask the chart to
' redraw. The isbootting flag stops write-back while code, rather than the user, changes a
' selection.
Imports System.Reflection
Imports RalreVel.TickerForm

Public Class cntrl_TextAlignementEditor
    Private propertyOwner As Object
    Private vPropertyHolder As PropertyInfo
    Private hPropertyHolder As PropertyInfo
    Private chart As ChartWinControl
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' True during construction and while a combo-text setter selects an item, so that programmatic
    ''' selection changes are not written back to the property.
    ''' </summary>
    Private isbootting As Boolean = False
    ''' <summary>
    ''' Either PropertyInfo may be Nothing, which disables that axis. ch receives NeedRedraw after
    ''' every write-back.
    ''' </summary>
    Public Sub New(ByVal ch As ChartWinControl, ByVal obj As Object, ByVal vprop As PropertyInfo, ByVal hprop As PropertyInfo)

        ' This call is required by the designer.
        InitializeComponent()
        isbootting = True
        ' Add any initialization after the InitializeComponent() call.
        vPropertyHolder = vprop
        hPropertyHolder = hprop
        propertyOwner = obj

        If vprop Is Nothing Then
            lblVertical.Visible = False
            cmboVerticalAlignement.Visible = False
        End If

        If hprop Is Nothing Then
            lblHorizental.Visible = False
            cmboHorizantalAlignement.Visible = False
        End If
        chart = ch
        isbootting = False
    End Sub
    ''' <summary>
    ''' Puts the panel and group box into mirrored layout and sets both combos and both labels to
    ''' right-to-left reading order.
    ''' </summary>
    Public Sub MirrorAll()
        pnlMainContainer.Mirrored = True
        Cntl_GroupBoxEx1.Mirrored = True
        cmboHorizantalAlignement.RightToLeft = Windows.Forms.RightToLeft.Yes
        cmboVerticalAlignement.RightToLeft = Windows.Forms.RightToLeft.Yes
        lblVertical.RightToLeft = Windows.Forms.RightToLeft.Yes
        lblHorizental.RightToLeft = Windows.Forms.RightToLeft.Yes
    End Sub
    Public Sub SetVerticalText(ByVal txt As String)
        lblVertical.Text = txt
    End Sub
    Public Sub SetHorizentalText(ByVal txt As String)
        lblHorizental.Text = txt
    End Sub
    ''' <summary>
    ''' Items map by index to 0 Center, 1 Far, 2 Near, so txt1 to txt3 must be labels in that order;
    ''' the selection handler uses the same mapping. For example, a current value of Near selects
    ''' index 2. The value read by reflection is cast to StringAlignment.
    ''' </summary>
    Public Sub SetVeticalComboText(ByVal txt1 As String, ByVal txt2 As String, ByVal txt3 As String)
        cmboVerticalAlignement.Items.Clear()
        cmboVerticalAlignement.Items.AddRange(New Object() {txt1, txt2, txt3})
        If vPropertyHolder Is Nothing = False Then
            ' Raising the flag here keeps the SelectedIndex assignments below from triggering a
            ' write-back and a redraw.
            isbootting = True
            Select Case CType(vPropertyHolder.GetValue(propertyOwner, Nothing), StringAlignment)
                Case StringAlignment.Center
                    cmboVerticalAlignement.SelectedIndex = 0
                Case StringAlignment.Far
                    cmboVerticalAlignement.SelectedIndex = 1
                Case StringAlignment.Near
                    cmboVerticalAlignement.SelectedIndex = 2
            End Select
            isbootting = False
        End If
    End Sub
    ''' <summary>
    ''' Same index mapping and flag handling as the vertical setter, applied to the horizontal
    ''' property.
    ''' </summary>
    Public Sub SetHorizentalComboText(ByVal txt1 As String, ByVal txt2 As String, ByVal txt3 As String)
        cmboHorizantalAlignement.Items.Clear()
        cmboHorizantalAlignement.Items.AddRange(New Object() {txt1, txt2, txt3})
        If hPropertyHolder Is Nothing = False Then
            isbootting = True
            Select Case CType(hPropertyHolder.GetValue(propertyOwner, Nothing), StringAlignment)
                Case StringAlignment.Center
                    cmboHorizantalAlignement.SelectedIndex = 0
                Case StringAlignment.Far
                    cmboHorizantalAlignement.SelectedIndex = 1
                Case StringAlignment.Near
                    cmboHorizantalAlignement.SelectedIndex = 2
            End Select
            isbootting = False
        End If
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
        MyBase.OnSizeChanged(e)
        ' Keeps equal left and right margins around the panel. For example, a width of 200 with
        ' the panel at X 8 gives a panel width of 184.
        pnlMainContainer.Width = Me.Width - (pnlMainContainer.Location.X * 2)
    End Sub

    Private Sub cmboVerticalAlignement_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboVerticalAlignement.SelectedIndexChanged
        If isbootting Then Exit Sub
        If propertyOwner Is Nothing = False AndAlso vPropertyHolder Is Nothing = False Then
            ' Center is the fallback, so index 0 and also -1 (no selection) both write Center.
            Dim valu As Drawing.StringAlignment = StringAlignment.Center
            If cmboVerticalAlignement.SelectedIndex = 1 Then
                valu = StringAlignment.Far
            ElseIf cmboVerticalAlignement.SelectedIndex = 2 Then
                valu = StringAlignment.Near
            End If
            vPropertyHolder.SetValue(propertyOwner, valu, Nothing)
            chart.NeedRedraw()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the vertical handler for the horizontal property: 1 maps to Far, 2 to Near, anything
    ''' else to Center.
    ''' </summary>
    Private Sub cmboHorizantalAlignement_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboHorizantalAlignement.SelectedIndexChanged
        If isbootting Then Exit Sub
        If propertyOwner Is Nothing = False AndAlso hPropertyHolder Is Nothing = False Then
            Dim valu As Drawing.StringAlignment = StringAlignment.Center
            If cmboHorizantalAlignement.SelectedIndex = 1 Then
                valu = StringAlignment.Far
            ElseIf cmboHorizantalAlignement.SelectedIndex = 2 Then
                valu = StringAlignment.Near
            End If
            hPropertyHolder.SetValue(propertyOwner, valu, Nothing)
            chart.NeedRedraw()
        End If
    End Sub

    Private Sub cmboSelectVerticalAlignement_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Shadows the inherited Text so that it reads and writes the caption label instead of the
    ''' control's own text.
    ''' </summary>
    Public Shadows Property Text() As String
        Get
            Return lblControlTxt.Text
        End Get
        Set(ByVal value As String)
            lblControlTxt.Text = value
        End Set
    End Property
End Class
