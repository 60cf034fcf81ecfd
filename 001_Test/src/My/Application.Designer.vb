Namespace My

    'The compiler supplies Sub Main and My.Application; the program shuts down after the main form closes.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Test.Form1
        End Sub
    End Class
End Namespace
