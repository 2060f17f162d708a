''' <summary>
''' The company search box of the toolbars: a text box hosted as a ToolStripItem whose
''' AutocompleteMenu1 lists every company as "[ticker] name". Picking an item raises
''' AutoCompleteSelectSuggestion with the item's text.
''' </summary>
Public Class cntrl_TextBox
    Inherits ToolStripControlHost

    Public WithEvents AutocompleteMenu1 As New AutocompleteMenuNS.AutocompleteMenu

    Public Event AutoCompleteSelectSuggestion(ByVal symbol As String)

    Public Sub New()
        MyBase.New(New TextBox)
        AutocompleteMenu1.MinFragmentLength = 1
        AutocompleteMenu1.SetAutocompleteMenu(Control, AutocompleteMenu1)
    End Sub

    ''' <summary>
    ''' Refills the list from the companies table; the ticker in brackets is what
    ''' CompanyInfoByTicker looks up when an item is chosen.
    ''' </summary>
    Public Sub setAutoCompleteItems()
        Try
            Dim items As New List(Of String)
            For Each row As DataRow In cls_Globals.DB_Manager.CompanyTable.Rows
                items.Add("[" & row("temp_ticker") & "] " & cls_Globals.DB_Manager.CompanyNameByTicker(row("temp_ticker")))
            Next
            AutocompleteMenu1.Items = items.ToArray()
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
    End Sub

    Private Sub AutocompleteMenu1_Selected(ByVal sender As Object, ByVal e As AutocompleteMenuNS.SelectedEventArgs) Handles AutocompleteMenu1.Selected
        RaiseEvent AutoCompleteSelectSuggestion(e.Item.Text)
    End Sub
End Class
