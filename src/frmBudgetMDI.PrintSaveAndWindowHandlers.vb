Imports System.IO
Imports MelsaTro.Common

Partial Public Class frmBudgetMDI
    Inherits Form

    Private mbCancelFormClose As Boolean = False
    Private mszMRUItemToDelete As String = ""
    ''' <summary>
    ''' Account and budget forms share this counter. It starts at 0 and only goes up, so new forms
    ''' get the titles "1", "2" and so on across both types.
    ''' </summary>
    Private mintNewFormCount As Integer = 0 ' counter for default file name
    Private WithEvents ToolBarTimer As New Timer

    '------------------------------------------------
    '   Function:  PrintMenu_Click(...) Handles mnuPrint.Click
    '      Input:  standard
    '     Return:  None
    '    Module:  frmBudgetMDI
    '   Purpose:  Print active child
    Private Sub PrintMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPrint.Click

        ' A blank document is attached to the dialog so that the printer choices made in it can be
        ' read back.
        Dim PD As New System.Drawing.Printing.PrintDocument
        Dim PSD As clsPageSetupData = Nothing
        Dim D As New PrintDialog

        If ActiveMdiChild Is Nothing Then D.Dispose() : PD.Dispose() : Return
        Childform = ActiveMdiChild
        ' A False result ends printing at once.
        If Not CheckPageSetup(False) Then D.Dispose() : PD.Dispose() : Return ' Cancel
        ' The selection state and page count are read before the dialog opens, so its options
        ' match the child's contents.
        Dim SelStatus As SELECTED_ITEM_STATUS = Childform.SelectedItemStatus
        Dim PageCount As Integer = Childform.GetPageCount
        Status("Print Setup")
        D.Document = PD

        ' See if we are using common printer setup (gSettings.ManagePrinterSetupsSeparately = False)
        If gSettings.ManagePrinterSetupsSeparately Then   ' Separate setups
            ' Account and SlaveAccount forms share one setup, and Budget forms use another.
            Select Case Childform.FormType
                Case "Account", "SlaveAccount"
                    PSD = gSettings.AcntPageSetupData
                Case "Budget"
                    PSD = gSettings.BudgetPageSetupData
            End Select
        Else ' Common setup
            ' In common mode every form type prints with the account setup.
            PSD = gSettings.AcntPageSetupData
        End If

        With D.PrinterSettings
            .PrinterName = PSD.PrinterName
        End With

        ' Store selection status
        Select Case SelStatus
            ' With nothing selected, the Current Page and Selection choices are turned off.
            Case Common.SELECTED_ITEM_STATUS.NONE
                D.AllowCurrentPage = False
                D.AllowSelection = False
            Case Common.SELECTED_ITEM_STATUS.ONE_ROW, Common.SELECTED_ITEM_STATUS.ONE_ROW_AND_TEXT_BOX, _
                 Common.SELECTED_ITEM_STATUS.TWO_OR_MORE_ROWS, Common.SELECTED_ITEM_STATUS.TWO_OR_MORE_ROWS_AND_TEXT_BOX
                D.AllowCurrentPage = True
                D.AllowSelection = True
        End Select

        ' Number of pages
        D.AllowPrintToFile = False
        ' When the child has pages, the page range is turned on and defaults to all of them. For
        ' example, a PageCount of 5 gives pages 1 to 5. A count of 0 leaves page choice off.
        If PageCount > 0 Then
            D.AllowSomePages = True
            D.PrinterSettings.MaximumPage = PageCount
            D.PrinterSettings.MinimumPage = 1
            D.PrinterSettings.FromPage = 1
            D.PrinterSettings.ToPage = PageCount
        End If

        If D.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            ' The user's choices are copied back so the next print starts from them.
            PSD.PrinterName = D.PrinterSettings.PrinterName
            PSD.Copies = D.PrinterSettings.Copies
            PSD.PrintRange = D.PrinterSettings.PrintRange
            PSD.FromPage = D.PrinterSettings.FromPage
            PSD.ToPage = D.PrinterSettings.ToPage

            ' Separate mode saves only this form type's setup. Common mode writes the same data to
            ' both setups.
            If gSettings.ManagePrinterSetupsSeparately Then
                Select Case Childform.FormType
                    Case "Account", "SlaveAccount"
                        gSettings.AcntPageSetupData = PSD
                    Case "Budget"
                        gSettings.BudgetPageSetupData = PSD
                End Select
            Else ' Common setup
                gSettings.AcntPageSetupData = PSD
                gSettings.BudgetPageSetupData = PSD
            End If

            Try
                ' An error while printing is shown to the user and not passed on.
                Childform.Print()
            Catch
                DisplayMessage(Err, "Printing failed", MsgBoxStyle.Critical)
            End Try

        End If

        ' The dialog and its document are disposed on every path, whether or not the user clicked
        ' OK.
        D.Dispose()
        D = Nothing
        PD.Dispose()
        Status("")

    End Sub

    Private Sub Replace_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuReplace.Click

        If ActiveMdiChild Is Nothing Then Exit Sub
        Try
            ' The mode is set before the dialog is made, so it is already REPLACE when the dialog
            ' is created and shown.
            gFindAndReplace.Mode = FRMode.REPLACE
            ' A new dialog is made on each click and replaces the one FandR held before, which is
            ' closed.
            If FandR IsNot Nothing Then FandR.Close() : FandR.Dispose()
            FandR = New dlgFindReplace
            FandR.Show(Me)
        Catch
            DisplayMessage(Err, "Cannot show Find and Replace form", MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Private Sub ResetColumnWidths_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuResetColumnWidths.Click

        If ActiveMdiChild Is Nothing Then Exit Sub
        Status("Resetting Column Widths")
        Childform = ActiveMdiChild
        Try
            ' One ColumnWidths method handles reset, restore and save; the COLWIDTH value picks
            ' which.
            Childform.ColumnWidths(COLWIDTH.RESET)
        Catch
            DisplayMessage(Err, "Resetting failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try

    End Sub

    Private Sub RestoreSavedColumnWidths_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRestoreSavedColumnWidths.Click

        If ActiveMdiChild Is Nothing Then Exit Sub
        Status("Restorting Column Widths")
        Childform = ActiveMdiChild
        Try
            Childform.ColumnWidths(COLWIDTH.RESTORE)
        Catch
            DisplayMessage(Err, "Restorting failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try

    End Sub

    Friend Sub SaveAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSaveAs.Click

        If ActiveMdiChild Is Nothing Then Exit Sub
        Status("Saving File As")
        Try
            Childform = ActiveMdiChild
            ' True is passed only from Save As; the plain Save handler passes False.
            SaveFile(Childform, True)
        Catch
            DisplayMessage(Err, "Save As failed", MsgBoxStyle.Exclamation)
        Finally
            Status("")
        End Try

    End Sub

    Private Sub SaveAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSaveAll.Click

        If ActiveMdiChild Is Nothing Then Exit Sub
        Status("Saving File")
        Try
            ' Acts on all open children, not only the active one.
            SaveAllFiles()
        Catch ex As Exception
            DisplayMessage(Err, "Save All failed", MsgBoxStyle.Exclamation)
        Finally
            Status("")
        End Try

    End Sub

    ''' <summary>
    ''' Handles both the menu item and the toolbar button.
    ''' </summary>
    Friend Sub Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSave.Click, btnSave.Click

        If ActiveMdiChild Is Nothing Then Exit Sub
        Status("Saving File")
        Try
            Childform = ActiveMdiChild
            SaveFile(Childform, False)
        Catch
            DisplayMessage(Err, "Save As failed", MsgBoxStyle.Exclamation)
        Finally
            Status("")
        End Try

    End Sub

    '------------------------------------------------
    '   Function:  SaveColumnWidths_Click(ByVal sender As Object, ByVal e As EventArgs)
    '      Input:  Standard arguments
    '     Return:  None
    '    Module:  frmBudgetMDI
    '   Purpose:  Save the active child form's column widths into the global Columns structure
    Private Sub SaveColumnWidths_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSaveColumnWidths.Click

        If ActiveMdiChild Is Nothing Then Exit Sub
        Status("Saving Column Widths")
        Childform = ActiveMdiChild
        Try
            Childform.ColumnWidths(COLWIDTH.SAVE)
        Catch
            DisplayMessage(Err, "Saving failed", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try

    End Sub

    Private Sub ShowNewAccountForm(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewAccount.Click, btnNewAccount.Click

        Dim NewMDIChild As frmAccountChild
        Dim ChildFormTitle As String

        ' create a new instance of the form to be opened
        Try
            Status("Creating New Transaction Account Form")
            ' The counter goes up before the form is made. If creation fails, that number is
            ' skipped.
            mintNewFormCount += 1
            ChildFormTitle = mintNewFormCount.ToString
            Childform = CreateNewChildForm(ChildFormTitle, "Account")
            ' Converts the IChildForm result to frmAccountChild. A result of another type throws,
            ' and the Catch reports it.
            NewMDIChild = Childform

            NewMDIChild.Show()
        Catch
            DisplayMessage(Err, "Cannot Create New Account Form", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try

    End Sub

    '------------------------------------------------
    '   Function:  ShowNewBudgetForm(...)  Handles mnuNewBudget.Click, btnNewBudget.Click
    '      Input:  standard
    '     Return:  None
    '    Module:  frmBudgetMDI
    '   Purpose:  Create a new Budget Form
    Private Sub ShowNewBudgetForm(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewBudget.Click, btnNewBudget.Click

        ' create a new instance of the form to be opened
        Try
            Status("Creating New Budget Form")
            mintNewFormCount += 1
            Dim NewMDIChildStr As String = mintNewFormCount.ToString
            Childform = CreateNewChildForm(NewMDIChildStr, "Budget")
            ' Same conversion, to frmBudgetChild. A failure is reported by the Catch below.
            Dim NewMDIChild As frmBudgetChild = Childform
            NewMDIChild.Show()
        Catch
            DisplayMessage(Err, "Cannot Create New Budget Form", MsgBoxStyle.Critical)
        Finally
            Status("")
        End Try

    End Sub

    '************************************************************************
    '       *** MNUSELECT MENU - (keep for the shortcut keys) ***
    '************************************************************************
    Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSelectAll.Click

        If ActiveMdiChild Is Nothing Then Exit Sub
        Try
            Childform = ActiveMdiChild
            Childform.SelectAll()
        Catch
            DisplayMessage(Err, "Select All failed", MsgBoxStyle.Exclamation)
        Finally
            ' Clears the status bar even though this handler never sets it.
            Status("")
        End Try

    End Sub

    Private Sub mnuSortSelection_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSortSelection.Click

        If ActiveMdiChild Is Nothing Then Exit Sub
        Try
            Childform = ActiveMdiChild
            Childform.SortSelection()
        Catch
            DisplayMessage(Err, "Sort Selection failed", MsgBoxStyle.Exclamation)
        Finally
            Status("")
        End Try

    End Sub

    Private Sub TileVertical_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuTileVertical.Click

        ' Arranges all MDI children side by side in columns.
        LayoutMdi(MdiLayout.TileVertical)

    End Sub

    Private Sub TileHorizontal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuTileHorizontal.Click

        ' Arranges all MDI children in rows.
        LayoutMdi(MdiLayout.TileHorizontal)

    End Sub

    '************************************************************************
    '       *** MNUHELP MENU ***
    '************************************************************************
    '----------------------------------------------------------
    '  frmBudgetMDI:  ToolbarHelp_Click
    '----------------------------------------------------------
    '  Activate help on pressing Help button on toolbar
    '----------------------------------------------------------
    Private Sub ToolbarHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnToolbarHelp.Click, mnuToolbarHelp.Click
        ' Opens the toolbar help file from the startup folder, separate from the per-form help
        ' loaded by BuildHelp.
        Help.ShowHelp(Me, Application.StartupPath & "\ToolbarHelp.chm")
    End Sub

    '------------------------------------------------
    '   Function:  ToolBarTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBarTimer.Tick
    '      Input:  
    '     Return:  
    '    Module:  frmBudgetMDI
    '   Purpose:  Periodically adjusts the toolstrips by calling AdjustToolStrips
    '             and keeps the Find and Replace dialog attached to the active child
    Private Sub ToolBarTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBarTimer.Tick

        ' The timer is stopped while it works, so a slow AdjustToolStrips cannot overlap the next
        ' tick. The empty Catch and the Finally restart keep the timer running after an error.
        ToolBarTimer.Stop()
        Try
            AdjustToolStrips()
        Catch
        Finally
            ToolBarTimer.Interval = TIMERINTERVAL
            ToolBarTimer.Start()
        End Try
        ' With no child open, the Find and Replace dialog is hidden. Otherwise it is pointed at
        ' whichever child is active now.
        If FandR IsNot Nothing Then
            If ActiveMdiChild Is Nothing Then
                FandR.Visible = False
            Else
                FandR.MDIChild = ActiveMdiChild
            End If
        End If

    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
