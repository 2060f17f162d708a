''' <summary>
''' Takes many company symbols at once for a watch list: one per line (commas also separate them).
''' OK hands them over in SymbolsList.
''' </summary>
Public Class frm_BulkCompanyInsert
    Inherits Form

    Private WithEvents txtSymbols As New TextBox
    Private WithEvents btnOK As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New()
        Text = ArabizingFormText("Add Companies", 0)
        If Text = "" Then Text = "Add Companies"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(300, 320)
        txtSymbols.Multiline = True
        txtSymbols.ScrollBars = ScrollBars.Vertical
        txtSymbols.SetBounds(12, 12, 276, 260)
        btnOK.SetBounds(120, 284, 80, 26)
        btnOK.Text = "OK"
        btnOK.DialogResult = DialogResult.OK
        btnCancel.SetBounds(208, 284, 80, 26)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {txtSymbols, btnOK, btnCancel})
        CancelButton = btnCancel
    End Sub

    ''' <summary>The symbols typed, in order; blank entries are left in for the caller to skip.</summary>
    Public ReadOnly Property SymbolsList() As String()
        Get
            Return txtSymbols.Text.Split(New String() {vbCrLf, vbLf, ","}, StringSplitOptions.None)
        End Get
    End Property

End Class
