''' <summary>
''' Modal message dialog that shows an icon for the MsgBoxStyle, sets the title, and renders the
''' message as HTML in a web browser control, with the button set picked by a code string. The
''' constructor does all the setup. Each button stores its DialogResult and closes the form, so
''' ShowDialog returns that choice to the caller. For any language other than "en", the form
''' switches to right-to-left layout and translated button captions. Exceptions are logged through
''' cls_Globals.ErrorLog instead of being thrown.
''' </summary>
Public Class frmCustomMsgBox

    Public Sub New(ByVal title As String, ByVal msg As String, ByVal msgStyle As MsgBoxStyle,
                   ByVal btns As String)

        ' This call is required by the designer.
        Try

            InitializeComponent()
            ' Add any initialization after the InitializeComponent() call.
            SetCtrlDirection()
            ' Any other style leaves the picture box with its designer image.
            Select Case msgStyle

                Case MsgBoxStyle.Critical
                    picMsgBoxStyle.Image = System.Drawing.SystemIcons.Error.ToBitmap
                Case MsgBoxStyle.Exclamation
                    picMsgBoxStyle.Image = System.Drawing.SystemIcons.Exclamation.ToBitmap
                Case MsgBoxStyle.Information
                    picMsgBoxStyle.Image = System.Drawing.SystemIcons.Information.ToBitmap
                Case MsgBoxStyle.Question
                    picMsgBoxStyle.Image = System.Drawing.SystemIcons.Question.ToBitmap

            End Select

            Text = title

            ' Arial for "ar" and Tahoma otherwise, applied through the CSS below.
            Dim font = "Tahoma"
            If cls_Globals.language = "ar" Then
                font = "Arial"
            End If

            ' The body is right-to-left whatever the language. The "MSG" placeholder is filled in
            ' later, and msg is inserted as raw HTML, so markup inside it is rendered.
            Dim style = "<style>body {background-color: " & GetHexColor(BackColor) & ";" &
                        "direction: rtl;" &
                        "font-family: " & CStr(font) & ";" &
                        "text-align: center;" &
                        "vertical-align: middle;" &
                        "font-size: 9pt;}" &
                        "</style>" &
                        "<body>" &
                        "<p><table style='width:100%; border-collapse: collapse'>" &
                        "<tr><td style='width: 100%; text-align:center'>MSG</td></tr>" &
                        "</table></p>" &
                        "</body>"
            ' "o" shows OK only. "yn" shows Yes, No and Cancel. Any other code keeps the
            ' designer's visibility.
            If btns = "o" Then
                btnOK.Visible = True
                btnYes.Visible = False
                btnNo.Visible = False
                btnCancel.Visible = False
            ElseIf btns = "yn" Then
                btnOK.Visible = False
                btnYes.Visible = True
                btnNo.Visible = True
                btnCancel.Visible = True
            End If
            wbBody.DocumentText = style.Replace("MSG", msg)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Captions are translated by position, from 0 for OK to 3 for Cancel.
    ''' </summary>
    Private Sub SetCtrlDirection()
        Try
            If cls_Globals.language = "en" Then
                Exit Sub
            End If
            RightToLeftLayout = True
            Me.RightToLeft = Windows.Forms.RightToLeft.Yes
            btnOK.Text = CStr(cls_TextTranslation.ArabizingFormText(btnOK.Text, 0))
            btnYes.Text = CStr(cls_TextTranslation.ArabizingFormText(btnYes.Text, 1))
            btnNo.Text = CStr(cls_TextTranslation.ArabizingFormText(btnNo.Text, 2))
            btnCancel.Text = CStr(cls_TextTranslation.ArabizingFormText(btnCancel.Text, 3))
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' DialogResult is set before Close so that ShowDialog returns OK. The other three handlers
    ''' follow the same pattern.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub btnYes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYes.Click
        Try

            Me.DialogResult = DialogResult.Yes
            Me.Close()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub btnNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNo.Click
        Try
            Me.DialogResult = DialogResult.No
            Me.Close()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Two uppercase hex digits per channel, with no leading "#". For example, RGB(240, 240, 240)
    ''' gives "F0F0F0". If an error is logged, the result is "FFFFFF".
    ''' </summary>
    Private Function GetHexColor(ByVal colorObj As Color) As String
        Try
            Return colorObj.R.ToString("X2") & _
                   colorObj.G.ToString("X2") & _
                   colorObj.B.ToString("X2")
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return "FFFFFF"
    End Function

    ''' <summary>
    ''' Both overloads only pass through to the base Form.ShowDialog.
    ''' </summary>
    Public Shadows Function ShowDialog() As DialogResult
        Return MyBase.ShowDialog()
    End Function
    Public Shadows Function ShowDialog(ByVal parent As IWin32Window) As DialogResult
        Return MyBase.ShowDialog(parent)
    End Function
End Class
