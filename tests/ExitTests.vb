''' <summary>
''' Checks what closing the main window does with a changed budget. Cancel at the save prompt keeps
''' everything open, and No ends the program without saving. Options, the recent-file list and the
''' window bounds must survive an exit and a fresh start. ChangedBudget makes a dirty budget by
''' creating a new one and adding a category, so the prompt has something to ask about. ExitTests
''' and RestartTests dispose the main window, and the "End" collection attribute puts them in one
''' xUnit collection, whose tests run one after another rather than in parallel.
''' </summary>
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
        ' Single needs the new budget to be the only budget child, so callers close other children
        ' first.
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
                   ' Cancel stops the exit: the main window stays visible with its two child
                   ' windows, after a single save prompt.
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
                   ' No discards the change, so the exit continues and disposes the main window
                   ' after one prompt for the one changed budget.
                   UI.Press("No")
                   frm.Close()
                   UI.Pump()
                   Assert.True(frm.IsDisposed)
                   Assert.Single(UI.Seen, Function(s) s.Contains("Save"))
               End Sub)
    End Sub
End Class

<Collection("End")>
Public Class RestartTests
    <Fact>
    Public Sub OptionsRecentFilesAndTheWindowBoundsAreKeptAcrossARestart()
        UI.Run(Sub()
                   Dim frm As frmBudgetMDI = Program.MDI()
                   Program.CloseChildren()
                   UI.Expect(Sub(f)
                                 Dim dlg As dlgOptions = CType(f, dlgOptions)
                                 dlg.chkShowDepositsLast.Checked = True
                                 dlg.nudMaxMRUs.Value = 3
                                 dlg.cmdApply.PerformClick()
                                 dlg.cmdClose.PerformClick()
                             End Sub)
                   frm.mnuOptions.PerformClick()
                   ' Opening a file through the dialog puts it at the top of the recent-file list,
                   ' which the restarted window shows as its first entry.
                   Dim szFile As String = Program.WriteFile("restart.acnt", "1.0" & vbTab & "1/31/2024" & vbTab & "3.00" & vbTab & ".00")
                   MainWindowTests.OpenThroughDialog(szFile)
                   Program.CloseChildren()
                   frm.WindowState = FormWindowState.Normal
                   ' The window is made Normal before setting Bounds, so these are the bounds the
                   ' exit stores and the next window restores.
                   frm.Bounds = New Drawing.Rectangle(40, 30, 700, 500)
                   UI.Pump()
                   frm.mnuExit.PerformClick()
                   UI.Pump()
                   Assert.True(frm.IsDisposed)
                   Assert.True(File.Exists(Common.gSettings.SettingsFile()))
                   ' a new process starts with the defaults
                   Common.gSettings = New clsSettings
                   ' Resetting the sort option to FIRST means that reading LAST afterwards proves
                   ' the value was loaded from the saved settings.
                   Common.gAcntSortOptions = Common.SORT_OPTIONS.FIRST
                   ' The old window is disposed, so this call returns a new main window, which
                   ' applies the stored options, recent files and bounds.
                   Dim again As frmBudgetMDI = Program.MDI()
                   Assert.Equal(Common.SORT_OPTIONS.LAST, Common.gAcntSortOptions)
                   Assert.Equal(3, Common.gMRUList.MaxItems)
                   ' The menu text numbers the entry: "1 " followed by the full path.
                   Assert.Equal("1 " & szFile, again.mnuMRU0.Text)
                   Assert.Equal(New Drawing.Rectangle(40, 30, 700, 500), again.Bounds)
               End Sub)
    End Sub
End Class
