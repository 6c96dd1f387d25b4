Imports System.Drawing.Printing

Partial Public Class frmBudgetChild
    Implements IChildForm
    ''' <summary>
    ''' Thickness in pixels of both scroll bars. The Load and Resize code subtract it from the
    ''' client width and height, so the grid ends where the bars begin.
    ''' </summary>
    Private Const SBSIZE As Integer = 17
    ''' <summary>
    ''' Height in pixels of the top band that holds the date buttons and balance boxes. The vertical
    ''' bar and the grid both start at this Y.
    ''' </summary>
    Private Const TOPHEIGHT As Integer = 60
    ''' <summary>
    ''' The linked account window made by CreateAccountForm. Its transaction list becomes BIs.ATs,
    ''' FormName changes are passed on to it, and FormClosing closes it together with this window.
    ''' </summary>
    Private MyAccountForm As IChildForm
    ''' <summary>
    ''' The budget item list that the grid mirrors. Grid row i always shows the item whose ID is
    ''' BIs.BIList(i), and UpdateDisplay writes that index back into each item's Row.
    ''' </summary>
    Private BIs As clsBIClass.clsBudgetItems
    Private mbCheckOffEnabled As Boolean = False
    Private mbCloseWithoutSaving As Boolean = False
    ''' <summary>
    ''' Column widths as pixel numbers, each followed by a bar, e.g. "70|120|95|". SetColumnWidths
    ''' reads this string; the fit, reset, restore and save routines write it.
    ''' </summary>
    Private mszColumnWidths As String = ""
    ''' <summary>
    ''' The last item and category edit dialogs opened by EditChildItem. The copy, cut and paste
    ''' routines read their active control so they can act on a text box while a dialog is open.
    ''' </summary>
    Private mEBI As dlgEditBudgetItem
    Private mEC As dlgEditCategory
    ''' <summary>
    ''' True only while EditChildItem has a dialog open. SelectedItemStatus then reports on the
    ''' dialog's text box instead of the grid rows.
    ''' </summary>
    Private mbEditing As Boolean
    Private mszFileName As String = ""
    ''' <summary>
    ''' Stays False until the very end of the Load handler, so any UpdateDisplay call raised while
    ''' the controls are still being built does nothing.
    ''' </summary>
    Private mbFormLoadComplete As Boolean = False
    Private mszFormName As String
    Private mszFormType As String = ""
    Private mbHideOld As Boolean = False
    ''' <summary>
    ''' When True, UpdateDisplay and the scroll, paint, wheel, key and date handlers return at once,
    ''' and typed characters are discarded.
    ''' </summary>
    Private mbInDesignMode As Boolean = False
    Private mbRowAdded As Boolean = False
    ''' <summary>
    ''' Holds the selection list parked by DGV_LostFocus or by the SelectedRow setter; DGV_GotFocus
    ''' moves it back into mSelections.
    ''' </summary>
    Private mSavedSelections As clsSelectionClass.clsSelections = Nothing
    ''' <summary>
    ''' The current grid selection as item IDs and row numbers, rebuilt from the grid by
    ''' UpdateDGVSelectionList. Most commands read this list instead of DGV.SelectedRows.
    ''' </summary>
    Private mSelections As New clsSelectionClass.clsSelections
    ''' <summary>
    ''' The last valid starting balance typed by the user, also taken from the account transactions
    ''' by ReadItems. CreateAccountForm seeds a newly linked transaction list with it.
    ''' </summary>
    Private mszStartingBalanceBackup As String = ""
    ''' <summary>
    ''' These controls are built in code by the Load handler, not by the designer. Because the
    ''' fields are WithEvents, the Handles clauses below follow them even after Load assigns new
    ''' instances.
    ''' </summary>
    Friend WithEvents cmdEndDate As New Button
    Friend WithEvents cmdStartDate As New Button
    Friend WithEvents DGV As New DataGridView
    Friend WithEvents HSB As New HScrollBar
    Friend WithEvents lblEB As New Label
    Friend WithEvents lblED As New Label
    Friend WithEvents txtEndingBalance As New TextBox
    Friend WithEvents lblLB As New Label
    Friend WithEvents txtLowestBalance As New TextBox
    Friend WithEvents txtMinStartingBalance As New TextBox
    Friend WithEvents lblMSB As New Label
    Friend WithEvents lblSB As New Label
    Friend WithEvents lblSD As New Label
    Friend WithEvents txtStartingBalance As New TextBox
    Friend WithEvents VSB As New VScrollBar

    ''' <summary>
    ''' FormType is set before FormName because the FormName setter builds the window title from
    ''' mszFormType. SetFormTitle then runs a second time with the same name.
    ''' </summary>
    Public Sub New(ByVal szFormName As String, ByVal szFormType As String)
        InitializeComponent()
        FormType = szFormType
        FormName = szFormName
        SetFormTitle(szFormName)
        mszFileName = ""
    End Sub

#Region "Interfaces"

#Region "IChildForm"
    Public Sub ActivateForm() Implements MelsaTro.IChildForm.ActivateForm
        Me.Activate()
    End Sub

    ''' <summary>
    ''' The entry is created before its text is asked for, so the dialog result can be written into
    ''' it. A cancel or an error removes it again, so the list never keeps an empty category. With
    ''' an empty list or no selection the entry is added with -1, with one selection at that row,
    ''' and with two or more nothing is added.
    ''' </summary>
    Public Sub AddCategory() Implements MelsaTro.IChildForm.AddCategory
        Dim dlg As New MelsaTro.dlgEditCategory
        Dim EO As ErrObject = Nothing
        Dim j As Integer
        Dim C As clsBIClass.clsBudgetItem = Nothing

        If BIs.Count() = 0 Then         'No objects in list add one 
            C = BIs.Add(-1)
        Else                                          'Find out where user wanted to add new budget item
            j = mSelections.Count()
            Select Case (j)
                Case 0                              '0 selections: add at the top of the list
                    C = BIs.Add(-1)
                Case 1                              '1 selection add after that selection
                    C = BIs.Add(mSelections.Item(1).Row)
                Case Is > 1                         '2 or more: I'm confused so i won't do anything
                    Common.DisplayMessage(EO, "Only 1 row may be selected", MsgBoxStyle.Information)
                    Return
            End Select
        End If

        Try
            dlg.ShowDialog()
            If dlg.DialogResult = Windows.Forms.DialogResult.Cancel Then
                BIs.Remove(C.ID)
                dlg.Dispose()
                Exit Sub
            End If
            C.Mode = Common.BIMODE.CATEGORY
            C.Comments = Trim(dlg.Category)
            dlg.Dispose()
            Me.mbRowAdded = True
            DGV.ClearSelection()
            DGV.Focus()
            Application.DoEvents()
            ' UpdateDisplay reassigns every item's Row from its BIList position. C.Row is
            ' therefore only reliable for selecting the new grid row after this call.
            UpdateDisplay()

            'Select the new row
            DGV.Rows(C.Row).Selected = True
        Catch
            Common.DisplayMessage(Err, "Cannot Add Category", MsgBoxStyle.Critical)
            ' The removal is guarded again because it can fail itself. The Finally redraws the
            ' grid either way, so the grid matches the list.
            Try
                BIs.Remove(C.ID)
            Catch
                'do nothing
            Finally
                UpdateDisplay()
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as AddCategory for a normal budget item, except that it always adds
    ''' with -1 and ignores the selection. The dialog gets the first grid column's name, the same
    ''' kind of value EditChildItem passes from the clicked column.
    ''' </summary>
    Public Sub AddChildItem() Implements MelsaTro.IChildForm.AddChildItem
        Dim C As clsBIClass.clsBudgetItem
        Dim dlg As MelsaTro.dlgEditBudgetItem
        C = New clsBIClass.clsBudgetItem(Nothing)
        Try
            C = BIs.Add(-1)
            dlg = New dlgEditBudgetItem(C, "Start", BIs.FileFormat)
            dlg.ShowDialog()
            ' Cancelling removes the item created above, so an item the user never confirmed does
            ' not stay in the list.
            If dlg.DialogResult = Windows.Forms.DialogResult.Cancel Then
                BIs.Remove(C.ID)
                dlg.Dispose()
                Exit Sub
            End If
            dlg.Dispose()
            Me.mbRowAdded = True
            DGV.ClearSelection()
            DGV.Focus()
            Application.DoEvents()
            UpdateDisplay()

            'Select the new row
            DGV.Rows(C.Row).Selected = True
        Catch
            Common.DisplayMessage(Err, "Cannot Add Item", MsgBoxStyle.Critical)
            Try
                BIs.Remove(C.ID)
            Catch
                'do nothing
            Finally
                UpdateDisplay()
            End Try
        End Try
    End Sub

    Friend ReadOnly Property AccountTransactions() As clsATClass.clsAccountTransactions Implements IChildForm.AccountTransactions
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns the list object the grid shows, not a copy, so changes made through it appear after
    ''' the next UpdateDisplay.
    ''' </summary>
    Public ReadOnly Property BudgetItems() As clsBIClass.clsBudgetItems Implements MelsaTro.IChildForm.BudgetItems
        Get
            Return BIs
        End Get
    End Property

    ''' <summary>
    ''' Switches items only between NORMAL and DISABLED. A NORMAL item becomes DISABLED only when
    ''' NewMode is DISABLED, and a DISABLED item becomes NORMAL only when NewMode is NORMAL.
    ''' Category rows and every other pairing stay as they are, so asking for CATEGORY changes
    ''' nothing.
    ''' </summary>
    Public Sub ChangeMode(ByVal NewMode As MelsaTro.Common.BIMODE) Implements MelsaTro.IChildForm.ChangeMode
        Dim EO As Object
        Dim I As Integer
        Dim S As clsSelectionClass.clsSelection

        If Me.mSelections.Count() = 0 Then
            EO = Nothing
            Common.DisplayMessage(EO, "No row selected", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Try
            If Me.mSelections.Count() > 0 Then
                ' The selections are sorted by row and walked from the last one back, and each
                ' item is looked up by its ID, so the order in which the grid reports selected
                ' rows does not matter.
                Me.mSelections.SortSelections(Common.SORT_ORDER.ROW)
                For I = Me.mSelections.Count() To 1 Step -1
                    Dim B As clsBIClass.clsBudgetItem
                    S = Me.mSelections.SortedThings(I)
                    B = BIs.Item(S.RowID)
                    Select Case B.Mode
                        Case Is = Common.BIMODE.CATEGORY
                            'do nothing
                        Case Is = Common.BIMODE.DISABLED
                            If NewMode = Common.BIMODE.NORMAL Then B.Mode = NewMode
                        Case Is = Common.BIMODE.NORMAL
                            If NewMode = Common.BIMODE.DISABLED Then B.Mode = NewMode
                    End Select
                    B = Nothing
                Next
            End If
        Catch
            EO = Nothing
            Common.DisplayMessage(EO, "Problem changing item mode", MsgBoxStyle.Exclamation)
        Finally
            ' Runs after both success and failure, so the grid shows the modes as they now stand,
            ' including the hatching on disabled rows.
            UpdateDisplay()
        End Try
    End Sub

    Public Property CheckOffEnabled() As Boolean Implements MelsaTro.IChildForm.CheckOffEnabled
        Get
            Return mbCheckOffEnabled
        End Get
        Set(ByVal Value As Boolean)
            mbCheckOffEnabled = Value
        End Set
    End Property

    Public Sub CheckOffItem() Implements MelsaTro.IChildForm.CheckOffItem
    End Sub

    ''' <summary>
    ''' Read by FormClosing: when True, the window closes without the save prompt. The value is
    ''' stored as given.
    ''' </summary>
    Public Property CloseWithoutSaving() As Object Implements MelsaTro.IChildForm.CloseWithoutSaving
        Get
            Return mbCloseWithoutSaving
        End Get
        Set(ByVal value As Object)
            mbCloseWithoutSaving = value
        End Set
    End Property

    ''' <summary>
    ''' Routes the shared menu action to one of the four width routines; any other value does
    ''' nothing.
    ''' </summary>
    Public Sub ColumnWidths(ByVal Action As MelsaTro.Common.COLWIDTH) Implements MelsaTro.IChildForm.ColumnWidths

        Select Case Action
            Case Is = Common.COLWIDTH.FIT
                Me.FitColumnWidths()
            Case Is = Common.COLWIDTH.RESET
                Me.ResetColumnWidths()
            Case Is = Common.COLWIDTH.RESTORE
                Me.RestoreColumnWidths()
            Case Is = Common.COLWIDTH.SAVE
                Me.SaveColumnWidths()
        End Select

    End Sub

    ''' <summary>
    ''' Copies one of two things. If an edit dialog's text box is active, its text goes to the
    ''' clipboard as plain text. Otherwise the selected grid rows are copied as CSV lines. Rows are
    ''' stored under a private clipboard format that PasteChildItem looks for.
    ''' </summary>
    Public Sub CopyChildItem() Implements MelsaTro.IChildForm.CopyChildItem
        Dim Lines As String = ""
        Dim I As Integer = 0
        Dim SIS As Common.SELECTED_ITEM_STATUS
        SIS = SelectedItemStatus()
        If SIS = Common.SELECTED_ITEM_STATUS.NONE Then
            Dim EO As Object
            EO = Nothing
            Common.DisplayMessage(EO, "Nothing selected", MsgBoxStyle.Information)
            Exit Sub
        End If

        'See whether a text item was selected
        If SIS = Common.SELECTED_ITEM_STATUS.TEXT_BOX Then
            Dim EBISC, ECSC As Control
            Dim SourceTextBox As TextBox
            ' Either dialog field can be Nothing, and then gives no control. Any other error is
            ' turned by the Catch into two Nothing controls, which lead to the "Nothing to copy"
            ' message below.
            Try
                EBISC = Me.mEBI?.ActiveControl
                ECSC = Me.mEC?.ActiveControl
            Catch
                EBISC = Nothing
                ECSC = Nothing
            End Try
            ' The item dialog is checked first. The category dialog's control is used only when
            ' the item dialog has no active control.
            If EBISC IsNot Nothing Then
                If TypeOf (EBISC) Is TextBox Then
                    SourceTextBox = DirectCast(EBISC, TextBox)
                    My.Computer.Clipboard.Clear()
                    My.Computer.Clipboard.SetText(SourceTextBox.Text)
                    Exit Sub
                End If
            ElseIf (ECSC IsNot Nothing) Then
                If TypeOf (ECSC) Is TextBox Then
                    SourceTextBox = DirectCast(ECSC, TextBox)
                    My.Computer.Clipboard.Clear()
                    My.Computer.Clipboard.SetText(SourceTextBox.Text)
                    Exit Sub
                End If
            End If
            Dim EO As Object
            EO = Nothing
            Common.DisplayMessage(EO, "Nothing to copy", MsgBoxStyle.Information)
            Exit Sub
        End If

        'Must have selected a budget item or category
        My.Computer.Clipboard.Clear()
        ' Only file formats "0.0" and "1.0" can be copied. Each selected item, in row order, gives
        ' one WriteCSVLine10 line ended by CR LF, so two rows give two such lines. Any other
        ' format raises error 1000 after the clipboard has already been cleared.
        Select Case Me.BIs.FileFormat
            Case Is = "0.0", "1.0"
                mSelections.SortSelections(Common.SORT_ORDER.ROW)
                For I = 1 To mSelections.Count()
                    Dim S As clsSelectionClass.clsSelection
                    S = Me.mSelections.SortedThings(I)
                    Lines = Lines + Me.BIs.Item(S.RowID).WriteCSVLine10 + vbCrLf
                Next
                ' This format name must match the one PasteChildItem checks and reads; both sides
                ' use BUDGETDATA10.
                My.Computer.Clipboard.SetData(Common.BUDGETDATA10, Lines)
            Case Else
                Err.Raise(1000, "Copy Child Item", "Cannot copy item with file format " + Me.BIs.FileFormat)
        End Select
        Me.UpdateDisplay()
    End Sub

    Public Sub CopyToEnd() Implements MelsaTro.IChildForm.CopyToEnd

    End Sub

    ''' <summary>
    ''' Opens the linked account child through the MDI parent and wires both directions: the account
    ''' form gets a back reference to this window, and BIs.ATs becomes the account form's
    ''' transaction list. The starting balance backup is copied into that list before
    ''' GenerateTransactions fills it.
    ''' </summary>
    Private Sub CreateAccountForm() Implements MelsaTro.IChildForm.CreateAccountForm
        Dim I As Integer
        Dim FN As String = ""
        Dim MDI As frmBudgetMDI = DirectCast(Me.MdiParent, frmBudgetMDI)
        Try
            Common.Status("Creating New Transaction Account Form")
            MDI.NewFormCount += 1
            ' For "budget.bud", InStrRev finds the dot at position 7 and Left keeps "budget.", dot
            ' included. A name with no dot gives position 0, so FN becomes empty, and an empty
            ' file name leaves FN as "".
            If Me.mszFileName <> "" Then
                FN = Me.mszFileName
                I = InStrRev(FN, ".")
                FN = Strings.Left(FN, I)
            End If
            ' The account window gets the same bare form name as this window and the form type
            ' "SlaveAccount".
            MyAccountForm = MDI.CreateNewChildForm(mszFormName, "SlaveAccount")
            MyAccountForm.FileName = FN
            CType(MyAccountForm, frmAccountChild).MyBudgetForm = Me
            CType(MyAccountForm, frmAccountChild).Show()
            ' From here on, the balance figures in UpdateDisplay come from this shared list. It
            ' must be set before any UpdateDisplay call reaches the balance step.
            BIs.ATs = MyAccountForm.AccountTransactions
            BIs.ATs.StartingBalance = Me.mszStartingBalanceBackup
            BIs.GenerateTransactions()
        Catch
            Dim EO = Err()
            Common.DisplayMessage(EO, "Cannot Create New Account Form", MsgBoxStyle.Critical)
        Finally
            Common.Status("")
        End Try
    End Sub

    ''' <summary>
    ''' Works like CopyChildItem and then removes what was copied: a text box is emptied, and
    ''' selected rows are deleted through DeleteSelection, which also redraws the grid.
    ''' </summary>
    Public Sub CutChildItem() Implements MelsaTro.IChildForm.CutChildItem
        Dim Lines As String = ""
        Dim I As Integer = 0
        Dim SIS As Common.SELECTED_ITEM_STATUS
        SIS = SelectedItemStatus()
        If SIS = Common.SELECTED_ITEM_STATUS.NONE Then
            Dim EO As Object
            EO = Nothing
            Common.DisplayMessage(EO, "Nothing selected", MsgBoxStyle.Information)
            Exit Sub
        End If

        'See whether a text item was selected
        If SIS = Common.SELECTED_ITEM_STATUS.TEXT_BOX Then
            Dim EBISC, ECSC As Control
            Dim SourceTextBox As TextBox
            Try
                EBISC = Me.mEBI?.ActiveControl
                ECSC = Me.mEC?.ActiveControl
            Catch
                EBISC = Nothing
                ECSC = Nothing
            End Try
            If EBISC IsNot Nothing Then
                If TypeOf (EBISC) Is TextBox Then
                    SourceTextBox = DirectCast(EBISC, TextBox)
                    My.Computer.Clipboard.Clear()
                    My.Computer.Clipboard.SetText(SourceTextBox.Text)
                    SourceTextBox.Text = ""
                    Exit Sub
                End If
            ElseIf (ECSC IsNot Nothing) Then
                SourceTextBox = DirectCast(ECSC, TextBox)
                My.Computer.Clipboard.Clear()
                My.Computer.Clipboard.SetText(SourceTextBox.Text)
                SourceTextBox.Text = ""
                Exit Sub
            End If
            Dim EO As Object
            EO = Nothing
            Common.DisplayMessage(EO, "Nothing to copy", MsgBoxStyle.Information)
            Exit Sub
        End If

        'Must have selected a budget item or category
        My.Computer.Clipboard.Clear()
        Select Case Me.BIs.FileFormat
            Case Is = "0.0", "1.0"
                mSelections.SortSelections(Common.SORT_ORDER.ROW)
                For I = 1 To mSelections.Count()
                    Dim S As clsSelectionClass.clsSelection
                    S = Me.mSelections.SortedThings(I)
                    Lines = Lines + Me.BIs.Item(S.RowID).WriteCSVLine10 + vbCrLf
                Next
                My.Computer.Clipboard.SetData(Common.BUDGETDATA10, Lines)
            Case Else
                Err.Raise(1000, "Copy Child Item", "Cannot copy item with file format " + Me.BIs.FileFormat)
        End Select
        ' The rows are removed only after the clipboard holds their lines. If the format check
        ' raised an error, nothing is deleted.
        Me.DeleteSelection()
    End Sub

    ''' <summary>
    ''' Parses both stored date strings on every call; a string that DateTime.Parse cannot read
    ''' raises FormatException to the caller. With no list at all, the result is False.
    ''' </summary>
    Public Function DatesOK() As Boolean Implements MelsaTro.IChildForm.DatesOK
        If Me.BIs IsNot Nothing Then
            Return (DateTime.Parse(Me.BIs.StartDate).Month > 0 And
                   DateTime.Parse(Me.BIs.StartDate).Day > 0 And
                   DateTime.Parse(Me.BIs.StartDate).Year > 0 And
                   DateTime.Parse(Me.BIs.EndDate).Month > 0 And
                   DateTime.Parse(Me.BIs.EndDate).Day > 0 And
                   DateTime.Parse(Me.BIs.EndDate).Year > 0)
        End If
        Return False
    End Function

    Public Sub DeleteAbove() Implements MelsaTro.IChildForm.DeleteAbove

    End Sub

    ''' <summary>
    ''' Shows a message when nothing is selected; otherwise DeleteSelection does the removal and the
    ''' reselection.
    ''' </summary>
    Public Sub DeleteItem() Implements MelsaTro.IChildForm.DeleteItem
        Dim EO As Object
        If Me.mSelections.Count() = 0 Then
            EO = Nothing
            Common.DisplayMessage(EO, "No row selected", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Me.DeleteSelection()
    End Sub

    Public Sub DeleteText() Implements MelsaTro.IChildForm.DeleteText

    End Sub

    Public Sub DeleteToEnd() Implements MelsaTro.IChildForm.DeleteToEnd

    End Sub

    ''' <summary>
    ''' Edits exactly one selected item in a modal dialog. A category uses the category dialog, and
    ''' only an OK result writes the new text into Comments. Any other item goes to the item dialog
    ''' along with the name of the selected column. mbEditing stays True during the dialog, so
    ''' clipboard commands target its text boxes.
    ''' </summary>
    Public Sub EditChildItem() Implements MelsaTro.IChildForm.EditChildItem
        Dim B As clsBIClass.clsBudgetItem
        Dim EO As ErrObject = Nothing
        Dim i As Integer
        Dim Item As String
        Dim szColumnHeaderName As String = ""

        EO = Nothing
        'If user has clicked a row or cell, see if a row is selected
        Me.UpdateDGVSelectionList()
        If Me.mSelections.Count() = 0 Then
            Common.DisplayMessage(EO, "Nothing selected", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If mSelections.Count > 1 Then
            Common.DisplayMessage(EO, "Can edit only 1 item at a time", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        mbEditing = True
        Try
            Item = mSelections.Item(1).RowID
            B = BIs.Item(Item)
            If B.Mode = Common.BIMODE.CATEGORY Then
                Common.Status("Edit Category")
                Me.mEC = New MelsaTro.dlgEditCategory
                mEC.Category = B.Comments
                mEC.ShowDialog()
                If mEC.DialogResult = Windows.Forms.DialogResult.OK Then
                    B.Comments = mEC.Category
                End If
                mEC.Dispose()
            Else
                Common.Status("Edit Budget Item")
                i = mSelections.Item(1).Column
                szColumnHeaderName = DGV.Columns.Item(i).Name
                Me.mEBI = New dlgEditBudgetItem(BIs.Item(Item), szColumnHeaderName, BIs.FileFormat)
                mEBI.ShowDialog()
                mEBI.Dispose()
            End If
        Catch
            Common.DisplayMessage(Err, "Problem Editing Budget Item", MsgBoxStyle.Critical)
        End Try
        ' Reset after the Try, so that a failed dialog does not leave clipboard commands pointed
        ' at a closed dialog.
        Me.mbEditing = False
        UpdateDisplay()
        Common.Status("")
    End Sub

    Public ReadOnly Property EditingChildItem() As Boolean Implements MelsaTro.IChildForm.EditingChildItem
        Get
            Return Me.mbEditing
        End Get
    End Property

    ''' <summary>
    ''' True when the grid has any selected row or cell. It reads the grid directly and does not
    ''' rebuild mSelections.
    ''' </summary>
    Public Function EditItemSelected() As Boolean Implements MelsaTro.IChildForm.EditItemSelected
        If (DGV.SelectedRows.Count > 0 Or DGV.SelectedCells.Count > 0) Then Return True
        Return False

    End Function

    Public Property FileName() As String Implements MelsaTro.IChildForm.FileName
        Get
            Return Me.mszFileName
        End Get
        Set(ByVal value As String)
            Me.mszFileName = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the type and the name joined by a space, e.g. "Budget Home". The setter
    ''' takes only the name, trimmed, so a value read here is not the kind of value the setter
    ''' expects. The setter also retitles the window and renames the linked account form.
    ''' </summary>
    Public Property FormName() As String Implements MelsaTro.IChildForm.FormName
        Get
            Return Me.mszFormType & " " & Me.mszFormName
        End Get
        Set(ByVal value As String)
            Me.mszFormName = Trim(value)
            Me.SetFormTitle(Me.mszFormName)
            If Me.MyAccountForm IsNot Nothing Then Me.MyAccountForm.FormName = Me.mszFormName
            Invalidate()
        End Set
    End Property

    Public Property FormType() As String Implements MelsaTro.IChildForm.FormType
        Get
            Return Me.mszFormType
        End Get
        Set(ByVal value As String)
            Me.mszFormType = value
        End Set
    End Property

    ''' <summary>
    ''' Lays out the pages on a screen Graphics from CreateGraphics, using the saved page setup. It
    ''' returns the count Paginate leaves in mintPageCount, or 0 when layout fails. The
    ''' PrintDocument and the Graphics are disposed on both paths.
    ''' </summary>
    Public Function GetPageCount() As Integer Implements MelsaTro.IChildForm.GetPageCount
        Me.GetFonts()
        mPD = Common.GetPageSettings(Common.gSettings.BudgetPageSetupData)
        Dim G As Graphics = CreateGraphics()
        If Paginate(G) Then
            mPD.Dispose()
            G.Dispose()
            Return mintPageCount
        Else
            mPD.Dispose()
            G.Dispose()
            Return 0
        End If
    End Function

    Public Property HideOld() As Boolean Implements MelsaTro.IChildForm.HideOld
        Get
            Return mbHideOld
        End Get
        Set(ByVal Value As Boolean)
            mbHideOld = Value
        End Set
    End Property

    ''' <summary>
    ''' Needs exactly one selected row, unless the list is empty, in which case it hands over to
    ''' AddChildItem. The new item is added with that row's index and then edited; a cancel or an
    ''' error removes it again. Unlike AddChildItem, the Catch shows no message.
    ''' </summary>
    Public Sub InsertChildItem() Implements MelsaTro.IChildForm.InsertChildItem
        Dim C As clsBIClass.clsBudgetItem
        Dim EO As Object
        Dim i, j As Integer
        Dim dlg As dlgEditBudgetItem

        EO = Nothing

        If Me.BIs.Count() = 0 Then         'No objects in list add one appropriate control
            AddChildItem()
            Exit Sub
        End If
        j = Me.mSelections.Count()          'Find out where user wanted to add new budget item
        Select Case (j)
            Case 0                              '0 selections: nothing to insert before
                Common.DisplayMessage(EO, "No row selected", MsgBoxStyle.Information)
                Exit Sub
            Case 1
                ' mSelections(1) is the first entry in the list, not necessarily the lowest row,
                ' but with a single selection the two are the same.
                i = Me.mSelections(1).Row       '1 selection add after that selection
            Case Is > 1                         '2 or more: I'm confused so i won't do anything
                Common.DisplayMessage(EO, "Only 1 row may be selected", MsgBoxStyle.Information)
                Exit Sub
        End Select

        C = BIs.Add(i)

        Try
            dlg = New dlgEditBudgetItem(C, "Start", BIs.FileFormat)
            dlg.ShowDialog()
            If dlg.DialogResult = Windows.Forms.DialogResult.Cancel Then
                BIs.Remove(C.ID)
                dlg.Dispose()
                Exit Sub
            End If
            dlg.Dispose()
            DGV.ClearSelection()
            UpdateDisplay()

            'Select the new row
            DGV.Rows(C.Row).Selected = True
        Catch
            BIs.Remove(C.ID)
            UpdateDisplay()
        End Try

    End Sub

    ''' <summary>
    ''' The getter answers False when BIs is missing or reading its IsDirty fails. The setter
    ''' ignores the value, so the dirty state changes only inside the list.
    ''' </summary>
    Public Property IsDirty() As Boolean Implements MelsaTro.IChildForm.IsDirty
        Get
            Try
                Return (BIs.IsDirty)
            Catch
                Return (False)
            End Try
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Function ItemCount() As Integer Implements MelsaTro.IChildForm.ItemCount
        Return BIs.Count
    End Function

    ''' <summary>
    ''' Looks only at the first entry of mSelections, so with several rows selected the answer
    ''' depends on that one item.
    ''' </summary>
    Public ReadOnly Property ItemDisabled() As Boolean Implements MelsaTro.IChildForm.ItemDisabled
        Get
            If Me.mSelections.Count() > 0 Then
                If BIs.Item(Me.mSelections(1).RowID).Mode = Common.BIMODE.DISABLED Then
                    Return True
                Else
                    Return False
                End If
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Moves every selected item one row down, or nothing at all if the lowest selection is already
    ''' on the last row. For rows 2 and 3 in a list of 10, row 3 moves to 4 first and then row 2
    ''' moves to 3. Afterwards grid rows 3 and 4 are selected.
    ''' </summary>
    Public Sub MoveDown() Implements MelsaTro.IChildForm.MoveDown
        Dim i As Integer
        Dim j As Integer
        Dim EO As Object
        Dim S As clsSelectionClass.clsSelection
        If Me.mSelections.Count() = 0 Then
            EO = Nothing
            Common.DisplayMessage(EO, "No row selected", MsgBoxStyle.Information)
            Exit Sub
        End If
        Me.mSelections.SortSelections(Common.SORT_ORDER.ROW)
        ' With 10 items the last index is 9, so a selection on row 9 blocks the whole move.
        If Me.mSelections.SortedThings(Me.mSelections.Count()).Row >= BIs.Count() - 1 Then
            'at bottom of grid
            Exit Sub
        End If
        For i = mSelections.Count() To 1 Step -1
            S = Me.mSelections.SortedThings(i)
            j = S.Row
            BIs.MoveItem(j, j + 1)
        Next
        ' The grid rows are reselected one lower before UpdateDisplay. Its UpdateDGVSelectionList
        ' and RestoreDGVSelections calls then keep the moved items selected.
        DGV.ClearSelection()
        For j = 1 To mSelections.Count()
            S = Me.mSelections.Item(j)
            i = S.Row
            DGV.Rows(i + 1).Selected = True
        Next
        BIs.ItemChanged(True)
        UpdateDisplay()
    End Sub

    ''' <summary>
    ''' Mirrors MoveDown. Nothing moves if row 0 is selected; otherwise the selection is walked from
    ''' the top row down, each item goes one row up, and the grid rows one higher are reselected.
    ''' </summary>
    Public Sub MoveUp() Implements MelsaTro.IChildForm.MoveUp
        Dim i As Integer
        Dim j As Integer
        Dim EO As Object
        Dim S As clsSelectionClass.clsSelection
        If Me.mSelections.Count() = 0 Then
            EO = Nothing
            Common.DisplayMessage(EO, "No row selected", MsgBoxStyle.Information)
            Exit Sub
        End If
        Me.mSelections.SortSelections(Common.SORT_ORDER.ROW)
        If Me.mSelections.SortedThings(1).Row = 0 Then
            'at top of grid
            Exit Sub
        End If
        For j = 1 To mSelections.Count()
            S = Me.mSelections.SortedThings(j)
            i = S.Row
            BIs.MoveItem(i, i - 1)
        Next
        DGV.ClearSelection()
        For j = 1 To mSelections.Count()
            S = Me.mSelections.Item(j)
            i = S.Row
            DGV.Rows(i - 1).Selected = True
        Next
        BIs.ItemChanged(True)
        UpdateDisplay()
    End Sub

    Public Property ParentMDI() As Form Implements MelsaTro.IChildForm.ParentMDI
        Get
            Return MdiParent
        End Get
        Set(ByVal value As Form)
            MdiParent = value
        End Set
    End Property

    ''' <summary>
    ''' Works in two modes. While an edit dialog's text box is active and the clipboard holds text,
    ''' the trimmed text replaces the box's whole content. Otherwise it reads rows from the private
    ''' clipboard format written by CopyChildItem and CutChildItem and adds one item per non-blank
    ''' line.
    ''' </summary>
    Public Sub PasteChildItem() Implements MelsaTro.IChildForm.PasteChildItem
        Dim out() As String
        Dim ItemBeforeWhichToPaste As Boolean = False
        Dim bi As clsBIClass.clsBudgetItem
        Dim i As Integer = 0
        Dim Lines As String = ""
        Dim UsingCSV1 As Boolean = False
        Dim StartItem As String = ""
        Dim J As Integer = 0
        Dim SIS As Common.SELECTED_ITEM_STATUS
        SIS = SelectedItemStatus()
        If (SIS = Common.SELECTED_ITEM_STATUS.TEXT_BOX Or
          SIS = Common.SELECTED_ITEM_STATUS.ONE_ROW_AND_TEXT_BOX Or
          SIS = Common.SELECTED_ITEM_STATUS.TWO_OR_MORE_ROWS_AND_TEXT_BOX) AndAlso My.Computer.Clipboard.ContainsText() Then
            Dim EBISC, ECSC As Control
            Dim DestTextBox As TextBox
            Try
                EBISC = Me.mEBI?.ActiveControl
                ECSC = Me.mEC?.ActiveControl
            Catch
                EBISC = Nothing
                ECSC = Nothing
            End Try
            If EBISC IsNot Nothing Then
                If TypeOf (EBISC) Is TextBox Then
                    DestTextBox = DirectCast(EBISC, TextBox)
                    DestTextBox.Text = Trim(My.Computer.Clipboard.GetText())
                Else
                    Dim EO As Object
                    EO = Nothing
                    Common.DisplayMessage(EO, "Cannot paste text in textbox", MsgBoxStyle.Exclamation)
                End If
            ElseIf (ECSC IsNot Nothing) Then
                If TypeOf (ECSC) Is TextBox Then
                    DestTextBox = DirectCast(ECSC, TextBox)
                    DestTextBox.Text = Trim(My.Computer.Clipboard.GetText())
                Else
                    Dim EO As Object
                    EO = Nothing
                    Common.DisplayMessage(EO, "Cannot paste text in textbox", MsgBoxStyle.Exclamation)
                End If
            Else
                Dim EO As Object
                EO = Nothing
                Common.DisplayMessage(EO, "Cannot find active text box", MsgBoxStyle.Exclamation)
            End If
            Exit Sub
        End If

        ' With a selection, pasted items start at index J, the first selected row, and J grows by
        ' one per line so the items keep their clipboard order. With no selection, each item is
        ' added with -1.
        If Me.mSelections.Count() > 0 Then
            J = Me.mSelections.Item(1).Row
        Else
            ItemBeforeWhichToPaste = True
        End If

        ' StartItem "1.0" is passed to ReadCSVLine for every line read from this format.
        If My.Computer.Clipboard.ContainsData(Common.BUDGETDATA10) = True Then
            StartItem = "1.0"
            Lines = My.Computer.Clipboard.GetData(Common.BUDGETDATA10)
            UsingCSV1 = True
        End If
        If UsingCSV1 Then
            ' Appending CR LF and splitting on CR leaves an LF at the start of every piece after
            ' the first, and the loop below strips it. For "A" CR LF "B" CR LF the pieces become
            ' "A", "B" and two empty pieces, which the Trim test skips.
            out = Split(Lines + vbCrLf, vbCr)
            For i = 0 To UBound(out)
                If Mid(out(i), 1, 1) = vbLf Then
                    out(i) = Mid(out(i), 2)
                End If
            Next
            For i = 0 To UBound(out)
                If Trim(out(i)) <> "" Then
                    If ItemBeforeWhichToPaste Then
                        bi = BIs.Add(-1)
                    Else
                        bi = BIs.Add(J)
                        J += 1
                    End If
                    bi.ReadCSVLine(out(i), StartItem)
                End If
            Next
        Else
            Dim EO As New Object
            EO = Nothing
            Common.DisplayMessage(EO, "No usable data on clipboard", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        UpdateDisplay()
    End Sub

    ''' <summary>
    ''' The fonts are built before the page settings so that layout code such as GetSizes and
    ''' DrawBudgetSummary can measure with mFont. The PrintDocument made from the saved page setup
    ''' is named after the window and disposed whether or not printing succeeds.
    ''' </summary>
    Public Sub Print() Implements MelsaTro.IChildForm.Print
        Try
            Me.GetFonts()
            mPD = Common.GetPageSettings(Common.gSettings.BudgetPageSetupData)
            mPD.DocumentName = Me.FormName
            mPD.Print()
        Catch
            Dim EO = Err()
            Common.DisplayMessage(EO, "Problem printing budget data", MsgBoxStyle.Exclamation)
        Finally
            mPD.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same setup as Print but hands the document to a PrintPreviewDialog. Both the
    ''' document and the dialog are disposed afterwards.
    ''' </summary>
    Public Sub PrintPreview() Implements MelsaTro.IChildForm.PrintPreview
        Dim PD As New PrintPreviewDialog
        Try
            Me.GetFonts()
            mPD = Common.GetPageSettings(Common.gSettings.BudgetPageSetupData)
            PD.Document = mPD
            PD.ShowDialog()
        Catch
            Dim EO = Err()
            Common.DisplayMessage(EO, "Problem previewing budget data", MsgBoxStyle.Exclamation)
        Finally
            mPD.Dispose()
            PD.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the list with a fresh one linked to the account form's transactions, and takes the
    ''' starting balance backup before reading the file. MyAccountForm must therefore already exist;
    ''' the Load handler creates it. Returns what ReadBIs reports, or False after showing its error.
    ''' </summary>
    Public Function ReadItems() As Boolean Implements MelsaTro.IChildForm.ReadItems
        Me.BIs = New clsBIClass.clsBudgetItems
        BIs.ATs = MyAccountForm.AccountTransactions
        mszStartingBalanceBackup = Me.BIs.ATs.StartingBalance
        Try
            Return Me.BIs.ReadBIs(Me.mszFileName)
        Catch
            Common.DisplayMessage(Err, "Cannot read " & Me.mszFileName, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Both save routines write through the list: transactions go to the name the caller passes,
    ''' and items go to mszFileName.
    ''' </summary>
    Public Sub SaveAcctTransactions(ByVal szFilename As String) Implements MelsaTro.IChildForm.SaveAcctTransactions
        Me.BIs.ATs.Save(szFilename)
    End Sub

    Public Sub SaveItems() Implements MelsaTro.IChildForm.SaveItems
        Me.BIs.SaveBIs(Me.mszFileName)
    End Sub

    ''' <summary>
    ''' Selects grid rows only; mSelections catches up the next time UpdateDGVSelectionList runs.
    ''' </summary>
    Public Sub SelectAll() Implements MelsaTro.IChildForm.SelectAll
        Dim i As Integer
        For i = 0 To BIs.Count() - 1
            DGV.Rows(i).Selected = True
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds mSelections from the grid first. While an edit dialog is open, the answer is
    ''' TEXT_BOX if the active control of the item dialog, or failing that the category dialog, is a
    ''' text box, and NONE otherwise. With no dialog open, it is the status computed by the
    ''' selection list.
    ''' </summary>
    Public Function SelectedItemStatus() As Common.SELECTED_ITEM_STATUS Implements MelsaTro.IChildForm.SelectedItemStatus
        Dim EBISC, ECSC As Control

        Me.UpdateDGVSelectionList()
        'Check to see whether text box is selected in DGV. If so, that is what's selected
        If Me.mbEditing Then
            EBISC = Me.mEBI?.ActiveControl
            ECSC = Me.mEC?.ActiveControl
            If EBISC IsNot Nothing Then
                If TypeOf (EBISC) Is TextBox Then
                    Return Common.SELECTED_ITEM_STATUS.TEXT_BOX
                Else
                    Return Common.SELECTED_ITEM_STATUS.NONE
                End If
            ElseIf ECSC IsNot Nothing Then
                If TypeOf (ECSC) Is TextBox Then
                    Return Common.SELECTED_ITEM_STATUS.TEXT_BOX
                Else
                    Return Common.SELECTED_ITEM_STATUS.NONE
                End If
            Else
                Return Common.SELECTED_ITEM_STATUS.NONE
            End If
        Else
            Return (mSelections.Status)
        End If
    End Function

    ''' <summary>
    ''' The getter gives the first selection's row, or the parked selection's, or -1 with none. The
    ''' setter ignores values outside the grid, scrolls only when the row lies outside the visible
    ''' span, and selects that one row. It then parks the selection in mSavedSelections with a fresh
    ''' mSelections, the same state DGV_LostFocus leaves, so DGV_GotFocus restores it.
    ''' </summary>
    Public Property SelectedRow() As Integer Implements MelsaTro.IChildForm.SelectedRow
        Get
            If Me.mSelections.Count() > 0 Then
                Return Me.mSelections.Item(1).Row
            ElseIf Me.mSavedSelections IsNot Nothing AndAlso Me.mSavedSelections.Count() > 0 Then
                ' The setter parks its selection until the grid has the focus again.
                Return Me.mSavedSelections.Item(1).Row
            Else
                Return -1
            End If
        End Get
        Set(ByVal Value As Integer)
            Dim i, j As Integer
            If Value < 0 Or Value >= DGV.Rows.Count Then Exit Property
            i = DGV.FirstDisplayedScrollingRowIndex
            j = DGV.DisplayedRowCount(False)
            DGV.ClearSelection()
            ' With rows 10 to 29 visible, i is 10 and j is 20. A value of 35 scrolls row 35 to the
            ' top, while a value of 15 causes no scroll.
            If Value < i Or Value > (i + j) Then
                VSB.Value = Value
                DGV.FirstDisplayedScrollingRowIndex = Value
            End If
            DGV.Rows(Value).Selected = True
            DGV.Refresh()
            UpdateDGVSelectionList()
            mSavedSelections = Me.mSelections
            mSelections = New clsSelectionClass.clsSelections
        End Set
    End Property

    ''' <summary>
    ''' Reorders a block of two or more contiguously selected rows within BIs.BIList. It first makes
    ''' a copy of the selections in which every entry after the first whose item is not NORMAL
    ''' takes, as its SortableDate, the start date of the selection before it.
    ''' </summary>
    Public Sub SortSelection() Implements MelsaTro.IChildForm.SortSelection
        Dim i, j, MinRow, MaxRow, NumSelections, SelRow As Integer
        Dim TempSelections As New clsSelectionClass.clsSelections
        Dim TempS As clsSelectionClass.clsSelection

        NumSelections = mSelections.Count()
        If NumSelections < 2 Then Exit Sub
        'Select only rows to sort and sort them
        mSelections.SortSelections(Common.SORT_ORDER.ROW)
        TempS = TempSelections.Add(-1)
        mSelections.SortedThings(1).Copy(TempS)
        For i = 2 To mSelections.Count()
            TempS = TempSelections.Add(-1)
            mSelections.SortedThings(i).Copy(TempS)
            If BIs.Item(mSelections.SortedThings(i).RowID).Mode <> Common.BIMODE.NORMAL Then
                TempS.SortableDate = BIs.Item(mSelections.SortedThings(i - 1).RowID).StartDate
            End If
        Next
        TempSelections.SortSelections(Common.SORT_ORDER.ROW)

        'Verify that rows are contiguous
        For i = 1 To TempSelections.Count() - 1
            ' Contiguity check on the rows sorted in order: rows 4, 5 and 6 pass, but rows 4 and 6
            ' raise error 1000 before the list is touched.
            j = TempSelections.SortedThings(i).Row
            SelRow = TempSelections.SortedThings(i + 1).Row
            If j <> (SelRow - 1) Then
                Err.Raise(1000, "frmBudgetChild.SortSelection", "Selection is not contiguous")
            End If
        Next

        'Sort BIList
        MinRow = TempSelections.SortedThings(1).Row
        MaxRow = TempSelections.SortedThings(TempSelections.Count()).Row
        TempSelections.SortSelections(Common.SORT_ORDER.NONE)
        ' Positions MinRow to MaxRow receive the IDs in the order SortSelections(NONE) leaves, and
        ' each item's Row and grid selection are set to its new position. For MinRow 4, the first
        ' ID goes to index 4 and the second to index 5.
        For j = MinRow To MaxRow
            i = j - MinRow + 1
            BIs.BIList(j) = TempSelections.SortedThings(i).RowID
            Me.BIs.Item(TempSelections.SortedThings(i).RowID).Row = j
            DGV.Rows(j).Selected = True
        Next

        'redo display
        Me.BIs.Dirty(True)
        UpdateDisplay()
    End Sub

    ''' <summary>
    ''' CopyGroup enables copy, cut, delete and edit together, and PasteGroup enables paste.
    ''' </summary>
    Public Sub UpdateContextMenus(ByVal CopyGroup As Boolean, ByVal EditGroup As Boolean, ByVal MoveGroup As Boolean, ByVal PasteGroup As Boolean, ByVal SelectAllGroup As Boolean, ByVal SlaveGroup As Boolean) Implements MelsaTro.IChildForm.UpdateContextMenus
        Me.mnuCopy.Enabled = CopyGroup
        Me.mnuCut.Enabled = CopyGroup
        Me.mnuDelete.Enabled = CopyGroup
        Me.mnuEdit.Enabled = CopyGroup
        Me.mnuPaste.Enabled = PasteGroup
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from BIs.BIList, keeping the selection, scroll position and column widths,
    ''' then recomputes the transactions and the four balance boxes. It also writes each item's Row,
    ''' which the add, insert, move and selection code rely on afterwards. It does nothing in design
    ''' mode, before Load has finished, or before the grid has columns.
    ''' </summary>
    Public Sub UpdateDisplay() Implements MelsaTro.IChildForm.UpdateDisplay
        Dim C As Control = Nothing
        Dim ColWidths() As String = New String() {}
        Dim col As DataGridViewColumn
        Dim FirstColumn, FirstRow, i, k, ColWidth As Integer
        Dim szColWidths As String = ""
        Dim Values As Object() = Nothing
        Dim x As Boolean = False
        Dim Frequency As String = ""

        If Me.mbInDesignMode Then Exit Sub
        If Not mbFormLoadComplete Then Exit Sub

        'Nothing to update until the grid has columns
        If Me.DGV.ColumnCount <= 0 Then
            Exit Sub
        End If

        'Save all of the column widths and the scroll position
        C = Me.ActiveControl
        ' The selected grid rows are turned into item IDs here, before the rows are rewritten.
        ' RestoreDGVSelections then selects those IDs again at their new rows.
        UpdateDGVSelectionList()
        FirstColumn = DGV.FirstDisplayedScrollingColumnIndex
        If FirstColumn < 0 Then
            FirstColumn = 0
        End If
        FirstRow = DGV.FirstDisplayedScrollingRowIndex
        ' The widths are captured as "w|w|...|" before the reload and reapplied after it, so the
        ' reload leaves the grid with the widths it had.
        For i = 0 To DGV.ColumnCount - 1
            szColWidths = szColWidths + DGV.Columns(i).Width.ToString + "|"
        Next

        'Redraw the grid
        If BIs IsNot Nothing Then
            ' An empty list only empties the grid; the period and the balances are shown either way.
            If BIs.Count() = 0 Then
                DGV.Rows.Clear()
            Else
                DGV.SuspendLayout()

                'Load all of the rows into the grid
                If BIs.Count() <> DGV.Rows.Count Then
                    DGV.Rows.Clear()
                End If
                For i = 0 To UBound(BIs.BIList)
                    Dim B As clsBIClass.clsBudgetItem
                    B = Me.BIs.Item(BIs.BIList(i))
                    ' This is where each item's Row is kept equal to its position in BIList.
                    B.Row() = i
                    If B.Mode = Common.BIMODE.CATEGORY Then
                        Values = {B.Comments, "", "", "", "", "", "", "", False, False, False, False, False, "", ""}
                    Else
                        Frequency = GetFreq(BIs.Item(BIs.BIList(i)))
                        Values = New Object() {B.StartDate, B.EndDate, B.TType, Frequency, B.Offset, B.Description, B.Amount, B.Comments, B.AvoidSaturday, B.AvoidSunday, B.SameWeekAndDay, B.LastWeekOfMonth, B.VariableAmount, B.WeekOfMonth, B.Amount2}
                    End If
                    If BIs.Count() <> DGV.Rows.Count Then
                        DGV.Rows.Insert(i, Values)
                    Else
                        For k = 0 To DGV.ColumnCount - 1
                            DGV.Rows(i).Cells(k).Value = Values(k)
                        Next
                    End If
                    ' Rows of type "D" alternate between two custom colours, and all other rows
                    ' between LemonChiffon and White. x flips on every row, categories included,
                    ' so the stripes follow grid position.
                    If BIs.Item(BIs.BIList(i)).TType = "D" Then
                        If x Then
                            DGV.Rows(i).DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(255, 174, 203, 165)
                        Else
                            DGV.Rows(i).DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(255, 199, 218, 192)
                        End If
                    Else
                        If x Then
                            DGV.Rows(i).DefaultCellStyle.BackColor = System.Drawing.Color.LemonChiffon
                        Else
                            DGV.Rows(i).DefaultCellStyle.BackColor = System.Drawing.Color.White
                        End If
                    End If
                    x = Not x
                    B = Nothing
                Next
                DGV.ResumeLayout()

                'Resize grid rows
                DGV.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
                DGV.Invalidate()

                'Set the width of all the columns
                ColWidths = szColWidths.Split("|")
                For i = 0 To DGV.Columns.Count - 1
                    col = DGV.Columns(i)
                    ' Val of the empty piece after the last bar gives 0, and a width of 0 is never
                    ' applied.
                    ColWidth = Val(ColWidths(i))
                    If ColWidth > 0 Then
                        col.Width = ColWidth
                    End If
                Next

                'Restore selections, rows and columns
                Me.RestoreDGVSelections()
                ' Setting the first displayed row or column raises an error when the old index is
                ' not valid for the new grid. The error is ignored and the grid keeps its own
                ' position.
                Try
                    If FirstRow > 0 Then Me.DGV.FirstDisplayedScrollingRowIndex = FirstRow
                Catch
                    'do nothing
                End Try
                Try
                    Me.DGV.FirstDisplayedScrollingColumnIndex = FirstColumn
                Catch
                    'do nothing
                End Try

                ' With 15 columns, HSB.Maximum is 14 and LargeChange is 7.
                Me.HSB.Maximum = Me.DGV.Columns.Count - 1
                Me.HSB.LargeChange = CInt(Me.HSB.Maximum / 2)


                Me.VSB.Maximum = Me.DGV.Rows.Count - 1
                ' With 20 rows visible out of 50, 20 is less than 100, so LargeChange is 10. Only
                ' when the displayed count reaches twice the row count does LargeChange take the
                ' whole displayed count.
                If DGV.DisplayedRowCount(False) < (2 * DGV.Rows.Count) Then
                    Me.VSB.LargeChange = CInt(DGV.DisplayedRowCount(False) / 2)
                Else
                    Me.VSB.LargeChange = DGV.DisplayedRowCount(False)
                End If
            End If

            'Display the top and bottom dates on screen and calculate the totals
            Me.cmdStartDate.Text = Me.BIs.StartDate
            Me.cmdEndDate.Text = Me.BIs.EndDate

            ' Transactions are regenerated on every redraw, so any edit, move or date change
            ' shows up in the balances here. When TransactionsOK is False, all four boxes show
            ' "??".
            Me.BIs.GenerateTransactions()
            If Me.BIs.TransactionsOK Then
                Me.BIs.ATs.CalculateBalance()
                Me.txtMinStartingBalance.Text = Me.BIs.ATs.MinStartingBalance
                Me.txtEndingBalance.Text = Me.BIs.ATs.EndingBalance
                Me.txtStartingBalance.Text = Me.BIs.ATs.StartingBalance
                Me.txtLowestBalance.Text = Me.BIs.ATs.LowestBalance

            Else
                txtMinStartingBalance.Text = "??"
                txtEndingBalance.Text = "??"
                txtStartingBalance.Text = "??"
                txtLowestBalance.Text = "??"
            End If
        End If


    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Adds one code-built control to the form and sets its anchor, position, name, size, text and
    ''' tooltip; Tx becomes both the text and the Tag. Labels get AutoSize only when Size.X is 0 or
    ''' less. Text boxes become multiline with txt_KeyPress attached. Buttons get the content
    ''' alignment.
    ''' </summary>
    Private Sub AddMyControls(ByRef C As Control,
                            ByVal A As AnchorStyles,
                            ByVal Location As Point,
                            ByVal Name As String,
                            ByVal Size As Point,
                            ByVal Tx As String,
                            Optional ByVal ToolTip As String = "",
                            Optional ByVal HA As HorizontalAlignment = HorizontalAlignment.Left,
                            Optional ByVal CA As ContentAlignment = ContentAlignment.MiddleLeft)


        Me.Controls.Add(C)
        C.Anchor = A
        If TypeOf (C) Is Label Then                             ' LABELS:
            With DirectCast(C, Label)                           '  Set alignment
                If Size.X > 0 Then .AutoSize = False
                If Size.X <= 0 Then .AutoSize = True
                .TextAlign = CA
            End With
        ElseIf TypeOf (C) Is TextBox Then                       ' TEXTBOXES:
            With DirectCast(C, TextBox)                         '  Set alignment & enable ENTER key
                .TextAlign = HA
                .Multiline = True                               ' Make textbox multiline
                AddHandler C.KeyPress, AddressOf txt_KeyPress
            End With
        ElseIf TypeOf (C) Is Button Then                        ' BUTTONS:
            With DirectCast(C, Button)                          '  Set alignment
                .TextAlign = CA
            End With
        End If
        C.Location = Location                                   ' Set the location
        C.Name = Name                                           ' Give them meaningful names
        C.Tag = Tx                                              ' and set tag
        C.Size = Size                                           ' and size
        C.Text = Tx                                             ' set their text according to passed contents
        ToolTip1.SetToolTip(C, ToolTip)
    End Sub

    ''' <summary>
    ''' Removes every selected item from the highest row down, then selects the row where the
    ''' topmost deleted item stood, so the next item takes the selection. Deleting rows 3 and 4 of
    ''' 10 leaves D at 3, and row 3 is selected. Deleting only row 9 of 10 gives D = 9, clamped to
    ''' 8. Deleting everything gives -1 and no selection.
    ''' </summary>
    Private Sub DeleteSelection()
        Dim D, i As Integer
        Dim EO As ErrObject
        Dim S As clsSelectionClass.clsSelection

        Try
            If Me.mSelections.Count() > 0 Then
                EO = Nothing
                If Me.mSelections.Count() > 0 Then
                    Me.mSelections.SortSelections(Common.SORT_ORDER.ROW)
                    For i = Me.mSelections.Count() To 1 Step -1
                        S = Me.mSelections.SortedThings(i)
                        D = S.Row
                        Me.BIs.Remove(S.RowID)
                    Next
                    If D >= Me.BIs.Count() Then D = BIs.Count() - 1
                    Me.DGV.ClearSelection()
                    Me.DGV.Refresh()
                    ' The grid still has its old rows here. UpdateDisplay then reads this selected
                    ' index through the new BIList, which now holds the next item at that
                    ' position.
                    If D >= 0 Then Me.DGV.Rows(D).Selected = True
                End If
            End If
            ' Exit Sub inside the Try still runs the Finally, so the grid is redrawn after every
            ' delete, whether it succeeded or not.
            Exit Sub
        Catch
            EO = Nothing
            Common.DisplayMessage(EO, "Problem deleting", MsgBoxStyle.Exclamation)
        Finally
            Me.UpdateDisplay()
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the first column at 70 pixels and sizes every other column to its widest cell, capped
    ''' at 400; a preferred width of 520 becomes 400. The result goes through
    ''' mszColumnWidths and SetColumnWidths like any other width string, but it is not stored in the
    ''' settings.
    ''' </summary>
    Private Sub FitColumnWidths()
        Dim i As Integer
        Common.Status("Fitting Column Widths")
        Me.mszColumnWidths = Common.MINDATECOLWIDTH & "|"
        For i = 1 To DGV.Columns.Count - 1
            Dim X As Integer
            Me.DGV.AutoResizeColumn(i, DataGridViewAutoSizeColumnMode.AllCells)
            X = Me.DGV.Columns(i).Width
            If X > 400 Then X = 400
            mszColumnWidths += X.ToString + "|"
        Next
        Me.SetColumnWidths()
        Common.Status("")
    End Sub

    ''' <summary>
    ''' Builds the regular print font from the budget page setup's name and point size, plus a bold
    ''' copy of it, for the layout and printing code.
    ''' </summary>
    Private Sub GetFonts()
        mFont = New Font(Common.gSettings.BudgetPageSetupData.FontName, Common.gSettings.BudgetPageSetupData.FontSize, FontStyle.Regular, GraphicsUnit.Point)
        mFontB = New Font(mFont, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Turns the item's one-letter frequency and its multiplier into grid and print text. "W" with
    ''' multiplier 1 gives "Weekly" and with 2 gives "2 Weeks"; an unknown letter gives an empty
    ''' string.
    ''' </summary>
    Private Function GetFreq(ByVal bi As clsBIClass.clsBudgetItem) As String
        Dim sz As String = ""
        With bi
            Select Case .Frequency
                Case Is = "O"
                    sz = "Once"
                Case Is = "D"
                    If .FreqMultiplier = 1 Then
                        sz = "Daily"
                    Else
                        sz = .FreqMultiplier & " Days"
                    End If
                Case Is = "W"
                    If .FreqMultiplier = 1 Then
                        sz = "Weekly"
                    Else
                        sz = .FreqMultiplier & " Weeks"
                    End If
                Case Is = "M"
                    If .FreqMultiplier = 1 Then
                        sz = "Monthly"
                    Else
                        sz = .FreqMultiplier & " Months"
                    End If
                Case Is = "Y"
                    If .FreqMultiplier = 1 Then
                        sz = "Yearly"
                    Else
                        sz = .FreqMultiplier & " Years"
                    End If
                Case Else
                    sz = ""
            End Select
        End With
        GetFreq = sz
    End Function

    ''' <summary>
    ''' Clearing the string makes SetColumnWidths fall back to 70 pixels for every column.
    ''' </summary>
    Private Sub ResetColumnWidths()
        'Reset grid to default column widths
        Common.Status("Setting Column Widths")
        Me.mszColumnWidths = ""
        SetColumnWidths()
        Common.Status("")
    End Sub

    ''' <summary>
    ''' Reads the widths last stored in the settings by SaveColumnWidths.
    ''' </summary>
    Private Sub RestoreColumnWidths()
        'Restore grid to intial column widths
        Common.Status("Setting Column Widths")
        Me.mszColumnWidths = Common.gSettings.BudgetChildGridColumnWidths
        SetColumnWidths()
        Common.Status("")
    End Sub

    ''' <summary>
    ''' Reselects the items in mSelections by ID. It looks up each item's current Row, which
    ''' UpdateDisplay has just set, and stores that row back in the selection. The current cell
    ''' moves to column 0 of the topmost selected row.
    ''' </summary>
    Private Sub RestoreDGVSelections()
        Dim i, j As Integer
        Dim Id As String
        Dim S As clsSelectionClass.clsSelection
        Me.DGV.ClearSelection()

        If Me.mSelections.Count() > 0 Then
            Me.mSelections.SortSelections(Common.SORT_ORDER.ROW)
            ' Mono's CurrentCell setter clears the other selected rows, so it comes first.
            Me.DGV.CurrentCell = Me.DGV.Rows(Me.BIs.Item(Me.mSelections.SortedThings(1).RowID).Row).Cells(0)
            For i = 1 To Me.mSelections.Count()
                S = Me.mSelections.SortedThings(i)
                Id = S.RowID
                j = Me.BIs.Item(Id).Row
                Me.mSelections.SortedThings(i).Row = j
                Me.DGV.Rows(j).Selected = True
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes the current widths as "w|w|...|" into the settings, the same string that
    ''' RestoreColumnWidths and the Load handler read back.
    ''' </summary>
    Private Sub SaveColumnWidths()
        Dim i As Integer
        Me.mszColumnWidths = ""
        For i = 0 To Me.DGV.ColumnCount - 1
            Me.mszColumnWidths = Me.mszColumnWidths & DGV.Columns(i).Width.ToString + "|"
        Next
        Common.gSettings.BudgetChildGridColumnWidths = Me.mszColumnWidths
    End Sub

    ''' <summary>
    ''' Applies mszColumnWidths column by column. A string with no bar becomes "|", and any string
    ''' with fewer pieces than columns is replaced by "70|" for every column, so with 15 columns an
    ''' empty string gives fifteen widths of 70 pixels. A piece that reads as 0 or less leaves its
    ''' column unchanged.
    ''' </summary>
    Private Sub SetColumnWidths()
        Dim c As DataGridViewColumn
        Dim ColWidths() As String = New String() {}
        Dim i, j As Integer
        If InStr(Me.mszColumnWidths, "|") = 0 Then Me.mszColumnWidths = "|"
        ColWidths = Me.mszColumnWidths.Split("|")
        If UBound(ColWidths) < Me.DGV.ColumnCount - 1 Then
            Me.mszColumnWidths = ""
            For i = 0 To Me.DGV.Columns.Count - 1
                Me.mszColumnWidths = Me.mszColumnWidths & "70|"
            Next
        End If
        ColWidths = Me.mszColumnWidths.Split("|")

        For i = 0 To Me.DGV.Columns.Count - 1
            c = Me.DGV.Columns.Item(i)
            j = Val(ColWidths(i))
            If j > 0 Then c.Width = j
        Next
    End Sub

    ''' <summary>
    ''' A numeric name is joined to the type with a space, any other name with a dash. With type
    ''' "Budget", the name "3" gives "Budget 3" and the name "Home" gives "Budget - Home".
    ''' </summary>
    Private Sub SetFormTitle(ByVal szName As String)
        If IsNumeric(szName) Then
            Me.Text = Me.mszFormType & " " & szName
        Else
            Me.Text = Me.mszFormType & " - " & szName
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds mSelections from DGV.SelectedRows. Each entry stores the row index, the matching ID
    ''' from BIs.BIList, the item's start date for date sorting, and the current cell's column,
    ''' which the edit dialog starts on. SelectedRows need not be in row order, so callers sort the
    ''' list before walking it.
    ''' </summary>
    Private Sub UpdateDGVSelectionList()
        Dim i, j As Integer
        Dim S As clsSelectionClass.clsSelection
        mSelections.RemoveAll()
        If Me.DGV.SelectedRows.Count > 0 Then
            For i = 0 To Me.DGV.SelectedRows.Count - 1
                S = mSelections.Add(-1)
                j = Me.DGV.SelectedRows.Item(i).Index
                S.SortableDate = BIs.Item(BIs.BIList(j)).StartDate
                S.RowID = BIs.BIList(j)
                S.Row = j
                S.Column = Math.Max(DGV.CurrentCellAddress.X, 0)
            Next
        End If
    End Sub

#Region "Context menu"

    ''' <summary>
    ''' Add and Insert wrap their command in a status message and turn any exception into a message
    ''' box. The other menu handlers call their command directly.
    ''' </summary>
    Private Sub mnuAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAdd.Click
        Common.Status("Add Item")
        Try
            AddChildItem()
        Catch ex As Exception
            Common.DisplayMessage(Err, "Insert failed", MsgBoxStyle.Exclamation)
        Finally
            Common.Status("")
        End Try
    End Sub

    Private Sub mnuCopyItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        CopyChildItem()
    End Sub

    Private Sub mnuCutItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCut.Click
        CutChildItem()
    End Sub

    Private Sub mnuDeleteItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        DeleteItem()
    End Sub

    Private Sub mnuEditDGV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        EditChildItem()
    End Sub

    Private Sub mnuFitColumnWidths_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFitColumnWidths.Click
        FitColumnWidths()
    End Sub

    Private Sub mnuRestoreColumnWidths_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRestoreColumnWidths.Click
        RestoreColumnWidths()
    End Sub

    Private Sub mnuInsert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInsert.Click
        Common.Status("Inserting Budget Item")
        Try
            InsertChildItem()
        Catch ex As Exception
            Common.DisplayMessage(Err, "Insert failed", MsgBoxStyle.Exclamation)
        End Try
        Common.Status("")
    End Sub

    Private Sub mnuPasteItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        PasteChildItem()
    End Sub

    Private Sub mnuResetColumnWidths_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuResetColumnWidths.Click
        ResetColumnWidths()
    End Sub

    ''' <summary>
    ''' Save As and Save both go through the MDI parent's SaveFile, passing True for Save As and
    ''' False for Save.
    ''' </summary>
    Private Sub mnuSaveAsBudget_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveAs.Click
        Common.Status("Saving Budget As")
        Try
            Dim MDI As frmBudgetMDI = DirectCast(Me.MdiParent, frmBudgetMDI)
            MDI.SaveFile(Me, True)
        Catch
            Common.DisplayMessage(Err, "Error saving file", MsgBoxStyle.Exclamation)
        End Try
        Common.Status("")
    End Sub

    Private Sub mnuSaveBudget_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        Common.Status("Saving Budget")
        Try
            Dim MDI As frmBudgetMDI = DirectCast(Me.MdiParent, frmBudgetMDI)
            MDI.SaveFile(Me, False)
        Catch
            Common.DisplayMessage(Err, "Error saving file", MsgBoxStyle.Exclamation)
        End Try
        Common.Status("")
    End Sub

    Private Sub mnuSetInitialColumnWidths_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveColumnWidths.Click
        SaveColumnWidths()
    End Sub

#End Region

#Region "Controls and their events"

    ''' <summary>
    ''' Print state. mPD is created again for each print, preview or page count call. The widths,
    ''' margins and heights below are in inches; GetSizes and Paginate fill them in, and the drawing
    ''' code reads them.
    ''' </summary>
    Private WithEvents mPD As PrintDocument
    Private msngAmountWidth As Single
    Private msngBudgetSummaryOffset As Single
    Private msngCommentWidth As Single
    Private msngFlagsWidth As Single
    Private msngDateWidth As Single
    Private msngDescWidth As Single
    Private msngFlagsHeight As Single
    Private mFont As Font
    Private mFontB As Font
    Private msngGapWidth As Single
    Private mHAmountRect As RectangleF
    Private mHCommRect As RectangleF
    Private mHDescRect As RectangleF
    Private mHEndRect As RectangleF
    Private mHFlagsRect As RectangleF
    Private mHFreqRect As RectangleF
    Private mHStartRect As RectangleF
    Private mHTTRect As RectangleF
    Private mHDaysAfterRect As RectangleF
    Private mbIsPaginated As Boolean
    Private msngLineHeight As Single
    Private msngMarginBottom As Single
    Private msngMarginLeft As Single
    Private msngMarginRight As Single
    Private msngMarginTop As Single
    Private mintPageCount As Integer
    Private mintPageNumber As Integer
    ''' <summary>
    ''' One entry per page, built by Paginate. Each page lists its items with their Y position,
    ''' measured heights and flags text.
    ''' </summary>
    Private mPages As clsPrintInfo.clsPrintItems
    Private msngPaperHeight As Single
    Private msngPaperWidth As Single
    Private msngSpaceAfter As Single
    ''' <summary>
    ''' Paginate sets up mSF on every layout. DrawBudgetSummary clones mSF and mSFRight instead of
    ''' changing them.
    ''' </summary>
    Private mSF As New StringFormat
    Private mSFCenter As StringFormat
    Private mSFRight As New StringFormat With {.Alignment = StringAlignment.Far}
    Private msngTextWidth As Single
    Private msngTTWidth As Single
    Private msngYOffset As Single
    ''' <summary>
    ''' Points per inch, used to turn the font size in points into a line height in inches.
    ''' </summary>
    Private Const PPI As Single = 72

    ''' <summary>
    ''' Lets the user pick a new end date. If the start date is then later than the end, the start
    ''' is set to the same date and the user is told. The grid and balances are redrawn at the end,
    ''' whatever happened.
    ''' </summary>
    Private Sub cmdEndDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEndDate.Click
        Dim D1, D2 As Date
        Dim dlg As New dlgPickDate
        If Me.mbInDesignMode Then Exit Sub
        Common.Status("Editing End Date")
        Dim EO As ErrObject
        Try
            dlg.HideCheckBoxes(True, True, True)
            dlg.PickedDate = Me.BIs.EndDate
            dlg.Title = "Pick End Date"
            Try
                dlg.ShowDialog()
            Catch
                dlg.Dispose()
                EO = Err()
                Common.DisplayMessage(EO, "Cannot Pick Date", MsgBoxStyle.Critical)
                Exit Sub
            End Try
            If dlg.DialogResult <> DialogResult.OK Then Exit Try

            ' The picked value is read as a string and converted with CType, so it must be date
            ' text that the current culture can parse.
            Dim R As String = dlg.PickedDate
            D1 = CType(R, Date)
            D2 = CType(Me.BIs.StartDate, Date)
            Me.BIs.EndDate = R
            Me.cmdEndDate.Text = Me.BIs.EndDate
            If D2 > D1 Then
                Me.BIs.StartDate = Me.BIs.EndDate
                EO = Nothing
                Common.DisplayMessage(EO, "Start date changed", MsgBoxStyle.Information)
            End If
        Catch
            EO = Err()
            Common.DisplayMessage(EO, "Error setting end date", MsgBoxStyle.Critical)
        End Try
        dlg.Dispose()
        Common.Status("")
        UpdateDisplay()
    End Sub

    ''' <summary>
    ''' Every activation redraws the grid and balances, so they reflect the list whenever the window
    ''' comes to the front.
    ''' </summary>
    Private Sub frmBudgetChild_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        UpdateDisplay()
    End Sub

#Region "Form"
    ''' <summary>
    ''' Cancels at once if the MDI parent already has a close cancelled. Otherwise an unsaved list
    ''' brings up a Yes, No or Cancel prompt: Yes saves through the MDI parent, No marks the window
    ''' to close without saving, and Cancel stops this close and sets the parent's flag. If the
    ''' close goes ahead, the linked account form is closed as well.
    ''' </summary>
    Private Sub frmBudgetChild_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim MDI As frmBudgetMDI = DirectCast(Me.MdiParent, frmBudgetMDI)
        If Common.gSettings.Trace Then Trace.WriteLine("FormClosing1 " & Me.FormName & " CancelClose=" & MDI.CancelFormClose & " IsDirty=" & Me.IsDirty)
        If MDI.CancelFormClose Then
            e.Cancel = True
        Else
            If Not mbCloseWithoutSaving Then
                If Me.IsDirty Then
                    Select Case MsgBox("Save " & Me.FormName & " before closing?", MsgBoxStyle.YesNoCancel, "Budget Planner")
                        Case MsgBoxResult.Yes
                            MDI.SaveFile(Me, False)
                            ' A save that failed or was cancelled keeps the window open.
                            If Me.IsDirty Then e.Cancel = True
                        Case MsgBoxResult.No
                            mbCloseWithoutSaving = True
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            MDI.CancelFormClose = True
                        Case Else
                            'do nothing
                    End Select
                End If
            End If

            If Not e.Cancel Then
                Try
                    ' The account form is flagged to close without saving before the MDI parent
                    ' closes it. Any error here, such as a missing account form, is ignored.
                    Me.MyAccountForm.CloseWithoutSaving = True
                    MDI.CloseChildForm(MyAccountForm, True)
                    MyAccountForm = Nothing
                Catch
                    'do nothing
                End Try
            End If
        End If
        If Common.gSettings.Trace Then Trace.WriteLine("FormClosing2 " & Me.FormName & " e.cancel=" & e.Cancel & " IsDirty=" & Me.IsDirty)
    End Sub

    Private Sub frmBudgetChild_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        UpdateDisplay()
    End Sub

    ''' <summary>
    ''' PageDown and PageUp move the vertical bar by one screen of rows, clamped to its range. If
    ''' anything was selected, the first row now visible is selected; the scroll is then applied
    ''' through VSB_Scroll. With VSB at 10, 20 rows visible and 25 items, 10 + 20 exceeds 24, so the
    ''' bar goes to its maximum.
    ''' </summary>
    Private Sub frmBudgetChild_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, cmdEndDate.KeyDown, cmdStartDate.KeyDown, DGV.KeyDown, txtStartingBalance.KeyDown
        If e.KeyCode = Keys.PageDown Then
            e.Handled = True
            If (Me.VSB.Value + Me.DGV.DisplayedRowCount(False)) > Me.BIs.Count() - 1 Then
                VSB.Value = VSB.Maximum
            Else
                VSB.Value = VSB.Value + Me.DGV.DisplayedRowCount(False)
            End If
            Dim E2 As ScrollEventArgs = Nothing
            If Me.mSelections.Count() > 0 Then
                DGV.ClearSelection()
                DGV.Rows(VSB.Value).Selected = True
            End If
            VSB_Scroll(Nothing, E2)
        ElseIf e.KeyCode = Keys.PageUp Then
            e.Handled = True
            If (Me.VSB.Value - Me.DGV.DisplayedRowCount(False)) < Me.VSB.Minimum Then
                VSB.Value = VSB.Minimum
            Else
                VSB.Value = VSB.Value - Me.DGV.DisplayedRowCount(False)
            End If
            Dim E2 As ScrollEventArgs = Nothing
            If Me.mSelections.Count() > 0 Then
                DGV.ClearSelection()
                DGV.Rows(VSB.Value).Selected = True
            End If
            VSB_Scroll(Nothing, E2)
        End If

    End Sub

    ''' <summary>
    ''' Builds the whole window in code. It creates the list and the linked account form first,
    ''' because later redraws read BIs.ATs. Then come the top controls, the scroll bars and grid,
    ''' the fifteen columns, the widths from the settings and the default "??" balances.
    ''' mbFormLoadComplete is set only at the end.
    ''' </summary>
    Private Sub frmBudgetChild_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer
        Dim SZ As String
        Dim c As DataGridViewTextBoxColumn
        Dim cb As DataGridViewCheckBoxColumn

        Me.BIs = New clsBIClass.clsBudgetItems
        CreateAccountForm()

        Me.WindowState = FormWindowState.Normal

        'Make the window very small while working with it
        Me.Width = 600
        Me.Height = 400

        MyBase.AutoScroll = False

        ' Set the back color to white
        MyBase.BackColor = Color.White

        ' Create collection of selections
        Me.mSelections = New clsSelectionClass.clsSelections

        ' Add all of the controls
        AddMyControls(cmdStartDate, AnchorStyles.Left + AnchorStyles.Top, New Point(54, 4), "cmdStartDate", New Point(74, 21), "", "Set Start Date of Budget", HorizontalAlignment.Left, ContentAlignment.MiddleCenter)
        AddMyControls(txtStartingBalance, AnchorStyles.Left + AnchorStyles.Top, New Point(229, 5), "txtStartingBalance", New Point(78, 19), "", "Set Starting Balance", HorizontalAlignment.Right, ContentAlignment.MiddleLeft)
        AddMyControls(txtMinStartingBalance, AnchorStyles.Left + AnchorStyles.Top, New Point(429, 9), "txtMinStartingBalance", New Point(78, 15), "", "Minimum Balance at Beginning of Budget Period", HorizontalAlignment.Right, ContentAlignment.MiddleLeft)
        AddMyControls(lblSD, AnchorStyles.Left + AnchorStyles.Top, New Point(0, 7), "lblSD", New Point(55, 13), "Start Date", , HorizontalAlignment.Left, ContentAlignment.TopLeft)
        AddMyControls(lblSB, AnchorStyles.Left + AnchorStyles.Top, New Point(143, 7), "lblSB", New Point(85, 13), "Starting Balance", , HorizontalAlignment.Left, ContentAlignment.TopLeft)
        AddMyControls(lblMSB, AnchorStyles.Left + AnchorStyles.Top, New Point(324, 8), "lblMSB", New Point(105, 13), "Min Starting Balance", , HorizontalAlignment.Right, ContentAlignment.MiddleLeft)

        AddMyControls(cmdEndDate, AnchorStyles.Left + AnchorStyles.Top, New Point(54, 30), "cmdEndDate", New Point(74, 21), "", "Set End Date of Budget", HorizontalAlignment.Left, ContentAlignment.MiddleCenter)
        AddMyControls(txtEndingBalance, AnchorStyles.Left + AnchorStyles.Top, New Point(229, 30), "txtEndingBalance", New Point(75, 15), "", "Balance at End of Budget Period", HorizontalAlignment.Right, ContentAlignment.MiddleLeft)
        AddMyControls(txtLowestBalance, AnchorStyles.Left + AnchorStyles.Top, New Point(429, 30), "txtLowestBalance", New Point(78, 15), "", "Lowest Balance in Budget Period", HorizontalAlignment.Right, ContentAlignment.MiddleLeft)
        AddMyControls(lblED, AnchorStyles.Left + AnchorStyles.Top, New Point(2, 32), "lblED", New Point(52, 13), "End Date", , HorizontalAlignment.Left, ContentAlignment.TopLeft)
        AddMyControls(lblEB, AnchorStyles.Left + AnchorStyles.Top, New Point(148, 32), "lblEB", New Point(76, 13), "Ending Balace", , HorizontalAlignment.Left, ContentAlignment.TopLeft)
        AddMyControls(lblLB, AnchorStyles.Left + AnchorStyles.Top, New Point(345, 32), "lblLB", New Point(83, 13), "Lowest Balance", , HorizontalAlignment.Left, ContentAlignment.TopLeft)

        'Create Scroll Bars
        HSB = New HScrollBar
        VSB = New VScrollBar
        DGV = New DataGridView
        Controls.Add(HSB)
        Controls.Add(VSB)
        Controls.Add(DGV)


        'Position the scroll bars and the grid
        AddMyControls(HSB, AnchorStyles.Bottom + AnchorStyles.Right + AnchorStyles.Left, New Point(0, Me.ClientSize.Height - SBSIZE), "HSB", New Point(Me.ClientSize.Width - SBSIZE, SBSIZE), "")
        AddMyControls(VSB, AnchorStyles.Top + AnchorStyles.Bottom + AnchorStyles.Right, New Point(Me.ClientSize.Width - SBSIZE, TOPHEIGHT), "VSB", New Point(SBSIZE, Me.ClientSize.Height - TOPHEIGHT), "")
        AddMyControls(DGV, AnchorStyles.Top + AnchorStyles.Bottom + AnchorStyles.Left + AnchorStyles.Right, New Point(0, TOPHEIGHT), "DGV", New Point(Me.ClientSize.Width - SBSIZE, Me.ClientSize.Height - SBSIZE - TOPHEIGHT - 1), "")

        'Get help file references
        HelpCommon.GetHelp("B_", Me, HelpProvider1)

        HSB.Minimum = 0
        VSB.Minimum = 0

        ' The three computed balances are read-only and borderless; only the starting balance can
        ' be typed in.
        txtEndingBalance.ReadOnly = True
        txtLowestBalance.ReadOnly = True
        txtMinStartingBalance.ReadOnly = True
        txtEndingBalance.BorderStyle = BorderStyle.None
        txtLowestBalance.BorderStyle = BorderStyle.None
        txtMinStartingBalance.BorderStyle = BorderStyle.None
        txtStartingBalance.TabIndex = 0
        cmdStartDate.TabIndex = 1
        cmdEndDate.TabIndex = 2
        txtEndingBalance.TabIndex = 3
        txtMinStartingBalance.TabIndex = 4
        txtLowestBalance.TabIndex = 5
        DGV.TabIndex = 6

        'Set alignment
        Dim centerStyle As New DataGridViewCellStyle
        Dim leftStyle As New DataGridViewCellStyle
        centerStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        leftStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        centerStyle.WrapMode = DataGridViewTriState.False
        leftStyle.WrapMode = DataGridViewTriState.False

        'Set basic properties of DGV
        With DGV
            ' Users cannot add, delete, reorder or directly edit rows, so every change goes
            ' through the dialogs and commands and grid row i keeps matching BIs.BIList(i). The
            ' grid's own scroll bars are off; HSB and VSB drive its first displayed row and column
            ' instead.
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowDrop = False
            .AllowUserToResizeRows = False
            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.None
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .MultiSelect = True
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .ScrollBars = ScrollBars.None
            .StandardTab = True
        End With

        'Set the alignment for all header columns
        Dim columnsStyle As New DataGridViewCellStyle
        columnsStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        columnsStyle.WrapMode = DataGridViewTriState.True
        DGV.ColumnHeadersDefaultCellStyle = columnsStyle

        ' The column order must match the Values arrays in UpdateDisplay. Indexes 0 to 14 hold
        ' start, end, type, frequency text, offset, description, amount, comments, five flags
        ' shown as check boxes, week of month and the second amount.
        Dim Col() As String = {"Start", "End", "Type", "How Often", "Days After", "Description", "Amount", "Comments", "Avoid Saturday", "Avoid Sunday", "Same Week & Day", "Last Week of Month", "Var?", "Week of Month", "Var Amount"}
        For i = 0 To UBound(Col)
            SZ = Col(i)
            Select Case i
                ' Text columns are centred, while description and comments (5 and 7) are left
                ' aligned. NotSortable keeps header clicks from reordering the rows away from
                ' BIList order.
                Case 0, 1, 2, 3, 4, 6, 13, 14
                    c = New DataGridViewTextBoxColumn
                    c.DefaultCellStyle = centerStyle
                    c.Name = SZ
                    c.HeaderText = SZ
                    c.SortMode = DataGridViewColumnSortMode.NotSortable
                    DGV.Columns.Insert(i, c)
                Case 5, 7
                    c = New DataGridViewTextBoxColumn
                    c.DefaultCellStyle = leftStyle
                    c.Name = SZ
                    c.HeaderText = SZ
                    c.SortMode = DataGridViewColumnSortMode.NotSortable
                    DGV.Columns.Insert(i, c)
                Case 8, 9, 10, 11, 12
                    cb = New DataGridViewCheckBoxColumn
                    cb.DefaultCellStyle = centerStyle
                    cb.Name = SZ
                    cb.HeaderText = SZ
                    cb.SortMode = DataGridViewColumnSortMode.NotSortable
                    DGV.Columns.Insert(i, cb)
            End Select
        Next

        DGV.AutoResizeColumnHeadersHeight()
        Me.mszColumnWidths = Common.gSettings.BudgetChildGridColumnWidths
        Me.SetColumnWidths()

        ' Give the controls in the form a context menu
        Me.ContextMenuStrip = Me.CntxtMenu

        'Give the DGV a context menu
        DGV.ContextMenuStrip = CntxtMenu
        ' The design mode entry stays hidden, so it cannot be reached from this menu.
        mnuDesignMode.Visible = False

        'Default the monetary fields
        Me.cmdStartDate.Text = Me.BIs.StartDate
        Me.cmdEndDate.Text = Me.BIs.EndDate

        Me.txtMinStartingBalance.Text = "??"
        Me.txtEndingBalance.Text = "??"
        Me.txtStartingBalance.Text = "??"
        Me.txtLowestBalance.Text = "??"

        ' The window is maximized only after the grid, its columns and the load flag are all in
        ' place.
        Application.DoEvents()
        Me.mbFormLoadComplete = True
        WindowState = FormWindowState.Maximized

    End Sub

    ''' <summary>
    ''' Scrolls one row for every 15 units of wheel delta, against the delta's sign: a delta of 120
    ''' gives -8 and moves eight rows up, and -120 moves eight rows down. The target is clamped to
    ''' the grid's rows and copied to VSB.
    ''' </summary>
    Private Sub frmBudgetChild_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Dim i, RowsToScroll, fV As Integer
        If Me.mbInDesignMode Then
            Exit Sub
        End If
        RowsToScroll = CInt((0 - e.Delta) / 15)
        fV = DGV.FirstDisplayedScrollingRowIndex
        i = fV + RowsToScroll
        If i < 0 Then
            i = 0
        ElseIf i > DGV.Rows.Count - 1 Then
            i = DGV.Rows.Count - 1
        End If
        If Me.DGV.Rows.Count > 0 Then
            DGV.FirstDisplayedScrollingRowIndex = i
            ' A scroll bar's Value may not exceed its Maximum, so the row index is capped there
            ' before assignment.
            If i > Me.VSB.Maximum Then
                Me.VSB.Value = VSB.Maximum
            Else
                Me.VSB.Value = i
            End If
        End If
        DGV.Refresh()
    End Sub

    ''' <summary>
    ''' Reapplies the Load layout formulas on every size change, because the grid and bars are
    ''' placed with explicit sizes.
    ''' </summary>
    Private Sub frmBudgetChild_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize, Me.SizeChanged
        Me.HSB.Location = New Point(0, Me.ClientSize.Height - SBSIZE)
        Me.HSB.Size = New Point(Me.ClientSize.Width - SBSIZE, SBSIZE)
        Me.VSB.Location = New Point(Me.ClientSize.Width - SBSIZE, TOPHEIGHT)
        Me.VSB.Size = New Point(SBSIZE, Me.ClientSize.Height - TOPHEIGHT)
        Me.DGV.Size = New Point(Me.ClientSize.Width - SBSIZE, Me.ClientSize.Height - SBSIZE - TOPHEIGHT - 1)
    End Sub

#End Region
#Region "DGV"

    ''' <summary>
    ''' Double-click editing happens only when the BIDoubleClickToEdit setting is on.
    ''' </summary>
    Private Sub DGV_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        If Me.mbInDesignMode Then Exit Sub
        If Common.gSettings.BIDoubleClickToEdit Then
            EditChildItem()
        End If
    End Sub

    ''' <summary>
    ''' Brings back the selection parked by DGV_LostFocus or by the SelectedRow setter and reselects
    ''' those items. With nothing to restore, the list is rebuilt from the grid.
    ''' </summary>
    Private Sub DGV_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.GotFocus
        'Restore selections if there were any before losing focus
        If Me.mSavedSelections IsNot Nothing Then
            mSelections = mSavedSelections
            ' Items deleted since the selection was parked are dropped from it.
            For i As Integer = mSelections.Count() To 1 Step -1
                If Not BIs.Exists(mSelections(i).RowID) Then mSelections.Remove(mSelections(i).ID)
            Next
        End If

        If Me.mSelections.Count() > 0 Then
            Me.RestoreDGVSelections()
        Else
            UpdateDGVSelectionList()
        End If
    End Sub

    Private Sub DGV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGV.KeyDown
        If Me.mbInDesignMode Then Exit Sub
        ' Enter opens the editor for the selected row and is marked handled.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Enter Then
            EditChildItem()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Parks the current selection and starts an empty list. Commands that run while the grid lacks
    ''' focus therefore rebuild mSelections from the grid first, as EditChildItem and
    ''' SelectedItemStatus do.
    ''' </summary>
    Private Sub DGV_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.LostFocus
        'Remember selections if there were any before losing focus
        Me.mSavedSelections = mSelections
        mSelections = New clsSelectionClass.clsSelections
    End Sub

    ''' <summary>
    ''' Draws over rows after the grid has painted them. Disabled items get a sparse 5 percent hatch
    ''' across the visible columns, inset 2 pixels at top and bottom. Category rows are painted over
    ''' completely with the row background, and their Comments text is drawn in a bold font one
    ''' point larger, centred vertically.
    ''' </summary>
    Private Sub DGV_RowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs) Handles DGV.RowPostPaint
        If Me.mbInDesignMode Then Exit Sub
        ' Rows with no matching BIList entry are skipped.
        If e.RowIndex < 0 Or e.RowIndex > UBound(BIs.BIList) Then Exit Sub

        If BIs.Item(BIs.BIList(e.RowIndex)).Mode = Common.BIMODE.DISABLED Then
            Dim r As Rectangle
            Dim hb As Drawing2D.HatchBrush = Nothing
            Try
                ' The hatch width is the visible columns' total width minus the horizontal scroll
                ' offset, plus one pixel, so it stops at the right edge of the last column as
                ' scrolled.
                r = New Rectangle(0, e.RowBounds.Top + 2, DGV.Columns.GetColumnsWidth(DataGridViewElementStates.Visible) - DGV.HorizontalScrollingOffset + 1, e.RowBounds.Height - 4)
                hb = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent05, Color.Black, Color.Transparent)
                e.Graphics.FillRectangle(hb, r)
            Finally
                hb.Dispose()
            End Try
        ElseIf BIs.Item(BIs.BIList(e.RowIndex)).Mode = Common.BIMODE.CATEGORY Then
            Dim szBox As RectangleF
            Dim szText As String
            Dim AreaRect As Rectangle
            Dim AreaBrush As SolidBrush
            Dim DrawingBrush As SolidBrush
            Dim CategoryForeBrush As SolidBrush
            Dim thisFont As Font
            Dim ActualArea As Rectangle
            Dim ClipBounds As RectangleF
            Dim TextBoundaries As SizeF
            Dim sz As SizeF

            'Calculate area to draw on
            AreaRect = New Rectangle(DGV.Left + 1, e.RowBounds.Top, DGV.Columns.GetColumnsWidth(DataGridViewElementStates.Visible) - 2, DGV.Rows(e.RowIndex).Height - 1)

            AreaBrush = Nothing
            DrawingBrush = Nothing
            CategoryForeBrush = New SolidBrush(Color.FromName(Common.gSettings.CategoryLineColor))
            Try
                'Assign brushes
                If ((e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected) Then
                    DrawingBrush = New SolidBrush(e.InheritedRowStyle.SelectionBackColor)
                    AreaBrush = New SolidBrush(e.InheritedRowStyle.SelectionForeColor)
                Else
                    DrawingBrush = New SolidBrush(e.InheritedRowStyle.BackColor)
                    If BIs.Item(BIs.BIList(e.RowIndex)).Mode = Common.BIMODE.DISABLED Then
                        AreaBrush = New SolidBrush(e.InheritedRowStyle.ForeColor)
                    Else
                        AreaBrush = CategoryForeBrush
                    End If
                End If

                'Set clipping region to be the new row rectangle
                ActualArea = AreaRect
                szBox = ActualArea
                ClipBounds = e.Graphics.ClipBounds
                ' The clip keeps the text inside this row, and the previous clip is put back after
                ' drawing.
                e.Graphics.SetClip(szBox)

                'Calculate string to write and its size constraints and its size
                szText = BIs.Item(BIs.BIList(e.RowIndex)).Comments
                sz = Nothing
                sz.Height = ActualArea.Height
                sz.Width = ActualArea.Width
                ' Mono leaves the row style's font empty; the grid's font stands in for it.
                Dim RowFont As Font = If(e.InheritedRowStyle.Font, DGV.Font)
                TextBoundaries = e.Graphics.MeasureString(szText, RowFont, sz)

                'Compute font to use
                If BIs.Item(BIs.BIList(e.RowIndex)).Mode = Common.BIMODE.DISABLED Then
                    thisFont = RowFont
                Else
                    thisFont = New Font(RowFont.Name, RowFont.Size + 1, FontStyle.Bold, RowFont.Unit)
                End If

                'Fill in background and draw string
                e.Graphics.FillRectangle(DrawingBrush, AreaRect)
                ' For a row 24 pixels high and text 16 pixels high, the text starts 4 pixels down.
                ActualArea.Y += (DGV.Rows(e.RowIndex).Height - TextBoundaries.Height) / 2
                e.Graphics.DrawString(szText, thisFont, AreaBrush, ActualArea)
                e.Graphics.SetClip(ClipBounds)
                If thisFont IsNot RowFont Then thisFont.Dispose()
            Finally
                AreaBrush.Dispose()
                DrawingBrush.Dispose()
                CategoryForeBrush.Dispose()
            End Try
        End If
    End Sub

#End Region
#Region "Scroll bars and initialize"

    ''' <summary>
    ''' The bar's value is a column index; only values inside the column range are applied.
    ''' </summary>
    Private Sub HSB_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HSB.Scroll
        If Me.mbInDesignMode Then Exit Sub
        If HSB.Value >= 0 And HSB.Value <= DGV.ColumnCount - 1 Then
            DGV.FirstDisplayedScrollingColumnIndex = HSB.Value
        End If
        DGV.Refresh()
    End Sub

#End Region
#Region "Start and End Date"

    ''' <summary>
    ''' Mirrors the end date handler: a start date later than the end moves the end to the same
    ''' date, and a message says so.
    ''' </summary>
    Private Sub cmdStartDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStartDate.Click
        Dim D1, D2 As Date
        Dim dlg As dlgPickDate
        If Me.mbInDesignMode Then Exit Sub
        Common.Status("Edit Start Date")
        Dim EO As ErrObject
        dlg = New dlgPickDate
        Try
            dlg.HideCheckBoxes(True, True, True)
            dlg.PickedDate = Me.BIs.StartDate
            dlg.Title = "Pick Start Date"
            Try
                dlg.ShowDialog()
            Catch
                EO = Err()
                Common.DisplayMessage(EO, "Cannot Pick Date", MsgBoxStyle.Critical)
                dlg.Dispose()
                Exit Sub
            End Try
            If dlg.DialogResult <> DialogResult.OK Then Exit Try
            Dim R As String = dlg.PickedDate
            D1 = CType(R, Date)
            D2 = CType(Me.BIs.EndDate, Date)
            Me.BIs.StartDate = R
            Me.cmdStartDate.Text = Me.BIs.StartDate
            If D1 > D2 Then
                Me.BIs.EndDate = Me.BIs.StartDate
                EO = Nothing
                Common.DisplayMessage(EO, "End Date changed", MsgBoxStyle.Information)
            End If
        Catch
            EO = Err()
            Common.DisplayMessage(EO, "Error setting start date", MsgBoxStyle.Critical)
        End Try
        dlg.Dispose()
        Common.Status("")
        UpdateDisplay()
    End Sub

#End Region
#Region "Starting Balance"

    ''' <summary>
    ''' Enter moves focus to the next control, which raises validation of the typed balance. Its
    ''' key press is suppressed, so the box takes no line break.
    ''' </summary>
    Private Sub txtStartingBalance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStartingBalance.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Me.SelectNextControl(Me.txtStartingBalance, True, True, False, True)
        End If
    End Sub

    ''' <summary>
    ''' After a balance passes validation, the redraw recomputes the transactions and the other
    ''' three balances.
    ''' </summary>
    Private Sub txtStartingBalance_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartingBalance.Validated
        If Me.mbInDesignMode Then Exit Sub
        UpdateDisplay()
    End Sub

    ''' <summary>
    ''' A value accepted by StartingBalance_Valid goes to the transaction list and to the backup, and
    ''' a changed value marks the budget changed; otherwise the validation is cancelled, so focus
    ''' stays in the box.
    ''' </summary>
    Private Sub txtStartingBalance_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtStartingBalance.Validating
        If BIs.ATs.StartingBalance_Valid(txtStartingBalance.Text) Then
            Dim szOldBalance As String = BIs.ATs.StartingBalance
            BIs.ATs.StartingBalance = txtStartingBalance.Text
            If BIs.ATs.StartingBalance <> szOldBalance Then BIs.ItemChanged(True)
            Me.mszStartingBalanceBackup = Me.BIs.ATs.StartingBalance
        Else
            e.Cancel = True
        End If
    End Sub

#End Region
#Region "VSB"

    ''' <summary>
    ''' Clamps the bar to the range from 0 to the last row and shows that row first. The PageUp and
    ''' PageDown handling calls this directly, without event arguments.
    ''' </summary>
    Private Sub VSB_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VSB.Scroll
        If Me.mbInDesignMode Then Exit Sub
        Dim V As Integer = VSB.Value
        If V < 0 Then
            VSB.Value = 0
        ElseIf V > DGV.Rows.Count - 1 Then
            VSB.Value = DGV.Rows.Count - 1
        End If
        DGV.FirstDisplayedScrollingRowIndex = VSB.Value
        DGV.Refresh()
    End Sub

#End Region
#Region "Text Boxes"

    ''' <summary>
    ''' Attached to every text box by AddMyControls. In design mode each typed character is replaced
    ''' with a null character. Otherwise the Enter character is swallowed unless the
    ''' TextBoxEnterKeyBeep setting is on, so the multiline boxes do not take a line break.
    ''' </summary>
    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Me.mbInDesignMode Then
            e.KeyChar = Char.MinValue
            Exit Sub
        End If

        If CStr(e.KeyChar) = vbCr Then      ' INTERCEPT ENTER here
            e.Handled = (Not Common.gSettings.TextBoxEnterKeyBeep)
        End If
    End Sub
#End Region
#End Region
#Region "Printing"

    ''' <summary>
    ''' Draws the first page's summary: three rows of labelled values. Start date, starting amount
    ''' and minimum starting balance go in the left column; end date, ending amount and lowest
    ''' balance go in the right. Each value has a thin border. All sizes are in inches, measured
    ''' with mFont.
    ''' </summary>
    Private Sub DrawBudgetSummary(ByVal G As Graphics)
        Dim sfl As StringFormat
        Dim sfr As StringFormat
        Dim szt As SizeF
        Dim szB1, szB4, szB5, szB6, szB7, szB8, szB9 As SizeF
        Dim rectR1, rectR2, rectR3, rectL1, rectL2, rectL3 As RectangleF
        Dim y1, y2, y3, yOffset, widL, widR, widW As Single
        Dim p As Pen

        ' Each row is 1.5 line heights tall, and the first row starts half a row below the top
        ' margin, less msngYOffset.
        yOffset = msngLineHeight * 1.5
        y1 = msngMarginTop - msngYOffset + yOffset / 2
        y2 = y1 + yOffset
        y3 = y2 + yOffset
        sfl = DirectCast(mSF.Clone, StringFormat)
        sfr = DirectCast(mSFRight.Clone, StringFormat)
        sfl.LineAlignment = StringAlignment.Center
        sfr.LineAlignment = StringAlignment.Center

        szt = New SizeF(msngTextWidth, yOffset)
        szB1 = G.MeasureString("Min Starting Balance", mFont, szt, mSF)
        szB9 = G.MeasureString(Me.BIs.StartDate, mFont, szt, mSF)
        szB5 = G.MeasureString(Me.BIs.EndDate, mFont, szt, mSF)
        szB6 = G.MeasureString(Me.BIs.ATs.StartingBalance, mFont, szt, mSF)
        szB8 = G.MeasureString(Me.BIs.ATs.EndingBalance, mFont, szt, mSF)
        szB4 = G.MeasureString(Me.BIs.ATs.MinStartingBalance, mFont, szt, mSF)
        szB7 = G.MeasureString(Me.BIs.ATs.LowestBalance, mFont, szt, mSF)
        widW = szB9.Width
        If szB5.Width > widW Then widW = szB5.Width
        If szB6.Width > widW Then widW = szB6.Width
        If szB8.Width > widW Then widW = szB8.Width
        If szB4.Width > widW Then widW = szB4.Width
        If szB7.Width > widW Then widW = szB7.Width
        ' widL is one box width: the widest label plus the widest value. The left boxes end at
        ' widR, which is half the text width plus the right margin, and the right column starts
        ' 0.1 inch past it. With a text width of 7.5, a right margin of 0.5, a label of 1.4 and a
        ' widest value of 0.8, widR is 4.25, widL is 2.2 and the left boxes start at 2.05.
        widL = szB1.Width + widW
        widR = msngTextWidth / 2.0 + msngMarginRight
        widW = widR - widL
        rectR1 = New RectangleF(widW, y1, widL - 0.1, yOffset)
        rectR2 = New RectangleF(widW, y2, widL - 0.1, yOffset)
        rectR3 = New RectangleF(widW, y3, widL - 0.1, yOffset)
        rectL1 = New RectangleF(widR + 0.1, y1, widL - 0.1, yOffset)
        rectL2 = New RectangleF(widR + 0.1, y2, widL - 0.1, yOffset)
        rectL3 = New RectangleF(widR + 0.1, y3, widL - 0.1, yOffset)
        p = New Pen(Color.Black, 0.001)

        G.DrawString("Start Date", mFont, Brushes.Black, rectR1, sfl)
        ' Labels are drawn left aligned and values right aligned in the same rectangle. The left
        ' column's values get two trailing spaces so they stand clear of the border.
        G.DrawString(Me.BIs.StartDate & "  ", mFont, Brushes.Black, rectR1, sfr)
        G.DrawString("Starting Amount", mFont, Brushes.Black, rectR2, sfl)
        G.DrawString(Me.BIs.ATs.StartingBalance & "  ", mFont, Brushes.Black, rectR2, sfr)
        G.DrawString("Min Starting Balance", mFont, Brushes.Black, rectR3, sfl)
        G.DrawString(Me.BIs.ATs.MinStartingBalance & "  ", mFont, Brushes.Black, rectR3, sfr)
        G.DrawString("End Date", mFont, Brushes.Black, rectL1, sfl)
        G.DrawString(Me.BIs.EndDate, mFont, Brushes.Black, rectL1, sfr)
        G.DrawString("Ending Amount", mFont, Brushes.Black, rectL2, sfl)
        G.DrawString(Me.BIs.ATs.EndingBalance, mFont, Brushes.Black, rectL2, sfr)
        G.DrawString("Lowest Balance", mFont, Brushes.Black, rectL3, sfl)
        G.DrawString(Me.BIs.ATs.LowestBalance, mFont, Brushes.Black, rectL3, sfr)

        ' The borders use slightly larger rectangles, shifted 0.1 inch left, so they enclose the
        ' text areas. The 0.001 inch pen draws a hairline.
        rectR1 = New RectangleF(widW - 0.1, y1, widL + 0.1, yOffset)
        rectR2 = New RectangleF(widW - 0.1, y2, widL + 0.1, yOffset)
        rectR3 = New RectangleF(widW - 0.1, y3, widL + 0.1, yOffset)
        rectL1 = New RectangleF(widR, y1, widL + 0.1, yOffset)
        rectL2 = New RectangleF(widR, y2, widL + 0.1, yOffset)
        rectL3 = New RectangleF(widR, y3, widL + 0.1, yOffset)
        G.DrawRectangle(p, rectR1.X, rectR1.Y, rectR1.Width, rectR1.Height)
        G.DrawRectangle(p, rectR2.X, rectR2.Y, rectR2.Width, rectR2.Height)
        G.DrawRectangle(p, rectR3.X, rectR3.Y, rectR3.Width, rectR3.Height)
        G.DrawRectangle(p, rectL1.X, rectL1.Y, rectL1.Width, rectL1.Height)
        G.DrawRectangle(p, rectL2.X, rectL2.Y, rectL2.Width, rectL2.Height)
        G.DrawRectangle(p, rectL3.X, rectL3.Y, rectL3.Width, rectL3.Height)

    End Sub
    ''' <summary>
    ''' Builds the options text for printing: "Avoid Sat", "Avoid Sun", the same-day rule, and, for
    ''' variable amounts, the week and the second amount, negative unless the type is "D". Each part
    ''' ends with a comma and the last one is cut off, so Avoid Saturday plus same day in the last
    ''' week gives "Avoid Sat, Same Day/Last Week".
    ''' </summary>
    Private Function GetFlags(ByVal BI As clsBIClass.clsBudgetItem) As String
        Dim i As Integer
        Dim Flags As String = ""

        'AvoidSaturday	AvoidSunday LastWeekOfMonth	SameWeekAndDay	VariableAmount	WeekOfMonth
        If BI.AvoidSaturday Then Flags += "Avoid Sat, "
        If BI.AvoidSunday Then Flags += "Avoid Sun, "
        If BI.SameWeekAndDay Then
            If BI.LastWeekOfMonth Then
                Flags += "Same Day/Last Week, "
            Else
                Flags += "Same Day and Week, "
            End If
        End If

        If BI.VariableAmount Then
            Select Case BI.WeekOfMonth
                Case Is = "1"
                    Flags += "1st week: "
                Case Is = "2"
                    Flags += "2nd week: "
                Case Is = "3"
                    Flags += "3rd week: "
                Case Is = "4"
                    Flags += "4th week: "
                Case Is = "L"
                    Flags += "Last week: "
            End Select
            If BI.TType = "D" Then
                Flags += BI.Amount2 + ","
            Else
                Flags += "-" + BI.Amount2 + ","
            End If
        End If

        'Remove the last comma if it exists
        i = InStrRev(Flags, ",", , CompareMethod.Binary)
        If i > 0 Then Flags = Strings.Left(Flags, i - 1)

        'Return the result
        Return Flags
    End Function

    ''' <summary>
    ''' Works out the margins, column widths, gap and line height in inches for the current page
    ''' setup. Paginate sets the Graphics unit to inches first, so every MeasureString result here
    ''' is in inches. Returns False for an empty list, or for paper too narrow for the key columns.
    ''' </summary>
    Private Function GetSizes(ByVal G As Graphics) As Boolean
        Dim i As Integer
        Dim sz As SizeF
        Dim szItem As SizeF
        Dim tempSize As Single
        Dim bi As clsBIClass.clsBudgetItem

        ' An empty list has nothing to lay out. Paginate passes this False on, and GetPageCount
        ' turns it into 0.
        If BIs.Count() = 0 Then Return False

        'Adjust the margins to be relative to the printable area of the page and the NET size of the paper
        Dim PA As RectangleF = mPD.DefaultPageSettings.PrintableArea     ' Printer's printable area, in hundredths of an inch
        ' PrintableArea and the margins are in hundredths of an inch, so a left margin of 100 with
        ' PA.X of 25 gives 0.75 inch from the edge of the printable area. In landscape the
        ' portrait values are rotated: bottom becomes left, left becomes top, right becomes bottom
        ' and top becomes right, and width and height swap.
        If Not mPD.DefaultPageSettings.Landscape Then
            msngMarginBottom = (mPD.DefaultPageSettings.Margins.Bottom - (mPD.DefaultPageSettings.PaperSize.Height - PA.Y - PA.Height)) / 100
            msngMarginLeft = (mPD.DefaultPageSettings.Margins.Left - PA.X) / 100
            msngMarginRight = (mPD.DefaultPageSettings.Margins.Right - (mPD.DefaultPageSettings.PaperSize.Width - PA.X - PA.Width)) / 100
            msngMarginTop = (mPD.DefaultPageSettings.Margins.Top - PA.Y) / 100
            msngPaperHeight = PA.Height / 100               ' Net height (i.e. vertical distance between top & bottom non-printing zones) of the page, in inches
            msngPaperWidth = PA.Width / 100                 ' Net width (i.e. horizontal distance between left & right non-printing zones) of the page, in inches
        Else
            msngMarginLeft = (mPD.DefaultPageSettings.Margins.Bottom - (mPD.DefaultPageSettings.PaperSize.Height - PA.Y - PA.Height)) / 100
            msngMarginTop = (mPD.DefaultPageSettings.Margins.Left - PA.X) / 100
            msngMarginBottom = (mPD.DefaultPageSettings.Margins.Right - (mPD.DefaultPageSettings.PaperSize.Width - PA.X - PA.Width)) / 100
            msngMarginRight = (mPD.DefaultPageSettings.Margins.Top - PA.Y) / 100
            msngPaperWidth = PA.Height / 100
            msngPaperHeight = PA.Width / 100
        End If

        '   PRINTABLE AREA
        'Return that area in either X or Y direction depending upon rotational setting.
        'This is the area to which we are limited; if items go outside of this area, then they will print off the page.
        msngTextWidth = msngPaperWidth - msngMarginLeft - msngMarginRight ' Net text width, i.e, horiz distance between left and right margins, in inches
        ' A large layout box, so the measurements are not limited by it.
        sz = New SizeF(650, 900)    'Worst case margins. Asolute min margins are probably 9.375 mm* 74 inches, or 0.36 inches each side

        'Set the column widths to minimum values
        msngAmountWidth = 0
        msngCommentWidth = 0
        msngDateWidth = G.MeasureString("Start", mFont, sz, mSF).Width
        Dim tempDaysAfterWidth As Single = G.MeasureString("Days After", mFont, sz, mSF).Width
        msngDescWidth = G.MeasureString("Description", mFont, sz, mSF).Width
        msngFlagsWidth = G.MeasureString("Options / Variable Amount", mFont, sz, mSF).Width
        Dim tempFreqWidth As Single = G.MeasureString("How Often", mFont, sz, mSF).Width
        msngTTWidth = G.MeasureString("Type", mFont, sz, mSF).Width
        For i = 1 To Me.BIs.Count
            bi = Me.BIs.Item(i)
            szItem = G.MeasureString(bi.StartDate, mFont, sz, mSF)
            If szItem.Width > msngDateWidth Then msngDateWidth = szItem.Width
            szItem = G.MeasureString(bi.EndDate, mFont, sz, mSF)
            If szItem.Width > msngDateWidth Then msngDateWidth = szItem.Width

            szItem = G.MeasureString(GetFreq(bi), mFont, sz, mSF)
            If szItem.Width > tempFreqWidth Then tempFreqWidth = szItem.Width

            szItem = G.MeasureString(CStr(bi.Offset), mFont, sz, mSF)
            If szItem.Width > tempDaysAfterWidth Then tempDaysAfterWidth = szItem.Width

            szItem = G.MeasureString(bi.Amount, mFont, sz, mSF)
            If szItem.Width > msngAmountWidth Then msngAmountWidth = szItem.Width

            szItem = G.MeasureString(bi.Description, mFont, sz, mSF)
            If szItem.Width > msngDescWidth Then msngDescWidth = szItem.Width

            szItem = G.MeasureString(Me.GetFlags(bi), mFont, sz, mSF)
            If szItem.Width > msngFlagsWidth Then msngFlagsWidth = szItem.Width

            szItem = G.MeasureString(bi.Comments, mFont, sz, mSF)
            If szItem.Width > msngCommentWidth Then msngCommentWidth = szItem.Width
        Next

        'add the width for a possible negative sign
        msngAmountWidth += G.MeasureString("-", mFont, sz, mSF).Width

        'Set to minimum if needed
        If msngAmountWidth < tempFreqWidth Then msngAmountWidth = tempFreqWidth
        If tempDaysAfterWidth > msngTTWidth Then msngTTWidth = tempDaysAfterWidth

        'Verify that all of the important fields are printable
        tempSize = msngDateWidth + msngAmountWidth + msngTTWidth + 2 + 1.5 + 0.4
        If tempSize > msngTextWidth Then
            Dim EO As ErrObject
            EO = Nothing
            Common.DisplayMessage(EO, "Paper is too narrow to print report", MsgBoxStyle.Exclamation)
            Return False
        End If

        'Now compute the numbers from the maximum column width
        msngCommentWidth = msngTextWidth - msngDateWidth - msngAmountWidth - msngTTWidth - 0.2F

        'Adjust the columns until they fit if needed
        If (msngDescWidth + msngFlagsWidth) <= msngCommentWidth Then
            'Everything fits

        Else
            'Shrink the Description and Flags fields until everything fits
            Do
                ' Each pass trims 0.1 inch from the description while it is above 2 and from the
                ' flags while they are above 1.5. With 2.6 and 1.9 against 4.0, the sums go 4.5,
                ' 4.3, 4.1 and then 3.9, which fits.
                If msngDescWidth > 2 Then msngDescWidth -= 0.1
                If msngFlagsWidth > 1.5 Then msngFlagsWidth -= 0.1
            Loop Until (msngDescWidth + msngFlagsWidth) <= msngCommentWidth
        End If

        'Set gap between columns
        msngGapWidth = (msngTextWidth - msngDateWidth - msngAmountWidth - msngTTWidth - msngDescWidth - msngFlagsWidth) / 4
        ' The spare width is split into four gaps of at most 0.25 inch each.
        If msngGapWidth > 0.25 Then msngGapWidth = 0.25

        'compute line height and other variables
        msngLineHeight = (mFont.SizeInPoints / PPI) * mFont.FontFamily.GetLineSpacing(FontStyle.Regular) / mFont.FontFamily.GetEmHeight(FontStyle.Regular) * 1.01
        ' Constant 1.01 to put it on the right side of nice round "seventh" numbers
        msngSpaceAfter = msngLineHeight / 2

        ' Line height example: a 10 point font whose family has a line spacing to em height ratio
        ' of 1.15 gives 10 / 72 × 1.15 × 1.01, about 0.161 inch. The space after each item is half
        ' of that.
        Return True

    End Function

    ''' <summary>
    ''' Each print run starts with pagination marked as not done.
    ''' </summary>
    Private Sub mPD_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles mPD.BeginPrint
        mbIsPaginated = False
    End Sub

    Private Sub mPD_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles mPD.Disposed
    End Sub

    Private Sub mPD_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles mPD.EndPrint

    End Sub

    ''' <summary>
    ''' Splits the items into pages in mPages before anything is drawn. For each item it records its
    ''' Y position, measured heights and flags text, and it leaves the number of pages in
    ''' mintPageCount. Items are taken in BIList order, or in selection order when the print range
    ''' is Selection. Returns False when sizes cannot be computed or a selection print has nothing
    ''' selected.
    ''' </summary>
    Private Function Paginate(ByRef G As Graphics) As Boolean
        Dim added As Boolean = False
        Dim bi As clsBIClass.clsBudgetItem = Nothing
        Dim BIDone As Boolean = False
        Dim CommentSize, DescSize, FlagsSize, sz1, sz2, sz3 As SizeF
        Dim bik As Integer
        Dim ThisPage As Integer = 0
        bik = 0
        Dim BISPrinted As Boolean = False

        ' With inches as the page unit, every measurement here and in GetSizes is an inch value.
        ' mSF is set to bottom-aligned, line-limited text with ellipsis trimming.
        G.PageUnit = GraphicsUnit.Inch
        G.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        G.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit

        mSF.Alignment = StringAlignment.Near
        mSF.FormatFlags = StringFormatFlags.LineLimit Or StringFormatFlags.NoClip
        mSF.LineAlignment = StringAlignment.Far
        mSF.Trimming = StringTrimming.EllipsisCharacter

        If Not GetSizes(G) Then
            'A fatal error occurred
            Return False
        End If

        Dim RoomLeft As Single '  Room left on current page, in inches
        Dim PageItem As clsPrintInfo.clsPrintItem
        Dim RA As Single    ' Required Area for current item

        ' Get dimensions of useable paper area (for comment height)
        RoomLeft = msngPaperHeight - msngMarginTop - msngMarginBottom ' Net printable height of the page, i.e., vertical distance btwn top and bottom margins, in inches
        CommentSize = New SizeF(msngCommentWidth, RoomLeft)                     'Size to print comments into
        DescSize = New SizeF(msngDescWidth, RoomLeft)                           'Size to print descriptions into
        FlagsSize = New SizeF(msngFlagsWidth, RoomLeft)

        'Space added to hold beginning and ending balance on first page
        msngBudgetSummaryOffset = msngLineHeight * 6

        'Print out every budget item
        'Loop until all pages are complete
        Dim b As Boolean = Common.gSettings.BIPrintDisabledBIS
        ' Page one reserves six line heights for the summary box, and b decides whether disabled
        ' items take up space.
        mPages = New clsPrintInfo.clsPrintItems
        Dim PrintStartedAt As Single       ' Starting Y-Position (relative to margin zero) for item
        Do
            'We are on a new page. Get the page size and ID and bump page number
            ThisPage += 1
            ' Each page starts 2.5 line heights below the top margin, less msngYOffset, and page
            ' one starts a further six lines lower.
            PrintStartedAt = 2.5 * msngLineHeight + msngMarginTop - msngYOffset    'Start right after the topmost info box position printing there
            If ThisPage = 1 Then PrintStartedAt += msngBudgetSummaryOffset

            BIDone = False
            Dim Page As clsPrintInfo.clsPrintItem = mPages.Add(-1)
            Page.PageNumber = ThisPage

            Do
                'Start a new budget item
                bik += 1                    'bik=the ID of the budget item we are about to print
                'Get a handle to the the budget item to be printed.
                If mPD.DefaultPageSettings.PrinterSettings.PrintRange = PrintRange.Selection Then
                    If Me.mSelections.Count() = 0 Then
                        ' A selection print with nothing selected stops the layout and returns
                        ' False.
                        Return False
                    End If
                    bi = BIs.Item(Me.mSelections.Item(bik).RowID)       'If we are printing only selectd areas, get the correct budget item
                    If bik = Me.mSelections.Count() Then BISPrinted = True
                Else
                    bi = BIs.Item(BIs.BIList(bik - 1))   'Otherwise get the next budget item
                End If

                'Create an item for the current budget item
                PageItem = Page.PageItems.Add(-1)
                PageItem.Y = PrintStartedAt                    'save the y location of the budget item
                PageItem.ItemID = bi.ID                        'save the budget item ID

                'Measure how much vertical room the current budget item takes
                If bi.Mode = Common.BIMODE.CATEGORY Then
                    ' A category line always takes a fixed 1.25 line heights.
                    RA = msngLineHeight * 1.25
                    sz1 = New SizeF(0, 0)
                    sz3 = New SizeF(0, 0)
                    added = True
                ElseIf Not (bi.Mode = Common.BIMODE.DISABLED) Or b Then

                    'First, get the height of the Description Area of the item and save in template
                    sz1 = G.MeasureString(bi.Description, mFont, DescSize, mSF) ' Heights and widths of contents of various fields
                    PageItem.DescriptionHeight = sz1.Height

                    'Get the height of the flags area and save it in template
                    PageItem.Flags = GetFlags(bi)                                       'Save the flags for printing later
                    sz2 = G.MeasureString(PageItem.Flags, mFont, FlagsSize, mSF)
                    PageItem.FlagsHeight = sz2.Height

                    'Get the height of the Comments area and save it in template
                    If bi.Comments <> "" Then
                        sz3 = G.MeasureString(bi.Comments, mFont, CommentSize, mSF)
                    Else
                        sz3 = New SizeF(0, 0)
                    End If
                    PageItem.CommHeight = sz3.Height

                    'the height of this item is the sum of comments and max of desctiption height and type height
                    If PageItem.DescriptionHeight >= PageItem.FlagsHeight Then
                        ' The item's height is the taller of description and flags, plus the
                        ' comments, and at least two lines. With a line height of 0.16, a
                        ' description of 0.32, flags of 0.16 and comments of 0.16, RA is 0.48 and
                        ' the next item starts at Y + 0.56.
                        PageItem.CommY = PageItem.Y + PageItem.DescriptionHeight
                        RA = PageItem.DescriptionHeight + PageItem.CommHeight
                    Else
                        PageItem.CommY = PageItem.Y + PageItem.FlagsHeight
                        RA = PageItem.FlagsHeight + PageItem.CommHeight
                    End If
                    If RA < 2 * msngLineHeight Then RA = 2 * msngLineHeight
                    added = True
                Else
                    'Item is disabled. Don't print it
                    RA = 0
                    sz1 = New SizeF(0, 0)
                    sz3 = New SizeF(0, 0)
                    added = False
                    ' When the setting says not to print disabled items, such an item is dropped
                    ' from the page and takes no room.
                    Page.PageItems.Remove(PageItem.ID)
                End If

                'Can the current budget item fit on the page?
                If added Then
                    ' An item that would cross the bottom margin is removed from this page and bik
                    ' steps back, so the same item is measured again as the first item of the next
                    ' page, and a selection is not done until it is placed.
                    If RA + PageItem.Y > msngPaperHeight - msngMarginBottom Then
                        'item can't fit: back up so this item starts the next page
                        bik -= 1
                        Page.PageItems.Remove(PageItem.ID)
                        BIDone = True
                        BISPrinted = False
                    Else
                        'Item can fit on the page: Set the start of the next budget item
                        PrintStartedAt = PrintStartedAt + RA + msngSpaceAfter
                    End If
                End If

            Loop Until (BIDone Or bik = BIs.Count() Or BISPrinted)
        Loop Until (bik = BIs.Count() Or BISPrinted)
        mbIsPaginated = True
        mintPageCount = ThisPage

        Return True ' Pagination successful through end of source
    End Function

    ''' <summary>
    ''' Draws one page. The first call lays out every page with Paginate and starts at the first
    ''' page of the print range (From for SomePages); a failed layout ends the run. Each page gets
    ''' the column headings in two rows (Start over End, Type over Days After, Amount over How Often,
    ''' Description over Comments, then the options), its items at the Y that Paginate gave them
    ''' and the page number below the bottom margin; page one also gets the budget summary above
    ''' the headings. Categories print their name in bold across the row. HasMorePages stays True
    ''' until the last page of the range has been drawn.
    ''' </summary>
    Private Sub mPD_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles mPD.PrintPage
        Dim G As Graphics = e.Graphics
        Dim bi As clsBIClass.clsBudgetItem
        Dim PageItem As clsPrintInfo.clsPrintItem
        Dim HeadY, x1, x2, x3, x4 As Single
        Dim intLastPage As Integer

        With mPD.DefaultPageSettings.PrinterSettings
            If Not mbIsPaginated Then
                If Not Paginate(G) Then
                    e.HasMorePages = False
                    Exit Sub
                End If
                mintPageNumber = If(.PrintRange = PrintRange.SomePages, .FromPage, 1)
            Else
                G.PageUnit = GraphicsUnit.Inch
            End If
            intLastPage = If(.PrintRange = PrintRange.SomePages, Math.Min(.ToPage, mintPageCount), mintPageCount)
        End With
        mSFCenter = DirectCast(mSF.Clone, StringFormat)
        mSFCenter.Alignment = StringAlignment.Center

        ' The headings sit in the 2.5 lines that Paginate leaves above the first item; on page one
        ' they go below the summary.
        HeadY = msngMarginTop - msngYOffset
        If mintPageNumber = 1 Then
            DrawBudgetSummary(G)
            HeadY += msngBudgetSummaryOffset
        End If
        x1 = msngMarginLeft + msngDateWidth + msngGapWidth
        x2 = x1 + msngTTWidth + msngGapWidth
        x3 = x2 + msngAmountWidth + msngGapWidth
        x4 = x3 + msngDescWidth + msngGapWidth
        mHStartRect = New RectangleF(msngMarginLeft, HeadY, msngDateWidth, msngLineHeight)
        mHEndRect = New RectangleF(msngMarginLeft, HeadY + msngLineHeight, msngDateWidth, msngLineHeight)
        mHTTRect = New RectangleF(x1, HeadY, msngTTWidth, msngLineHeight)
        mHDaysAfterRect = New RectangleF(x1, HeadY + msngLineHeight, msngTTWidth, msngLineHeight)
        mHAmountRect = New RectangleF(x2, HeadY, msngAmountWidth, msngLineHeight)
        mHFreqRect = New RectangleF(x2, HeadY + msngLineHeight, msngAmountWidth, msngLineHeight)
        mHDescRect = New RectangleF(x3, HeadY, msngDescWidth, msngLineHeight)
        mHCommRect = New RectangleF(x3, HeadY + msngLineHeight, msngCommentWidth, msngLineHeight)
        mHFlagsRect = New RectangleF(x4, HeadY, msngFlagsWidth, msngLineHeight)
        G.DrawString(Common.BICOLHEAD_START, mFontB, Brushes.Black, mHStartRect, mSF)
        G.DrawString(Common.BICOLHEAD_END, mFontB, Brushes.Black, mHEndRect, mSF)
        G.DrawString(Common.BICOLHEAD_TYPE, mFontB, Brushes.Black, mHTTRect, mSFCenter)
        G.DrawString(Common.BICOLHEAD_DAYSAFTER, mFontB, Brushes.Black, mHDaysAfterRect, mSFCenter)
        G.DrawString(Common.BICOLHEAD_AMOUNT, mFontB, Brushes.Black, mHAmountRect, mSFRight)
        G.DrawString(Common.BICOLHEAD_HOWOFTEN, mFontB, Brushes.Black, mHFreqRect, mSFRight)
        G.DrawString(Common.BICOLHEAD_DESCRIPTION, mFontB, Brushes.Black, mHDescRect, mSF)
        G.DrawString(Common.BICOLHEAD_COMMENTS, mFontB, Brushes.Black, mHCommRect, mSF)
        G.DrawString(Common.BICOLHEAD_FLAGSANDVARIABLE, mFontB, Brushes.Black, mHFlagsRect, mSF)

        For i As Integer = 1 To mPages(mintPageNumber).PageItems.Count
            PageItem = mPages(mintPageNumber).PageItems(i)
            bi = BIs.Item(PageItem.ItemID)
            If bi.Mode = Common.BIMODE.CATEGORY Then
                G.DrawString(bi.Comments, mFontB, Brushes.Black, New RectangleF(msngMarginLeft, PageItem.Y, msngTextWidth, msngLineHeight * 1.25F), mSF)
            Else
                ' Amounts that are paid out print with a minus sign, as GetFlags does for the
                ' variable amount.
                G.DrawString(bi.StartDate, mFont, Brushes.Black, New RectangleF(msngMarginLeft, PageItem.Y, msngDateWidth, msngLineHeight), mSF)
                G.DrawString(bi.EndDate, mFont, Brushes.Black, New RectangleF(msngMarginLeft, PageItem.Y + msngLineHeight, msngDateWidth, msngLineHeight), mSF)
                G.DrawString(bi.TType, mFont, Brushes.Black, New RectangleF(x1, PageItem.Y, msngTTWidth, msngLineHeight), mSFCenter)
                G.DrawString(CStr(bi.Offset), mFont, Brushes.Black, New RectangleF(x1, PageItem.Y + msngLineHeight, msngTTWidth, msngLineHeight), mSFCenter)
                G.DrawString(If(bi.TType = "D", "", "-") & bi.Amount, mFont, Brushes.Black, New RectangleF(x2, PageItem.Y, msngAmountWidth, msngLineHeight), mSFRight)
                G.DrawString(GetFreq(bi), mFont, Brushes.Black, New RectangleF(x2, PageItem.Y + msngLineHeight, msngAmountWidth, msngLineHeight), mSFRight)
                G.DrawString(bi.Description, mFont, Brushes.Black, New RectangleF(x3, PageItem.Y, msngDescWidth, PageItem.DescriptionHeight), mSF)
                G.DrawString(PageItem.Flags, mFont, Brushes.Black, New RectangleF(x4, PageItem.Y, msngFlagsWidth, PageItem.FlagsHeight), mSF)
                If PageItem.CommHeight > 0 Then
                    G.DrawString(bi.Comments, mFont, Brushes.Black, New RectangleF(x3, PageItem.CommY, msngCommentWidth, PageItem.CommHeight), mSF)
                End If
            End If
        Next

        G.DrawString("Page " & mintPageNumber, mFont, Brushes.Black, New RectangleF(msngMarginLeft, msngPaperHeight - msngMarginBottom, msngTextWidth, msngLineHeight), mSFCenter)
        mintPageNumber += 1
        e.HasMorePages = mintPageNumber <= intLastPage
    End Sub

    Private Sub mPD_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles mPD.QueryPageSettings
    End Sub

#End Region
End Class
