''' <summary>
''' Shows the release notes for the current version in an embedded browser, with translated texts
''' and a mirrored layout for non-English languages. Both buttons close the dialog with OK, so the
''' result alone does not tell them apart. Only the don't-show button stores the current version in
''' the registry manager's DontShowWhatsNewVersionNumber setting.
''' </summary>
Public Class frm_WhatsNew
    Public Sub New()
        Try
            ' This call is required by the designer.
            InitializeComponent()
            ' Runs after InitializeComponent because it writes to the designer-created buttons and
            ' panel. A failure is logged and the form still opens.
            SetTextTranslation()
            ' Add any initialization after the InitializeComponent() call.

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
    Private Sub SetTextTranslation()
        Try
            Me.Text = String.Format(cls_TextTranslation.ArabizingFormText("Welcome to {0}{1}", 0), cls_Globals.DB_Manager.GetTickerChartTrendVersion())
            btnShowAgain.Text = cls_TextTranslation.ArabizingFormText("Keep showing this page after every update (Recommended)", 1)
            btnDontShow.Text = cls_TextTranslation.ArabizingFormText("Don't show this page after every update", 2)
            ' Any language other than "en" mirrors the layout. Texts are set above this
            ' check, so every language gets them.
            If cls_Globals.language = "en" Then Exit Sub
            Me.RightToLeft = Windows.Forms.RightToLeft.Yes
            Me.RightToLeftLayout = True
            Panel1.Mirrored = True

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub WhatsNewForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The format gets three values: the language cut to its first two letters in lower
            ' case, a host name, and the version. A language shorter than two characters makes
            ' Substring throw, so the error is logged and the page stays blank.
            WebBrowser1.Url = New Uri(String.Format(cls_Globals.whatsNewInThisVersionUrl, cls_Globals.language.Substring(0, 2).ToLower, "www.charts-vendor.example", cls_Globals.DB_Manager.GetTickerChartTrendVersion()))

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub btnShowAgain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowAgain.Click
        Try
            ' Closing here changes no setting, so nothing is stored to hide the page.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub btnDontShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDontShow.Click
        Try
            ' Stored before DialogResult is set, since setting DialogResult closes a modal dialog.
            cls_Globals.RegistryManger.DontShowWhatsNewVersionNumber = cls_Globals.DB_Manager.GetTickerChartTrendVersion
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub
End Class
