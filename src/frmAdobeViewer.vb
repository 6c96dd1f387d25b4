''' <summary>
''' The user manual window: loads the manual PDF shipped beside the program into the Acrobat
''' viewer control.
''' </summary>
Public Class frmAdobeViewer
    Private Const MANUALFILE As String = "BudgetPlannerManual.pdf"

    Private Sub frmAdobeViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.BudgetManual
        AxAcroPDF1.LoadFile(System.IO.Path.Combine(Application.StartupPath, MANUALFILE))
    End Sub

End Class
