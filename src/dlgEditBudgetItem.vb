Option Explicit On
Option Infer Off

''' <summary>
''' Edits a working copy of a budget item and only writes it back to the caller's item when the user
''' accepts. The constructor copies the item in and fills the controls through LoadData. After that,
''' each control handler pushes its change into the copy at once, and OK_Button_Click copies the
''' whole item back along with its dirty flag. The shared flag mbInitializing silences those
''' handlers whenever code, rather than the user, changes a control.
''' </summary>
Public Class dlgEditBudgetItem

    ''' <summary>
    ''' Working copy that every handler writes to. The constructor fills it from the caller's item,
    ''' so edits never reach OriginalBI until OK is pressed.
    ''' </summary>
    Private BI As New clsBIClass.clsBudgetItem(Nothing)
    ''' <summary>
    ''' Reference to the caller's item. It is written only in OK_Button_Click, so cancelling leaves
    ''' it as it was passed in.
    ''' </summary>
    Private OriginalBI As clsBIClass.clsBudgetItem

    ''' <summary>
    ''' While True, every change handler exits at once, so values that code puts into controls are
    ''' not written back into BI or used to re-enable other controls. It is True from the
    ''' constructor until the end of LoadData, and several handlers set it briefly around their own
    ''' control updates.
    ''' </summary>
    Private mbInitializing As Boolean

    ''' <summary>
    ''' Set while the message for a failed amount check is shown. An Enter key or LostFocus on either
    ''' amount box that the message box itself causes then only clears it and skips the check, so
    ''' one bad value is reported once and the next value typed is checked.
    ''' </summary>
    Private mBErrorMessageDisplayed As Boolean

    ''' <summary>
    ''' Column name passed to the constructor. frmEditBudgetItem_Shown uses it to pick which control
    ''' gets focus first, and any name not listed there leaves the default focus.
    ''' </summary>
    Private mszFocusItem As String
    ''' <summary>
    ''' Set only by DisableUserInterface. The frequency and other-type handlers check it so they do
    ''' not enable controls again on a form that has been locked.
    ''' </summary>
    Private mbUIDisabled As Boolean

    ''' <summary>
    ''' Fills the text box only. txtAmount has no TextChanged handler, so BI.Amount changes only
    ''' when CheckAmount runs on Enter or on leaving the box.
    ''' </summary>
    Public WriteOnly Property Amount() As String
        Set(ByVal value As String)
            txtAmount.Text = value
        End Set
    End Property

    Public WriteOnly Property Amount2() As String

        Set(ByVal value As String)
            txtAmount2.Text = value
        End Set

    End Property


    ''' <summary>
    ''' Once initialization is over, setting the box raises CheckedChanged, and its handler copies
    ''' the value into BI. The same holds for the other check box properties here.
    ''' </summary>
    Public WriteOnly Property AvoidSaturday() As Boolean
        Set(ByVal value As Boolean)
            chkAvoidSaturday.Checked = value
        End Set
    End Property

    Public WriteOnly Property AvoidSunday() As Boolean
        Set(ByVal value As Boolean)
            chkAvoidSunday.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' A mode other than NORMAL or DISABLED leaves both buttons as they were. Setting Checked from
    ''' code does not raise Click, so the optNormal and optDisabled Click handlers do not run and
    ''' BI.Mode is not changed here.
    ''' </summary>
    Public WriteOnly Property Mode() As Common.BIMODE
        Set(ByVal value As Common.BIMODE)
            Select Case value
                Case Common.BIMODE.NORMAL
                    optNormal.Checked = True
                Case Common.BIMODE.DISABLED
                    optDisabled.Checked = True
            End Select
        End Set
    End Property

    Public WriteOnly Property Comments() As String
        Set(ByVal value As String)
            txtComments.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Setting the text raises TextChanged, so after initialization the description also goes into
    ''' BI and is written back to the box as BI keeps it.
    ''' </summary>
    Public WriteOnly Property Description() As String
        Set(ByVal value As String)
            txtDescription.Text = value
        End Set

    End Property

    Public WriteOnly Property EndDate() As String
        Set(ByVal value As String)
            cmdEndDate.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Selection matches the item string exactly, so "3" selects an entry while "03" or a number
    ''' outside 1 to 24 selects nothing. A real change then runs the selection handler, which
    ''' updates BI and the labels.
    ''' </summary>
    Public WriteOnly Property FreqMultiplier() As String
        Set(ByVal value As String)
            cboMultiplier.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' Same mapping as HowOften. Once, Daily, Weekly and Monthly have CheckedChanged handlers that
    ''' update BI, but Yearly only reacts to Click, so "Y" checks the button here without writing
    ''' BI.Frequency. Any other letter changes nothing.
    ''' </summary>
    Public WriteOnly Property Frequency() As String
        Set(ByVal value As String)
            ' Set Radio buttons
            Select Case value
                Case "O"
                    optOnce.Checked = True
                    cboMultiplier.Enabled = False
                Case "D"
                    optDaily.Checked = True
                Case "W"
                    optWeekly.Checked = True
                Case "M"
                    optMonthly.Checked = True
                Case "Y"
                    optYearly.Checked = True
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Identical to Frequency. "O" also disables the multiplier list, because a one-time item has
    ''' no interval to multiply.
    ''' </summary>
    Public WriteOnly Property HowOften() As String
        Set(ByVal value As String)
            ' Set Radio buttons
            Select Case value
                Case "O"
                    optOnce.Checked = True
                    cboMultiplier.Enabled = False
                Case "D"
                    optDaily.Checked = True
                Case "W"
                    optWeekly.Checked = True
                Case "M"
                    optMonthly.Checked = True
                Case "Y"
                    optYearly.Checked = True
            End Select
        End Set
    End Property

    Public WriteOnly Property LastWeekOfMonth() As Boolean
        Set(ByVal value As Boolean)
            chkLastWeekOfMonth.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Items are stored as strings from "31" down to "-31", so the value must be written the same
    ''' way, for example "-5", to be selected.
    ''' </summary>
    Public WriteOnly Property Offset() As String
        Set(ByVal value As String)
            cboOffset.SelectedItem = value
        End Set
    End Property

    Public WriteOnly Property SameWeekAndDay() As Boolean
        Set(ByVal value As Boolean)
            chkSameWeekandDay.Checked = value
        End Set
    End Property

    Public WriteOnly Property StartDate() As String
        Set(ByVal value As String)
            cmdStartDate.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Standard letters check their button and clear the other-type box. "O" checks Other but keeps
    ''' whatever code the box holds. Any other value is put into the box, whose TextChanged handler
    ''' then checks the code and stores it in BI.TType. Setting Checked from code does not raise the
    ''' Click handlers that write BI.TType for the standard letters.
    ''' </summary>
    Public WriteOnly Property [Type]() As String
        Set(ByVal value As String)
            Select Case value
                Case "A"
                    optAutomatic.Checked = True
                    txtOtherType.Text = ""
                Case "B"
                    optBudget.Checked = True
                    txtOtherType.Text = ""
                Case "D"
                    optDeposit.Checked = True
                    txtOtherType.Text = ""
                Case "M"
                    optManual.Checked = True
                    txtOtherType.Text = ""
                Case "P"
                    optPOS.Checked = True
                    txtOtherType.Text = ""
                Case "W"
                    optWithdraw.Checked = True
                    txtOtherType.Text = ""
                Case "X"
                    optTransfer.Checked = True
                    txtOtherType.Text = ""

                Case "O"
                    optOther.Checked = True
                Case Else
                    optOther.Checked = True
                    txtOtherType.Text = value
            End Select
        End Set
    End Property

    Public WriteOnly Property VariableAmount() As Boolean
        Set(ByVal value As Boolean)
            chkVariableAmount.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' "" unchecks every week button, which no single assignment of Checked can do, because
    ''' checking one radio button in a group only clears its siblings. Other values leave the
    ''' buttons unchanged.
    ''' </summary>
    Public WriteOnly Property WeekOfMonth() As String
        Set(ByVal value As String)
            ' set RadioButtons
            Select Case value
                Case "1"
                    opt1stWeek.Checked = True
                Case "2"
                    opt2ndWeek.Checked = True
                Case "3"
                    opt3rdWeek.Checked = True
                Case "4"
                    opt4thWeek.Checked = True
                Case "L"
                    optLastWeek.Checked = True
                Case ""
                    opt1stWeek.Checked = False
                    opt2ndWeek.Checked = False
                    opt3rdWeek.Checked = False
                    opt4thWeek.Checked = False
                    optLastWeek.Checked = False
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Returns the whole text of the focused text box, not just its selection. Any other kind of
    ''' control, or no focus at all, gives an empty string.
    ''' </summary>
    Public Function CopyText() As String
        If Me.ActiveControl IsNot Nothing Then
            ' Copy the text from the control if there is one (Alt-C);
            If TypeOf Me.ActiveControl Is TextBox Then
                Dim oTextBox As TextBox = CType(Me.ActiveControl, TextBox)
                Return oTextBox.Text
            End If
            Return ""
        Else
            ' Nothing to copy
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Like CopyText, but also empties the box. Clearing raises the box's own TextChanged handler
    ''' where there is one, so for the description or comments the empty text also reaches BI.
    ''' </summary>
    Public Function CutText() As String
        If Me.ActiveControl IsNot Nothing Then
            ' Cut the text from the control if there is one (Alt-X);
            If TypeOf Me.ActiveControl Is TextBox Then
                Dim oTextBox As TextBox = CType(Me.ActiveControl, TextBox)
                Dim szCliptext As String = oTextBox.Text
                oTextBox.Text = ""
                Return szCliptext
            End If
            Return ""
        Else
            ' Nothing to cut
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Disables every input, both dialog buttons and the control box, so the user cannot change or
    ''' close the form. mbUIDisabled keeps later handlers from enabling single controls again.
    ''' </summary>
    Public Sub DisableUserInterface()

        cmdEndDate.Enabled = False
        cmdStartDate.Enabled = False
        gbType.Enabled = False
        gbHowOften.Enabled = False
        cboOffset.Enabled = False
        cboMultiplier.Enabled = False
        txtDescription.Enabled = False
        txtAmount.Enabled = False
        txtAmount2.Enabled = False
        txtComments.Enabled = False
        chkAvoidSaturday.Enabled = False
        chkAvoidSunday.Enabled = False
        chkSameWeekandDay.Enabled = False
        chkLastWeekOfMonth.Enabled = False
        chkVariableAmount.Enabled = False
        gbWeekofMonth.Enabled = False
        gbComments.Enabled = False
        OK_Button.Enabled = False
        Cancel_Button.Enabled = False
        ControlBox = False
        lblVariableAmount.Enabled = False
        Label1.Enabled = False
        Label2.Enabled = False
        Label3.Enabled = False
        Label4.Enabled = False
        Label5.Enabled = False
        Label6.Enabled = False
        Label7.Enabled = False


        ' Read by optMonthly_CheckedChanged, optWeekly_CheckedChanged and
        ' txtOtherType_TextChanged.
        mbUIDisabled = True
    End Sub

    ''' <summary>
    ''' Replaces the entire text of the focused text box rather than inserting at the caret. The new
    ''' text goes through the box's change handler just like typed text.
    ''' </summary>
    Public Sub PasteText(ByVal value As String)
        If Me.ActiveControl IsNot Nothing Then
            ' Past the text into the control if there is one (Alt-P);
            If TypeOf Me.ActiveControl Is TextBox Then
                Dim oTextBox As TextBox = CType(Me.ActiveControl, TextBox)
                oTextBox.Text = value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Week buttons 1 to 4 use Click, which fires only on user action, while the Last button uses
    ''' CheckedChanged. VariableAmountChanged sets mbInitializing while it checks buttons, so
    ''' neither kind writes back during its updates.
    ''' </summary>
    Private Sub opt1stWeek_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt1stWeek.Click
        If mbInitializing Then Exit Sub
        BI.WeekOfMonth = "1"
    End Sub

    Private Sub opt2ndWeek_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt2ndWeek.Click
        If mbInitializing Then Exit Sub
        BI.WeekOfMonth = "2"
    End Sub

    Private Sub opt3rdWeek_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt3rdWeek.Click
        If mbInitializing Then Exit Sub
        BI.WeekOfMonth = "3"
    End Sub

    Private Sub opt4thWeek_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt4thWeek.Click
        If mbInitializing Then Exit Sub
        BI.WeekOfMonth = "4"
    End Sub

    ''' <summary>
    ''' Enter validates the value at once. If a message is being shown for this box, the key only
    ''' clears the flag.
    ''' </summary>
    Private Sub txtAmount2_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAmount2.KeyDown
        If e.KeyCode.Equals(Keys.Enter) Then
            If mBErrorMessageDisplayed Then
                mBErrorMessageDisplayed = False
            Else
                CheckAmount2()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes True so that a failed check puts focus back in the box, and the user cannot leave it
    ''' holding a rejected amount.
    ''' </summary>
    Private Sub txtAmount2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount2.LostFocus
        If mBErrorMessageDisplayed Then
            mBErrorMessageDisplayed = False
        Else
            CheckAmount2(True)
        End If
    End Sub

    Private Sub txtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAmount.KeyDown
        If e.KeyCode.Equals(Keys.Enter) Then
            If mBErrorMessageDisplayed Then
                mBErrorMessageDisplayed = False
            Else
                CheckAmount()
            End If
        End If
    End Sub

    Private Sub txtAmount_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.LostFocus
        If mBErrorMessageDisplayed Then
            mBErrorMessageDisplayed = False
        Else
            CheckAmount(True)
        End If
    End Sub

    Private Sub optAutomatic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAutomatic.Click
        If mbInitializing Then Exit Sub
        BI.TType = "A"
    End Sub

    Private Sub chkAvoidSaturday_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAvoidSaturday.CheckedChanged

        If mbInitializing Then Exit Sub

        ' The check state is copied straight into BI. The Sunday box follows the same pattern.
        If chkAvoidSaturday.Checked Then
            BI.AvoidSaturday = True
        Else
            BI.AvoidSaturday = False
        End If
    End Sub

    Private Sub chkAvoidSunday_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAvoidSunday.CheckedChanged

        If mbInitializing Then Exit Sub

        If chkAvoidSunday.Checked Then
            BI.AvoidSunday = True
        Else
            BI.AvoidSunday = False
        End If
    End Sub

    Private Sub optBudget_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBudget.Click
        If mbInitializing Then Exit Sub
        BI.TType = "B"
    End Sub

    ''' <summary>
    ''' Shared F1 handler for every control. The help key is "EBI_" followed by the control name, or
    ''' just "EBI_" for the form itself. Keys without a record are left unhandled, so normal help
    ''' processing continues. The help file always comes from the "EBI_" record, so that record must
    ''' exist whenever any control record does.
    ''' </summary>
    Private Sub ButtonHelp(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs)
        Dim oControl As Control = Nothing
        Dim oHR As HelpCommon.clsHelpDataRecord = Nothing

        Dim eHelpNavigator As System.Windows.Forms.HelpNavigator

        Dim szHelpItemName As String = ""
        Dim szHelpKeyword As String = ""
        Dim szHelpNamespace As String = ""

        If TypeOf sender Is Control Then

            If sender Is Me Then
                szHelpItemName = "EBI_"
            Else
                oControl = CType(sender, Control)
                szHelpItemName = "EBI_" & oControl.Name
            End If

            If HelpCommon.HDRs.Exists(szHelpItemName) Then

                oHR = HelpCommon.HDRs(szHelpItemName)
                szHelpKeyword = oHR.HelpKeyword
                eHelpNavigator = oHR.HelpNavigator

                szHelpNamespace = HelpCommon.HDRs("EBI_").HelpNamespace

                Help.ShowHelp(Me, szHelpNamespace, eHelpNavigator, szHelpKeyword)
                ' Marking the event handled stops further default help handling for this request.
                hlpevent.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only sets the result and hides the form. BI is discarded and OriginalBI is never touched, so
    ''' the caller's item stays as it was.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Assigning the text to BI.Amount lets the item convert it, and an exception means the text
    ''' was rejected. On success the box is refilled from BI.Amount, so it shows the value as the
    ''' item holds it, and focus moves to the OK button. On failure, bGrabFocus decides whether the
    ''' caret is sent back to the box.
    ''' </summary>
    Private Sub CheckAmount(Optional ByVal bGrabFocus As Boolean = False)
        If mbInitializing Then Exit Sub


        Try
            BI.Amount = txtAmount.Text

        Catch
            mBErrorMessageDisplayed = True
            Common.DisplayMessage(Err, "Error calculating Amount", vbExclamation)
            mBErrorMessageDisplayed = False
            If bGrabFocus Then
                txtAmount.Focus()
            End If
            Exit Sub

        End Try

        ' Guarded so that rewriting the box cannot start another check.
        mbInitializing = True
        txtAmount.Text = BI.Amount
        mbInitializing = False

        ' Set focus to some other txtbox
        OK_Button.Focus()

    End Sub

    ''' <summary>
    ''' Same steps as CheckAmount, but for the alternate weekly amount in BI.Amount2.
    ''' </summary>
    Private Sub CheckAmount2(Optional ByVal bGrabFocus As Boolean = False)
        If mbInitializing Then Exit Sub


        Try
            BI.Amount2 = txtAmount2.Text

        Catch
            mBErrorMessageDisplayed = True
            Common.DisplayMessage(Err, "Error calculating Amount2", vbExclamation)
            mBErrorMessageDisplayed = False
            If bGrabFocus Then
                txtAmount2.Focus()
            End If
            Exit Sub

        End Try

        mbInitializing = True
        txtAmount2.Text = BI.Amount2
        mbInitializing = False

        ' Set focus to some other txtbox
        OK_Button.Focus()

    End Sub

    ''' <summary>
    ''' Enter in the comments box moves focus to OK instead of adding a line. The description box
    ''' does the same.
    ''' </summary>
    Private Sub txtComments_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtComments.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            OK_Button.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Writes every edit into BI and shows back whatever BI keeps, so any change the item makes to
    ''' the text appears while typing. Example: 51 characters with the caret at 51, and BI keeps
    ''' only 50. Then iLen is 51, the stored text is 50 long, and the caret goes back to 51 - 1 =
    ''' 50.
    ''' </summary>
    Private Sub txtComments_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtComments.TextChanged
        If mbInitializing Then Exit Sub

        ' Save position and length of the current string
        Dim iPos As Integer = txtComments.SelectionStart

        ' Setting Text moves the caret to the start, so the position and the length from before
        ' the write-back are kept to restore it afterwards.
        Dim iLen As Integer = Len(txtComments.Text)
        BI.Comments = txtComments.Text
        ' Read the adjusted value
        txtComments.Text = BI.Comments

        ' If the keypress was deleted/backspaced and immediately removed from the field
        ' adjust the position accordingly
        If Len(txtComments.Text) < iLen Then iPos -= (iLen - Len(BI.Comments))
        ' Keeps the caret from going negative when more characters are removed than lie before it.
        If iPos < 0 Then iPos = 0

        ' Restore the cursor position
        txtComments.SelectionStart = iPos

    End Sub

    ''' <summary>
    ''' Runs both when the button is checked and when it is unchecked, and writes "D" either way.
    ''' The newly chosen frequency button's own handler also runs and writes its letter.
    ''' </summary>
    Private Sub optDaily_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDaily.CheckedChanged
        If mbInitializing Then Exit Sub
        BI.Frequency = "D"
    End Sub

    Private Sub optDeposit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDeposit.Click
        If mbInitializing Then Exit Sub
        BI.TType = "D"
    End Sub

    Private Sub txtDescription_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescription.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            OK_Button.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same write-back and caret handling as txtComments_TextChanged, for BI.Description.
    ''' </summary>
    Private Sub txtDescription_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged
        If mbInitializing Then Exit Sub

        ' Save position and length of the current string
        Dim iPos As Integer = txtDescription.SelectionStart

        Dim iLen As Integer = Len(txtDescription.Text)

        BI.Description = txtDescription.Text
        ' Read the adjusted value
        txtDescription.Text = BI.Description

        ' If the keypress was deleted/backspaced and immediately removed from the field
        ' adjust the position accordingly
        If Len(txtDescription.Text) < iLen Then iPos -= (iLen - Len(BI.Description))
        If iPos < 0 Then iPos = 0

        ' Restore the cursor position
        txtDescription.SelectionStart = iPos


    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one has no mbInitializing guard. Click is not raised when
    ''' code sets Checked, so LoadData and the Mode property do not reach it.
    ''' </summary>
    Private Sub optDisabled_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDisabled.Click
        BI.Mode = Common.BIMODE.DISABLED
    End Sub

    ''' <summary>
    ''' Runs after the constructor has loaded the data. Key handling is attached to the five text
    ''' boxes here. F1 help goes to each top-level control and to the direct children of each group
    ''' box. The group boxes themselves, and the buttons inside TableLayoutPanel1, get no help
    ''' handler of their own.
    ''' </summary>
    Private Sub frmEditBudgetItem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler txtAmount.KeyPress, AddressOf txt_KeyPress
        AddHandler txtAmount2.KeyPress, AddressOf txt_KeyPress
        AddHandler txtComments.KeyPress, AddressOf txt_KeyPress
        AddHandler txtDescription.KeyPress, AddressOf txt_KeyPress
        AddHandler txtOtherType.KeyPress, AddressOf txt_KeyPress

        ' Set Help Events up for the HelpProvider
        Dim oControl As Control = Nothing
        Dim oGBControl As GroupBox

        For Each oControl In Me.Controls
            If TypeOf oControl Is GroupBox Then
                oGBControl = CType(oControl, GroupBox)
                For Each Ctl As Control In oGBControl.Controls
                    AddHandler Ctl.HelpRequested, AddressOf ButtonHelp
                Next Ctl
            Else
                AddHandler oControl.HelpRequested, AddressOf ButtonHelp
            End If
        Next oControl

    End Sub

    ''' <summary>
    ''' Focus is set on Shown because a control can only take focus once the form is visible. For
    ''' grouped options, the currently selected button gets focus.
    ''' </summary>
    Private Sub frmEditBudgetItem_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown


        Select Case mszFocusItem

            Case "Start"
                cmdStartDate.Focus()

            Case "End"
                cmdEndDate.Focus()

            Case "Type"
                Select Case BI.TType
                    Case "A"
                        optAutomatic.Focus()
                    Case "B"
                        optBudget.Focus()
                    Case "D"
                        optDeposit.Focus()
                    Case "M"
                        optManual.Focus()
                    Case "P"
                        optPOS.Focus()
                    Case "W"
                        optWithdraw.Focus()
                    Case "X"
                        optTransfer.Focus()
                    Case Else
                        optOther.Focus()
                End Select

            Case "How Often"
                Select Case BI.Frequency
                    Case "O"
                        optOnce.Focus()
                    Case "D"
                        optDaily.Focus()
                    Case "W"
                        optWeekly.Focus()
                    Case "M"
                        optMonthly.Focus()
                    Case "Y"
                        optYearly.Focus()
                End Select

            Case "Days After"
                cboOffset.Focus()

            Case "Description"
                txtDescription.Focus()

            Case "Amount"
                txtAmount.Focus()

            Case "Comments"
                txtComments.Focus()

            Case "Avoid Saturday"
                chkAvoidSaturday.Focus()

            Case "Avoid Sunday"
                chkAvoidSunday.Focus()

            Case "Same Week & Day"
                chkSameWeekandDay.Focus()

            Case "Last Week of Month"
                chkLastWeekOfMonth.Focus()

            Case "Var?"
                chkVariableAmount.Focus()

            Case "Week of Month"
                Select Case BI.WeekOfMonth
                    Case "1"
                        opt1stWeek.Focus()
                    Case "2"
                        opt2ndWeek.Focus()
                    Case "3"
                        opt3rdWeek.Focus()
                    Case "4"
                        opt4thWeek.Focus()
                    Case "L"
                        optLastWeek.Focus()
                    ' An empty week, as on items without a variable amount, falls back to the
                    ' first week button.
                    Case ""
                        opt1stWeek.Focus()

                End Select

            Case "Var Amount"
                txtAmount2.Focus()

        End Select

    End Sub
    ''' <summary>
    ''' Opens the date picker on the current end date, then stores the date it holds after OK in BI
    ''' and on the button. The first HideCheckBoxes argument is False here but True for the start
    ''' date. The picker is disposed after use, and any error is shown as a message instead of being
    ''' thrown.
    ''' </summary>
    Private Sub cmdEndDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEndDate.Click
        Dim frmPickDate As dlgPickDate

        Try

            frmPickDate = New dlgPickDate

            frmPickDate.HideCheckBoxes(False, True, True)

            frmPickDate.PickedDate = BI.EndDate
            If frmPickDate.ShowDialog() = DialogResult.OK Then BI.EndDate = frmPickDate.PickedDate
            cmdEndDate.Text = BI.EndDate

            frmPickDate.Dispose()

        Catch
            Common.DisplayMessage(Err, "Cannot Pick Date", vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the chosen multiplier and updates the labels. Above 1 the frequency label turns
    ''' plural, so 3 with Monthly reads "Months". A variable amount needs a weekly item with a
    ''' multiplier of 1, so any other value or frequency disables and unchecks that box. That raises
    ''' chkVariableAmount_CheckedChanged, which clears the week and Amount2. No selection compares
    ''' equal to "" and skips all of this.
    ''' </summary>
    Private Sub cboInterval_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMultiplier.SelectedValueChanged
        If mbInitializing Then Exit Sub

        BI.FreqMultiplier = cboMultiplier.SelectedItem

        If cboMultiplier.SelectedItem <> "" Then
            Select Case BI.Frequency
                Case "O"
                    ' No Code needed
                Case "D"
                    ' SelectedItem is a string such as "12". The comparison with 1 relies on
                    ' late-bound conversion to a number, so "12" counts as greater than 1 rather
                    ' than being compared as text.
                    If cboMultiplier.SelectedItem > 1 Then
                        optDaily.Text = "Days"
                    Else
                        optDaily.Text = "Daily"
                    End If

                Case "W"
                    If cboMultiplier.SelectedItem > 1 Then
                        optWeekly.Text = "Weeks"
                    Else
                        optWeekly.Text = "Weekly"
                    End If


                Case "M"
                    If cboMultiplier.SelectedItem > 1 Then
                        optMonthly.Text = "Months"
                    Else
                        optMonthly.Text = "Monthly"
                    End If

                Case "Y"
                    If cboMultiplier.SelectedItem > 1 Then
                        optYearly.Text = "Years"
                    Else
                        optYearly.Text = "Yearly"
                    End If

            End Select

            ' BI.FreqMultiplier is read back after being set from the string, so this test follows
            ' whatever value the item kept.
            If BI.FreqMultiplier = 1 And BI.Frequency = "W" Then
                chkVariableAmount.Enabled = True
            Else
                chkVariableAmount.Enabled = False
                chkVariableAmount.Checked = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Tells whether a month/day/year date lies in the final seven days of its month. "2/23/2024"
    ''' falls in a leap year, 29 - 23 = 6, so True. "2/21/2023" gives 28 - 21 = 7, so False.
    ''' chkSameWeekAndDay_Click uses it to allow the last-week option only for such start dates.
    ''' A part that is not a number counts as 0, so text that is no such date gives False.
    ''' </summary>
    Private Function IsLastWeekOfMonth(ByVal szDate As String) As Boolean

        Dim avszTemp() As String
        Dim iMonth, iDay, iYear As Integer
        Dim iDaysInMonth As Integer
        Dim bIsLeapYear As Boolean


        ' The two extra slashes make sure indexes 0 to 2 exist even when the date has fewer parts.
        avszTemp = Split(szDate & "//", "/")

        iMonth = Val(Trim(avszTemp(0)))
        iDay = Val(Trim(avszTemp(1)))
        iYear = Val(Trim(avszTemp(2)))

        bIsLeapYear = False

        'Let's get the real leap years
        ' If the year is divisible 400 then it is a leap year
        If iYear Mod 400 = 0 Then
            bIsLeapYear = True
        Else
            ' If the year is divisible by 100 then it isn't
            If iYear Mod 100 <> 0 Then
                ' If the year is divisable by 4 then it is a leap year
                If iYear Mod 4 = 0 Then bIsLeapYear = True
            End If
        End If

        Select Case iMonth
            Case 1, 3, 5, 7, 8, 10, 12
                iDaysInMonth = 31
            Case 4, 6, 9, 11
                iDaysInMonth = 30
            ' "2 And bIsLeapYear" is a bitwise And with True (-1) or False (0). In a leap year it
            ' is 2 and matches February. Otherwise it is 0, which no month matches, so February
            ' falls to Case Else and gets 28 days.
            Case 2 And bIsLeapYear
                iDaysInMonth = 29
            Case Else
                iDaysInMonth = 28
        End Select

        ' True when fewer than seven days follow iDay, so the same weekday a week later would fall
        ' in the next month.
        Return ((iDaysInMonth - iDay) < 7)



    End Function

    ''' <summary>
    ''' Checking it also relabels the same-week box "Same Day", because with the last week chosen
    ''' only the weekday remains to match.
    ''' </summary>
    Private Sub chkLastWeekOfMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLastWeekOfMonth.Click
        If mbInitializing Then Exit Sub
        If chkLastWeekOfMonth.Checked Then
            BI.LastWeekOfMonth = True
            chkSameWeekandDay.Text = "Same Day"
        Else
            BI.LastWeekOfMonth = False
            chkSameWeekandDay.Text = "Same Week and Day"
        End If
    End Sub

    ''' <summary>
    ''' Also runs when Last is being unchecked and writes "L" then. The newly clicked week button's
    ''' Click handler writes its own value as well.
    ''' </summary>
    Private Sub optLastWeek_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optLastWeek.CheckedChanged
        If mbInitializing Then Exit Sub
        BI.WeekOfMonth = "L"
    End Sub



    ''' <summary>
    ''' Fills every control from BI. It runs from the constructor with mbInitializing True, so none
    ''' of the change handlers write back, and it ends by clearing the flag. Order matters here: the
    ''' type and frequency buttons are set first, because the variable-amount and same-week checks
    ''' further down read their Checked state.
    ''' </summary>
    Private Sub LoadData()
        ' Load values into the various fields from callers data 

        Dim iMultiplier As Integer
        Dim iDay As Integer

        txtAmount.Text = BI.Amount

        ' Amount2
        txtAmount2.Text = BI.Amount2

        ' Comments
        txtComments.Text = BI.Comments

        ' Description
        txtDescription.Text = BI.Description

        ' Set the TypeOfPayment radio buttons
        Select Case BI.TType
            Case "A"
                optAutomatic.Checked = True
            Case "B"
                optBudget.Checked = True
            Case "D"
                optDeposit.Checked = True
            Case "M"
                optManual.Checked = True
            Case "P"
                optPOS.Checked = True
            Case "W"
                optWithdraw.Checked = True
            Case "X"
                optTransfer.Checked = True
            Case Else
                optOther.Checked = True
                ' Any code other than the seven standard letters is shown in the other-type box,
                ' which must be enabled so it can be edited.
                txtOtherType.Text = BI.TType
                txtOtherType.Enabled = True
        End Select

        ' Set Radio buttons
        Select Case BI.Frequency
            Case "O"
                optOnce.Checked = True
                cboMultiplier.Enabled = False
            Case "D"
                optDaily.Checked = True
            Case "W"
                optWeekly.Checked = True
            Case "M"
                optMonthly.Checked = True
            Case "Y"
                optYearly.Checked = True
        End Select

        ' A week of the month is restored only for a weekly item with a variable amount. For every
        ' other frequency the variable amount is switched off.
        If optWeekly.Checked Then
            If BI.VariableAmount Then
                chkVariableAmount.Enabled = True
                chkVariableAmount.Checked = True
                ' set RadioButtons
                Select Case BI.WeekOfMonth
                    Case "1"
                        opt1stWeek.Checked = True
                    Case "2"
                        opt2ndWeek.Checked = True
                    Case "3"
                        opt3rdWeek.Checked = True
                    Case "4"
                        opt4thWeek.Checked = True
                    Case "L"
                        optLastWeek.Checked = True
                    Case ""
                        opt1stWeek.Checked = False
                        opt2ndWeek.Checked = False
                        opt3rdWeek.Checked = False
                        opt4thWeek.Checked = False
                        optLastWeek.Checked = False
                End Select
            End If
        Else
            chkVariableAmount.Enabled = False
            chkVariableAmount.Checked = False
            ' VariableAmountChanged clears BI.VariableAmount, BI.WeekOfMonth and BI.Amount2, then
            ' resets mbInitializing to False. The flag is set again straight after to keep the
            ' rest of the load silent.
            VariableAmountChanged()
            mbInitializing = True
        End If


        ' Multipliers are stored as the strings "1" to "24", so the item's multiplier is selected
        ' by its string form. A value outside that range leaves no selection.
        For iMultiplier = 1 To 24
            cboMultiplier.Items.Add(Format(iMultiplier))
        Next iMultiplier
        cboMultiplier.SelectedItem = BI.FreqMultiplier.ToString

        ' Populate Offset List
        For iDay = 31 To -31 Step -1
            ' Adds 63 entries, in order from "31" down to "-31".
            cboOffset.Items.Add(Format(iDay))
        Next iDay
        cboOffset.SelectedItem = BI.Offset.ToString

        ' Set the Avoid Saturday checkbox
        If BI.AvoidSaturday Then
            chkAvoidSaturday.Checked = True
        Else
            chkAvoidSaturday.Checked = False
        End If

        ' Set the Avoid Sunday checkbox
        If BI.AvoidSunday Then
            chkAvoidSunday.Checked = True
        Else
            chkAvoidSunday.Checked = False
        End If

        ' Set error item mode radio buttons
        Select Case BI.Mode
            Case Common.BIMODE.NORMAL
                optNormal.Checked = True
            Case Common.BIMODE.DISABLED
                optDisabled.Checked = True

        End Select

        ' The same-week rule applies to monthly items. For other frequencies the box is disabled
        ' and cleared before BI.SameWeekAndDay is read below.
        If optMonthly.Checked Then
            chkSameWeekandDay.Enabled = True
        Else
            chkSameWeekandDay.Enabled = False
            chkSameWeekandDay.Checked = False
        End If

        ' The last-week box is usable only while same week and day is set, and its state picks the
        ' label of the same-week box.
        If BI.SameWeekAndDay Then
            chkSameWeekandDay.Checked = True
            chkLastWeekOfMonth.Enabled = True
            If BI.LastWeekOfMonth Then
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


        cmdStartDate.Text = BI.StartDate
        cmdEndDate.Text = BI.EndDate

        ' The box was enabled above only for a type code outside the standard set.
        If Not optOther.Checked Then
            txtOtherType.Enabled = False
        End If

        ' From here on, user changes to any control are written into BI.
        mbInitializing = False

    End Sub

    Private Sub optManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optManual.Click
        If mbInitializing Then Exit Sub
        BI.TType = "M"
    End Sub

    ''' <summary>
    ''' Leaving monthly also clears the same-week and last-week settings in both the controls and
    ''' BI.
    ''' </summary>
    Private Sub optMonthly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMonthly.CheckedChanged
        If mbInitializing Then Exit Sub

        If optMonthly.Checked Then
            If Not mbUIDisabled Then
                chkSameWeekandDay.Enabled = True
            End If
            BI.Frequency = "M"
        Else
            chkSameWeekandDay.Enabled = False
            chkSameWeekandDay.Checked = False
            chkLastWeekOfMonth.Checked = False
            chkLastWeekOfMonth.Enabled = False
            BI.LastWeekOfMonth = False
            BI.SameWeekAndDay = False
            chkSameWeekandDay.Text = "Same Week & Day"
        End If
    End Sub

    ''' <summary>
    ''' Copies the caller's item into the working copy BI, setting the file format on BI's parent
    ''' first. It then clears the copy's dirty flag, so the copy later reports only changes made in
    ''' this dialog. mbInitializing is set before InitializeComponent, so nothing that fires while
    ''' the controls are built and filled touches BI.
    ''' </summary>
    Public Sub New(ByRef OBI As clsBIClass.clsBudgetItem, ByVal ColID As String, ByVal FileFormat As String)
        mbInitializing = True
        mBErrorMessageDisplayed = False
        mbUIDisabled = False
        InitializeComponent()

        ' Only the reference is kept. OBI is written again only in OK_Button_Click.
        OriginalBI = OBI
        BI.Parent.FileFormat = FileFormat
        OBI.CopyTo(BI)

        BI.Dirty(False)

        mszFocusItem = ColID
        LoadData()
    End Sub

    Private Sub optNormal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNormal.Click
        BI.Mode = Common.BIMODE.NORMAL
    End Sub

    ''' <summary>
    ''' Trims the two free-text fields and copies the working item back into the caller's item. It
    ''' carries over the dirty flag, so the caller can tell whether anything changed. The form is
    ''' hidden rather than closed.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        BI.Comments = Trim(BI.Comments)
        BI.Description = Trim(BI.Description)


        BI.CopyTo(OriginalBI)

        OriginalBI.Dirty(BI.IsDirty)
        DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Hide()
    End Sub

    ''' <summary>
    ''' Converts the selected string, for example "-5", to the integer offset stored in BI.
    ''' </summary>
    Private Sub cboOffset_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOffset.SelectedValueChanged
        If mbInitializing Then Exit Sub

        BI.Offset = CType(cboOffset.SelectedItem, Integer)

    End Sub

    ''' <summary>
    ''' A one-time item has no interval, so the multiplier is reset to "1" and disabled, and the end
    ''' date is cleared. When that reset actually changes the selection,
    ''' cboInterval_SelectedValueChanged also runs, stores 1 and keeps the variable-amount box off.
    ''' </summary>
    Private Sub optOnce_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optOnce.CheckedChanged
        If mbInitializing Then Exit Sub
        If optOnce.Checked Then
            BI.Frequency = "O"
            cboMultiplier.SelectedItem = "1"
            cboMultiplier.Enabled = False
            BI.EndDate = ""
            cmdEndDate.Text = BI.EndDate
        Else
            cboMultiplier.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps only the first character of the code, upper-cased, then stores it in BI.TType. Writing
    ''' the box raises this handler again, and the second pass finds the text already in its final
    ''' form. A standard letter is refused: after the message the box is cleared under
    ''' mbInitializing, so BI.TType ends up empty. A non-letter is reported but still stored.
    ''' </summary>
    Private Sub txtOtherType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOtherType.TextChanged
        If mbInitializing Then Exit Sub

        If Not mbUIDisabled Then
            ' Typing "q" becomes "Q", and an empty box stays empty.
            txtOtherType.Text = UCase(Microsoft.VisualBasic.Left(txtOtherType.Text, 1))
            If Len(txtOtherType.Text) > 0 Then
                ' InStr returns the position of the code in the list, and any non-zero position
                ' counts as True.
                If InStr("ABDMPXVWO", txtOtherType.Text) Then
                    Common.DisplayMessage(Nothing, "You have entered the code for a standard transaction type: " & txtOtherType.Text & vbNewLine & "Enter a different code or select the standard transaction type", vbCritical)
                    mbInitializing = True
                    txtOtherType.Text = ""
                Else
                    If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ", txtOtherType.Text) = 0 Then
                        Common.DisplayMessage(Nothing, "You have entered an improper code for transaction type: " & txtOtherType.Text & vbNewLine & "Enter a different code or select a standard transaction type", vbCritical)
                    End If
                End If
            End If
        End If

        BI.TType = txtOtherType.Text
        ' Always cleared on the way out, which also undoes the flag set for a refused code above.
        mbInitializing = False
    End Sub



    ''' <summary>
    ''' Runs when Other is picked or left. Picked, it enables the code box and moves focus there;
    ''' BI.TType is set once a code is typed. Left for a standard type, the box is cleared and
    ''' disabled, and the standard button's Click then stores its type.
    ''' </summary>
    Private Sub optOther_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles optOther.CheckedChanged
        If mbInitializing Then Exit Sub
        If optOther.Checked Then
            txtOtherType.Enabled = True
            txtOtherType.Focus()
        Else
            txtOtherType.Enabled = False
            txtOtherType.Text = ""
            BI.TType = txtOtherType.Text
        End If
    End Sub

    Private Sub optPOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPOS.Click
        If mbInitializing Then Exit Sub
        BI.TType = "P"
    End Sub

    ''' <summary>
    ''' Holds mbInitializing while it works, so no other change handler writes into BI in between.
    ''' Ticking same week and day always starts with the last-week option off, and that option can
    ''' be switched on only when the start date lies in the last seven days of its month.
    ''' </summary>
    Private Sub chkSameWeekAndDay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSameWeekandDay.Click
        If mbInitializing Then Exit Sub
        mbInitializing = True
        If chkSameWeekandDay.Checked Then
            BI.SameWeekAndDay = True
            BI.LastWeekOfMonth = False
            ' A start date of "1/27/2024" gives 31 - 27 = 4, so the box is enabled. "1/20/2024"
            ' gives 11, so it stays disabled.
            chkLastWeekOfMonth.Enabled = IsLastWeekOfMonth(BI.StartDate)
            chkLastWeekOfMonth.Checked = False
        Else
            BI.SameWeekAndDay = False
            BI.LastWeekOfMonth = False
            chkLastWeekOfMonth.Checked = False
            chkLastWeekOfMonth.Enabled = False
        End If
        mbInitializing = False

    End Sub

    ''' <summary>
    ''' Same steps as cmdEndDate_Click, applied to the start date.
    ''' </summary>
    Private Sub cmdStartDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStartDate.Click
        Dim frmPickDate As dlgPickDate

        Try

            frmPickDate = New dlgPickDate

            frmPickDate.HideCheckBoxes(True, True, True)

            frmPickDate.PickedDate = BI.StartDate
            If frmPickDate.ShowDialog() = DialogResult.OK Then BI.StartDate = frmPickDate.PickedDate
            cmdStartDate.Text = BI.StartDate

            frmPickDate.Dispose()

        Catch
            Common.DisplayMessage(Err, "Cannot Pick Date", vbCritical)
        End Try


    End Sub

    Private Sub optTransfer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTransfer.Click
        If mbInitializing Then Exit Sub
        BI.TType = "X"
    End Sub

    ''' <summary>
    ''' Public. It runs under mbInitializing, so checking week buttons does not write back. It
    ''' always resets Amount2 to 0, whether the variable amount was switched on or off. It ends by
    ''' clearing mbInitializing unconditionally, so a caller that is still initializing must set the
    ''' flag again.
    ''' </summary>
    Public Sub VariableAmountChanged()

        mbInitializing = True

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
            ' The week only applies with a variable amount, so it is cleared when that is switched
            ' off.
            BI.WeekOfMonth = ""
        End If

        BI.Amount2 = 0
        txtAmount2.Text = BI.Amount2

        ' set RadioButtons
        Select Case BI.WeekOfMonth
            Case "1"
                opt1stWeek.Checked = True
            Case "2"
                opt2ndWeek.Checked = True
            Case "3"
                opt3rdWeek.Checked = True
            Case "4"
                opt4thWeek.Checked = True
            Case "L"
                optLastWeek.Checked = True
            ' An empty week leaves no week button checked.
            Case ""
                opt1stWeek.Checked = False
                opt2ndWeek.Checked = False
                opt3rdWeek.Checked = False
                opt4thWeek.Checked = False
                optLastWeek.Checked = False

        End Select

        mbInitializing = False

    End Sub

    ''' <summary>
    ''' Ticking picks the first week as a default and focuses its button. Unticking clears the week.
    ''' VariableAmountChanged then enables or disables the related controls.
    ''' </summary>
    Private Sub chkVariableAmount_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkVariableAmount.CheckedChanged
        If mbInitializing Then Exit Sub

        If chkVariableAmount.Checked = False Then
            BI.WeekOfMonth = ""
        Else
            BI.WeekOfMonth = "1"
        End If

        VariableAmountChanged()

        If chkVariableAmount.Checked Then
            opt1stWeek.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A variable amount is offered only for weekly items with a multiplier of 1. Leaving weekly
    ''' switches it off and, through VariableAmountChanged, clears the week and Amount2.
    ''' </summary>
    Private Sub optWeekly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optWeekly.CheckedChanged
        If mbInitializing Then Exit Sub
        If optWeekly.Checked Then
            BI.Frequency = "W"
            If BI.FreqMultiplier = 1 Then
                If Not mbUIDisabled Then
                    chkVariableAmount.Enabled = True
                End If
            Else
                chkVariableAmount.Enabled = False
            End If
        Else
            chkVariableAmount.Enabled = False
            chkVariableAmount.Checked = False
            VariableAmountChanged()
        End If
    End Sub

    Private Sub optWithdraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optWithdraw.Click
        If mbInitializing Then Exit Sub
        BI.TType = "W"
    End Sub

    ''' <summary>
    ''' Uses Click rather than CheckedChanged, so setting optYearly.Checked from code does not
    ''' update BI.Frequency.
    ''' </summary>
    Private Sub optYearly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optYearly.Click
        If mbInitializing Then Exit Sub
        BI.Frequency = "Y"
    End Sub

    ' https://msdn.microsoft.com/en-us/library/system.windows.forms.textbox.keypress(v=vs.80).aspx says to use "e.Handled = CBool(1)" but CBool(1) results in 'True'

    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Applies to the five boxes attached in the Load handler. When the beep setting is off,
        ' Enter is marked handled so the text box does not act on it.
        If CType(e.KeyChar, String) = vbCr Then
            ' Note that the beep has to be turned ON to go back to the old behavior
            e.Handled = Not Common.gSettings.TextBoxEnterKeyBeep
        End If
    End Sub
End Class
