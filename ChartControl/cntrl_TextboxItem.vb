' Hosts a CTextBox inside a SandBar container item and shows a gray placeholder while the box is
' empty and not being edited. The constructor wires the inner control's KeyDown, Enter, Leave,
' TextChanged, DoubleClick and ControlAdded events to private handlers. Most of these pass through
' the on* methods and re-raise public events of the same names, dropping any exception. onEnter
' clears the placeholder and turns the text black. onLeave closes the autocomplete menu and
' restores the gray placeholder when the box is empty. Once ControlAdded captures the form holding
' the text box, that form's Activated, GotFocus and KeyDown events push focus back into the box.
Imports System.Windows.Forms
Imports System.Drawing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class cntrl_TextboxItem

    Inherits TD.SandBar.ControlContainerItem

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.AutoCompleteMenu = New AutocompleteMenuNS.AutocompleteMenu
        '
        'AutoCompleteMenu
        '
        Me.AutoCompleteMenu.AppearInterval = 100
        Me.AutoCompleteMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.AutoCompleteMenu.ImageList = Nothing
        Me.AutoCompleteMenu.Items = New String(-1) {}
        Me.AutoCompleteMenu.MaximumSize = New System.Drawing.Size(300, 200)
        Me.AutoCompleteMenu.MinFragmentLength = 1
        Me.AutoCompleteMenu.TargetControlWrapper = Nothing
        Me.AutoCompleteMenu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AutoCompleteMenu.SetAutocompleteMenu(Me.ContainedControl, Me.AutoCompleteMenu)
    End Sub

    ''' <summary>
    ''' InitializeComponent attaches it to the inner text box; it starts with no items and opens
    ''' after one typed character.
    ''' </summary>
    Private WithEvents AutoCompleteMenu As AutocompleteMenuNS.AutocompleteMenu

