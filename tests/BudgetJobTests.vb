''' <summary>
''' Drives the budget window's Edit, clipboard, column-width and file commands end to end, then
''' checks the effects on the item list, the generated account transactions, the saved settings and
''' the file on disk. Each test opens the shared sample through BudgetTests.OpenBudget and picks
''' rows with BudgetTests.SelectRows. When the next click opens a dialog, the test first passes
''' UI.Expect a lambda that fills in and confirms that dialog, then clicks a main-window menu item,
''' pumps and asserts. FillItem and SaveAsDialog are the two dialog answers that get reused. The
''' tests depend on SampleLines' row order: categories at rows 0 and 2, Rent at 3, Phone at 4, Gym
''' at 5 and Gift at 6.
''' </summary>
Public Class BudgetJobTests
    ''' <summary>
    ''' This property calls Program.MDI() on every read and stores nothing, so each use gets the
    ''' main window that Program returns at that moment.
    ''' </summary>
    Private Shared ReadOnly Property MDI As frmBudgetMDI
        Get
            Return Program.MDI()
        End Get
    End Property

    ''' <summary>The Edit Budget Item dialog: fills the description and amount, then OK.</summary>
    Public Shared Sub FillItem(ByVal szDescription As String, ByVal szAmount As String)
        UI.Expect(Sub(f)
                      Dim dlg As dlgEditBudgetItem = CType(f, dlgEditBudgetItem)
                      ' An empty description leaves the dialog's current text alone. That lets the
                      ' edit step change only Rent's amount and keep its name.
                      If szDescription <> "" Then dlg.txtDescription.Text = szDescription
                      ' Focus moves to the amount box and then to OK before the click, so those
                      ' controls' Enter, Leave and Validating events fire as they would for a user
                      ' tabbing through.
                      dlg.txtAmount.Focus()
                      dlg.txtAmount.Text = szAmount
                      dlg.OK_Button.Focus()
                      dlg.OK_Button.PerformClick()
                  End Sub)
    End Sub

    ''' <summary>Answers a Save As dialog with this path.</summary>
    Public Shared Sub SaveAsDialog(ByVal szPath As String)
        UI.Expect(Sub(dlg)
                      ' Picks the first combo box that accepts typed text and writes the whole
                      ' path into it, so no folder navigation is needed.
                      UI.FindAll(Of ComboBox)(dlg).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = szPath
                      UI.Click(dlg, "Save")
                  End Sub)
    End Sub

    <Fact>
    Public Sub AddInsertAndEditItems()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = BudgetTests.OpenBudget("items.bud", BudgetTests.SampleLines)
                   ' Add runs with no row chosen, and the check after it only needs Water to be
                   ' present somewhere, not at a particular index.
                   SelectNone(budget)
                   FillItem("Water", "30.00")
                   MDI.mnuAdd.PerformClick()
                   UI.Pump()
                   Assert.Contains("Water", BudgetTests.Descriptions(budget))
                   ' With row 4 (Phone) selected, Insert must leave Insurance at index 4 of
                   ' BIList, in the selected row's place.
                   BudgetTests.SelectRows(budget.DGV, 4)
                   FillItem("Insurance", "60.00")
                   MDI.mnuInsert.PerformClick()
                   UI.Pump()
                   Assert.Equal(4, budget.BudgetItems.BIList.ToList().FindIndex(Function(id) budget.BudgetItems.Item(CStr(id)).Description = "Insurance"))
                   ' Rent's index is looked up by name because the position of the added Water
                   ' isn't pinned down.
                   Dim rent As Integer = budget.BudgetItems.BIList.ToList().FindIndex(Function(id) budget.BudgetItems.Item(CStr(id)).Description = "Rent")
                   BudgetTests.SelectRows(budget.DGV, rent)
                   FillItem("", "950.00")
                   MDI.mnuEdit.PerformClick()
                   UI.Pump()
                   ' BIList holds item ids in grid order. The id at Rent's index keys the Item
                   ' lookup, and Amount is compared as text.
                   Assert.Equal("950.00", budget.BudgetItems.Item(CStr(budget.BudgetItems.BIList(rent))).Amount)
                   Assert.True(budget.IsDirty)
                   Program.CloseChildren()
               End Sub)
    End Sub

    Private Shared Sub SelectNone(ByVal budget As frmBudgetChild)
        BudgetTests.SelectRows(budget.DGV)
    End Sub

    <Fact>
    Public Sub AddAndEditACategory()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = BudgetTests.OpenBudget("category.bud", BudgetTests.SampleLines)
                   ' With row 3 (Rent) selected, the new category must take index 3. Its name is
                   ' stored in Comments, not Description, and its Mode is CATEGORY.
                   BudgetTests.SelectRows(budget.DGV, 3)
                   UI.Expect(Sub(dlg)
                                 UI.FindAll(Of TextBox)(dlg).First().Text = "Housing"
                                 UI.Click(dlg, "OK")
                             End Sub)
                   MDI.mnuAddCategory.PerformClick()
                   UI.Pump()
                   Dim id As String = CStr(budget.BudgetItems.BIList(3))
                   Assert.Equal("Housing", budget.BudgetItems.Item(id).Comments)
                   Assert.Equal(Common.BIMODE.CATEGORY, budget.BudgetItems.Item(id).Mode)
                   ' Row 3 is now the category, so Edit opens a dialog whose first text box takes
                   ' the name, not the item dialog that FillItem answers. The id still refers to
                   ' the same item.
                   BudgetTests.SelectRows(budget.DGV, 3)
                   UI.Expect(Sub(dlg)
                                 UI.FindAll(Of TextBox)(dlg).First().Text = "Home"
                                 UI.Click(dlg, "OK")
                             End Sub)
                   MDI.mnuEdit.PerformClick()
                   UI.Pump()
                   Assert.Equal("Home", budget.BudgetItems.Item(id).Comments)
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub CutCopyAndPasteItems()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = BudgetTests.OpenBudget("clip.bud", BudgetTests.SampleLines)
                   ' Copying row 6 (Gift) and pasting with row 1 (Paycheck) selected must leave
                   ' two Gift items.
                   BudgetTests.SelectRows(budget.DGV, 6)
                   MDI.mnuCopy.PerformClick()
                   BudgetTests.SelectRows(budget.DGV, 1)
                   MDI.mnuPaste.PerformClick()
                   UI.Pump()
                   Assert.Equal(2, BudgetTests.Descriptions(budget).Split(","c).Count(Function(d) d = "Gift"))
                   ' Gym is found by name because the pasted Gift may now sit ahead of it.
                   Dim gym As Integer = Array.IndexOf(BudgetTests.Descriptions(budget).Split(","c), "Gym")
                   BudgetTests.SelectRows(budget.DGV, gym)
                   MDI.mnuCut.PerformClick()
                   UI.Pump()
                   Assert.DoesNotContain("Gym", BudgetTests.Descriptions(budget))
                   BudgetTests.SelectRows(budget.DGV, 0)
                   MDI.mnuPaste.PerformClick()
                   UI.Pump()
                   Assert.Contains("Gym", BudgetTests.Descriptions(budget))
                   ' Eight sample rows plus the pasted Gift make 9, since the cut Gym was pasted
                   ' back.
                   Assert.Equal(9, budget.DGV.Rows.Count)
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub DisableAndEnableAnItemAndSelectAll()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = BudgetTests.OpenBudget("disable.bud", BudgetTests.SampleLines)
                   ' Row 3 is Rent, dated 01/15 in a period ending 03/31. It accounts for three of
                   ' the 26 transactions, so disabling it leaves 23.
                   BudgetTests.SelectRows(budget.DGV, 3)
                   MDI.mnuDisableItems.PerformClick()
                   UI.Pump()
                   Assert.Equal(23, BudgetTests.Slave(budget).AccountTransactions.Count)
                   BudgetTests.SelectRows(budget.DGV, 3)
                   ' Re-enabling the same row must bring back exactly those three transactions.
                   MDI.mnuEnableItems.PerformClick()
                   UI.Pump()
                   Assert.Equal(26, BudgetTests.Slave(budget).AccountTransactions.Count)
                   ' Select All must cover all eight rows, category rows included.
                   MDI.mnuSelectAll.PerformClick()
                   UI.Pump()
                   Assert.Equal(8, budget.DGV.SelectedRows.Count)
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub ColumnWidthsAreSavedResetRestoredAndFitted()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = BudgetTests.OpenBudget("widths.bud", BudgetTests.SampleLines)
                   ' Column 5 gets a width of 220, which Reset must change and Restore must bring
                   ' back.
                   budget.DGV.Columns(5).Width = 220
                   MDI.mnuSaveColumnWidths.PerformClick()
                   ' Saved widths are stored as one string with a | between columns, so field 5
                   ' belongs to column 5.
                   Assert.Equal("220", Common.gSettings.BudgetChildGridColumnWidths.Split("|"c)(5))
                   MDI.mnuResetColumnWidths.PerformClick()
                   ' Reset only has to move the width away from 220, not to any particular
                   ' default.
                   Assert.NotEqual(220, budget.DGV.Columns(5).Width)
                   MDI.mnuRestoreSavedColumnWidths.PerformClick()
                   Assert.Equal(220, budget.DGV.Columns(5).Width)
                   MDI.mnuFitColumnWidths.PerformClick()
                   BudgetTests.AssertColumnsShowTheirWidestText(budget.DGV)
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveAsThenSaveAllWriteTheBudget()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = BudgetTests.OpenBudget("saveas.bud", BudgetTests.SampleLines)
                   Dim szCopy As String = Path.Combine(Program.Work, "saved copy.bud")
                   ' Deleting any earlier copy first makes the line count below read the file that
                   ' this save writes.
                   File.Delete(szCopy)
                   SaveAsDialog(szCopy)
                   MDI.mnuSaveAs.PerformClick()
                   UI.Pump()
                   ' Save As points FileName at the copy, which is why the later Save All writes
                   ' to szCopy.
                   Assert.Equal(szCopy, budget.FileName)
                   ' One line per sample line: the header, two categories and six items make 9.
                   Assert.Equal(BudgetTests.SampleLines.Length, File.ReadAllLines(szCopy).Length)
                   BudgetTests.SelectRows(budget.DGV, 3)
                   MDI.mnuDisableItems.PerformClick()
                   Assert.True(budget.IsDirty)
                   MDI.mnuSaveAll.PerformClick()
                   UI.Pump()
                   Assert.False(budget.IsDirty)
                   ' The fifth line is Rent's, after the header, Income, Paycheck and Bills. A
                   ' disabled item is written with a leading "# ", as Gym is in the sample.
                   Assert.StartsWith("# ", File.ReadAllLines(szCopy)(4))
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub ClosingAChangedBudgetAsksToSaveAndSavesOnYes()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = BudgetTests.OpenBudget("close.bud", BudgetTests.SampleLines)
                   BudgetTests.SelectRows(budget.DGV, 3)
                   MDI.mnuDisableItems.PerformClick()
                   ' Yes is set up before the click because the save prompt appears while Close is
                   ' being handled.
                   UI.Press("Yes")
                   MDI.mnuClose.PerformClick()
                   UI.Pump()
                   Assert.Contains(UI.Seen, Function(s) s.Contains("Save"))
                   Assert.Empty(MDI.MdiChildren)
                   ' Answering Yes saved the file in place, so Rent's line in close.bud now starts
                   ' with "# ".
                   Assert.StartsWith("# ", File.ReadAllLines(Path.Combine(Program.Work, "close.bud"))(4))
               End Sub)
    End Sub

    <Fact>
    Public Sub ABudgetWhoseSaveFailsOrWhoseSaveAsIsCancelledAtTheClosePromptStaysOpen()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = BudgetTests.OpenBudget("unsaved.bud", BudgetTests.SampleLines)
                   ' Pointing FileName into a folder that doesn't exist makes the save after Yes
                   ' fail.
                   budget.FileName = Path.Combine(Program.Work, "no such folder", "unsaved.bud")
                   BudgetTests.SelectRows(budget.DGV, 3)
                   MDI.mnuDisableItems.PerformClick()
                   UI.Press("Yes")
                   MDI.mnuClose.PerformClick()
                   UI.Pump()
                   Assert.Contains(UI.Seen, Function(s) s.Contains("Error saving file"))
                   Assert.Contains(budget, MDI.MdiChildren)
                   Program.CloseChildren()
                   ' A brand-new budget has no file of its own, so Yes at the close prompt leads
                   ' to Save As. The window must still be open afterwards.
                   budget = ExitCancelTests.ChangedBudget()
                   UI.Press("Yes")
                   MDI.mnuClose.PerformClick()
                   UI.Pump()
                   Assert.Contains(budget, MDI.MdiChildren)
                   Program.CloseChildren()
               End Sub)
    End Sub
End Class
