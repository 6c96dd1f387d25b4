Imports System.Windows.Forms
Imports MelsaTro.frmBudgetChild
Imports MelsaTro.clsBIClass
Imports MelsaTro.clsSelectionClass
Imports MelsaTro.Common

''' <summary>
''' Builds one new budget item at a time in a working clsBudgetItem and mirrors each accepted change
''' into a read-only dlgEditBudgetItem preview that sits below the wizard and follows it. Handlers
''' write a value to the working item first, then copy the item's property to the preview, so the
''' item's setters decide what is shown. A shared mbInitializing flag stops handlers from reacting
''' while code fills controls itself. The constructor runs NewBI, which opens the preview before
''' LoadData, because nearly every handler writes to it. Categories are items of the same collection
''' in category mode, and new categories and finished items are inserted at a row derived from the
''' selected category.
''' </summary>
Public Class dlgAddBIWizard
    ''' <summary>
    ''' The budget child form whose items are edited; UpdateDisplay is called on it after every
    ''' change to its collection.
    ''' </summary>
    Dim BF As frmBudgetChild
    ''' <summary>
    ''' The working item the user is building; it is set to Nothing by OK or Cancel and replaced by
    ''' NewBI.
    ''' </summary>
    Dim BI As clsBudgetItem
    ''' <summary>
    ''' The child form's item collection, read once in the constructor; categories and finished
    ''' items are added to it, and categories are removed from it.
    ''' </summary>
    Dim BIs As clsBudgetItems
    ''' <summary>
    ''' Preview dialog opened by OpenEBI; it holds its own blank item and receives each field from
    ''' BI property by property.
    ''' </summary>
    Dim EBI As dlgEditBudgetItem
    ''' <summary>
    ''' Category entries rebuilt by GetCategories; each keeps the category item's row, ID and name.
    ''' </summary>
    Dim Categories As New clsSelections
    ''' <summary>
    ''' Set while the message for an amount that failed in its setter is shown, so an Enter or
    ''' LostFocus on an amount box that the message box causes skips the recheck and clears the
    ''' flag instead of repeating the message.
    ''' </summary>
    Dim mBErrorMessageDisplayed As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard; while True, handlers return at once so that control changes made by code
    ''' are not fed back into BI or the preview.
    ''' </summary>
    Dim mbInitializing As Boolean = False
    ''' <summary>
    ''' Name of the category last picked in the list; GetRow takes the first entry with this name
    ''' and btnDeleteCategory the last, so repeated names resolve differently in the two.
    ''' </summary>
    Dim mszSelectedCategory As String

    ''' <summary>
    ''' Parses txtAmount through the BI.Amount setter; if that throws, it reports the error with
    ''' the error flag raised and, when bGrabFocus is True, puts focus back in the box. On success it
    ''' writes BI.Amount back into the box with the guard raised, so the box shows the item's own
    ''' form of the value, and copies it to the preview.
    ''' </summary>
    Private Sub CheckAmount(Optional ByVal bGrabFocus As Boolean = False)
        'Manage the monetary amount
        If mbInitializing Then Return
        ' The setter is the only validation here; an exception from it is the failure signal.
        Try
            BI.Amount = txtAmount.Text
        Catch
            mBErrorMessageDisplayed = True
            DisplayMessage(Err, "Error calculating Amount", MsgBoxStyle.Exclamation)
            mBErrorMessageDisplayed = False
            If bGrabFocus Then txtAmount.Focus()
            Return
        End Try
        ' Raised so that rewriting the text box does not start another round of handling.
        mbInitializing = True
        txtAmount.Text = BI.Amount
        EBI.Amount = BI.Amount
        mbInitializing = False

    End Sub

    ''' <summary>
    ''' Same pattern as CheckAmount, for the substitute amount used on the chosen week of the month.
    ''' </summary>
    Private Sub CheckAmount2(Optional ByVal bGrabFocus As Boolean = False)
        'Manage the monetary amount2
        If mbInitializing Then Return
        Try
            BI.Amount2 = txtAmount2.Text
        Catch
            mBErrorMessageDisplayed = True
            DisplayMessage(Err, "Error calculating Amount2", MsgBoxStyle.Exclamation)
            mBErrorMessageDisplayed = False
            If bGrabFocus Then txtAmount2.Focus()
            Return
        End Try
        mbInitializing = True
        txtAmount2.Text = BI.Amount2
        EBI.Amount2 = BI.Amount2
        mbInitializing = False
    End Sub

    ''' <summary>
    ''' Rebuilds the category list from scratch: refreshes the parent display, clears Categories,
    ''' collects every item in category mode, sorts them and fills the list box in sorted order.
    ''' Items are taken in the order the budget shows them.
    ''' </summary>
    Private Sub GetCategories()
        BF.UpdateDisplay()
        Categories.RemoveAll()
        'First, Get List of Categories
        For I As Integer = 1 To BIs.Count
            Dim tempBI As clsBudgetItem = BIs.Item(BIs.BIList(I - 1))   'Get the BI
            ' Categories keep their name in the item's Comments field rather than in Description.
            If tempBI.Mode = BIMODE.CATEGORY Then               'Category is saved in BudgetItem.Comments
                ' The entry is keyed by the item's row, so GetRow and the delete handler can turn
                ' a chosen name back into a position.
                Dim tempSelection As clsSelection = Categories.Add(tempBI.Row)
                tempSelection.RowID = tempBI.ID
                tempSelection.Category = tempBI.Comments
            End If
        Next
        Categories.SortSelections(SORT_ORDER.CATEGORY)       'Sort the categories
        lstCategories.Items.Clear()
        For I As Integer = 1 To Categories.Count
            ' The list box shows SortedThings order, while GetRow and the delete handler walk Item
            ' order.
            lstCategories.Items.Add(Categories.SortedThings(I).Category)
        Next
    End Sub

    ''' <summary>
    ''' Returns the row at which a new item is inserted: the row of the entry that follows the
    ''' selected category in Categories.Item order, -1 when the selected category is the last entry,
    ''' and 0 when no entry matches. For entries at rows 3, 7 and 12 in that order, selecting the
    ''' one at 7 gives 12 and selecting the one at 12 gives -1. Both btnAddCategory and OK_Button
    ''' pass the result to BIs.Add.
    ''' </summary>
    Private Function GetRow() As Integer
        For I As Integer = 1 To Categories.Count
            If Categories.Item(I).Category = mszSelectedCategory Then
                If I = Categories.Count Then Return -1    Else    Return Categories.Item(I + 1).Row
            End If
        Next
        ' Reached when no entry's name equals the selected text.
        Return 0
    End Function

    ''' <summary>
    ''' Copies the working item's fields into every control. The guard is raised only partway
    ''' through, so the text and frequency assignments before that point can run their handlers and
    ''' push the same values back into BI and the preview.
    ''' </summary>
    Private Sub LoadData()
        txtAmount.Text = BI.Amount
        txtComments.Text = BI.Comments
        txtDescription.Text = BI.Description
        'Select the correct Mode
        Dim I As Integer
        ' Each type code maps to one option button; any other code lands on Other and is shown in
        ' the one-letter box.
        Select Case BI.TType
            Case "A" : optAutomatic.Checked = True
            Case "B" : optBudget.Checked = True
            Case "D" : optDeposit.Checked = True
            Case "M" : optManual.Checked = True
            Case "P" : optPOS.Checked = True
            Case "W" : optWithdraw.Checked = True
            Case "X" : optTransfer.Checked = True
            Case Else
                optOther.Checked = True
                txtOtherType.Text = BI.TType
                txtOtherType.Enabled = True
        End Select

        'Select the Correct Frequency
        Select Case BI.Frequency
            ' Once has no repeat, so the multiplier list is locked.
            Case "O" : optOnce.Checked = True : cboMultiplier.Enabled = False
            Case "D" : optDaily.Checked = True
            Case "W" : optWeekly.Checked = True
            Case "M" : optMonthly.Checked = True
            Case "Y" : optYearly.Checked = True
        End Select

        'Specify Variable Amount Information, Day of Week Stuff are given elsewhere
        If optWeekly.Checked Then
            'Check WeekofMonth
            If BI.VariableAmount Then           'Variable Amount was selected
                ' The week-of-month choice is restored only for weekly items that already carry a
                ' variable amount.
                chkVariableAmount.Enabled = True
                chkVariableAmount.Checked = True
                Select Case BI.WeekOfMonth
                    Case "1" : opt1stWeek.Checked = True
                    Case "2" : opt2ndWeek.Checked = True
                    Case "3" : opt3rdWeek.Checked = True
                    Case "4" : opt4thWeek.Checked = True
                    Case "L" : optLastWeek.Checked = True
                    ' An empty week code clears all five week options.
                    Case vbNullString
                        opt1stWeek.Checked = False
                        opt2ndWeek.Checked = False
                        opt3rdWeek.Checked = False
                        opt4thWeek.Checked = False
                        optLastWeek.Checked = False
                End Select
            End If

        Else 'Not a Weekly transaction -- make sure that Variable Amount is no longer possible
            ' VariableAmountChanged resets Amount2 to 0 and clears the week options, and it always
            ' lowers the guard on exit, which is why the guard is raised again right after it.
            chkVariableAmount.Enabled = False
            chkVariableAmount.Checked = False
            VariableAmountChanged()
            ' In this branch the guard stays up to the end of LoadData, so the combo and check box
            ' assignments below do not reach their handlers.
            mbInitializing = True
        End If
        '=================================================================================
        'Fill the Frequency Multiplier Combo Box
        cboMultiplier.Items.Clear()
        ' Multiplier choices are the strings 1 to 24, the range the item keeps; the item's
        ' multiplier is selected by matching its string form.
        For I = 1 To 24
            cboMultiplier.Items.Add(Format(I, ""))
        Next
        cboMultiplier.SelectedItem = BI.FreqMultiplier.ToString
        '=================================================================================
        'Fill the Offset Combo Box (Number of Days Before or After Starting Date
        cboOffset.Items.Clear()
        ' Offset choices run from 31 down to -31, 63 entries, so positive offsets are listed above
        ' zero.
        For I = 31 To -31 Step -1
            cboOffset.Items.Add(Format(I, ""))
        Next
        cboOffset.SelectedItem = BI.Offset.ToString
        'Avoid Saturday and Avoid Sunday
        If BI.AvoidSaturday Then
            chkAvoidSaturday.Checked = True
        Else
            chkAvoidSaturday.Checked = False
        End If
        If BI.AvoidSunday Then              'Avoid Sunday
            chkAvoidSunday.Checked = True
        Else
            chkAvoidSunday.Checked = False
        End If

        'SameWeekAndDay and LastWeekOfMonth is only for monthly transactions
        If optMonthly.Checked Then
            ' Same Week and Day applies only to monthly items; for any other frequency it is
            ' disabled and unchecked.
            chkSameWeekandDay.Enabled = True
        Else
            chkSameWeekandDay.Enabled = False
            chkSameWeekandDay.Checked = False
        End If

        ' Last Week of Month is offered only when Same Week and Day is on; with both on, the first
        ' box is captioned "Same Day", since the week is then fixed as the last.
        If BI.SameWeekAndDay Then               'Monthly Transaction is on same week and day of the month (ie. 4th Thursday)
            chkSameWeekandDay.Checked = True
            chkLastWeekOfMonth.Enabled = True
            If BI.LastWeekOfMonth Then						'Monthly Transaction is on the last week of the month
                chkLastWeekOfMonth.Checked = True
                chkSameWeekandDay.Text = "Same Day"
            Else
                chkLastWeekOfMonth.Checked = False
                chkSameWeekandDay.Text = "Same Week and Day"
            End If
        Else
            chkSameWeekandDay.Checked = False
            chkLastWeekOfMonth.Checked = False
            chkLastWeekOfMonth.Enabled = False
        End If

        'Starting and Ending Dates
        cmdStartingDate.Text = BI.StartDate
        cmdEndingDate.Text = BI.EndDate

        'if Other Type is not checked, then disable the Other Text box
        If Not optOther.Checked Then txtOtherType.Enabled = False

        ' LoadData always ends with the guard down, so user edits are handled again.
        mbInitializing = False
    End Sub

    ''' <summary>
    ''' Starts a fresh item: opens a new preview, creates a blank working item, loads it into the
    ''' controls, switches the Finish tab buttons to the editing state and returns to the first tab.
    ''' The preview must exist before LoadData, because handlers that run during loading write to
    ''' it.
    ''' </summary>
    Private Sub NewBI()
        OpenEBI()
        BI = New clsBudgetItem(Nothing)
        LoadData()
        cmdAddItem.Enabled = False
        cmdExit.Enabled = False
        OK_Button.Enabled = True
        Cancel_Button.Enabled = True
        ' Index 0 is the Category tab.
        TC.SelectedIndex = 0
        cmdPrevious.Enabled = True
        cmdNext.Enabled = True
    End Sub

    ''' <summary>
    ''' The preview gets its own blank item and the collection's file format; it is shown owned by
    ''' the wizard with input disabled, so the user only watches it.
    ''' </summary>
    Private Sub OpenEBI()
        Dim MyEBI As New clsBudgetItem(Nothing)
        EBI = New dlgEditBudgetItem(MyEBI, "", BIs.FileFormat)
        EBI.Show(Me)                'Entered BI will be displayed
        EBI.DisableUserInterface()
        ' Placed directly under the wizard; frmAddBIWizard_Move keeps it there.
        EBI.DesktopLocation = New Point(Me.DesktopLocation.X, Me.DesktopLocation.Y + Me.Height)
        'EBI will be positioned just below the Wizard
    End Sub

    ''' <summary>
    ''' The child form's BudgetItems collection must be read before NewBI, since OpenEBI uses its
    ''' FileFormat.
    ''' </summary>
    Sub New(ByVal CurrentBudgetChild As frmBudgetChild)
        'Initialize this form
        'Arguments: CurrentBudgetChild contains information on the parent Budget Child form
        ' Initialize the form and all Child controls
        InitializeComponent()
        BF = CurrentBudgetChild
        BIs = BF.BudgetItems
        NewBI()
    End Sub

    ''' <summary>
    ''' Applies the Variable Amount check box to the item: enables or disables the week options and
    ''' the second amount box, clears the week code when off, resets Amount2 to 0, then mirrors the
    ''' week code onto the option buttons. It raises the guard itself and always lowers it on exit,
    ''' so a caller that had the guard raised finds it lowered afterwards.
    ''' </summary>
    Public Sub VariableAmountChanged()
        'Enable or disable user input of Variable Amount
        mbInitializing = True       'Don't trigger events
        If chkVariableAmount.Checked Then
            BI.VariableAmount = True
            gbWeekofMonth.Enabled = True
            txtAmount2.Enabled = True
            lblVariableAmount.Enabled = True
        Else
            BI.VariableAmount = False
            gbWeekofMonth.Enabled = False
            txtAmount2.Enabled = False
            lblVariableAmount.Enabled = False
            BI.WeekOfMonth = ""
        End If
        'Initialize Amount
        BI.Amount2 = 0
        ' Amount2 is reset to 0 in both branches, so turning the box on or off always discards an
        ' entered second amount.
        txtAmount2.Text = BI.Amount2
        EBI.Amount2 = BI.Amount2

        'Initialize the Radio Button
        Select Case BI.WeekOfMonth
            ' Mirrors the week code; for example, the "1" set by chkVariableAmount_CheckedChanged
            ' selects the 1st-week option.
            Case "1" : opt1stWeek.Checked = True
            Case "2" : opt2ndWeek.Checked = True
            Case "3" : opt3rdWeek.Checked = True
            Case "4" : opt4thWeek.Checked = True
            Case "L" : optLastWeek.Checked = True
            Case vbNullString
                opt1stWeek.Checked = False
                opt2ndWeek.Checked = False
                opt3rdWeek.Checked = False
                opt4thWeek.Checked = False
                optLastWeek.Checked = False
        End Select
        mbInitializing = False
    End Sub

    ''' <summary>
    ''' The preview is closed and disposed here along with the wizard.
    ''' </summary>
    Private Sub frmAddBIWizard_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        'When this form is closed, Close and Dispose of the entered budget item dialog, too
        If Not EBI Is Nothing Then
            EBI.Close()
            EBI.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Shared HelpRequested handler: builds the key "ABIW_" plus the sending control's name, for
    ''' example "ABIW_TC" for the tab control, and opens the help topic stored under that key. The
    ''' help file location always comes from the "ABIW_" entry. When the key is missing, the event
    ''' is left unhandled.
    ''' </summary>
    Private Sub ButtonHelp(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs)
        'Display help for all controls on this form
        'Obtain the Key to the Help File HDR entry for this control
        Dim hcMain As Control = Nothing
        Dim Key As String = ""
        Dim HDR As HelpCommon.clsHelpDataRecord = Nothing
        Dim HelpTopic As String = ""
        Dim HelpNavigator As HelpNavigator
        Dim HelpNamespace As String = ""

        If TypeOf (sender) Is Control Then
            If sender Is Me Then
                Key = "ABIW_"         'For clicking in the grey area next to an explanation
            Else
                hcMain = CType(sender, Control)                 'What control sent this signal?
                Key = "ABIW_" & hcMain.Name                  'This is the key in HDRs that this control sends to
            End If

            If HelpCommon.HDRs.Exists(Key) Then                            'Is there such a key?
                HDR = HelpCommon.HDRs.Item(Key)
                HelpTopic = HDR.HelpKeyword                      'Yup; Get the relative location in frmHelp
                HelpNavigator = HDR.HelpNavigator
                HelpNamespace = HelpCommon.HDRs.Item("ABIW_").HelpNamespace       'ABIW_ is always present so this is a convenient way to get to HelpNamespace
                Help.ShowHelp(Me, HelpNamespace, HelpNavigator, HelpTopic)      'Finally!  Open the help file
                ' Marks the request handled so the default help processing does not also run.
                hlpevent.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Attaches ButtonHelp to the form's direct children and to the children of any GroupBox among
    ''' them; controls nested deeper, such as those on tab pages or inside panels, are not walked by
    ''' this loop.
    ''' </summary>
    Private Sub dlgAddBIWizard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Add the help event handler to every control on the form
        For Each ctrl As Control In Me.Controls                           'Do this, because Control Array can't be behind a GroupBox just yet
            If TypeOf (ctrl) Is GroupBox Then
                Dim gb As GroupBox = CType(ctrl, GroupBox)
                For Each cr As Control In gb.Controls
                    AddHandler cr.HelpRequested, AddressOf ButtonHelp           'Control Array can be controlled through one event
                Next
            Else
                AddHandler ctrl.HelpRequested, AddressOf ButtonHelp
            End If             'every control will send Help key on this form
        Next
    End Sub

    ''' <summary>
    ''' Keeps the preview directly below the wizard; it relies on the preview created by the
    ''' constructor.
    ''' </summary>
    Private Sub frmAddBIWizard_Move(sender As Object, e As EventArgs) Handles MyBase.Move
        'Move the accompanying BIED
        EBI.DesktopLocation = New Point(Me.DesktopLocation.X, Me.DesktopLocation.Y + Me.Height)
    End Sub

    ''' <summary>
    ''' Aligns the wizard with its owner's left edge at the top of the screen, so the wizard must be
    ''' shown with an owner, then loads the category list.
    ''' </summary>
    Private Sub frmAddBIWizard_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Left = Owner.Left
        Me.Top = 0
        tpSelectCategory.Focus()
        GetCategories()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the button being checked and for the one being unchecked, so
    ''' only the checked one writes its week code.
    ''' </summary>
    Private Sub opt1stWeek_CheckedChanged(sender As Object, e As EventArgs) Handles opt1stWeek.CheckedChanged
        'Manage if Variable Amount is in effect.  Specifically, Which week of month is different?
        If mbInitializing Then Return
        If opt1stWeek.Checked Then     'First week of the Month
            BI.WeekOfMonth = "1"
            EBI.WeekOfMonth = BI.WeekOfMonth
        End If
    End Sub

    Private Sub opt2ndWeek_CheckedChanged(sender As Object, e As EventArgs) Handles opt2ndWeek.CheckedChanged
        'Manage if Variable Amount is in effect.  Specifically, Which week of month is different?
        If mbInitializing Then Return
        If opt2ndWeek.Checked Then     'Second week of the Month
            BI.WeekOfMonth = "2"
            EBI.WeekOfMonth = BI.WeekOfMonth
        End If
    End Sub

    Private Sub opt3rdWeek_CheckedChanged(sender As Object, e As EventArgs) Handles opt3rdWeek.CheckedChanged
        'Manage if Variable Amount is in effect.  Specifically, Which week of month is different?
        If mbInitializing Then Return
        If opt3rdWeek.Checked Then     'Third week of the Month
            BI.WeekOfMonth = "3"
            EBI.WeekOfMonth = BI.WeekOfMonth
        End If
    End Sub

    Private Sub opt4thWeek_CheckedChanged(sender As Object, e As EventArgs) Handles opt4thWeek.CheckedChanged
        'Manage if Variable Amount is in effect.  Specifically, Which week of month is different?
        If mbInitializing Then Return
        If opt4thWeek.Checked Then     'Fourth week of the Month
            BI.WeekOfMonth = "4"
            EBI.WeekOfMonth = BI.WeekOfMonth
        End If
    End Sub

    ''' <summary>
    ''' Adds a category as an ordinary item in category mode, with the trimmed name in Comments,
    ''' inserted at the row GetRow derives from the selected category. The local BI hides the field,
    ''' so the item being built is not affected.
    ''' </summary>
    Private Sub btnAddCategory_Click(sender As Object, e As EventArgs) Handles btnAddCategory.Click
        'Add another category
        If gSettings.Trace Then Trace.WriteLine("Adding Category " & txtCategory.Text)
        If Trim(txtCategory.Text) = vbNullString Then Return   'Without a category, nothing to do
        Dim BI As clsBudgetItem = BIs.Add(GetRow())            'Create and install a BI by its mode
        BI.Comments = Trim(txtCategory.Text)                    'Category name is to be copied into Comments field.
        BI.Mode = BIMODE.CATEGORY
        BF.UpdateDisplay()
        GetCategories()
    End Sub

    ''' <summary>
    ''' Enabled only after OK has inserted the previous item.
    ''' </summary>
    Private Sub cmdAddItem_Click(sender As Object, e As EventArgs) Handles cmdAddItem.Click
        'User has decided to add another budget item
        'Create another entry BI and display its associated EBI
        NewBI()
    End Sub

    ''' <summary>
    ''' Enter commits the second amount; while an error message is shown, this press only clears
    ''' the flag.
    ''' </summary>
    Private Sub txtAmount2_Keydown(sender As Object, e As KeyEventArgs) Handles txtAmount2.KeyDown
        'See if Return key is pressed
        If e.KeyCode.Equals(Keys.Enter) Then
            If mBErrorMessageDisplayed Then
                mBErrorMessageDisplayed = False
                Return
            End If
            CheckAmount2()                              'Yeah -- update the BI
            EBI.Amount2 = BI.Amount2
        End If
    End Sub

    ''' <summary>
    ''' Passes True so that a bad value puts focus back in the box; a LostFocus while the error
    ''' message is shown only clears the flag, which avoids a second message as focus moves.
    ''' </summary>
    Private Sub txtAmount2_LostFocus(sender As Object, e As EventArgs) Handles txtAmount2.LostFocus
        'Lost Focus; update BI
        If mBErrorMessageDisplayed Then
            mBErrorMessageDisplayed = False
            Return
        End If
        CheckAmount2(True)                          'Yeah -- update the BI
        EBI.Amount2 = BI.Amount2
    End Sub

    ''' <summary>
    ''' Same flow as txtAmount2_Keydown, for the regular amount.
    ''' </summary>
    Private Sub txtAmount_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAmount.KeyDown
        If e.KeyCode.Equals(Keys.Enter) Then
            If mBErrorMessageDisplayed Then
                mBErrorMessageDisplayed = False
                Return
            End If
            CheckAmount()                               'Yeah -- update the BI
            EBI.Amount = BI.Amount
        End If

    End Sub

    ''' <summary>
    ''' Same flow as txtAmount2_LostFocus, for the regular amount.
    ''' </summary>
    Private Sub txtAmount_LostFocus(sender As Object, e As EventArgs) Handles txtAmount.LostFocus
        'Lost Focus; update BI
        If mBErrorMessageDisplayed Then
            mBErrorMessageDisplayed = False
            Return
        End If
        CheckAmount(True)
        EBI.Amount = BI.Amount
    End Sub

    ''' <summary>
    ''' Type options use Click rather than CheckedChanged, so setting Checked in LoadData does not
    ''' run them. Picking a standard type clears the Other box.
    ''' </summary>
    Private Sub optAutomatic_Click(sender As Object, e As EventArgs) Handles optAutomatic.Click
        'User selects Transaction Type
        If mbInitializing Then Return
        If optAutomatic.Checked Then
            BI.TType = "A"
            EBI.Type = BI.TType
            txtOtherType.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the check box into the item and the preview.
    ''' </summary>
    Private Sub chkAvoidSaturday_CheckedChanged(sender As Object, e As EventArgs) Handles chkAvoidSaturday.CheckedChanged
        'Should a Saturday Transaction date be allowed to fall or move to Friday, instead?
        If mbInitializing Then Return
        If chkAvoidSaturday.Checked Then        'If a transaction occurs on a Saturday, move date to Friday
            BI.AvoidSaturday = True
        Else
            BI.AvoidSaturday = False
        End If
        EBI.AvoidSaturday = BI.AvoidSaturday
    End Sub

    Private Sub chkAvoidSunday_CheckedChanged(sender As Object, e As EventArgs) Handles chkAvoidSunday.CheckedChanged
        'Should a Sunday Transaction date be allowed to fall or move to Monday, instead?
        If mbInitializing Then Return
        If chkAvoidSunday.Checked Then        'If a transaction occurs on a Sunday, move date to Monday
            BI.AvoidSunday = True
        Else
            BI.AvoidSunday = False
        End If
        EBI.AvoidSunday = BI.AvoidSunday
    End Sub

    Private Sub optBudget_Click(sender As Object, e As EventArgs) Handles optBudget.Click
        'User selects Transaction Type
        If mbInitializing Then Return
        If optBudget.Checked Then
            BI.TType = "B"
            EBI.Type = BI.TType
            txtOtherType.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Serves both Cancel buttons: drops the working item without inserting it, closes the preview,
    ''' refreshes the parent and closes the wizard.
    ''' </summary>
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click, btnCancel.Click
        'Cancel SELECTED Budget Item
        'Close and Dispose the Entered Budget Item Dialog
        BI = Nothing
        EBI.Close()
        EBI.Dispose()
        BF.UpdateDisplay()
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Remembers the picked category by name for GetRow and btnDeleteCategory. A list emptied by
    ''' GetCategories keeps the name remembered last.
    ''' </summary>
    Private Sub lstCategories_SelectedValueChanged(sender As Object, e As EventArgs) Handles lstCategories.SelectedValueChanged
        If mbInitializing OrElse lstCategories.SelectedItem Is Nothing Then Return
        mszSelectedCategory = lstCategories.SelectedItem.ToString
    End Sub

    ''' <summary>
    ''' Runs the category text through a throwaway item's Comments setter, where categories keep
    ''' their name, and moves the caret left by however many characters the setter removed; with 10
    ''' characters, the caret at 10 and 2 removed, the caret ends at 8.
    ''' </summary>
    Private Sub txtCategory_TextChanged(sender As Object, e As EventArgs) Handles txtCategory.TextChanged
        'Category text changed; Set up the text and recalibrate the SelectionStart
        Dim SS As Integer = txtCategory.SelectionStart
        Dim Length As Integer = Len(txtCategory.Text)
        Dim fakeBI As New clsBudgetItem(Nothing)
        fakeBI.Comments = txtCategory.Text
        txtCategory.Text = fakeBI.Comments
        If Len(txtCategory.Text) < Length Then
            SS -= (Length - Len(fakeBI.Comments))
        End If
        If SS < 0 Then SS = 0
        txtCategory.SelectionStart = SS
    End Sub

    ''' <summary>
    ''' Leading spaces are stripped with LTrim before the item's setter sees the text. If the text
    ''' got shorter, the caret moves back by the characters removed, so a space typed at the start
    ''' leaves the caret at 0.
    ''' </summary>
    Private Sub txtComments_TextChanged(sender As Object, e As EventArgs) Handles txtComments.TextChanged
        If mbInitializing Then Return
        Dim SS As Integer = txtComments.SelectionStart
        Dim Length As Integer = Len(txtComments.Text)
        BI.Comments = LTrim(txtComments.Text)
        txtComments.Text = BI.Comments
        EBI.Comments = BI.Comments
        If Len(txtComments.Text) < Length Then
            SS -= (Length - Len(txtComments.Text))
        End If
        If SS < 0 Then SS = 0
        txtComments.SelectionStart = SS
    End Sub

    ''' <summary>
    ''' Only the newly checked option writes its frequency code.
    ''' </summary>
    Private Sub optDaily_CheckedChanged(sender As Object, e As EventArgs) Handles optDaily.CheckedChanged
        If mbInitializing Then Return
        If optDaily.Checked Then
            BI.Frequency = "D"
            EBI.Frequency = BI.Frequency
        End If
    End Sub

    ''' <summary>
    ''' Finds the selected category's row, keeping the last match if names repeat, removes that item
    ''' from the collection, and refreshes both the parent display and the list. It returns with
    ''' nothing removed when no entry matches.
    ''' </summary>
    Private Sub btnDeleteCategory_Click(sender As Object, e As EventArgs) Handles btnDeleteCategory.Click
        'Delete the selected category
        If gSettings.Trace Then Trace.WriteLine("Deleting Category " & mszSelectedCategory)
        Dim BINum As Integer = -1
        For i = 1 To Categories.Count                           'Step 1:  Find the Budget Row with the selected category
            If Categories(i).Category = mszSelectedCategory Then
                BINum = Categories(i).Row
            End If
        Next
        If BINum = -1 Then Return                               'Not found; we're done here
        ' BIList is indexed by the row stored in the category entry.
        BIs.Remove(BIs.BIList(BINum))                           'Remove the selected item
        BF.UpdateDisplay()                                      'Reset the ListBox
        GetCategories()                                         'Redraw the category box
    End Sub

    Private Sub optDeposit_Click(sender As Object, e As EventArgs) Handles optDeposit.Click
        'User selects Transaction Type
        If mbInitializing Then Return
        If optDeposit.Checked Then
            BI.TType = "D"
            EBI.Type = BI.TType
            txtOtherType.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The item's Description setter may alter the text; the box is rewritten with its result and
    ''' the caret moves left by the number of characters removed, so with 12 characters, the caret
    ''' at 12 and one dropped, it ends at 11.
    ''' </summary>
    Private Sub txtDescription_TextChanged(sender As Object, e As EventArgs) Handles txtDescription.TextChanged
        'Description text changed; Set up the text and recalibrate the SelectionStart
        If mbInitializing Then Return
        Dim SS As Integer = txtDescription.SelectionStart
        Dim Length As Integer = Len(txtDescription.Text)
        BI.Description = txtDescription.Text
        txtDescription.Text = BI.Description
        EBI.Description = BI.Description
        If Len(txtDescription.Text) < Length Then
            SS -= (Length - Len(BI.Description))
        End If
        If SS < 0 Then SS = 0
        txtDescription.SelectionStart = SS
    End Sub

    ''' <summary>
    ''' Opens the date picker seeded with the current end date and stores what PickedDate holds
    ''' when the dialog closes with OK; the first HideCheckBoxes flag differs from the one used for the
    ''' starting date. Any exception is reported in a message box.
    ''' </summary>
    Private Sub cmdEndingDate_Click(sender As Object, e As EventArgs) Handles cmdEndingDate.Click
        ' Set the Ending Date
        Dim PickDate As dlgPickDate
        Try
            PickDate = New dlgPickDate
            PickDate.HideCheckBoxes(False, True, True)
            PickDate.PickedDate = BI.EndDate
            If PickDate.ShowDialog() = DialogResult.OK Then BI.EndDate = PickDate.PickedDate
            cmdEndingDate.Text = BI.EndDate
            EBI.EndDate = BI.EndDate
            PickDate.Dispose()
        Catch
            DisplayMessage(Err, "Cannot Pick Date", MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Enabled only after OK, when the item is already in the collection.
    ''' </summary>
    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        'Exit the Wizard
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Changing Last Week of Month also relabels the Same Week and Day box, because with the week
    ''' fixed as the last, only the day remains to match.
    ''' </summary>
    Private Sub chkLastWeekOfMonth_CheckedChanged(sender As Object, e As EventArgs) Handles chkLastWeekOfMonth.CheckedChanged
        'Monthly Transaction is defined as Same Day of Week and Same week of month
        ' If this is also Last Week of the month, then check this option.
        If mbInitializing Then Return
        If chkLastWeekOfMonth.Checked Then
            BI.LastWeekOfMonth = True
            chkSameWeekandDay.Text = "Same Day"
        Else
            BI.LastWeekOfMonth = False
            chkSameWeekandDay.Text = "Same Week and Day"
        End If
        EBI.LastWeekOfMonth = BI.LastWeekOfMonth
    End Sub

    ''' <summary>
    ''' "L" is the last-week code that LoadData reads back.
    ''' </summary>
    Private Sub optLastWeek_CheckedChanged(sender As Object, e As EventArgs) Handles optLastWeek.CheckedChanged
        'Manage if Variable Amount is in effect.  Specifically, Which week of month is different?
        If mbInitializing Then Return
        If optLastWeek.Checked Then     'Week of the Month varies among months
            BI.WeekOfMonth = "L"
            EBI.WeekOfMonth = BI.WeekOfMonth
        End If
    End Sub

    Private Sub optManual_Click(sender As Object, e As EventArgs) Handles optManual.Click
        'User selects Transaction Type
        If mbInitializing Then Return
        If optManual.Checked Then
            BI.TType = "M"
            EBI.Type = BI.TType
            txtOtherType.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Checking Monthly offers Same Week and Day; leaving Monthly unchecks it, and that box's own
    ''' handler then clears Last Week of Month and the item's flags.
    ''' </summary>
    Private Sub optMonthly_CheckedChanged(sender As Object, e As EventArgs) Handles optMonthly.CheckedChanged
        If mbInitializing Then Return
        BI.Frequency = "M"
        If optMonthly.Checked Then                  'If Monthly, may have Same Week and Week of Month, too
            chkSameWeekandDay.Enabled = True
            EBI.Frequency = BI.Frequency
        Else
            chkSameWeekandDay.Enabled = False
            chkSameWeekandDay.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' SelectedItem holds one of the strings 1 to 52 and is converted on assignment and comparison.
    ''' With Weekly and 3 selected, the caption becomes "Weeks"; with 1, it is "Weekly".
    ''' </summary>
    Private Sub cboMultiplier_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMultiplier.SelectedIndexChanged
        'Every x days, weeks, months, years, etc.
        If mbInitializing Then Return
        BI.FreqMultiplier = cboMultiplier.SelectedItem
        If cboMultiplier.SelectedItem <> vbNullString Then 'Force a change -- the combobox changed (text is same) but choice is different
            Select Case BI.Frequency
                ' Reached when optOnce_CheckedChanged forces the selection to "1".
                Case "O"                                    'Once frequency
                    ' Also Has Its Own Routine; Make No Change
                Case "D"                                    'Daily frequency
                    If cboMultiplier.SelectedItem > 1 Then
                        optDaily.Text = "Days"
                    Else
                        optDaily.Text = "Daily"
                    End If
                Case "W"                                    'Weekly Frequency
                    If cboMultiplier.SelectedItem > 1 Then
                        optWeekly.Text = "Weeks"
                    Else
                        optWeekly.Text = "Weekly"
                    End If
                Case "M"                                    'Monthly Frequency
                    If cboMultiplier.SelectedItem > 1 Then
                        optMonthly.Text = "Months"
                    Else
                        optMonthly.Text = "Monthly"
                    End If
                Case "Y"                                    'Yearly Frequency
                    If cboMultiplier.SelectedItem > 1 Then
                        optYearly.Text = "Years"
                    Else
                        optYearly.Text = "Yearly"
                    End If
            End Select
            'Enable Variable Amount Only on Weekly Frequency with a multiplier of 1
            If BI.FreqMultiplier = 1 And BI.Frequency = "W" Then
                ' Variable Amount is allowed only on a weekly item with a multiplier of 1; any other
                ' value disables and unchecks the box, whose handler then clears the week code and
                ' Amount2.
                chkVariableAmount.Enabled = True
            Else
                chkVariableAmount.Enabled = False
                chkVariableAmount.Checked = False
            End If
            EBI.FreqMultiplier = BI.FreqMultiplier
        End If
    End Sub

    ''' <summary>
    ''' Moves one tab forward through the nine tabs and stays on the last one.
    ''' </summary>
    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        'Continue in creating the BI
        If TC.SelectedIndex < TC.TabPages.Count - 1 Then
            TC.SelectedIndex += 1
        End If
    End Sub

    ''' <summary>
    ''' Finishes the item: trims its text, closes the preview, inserts a new item at the row GetRow
    ''' derives from the selected category, copies the working item into it and refreshes the
    ''' parent. Afterwards BI is Nothing, so the editing and navigation buttons are disabled and
    ''' only Add Item or Exit remain.
    ''' </summary>
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        'DONE; Save the Budget Item
        BI.Comments = Trim(BI.Comments)
        BI.Description = Trim(BI.Description)
        EBI.Close()
        EBI.Dispose()
        ' The selected category decides where the finished item lands.
        Dim NewRow As Integer = GetRow()
        Dim tempBI As clsBudgetItem = BIs.Add(NewRow)            'BI is installed in the proper place in BudgetItems
        ' The collection gets its own item filled by CopyTo, so clearing BI on the next line
        ' leaves the inserted item in place.
        BI.CopyTo(tempBI)
        BI = Nothing
        ' The categories below the new item have moved down a row.
        GetCategories()
        cmdAddItem.Enabled = True               'Allow user to create another item; Don't have to exit here
        cmdExit.Enabled = True
        OK_Button.Enabled = False               'Disable the OK button; can't create another item until current one is installed
        Cancel_Button.Enabled = False           'Can't cancel BI if the BI is import
        cmdPrevious.Enabled = False
        cmdNext.Enabled = False
    End Sub

    ''' <summary>
    ''' The offset list accepts typed text, but only picking an entry raises this event.
    ''' </summary>
    Private Sub cboOffset_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboOffset.SelectedIndexChanged
        If mbInitializing Then Return         'Don't flag a change if initialzing
        BI.Offset = cboOffset.SelectedItem
        EBI.Offset = BI.Offset
    End Sub

    ''' <summary>
    ''' Choosing Once forces the multiplier to "1", which runs cboMultiplier_SelectedIndexChanged
    ''' with frequency "O"; it then locks the list and clears the end date. Any other choice unlocks
    ''' the multiplier.
    ''' </summary>
    Private Sub optOnce_CheckedChanged(sender As Object, e As EventArgs) Handles optOnce.CheckedChanged
        'Specify frequency:  Once, Daily, Weekly, Monthly, Yearly
        If mbInitializing Then Return
        If optOnce.Checked Then     'If Once, then Multiplier = 1, and Ending Date is not needed
            BI.Frequency = "O"
            cboMultiplier.SelectedItem = "1"
            cboMultiplier.Enabled = False
            BI.EndDate = ""
            cmdEndingDate.Text = BI.EndDate
            EBI.Frequency = BI.Frequency
        Else
            cboMultiplier.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps only the first character, in upper case; the reassignment raises TextChanged again,
    ''' and the nested call handles the same letter. A reserved code is refused and cleared, a
    ''' non-letter is refused but left in the box, and any other letter becomes the item's type. For
    ''' example, "c" becomes "C" and is accepted, while "7" is refused.
    ''' </summary>
    Private Sub txtOtherType_TextChanged(sender As Object, e As EventArgs) Handles txtOtherType.TextChanged
        'Add text to the Other Type Textbox
        If mbInitializing Then Return
        txtOtherType.Text = UCase(Strings.Left(txtOtherType.Text, 1))  'Only 1 Character long
        If Len(txtOtherType.Text) > 0 Then                      'A character has been offered; decide what to do with it
            If InStr("ABDMPXVWO", txtOtherType.Text) Then     'A,B,D,M,O,P,V,W,X are reserved already
                DisplayMessage(Nothing, "You have entered the code for a standard transaction type: " & txtOtherType.Text & vbCrLf &
                    "Enter a different code or select the standard transaction type", MsgBoxStyle.Critical)
                ' Raised so that clearing the box does not re-enter this handler; it is lowered
                ' again at the end.
                mbInitializing = True           'Avoid a StackOverflow exception
                txtOtherType.Text = ""
            ElseIf InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ", txtOtherType.Text) = 0 Then
                DisplayMessage(Nothing, "You have entered an improper code for transaction type: " & txtOtherType.Text & vbCrLf &
                    "Enter a different code or select a standard transaction type", MsgBoxStyle.Critical)
            Else
                BI.TType = txtOtherType.Text
                EBI.Type = BI.TType
            End If
        End If
        mbInitializing = False
    End Sub

    ''' <summary>
    ''' Other sets the placeholder type "O" until a letter is typed; "O" is in the reserved list, so
    ''' the user cannot enter it as the custom code.
    ''' </summary>
    Private Sub optOther_Change(sender As Object, e As EventArgs) Handles optOther.Click
        'Add Other Transaction Type
        If mbInitializing Then Return
        If optOther.Checked Then
            txtOtherType.Enabled = True     'Allow input
            BI.TType = "O"
            EBI.Type = BI.TType
            txtOtherType.Focus()
        Else
            txtOtherType.Enabled = False    'Disallow input
            txtOtherType.Text = ""
        End If
    End Sub

    Private Sub optPOS_Click(sender As Object, e As EventArgs) Handles optPOS.Click
        'User selects Transaction Type
        If mbInitializing Then Return
        If optPOS.Checked Then
            BI.TType = "P"
            EBI.Type = BI.TType
            txtOtherType.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Stops at the first tab.
    ''' </summary>
    Private Sub cmdPrevious_Click(sender As Object, e As EventArgs) Handles cmdPrevious.Click
        'Go to previous tab on the Tab Control
        If TC.SelectedIndex > 0 Then
            TC.SelectedIndex -= 1
        End If
    End Sub

    ''' <summary>
    ''' Checking the box resets Last Week of Month and enables it; unchecking clears and disables
    ''' it. If Last Week of Month was checked, clearing it runs that box's handler, which sends the
    ''' flag to the preview and restores this box's caption.
    ''' </summary>
    Private Sub chkSameWeekandDay_CheckedChanged(sender As Object, e As EventArgs) Handles chkSameWeekandDay.CheckedChanged
        'Monthly Transaction on Same Week and/or Day of the month
        If mbInitializing Then Return
        If chkSameWeekandDay.Checked Then         'One of the two is possible
            BI.SameWeekAndDay = True
            BI.LastWeekOfMonth = False            'Initalze Last Week of month
            chkLastWeekOfMonth.Enabled = True
            chkLastWeekOfMonth.Checked = False
        Else
            BI.SameWeekAndDay = False               'Neither one is possible
            BI.LastWeekOfMonth = False
            chkLastWeekOfMonth.Checked = False
            chkLastWeekOfMonth.Enabled = False
        End If
        EBI.SameWeekAndDay = BI.SameWeekAndDay
    End Sub

    ''' <summary>
    ''' Same flow as cmdEndingDate_Click, seeded with the current starting date.
    ''' </summary>
    Private Sub cmdStartingDate_Click(sender As Object, e As EventArgs) Handles cmdStartingDate.Click
        'Select the Starting Date
        Dim PickDate As dlgPickDate
        Try
            PickDate = New dlgPickDate
            PickDate.HideCheckBoxes(True, True, True)
            PickDate.PickedDate = BI.StartDate
            If PickDate.ShowDialog() = DialogResult.OK Then BI.StartDate = PickDate.PickedDate
            cmdStartingDate.Text = BI.StartDate
            EBI.StartDate = BI.StartDate
            PickDate.Dispose()
        Catch
            DisplayMessage(Err, "Cannot Pick Date", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub optTransfer_Click(sender As Object, e As EventArgs) Handles optTransfer.Click
        'User selects Transaction Type
        If mbInitializing Then Return
        If optTransfer.Checked Then
            BI.TType = "X"
            EBI.Type = BI.TType
            txtOtherType.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The week code is set before VariableAmountChanged runs, so turning the box on selects the
    ''' 1st-week option by default and turning it off clears all week options.
    ''' </summary>
    Private Sub chkVariableAmount_CheckedChanged(sender As Object, e As EventArgs) Handles chkVariableAmount.CheckedChanged
        'Weekly Amount Can Be different one week out of the month
        If mbInitializing Then Return
        If chkVariableAmount.Checked = False Then
            BI.WeekOfMonth = ""
        Else
            BI.WeekOfMonth = "1"      'Initialize this by default
        End If
        VariableAmountChanged()
        EBI.VariableAmount = BI.VariableAmount
        If chkVariableAmount.Checked Then
            ' Moves focus to the week choice that was just enabled.
            opt1stWeek.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Variable Amount is offered only for weekly items with a multiplier of 1; leaving Weekly
    ''' disables and unchecks it.
    ''' </summary>
    Private Sub optWeekly_CheckedChanged(sender As Object, e As EventArgs) Handles optWeekly.CheckedChanged
        If mbInitializing Then Return
        If optWeekly.Checked Then
            BI.Frequency = "W"
            EBI.Frequency = BI.Frequency
            If BI.FreqMultiplier = 1 Then
                chkVariableAmount.Enabled = True
            Else
                chkVariableAmount.Enabled = False
                chkVariableAmount.Checked = False
            End If
        Else
            chkVariableAmount.Enabled = False
            chkVariableAmount.Checked = False
        End If
    End Sub

    Private Sub optWithdraw_Click(sender As Object, e As EventArgs) Handles optWithdraw.Click
        'User selects Transaction Type
        If mbInitializing Then Return
        If optWithdraw.Checked Then
            BI.TType = "W"
            EBI.Type = BI.TType
            txtOtherType.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Only the newly checked option writes its frequency code.
    ''' </summary>
    Private Sub optYearly_CheckedChanged(sender As Object, e As EventArgs) Handles optYearly.CheckedChanged
        If mbInitializing Then Return
        If optYearly.Checked Then
            BI.Frequency = "Y"
            EBI.Frequency = BI.Frequency
        End If
    End Sub


End Class
