''' <summary>
''' Shows a login dialog that takes a user name and PIN, checks them against a web address and saves
''' accepted values in RegistryManger. The constructor mirrors the layout for any language other
''' than English and sets each caption through cls_TextTranslation. On load, the boxes are filled
''' from stored credentials. TextChanged keeps OK enabled only while both boxes hold non-blank text.
''' Enter in either box moves focus to the empty box or calls btnOK_Click directly. btnOK_Click
''' disables both buttons during the request and enables them again after its outcome, including
''' logged exceptions.
''' </summary>
Public Class frm_Login

    Public Sub New()
        Try
            ' This call is required by the designer.
            InitializeComponent()

            SetCtrlDirection()
            SetCtrlText()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub SetCtrlDirection()
        Try
            ' Only the value "en" keeps the designer's left-to-right layout; any other language
            ' value mirrors the form and the PIN group box.
            If language = "en" Then Exit Sub

            Me.RightToLeftLayout = True
            Me.RightToLeft = Windows.Forms.RightToLeft.Yes


            rlGroupBoxPinNumber.Mirrored = True

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
    Private Sub SetCtrlText()
        Try

            ' Each caption comes from ArabizingFormText, given a built-in Arabic string and a
            ' FormText key.
            Me.Text = cls_TextTranslation.ArabizingFormText("إستخدام منتجات تكر تشارت", cls_TextTranslation.FormText.FrmPinNumber)
            Me.lbl1.Text = cls_TextTranslation.ArabizingFormText("تسجيل دخول", cls_TextTranslation.FormText.LoginTxt)
            Me.lbl1.TextAlign = ContentAlignment.MiddleLeft
            Me.lbl2.Text = cls_TextTranslation.ArabizingFormText("* لدخول هذه المنطقة من أجل الاستفادة بخدمات تكر تشارت عليك ادخال الكود الصحيح أو إنشاء حساب", cls_TextTranslation.FormText.RegisterText2)
            Me.lbl2.TextAlign = ContentAlignment.MiddleLeft
            Me.lbl3.Text = cls_TextTranslation.ArabizingFormText("* من أجل إنشاء حساب لاستخدام خدمات تكر تشارت يمكنك التسجيل  عن طريق موقع تكر تشارت مجانا لمدة أسبوع", cls_TextTranslation.FormText.RegisterText3)
            Me.lbl3.TextAlign = ContentAlignment.MiddleLeft

            Me.lblUserName.Text = cls_TextTranslation.ArabizingFormText("اسم المستخدم :", cls_TextTranslation.FormText.UserName)
            Me.lblUserName.TextAlign = ContentAlignment.MiddleLeft
            Me.lblPassword.Text = cls_TextTranslation.ArabizingFormText("رقم الدخول  : ", cls_TextTranslation.FormText.PinNumber)
            Me.lblPassword.TextAlign = ContentAlignment.MiddleLeft

            Me.lblDontHaveAccount.Text = cls_TextTranslation.ArabizingFormText("* ليس لديك حساب ، يمكنك إنشاء حساب", cls_TextTranslation.FormText.DoNotHaveAcount)
            Me.lblDontHaveAccount.TextAlign = ContentAlignment.MiddleLeft
            Me.lnkCreateAccount.Text = cls_TextTranslation.ArabizingFormText("هنا", cls_TextTranslation.FormText.CreateAcountForFree)
            Me.lnkCreateAccount.TextAlign = ContentAlignment.MiddleLeft


            Me.btnOK.Text = cls_TextTranslation.ArabizingFormText("موافق", cls_TextTranslation.FormText.OK_)
            Me.btnCancel.Text = cls_TextTranslation.ArabizingFormText("إلغاء", cls_TextTranslation.FormText.Cancel_)

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub frm_PinNumber_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Both stored values must be non-blank after trimming; otherwise the boxes stay empty
            ' and OK stays disabled until the user types in both.
            If Not Trim(RegistryManger.UserName) = "" AndAlso Not Trim(RegistryManger.UserPassword) = "" Then

                btnOK.Enabled = True
                btnCancel.Enabled = True
                ' Setting Text raises TXT_TextChanged. The password box is still empty at that
                ' point, so OK is briefly disabled, and the next assignment enables it again.
                txtUserName.Text = Trim(RegistryManger.UserName).ToUpper
                txtPassword.Text = Trim(RegistryManger.UserPassword).ToUpper
            Else
                btnOK.Enabled = False
                btnCancel.Enabled = True

            End If
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub lnkCreateAccount_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCreateAccount.LinkClicked
        Try

            ' Opens the registration page address with the system's default handler for it.
            Process.Start(pathTickerChartWebsiteRegistration)

        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub TXT_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged, txtUserName.TextChanged
        Try

            ' Text that is blank after trimming counts as empty, so a box holding only spaces
            ' keeps OK disabled. Cancel stays enabled in both branches.
            If Trim(txtUserName.Text) = "" OrElse Trim(txtPassword.Text) = "" Then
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

    Private Sub txtPassword_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPassword.KeyUp, txtUserName.KeyUp

        Try
            If e.KeyCode = Keys.Enter Then


                ' Enter fills the gaps first: an empty user name takes focus, then an empty
                ' password. Only when both are filled is the OK handler invoked, with the
                ' KeyEventArgs passed as plain EventArgs.
                If Trim(txtUserName.Text) = "" Then
                    txtUserName.Focus()
                ElseIf Trim(txtPassword.Text) = "" Then
                    txtPassword.Focus()
                Else
                    btnOK_Click(sender, e)
                End If


            End If
        Catch ex As Exception

            ErrorLog(ex)
        End Try


    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Setting Cancel lets a caller using ShowDialog tell a cancelled login apart from
            ' other results.
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try


            ' This guard blocks a second request while one is running, because the Enter key path
            ' calls this handler without going through the button.
            If btnOK.Enabled = False Then Exit Sub
            btnOK.Enabled = False
            btnCancel.Enabled = False

            Dim wb As New cls_Download

            Dim strContent As String
            ' The user name and PIN are trimmed and upper-cased, so "ab12 " is sent as "AB12". The
            ' same normalized values are saved on success. The machine serial, language and
            ' version are appended as further query values.
            Dim Url As String = pathTickerChartWebsiteEnterPinNumber & "?UserName=" & Trim(txtUserName.Text).ToUpper & "&PinCode=" & Trim(txtPassword.Text).ToUpper & "&ComputerSerial=" & DB_Manager.GetMachineSerialNumber & "&Language=" & language & "&version=" & DB_Manager.GetTickerChartTrendVersion()

            strContent = wb.GetPageContent(Url)

            ' An empty or whitespace reply is treated as a connection failure. A message box is
            ' shown, then the thrown exception is caught below and logged.
            If Trim(strContent) = "" Then
                Using MsgBox As New frmCustomMsgBox(cls_TextTranslation.ArabizingFormText("جاري الإتصال بقاعدة البيانات... انتظر لحظات لو سمحت", cls_TextTranslation.FormText.FailedConnectToServer), cls_TextTranslation.ArabizingFormText("Cant connect to TickerChart server right now, Please try later", cls_TextTranslation.FormText.FailedConnectToServerEn), MsgBoxStyle.Critical, "o")
                    MsgBox.ShowDialog(Me)
                End Using

                Throw New Exception("Connection Problem, Please make sure you are connected to the internet")

            ElseIf strContent.Substring(0, 7) = "**##@@" Then

                ' The stored user name and PIN are overwritten with the normalized values before
                ' the form closes.
                MsgBox(cls_TextTranslation.ArabizingFormText("تم التسجيل بنجاح", cls_TextTranslation.FormText.SuccessfulRegistration), cls_TextTranslation.ArabizingFormText("رسالة نجاح", cls_TextTranslation.FormText.Caption), cls_TextTranslation.ArabizingFormText("Done", cls_TextTranslation.FormText.Done))
                RegistryManger.UserName = Trim(txtUserName.Text).ToUpper
                RegistryManger.UserPassword = Trim(txtPassword.Text).ToUpper
                Me.Close()

            ElseIf strContent.Substring(0, 7) = "Error01" Then
                ' The reply's text after its first seven characters is decoded with DecodeUTF8 and
                ' shown as the message body.
                Using frm As New frmCustomMsgBox(cls_TextTranslation.ArabizingFormText("رسالة خطأ", cls_TextTranslation.FormText.ErrorMessage), cls_Globals.DecodeUTF8(strContent.Substring(7)), MsgBoxStyle.Critical, "o")
                    frm.ShowDialog(Me)
                End Using

            Else

                ' Any reply not matched above is reported as a failed registration.
                MsgBox(cls_TextTranslation.ArabizingFormText("لم يتم التسجيل", cls_TextTranslation.FormText.FailedRegistration), cls_TextTranslation.ArabizingFormText("غير مكتمل", cls_TextTranslation.FormText.NotCompleted), cls_TextTranslation.ArabizingFormText("رسالة خطأ", cls_TextTranslation.FormText.ErrorMessage))

            End If

        Catch ex As Exception
            ErrorLog(ex)
        End Try

        ' This runs after every branch, including a caught exception, so a failed attempt leaves
        ' both buttons usable again.
        btnOK.Enabled = True
        btnCancel.Enabled = True

    End Sub
End Class
