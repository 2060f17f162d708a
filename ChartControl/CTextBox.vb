' Lets keystrokes caught elsewhere be typed into this box: ReceiveKeyDown records whether a
' modifier or Escape was held, and ReceiveKeyPress uses that flag before it appends the character.
Imports System.Windows.Forms

Public Class CTextBox
    Inherits TextBox
    Dim ignore_input As Boolean = False
    Dim is_select_all As Boolean = True
    Public Sub New()

    End Sub

    Public Sub ReceiveKeyDown(ByVal e As KeyEventArgs)
        Try
            ' Reset on each key-down, so only the key-press that follows it is skipped.
            ignore_input = (e.Control Or e.Shift Or e.Alt Or e.KeyCode = Keys.Escape)
        Catch ex As Exception
        End Try

    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        MyBase.OnLostFocus(e)
        is_select_all = True
    End Sub
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        If is_select_all Then
            MyBase.SelectAll()
            ' Cleared so that later clicks place the caret normally until focus is lost again.
            is_select_all = False
        End If
        MyBase.OnClick(e)
    End Sub

    Public Sub ReceiveKeyPress(ByVal e As KeyPressEventArgs)
        If ignore_input Then Exit Sub
        If Not IsInputChar(e.KeyChar) Or _
           e.KeyChar = Chr(Keys.Space) Or _
           e.KeyChar = Chr(Keys.Enter) Or _
           e.KeyChar = Chr(Keys.Tab) Then

            Exit Sub
        End If

        MyBase.Focus()

        ' A box that already holds non-blank text is only selected, not appended to.
        If Trim(Text) <> String.Empty Then
            MyBase.SelectAll()
            Exit Sub
        End If

        If e.KeyChar = Chr(Keys.Back) Then
            e.KeyChar = Chr(0)
        End If
        Text += e.KeyChar
        SelectionLength = 0
        SelectionStart = Text.Length

    End Sub
End Class
