Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Drawing.Printing

Partial Public Class frmBudgetMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes the Visible and Enabled state of every toolbar button and its matching menu item
    ''' from the active child form. It gathers capability flags first, applies visibility next, then
    ''' enabled state, and finally passes the same flags to the child's own context menus.
    ''' CloseChildForm calls it after each close. Locals that are not assigned on a path keep the VB
    ''' default of False, so every document command stays hidden and disabled when no child is
    ''' active.
    ''' </summary>
    Friend Sub AdjustToolStrips()

        Dim ChildHasCheckOffs As Boolean
        Dim ChildHasEditedTextBoxes As Boolean
        Dim ChildHasColumnControls As Boolean

        Dim SelectionIsRowOrRows As Boolean = False
        Dim SelectionIsContiguousRows As Boolean
        Dim EditingItem As Boolean
        Dim ItemIsSelected As Boolean

        Dim ChildIsDisabled As Boolean
        Dim CanMoveRow As Boolean
        Dim CanPaste As Boolean
        Dim CanSelectAll As Boolean
        Dim IsSlaveAcnt As Boolean
        Dim CanSave As Boolean
        Dim ChildIsOpen As Boolean
        Dim SelectedItemStatus As SELECTED_ITEM_STATUS

        'First find out if any child forms are open
        'and, if they are, what is the active one
        If ActiveMdiChild Is Nothing Then

            ' With no active child every flag is cleared, so the visibility pass below hides all
            ' document-specific commands and separators.
            ChildHasCheckOffs = False
            ChildHasColumnControls = False
            ChildHasEditedTextBoxes = False
            SelectionIsContiguousRows = False
            CanMoveRow = False
            CanPaste = False
            ChildIsOpen = False
            CanSelectAll = False
            IsSlaveAcnt = False
            CanSave = False

        Else

            'Now set up the right tool strips to show
            'First find out what is selected
            Childform = CType(ActiveMdiChild, IChildForm)
            ' Childform is a form-level field, not a local, so this assignment also decides which
            ' form the context-menu update at the end of this method and CheckPageSetup's
            ' form-type checks act on.
            SelectedItemStatus = Childform.SelectedItemStatus
            ' True only when exactly one row is selected, with or without a text box. It gates
            ' Copy To End, Delete Above and Delete To End, so a multi-row selection disables them.
            SelectionIsRowOrRows = (SelectedItemStatus = SELECTED_ITEM_STATUS.ONE_ROW) Or _
                        (SelectedItemStatus = SELECTED_ITEM_STATUS.ONE_ROW_AND_TEXT_BOX)
            ' Any status except NONE counts, including a lone text box, so Cut, Copy and Delete
            ' Item are enabled whenever anything at all is selected.
            SelectionIsContiguousRows = SelectedItemStatus <> SELECTED_ITEM_STATUS.NONE
            EditingItem = Childform.EditingChildItem

            'Some actions can be done (Add, Copy etc) on any form
            ChildIsOpen = True

            'Check for unsaved files
            CanSave = False
            Dim OpenChildForm As IChildForm
            Dim ChildFormType As String
            ' Every open child is scanned, not just the active one, so Save All appears when any
            ' Budget or Account document has unsaved changes. SlaveAccount children are skipped,
            ' and the loop stops at the first dirty form.
            For Each OpenChildForm In MdiChildren
                ChildFormType = OpenChildForm.FormType()
                If ChildFormType = "Budget" OrElse ChildFormType = "Account" Then
                    If OpenChildForm.IsDirty Then
                        CanSave = True
                        Exit For
                    End If
                End If
            Next

            ' The FormType string picks the capability set. A value outside these three cases
            ' leaves all capability flags False while ChildIsOpen stays True, so only the generic
            ' commands appear.
            Select Case Childform.FormType
                Case "Budget"
                    ChildHasCheckOffs = False
                    ChildHasColumnControls = True
                    ChildHasEditedTextBoxes = False
                    ItemIsSelected = Childform.EditItemSelected
                    ' Rows can be moved only when whole rows are selected without a text box, i.e.
                    ' ONE_ROW or TWO_OR_MORE_ROWS.
                    CanMoveRow = (SelectedItemStatus = SELECTED_ITEM_STATUS.ONE_ROW) Or _
                        (SelectedItemStatus = SELECTED_ITEM_STATUS.TWO_OR_MORE_ROWS)
                    ' Data stored on the clipboard under this format name always enables Paste.
                    ' Plain text enables Paste only when a text box is part of the selection:
                    ' TEXT_BOX with text on the clipboard gives True, while ONE_ROW with text
                    ' gives False.
                    If Clipboard.ContainsData(BUDGETDATA10) Then
                        CanPaste = True
                    ElseIf Clipboard.ContainsText Then
                        CanPaste = (SelectedItemStatus = SELECTED_ITEM_STATUS.TEXT_BOX) Or _
                         (SelectedItemStatus = SELECTED_ITEM_STATUS.ONE_ROW_AND_TEXT_BOX) Or _
                         (SelectedItemStatus = SELECTED_ITEM_STATUS.TWO_OR_MORE_ROWS_AND_TEXT_BOX)
                    Else
                        CanPaste = False
                    End If
                    ChildIsDisabled = Childform.ItemDisabled
                    ' Select All needs at least one item, so an empty document with ItemCount 0
                    ' disables it.
                    CanSelectAll = Childform.ItemCount > 0
                    IsSlaveAcnt = False

                Case "Account"
                    ChildHasCheckOffs = True
                    ChildHasColumnControls = False
                    ' For accounts this flag mirrors CheckOffEnabled. It decides which of the
                    ' Disable/Enable CheckOffs pair is shown and whether Check Off Item is
                    ' enabled.
                    ChildHasEditedTextBoxes = Childform.CheckOffEnabled
                    ' Account forms always count as having an item selected, so enabling Check Off
                    ' Item depends only on whether check-offs are on.
                    ItemIsSelected = True
                    CanMoveRow = False
                    ' Accounts check a different clipboard format name from budgets, so rows
                    ' copied from a budget do not enable Paste in an account, and the reverse.
                    If Clipboard.ContainsData(ACCOUNTDATA10) Then
                        CanPaste = True
                    ElseIf Clipboard.ContainsText Then
                        CanPaste = (SelectedItemStatus = SELECTED_ITEM_STATUS.TEXT_BOX) Or _
                         (SelectedItemStatus = SELECTED_ITEM_STATUS.ONE_ROW_AND_TEXT_BOX) Or _
                         (SelectedItemStatus = SELECTED_ITEM_STATUS.TWO_OR_MORE_ROWS_AND_TEXT_BOX)
                    Else
                        CanPaste = False
                    End If
                    ChildIsDisabled = Childform.ItemDisabled
                    CanSelectAll = Childform.ItemCount > 0
                    IsSlaveAcnt = False

                ' A SlaveAccount never allows paste or row moves, and its check-offs count as off.
                ' IsSlaveAcnt is what hides Add, Cut, Delete, Close and the other editing commands
                ' in the pass below.
                Case "SlaveAccount"
                    ChildHasCheckOffs = True
                    ChildHasColumnControls = False
                    ChildHasEditedTextBoxes = False
                    ItemIsSelected = True
                    ChildIsDisabled = False
                    CanMoveRow = False
                    CanPaste = False
                    CanSelectAll = Childform.ItemCount > 0
                    IsSlaveAcnt = True
            End Select

        End If

        'Show the right tool strip
        btnAdd.Visible = ChildIsOpen And Not IsSlaveAcnt
        mnuAdd.Visible = ChildIsOpen And Not IsSlaveAcnt
        btnAddCategory.Visible = ChildIsOpen And ChildHasColumnControls
        mnuAddCategory.Visible = ChildIsOpen And ChildHasColumnControls
        btnAddItemWizard.Visible = ChildIsOpen And ChildHasColumnControls
        mnuAddItemWizard.Visible = ChildIsOpen And ChildHasColumnControls
        ' Exactly one of Disable CheckOffs and Enable CheckOffs shows for account-type forms, and
        ' neither shows for budgets. For a SlaveAccount ChildHasEditedTextBoxes is False, so
        ' Enable CheckOffs is the one that appears.
        btnDisableCheckOffs.Visible = ChildIsOpen And ChildHasEditedTextBoxes And ChildHasCheckOffs
        mnuDisableCheckOffs.Visible = ChildIsOpen And ChildHasEditedTextBoxes And ChildHasCheckOffs
        btnEnableCheckOffs.Visible = ChildIsOpen And Not ChildHasEditedTextBoxes And ChildHasCheckOffs
        mnuEnableCheckOffs.Visible = ChildIsOpen And Not ChildHasEditedTextBoxes And ChildHasCheckOffs
        ' Check Off Item appears on a non-slave account only while something is selected.
        btnCheckOffItem.Visible = ChildIsOpen And ChildHasCheckOffs And SelectionIsContiguousRows And Not IsSlaveAcnt
        mnuCheckOffItem.Visible = ChildIsOpen And ChildHasCheckOffs And SelectionIsContiguousRows And Not IsSlaveAcnt
        btnClose.Visible = ChildIsOpen And Not IsSlaveAcnt
        mnuClose.Visible = ChildIsOpen And Not IsSlaveAcnt
        btnCopy.Visible = ChildIsOpen
        mnuCopy.Visible = ChildIsOpen
        btnCopyToEnd.Visible = ChildIsOpen And ChildHasCheckOffs
        mnuCopyToEnd.Visible = ChildIsOpen And ChildHasCheckOffs
        btnCut.Visible = ChildIsOpen And Not IsSlaveAcnt
        mnuCut.Visible = ChildIsOpen And Not IsSlaveAcnt
        btnDeleteItem.Visible = ChildIsOpen And Not IsSlaveAcnt
        mnuDeleteItem.Visible = ChildIsOpen And Not IsSlaveAcnt
        btnDeleteAbove.Visible = ChildIsOpen And ChildHasCheckOffs And Not IsSlaveAcnt
        mnuDeleteAbove.Visible = ChildIsOpen And ChildHasCheckOffs And Not IsSlaveAcnt
        btnDeleteToEnd.Visible = ChildIsOpen And ChildHasCheckOffs And SelectionIsContiguousRows And Not IsSlaveAcnt
        mnuDeleteToEnd.Visible = ChildIsOpen And ChildHasCheckOffs And SelectionIsContiguousRows And Not IsSlaveAcnt
        ' Disable Items and Enable Items are mutually exclusive on a budget, chosen by the child's
        ' ItemDisabled state.
        btnDisableItems.Visible = ChildIsOpen And ChildHasColumnControls And Not ChildIsDisabled
        mnuDisableItems.Visible = ChildIsOpen And ChildHasColumnControls And Not ChildIsDisabled
        ' Edit is hidden while the child reports that an item is already being edited.
        btnEdit.Visible = ChildIsOpen And ChildHasColumnControls And Not EditingItem
        mnuEdit.Visible = ChildIsOpen And ChildHasColumnControls And Not EditingItem
        btnEnableItems.Visible = ChildIsOpen And ChildHasColumnControls And ChildIsDisabled
        mnuEnableItems.Visible = ChildIsOpen And ChildHasColumnControls And ChildIsDisabled
        ' Depends only on the global gbNonExpiring flag, so this menu item shows even when no
        ' child is open.
        mnuEnterProductKey.Visible = Not gbNonExpiring
        mnuFind.Visible = ChildIsOpen
        mnuFitColumnWidths.Visible = ChildIsOpen
        btnHideOld.Visible = ChildIsOpen And ChildHasCheckOffs And Not IsSlaveAcnt
        mnuHideOld.Visible = ChildIsOpen And ChildHasCheckOffs And Not IsSlaveAcnt
        btnInsert.Visible = ChildIsOpen And ChildHasColumnControls
        mnuInsert.Visible = ChildIsOpen And ChildHasColumnControls
        btnMoveDown.Visible = ChildIsOpen And ChildHasColumnControls
        mnuMoveDown.Visible = ChildIsOpen And ChildHasColumnControls
        btnMoveUp.Visible = ChildIsOpen And ChildHasColumnControls
        mnuMoveUp.Visible = ChildIsOpen And ChildHasColumnControls
        mnuPageSetup.Visible = ChildIsOpen
        btnPaste.Visible = ChildIsOpen And Not IsSlaveAcnt
        mnuPaste.Visible = ChildIsOpen And Not IsSlaveAcnt
        btnPrint.Visible = ChildIsOpen
        mnuPrint.Visible = ChildIsOpen
        btnPrintPreview.Visible = ChildIsOpen
        mnuPrintPreview.Visible = ChildIsOpen
        mnuReplace.Visible = ChildIsOpen And Not IsSlaveAcnt
        mnuResetColumnWidths.Visible = ChildIsOpen
        mnuRestoreSavedColumnWidths.Visible = ChildIsOpen
        btnSave.Visible = ChildIsOpen
        mnuSave.Visible = ChildIsOpen
        mnuSaveAs.Visible = ChildIsOpen
        mnuSaveAll.Visible = ChildIsOpen And CanSave
        mnuSaveColumnWidths.Visible = ChildIsOpen
        mnuSelectAll.Visible = ChildIsOpen
        ' Sort Selection appears only on a budget with two or more rows selected, with or without
        ' a text box.
        mnuSortSelection.Visible = ChildIsOpen And ChildHasColumnControls _
                        And (SelectedItemStatus = SELECTED_ITEM_STATUS.TWO_OR_MORE_ROWS_AND_TEXT_BOX _
                        Or SelectedItemStatus = SELECTED_ITEM_STATUS.TWO_OR_MORE_ROWS)
        ' The View menu and the separators are hidden with no child so no empty groups are left in
        ' the strips.
        msView.Visible = ChildIsOpen
        tssSelectAll.Visible = ChildIsOpen
        tssCutPasteButtons.Visible = ChildIsOpen
        tssCutPasteMenu.Visible = ChildIsOpen
        tssEditButtons.Visible = ChildIsOpen
        tssFindReplaceMenu.Visible = ChildIsOpen
        tssMoveButtons.Visible = ChildIsOpen
        tssMoveMenu.Visible = ChildIsOpen
        tssPrint.Visible = ChildIsOpen
        tssSave.Visible = ChildIsOpen

        'Set the Enabled property for some tool strips
        btnCut.Enabled = SelectionIsContiguousRows
        mnuCut.Enabled = SelectionIsContiguousRows
        btnCopy.Enabled = SelectionIsContiguousRows
        mnuCopy.Enabled = SelectionIsContiguousRows
        btnCopyToEnd.Enabled = SelectionIsContiguousRows And SelectionIsRowOrRows
        mnuCopyToEnd.Enabled = SelectionIsContiguousRows And SelectionIsRowOrRows
        btnDeleteAbove.Enabled = SelectionIsRowOrRows
        mnuDeleteAbove.Enabled = SelectionIsRowOrRows
        btnDeleteItem.Enabled = SelectionIsContiguousRows
        mnuDeleteItem.Enabled = SelectionIsContiguousRows
        btnDeleteToEnd.Enabled = SelectionIsRowOrRows
        mnuDeleteToEnd.Enabled = SelectionIsRowOrRows
        ' For a budget ChildHasEditedTextBoxes is always False, so Check Off Item is never enabled
        ' there.
        btnCheckOffItem.Enabled = ItemIsSelected And ChildHasEditedTextBoxes
        mnuCheckOffItem.Enabled = ItemIsSelected And ChildHasEditedTextBoxes
        ' Edit is enabled only for a whole-row selection without a text box.
        btnEdit.Enabled = (SelectedItemStatus = SELECTED_ITEM_STATUS.ONE_ROW Or SelectedItemStatus = SELECTED_ITEM_STATUS.TWO_OR_MORE_ROWS)
        mnuEdit.Enabled = (SelectedItemStatus = SELECTED_ITEM_STATUS.ONE_ROW Or SelectedItemStatus = SELECTED_ITEM_STATUS.TWO_OR_MORE_ROWS)
        mnuEnterProductKey.Enabled = Not gbNonExpiring
        btnMoveDown.Enabled = CanMoveRow
        mnuMoveDown.Enabled = CanMoveRow
        btnMoveUp.Enabled = CanMoveRow
        mnuMoveUp.Enabled = CanMoveRow
        btnPaste.Enabled = CanPaste
        mnuPaste.Enabled = CanPaste
        mnuSelectAll.Enabled = CanSelectAll
        mnuSortSelection.Enabled = SelectionIsContiguousRows
        ' These separators follow the selection, not just whether a child is open, so they grey
        ' out together with the commands they group.
        tssCutPasteButtons.Enabled = SelectionIsContiguousRows
        tssCutPasteMenu.Enabled = SelectionIsContiguousRows
        tssEditButtons.Enabled = ChildIsOpen
        tssMoveButtons.Enabled = CanMoveRow
        tssMoveMenu.Enabled = CanMoveRow
        tssPrint.Enabled = ChildIsOpen
        tssSave.Enabled = ChildIsOpen

        'Now set up the context menus
        If ChildHasColumnControls Or ChildHasCheckOffs Then
            Childform.UpdateContextMenus(SelectionIsContiguousRows, ItemIsSelected, CanMoveRow, CanPaste, CanSelectAll, IsSlaveAcnt)
        End If

    End Sub

