''' <summary>
''' Lets the user choose a default ticker chart language. The first list entry is preselected on
''' load, and OK writes a language code to the registry manager and closes the form. Errors are
''' logged rather than raised.
''' </summary>
Public Class frm_DefaultLanguage

    Private Sub frm_LanguageSelector_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' If the combo box has no items this assignment throws, and the form opens with
            ' nothing selected.
            cmboLanguage.SelectedIndex = 0
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Index 0 stores "en"; any other index stores "ar", not the list text.
            If cmboLanguage.SelectedIndex = 0 Then
                cls_Globals.RegistryManger.TickerChartLanguage = "en"
            Else
                cls_Globals.RegistryManger.TickerChartLanguage = "ar"
            End If
            Close()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

End Class
