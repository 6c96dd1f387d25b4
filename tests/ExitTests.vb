Public Class ExitCancelTests
    ''' <summary>A new budget with one category added through Edit > Add Category.</summary>
    Public Shared Function ChangedBudget() As frmBudgetChild
        Dim frm As frmBudgetMDI = Program.MDI()
        frm.mnuNewBudget.PerformClick()
        UI.Pump()
        UI.Expect(Sub(dlg)
                      UI.FindAll(Of TextBox)(dlg).First().Text = "Bills"
                      UI.Click(dlg, "OK")
                  End Sub)
        frm.mnuAddCategory.PerformClick()
        UI.Pump()
        Return frm.MdiChildren.OfType(Of frmBudgetChild)().Single()
    End Function

    <Fact>
    Public Sub CancelAtTheExitPromptLeavesEveryWindowAsItWas()
        UI.Run(Sub()
                   Program.CloseChildren()
                   Dim budget As frmBudgetChild = ChangedBudget()
                   Assert.True(budget.IsDirty)
                   Dim frm As frmBudgetMDI = Program.MDI()
                   UI.Press("Cancel")
                   frm.Close()
                   UI.Pump()
                   Assert.True(frm.Visible)
                   Assert.Equal(2, frm.MdiChildren.Length)
                   Assert.Single(UI.Seen, Function(s) s.Contains("Save"))
                   Assert.DoesNotContain(UI.Seen, Function(s) s.Contains("Cannot"))
                   Program.CloseChildren()
               End Sub)
    End Sub
End Class

<Collection("End")>
Public Class ExitTests
    <Fact>
    Public Sub ExitByTheCloseBoxAsksToSaveAChangedBudgetAndEndsOnNo()
        UI.Run(Sub()
                   Program.CloseChildren()
                   ExitCancelTests.ChangedBudget()
                   Dim frm As frmBudgetMDI = Program.MDI()
                   UI.Press("No")
                   frm.Close()
                   UI.Pump()
                   Assert.True(frm.IsDisposed)
                   Assert.Single(UI.Seen, Function(s) s.Contains("Save"))
               End Sub)
    End Sub
End Class
