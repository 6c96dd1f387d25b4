''' <summary>
''' Tests the find, replace and sort-selection commands by driving them the way a user would,
''' through the main window's menus. Each test runs its body on the UI thread through UI.Run. It
''' opens a budget or account child from text lines and clicks a menu item. It pumps messages so the
''' find/replace dialog appears, then fills the dialog's boxes, clicks its buttons and checks the
''' selected row, the status label or the changed text. Every test ends by closing the dialog and
''' all children through Program.CloseChildren, so the next test starts with only the main window.
''' Tests that click Hide Old click it once more before closing.
''' </summary>
Public Class FindReplaceTests
    Private Shared ReadOnly Property MDI As frmBudgetMDI
        Get
            Return Program.MDI()
        End Get
    End Property

    ''' <summary>
    ''' Builds on BudgetTests.SampleLines and adds one item, "Parent gift", so that "rent" also
    ''' matches inside another word and not only in the rent item.
    ''' </summary>
    Private Shared Function RentBudget() As frmBudgetChild
        Dim lines As New List(Of String)(BudgetTests.SampleLines)
        lines.Add("03/01/2025" & vbTab & vbTab & "B" & vbTab & "Parent gift" & vbTab & "40.00" & vbTab & "O")
        Return BudgetTests.OpenBudget("rent.bud", lines.ToArray())
    End Function

    ''' <summary>
    ''' Takes the last dlgFindReplace in Application.OpenForms, the one the preceding menu click
    ''' opened.
    ''' </summary>
    Private Shared Function Dialog() As dlgFindReplace
        Return Application.OpenForms.OfType(Of dlgFindReplace)().Last()
    End Function

    <Fact>
    Public Sub FindNextGoesToEachMatchInTurnAndSaysWhenThereIsNone()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = RentBudget()
                   MDI.mnuFind.PerformClick()
                   ' Lets the menu click's messages run so the dialog is open before Dialog()
                   ' looks for it.
                   UI.Pump()
                   Dim dlg As dlgFindReplace = Dialog()
                   dlg.cboFindFind.Text = "rent"
                   Dim rows As New List(Of Integer)
                   ' Three Find Next clicks give rows 3 (the rent item) and 8 ("Parent gift"), and
                   ' then 3 again, so the search wraps from the last match back to the first.
                   For i As Integer = 1 To 3
                       dlg.btnFindFind.PerformClick()
                       rows.Add(budget.SelectedRow)
                   Next
                   Assert.Equal(New Integer() {3, 8, 3}, rows.ToArray())
                   dlg.cboFindFind.Text = "mortgage"
                   dlg.btnFindFind.PerformClick()
                   Assert.Equal("Text not found", dlg.lblFindStatus.Text)
                   dlg.Close()
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub ReplaceAndReplaceAllChangeEachMatchOnceWhenTheReplacementHoldsTheSearchText()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = RentBudget()
                   MDI.mnuReplace.PerformClick()
                   UI.Pump()
                   Dim dlg As dlgFindReplace = Dialog()
                   dlg.cboReplaceFind.Text = "rent"
                   dlg.cboReplaceReplaceWith.Text = "rental"
                   ' After these two Replace clicks only one description has changed: row 3 reads
                   ' "rental" and "Parent gift" is still untouched.
                   dlg.btnReplaceReplace.PerformClick()
                   dlg.btnReplaceReplace.PerformClick()
                   Assert.Equal(",Paycheck,,rental,Phone,Gym,Gift,Groceries,Parent gift", BudgetTests.Descriptions(budget))
                   dlg.btnReplaceReplaceAll.PerformClick()
                   ' Replace All changes each match only once and does not search the text it has
                   ' just inserted: "rental" becomes "rentalal" and "Parent gift" becomes
                   ' "Parental gift".
                   Assert.Equal(",Paycheck,,rentalal,Phone,Gym,Gift,Groceries,Parental gift", BudgetTests.Descriptions(budget))
                   dlg.Close()
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub AFoundTransactionBelowTheVisibleRowsIsScrolledIntoView()
        UI.Run(Sub()
                   Dim lines As New List(Of String) From {"1.0" & vbTab & "1/31/2024" & vbTab & "1000.00" & vbTab & ".00"}
                   ' Twenty rows with the fifth field filled in; these are the 20 rows that Hide
                   ' Old hides above the rows the scroll bar counts.
                   For i As Integer = 1 To 20
                       lines.Add("1/" & i & "/2024" & vbTab & "B" & vbTab & "Old " & i & vbTab & "1.00" & vbTab & "1/2/2024" & vbTab & vbTab)
                   Next
                   For i As Integer = 1 To 40
                       ' i Mod 28 + 1 keeps the day between 1 and 28, which is valid in February.
                       ' For example, i = 40 gives 40 Mod 28 = 12, plus 1, so "Item 40" is dated
                       ' 2/13/2024.
                       lines.Add("2/" & (i Mod 28 + 1) & "/2024" & vbTab & "B" & vbTab & "Item " & i & vbTab & "1.00" & vbTab & vbTab & vbTab)
                   Next
                   Dim account As frmAccountChild = AccountTests.OpenAccount("long.acnt", lines.ToArray())
                   MDI.mnuHideOld.PerformClick()
                   UI.Pump()
                   MDI.mnuFind.PerformClick()
                   UI.Pump()
                   Dim dlg As dlgFindReplace = Dialog()
                   dlg.cboFindFind.Text = "Item 40"
                   dlg.btnFindFind.PerformClick()
                   UI.Pump()
                   ' SelectedRow is the grid index, which counts the hidden old rows too.
                   Dim row As Integer = account.SelectedRow
                   Assert.Equal("Item 40", CStr(account.DGV.Rows(row).Cells(2).Value))
                   ' The found row is scrolled to the top of the grid, not merely into the visible
                   ' area.
                   Assert.Equal(row, account.DGV.FirstDisplayedScrollingRowIndex)
                   ' the scroll bar counts the visible rows: 20 old rows are hidden above it
                   Assert.Equal(row - 20 + 1, account.VSB.Value)
                   dlg.Close()
                   MDI.mnuHideOld.PerformClick()
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub FindWithEveryTransactionHiddenSaysTheTextIsNotFound()
        UI.Run(Sub()
                   ' Opens the account with only the first three sample lines, so that after Hide
                   ' Old no transaction remains to search.
                   Dim account As frmAccountChild = AccountTests.OpenAccount("hidden.acnt", AccountTests.SampleLines(0), AccountTests.SampleLines(1), AccountTests.SampleLines(2))
                   MDI.mnuHideOld.PerformClick()
                   UI.Pump()
                   BudgetTests.SelectRows(account.DGV)
                   MDI.mnuFind.PerformClick()
                   UI.Pump()
                   Dim dlg As dlgFindReplace = Dialog()
                   dlg.cboFindFind.Text = "Rent"
                   dlg.btnFindFind.PerformClick()
                   Assert.Equal("Text not found", dlg.lblFindStatus.Text)
                   dlg.Close()
                   MDI.mnuHideOld.PerformClick()
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub SortSelectionKeepsTheRowOrderOfItemsWithEqualDates()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = BudgetTests.OpenBudget("equal.bud", BudgetTests.SampleLines(0),
                       "01/05/2025" & vbTab & vbTab & "B" & vbTab & "Zebra" & vbTab & "1.00" & vbTab & "O",
                       "01/05/2025" & vbTab & vbTab & "B" & vbTab & "Apple" & vbTab & "1.00" & vbTab & "O",
                       "01/05/2025" & vbTab & vbTab & "B" & vbTab & "Mango" & vbTab & "1.00" & vbTab & "O",
                       "01/02/2025" & vbTab & vbTab & "B" & vbTab & "Early" & vbTab & "1.00" & vbTab & "O")
                   ' Selects the rows in reverse order, so the result cannot come from the order
                   ' in which they were selected.
                   BudgetTests.SelectRows(budget.DGV, 3, 2, 1, 0)
                   MDI.mnuSortSelection.PerformClick()
                   UI.Pump()
                   ' "Early" moves first because its date is earlier, while Zebra, Apple and Mango
                   ' share a date and stay in their original row order.
                   Assert.Equal("Early,Zebra,Apple,Mango", BudgetTests.Descriptions(budget))
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub ReplaceAllChangesEveryOccurrenceInEverySearchedFieldOfBudgetsAndAccounts()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = BudgetTests.OpenBudget("all.bud", BudgetTests.SampleLines)
                   MDI.mnuReplace.PerformClick()
                   UI.Pump()
                   Dim dlg As dlgFindReplace = Dialog()
                   dlg.cboReplaceFind.Text = "pay"
                   dlg.cboReplaceReplaceWith.Text = "wage"
                   dlg.btnReplaceReplaceAll.PerformClick()
                   ' BIList(1) is the key of the second budget item, the paycheck, which Item then
                   ' looks up.
                   Dim paycheck As clsBIClass.clsBudgetItem = budget.BudgetItems.Item(CStr(budget.BudgetItems.BIList(1)))
                   ' The match is case-insensitive and the replacement is inserted exactly as
                   ' typed: "Paycheck" becomes "wagecheck".
                   Assert.Equal("wagecheck", paycheck.Description)
                   Assert.Equal("biweekly wage", paycheck.Comments)
                   dlg.Close()
                   Dim account As frmAccountChild = AccountTests.OpenAccount("all.acnt", AccountTests.SampleLines)
                   MDI.mnuReplace.PerformClick()
                   UI.Pump()
                   dlg = Dialog()
                   dlg.cboReplaceFind.Text = "e"
                   dlg.cboReplaceReplaceWith.Text = "3"
                   dlg.btnReplaceReplaceAll.PerformClick()
                   ' Every occurrence in a field is replaced, both in column 2 and in column 6.
                   ' For example, "Groceries" becomes "Groc3ri3s", while "January pay" has no "e"
                   ' and stays the same.
                   Assert.Equal("Paych3ck,R3nt,Comma lin3,Groc3ri3s", AccountTests.Column(account, 2))
                   Assert.Equal("January pay,,old styl3,stor3", AccountTests.Column(account, 6))
                   dlg.Close()
                   Program.CloseChildren()
               End Sub)
    End Sub
End Class
