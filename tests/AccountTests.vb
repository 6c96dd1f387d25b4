''' <summary>
''' Builds a five-line sample account register and checks how the account window loads, shows,
''' hides, edits and saves it. The first line is the header; the tests show it carries the check-off
''' date 1/31/2024 and a starting balance of 1000.00. Four transaction lines follow, three
''' tab-separated and one comma-separated, and grid columns 2, 3, 4 and 5 hold description, amount,
''' check-off date and running balance. OpenAccount and Column are shared with the other test
''' classes: one writes and opens a register, the other flattens one grid column into a comma-joined
''' string for compact asserts.
''' </summary>
Public Class AccountTests
    ''' <summary>
    ''' Only the Paycheck line has type D and adds its amount; the others subtract, giving running
    ''' balances 2500.00, 1600.00, 1590.00 and 1504.60. The comma line is dated 1/20 and shows third
    ''' in the grid, between Rent and Groceries.
    ''' </summary>
    Public Shared ReadOnly SampleLines() As String = {
        "1.0" & vbTab & "1/31/2024" & vbTab & "1000.00" & vbTab & ".00",
        "1/5/2024" & vbTab & "D" & vbTab & "Paycheck" & vbTab & "1500.00" & vbTab & "1/15/2024" & vbTab & vbTab & "January pay",
        "1/10/2024" & vbTab & "101" & vbTab & "Rent" & vbTab & "900.00" & vbTab & "1/15/2024" & vbTab & vbTab,
        "2/1/2024" & vbTab & "P" & vbTab & "Groceries" & vbTab & "85.40" & vbTab & "2/3/2024" & vbTab & vbTab & "store",
        "1/20/2024,B,Comma line,10.00,,,old style"}

    Private Shared ReadOnly Property MDI As frmBudgetMDI
        Get
            Return Program.MDI()
        End Get
    End Property

    ''' <summary>
    ''' Closes every child first, so SingleOrDefault sees only the window just opened, and gives
    ''' Nothing if no account window was opened.
    ''' </summary>
    Public Shared Function OpenAccount(ByVal szName As String, ByVal ParamArray aszLines() As String) As frmAccountChild
        Program.CloseChildren()
        MainWindowTests.OpenThroughDialog(Program.WriteFile(szName, aszLines))
        Return MDI.MdiChildren.OfType(Of frmAccountChild)().SingleOrDefault()
    End Function

    Public Shared Function Column(ByVal account As frmAccountChild, ByVal intColumn As Integer, Optional ByVal bVisibleOnly As Boolean = False) As String
        ' Joins one column's cell values across all rows. With bVisibleOnly set, rows hidden by
        ' Hide Old are left out.
        Return String.Join(",", account.DGV.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Visible OrElse Not bVisibleOnly).Select(Function(r) CStr(r.Cells(intColumn).Value)))
    End Function

    <Fact>
    Public Sub TheSampleAccountOpensWithRunningBalancesFromTabAndCommaLines()
        UI.Run(Sub()
                   Dim account As frmAccountChild = OpenAccount("sample.acnt", SampleLines)
                   Assert.Equal("Paycheck,Rent,Comma line,Groceries", Column(account, 2))
                   Assert.Equal("2500.00,1600.00,1590.00,1504.60", Column(account, 5))
                   Assert.Equal("1504.60", account.txtEndingBalance.Text)
                   ' The lowest balance is the starting 1000.00, which is below every running
                   ' balance.
                   Assert.Equal("1000.00", account.txtLowestBalance.Text)
                   Assert.Equal("1/31/2024", account.cmdCheckoffDate.Text)
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub HideOldHidesExactlyTheRowsCheckedOffBeforeTheCheckOffDate()
        UI.Run(Sub()
                   Dim account As frmAccountChild = OpenAccount("hide.acnt", SampleLines(0), SampleLines(1), SampleLines(2), SampleLines(3),
                       "3/1/2024" & vbTab & "B" & vbTab & "Next year" & vbTab & "5.00" & vbTab & "3/1/2025" & vbTab & vbTab)
                   ' With the check-off date at 1/31/2024, Paycheck and Rent, checked off 1/15,
                   ' are hidden, while Groceries (2/3) and Next year (3/1/2025) stay. The second
                   ' click shows all rows again.
                   MDI.mnuHideOld.PerformClick()
                   UI.Pump()
                   Assert.Equal("Groceries,Next year", Column(account, 2, True))
                   MDI.mnuHideOld.PerformClick()
                   UI.Pump()
                   Assert.Equal("Paycheck,Rent,Groceries,Next year", Column(account, 2, True))
                   ' with both old rows selected, hiding stays on
                   BudgetTests.SelectRows(account.DGV, 0, 1)
                   MDI.mnuHideOld.PerformClick()
                   UI.Pump()
                   Assert.Equal("Groceries,Next year", Column(account, 2, True))
                   ' Hide Old is turned off again before the windows close.
                   MDI.mnuHideOld.PerformClick()
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub AnUnchangedAccountClosesWithoutAskingAndAChangedAmountIsSaved()
        UI.Run(Sub()
                   Dim account As frmAccountChild = OpenAccount("dirty.acnt", SampleLines)
                   ' Entering and leaving the starting balance without a change does not mark the
                   ' account changed, so Close raises no save question.
                   account.txtStartingBalance.Focus()
                   account.DGV.Focus()
                   UI.Pump()
                   MDI.mnuClose.PerformClick()
                   UI.Pump()
                   Assert.Empty(MDI.MdiChildren)
                   Assert.DoesNotContain(UI.Seen, Function(s) s.Contains("Save"))
                   account = OpenAccount("dirty.acnt", SampleLines)
                   BudgetTests.SelectRows(account.DGV, 1)
                   UI.Type(account.txtAmount, "950.00", account.cmdOK)
                   account.cmdOK.PerformClick()
                   UI.Pump()
                   ' Rent at 950.00 instead of 900.00 raises every later balance by 50.00; for
                   ' example, 1590.00 becomes 1540.00.
                   Assert.Equal("1500.00,950.00,10.00,85.40", Column(account, 3))
                   Assert.Equal("2500.00,1550.00,1540.00,1454.60", Column(account, 5))
                   ' Yes is named for the save question Close now raises, and the file is then
                   ' checked for the new amount.
                   UI.Press("Yes")
                   MDI.mnuClose.PerformClick()
                   UI.Pump()
                   Assert.Contains(UI.Seen, Function(s) s.Contains("Save"))
                   Assert.Contains(File.ReadAllLines(Path.Combine(Program.Work, "dirty.acnt")), Function(l) l.Contains("Rent" & vbTab & "950.00"))
               End Sub)
    End Sub

    <Fact>
    Public Sub AnEmptiedOrNewAccountShowsBalancesOfItsStartingBalance()
        UI.Run(Sub()
                   Dim account As frmAccountChild = OpenAccount("empty.acnt", SampleLines)
                   BudgetTests.SelectRows(account.DGV)
                   MDI.mnuSelectAll.PerformClick()
                   ' The toolbar timer's tick normally calls AdjustToolStrips; calling it here
                   ' brings the tool strips up to date with the full selection before Delete is
                   ' clicked.
                   MDI.AdjustToolStrips()
                   MDI.mnuDeleteItem.PerformClick()
                   UI.Pump()
                   Assert.True(0 = account.DGV.Rows.Count, String.Join("|", UI.Seen))
                   Assert.DoesNotContain(UI.Seen, Function(s) s.Contains("Problem"))
                   ' With no rows left, the ending and lowest balances fall back to the starting
                   ' balance, 1000.00.
                   Assert.Equal("1000.00", account.txtEndingBalance.Text)
                   Assert.Equal("1000.00", account.txtLowestBalance.Text)
                   Program.CloseChildren()
                   MDI.mnuNewAccount.PerformClick()
                   UI.Pump()
                   account = MDI.MdiChildren.OfType(Of frmAccountChild)().Single()
                   account.txtStartingBalance.Focus()
                   ' A new account takes 250.00 typed into the starting balance once focus leaves
                   ' the box, and both derived balances follow.
                   account.txtStartingBalance.Text = "250.00"
                   account.DGV.Focus()
                   UI.Pump()
                   Assert.Equal("250.00", account.txtEndingBalance.Text)
                   Assert.Equal("250.00", account.txtLowestBalance.Text)
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub TheBudgetsAccountWindowShowsItsBalancesBesideTheirLabelsAboveTheGrid()
        UI.Run(Sub()
                   Program.CloseChildren()
                   ' A new budget also opens one account window. For each of its three label and
                   ' text box pairs, the box must start 0 to 10 pixels right of its label and end
                   ' above the grid.
                   MDI.mnuNewBudget.PerformClick()
                   UI.Pump()
                   Dim slave As frmAccountChild = MDI.MdiChildren.OfType(Of frmAccountChild)().Single()
                   For Each pair In {Tuple.Create(slave.lblSB, slave.txtStartingBalance), Tuple.Create(slave.lblEB, slave.txtEndingBalance), Tuple.Create(slave.lblLB, slave.txtLowestBalance)}
                       Assert.InRange(pair.Item2.Left, pair.Item1.Right, pair.Item1.Right + 10)
                       Assert.True(pair.Item2.Bottom <= slave.DGV.Top, pair.Item2.Name & " covers the grid")
                   Next
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub ANegativeAmountUnderTenCentsIsShownAndSavedAsMinusCents()
        UI.Run(Sub()
                   Dim account As frmAccountChild = OpenAccount("cents.acnt", SampleLines(0))
                   MDI.mnuAdd.PerformClick()
                   UI.Pump()
                   UI.Type(account.txtDescription, "Fee refund", account.cmdOK)
                   ' "-.05" keeps this form in the grid and through save and reopen. It is
                   ' subtracted, so 1000.00 - (-0.05) = 1000.05.
                   UI.Type(account.txtAmount, "-.05", account.cmdOK)
                   account.cmdOK.PerformClick()
                   UI.Pump()
                   Assert.Equal("-.05", Column(account, 3))
                   MDI.mnuSave.PerformClick()
                   account = OpenAccount("cents.acnt", File.ReadAllLines(Path.Combine(Program.Work, "cents.acnt")))
                   Assert.Equal("-.05", Column(account, 3))
                   Assert.Equal("1000.05", account.txtEndingBalance.Text)
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub ACheckOffDateKeptOnCancelAndChangedOnOKIsSaved()
        UI.Run(Sub()
                   Dim account As frmAccountChild = OpenAccount("checkoff.acnt", SampleLines)
                   ' Cancel comes first and leaves both the date and the changed flag alone; OK
                   ' then sets 2/15/2024 and marks the account changed.
                   For Each szButton As String In {"Cancel", "OK"}
                       Dim szPress As String = szButton
                       UI.Expect(Sub(f)
                                     CType(f, dlgPickDate).PickedDate = "2/15/2024"
                                     UI.Click(f, szPress)
                                 End Sub)
                       account.cmdCheckoffDate.PerformClick()
                       UI.Pump()
                       Assert.Equal(szButton = "OK", account.IsDirty)
                   Next
                   Assert.Equal("2/15/2024", account.cmdCheckoffDate.Text)
                   UI.Press("Yes")
                   MDI.mnuClose.PerformClick()
                   UI.Pump()
                   ' The saved header's second field holds the new check-off date.
                   Assert.StartsWith("1.0" & vbTab & "2/15/2024" & vbTab, File.ReadAllLines(Path.Combine(Program.Work, "checkoff.acnt"))(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteToEndFromTheTopRowOfAScrolledGridLeavesTheGridUsable()
        UI.Run(Sub()
                   Dim lines As New List(Of String) From {SampleLines(0)}
                   For i As Integer = 1 To 40
                       ' i Mod 28 + 1 keeps each day between 1 and 28; for example, i = 40 gives
                       ' 3/13/2024. Each item is a 1.00 line of type B.
                       lines.Add("3/" & i Mod 28 + 1 & "/2024" & vbTab & "B" & vbTab & "Item " & i & vbTab & "1.00" & vbTab & vbTab & vbTab)
                   Next
                   Dim account As frmAccountChild = OpenAccount("toend.acnt", lines.ToArray())
                   ' Row 30 is scrolled to the top of the grid before deleting to the end from it.
                   account.DGV.FirstDisplayedScrollingRowIndex = 30
                   BudgetTests.SelectRows(account.DGV, 30)
                   UI.Press("OK")
                   MDI.mnuDeleteToEnd.PerformClick()
                   UI.Pump()
                   Assert.DoesNotContain(UI.Seen, Function(s) s.Contains("failed"))
                   ' Rows 0 to 29 remain, 30 items of 1.00: 1000.00 - 30.00 = 970.00.
                   Assert.Equal(30, account.DGV.Rows.Count)
                   Assert.Equal("970.00", account.txtEndingBalance.Text)
                   BudgetTests.SelectRows(account.DGV, 2)
                   ' Selecting a row after the delete still loads its description into the edit
                   ' box.
                   Assert.Equal(CStr(account.DGV.Rows(2).Cells(2).Value), account.txtDescription.Text)
                   Program.CloseChildren()
               End Sub)
    End Sub
End Class
