''' <summary>
''' UI tests that drive the budget application's wizards and edit dialog through its MDI window and
''' check the budget items and transactions that result. Dialog handlers are queued with UI.Expect
''' before the click that opens the dialog, and UI.Pump then lets the queued work run.
''' NewBudgetFromWizard builds a fresh budget and leaves the add-item wizard open; AddWithWizard and
''' the tests drive that wizard. Categories flattens the items into a string that the tests compare
''' against. Each test closes its children at the end, so the next test's Single() finds only its
''' own budget.
''' </summary>
Public Class WizardTests
    Private Shared ReadOnly Property MDI As frmBudgetMDI
        Get
            Return Program.MDI()
        End Get
    End Property

    Private Shared Function Categories(ByVal budget As frmBudgetChild) As String
        ' Walks the ids in BIList order and looks up each item by its string key. A category item
        ' is written as "#" plus its Comments and any other item as its Description, so three
        ' ticked categories give "#Deposits,#Rents,#Utilities".
        Return String.Join(",", budget.BudgetItems.BIList.Select(Function(id) budget.BudgetItems.Item(CStr(id))).Select(Function(b) If(b.Mode = Common.BIMODE.CATEGORY, "#" & b.Comments, b.Description)))
    End Function

    ''' <summary>Runs the New Budget Wizard with these categories ticked, saving later.</summary>
    Private Shared Function NewBudgetFromWizard(ByVal ParamArray aszCategories() As String) As frmBudgetChild
        ' Closing existing children first is what lets the Single() at the end find only the
        ' budget made here.
        Program.CloseChildren()
        ' This handler is registered before the menu click, so it is ready when the wizard dialog
        ' appears.
        UI.Expect(Sub(f)
                      Dim dlg As dlgNewBudgetWizard = CType(f, dlgNewBudgetWizard)
                      For Each szCategory As String In aszCategories
                          ' Each checkbox is named "chk" plus the category; Single() throws on an
                          ' unknown or duplicated name and fails the test.
                          UI.FindAll(Of CheckBox)(dlg).Single(Function(c) c.Name = "chk" & szCategory).Checked = True
                      Next
                      dlg.optSaveLater.PerformClick()
                      dlg.cmdCreateBudget.PerformClick()
                  End Sub)
        MDI.mnuNewBudgetWizard.PerformClick()
        ' Pumping lets the dialog's work finish so the new child form exists before it is looked
        ' up.
        UI.Pump()
        Return MDI.MdiChildren.OfType(Of frmBudgetChild)().Single()
    End Function

    <Fact>
    Public Sub TheWizardsMakeABudgetAndPutALastWeekVariableItemInTheChosenCategory()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = NewBudgetFromWizard("Deposits", "Rents", "Utilities")
                   Assert.Equal("#Deposits,#Rents,#Utilities", Categories(budget))
                   ' Budget creation leaves exactly one add-item wizard open, which the rest of
                   ' the test drives.
                   Dim wizard As dlgAddBIWizard = Application.OpenForms.OfType(Of dlgAddBIWizard)().Single()
                   ' a category inserted above the second one
                   wizard.lstCategories.SelectedItem = "Deposits"
                   wizard.txtCategory.Text = "Housing"
                   ' With Deposits selected, the new category is inserted directly after it, at
                   ' position two.
                   wizard.btnAddCategory.PerformClick()
                   Assert.Equal("#Deposits,#Housing,#Rents,#Utilities", Categories(budget))
                   ' The multiplier list holds the strings "1" through "24" in order.
                   Assert.Equal(Enumerable.Range(1, 24).Select(Function(i) CStr(i)), wizard.cboMultiplier.Items.Cast(Of String)())
                   ' the item, under the new second category
                   wizard.lstCategories.SelectedItem = "Housing"
                   wizard.TC.SelectedTab = wizard.tpDescription
                   UI.Type(wizard.txtDescription, "Groceries", wizard.cmdNext)
                   wizard.TC.SelectedTab = wizard.tpFrequency
                   wizard.optWeekly.Checked = True
                   wizard.TC.SelectedTab = wizard.tpAmount
                   UI.Type(wizard.txtAmount, "100.00", wizard.cmdNext)
                   wizard.chkVariableAmount.Checked = True
                   wizard.optLastWeek.Checked = True
                   UI.Type(wizard.txtAmount2, "250.00", wizard.cmdNext)
                   wizard.TC.SelectedTab = wizard.tpFinish
                   wizard.OK_Button.PerformClick()
                   UI.Pump()
                   Assert.Equal("#Deposits,#Housing,Groceries,#Rents,#Utilities", Categories(budget))
                   ' BIList is zero-based, so index 2 is the third entry, Groceries.
                   Dim item As clsBIClass.clsBudgetItem = budget.BudgetItems.Item(CStr(budget.BudgetItems.BIList(2)))
                   Assert.Equal("L", item.WeekOfMonth)
                   ' each generated amount is 250.00 exactly when a week later is in the next month
                   UI.Expect(Sub(dlg)
                                 ' An end date six months ahead makes enough weekly transactions
                                 ' to satisfy the count check below.
                                 CType(dlg, dlgPickDate).PickedDate = Today.AddMonths(6).ToString("M/d/yyyy")
                                 UI.Click(dlg, "OK")
                             End Sub)
                   budget.cmdEndDate.PerformClick()
                   UI.Pump()
                   Dim ATs As clsATClass.clsAccountTransactions = BudgetTests.Slave(budget).AccountTransactions
                   Assert.True(ATs.Count > 4)
                   ' The transaction collection is indexed from 1 to Count.
                   For i As Integer = 1 To ATs.Count
                       Dim d As Date = CDate(ATs(i).TransactionDate)
                       ' A transaction on Jan 28 has its next week in February, so it expects
                       ' "250.00"; one on Jan 21 stays in January and expects "100.00".
                       Assert.Equal(If(d.AddDays(7).Month <> d.Month, "250.00", "100.00"), ATs(i).Amount)
                   Next
                   wizard.cmdExit.PerformClick()
                   ' saved and opened again, the item keeps its last-week amount
                   Dim szFile As String = Path.Combine(Program.Work, "wizard.bud")
                   ' Deleting any earlier file lets Save As write a fresh copy; SaveAsDialog
                   ' queues the dialog handler before the menu click.
                   File.Delete(szFile)
                   BudgetJobTests.SaveAsDialog(szFile)
                   MDI.mnuSaveAs.PerformClick()
                   Program.CloseChildren()
                   MainWindowTests.OpenThroughDialog(szFile)
                   budget = MDI.MdiChildren.OfType(Of frmBudgetChild)().Single()
                   ' The reloaded item at the same index must still carry the last-week marker.
                   Assert.Equal("L", budget.BudgetItems.Item(CStr(budget.BudgetItems.BIList(2))).WeekOfMonth)
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub EditBudgetItemRefusesANonNumericAmountOnceAndTakesTheNextOne()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = BudgetTests.OpenBudget("edit.bud", BudgetTests.SampleLines)
                   BudgetTests.SelectRows(budget.DGV, 3)
                   UI.Expect(Sub(f)
                                 Dim dlg As dlgEditBudgetItem = CType(f, dlgEditBudgetItem)
                                 ' The first OK with "abc" is rejected and its error is recorded
                                 ' in UI.Seen; the next value is then accepted.
                                 UI.Type(dlg.txtAmount, "abc", dlg.OK_Button)
                                 UI.Type(dlg.txtAmount, "925.25", dlg.OK_Button)
                                 dlg.OK_Button.PerformClick()
                             End Sub)
                   MDI.mnuEdit.PerformClick()
                   UI.Pump()
                   ' Assert.Single requires exactly one matching message, so a repeated report of
                   ' the same error fails.
                   Assert.Single(UI.Seen, Function(s) s.Contains("Error calculating Amount"))
                   ' The zero-based index 3 is the same item as the selected row 3.
                   Assert.Equal("925.25", budget.BudgetItems.Item(CStr(budget.BudgetItems.BIList(3))).Amount)
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub EditBudgetItemOffersAVariableAmountOnlyOnAWeeklyItem()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = BudgetTests.OpenBudget("variable.bud", BudgetTests.SampleLines)
                   BudgetTests.SelectRows(budget.DGV, 3)
                   ' The flags are captured inside the dialog handler and checked only after the
                   ' dialog has closed.
                   Dim bMonthly, bWeekly As Boolean
                   UI.Expect(Sub(f)
                                 Dim dlg As dlgEditBudgetItem = CType(f, dlgEditBudgetItem)
                                 ' Changing the multiplier away and back runs the selection-change
                                 ' handling, so Enabled reflects the item's own frequency before
                                 ' weekly is chosen.
                                 dlg.cboMultiplier.SelectedItem = "2"
                                 dlg.cboMultiplier.SelectedItem = "1"
                                 bMonthly = dlg.chkVariableAmount.Enabled
                                 dlg.optWeekly.Checked = True
                                 bWeekly = dlg.chkVariableAmount.Enabled
                                 UI.Click(dlg, "Cancel")
                             End Sub)
                   MDI.mnuEdit.PerformClick()
                   UI.Pump()
                   Assert.False(bMonthly)
                   Assert.True(bWeekly)
                   Program.CloseChildren()
               End Sub)
    End Sub

    ''' <summary>Fills the wizard's open item for a category and finishes it with OK.</summary>
    Private Shared Sub AddWithWizard(ByVal wizard As dlgAddBIWizard, ByVal szCategory As String, ByVal szDescription As String, ByVal ParamArray aszAmounts() As String)
        ' A disabled OK button means no item is open in the wizard, so Add Item starts one first.
        If Not wizard.OK_Button.Enabled Then wizard.cmdAddItem.PerformClick()
        wizard.lstCategories.SelectedItem = szCategory
        wizard.TC.SelectedTab = wizard.tpDescription
        UI.Type(wizard.txtDescription, szDescription, wizard.cmdNext)
        wizard.TC.SelectedTab = wizard.tpAmount
        ' Amounts are entered in turn, so a rejected value such as "abc" is followed by the one
        ' that is kept.
        For Each szAmount As String In aszAmounts
            UI.Type(wizard.txtAmount, szAmount, wizard.cmdNext)
            ' The pause lets pending messages, such as an error box, be handled before the next
            ' amount is typed.
            UI.Pump(300)
        Next
        wizard.TC.SelectedTab = wizard.tpFinish
        wizard.OK_Button.PerformClick()
        UI.Pump()
    End Sub

    <Fact>
    Public Sub ItemsAddedInOneWizardSessionLandInTheirCategoriesAndARejectedAmountIsReportedOnce()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = NewBudgetFromWizard("Deposits", "Insurances", "Rents", "Utilities")
                   Dim wizard As dlgAddBIWizard = Application.OpenForms.OfType(Of dlgAddBIWizard)().Single()
                   AddWithWizard(wizard, "Deposits", "Paycheck", "abc", "1500.00")
                   AddWithWizard(wizard, "Rents", "Rent", "900.00")
                   AddWithWizard(wizard, "Insurances", "Car insurance", "80.00")
                   AddWithWizard(wizard, "Utilities", "Electric", "60.00")
                   ' Each item lands right after its own category even though Insurances is filled
                   ' after Rents.
                   Assert.Equal("#Deposits,Paycheck,#Insurances,Car insurance,#Rents,Rent,#Utilities,Electric", Categories(budget))
                   Assert.Single(UI.Seen, Function(s) s.Contains("Error calculating Amount"))
                   ' Index 1 is Paycheck, which must keep the amount entered after the rejected
                   ' one.
                   Assert.Equal("1500.00", budget.BudgetItems.Item(CStr(budget.BudgetItems.BIList(1))).Amount)
                   wizard.cmdExit.PerformClick()
                   Program.CloseChildren()
               End Sub)
    End Sub
End Class
