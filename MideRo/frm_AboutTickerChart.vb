''' <summary>
''' An about dialog whose constructor builds the designer controls and then mirrors the layout for
''' any non-English language. Its Load handler fills every caption through ArabizingFormText, and
''' the OK button closes the form. Each step catches its own exceptions and passes them to ErrorLog,
''' so a failure leaves the form partly set up instead of stopping it.
''' </summary>
Public NotInheritable Class frm_AboutTickerChart

#Region "Methods"

#Region "Constructor"
    Public Sub New()

        Try
            ' This call is required by the designer.
            InitializeComponent()
            ' Runs only after InitializeComponent, so the form exists when its direction is
            ' changed.
            SetCtrlDirection()
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
#End Region

#Region "SetCtrlDirection"
    ''' <summary>
    ''' Sets Right to Left Direction
    ''' </summary>
    Private Sub SetCtrlDirection()

        Try
            ' Any language value other than exactly "en", including an empty one, mirrors the
            ' form.
            If language = "en" Then Return
            ' In WinForms, RightToLeftLayout mirrors the form only when RightToLeft is also Yes,
            ' so both are set.
            Me.RightToLeftLayout = True
            Me.RightToLeft = Windows.Forms.RightToLeft.Yes
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "SetCtrlText"
    Private Sub SetCtrlText()

        Try
            ' Each caption passes its own number, 0 through 5, as the second argument.
            Me.Text = ArabizingFormText("About ""Ticker Chart Trend""", 0)
            lblTickerChart.Text = ArabizingFormText("Ticker Chart Trend", 1)
            lblTickerChart.TextAlign = ContentAlignment.MiddleLeft
            ' The version read from DB_Manager is appended after the translated label and is not
            ' passed through ArabizingFormText.
            lblVersion.Text = ArabizingFormText("Version ", 2) & ": " & DB_Manager.GetTickerChartTrendVersion()
            lblVersion.TextAlign = ContentAlignment.MiddleLeft
            lblCopyRight.Text = ArabizingFormText("Copyright 2011 PELSATIX Systems", 3)
            lblCopyRight.TextAlign = ContentAlignment.MiddleLeft
            txtLaw.Text = ArabizingFormText("THIS FREEWARE PROGRAM IS PROVIDED ""AS IS"" WITHOUT ANY WARRANTY OF ANY KIND,EITHER EXPRESSED OR IMPLIED. TICKER CHART TREND MAY NOT BE USED FOR GAMBLING OR PROMOTION OF GAMBLING.", 4)
            btnOK.Text = ArabizingFormText("OK", 5)
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

#End Region

#Region "Events"

#Region "btnOK Click"
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex)
        End Try
    End Sub
#End Region

#Region "frm_AboutTickerChart_Load"
    Private Sub frm_AboutTickerChart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            SetCtrlText()
        Catch ex As Exception
            ErrorLog(ex)
        End Try

    End Sub
#End Region

#End Region

End Class
