Imports System.Drawing.Printing

Partial Public Class cls_TextTranslation

    Friend Shared htFormsText As Hashtable


    Public Sub New()
    End Sub
    Friend Shared Function ArabizingFormText(ByVal frm As String, ByVal textID As Integer)
        Try
            ' Key is language_form_textID; with no entry for it the caller's own text is shown.
            Return If(htFormsText?(cls_Globals.language & "_" & frm & "_" & textID), frm)
        Catch ex As Exception
            cls_Globals.ErrorLog(ex)
        End Try
        Return ""
    End Function

End Class