#Region "Declarations..."
    Public Event KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Event Enter(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event Leave(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ItemSelected(ByVal sender As Object, ByVal e As AutocompleteMenuNS.SelectedEventArgs)
    ''' <summary>
    ''' Placeholder text: it is written into the box whenever the box is empty on leave, and it is
    ''' recognised and cleared on enter.
    ''' </summary>
    Private m_strDefaultext As String = String.Empty
    Private m_blnIsSelected As Boolean = False
#End Region

#Region "Properties..."

    ''' <summary>
    ''' Set by the ControlAdded handler; the Handles clauses below react to its Activated, GotFocus
    ''' and KeyDown events.
    ''' </summary>
    Private WithEvents container_form As Form

    Public Property DefaultText() As String
        Get
            Return m_strDefaultext
        End Get
        Set(ByVal Value As String)
            ' A box still showing the old placeholder is cleared first, so that onLeave fills in
            ' the new one; with "Search" displayed, setting "Find" leaves the box showing "Find"
            ' in gray, while user text is kept. onLeave also closes the menu and raises Leave even
            ' though focus did not move.
            If TextBoxText = m_strDefaultext Then TextBoxText = ""
            m_strDefaultext = Value
            Invalidate()
            onLeave(Me, New EventArgs)
        End Set
    End Property


    Public Property RightToLeft() As System.Windows.Forms.RightToLeft
        Get
            Return TextBox.RightToLeft
        End Get
        Set(ByVal Value As System.Windows.Forms.RightToLeft)
            TextBox.RightToLeft = Value
            AutoCompleteMenu.RightToLeft = Value
        End Set
    End Property

#End Region

#Region "Constructor..."
    Public Sub New()
        ' The base item hosts a new CTextBox as its ContainedControl, and the TextBox property
        ' casts it back.
        MyBase.New(New CTextBox)
        InitializeComponent()

        Try
            ' The placeholder still has its initial value here, so the box starts with it shown in
            ' gray until DefaultText is set.
            TextBoxText = m_strDefaultext
            TextBox.ForeColor = Color.Gray
            Me.ForeColor = Color.Gray
            AddHandler ContainedControl.KeyDown, AddressOf cntrl_TextboxItem_keydown
            AddHandler ContainedControl.Enter, AddressOf cntrl_TextboxItem_Enter
            AddHandler ContainedControl.Leave, AddressOf cntrl_TextboxItem_Leave
            AddHandler ContainedControl.TextChanged, AddressOf cntrl_TextboxItem_TextChanged
            AddHandler AutoCompleteMenu.Selected, AddressOf Cntl_AutoComplete_selected
            AddHandler ContainedControl.DoubleClick, AddressOf cntrl_TextboxItem_DoublClick
            AddHandler ContainedControl.ControlAdded, AddressOf cntrl_TextboxItem_ControlAdded
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Overrides..."
#End Region

    Public ReadOnly Property TextBox() As CTextBox
        Get
            Return CType(ContainedControl, CTextBox)
        End Get
    End Property

    Public Property TextBoxText() As String
        Get
            Return TextBox.Text
        End Get
        Set(ByVal Value As String)
            TextBox.Text = Value
        End Set
    End Property

    Protected Sub onKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            RaiseEvent KeyDown(sender, e)
        Catch ex As Exception
        End Try
    End Sub

    Sub onEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Matching is by text alone, so if the user typed exactly the placeholder text, it is
            ' also cleared on entry.
            If TextBoxText = m_strDefaultext Then
                TextBoxText = ""
                TextBox.ForeColor = Color.Black
                Me.ForeColor = Color.Black
            End If

            RaiseEvent Enter(sender, e)
        Catch ex As Exception
        End Try
    End Sub

    Protected Sub onLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            AutoCompleteMenu.Close()
            ' Only an exactly empty box gets the placeholder; whitespace counts as user text.
            If TextBoxText = "" Then
                TextBoxText = m_strDefaultext
                TextBox.ForeColor = Color.Gray
                Me.ForeColor = Color.Gray
            End If
            RaiseEvent Leave(sender, e)
        Catch ex As Exception
        End Try
    End Sub

    Protected Sub OnDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        TextBox.SelectAll()
        RaiseEvent DoubleClick(sender, e)
    End Sub

    Protected Sub OnLostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        AutoCompleteMenu.Close()
    End Sub

    Protected Sub onTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            RaiseEvent TextChanged(sender, e)
        Catch ex As Exception
        End Try
    End Sub

#Region "events..."
    Private Sub cntrl_TextboxItem_keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            onKeyDown(sender, e)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub cntrl_TextboxItem_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            onEnter(sender, e)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub cntrl_TextboxItem_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            onLeave(sender, e)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub cntrl_TextboxItem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            onTextChanged(sender, e)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub cntrl_TextboxItem_ControlAdded(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' FindForm gives Nothing while the box is not on a form, so the WithEvents field then
            ' hooks no form events.
            container_form = Me.ContainedControl.FindForm()

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub

    Private Sub Cntl_AutoComplete_selected(ByVal sender As Object, ByVal e As AutocompleteMenuNS.SelectedEventArgs)
        TextBox.SelectAll()
        ' The chosen item's text replaces the whole contents before ItemSelected is raised.
        TextBoxText = e.Item.Text
        RaiseEvent ItemSelected(sender, e)

    End Sub

    Private Sub cntrl_TextboxItem_DoublClick(ByVal sender As Object, ByVal e As System.EventArgs)
        OnDoubleClick(sender, e)
    End Sub

    Private Sub cntrl_ContainerForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles container_form.Activated
        ContainedControl.Focus()
    End Sub

    Private Sub cntrl_ContainerForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles container_form.KeyDown
        ContainedControl.Focus()
        ' Keys pressed while the form itself has focus are re-raised as this item's KeyDown, with
        ' Me as the sender.
        onKeyDown(Me, e)
    End Sub

    Private Sub cntrl_ContainerForm_Foucsed(ByVal sender As Object, ByVal e As System.EventArgs) Handles container_form.GotFocus
        ContainedControl.Focus()
    End Sub

#End Region

#Region "Auto Complete Text..."
    Public Sub SetAutoCompleteItems(ByVal items As Generic.List(Of String))
        For Each it As String In items
            ' Each string becomes one substring-matching item, with the same string passed as both
            ' its first and second argument.
            AutoCompleteMenu.AddItem(New AutocompleteMenuNS.SubstringAutocompleteItem(it, it, True))
        Next
    End Sub
#End Region

#Region "KeyDown"
    Public Sub ReceiveKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Passes the key on so that the CTextBox skips the next forwarded key-press when a
        ' modifier or Escape was held.
        TextBox.ReceiveKeyDown(e)
    End Sub
#End Region
End Class