#Region "CheckOffs"

    ''' <summary>
    ''' Returns True when printing may go ahead: either the stored page data is already valid and
    ''' Force is False, or the user confirmed the dialog. It returns False on Cancel or on any
    ''' error. When ManagePrinterSetupsSeparately is on, it reads Childform.FormType, so Childform
    ''' must already point at the form being printed.
    ''' </summary>
    Private Function CheckPageSetup(Optional ByVal Force As Boolean = False) As Boolean

        Dim pageSetupData As clsPageSetupData = Nothing
        Dim dlgPageSetup As New dlgPageSetup

        ' Set default values
        gSettings.AcntPageSetupData.Copies = 1
        ' These per-job fields are reset on every call for both setups, so copies, print range and
        ' page numbers from a previous print never carry over.
        gSettings.AcntPageSetupData.PrintRange = PrintRange.AllPages
        gSettings.AcntPageSetupData.FromPage = 0
        gSettings.AcntPageSetupData.ToPage = 0
        gSettings.BudgetPageSetupData.Copies = 1
        gSettings.BudgetPageSetupData.PrintRange = PrintRange.AllPages
        gSettings.BudgetPageSetupData.FromPage = 0
        gSettings.BudgetPageSetupData.ToPage = 0

        'get the Page Setup data object and initialise the dialog
        If gSettings.ManagePrinterSetupsSeparately Then
            ' Account and SlaveAccount share the account setup and budgets use their own. When
            ' setups are not managed separately, the account object serves every form, and the
            ' budget setup is made the same object so that a budget prints with what was checked.
            Select Case Childform.FormType
                Case "Account", "SlaveAccount"
                    pageSetupData = gSettings.AcntPageSetupData
                Case "Budget"
                    pageSetupData = gSettings.BudgetPageSetupData
            End Select
        Else
            pageSetupData = gSettings.AcntPageSetupData
            gSettings.BudgetPageSetupData = pageSetupData
        End If
        ' A missing setup, for example for a form type not listed above, is replaced by a fresh
        ' object. That object is stored only if the user confirms the dialog.
        If pageSetupData Is Nothing Then
            pageSetupData = New clsPageSetupData
        End If

        Try
            If Not pageSetupData.IsValid Or Force Then
                ' The dialog edits a clone, so Cancel leaves the stored settings untouched. The
                ' result is cloned again before storing, so the stored settings do not share an
                ' instance with the dialog.
                dlgPageSetup.PageData = pageSetupData.Clone
                Dim result As System.Windows.Forms.DialogResult = dlgPageSetup.ShowDialog(Me)
                Select Case result
                    Case System.Windows.Forms.DialogResult.OK
                        pageSetupData = dlgPageSetup.PageData.Clone
                    Case Else
                        ' Any result other than OK aborts with False, and nothing is written back
                        ' to gSettings.
                        CheckPageSetup = False
                        Exit Function
                End Select
                If gSettings.ManagePrinterSetupsSeparately Then
                    Select Case Childform.FormType
                        Case "Account", "SlaveAccount"
                            gSettings.AcntPageSetupData = pageSetupData
                        Case "Budget"
                            gSettings.BudgetPageSetupData = pageSetupData
                    End Select
                Else
                    ' In shared mode both settings fields refer to the same object, so a later
                    ' change through either one is seen by both.
                    gSettings.AcntPageSetupData = pageSetupData
                    gSettings.BudgetPageSetupData = pageSetupData
                End If
            End If
            ' Also returned when the existing data was valid and no dialog was shown.
            Return True
        Catch ex As Exception
            ' Any exception, including one from the dialog itself, is reported and turned into a
            ' False result.
            DisplayMessage(Err, "Error displaying Page Setup dialog", MsgBoxStyle.Critical)
            Return False
        Finally
            dlgPageSetup.Dispose()
        End Try

    End Function

