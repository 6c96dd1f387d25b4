''' <summary>
''' Drives the account window's edit, check-off, column-width and Save As commands through the main
''' window's menu items against the shared sample register, then reads the grid and the balance
''' boxes. Each test opens its own named copy through Sample, which closes any open windows first,
''' and ends by closing all children, so the next test starts with an empty main window. UI.Press
''' names the answer before a command that raises a prompt, and UI.Pump is called after commands
''' whose results the asserts then read.
''' </summary>
Public Class AccountJobTests
    Private Shared ReadOnly Property MDI As frmBudgetMDI
        Get
            Return Program.MDI()
        End Get
    End Property

    ''' <summary>
    ''' Writes the shared sample lines under the given file name and opens them, so no two tests
    ''' edit the same file.
    ''' </summary>
    Private Shared Function Sample(ByVal szName As String) As frmAccountChild
        Return AccountTests.OpenAccount(szName, AccountTests.SampleLines)
    End Function

    <Fact>
    Public Sub AddEditAndDeleteATransaction()
        UI.Run(Sub()
                   Dim account As frmAccountChild = Sample("add.acnt")
                   BudgetTests.SelectRows(account.DGV)
                   ' The three typed fields are committed together by cmdOK, so Add needs no row
                   ' selected first.
                   MDI.mnuAdd.PerformClick()
                   UI.Pump()
                   UI.Type(account.txtDate, "2/10/2024", account.cmdOK)
                   UI.Type(account.txtDescription, "Water", account.cmdOK)
                   UI.Type(account.txtAmount, "30.00", account.cmdOK)
                   account.cmdOK.PerformClick()
                   UI.Pump()
                   ' Water, dated 2/10 and latest of all, comes last, and its 30.00 is taken off
                   ' the balance: 1504.60 - 30.00 = 1474.60.
                   Assert.Equal("Paycheck,Rent,Comma line,Groceries,Water", AccountTests.Column(account, 2))
                   Assert.Equal("1474.60", account.txtEndingBalance.Text)
                   ' Row 4 is the new Water row; selecting it loads it into the edit boxes, so
                   ' only the description is retyped.
                   BudgetTests.SelectRows(account.DGV, 4)
                   UI.Type(account.txtDescription, "Water bill", account.cmdOK)
                   account.cmdOK.PerformClick()
                   UI.Pump()
                   Assert.Contains("Water bill", AccountTests.Column(account, 2))
                   BudgetTests.SelectRows(account.DGV, 4)
                   MDI.mnuDeleteItem.PerformClick()
                   UI.Pump()
                   ' Deleting row 4 leaves the four sample rows again.
                   Assert.Equal("Paycheck,Rent,Comma line,Groceries", AccountTests.Column(account, 2))
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteItemsAboveFromTheEditMenuCarriesTheBalanceForward()
        UI.Run(Sub()
                   Dim account As frmAccountChild = Sample("above.acnt")
                   BudgetTests.SelectRows(account.DGV, 2)
                   UI.Press("OK")
                   ' Deleting above Comma line (row 2) drops Paycheck and Rent and folds them into
                   ' the starting balance: 1000.00 + 1500.00 - 900.00 = 1600.00. The ending
                   ' balance stays 1504.60.
                   MDI.mnuDeleteAbove.PerformClick()
                   UI.Pump()
                   Assert.Equal("Comma line,Groceries", AccountTests.Column(account, 2))
                   Assert.Equal("1600.00", account.txtStartingBalance.Text)
                   Assert.Equal("1504.60", account.txtEndingBalance.Text)
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub CopyToEndThenDeleteToEndThenPasteAppends()
        UI.Run(Sub()
                   Dim account As frmAccountChild = Sample("toend.acnt")
                   BudgetTests.SelectRows(account.DGV, 2)
                   ' Copy to end from row 2 takes Comma line and Groceries, delete to end from the
                   ' same row then removes them, and a paste with no row selected puts them back
                   ' after Rent.
                   MDI.mnuCopyToEnd.PerformClick()
                   BudgetTests.SelectRows(account.DGV, 2)
                   UI.Press("OK")
                   MDI.mnuDeleteToEnd.PerformClick()
                   UI.Pump()
                   Assert.Equal("Paycheck,Rent", AccountTests.Column(account, 2))
                   BudgetTests.SelectRows(account.DGV)
                   MDI.mnuPaste.PerformClick()
                   UI.Pump()
                   Assert.Equal("Paycheck,Rent,Comma line,Groceries", AccountTests.Column(account, 2))
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub CutCopyAndPasteTransactions()
        UI.Run(Sub()
                   Dim account As frmAccountChild = Sample("clip.acnt")
                   BudgetTests.SelectRows(account.DGV, 1)
                   ' Cutting Rent (row 1) and pasting with Paycheck selected puts Rent back in
                   ' second place.
                   MDI.mnuCut.PerformClick()
                   UI.Pump()
                   Assert.Equal("Paycheck,Comma line,Groceries", AccountTests.Column(account, 2))
                   BudgetTests.SelectRows(account.DGV, 0)
                   MDI.mnuPaste.PerformClick()
                   UI.Pump()
                   Assert.Equal("Paycheck,Rent,Comma line,Groceries", AccountTests.Column(account, 2))
                   BudgetTests.SelectRows(account.DGV, 3)
                   MDI.mnuCopy.PerformClick()
                   BudgetTests.SelectRows(account.DGV)
                   ' Groceries copied and pasted with nothing selected is added at the end as a
                   ' second copy.
                   MDI.mnuPaste.PerformClick()
                   UI.Pump()
                   Assert.Equal("Paycheck,Rent,Comma line,Groceries,Groceries", AccountTests.Column(account, 2))
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub TheCheckOffDateAndCheckingOffATransaction()
        UI.Run(Sub()
                   Dim account As frmAccountChild = Sample("checkoff.acnt")
                   ' The dialog answer is set up before the button opens dlgPickDate, and the
                   ' picked date becomes the button text.
                   UI.Expect(Sub(dlg)
                                 CType(dlg, dlgPickDate).PickedDate = "2/29/2024"
                                 UI.Click(dlg, "OK")
                             End Sub)
                   account.cmdCheckoffDate.PerformClick()
                   Assert.Equal("2/29/2024", account.cmdCheckoffDate.Text)
                   MDI.mnuEnableCheckOffs.PerformClick()
                   Assert.True(account.CheckOffEnabled)
                   BudgetTests.SelectRows(account.DGV, 2)
                   ' Comma line is the only sample row with no check-off date, and checking it off
                   ' stamps it with 2/29/2024. With every row now checked off, the check-off
                   ' balance equals the ending balance, 1504.60.
                   MDI.mnuCheckOffItem.PerformClick()
                   UI.Pump()
                   Assert.Equal("1/15/2024,1/15/2024,2/29/2024,2/3/2024", AccountTests.Column(account, 4))
                   Assert.Equal("1504.60", account.txtCheckoffBalance.Text)
                   MDI.mnuDisableCheckOffs.PerformClick()
                   Assert.False(account.CheckOffEnabled)
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub ColumnWidthsAreSavedResetRestoredAndFitted()
        UI.Run(Sub()
                   Dim account As frmAccountChild = Sample("widths.acnt")
                   ' Column 2 widened to 230 is saved at index 2 of a "|"-separated setting
                   ' string. Reset then changes the width, restore brings back 230, and fit sizes
                   ' each column to its widest text.
                   account.DGV.Columns(2).Width = 230
                   MDI.mnuSaveColumnWidths.PerformClick()
                   Assert.Equal("230", Common.gSettings.AccountChildGridColumnWidths.Split("|"c)(2))
                   MDI.mnuResetColumnWidths.PerformClick()
                   Assert.NotEqual(230, account.DGV.Columns(2).Width)
                   MDI.mnuRestoreSavedColumnWidths.PerformClick()
                   Assert.Equal(230, account.DGV.Columns(2).Width)
                   MDI.mnuFitColumnWidths.PerformClick()
                   BudgetTests.AssertColumnsShowTheirWidestText(account.DGV)
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveAsWritesTheRegisterInTabForm()
        UI.Run(Sub()
                   Dim account As frmAccountChild = Sample("saveas.acnt")
                   Dim szCopy As String = Path.Combine(Program.Work, "saved copy.acnt")
                   File.Delete(szCopy)
                   ' The target is deleted first so the read below sees only this save;
                   ' SaveAsDialog supplies the path to the file dialog that Save As opens.
                   BudgetJobTests.SaveAsDialog(szCopy)
                   MDI.mnuSaveAs.PerformClick()
                   UI.Pump()
                   Dim lines() As String = File.ReadAllLines(szCopy)
                   ' Five lines are the header plus four transactions. The comma-separated sample
                   ' line comes back tab-separated as the fourth line, in its grid place.
                   Assert.Equal(5, lines.Length)
                   Assert.StartsWith("1/20/2024" & vbTab & "B" & vbTab & "Comma line" & vbTab & "10.00", lines(3))
                   Program.CloseChildren()
               End Sub)
    End Sub
End Class
