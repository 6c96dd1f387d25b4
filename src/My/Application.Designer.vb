Option Strict On
Option Explicit On

Namespace My

    'The start: the main window is the default instance of frmBudgetMDI, which the code
    'uses throughout (the status bar, the child windows' parent).
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MelsaTro.frmBudgetMDI
        End Sub
    End Class
End Namespace
