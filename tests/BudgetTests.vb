''' <summary>
''' Holds the sample budget and the helpers the budget tests share, and checks how a budget file
''' loads, generates transactions, reorders, sorts, saves and rejects bad input. OpenBudget writes
''' lines to a file under Program.Work, opens it through File &gt; Open and returns the single
''' budget window, or Nothing when the file is refused. Generated transactions are read from the
''' account child whose FormType is "SlaveAccount". SelectRows sets a selection and refreshes the
''' main window's menus, so the next command sees those rows. Descriptions flattens BIList order
''' into a comma list in which category rows appear as empty entries.
''' </summary>
Public Class BudgetTests
    ''' <summary>
    ''' Grid order: 0 Income category, 1 Paycheck, 2 Bills category, 3 Rent, 4 Phone, 5 Gym
    ''' (disabled by its leading "# "), 6 Gift, 7 Groceries. The first line holds the period
    ''' 01/01/2025 to 03/31/2025 and the starting balance 1000.00, as the empty-budget test reads
    ''' back.
    ''' </summary>
    Public Shared ReadOnly SampleLines() As String = {
        "1.0" & vbTab & "01/01/2025" & vbTab & "03/31/2025" & vbTab & "1000.00",
        "## Income",
        "01/03/2025" & vbTab & vbTab & "D" & vbTab & "Paycheck" & vbTab & "1500.00" & vbTab & "W2/X# biweekly pay",
        "## Bills",
        "01/15/2025" & vbTab & vbTab & "B" & vbTab & "Rent" & vbTab & "900.00" & vbTab & "M",
        "01/10/2025" & vbTab & "06/30/2025" & vbTab & "B" & vbTab & "Phone" & vbTab & "45.50" & vbTab & "M/-2/SA",
        "# 01/20/2025" & vbTab & vbTab & "B" & vbTab & "Gym" & vbTab & "30.00" & vbTab & "M# disabled",
        "02/14/2025" & vbTab & vbTab & "B" & vbTab & "Gift" & vbTab & "75.00" & vbTab & "O",
        "01/07/2025" & vbTab & vbTab & "B" & vbTab & "Groceries" & vbTab & "120.00" & vbTab & "W/V2" & vbTab & "200.00"}

    ''' <summary>Opens a budget file through File > Open and returns its window.</summary>
    Public Shared Function OpenBudget(ByVal szName As String, ByVal ParamArray aszLines() As String) As frmBudgetChild
        ' Closing other children first leaves at most one budget child for SingleOrDefault. A
        ' refused file leaves none, which returns Nothing.
        Program.CloseChildren()
        MainWindowTests.OpenThroughDialog(Program.WriteFile(szName, aszLines))
        Return Program.MDI().MdiChildren.OfType(Of frmBudgetChild)().SingleOrDefault()
    End Function

    Public Shared Function Slave(ByVal budget As frmBudgetChild) As frmAccountChild
        ' Single throws unless exactly one account child has FormType "SlaveAccount".
        Return Program.MDI().MdiChildren.OfType(Of frmAccountChild)().Single(Function(f) f.FormType = "SlaveAccount")
    End Function

    ''' <summary>
    ''' Selects grid rows as a user's clicks would, then adjusts the toolbars and menus as the main
    ''' window's timer does, which reads the selection.
    ''' </summary>
    Public Shared Sub SelectRows(ByVal grid As DataGridView, ByVal ParamArray aintRows() As Integer)
        grid.Focus()
        ' Clearing first makes the selection exactly the listed rows. With no rows listed, the
        ' grid ends up with nothing selected.
        grid.ClearSelection()
        For Each i As Integer In aintRows
            grid.Rows(i).Selected = True
        Next
        ' Menu and toolbar state is updated here so it matches the new selection straight away,
        ' without waiting for the timer.
        Program.MDI().AdjustToolStrips()
        UI.Pump(100)
    End Sub

    ''' <summary>Each column after the first is as wide as its widest text, header included, up to 400.</summary>
    Public Shared Sub AssertColumnsShowTheirWidestText(ByVal grid As DataGridView)
        For i As Integer = 1 To grid.ColumnCount - 1
            Dim texts As New List(Of String) From {grid.Columns(i).HeaderText}
            ' OfType(Of String) skips cells whose formatted value isn't text, such as check boxes.
            ' The header text is measured too.
            texts.AddRange(grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(i).FormattedValue).OfType(Of String)())
            Dim intWidest As Integer = texts.Max(Function(t) TextRenderer.MeasureText(t, grid.Font).Width)
            ' Text wider than 400 only requires the column to reach 400, so a long value can't
            ' fail the fit check.
            Assert.True(grid.Columns(i).Width >= Math.Min(intWidest, 400), grid.Columns(i).HeaderText & " is " & grid.Columns(i).Width & " wide for text of " & intWidest)
        Next
    End Sub

    Public Shared Function Descriptions(ByVal budget As frmBudgetChild) As String
        ' Category items have an empty Description, so they show up as blanks between commas.
        Return String.Join(",", budget.BudgetItems.BIList.Select(Function(id) budget.BudgetItems.Item(CStr(id)).Description))
    End Function

    <Fact>
    Public Sub TheSampleBudgetOpensWithItsCategoriesAndGeneratedTransactions()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = OpenBudget("sample.bud", SampleLines)
                   budget.Refresh()
                   UI.Pump()
                   ' Eight rows, 26 transactions and an ending balance of 6908.50 from a start of
                   ' 1000.00 form the baseline the other tests compare against.
                   Assert.Equal(8, budget.DGV.Rows.Count)
                   Assert.Equal(26, Slave(budget).AccountTransactions.Count)
                   Assert.Equal("6908.50", budget.txtEndingBalance.Text)
                   Assert.Equal("01/01/2025", budget.cmdStartDate.Text)
                   Assert.False(budget.IsDirty)
                   ' No text cell in the first row, a category row, may show the word False.
                   Assert.DoesNotContain(budget.DGV.Rows(0).Cells.Cast(Of DataGridViewCell)(), Function(c) TypeOf c Is DataGridViewTextBoxCell AndAlso CStr(c.Value) = "False")
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub AMonthlyItemOnTheFifthWeekdayTakesTheLastSuchWeekdayInShorterMonths()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = OpenBudget("fifth.bud", "1.0" & vbTab & "01/01/2025" & vbTab & "06/30/2025" & vbTab & "1000.00",
                       "01/29/2025" & vbTab & vbTab & "B" & vbTab & "Club dues" & vbTab & "20.00" & vbTab & "M/D")
                   Dim ATs As clsATClass.clsAccountTransactions = Slave(budget).AccountTransactions
                   ' 01/29/2025 is January's fifth Wednesday. February, March, May and June have
                   ' only four Wednesdays, so the item falls back to their last (26, 26, 28, 25).
                   ' April has a fifth Wednesday on the 30th.
                   Assert.Equal("1/29,2/26,3/26,4/30,5/28,6/25", String.Join(",", Enumerable.Range(1, ATs.Count).Select(Function(i) CDate(ATs(i).TransactionDate).ToString("M/d"))))
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub ThreeRowsMovedDownTogetherStaySelected()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = OpenBudget("move.bud", SampleLines)
                   SelectRows(budget.DGV, 3, 4, 5)
                   Program.MDI().mnuMoveDown.PerformClick()
                   UI.Pump()
                   ' Moving Rent, Phone and Gym down one place puts Gift above them.
                   Assert.Equal(",Paycheck,,Gift,Rent,Phone,Gym,Groceries", Descriptions(budget))
                   ' The moved block stays selected at rows 4 to 6, so Move Up acts on the same
                   ' three rows and restores the sample order.
                   Assert.Equal(New Integer() {4, 5, 6}, budget.DGV.SelectedRows.Cast(Of DataGridViewRow)().Select(Function(r) r.Index).OrderBy(Function(i) i).ToArray())
                   Program.MDI().mnuMoveUp.PerformClick()
                   UI.Pump()
                   Assert.Equal(",Paycheck,,Rent,Phone,Gym,Gift,Groceries", Descriptions(budget))
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub ANewStartDateRecomputesTheBalances()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = OpenBudget("start.bud", SampleLines)
                   UI.Expect(Sub(dlg)
                                 CType(dlg, dlgPickDate).PickedDate = "02/01/2025"
                                 UI.Click(dlg, "OK")
                             End Sub)
                   budget.cmdStartDate.PerformClick()
                   UI.Pump()
                   ' The button shows the picked date as M/d/yyyy without leading zeros, unlike
                   ' the 01/01/2025 read from the file.
                   Assert.Equal("2/1/2025", budget.cmdStartDate.Text)
                   Dim ATs As clsATClass.clsAccountTransactions = Slave(budget).AccountTransactions
                   ' Starting in February drops January's transactions, taking the count from 26
                   ' to 17.
                   Assert.Equal(17, ATs.Count)
                   ' The ending balance box must equal the slave account's own ending balance.
                   Assert.Equal(ATs.EndingBalance, budget.txtEndingBalance.Text)
                   Assert.NotEqual("6908.50", budget.txtEndingBalance.Text)
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub AChangedStartingBalanceMarksTheBudgetChangedAndIsSaved()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = OpenBudget("balance.bud", SampleLines)
                   budget.txtStartingBalance.Focus()
                   budget.txtStartingBalance.Text = "1500.00"
                   ' Enter moves on to the next control and leaves no line break in the box.
                   UI.Keys(budget.txtStartingBalance, "{ENTER}")
                   Assert.Equal("1500.00", budget.txtStartingBalance.Text)
                   Assert.True(budget.IsDirty)
                   ' Raising the starting balance by 500 raises the ending balance by the same
                   ' amount: 6908.50 becomes 7408.50.
                   Assert.Equal("7408.50", budget.txtEndingBalance.Text)
                   Program.MDI().mnuSave.PerformClick()
                   UI.Pump()
                   Assert.False(budget.IsDirty)
                   ' The starting balance is the last field of the header line.
                   Assert.EndsWith(vbTab & "1500.00", File.ReadAllLines(budget.FileName)(0))
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub AnEmptyBudgetShowsItsOwnPeriodAndDeletingTheLastItemClearsItsTransactions()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = OpenBudget("empty.bud", SampleLines(0))
                   Assert.Equal("01/01/2025", budget.cmdStartDate.Text)
                   Assert.Equal("03/31/2025", budget.cmdEndDate.Text)
                   Assert.Equal("1000.00", budget.txtStartingBalance.Text)
                   ' The header plus Rent alone gives three transactions, Rent's 15th in January,
                   ' February and March, within the period ending 03/31.
                   budget = OpenBudget("last.bud", SampleLines(0), SampleLines(4))
                   Assert.Equal(3, Slave(budget).AccountTransactions.Count)
                   SelectRows(budget.DGV, 0)
                   Program.MDI().mnuDeleteItem.PerformClick()
                   UI.Pump()
                   Assert.Equal(0, Slave(budget).AccountTransactions.Count)
                   ' With no items left, the ending balance equals the 1000.00 starting balance.
                   Assert.Equal("1000.00", budget.txtEndingBalance.Text)
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub DeletingAParkedSelectionLeavesTheGridUsable()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = OpenBudget("parked.bud", SampleLines)
                   ' Row 6 (Gift) stays selected while focus moves to the balance box. The menus
                   ' are then refreshed and the toolbar's Delete button is used.
                   SelectRows(budget.DGV, 6)
                   budget.txtStartingBalance.Focus()
                   UI.Pump(100)
                   Program.MDI().AdjustToolStrips()
                   Program.MDI().btnDeleteItem.PerformClick()
                   UI.Pump()
                   ' Focusing the grid again after the delete checks that it still works with one
                   ' row fewer.
                   budget.DGV.Focus()
                   UI.Pump()
                   Assert.DoesNotContain("Gift", Descriptions(budget))
                   Assert.Equal(7, budget.DGV.Rows.Count)
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub SortSelectionKeepsCategoriesAndDisabledItemsWithTheRowAbove()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = OpenBudget("sort.bud", SampleLines)
                   ' The rows are listed in reverse, so the order in which they were selected has
                   ' no effect on the result.
                   SelectRows(budget.DGV, 7, 6, 5, 4, 3, 2, 1)
                   Program.MDI().mnuSortSelection.PerformClick()
                   UI.Pump()
                   ' Items come out in ascending date order: Paycheck 01/03, Groceries 01/07,
                   ' Phone 01/10, Rent 01/15, Gift 02/14. The Bills category stays after Paycheck
                   ' and the disabled Gym stays after Phone, the rows they followed before.
                   Assert.Equal(",Paycheck,,Groceries,Phone,Gym,Rent,Gift", Descriptions(budget))
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub ABudgetFileWithABadLineShowsTheErrorAndLeavesNoWindowAndTheFileUnchanged()
        UI.Run(Sub()
                   ' The amount "abc" can't be read, so opening fails.
                   Dim budget As frmBudgetChild = OpenBudget("bad.bud", SampleLines(0), SampleLines(2), "01/05/2025" & vbTab & vbTab & "B" & vbTab & "Bad" & vbTab & "abc" & vbTab & "M")
                   Assert.Null(budget)
                   Assert.Empty(Program.MDI().MdiChildren)
                   Assert.Contains(UI.Seen, Function(s) s.Contains("Cannot read"))
                   ' A budget that never opened raises no save prompt, and the file still holds
                   ' the bad line.
                   Assert.DoesNotContain(UI.Seen, Function(s) s.Contains("Save"))
                   Assert.Contains(File.ReadAllLines(Path.Combine(Program.Work, "bad.bud")), Function(l) l.Contains("Bad" & vbTab & "abc"))
               End Sub)
    End Sub

    <Fact>
    Public Sub TheDatePickerReadsMonthDayYearUnderADayFirstCultureAndKeepsAYearOutsideItsList()
        UI.Run(Sub()
                   Dim saved As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                   Dim dlg As New dlgPickDate
                   Try
                       ' en-GB reads dates day first, so getting month 1, day 15 back shows the
                       ' picker uses month/day/year under any culture.
                       Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                       dlg.PickedDate = "1/15/2025"
                       Assert.Equal("1/15/2025", dlg.PickedDate)
                       ' Index 2 is March; the day and year stay the same.
                       dlg.cboMonth.SelectedIndex = 2
                       Assert.Equal("3/15/2025", dlg.PickedDate)
                       ' month and year only, as the check-off date allows
                       dlg.HideCheckBoxes(True, False, True)
                       ' With the day hidden the date is month/year, and 1950 must be kept even
                       ' though it isn't in the year list.
                       dlg.PickedDate = "3/1950"
                       Assert.Equal("3/1950", dlg.PickedDate)
                   Finally
                       ' Restoring the culture and disposing the dialog in Finally keeps a failed
                       ' assertion from leaving later tests under en-GB.
                       Threading.Thread.CurrentThread.CurrentCulture = saved
                       dlg.Dispose()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub CancelInTheDatePickerKeepsTheDateAndItsYearListTakesABlankYearAndALeapDay()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = OpenBudget("cancel.bud", SampleLines)
                   Dim szPicked As String = ""
                   UI.Expect(Sub(f)
                                 Dim dlg As dlgPickDate = CType(f, dlgPickDate)
                                 dlg.PickedDate = "2/29/2024"
                                 ' Moving 2/29/2024 to 2025 must clamp the day to 28, since 2025
                                 ' has no leap day. Index 0, the blank year, must then leave that
                                 ' date unchanged.
                                 dlg.cboYear.SelectedItem = "2025"
                                 dlg.cboYear.SelectedIndex = 0
                                 szPicked = dlg.PickedDate
                                 UI.Click(dlg, "Cancel")
                             End Sub)
                   budget.cmdStartDate.PerformClick()
                   UI.Pump()
                   Assert.Equal("2/28/2025", szPicked)
                   ' Cancel leaves the start date, the 26 transactions and the unchanged flag as
                   ' they were.
                   Assert.Equal("01/01/2025", budget.cmdStartDate.Text)
                   Assert.Equal(26, Slave(budget).AccountTransactions.Count)
                   Assert.False(budget.IsDirty)
                   Program.CloseChildren()
               End Sub)
    End Sub
End Class
