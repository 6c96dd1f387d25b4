Option Strict Off
Option Explicit On

Imports System.Diagnostics.Trace
Imports System.Environment

Partial Public Class frmBudgetMDI
    Inherits System.Windows.Forms.Form

    'Form for Find and Replace 

    'Timer for invisible toolbars

    'System toolstrip commands

    Private Sub Copy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click, btnCopy.Click
        ' Each edit command follows one pattern. It returns when no child is open, shows a status
        ' text and binds Childform. It then calls the child operation inside Try and reports any
        ' failure through DisplayMessage with the Err object. Finally clears the status line
        ' whether or not the call failed.
        If ActiveMdiChild Is Nothing Then Return
        Status("Copying Item")
        Childform = ActiveMdiChild
        Try
            Childform.CopyChildItem()
        Catch
            DisplayMessage(Err, "Copy failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try
    End Sub
    ''' <summary>
    ''' The work is left entirely to the child's CopyToEnd; this handler only wraps it in the status
    ''' and error pattern.
    ''' </summary>
    Private Sub CopyToEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopyToEnd.Click, btnCopyToEnd.Click
        If ActiveMdiChild Is Nothing Then Return
        Status("Copying To End")
        Childform = ActiveMdiChild
        Try
            Childform.CopyToEnd()
        Catch
            DisplayMessage(Err, "Copy failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try
    End Sub
    ''' <summary>
    ''' Cut goes through the child's CutChildItem; what is kept for a later Paste is up to the
    ''' child.
    ''' </summary>
    Private Sub Cut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCut.Click, btnCut.Click
        If ActiveMdiChild Is Nothing Then Return
        Status("Cutting Item")
        Childform = ActiveMdiChild
        Try
            Childform.CutChildItem()
        Catch
            DisplayMessage(Err, "Cut failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try

    End Sub
    Private Sub Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeleteItem.Click, btnDeleteItem.Click
        If ActiveMdiChild Is Nothing Then Return
        Status("Deleting Item")
        Childform = ActiveMdiChild
        Try
            Childform.DeleteItem()
        Catch
            DisplayMessage(Err, "Delete failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try
    End Sub
    Private Sub btnDeleteAbove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteAbove.Click, mnuDeleteAbove.Click
        If ActiveMdiChild Is Nothing Then Return
        Dim iResponse As MsgBoxResult

        Status("Deleting Items Above Selected Item")
        Childform = ActiveMdiChild
        Try
            ' The OK/Cancel prompt guards a bulk delete. Any answer other than OK leaves the items
            ' untouched, and Finally still clears the status.
            iResponse = MsgBox("Delete Items All Above Selected Item?", _
                                  vbOKCancel, "Budget Planner")
            If iResponse = vbOK Then
                Childform.DeleteAbove()
            End If
        Catch
            DisplayMessage(Err, "Delete above failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try
    End Sub
    Private Sub DeleteToEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteToEnd.Click, mnuDeleteToEnd.Click
        If ActiveMdiChild Is Nothing Then Return
        Dim iResponse As MsgBoxResult
        Status("Deleting To End")
        Childform = ActiveMdiChild
        Try
            ' Same confirmation rule as DeleteAbove: DeleteToEnd runs only on OK.
            iResponse = MsgBox("Delete to End", vbOKCancel, "Budget Planner")
            If iResponse = vbOK Then
                Childform.DeleteToEnd()
            End If
        Catch
            DisplayMessage(Err, "Delete failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try
    End Sub
    Private Sub DisableCheckOffs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDisableCheckOffs.Click, mnuDisableCheckOffs.Click
        If ActiveMdiChild Is Nothing Then Return
        Status("Enabling CheckOffs")
        Childform = ActiveMdiChild
        Try
            ' Only sets the child's CheckOffEnabled property to False; what that changes on screen
            ' is decided by the child's setter.
            Childform.CheckOffEnabled = False
        Catch
            DisplayMessage(Err, "Enable CheckOffs failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try

    End Sub
    Private Sub DisableItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDisableItems.Click, btnDisableItems.Click
        If ActiveMdiChild Is Nothing Then Return
        Status("Changing Item Mode")
        Childform = ActiveMdiChild
        Try
            ' This handler and btnEnableItems_Click switch items between BIMODE.DISABLED and
            ' BIMODE.NORMAL through the same ChangeMode call.
            Childform.ChangeMode(BIMODE.DISABLED)
        Catch
            DisplayMessage(Err, "Disable Item failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try
    End Sub
    Private Sub Edit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click, mnuEdit.Click
        If ActiveMdiChild Is Nothing Then Return
        Status("Editing Item")
        Childform = ActiveMdiChild
        Try
            Childform.EditChildItem()
        Catch
            DisplayMessage(Err, "Edit failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try
    End Sub
    Private Sub EnableCheckOffs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnableCheckOffs.Click, mnuEnableCheckOffs.Click
        If ActiveMdiChild Is Nothing Then Return
        Status("Enabling CheckOffs")
        Childform = ActiveMdiChild
        Try
            Childform.CheckOffEnabled = True
        Catch
            DisplayMessage(Err, "Enable CheckOffs failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try

    End Sub
    Private Sub btnEnableItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnableItems.Click, mnuEnableItems.Click
        If ActiveMdiChild Is Nothing Then Return
        Status("Changing Item Mode")
        Childform = ActiveMdiChild
        Try
            Childform.ChangeMode(BIMODE.NORMAL)
        Catch
            DisplayMessage(Err, "Enable Item failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try

    End Sub
    Private Sub EnterProductKey_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEnterProductKey.Click
        ' Works without an open child. After key entry, ValidateInstall(True) runs again, and its
        ' result is not used here.
        Dim cls As New ClsValidation

        cls.EnterProductKey()
        cls.ValidateInstall(True)
    End Sub
    Friend Sub Exit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExit.Click, btnExit.Click
        ' The window closes only when CloseMDIForm returns True. Me.Close then raises FormClosing,
        ' which calls CloseMDIForm a second time unless mbCancelFormClose is set.
        If CloseMDIForm() Then
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Sub Find_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFind.Click
        If ActiveMdiChild Is Nothing Then Return
        Try
            ' The mode is set on the shared gFindAndReplace object before the dialog is created. A
            ' new dialog is built on every click and shown modeless with this form as owner; the
            ' one it replaces is closed.
            gFindAndReplace.Mode = FRMode.FIND
            If FandR IsNot Nothing Then FandR.Close() : FandR.Dispose()
            FandR = New dlgFindReplace
            FandR.Show(Me)
        Catch
            DisplayMessage(Err, "Cannot show Find and Replace form", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub FitColumnWidths_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFitColumnWidths.Click
        If ActiveMdiChild Is Nothing Then Return
        Status("Fitting Column Widths")
        Childform = ActiveMdiChild
        Try
            ' Column sizing is delegated to the child with the COLWIDTH.FIT option.
            Childform.ColumnWidths(COLWIDTH.FIT)
        Catch
            DisplayMessage(Err, "Fitting failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try
    End Sub
    Private Sub frmBudgetMDI_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Releases the shared objects when the main window goes away. A Find and Replace dialog
        ' that is still referenced is closed and disposed first.
        gMRUList = Nothing
        gFindAndReplace = Nothing
        If Not FandR Is Nothing Then
            FandR.Close()
            FandR.Dispose()
            FandR = Nothing
        End If
        BIClass = Nothing
        ATClass = Nothing
    End Sub
    ''' <summary>
    ''' Decides whether the application may close. A pending mbCancelFormClose cancels at once;
    ''' otherwise CloseMDIForm is asked. Any cancellation restores the children's state. A close
    ''' that goes ahead saves the settings.
    ''' </summary>
    Friend Sub frmBudgetMDI_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim iCount As Integer
        Dim formActiveChild As System.Windows.Forms.Form

        ' The active child is captured before CloseMDIForm runs, so it can be reactivated if the
        ' close is cancelled.
        formActiveChild = Nothing

        If Not ActiveMdiChild Is Nothing Then
            formActiveChild = ActiveMdiChild
        End If

        If gSettings.Trace Then
            WriteLine("MDIFormClosing1 mbCancelFormClose=" & mbCancelFormClose)
        End If

        If mbCancelFormClose = True Then
            e.Cancel = True
        Else
            ' Stopping the timer keeps its Tick handler from running while children are being
            ' closed. DoEvents then processes pending window messages before CloseMDIForm is
            ' called.
            ToolBarTimer.Stop()
            System.Windows.Forms.Application.DoEvents()

            If CloseMDIForm() = False Then
                e.Cancel = True
                ' The toolbar timer is restarted only when the close is refused, since the
                ' application stays open.
                ToolBarTimer.Enabled = True
                ToolBarTimer.Start()
            End If
        End If

        If e.Cancel = True Then
            'Reset closewithoutsaving for all MDI Childforms
            For iCount = MdiChildren.Length - 1 To 0 Step -1

                'Reset CloseWithoutSaving
                If TypeOf MdiChildren(iCount) Is IChildForm Then
                    ' Children that do not implement IChildForm are skipped. Each of the others
                    ' gets CloseWithoutSaving cleared, and budget children whose account form
                    ' was closed recreate it.
                    Childform = MdiChildren(iCount)
                    Childform.CloseWithoutSaving = False

                    'Create account form if budget
                    If Childform.FormType = "Budget" AndAlso Not MDIChildExists("SlaveAccount", "SlaveAccount" & Mid(Childform.FormName, Len("Budget") + 1)) Then
                        Childform.CreateAccountForm()
                    End If
                End If
            Next iCount
            ' Clearing the flag lets the next close attempt go through CloseMDIForm normally.
            mbCancelFormClose = False

            If Not formActiveChild Is Nothing Then
                formActiveChild.Activate()
            End If
        Else
            ' Settings are saved only when the close is not cancelled, so window size and position
            ' are stored on the way out.
            gSettings.Save()
        End If

        If gSettings.Trace Then
            WriteLine("MDIFormClosing2 e.cancel=" & e.Cancel)
        End If
    End Sub
    Private Sub frmBudgetMDI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fs As System.IO.Stream

        ' Settings are restored first because every step below reads gSettings, including the
        ' Trace switch.
        gSettings.Restore()
        gAcntSortOptions = gSettings.AcntSortOptions
        If gSettings.Trace Then
            ' With tracing on, a new trace file in the user's application data folder replaces the
            ' previous one on each start. AutoFlush writes each line immediately.
            fs = System.IO.File.Create(System.Windows.Forms.Application.UserAppDataPath & "\BPTrace.txt")
            Listeners.Add(New TextWriterTraceListener(fs))
            AutoFlush = True

            WriteLine(Format(Now, "MM/dd/yyyy HH:mm:ss"))
            WriteLine("User: " & UserName)
        End If

        Text = "Budget Planner" 'TITLE

        'Create some global objects
        'Most Recently Used file list, hook to File menu
        gMRUList = New clsMRUList(MenuStrip1.Items("msFile"))

        BuildHelp()

        Dim lWindowState As Integer
        ' The saved state is read before WindowState is forced to Normal, so Top, Left, Width and
        ' Height set the normal bounds. The saved state is reapplied afterwards. Example: a window
        ' saved maximized gets its normal bounds from settings and is then maximized again.
        lWindowState = gSettings.LastWindowState

        'Set the MDI form width and height
        WindowState = FormWindowState.Normal
        ' Small saved sizes are replaced, not clamped. A width of 500 becomes 680 and a width of
        ' 600 is kept; a height below 300 becomes 440.
        If gSettings.MDIFormWidth < 600 Then gSettings.MDIFormWidth = 680
        If gSettings.MDIFormHeight < 300 Then gSettings.MDIFormHeight = 440

        Top = gSettings.MDIFormTop
        Left = gSettings.MDIFormLeft
        Width = gSettings.MDIFormWidth
        Height = gSettings.MDIFormHeight
        ' Option Strict Off lets the Integer be assigned to the FormWindowState property.
        WindowState = lWindowState

        ' Large buttons scale toolbar images to 32 by 32 pixels, otherwise 16 by 16. Options_Click
        ' repeats this after the options dialog closes.
        If gSettings.LargeButtons Then
            ToolStrip.ImageScalingSize = New System.Drawing.Size(32, 32)
        Else
            ToolStrip.ImageScalingSize = New System.Drawing.Size(16, 16)
        End If

        'Adjust the two rows of toolstripes so they always fit.
        Call AdjustToolStrips()
        ' Pumps messages so the adjusted toolstrips are laid out before the timer starts.
        System.Windows.Forms.Application.DoEvents()

        'Start the timer
        ToolBarTimer.Interval = 2000
        ' The toolbar timer ticks every 2000 milliseconds from now on until FormClosing stops it.
        ToolBarTimer.Enabled = True
        ToolBarTimer.Start()
    End Sub
    Private Sub frmBudgetMDI_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim cls As New ClsValidation
        
        'Check for Valid Install
        If Not cls.ValidateInstall(True) Then
            ' If the first check fails, the user is asked for a product key before the second,
            ' exception-raising check runs.
            cls.EnterProductKey()
        End If

        Try
            ' Errors from this check are shown, traced with the error number and description, and
            ' the main form is closed and disposed; nothing more runs.
            cls.ValidateInstall(False)
            If gSettings.Trace Then
                WriteLine("Validated OK")
            End If
        Catch
            DisplayMessage(Err, "Validation Failed", MsgBoxStyle.Critical)
            If gSettings.Trace Then
                WriteLine("Validation Error: " & Err.Number & " " & Err.Description)
            End If
            Me.Close()
            Me.Dispose()
            Return
        End Try

        ' The last account is reopened before the last budget. Each is opened only when its
        ' restore option is on and a path was stored.
        If gSettings.RestoreLastAccount Then
            If gSettings.LastAccount <> "" Then
                OpenFile(gSettings.LastAccount)
            End If
        End If

        If gSettings.RestoreLastBudget Then
            If gSettings.LastBudget <> "" Then
                OpenFile(gSettings.LastBudget)
            End If
        End If

        ' The first command-line argument, when there is one, names a file to open.
        If My.Application.CommandLineArgs.Count > 0 Then
            OpenFile(My.Application.CommandLineArgs(0))
        End If
        Status("")
    End Sub
    Private Sub Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        ' Help opens the compiled help file stored in the application's startup folder.
        System.Windows.Forms.Help.ShowHelp(Me, (System.Windows.Forms.Application.StartupPath & "\BPContexthelp.chm"))
    End Sub
    Private Sub HideOld_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHideOld.Click, mnuHideOld.Click
        If ActiveMdiChild Is Nothing Then Return
        Childform = ActiveMdiChild
        Try
            ' Toggles the child's HideOld property. No status text is shown first, but Finally
            ' still clears the line.
            If Childform.HideOld Then
                Childform.HideOld = False
            Else
                Childform.HideOld = True
            End If
        Catch
            DisplayMessage(Err, "Hiding Old Transactions failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try
    End Sub
    Private Sub Insert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInsert.Click, mnuInsert.Click
        If ActiveMdiChild Is Nothing Then Return
        Status("Inserting New Item")
        Childform = ActiveMdiChild
        Try
            ' Where the new item goes is left to the child's InsertChildItem.
            Childform.InsertChildItem()
        Catch
            DisplayMessage(Err, "Insert Item failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try
    End Sub
    Private Sub mnuManual_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuManual.Click
        Try
            Dim frmA As New MelsaTro.frmAdobeViewer
            frmA.Show(Me)
        Catch ex As Exception
            ' Any failure to create or show the viewer is reported with the hint about Acrobat
            ' Reader. Nothing is passed in place of Err.
            DisplayMessage(Nothing, ex.Message & vbCrLf & _
                           "Acrobat Reader must be installed to view the User Manual", MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub MoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click, mnuMoveDown.Click
        If ActiveMdiChild Is Nothing Then Return
        Status("Moving Down")
        Try
            ' Here the child is bound inside Try, so a failed conversion is also reported as a
            ' move failure.
            Childform = ActiveMdiChild
            Childform.MoveDown()
        Catch
            DisplayMessage(Err, "Move failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try
    End Sub
    Private Sub MoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click, mnuMoveUp.Click
        If ActiveMdiChild Is Nothing Then Return
        Status("Moving Up")
        Try
            Childform = ActiveMdiChild
            Childform.MoveUp()
        Catch
            DisplayMessage(Err, "Move failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try
    End Sub
    Friend Sub MRU0_Mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mnuMRU0.MouseUp
        Dim vFileName As String
        Dim vFullName As String
        Dim pos As Integer

        Status("MRU Mouse Click: " & e.Button.ToString)

        ' The menu text is taken to be a prefix, a space, then the path. Only the first space
        ' splits, so paths containing spaces survive. Example: "1 C:\Data\home.bud" gives pos 2,
        ' and Mid from 3 gives the path. Text with no space gives pos 0, so the whole text is
        ' used.
        vFullName = CType(sender, ToolStripMenuItem).Text
        pos = InStr(vFullName, " ")
        vFileName = Mid(vFullName, pos + 1)

        ' A left click opens the file; a right click offers to remove it from the list.
        If e.Button = MouseButtons.Left Then
            OpenFile(vFileName)
        ElseIf e.Button = MouseButtons.Right Then
            mszMRUItemToDelete = vFileName
            If MsgBox("Remove " & mszMRUItemToDelete & " from the recent files list?", MsgBoxStyle.YesNo, "Budget Planner") = MsgBoxResult.Yes Then
                gMRUList.DeleteItem(mszMRUItemToDelete)
            End If
        End If

        Status("")
    End Sub
    Private Sub NewBudgetWizard(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewBudgetWizard.Click, btnNewBudgetWizard.Click
        Dim frmWizard As New dlgNewBudgetWizard
        Dim childf As frmBudgetChild
        Dim saveNow As Boolean
        Dim CurCategoryTransaction() As Object
        Dim bic As clsBIClass.clsBudgetItem
        Dim bis As clsBIClass.clsBudgetItems
        Dim i As Integer
        Dim CurChildF As IChildForm
        Dim bABudget As dlgAddBIWizard
        Status("Create New Budget Wizard")
        ' The wizard is modal. Cancelling leaves everything unchanged and shows no new budget.
        frmWizard.ShowDialog()

        If frmWizard.DialogResult = DialogResult.Cancel Then
            Exit Sub
        End If
        saveNow = frmWizard.SaveNow

        'Create a New Budget
        'Don't need to find the type, only budgets have a wizard
        ShowNewBudgetForm(sender, e)
        ' ShowNewBudgetForm makes the new budget the active child. The same form is then held as
        ' IChildForm for item access and as frmBudgetChild for the follow-up wizard.
        CurChildF = ActiveMdiChild
        childf = ActiveMdiChild

        'Add the major categories to the budget
        CurCategoryTransaction = Split(frmWizard.MajorCategories, " ")
        bis = CurChildF.BudgetItems
        With bis
            For i = 0 To UBound(CurCategoryTransaction)
                bic = .Add(-1)
                bic.Comments = CurCategoryTransaction(i)
                bic.Mode = BIMODE.CATEGORY
            Next
        End With

        ' The display is refreshed once, after all categories are added. Saving happens only if
        ' the wizard's SaveNow option was chosen.
        CurChildF.UpdateDisplay()
        If saveNow = True Then
            SaveFile(CurChildF, True)

        End If
        'now add the checking transactions
        bABudget = New dlgAddBIWizard(childf)
        'Modal=false
        bABudget.Show(Me)

    End Sub

    Private Sub OpenFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpen.Click, mnuOpen.Click
        Dim oDlg As Windows.Forms.OpenFileDialog
        Dim vFileName As String

        oDlg = New Windows.Forms.OpenFileDialog

        Status("Opening File")

        ' Filter index 1 shows account and budget files and index 2 shows all files. The chosen
        ' index is stored back in settings only when the user confirms a file.
        oDlg.InitialDirectory = GetInitialDirectory()
        oDlg.Filter = "Account & Budget Files (*.acnt, *.bud)|*.acnt; *.bud|View All Files (*.*)|*.*"
        oDlg.FilterIndex = gSettings.FileFilterIndex

        If oDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            vFileName = oDlg.FileName
            gSettings.FileFilterIndex = oDlg.FilterIndex
            OpenFile(vFileName)
        End If

        Status("")
    End Sub
    Private Sub Options_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOptions.Click
        Status("Setting Options")
        Try
            Dim oDlg As dlgOptions
            oDlg = New dlgOptions
            ' The options dialog is modal and edits gSettings directly. The toolbar image size is
            ' reapplied and the strip repainted afterwards, so a changed LargeButtons option shows
            ' at once.
            oDlg.ShowDialog(Me)
            oDlg.Dispose()

            If gSettings.LargeButtons Then
                ToolStrip.ImageScalingSize = New System.Drawing.Size(32, 32)
            Else
                ToolStrip.ImageScalingSize = New System.Drawing.Size(16, 16)
            End If
            ToolStrip.Invalidate()
        Catch
            DisplayMessage(Err, "Error Setting Options", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try

    End Sub
    Private Sub PageSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPageSetup.Click
        If ActiveMdiChild Is Nothing Then Return

        Childform = ActiveMdiChild
        ' Childform is bound before CheckPageSetup(True). Print and PrintPreview call
        ' CheckPageSetup(False) the same way and stop when it returns False.
        CheckPageSetup(True)
    End Sub
    Private Sub Paste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPaste.Click, mnuPaste.Click
        If ActiveMdiChild Is Nothing Then Return
        Status("Pasting Item")
        Try
            ' Pasting is left to the child's PasteChildItem, which decides where the cut or copied
            ' item is placed.
            Childform = ActiveMdiChild
            Childform.PasteChildItem()
        Catch
            DisplayMessage(Err, "Paste failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try
    End Sub
    Private Sub PrintButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If ActiveMdiChild Is Nothing Then Return

        Childform = ActiveMdiChild
        ' When CheckPageSetup returns False, the handler returns before any status text is shown,
        ' so no clearing is needed.
        If CheckPageSetup(False) = False Then Return

        Status("Print")

        Try
            Childform.Print()
        Catch
            DisplayMessage(Err, "Printing failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try
    End Sub
    Private Sub PrintPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrintPreview.Click, btnPrintPreview.Click
        If ActiveMdiChild Is Nothing Then Return

        Childform = ActiveMdiChild
        If CheckPageSetup(False) = False Then Return

        Status("Print Preview")

        Try
            ' Preview failures go through the same status and error pattern as printing.
            Childform.PrintPreview()

        Catch
            DisplayMessage(Err, "PrintPreview failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try
    End Sub
End Class
