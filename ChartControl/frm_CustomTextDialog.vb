''' <summary>
''' Prompts for text and hands it back through the form's own Text property: Button1, or Enter in
''' TextBox1, copies the box into the caption, sets DialogResult to OK and closes the form. Focus is
''' put back into TextBox1 on load, when the form is shown and on each activation. Unless the global
''' language is ENGLISH, the panel is mirrored and the label and button captions are replaced with
''' translated strings.
''' </summary>
Public Class frm_CustomTextDialog
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetTextTrans()

    End Sub

    Public Sub SetTextTrans()
        If language = "ENGLISH" Then Exit Sub

        Cntrl_PanleEx1.Mirrored = True
        Label1.Text = cls_TextTranslation.ArabizingFormText("CustomTextDialog", 0)
        Button1.Text = cls_TextTranslation.ArabizingFormText("CustomTextDialog", 1)

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Text = TextBox1.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frm_CustomTextDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Focus()
    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
        TextBox1.Focus()
    End Sub

    Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)
        MyBase.OnActivated(e)
        TextBox1.Focus()
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            Button1_Click(Nothing, Nothing)
        End If
    End Sub
End Class
