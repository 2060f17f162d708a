Namespace My
    ' Starts the program with frm_Main as its main form (MyType WindowsForms).
    Partial Friend Class MyApplication
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MideRo.frm_Main
        End Sub
    End Class
End Namespace