#End Region

#Region "File Handling"

    ''' <summary>
    ''' Returns False when the user picks Cancel at the save prompt, or picks Yes and the form is
    ''' still unsaved afterwards (the save failed or its Save As was cancelled); every other path
    ''' closes the form and returns True. Because ThisForm is ByRef, the caller's variable is set to
    ''' Nothing. Without AskNoQuestions a SlaveAccount is not closed and True is reported; with
    ''' AskNoQuestions no prompt is shown and the form is closed whatever its state.
    ''' </summary>
    Friend Function CloseChildForm(ByRef ThisForm As IChildForm, Optional ByVal AskNoQuestions As Boolean = False) As Boolean

        Dim frmtoclose As Form
        Dim szMessage As String

        If AskNoQuestions = False Then
            If ThisForm.FormType = "SlaveAccount" Then Return True
            'Check for unsaved file - unless user has specified 
            'that file can be closed without saving
            If Not ThisForm.CloseWithoutSaving AndAlso ThisForm.IsDirty Then
                szMessage = "Save " & ThisForm.FormName & "?"
                Select Case MsgBox(szMessage, MsgBoxStyle.YesNoCancel, "Budget Planner")
                    Case MsgBoxResult.Yes
                        SaveFile(ThisForm)
                        If ThisForm.IsDirty Then Return False
                    Case MsgBoxResult.Cancel
                        Return False
                    Case MsgBoxResult.No
                        ThisForm.CloseWithoutSaving = True
                End Select
            End If
        End If

        ' When the settings ask for it, the file name is remembered for the next start. This
        ' happens for Account and Budget forms even when closing without saving.
        If gSettings.RestoreLastAccount And ThisForm.FormType = "Account" Then
            gSettings.LastAccount = ThisForm.FileName
        ElseIf gSettings.RestoreLastBudget And ThisForm.FormType = "Budget" Then
            gSettings.LastBudget = ThisForm.FileName
        End If

        ' The form is kept in a local before the ByRef parameter and the shared Childform are
        ' cleared, so neither field is left pointing at a disposed form.
        frmtoclose = ThisForm
        ThisForm = Nothing
        Childform = Nothing
        frmtoclose.Close()
        frmtoclose.Dispose()

        'Makes a new child form (if any remain) the active child
        If MdiChildren.Count > 0 AndAlso ActiveMdiChild IsNot Nothing Then
            Childform = CType(ActiveMdiChild, IChildForm)
        End If
        AdjustToolStrips()
        Return True

    End Function

    ''' <summary>
    ''' Closes every child from last to first. It stops at the first one whose save prompt is
    ''' cancelled, brings that child to the front and returns False so the main window can stay
    ''' open. Otherwise it records the window's state and bounds in gSettings and returns True.
    ''' </summary>
    Private Function CloseMDIForm() As Boolean

        Dim Count As Integer

        'Close any child forms
        Status("Closing")
        ' The loop walks backwards because each close removes a form from MdiChildren, and
        ' high-to-low indices stay valid as the array shrinks.
        For Count = MdiChildren.Length - 1 To 0 Step -1
            If TypeOf MdiChildren(Count) Is IChildForm Then
                Childform = CType(MdiChildren(Count), IChildForm)
                If Not CloseChildForm(Childform) Then
                    Childform.ActivateForm()
                    Status("")
                    Return False
                End If
            End If
        Next Count

        'MDI form has to be set to normal state before saving!
        gSettings.LastWindowState = WindowState
        ' The state is recorded before switching to Normal, so the saved height, width and
        ' position are the restored bounds rather than the maximised ones.
        WindowState = FormWindowState.Normal
        gSettings.MDIFormHeight = Height
        gSettings.MDIFormWidth = Width
        gSettings.MDIFormTop = Top
        gSettings.MDIFormLeft = Left
        Status("")
        Return True

    End Function

    ''' <summary>
    ''' Builds but does not show a child form; OpenFile shows it afterwards. An empty or
    ''' whitespace-only name raises error 1000 and a name already open raises 1001. Failures during
    ''' construction come back to the caller as error 1002.
    ''' </summary>
    Friend Function CreateNewChildForm(ByVal FormName As String, ByVal szFormType As String) As IChildForm

        FormName = Trim(FormName)
        If FormName = "" Then
            Err.Raise(1000, "CreateNewChildForm", "Empty form name")
            Return Nothing
        End If

        ' MDIChildExists also leaves the matching form in mExistingChildForm.
        If MDIChildExists(szFormType, FormName) Then
            Err.Raise(1001, "CreateNewChildForm", "A form with the name " & FormName & " is already open")
            Return Nothing
        End If

        Try

            Select Case szFormType
                Case "Budget"
                    Childform = New frmBudgetChild(FormName, szFormType)
                Case "Account", "SlaveAccount"
                    Childform = New frmAccountChild(FormName, szFormType)
            End Select
            Try
                ' Set on every call so the main window is an MDI container before the child is
                ' attached through ParentMDI.
                IsMdiContainer = True
                Childform.ParentMDI = Me
                Return Childform
            Catch ex As Exception
                Err.Raise(1003, "CreateChildForm", "Cannot assign " & Name & " to MDIParent property" & vbNewLine & ex.Message)
            End Try

        Catch Ex As Exception
            ' The half-built child is closed before the error goes back to the caller.
            If Not Childform Is Nothing Then
                CloseChildForm(Childform, True)
            End If
            Err.Raise(1002, "CreateNewChildForm", "Error creating new child form" & vbNewLine & Ex.Message)
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Picks the file filter from the form type and starts in the remembered folder, then remembers
    ''' the folder of the chosen file. It returns an empty string on Cancel, which SaveFile treats
    ''' as abandoning the save.
    ''' </summary>
    Private Function GetSaveAsFileName(ByRef ThisForm As IChildForm) As String

        Dim dlgSaveAs As New SaveFileDialog
        Dim Filename As String

        dlgSaveAs.InitialDirectory = GetInitialDirectory()
        Select Case ThisForm.FormType
            Case "Budget"
                dlgSaveAs.Filter = "Budget Files (*.bud)|*.bud|All Files (*.*)|*.*"
            Case "Account", "SlaveAccount"
                dlgSaveAs.Filter = "Account Transaction Files (*.acnt)|*.acnt|All Files (*.*)|*.*"
        End Select
        If dlgSaveAs.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Filename = dlgSaveAs.FileName
            SaveInitialDirectory(Filename)
            Return Filename
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Builds the display name to search for, e.g. type "Budget" and name "Home" give "Budget
    ''' Home". A name that already begins with the type string is searched as given, which also
    ''' applies to a name such as "BudgetPlan". As a side effect mExistingChildForm holds the last
    ''' child inspected, which is the match when True is returned; OpenFile relies on that.
    ''' </summary>
    Private Function MDIChildExists(ByVal FormType As String, ByVal FormName As String) As Boolean

        Dim MDIChild As Form

        Dim szSearch As String = FormType & " " & FormName

        'FormName might already include the Account or Budget prefix
        If Strings.Left(FormName, Len(FormType)) = FormType Then
            szSearch = FormName
        Else
            szSearch = FormType & " " & FormName
        End If
        For Each MDIChild In MdiChildren
            mExistingChildForm = CType(MDIChild, IChildForm)
            If mExistingChildForm.FormName = szSearch Then
                Return True
            End If
        Next MDIChild

        Return False

    End Function

    ''' <summary>
    ''' The file extension decides the form type. If the file is already open, the existing child is
    ''' activated; otherwise a new child is created, shown and filled by ReadItems. Errors raised
    ''' inside the Try, including the extension checks, end in the generic cannot-open message.
    ''' </summary>
    Private Sub OpenFile(ByVal szFilename As String)

        Dim Form As Form
        Dim PrevName As String
        Dim FormType As String

        If gSettings.Trace Then Trace.WriteLine("OpenFile: " & szFilename)

        ' The bare file name becomes the form name, e.g. "Home.bud" gives "Home".
        PrevName = Trim(IO.Path.GetFileNameWithoutExtension(szFilename))
        ' The folder is remembered before anything is validated, so even a failed open updates it.
        SaveInitialDirectory(szFilename)
        Try

            Select Case LCase(IO.Path.GetExtension(szFilename))
                Case ".bud"
                    FormType = "Budget"
                Case ".acnt"
                    FormType = "Account"
                Case ""
                    ' Raising here jumps straight to the Catch below, so the user sees the generic
                    ' cannot-open message.
                    Err.Raise(1000, "OpenFile", "No file extension")
                    Exit Sub
                Case Else
                    Err.Raise(1001, "OpenFile", "Cannot open file with extension " & IO.Path.GetExtension(szFilename))
                    Exit Sub
            End Select

            If gSettings.Trace Then Trace.WriteLine("OF:FormType: " & FormType)

            If IO.File.Exists(szFilename) Then
                If gSettings.Trace Then Trace.WriteLine("OpenFile: File exists")

                ' Relies on mExistingChildForm having been set by MDIChildExists to the matching
                ' child.
                If MDIChildExists(FormType, PrevName) Then
                    Form = CType(Childform, Form)
                    Form = CType(mExistingChildForm, Form)
                    Form.Activate()
                Else

                    '--- Create child form ---
                    Childform = CreateNewChildForm(PrevName, FormType)
                    Childform.FileName = szFilename
                    Form = CType(Childform, Form)
                    ' The form is shown and activated before its items are read, so it is the
                    ' active child while loading.
                    Form.Show()
                    Form.Activate()
                    Childform = CType(Form, IChildForm)
                    ' If reading fails, the half-built form is closed without the save prompt and
                    ' disposed, and the file is not added to the recent-files list.
                    If Childform.ReadItems Then
                        If gSettings.Trace Then Trace.WriteLine("OF:Items Read")
                        gMRUList.AddRecentFile(szFilename)
                        Childform.UpdateDisplay()
                    Else
                        If gSettings.Trace Then Trace.WriteLine("OF: ReadItems failed")
                        Childform.CloseWithoutSaving = True
                        Form.Close()
                        Form.Dispose()
                        Childform = Nothing
                    End If

                End If
            Else
                If gSettings.Trace Then Trace.WriteLine("OpenFile: File does not exist")
                DisplayMessage(Err, "File does not exist: " & szFilename, MsgBoxStyle.Exclamation)
            End If

        Catch Msg As Exception
            DisplayMessage(Err, "Cannot open file " & szFilename, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Saves every dirty Budget or Account child. Each one is activated first so it is in front if
    ''' a Save As dialog appears. A failure is reported for that form and the loop moves on.
    ''' SlaveAccount children are never saved here.
    ''' </summary>
    Private Sub SaveAllFiles()

        Dim formtosave As IChildForm

        Dim ActiveForm = ActiveMdiChild
        For Each formtosave In MdiChildren
            Select Case formtosave.FormType()
                Case "Budget", "Account"
                    If formtosave.IsDirty() Then
                        formtosave.ActivateForm()
                        Try
                            Status("Saving - " & formtosave.FormName)
                            SaveFile(formtosave)
                        Catch
                            DisplayMessage(Err, "Could not save " & formtosave.FormName, MsgBoxStyle.Exclamation)
                        End Try
                    End If
            End Select
        Next

        ' Brings back the child that was active before the loop changed activation.
        ActiveForm.Activate()

    End Sub

    ''' <summary>
    ''' Saves to the form's current file, or asks for a name when SaveAs is set or the form has no
    ''' file yet. Cancelling the dialog, or choosing a name already open in another form of this
    ''' type, abandons the save silently or with a message. If SaveItems throws, the error is shown
    ''' and the previous FileName is put back.
    ''' </summary>
    Friend Sub SaveFile(ByRef ThisForm As IChildForm, Optional ByVal SaveAs As Boolean = False)

        Dim ThisFileName As String
        Dim ThisFormName As String
        Dim PrevFileName As String

        If ThisForm Is Nothing Then
            Exit Sub
        End If

        ThisFileName = ThisForm.FileName
        ThisFormName = ThisForm.FormName
        PrevFileName = ThisForm.FileName
        If SaveAs Or ThisFileName = "" Then
            ThisFileName = GetSaveAsFileName(ThisForm)
            If ThisFileName = "" Then
                Exit Sub
            End If
            ThisFormName = Path.GetFileNameWithoutExtension(ThisFileName)
            If MDIChildExists(ThisForm.FormType, ThisFormName) AndAlso mExistingChildForm IsNot ThisForm Then
                DisplayMessage(Nothing, "A file with the name " & ThisFormName & " is already open", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If

        If ThisFileName <> "" Then
            Try
                ' FileName is set before SaveItems, which takes no path, and is restored in the
                ' Catch if saving throws.
                ThisForm.FileName() = ThisFileName

                ThisForm.SaveItems()
                Status("File saved - Ready")
                ' The bookkeeping after a successful save has its own Try with an empty Catch, so
                ' a failure here never turns a completed save into "not saved".
                Try
                    SaveInitialDirectory(ThisFileName)
                    gMRUList.AddRecentFile(ThisFileName)
                    ThisForm.FileName = ThisFileName
                    ' FormName becomes the bare file name, e.g. "Home" after saving "Home.bud".
                    ThisForm.FormName = System.IO.Path.GetFileNameWithoutExtension(ThisFileName)
                    Me.Invalidate()
                Catch
                End Try

            Catch Ex As Exception
                Status("File not saved - Ready")
                DisplayMessage(Err, "File not saved: " & ThisFileName, MsgBoxStyle.Exclamation)
                ThisForm.FileName = PrevFileName
            End Try

        End If

    End Sub

#End Region

#Region "Event Handlers"


    ''' <summary>
    ''' Gives the find-and-replace helper the current active child; with none active its previous
    ''' MDIChild is left as it was.
    ''' </summary>
    Private Sub FandR_GetActiveMDIChild() Handles FandR.GetActiveMDIChild
        If ActiveMdiChild Is Nothing Then
            Exit Sub
        End If
        FandR.MDIChild = ActiveMdiChild
    End Sub

    Private Sub About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        ' Disposing after the modal dialog closes means the next About opens a freshly built
        ' dialog.
        dlgAbout.ShowDialog()
        dlgAbout.Dispose()
    End Sub

    ''' <summary>
    ''' Like the other command handlers, this points Childform at the active child and hands the
    ''' work to it. Any error is reported through DisplayMessage, and the status bar is cleared in
    ''' Finally whether or not it succeeded.
    ''' </summary>
    Private Sub Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdd.Click, btnAdd.Click

        If ActiveMdiChild Is Nothing Then Exit Sub
        Childform = CType(ActiveMdiChild, IChildForm)
        Try
            Status("Adding Item")
            Childform.AddChildItem()
        Catch
            DisplayMessage(Err, "Add Item Failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try

    End Sub

    Private Sub btnAddCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddCategory.Click, btnAddCategory.Click

        If ActiveMdiChild Is Nothing Then Exit Sub
        Childform = CType(ActiveMdiChild, IChildForm)
        Try
            Status("Adding Item")
            Childform.AddCategory()
        Catch
            DisplayMessage(Err, "Add Item Failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try

    End Sub

    Private Sub AddItemWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddItemWizard.Click, btnAddItemWizard.Click

        If ActiveMdiChild Is Nothing Then Exit Sub
        ' The wizard applies only to budget children; clicks for other forms do nothing.
        If TypeOf ActiveMdiChild Is frmBudgetChild Then
            Childform = CType(ActiveMdiChild, IChildForm)
            Dim ThisChild As frmBudgetChild = CType(ActiveMdiChild, frmBudgetChild)
            Try
                Status("Adding Item Using Wizard")
                Dim dlgWizard As New dlgAddBIWizard(ThisChild)
                ' The wizard is shown modeless with this window as owner, so Finally clears the
                ' status as soon as it opens, not when the wizard finishes.
                dlgWizard.Show(Me)
            Catch
                DisplayMessage(Err, "Add Item Using Wizard Failed", MsgBoxStyle.Critical)
            Finally
                Status("")
            End Try
        End If

    End Sub

    Private Sub Cascade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCascade.Click
        LayoutMdi(MdiLayout.Cascade)
    End Sub

#End Region

#Region "CheckOff Handlers"

    Private Sub CheckOffItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCheckOffItem.Click, btnCheckOffItem.Click

        If ActiveMdiChild Is Nothing Then Exit Sub
        Childform = CType(ActiveMdiChild, IChildForm)
        Try
            Status("Checking Off Item")
            ' The child decides which rows are checked off and how.
            Childform.CheckOffItem()
        Catch
            DisplayMessage(Err, "Check Off Item failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try

    End Sub

#End Region

#Region "Close Handlers"

    Private Sub Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click, mnuClose.Click

        Dim Form As Form

        If ActiveMdiChild Is Nothing Then Exit Sub

        Form = ActiveMdiChild
        Try
            ' A child that does not implement IChildForm makes this cast throw; the error is shown
            ' and nothing is closed.
            Childform = CType(Form, IChildForm)
        Catch
            DisplayMessage(Err, "Error Closing Form " & Form.Name, MsgBoxStyle.Critical)
            Status("")
            Exit Sub
        End Try
        Status("Closing Window " & Form.Name)
        ' If the user cancels the save prompt, the form stays open and is brought back to the
        ' front.
        If Not CloseChildForm(Childform) Then
            Form.Activate()
        End If
        Status("")

    End Sub

    Private Sub CloseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCloseAll.Click

        Dim Count As Integer

        'Close all child forms.
        Status("Closing All Windows")
        ' Walks backwards for the same reason as CloseMDIForm, and stops at the first cancelled
        ' prompt, leaving that child and any earlier ones open. Unlike CloseMDIForm it does not
        ' record the window's size or state.
        For Count = MdiChildren.Length - 1 To 0 Step -1
            If TypeOf MdiChildren(Count) Is IChildForm Then
                Childform = CType(MdiChildren(Count), IChildForm)
                If Not CloseChildForm(Childform) Then
                    MdiChildren(Count).Activate()
                    Exit For
                End If
            End If
        Next Count
        Status("")

    End Sub

#End Region


End Class
