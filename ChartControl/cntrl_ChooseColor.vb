''' <summary>
''' Provides a color chooser: clicking ColorPanel opens ContextMenuStrip1 beneath the control, and
''' that strip hosts a ColorMenuStripItem. A color picked there reaches the Color property through
''' the ColorSelected handler. The Color setter copies the value to the panel background,
''' ColorDialog1 and the menu item, then raises ColorChanged. ColorDialog1 is preloaded with a fixed
''' palette of custom colors.
''' </summary>
Public Class cntrl_ChooseColor
    Inherits UserControl

    Public Event ColorChanged As EventHandler

    Private col As Color
    Dim item As New ColorMenuStripItem
    ''' <summary>
    ''' ColorChanged fires on every assignment, including repeated values and picks coming from the
    ''' menu, so listeners should tolerate duplicate notifications.
    ''' </summary>
    Public Property Color() As Color
        Get
            Return col
        End Get
        Set(ByVal value As Color)
            col = value
            ColorPanel.BackColor = col
            ColorDialog1.Color = col
            item.Color = value
            RaiseEvent ColorChanged(Me, New EventArgs)
        End Set
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        With ColorDialog1
            ' CustomColors expects Win32 COLORREF integers, so each Color is converted with
            ' ToWin32. The zero alpha is irrelevant because COLORREF carries no alpha. This fills
            ' 13 of the dialog's 16 custom slots.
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
        ' The handler is attached manually because item is not declared WithEvents.
        AddHandler item.ColorSelected, AddressOf ColorSelectedFromMenu
        ContextMenuStrip1.Items.Add(item)
    End Sub

#Region "Event Handlers"

    Private Sub ColorPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPanel.Click
        ' Opens the menu just below the control's lower-left corner.
        ContextMenuStrip1.Show(PointToScreen(New Point(0, Height)))
    End Sub

    Private Sub ColorSelectedFromMenu(ByVal sender As Object, ByVal selectedColor As System.Drawing.Color)
        Me.Color = selectedColor
    End Sub

#End Region

End Class
