''' <summary>The program's own texts in the language chosen, on the data of MideRoTests.</summary>
Partial Public Class MideRoTests

    <Fact>
    Public Sub TheProgramsTextsFollowTheChosenLanguage()
        ' Each language maps to the four texts in the order they are gathered below: the File menu
        ' caption, the settings form's General tab caption, the message shown for the unknown code
        ' XYZ, and the What's New title, whose version is appended after the run.
        Dim expected As New Dictionary(Of String, String()) From {
            {"en", {"File", "General", "Unknown ticker code: XYZ", "Welcome to MideRo "}},
            {"ar", {"الملف", "عام", "رمز غير معروف: XYZ", "مرحبا بك في MideRo "}}}
        Dim registry As New cls_Registry
        Try
            For Each language As String In expected.Keys
                ' The language is set before the main form starts, so every text gathered in this
                ' pass comes from one language.
                registry.TickerChartLanguage = language
                Dim texts As New List(Of String)
                Using AnswerDialogs()
                    Dim main As frm_Main = StartWithQuotes()
                    texts.Add(main.FileToolStripMenuItem.Text)
                    ' The settings form is answered by reading its tab caption and cancelling, so
                    ' the run changes no settings.
                    Using Answer(Of frm_settings)(Sub(f)
                                                      texts.Add(f.tabGeneral.Text)
                                                      f.btn_Cancel.PerformClick()
                                                  End Sub)
                        main.TSMI_Settings.PerformClick() : Pump()
                    End Using
                    ' The watch list is answered by typing XYZ, adding it and cancelling; the
                    ' message this raises is read into texts as the third entry.
                    Using reader As Timer = ReadMessages(texts), watchList As Timer = Answer(Of frm_WatchList)(Sub(f)
                                                                                                                     f.txtSuggestion.Text = "XYZ"
                                                                                                                     f.TSB_Add.PerformClick()
                                                                                                                     f.btnCancel.PerformClick()
                                                                                                                 End Sub)
                        main.TSB_NewWatchList.PerformClick() : Pump()
                    End Using
                    Using whatsNew As New frm_WhatsNew
                        texts.Add(whatsNew.Text)
                    End Using
                    Finish(main)
                End Using
                ' The version is appended only once per language, since each key is visited once.
                expected(language)(3) &= cls_Globals.DB_Manager.GetTickerChartTrendVersion()
                Assert.Equal(expected(language), texts)
            Next
        Finally
            ' Resetting to English in Finally keeps a failed assertion from leaving the registry
            ' in Arabic for later tests.
            registry.TickerChartLanguage = "en"
        End Try
    End Sub

End Class
