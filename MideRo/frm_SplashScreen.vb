''' <summary>
''' Picks the splash background by cls_Globals.language, using the English image for ENGLISH and the
''' Arabic one otherwise. It then fills lblVersion from the translated version template, and any
''' failure goes to cls_Globals.ErrorLog.
''' </summary>
Public NotInheritable Class frm_SplashScreen


    Private Sub frm_SplashScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Update Form Background
        '----------------------
        Try
            If cls_Globals.language = langNames.ENGLISH Then
                Me.BackgroundImage = My.Resources.splash_ENGLISH_2011
            Else
                Me.BackgroundImage = My.Resources.splash_ARABIC_2011
            End If
            Dim strVersion As String = CStr(cls_TextTranslation.ArabizingFormText(langDic.Version, 0))
            ' Replace substitutes every uppercase "X" in the template with the string returned by
            ' GetTickerChartTrendVersion.
            strVersion = strVersion.Replace("X", cls_Globals.DB_Manager.GetTickerChartTrendVersion())
            lblVersion.Text = strVersion

        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

End Class
