Imports RalreVel

''' <summary>
''' Collects an activation code, sends it with the stored user name and password to a web address,
''' and reports the server's reply. The constructor sets layout direction and captions by language,
''' and Load prompts for login when stored credentials are blank. TextChanged enables OK only while
''' the box holds text. OK or Enter runs the request with both buttons disabled until it finishes.
''' The dialog returns OK only on a SUCCESS reply, and Cancel returns Cancel.
''' </summary>
Public Class frm_ActivationCode

    Public Sub New()

        ' This call is required by the designer.

        ' Add any initialization after the InitializeComponent() call.
        Try
            InitializeComponent()

            SetCtrlDirection()
            SetCtrlText()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub SetCtrlDirection()
        Try
            ' English keeps the designer's left-to-right layout; any other language mirrors the
            ' form and its controls.
            If language = "en" Then Exit Sub
            Me.RightToLeftLayout = True
            Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub SetCtrlText()
        Try
            ' Each caption goes through ArabizingFormText with its own index, so the visible text
            ' follows the current language.
            Me.Text = ArabizingFormText("Get Activation Code", 0)

            Me.lblActivationCode.Text = ArabizingFormText("Activation Code", 1)
            Me.lblActivationCode.TextAlign = ContentAlignment.MiddleLeft

            Me.btnOK.Text = ArabizingFormText("OK", 2)
            Me.btnCancel.Text = ArabizingFormText("Cancel", 3)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub frm_ActivationCode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim UserName, UserPassword As String

            UserName = Trim(RegistryManger.UserName).ToUpper
            UserPassword = Trim(RegistryManger.UserPassword).ToUpper

            ' If either stored credential is blank, the login dialog opens modally and the code
            ' then continues whatever that dialog returns.
            If UserName Is Nothing OrElse UserPassword Is Nothing OrElse Trim(UserName) = "" OrElse Trim(UserPassword) = "" Then
                Dim frm As New frm_Login

                frm.ShowDialog(Me)
            End If

            btnOK.Enabled = False

            btnCancel.Enabled = True
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim ActivationCode As String = ""
            ActivationCode = Trim(Me.txtActivationCode.Text)

            If ActivationCode = "" Then Exit Sub

            ' Disabling both buttons stops a second submit or a cancel during the call; the lines
            ' after the Try re-enable them on every outcome.
            btnOK.Enabled = False

            btnCancel.Enabled = False

            Dim cls_Download As New cls_Download

            ' Credentials are upper-cased and the code is sent as typed, e.g.
            ' ...?UserName=AB&UserPassword=X1&ActivationCode=123&Language=en.
            Dim webServicePath As String = pathTickerChartWebsiteProcessActivationCode & "?" & "UserName=" & Trim(RegistryManger.UserName).ToUpper & "&UserPassword=" & Trim(RegistryManger.UserPassword).ToUpper & "&ActivationCode=" & ActivationCode & "&Language=" & language

            Dim Content As String = cls_Download.GetPageContent(webServicePath)

            If Trim(Content) = "" Then

                MsgBox(ArabizingFormText("Activation Failed!", 40), MsgBoxStyle.Critical, ArabizingFormText("Failure", 0))

                ' Throwing after the message also sends an empty reply to ErrorLog.
                Throw New Exception("Failure")

            End If

            ' The first seven characters choose the outcome and the rest is decoded as the
            ' message; a reply shorter than seven characters makes Substring throw into the Catch,
            ' and any other prefix shows nothing.
            If Content.Substring(0, 7) = "SUCCESS" Then

                MsgBox(DecodeUTF8(Content.Substring(7)), ArabizingFormText("Information", 1), ArabizingFormText("Messages", 0))

                Me.DialogResult = Windows.Forms.DialogResult.OK

                Me.Close()

            ElseIf Content.Substring(0, 7) = "FAILURE" Then

                MsgBox(DecodeUTF8(Content.Substring(7)), MsgBoxStyle.Critical, ArabizingFormText("Messages", 0))

            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try
        btnOK.Enabled = True
        btnCancel.Enabled = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub txtActivationCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtActivationCode.KeyPress
        Try
            Dim i As Integer
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                i = 0
            Else
                i = 1
            End If

            ' The comparison yields True (-1) or False (0), so the And equals 1 only for a
            ' non-digit other than '.'; digits, '.', backspace and double quote pass, and
            ' everything else, Enter included, is suppressed.
            If (i And e.KeyChar <> ".") = 1 And (e.KeyChar <> ControlChars.Back) And (e.KeyChar <> """") Then
                e.Handled = True
            End If

            ' Enter submits through the OK handler, but only while OK is enabled.
            If btnOK.Enabled = True And e.KeyChar = ControlChars.Cr Then btnOK_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub txtActivationCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtActivationCode.TextChanged
        Try
            ' Cancel stays available; only OK depends on whether the trimmed text is blank.
            If Trim(txtActivationCode.Text) = "" Then
                btnOK.Enabled = False
                btnCancel.Enabled = True
            Else
                btnOK.Enabled = True
                btnCancel.Enabled = True
            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
End Class
