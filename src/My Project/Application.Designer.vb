Option Strict On
Option Explicit On

Namespace My

    Partial Friend Class MyApplication

        ' The main form is Form1's default instance, the one that Module1 writes to.
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Project1.Form1
        End Sub

    End Class

End Namespace
