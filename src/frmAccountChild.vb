Imports System.Drawing.Printing

Public Class frmAccountChild : Implements IChildForm

#Region "defines"
    ''' <summary>
    ''' Thickness in pixels of both scroll bars. Load and Resize also leave this much room to the
    ''' right of and below the grid for them.
    ''' </summary>
    Private Const SBSIZE As Integer = 17
#End Region

#Region "Variables"
    ''' <summary>
    ''' Re-entry guard for ValidateDate, which may rewrite txtDate.Text while it runs. A nested call
    ''' returns False at once without validating.
    ''' </summary>
    Private mbValidatingDate As Boolean = False
    ''' <summary>
    ''' Background colours shared by the field code. EnabledTextbox is for accepted or editable
    ''' fields. DisabledTextbox is for disabled fields and the disabled OK button. InvalidTextBox
    ''' (pink) marks fields whose validator rejected the text and header values that are still
    ''' empty.
    ''' </summary>
    Private EnabledTextbox As Color = System.Drawing.SystemColors.Control
    Private DisabledTextbox As Color = System.Drawing.Color.LightGray
    Private InvalidTextBox As Color = System.Drawing.Color.Pink

    ''' <summary>
    ''' Working copy of the transaction being edited. BeginEdit fills it from the stored item, each
    ''' validator writes accepted text into it, and SaveChanges copies it back into ATs, so stored
    ''' data changes only when OK is pressed.
    ''' </summary>
    Private mAT As New clsATClass.clsAccountTransaction
    ''' <summary>
    ''' The account's transactions, created in Load and replaced by ReadItems. Items are looked up
    ''' by row ID string, and ATList maps a grid row index to that ID: ATs(ATs.ATList(3)) is the
    ''' transaction UpdateDisplay put in grid row 3.
    ''' </summary>
    Private ATs As clsATClass.clsAccountTransactions

    ''' <summary>
    ''' Set from outside through CheckOffEnabled. It gates checking off by double-click and whether
    ''' UpdateContextMenus enables the Check Off menu item.
    ''' </summary>
    Private mbCheckOffEnabled As Boolean = False
    ''' <summary>
    ''' Once true, FormClosing skips the save prompt. It is set by a No answer to that prompt or
    ''' through the CloseWithoutSaving property.
    ''' </summary>
    Private mbCloseWithoutSaving As Boolean = False
    ''' <summary>
    ''' Column widths as pipe-separated pixel values in column order, for example "70|40|300|...".
    ''' SetColumnWidths applies it, and an empty string there makes every column fall back to 70.
    ''' </summary>
    Private mszColumnWidths As String = ""
    Private mbEndEditRunning As Boolean = False
    Private mszFileName As String = ""
    ''' <summary>
    ''' UpdateDisplay does nothing until this is set near the end of Load, after the grid columns
    ''' exist.
    ''' </summary>
    Private mbFormLoadComplete As Boolean = False
    Private mszFormName As String
    ''' <summary>
    ''' Either "Account" or "SlaveAccount". It picks the layout built in Load, the header height in
    ''' mintTopHeight and the window title, and FormName puts it in front of the name.
    ''' </summary>
    Private mszFormType As String = ""
    ''' <summary>
    ''' When true, UpdateDisplay hides rows whose transaction is Old. Every change is copied to
    ''' gSettings.HideOldTransactions, and selecting an old row switches it off again in
    ''' UpdateDGVSelectionList.
    ''' </summary>
    Private mbHideOld As Boolean = False
    ''' <summary>
    ''' Row ID of the single selected transaction, set in DGV_SelectionChanged. BeginEdit loads it
    ''' and SaveChanges writes back to it.
    ''' </summary>
    Private mszID As String
    ''' <summary>
    ''' When true, most event handlers return at once and txt_KeyPress swallows every key.
    ''' </summary>
    Private mbInDesignMode As Boolean = False
    ''' <summary>
    ''' Last date accepted by ValidateDate. AddChildItem gives new transactions this date, so
    ''' consecutive entries start with the previous entry's date; it stays empty until a date has
    ''' been accepted.
    ''' </summary>
    Private mszLastValidDateEntered As String = ""
    Private mMyBudgetForm As IChildForm
    ''' <summary>
    ''' When true, ReadItems returns False without touching ATs or the file.
    ''' </summary>
    Private mbOwnedByBudget As Boolean = False
    ''' <summary>
    ''' True while RestoreDGVSelections reselects rows, so the SelectionChanged events it raises do
    ''' not rebuild mSelections from a half-restored grid.
    ''' </summary>
    Private mbRestoringSelections As Boolean = False
    Private mbSelectIDRow As Boolean = False
    ''' <summary>
    ''' Receives the selection list when the SelectedRow setter starts a fresh one.
    ''' </summary>
    Private mSavedSelections As clsSelectionClass.clsSelections = Nothing
    ''' <summary>
    ''' The selection as this form tracks it: one entry per selected grid row with its row index,
    ''' row ID and date, indexed from 1. Unlike the grid's own selection it survives UpdateDisplay's
    ''' Rows.Clear, and RestoreDGVSelections uses the IDs to reselect rows after they move.
    ''' </summary>
    Private mSelections As New clsSelectionClass.clsSelections
    ''' <summary>
    ''' Pixel height of the header area above the grid: 135 for Account and 30 for SlaveAccount. The
    ''' grid and the vertical scroll bar start at this Y.
    ''' </summary>
    Private mintTopHeight As Integer
    ''' <summary>
    ''' True while the selection list is being rebuilt, so SelectionChanged events raised by
    ''' selecting rows do not start a second rebuild that clears it.
    ''' </summary>
    Private mbUpdatingSelectionList As Boolean = False
    ''' <summary>
    ''' True while UpdateDisplay clears and refills the grid. Rows.Clear raises SelectionChanged,
    ''' and without this flag UpdateDGVSelectionList would empty mSelections before
    ''' RestoreDGVSelections could use it.
    ''' </summary>
    Private mbUpdatingDisplay As Boolean = False
    ''' <summary>
    ''' Validity flags, one per edit field, set by the matching Validate function and forced true by
    ''' BeginEdit. SetOKButton enables OK only when all six are true, and SaveChanges refuses to
    ''' save and focuses the first false one.
    ''' </summary>
    Private mbValidAmount As Boolean
    Private mbValidatingTextChange As Boolean = False
    Private mbValidCheckedOff As Boolean
    Private mbValidComments As Boolean
    Private mbValidDate As Boolean
    Private mbValidDescription As Boolean
    Private mbValidTType As Boolean
    ''' <summary>
    ''' Rows not hidden by HideOld, in grid order, indexed from 1. VSB.Value and mouse-wheel
    ''' positions are indexes into this list, not grid rows: with rows 0 and 1 hidden, entry 1 holds
    ''' grid row 2.
    ''' </summary>
    Private mVisibleRows As New clsSelectionClass.clsSelections
#End Region

#Region "WinControls"
    ''' <summary>
    ''' These controls are placed in Load by AddMyControls rather than by InitializeComponent. Being
    ''' WithEvents, their Handles clauses follow the instance, so when Load assigns new HSB, VSB and
    ''' DGV objects the handlers move to the new ones.
    ''' </summary>
    Friend WithEvents cmdCheckoffDate As New System.Windows.Forms.Button
    Friend WithEvents cmdOK As New System.Windows.Forms.Button
    Friend WithEvents DGV As New System.Windows.Forms.DataGridView
    Friend WithEvents HSB As New System.Windows.Forms.HScrollBar
    Friend WithEvents lblCB As New System.Windows.Forms.Label
    Friend WithEvents lblCD As New System.Windows.Forms.Label
    Friend WithEvents txtCheckoffBalance As New System.Windows.Forms.TextBox
    Friend WithEvents lblEB As New System.Windows.Forms.Label
    Friend WithEvents txtEndingBalance As New System.Windows.Forms.TextBox
    Friend WithEvents lblLB As New System.Windows.Forms.Label
    Friend WithEvents txtLowestBalance As New System.Windows.Forms.TextBox
    Friend WithEvents lblSB As New System.Windows.Forms.Label
    Friend WithEvents txtStartingBalance As New System.Windows.Forms.TextBox
    Friend WithEvents lblAmount As New System.Windows.Forms.Label
    Friend WithEvents lblCheckedOff As New System.Windows.Forms.Label
    Friend WithEvents lblComments As New System.Windows.Forms.Label
    Friend WithEvents lblDate As New System.Windows.Forms.Label
    Friend WithEvents lblDescription As New System.Windows.Forms.Label
    Friend WithEvents lblOldHidden As New System.Windows.Forms.Label
    Friend WithEvents lblTType As New System.Windows.Forms.Label
    Friend WithEvents txtAmount As New System.Windows.Forms.TextBox
    Friend WithEvents txtCheckedOff As New System.Windows.Forms.TextBox
    Friend WithEvents txtComments As New System.Windows.Forms.TextBox
    Friend WithEvents txtDate As New System.Windows.Forms.TextBox
    Friend WithEvents txtDescription As New System.Windows.Forms.TextBox
    Friend WithEvents txtTType As New System.Windows.Forms.TextBox
    Friend WithEvents VSB As New System.Windows.Forms.VScrollBar

#End Region

#Region "Properties"
    ''' <summary>
    ''' The value is stored in an IChildForm field, so anything set here must implement IChildForm.
    ''' </summary>
    Public Property MyBudgetForm() As Object
        Get
            Return mMyBudgetForm
        End Get
        Set(ByVal value As Object)
            mMyBudgetForm = value
        End Set
    End Property
#End Region

#Region "Utility Subs"
    ''' <summary>
    ''' Adds one control to the form and sets its anchor, location, name, size (X is width, Y is
    ''' height), tooltip, and both Text and Tag to Tx. Labels keep the given size when Size.X is
    ''' positive and size themselves otherwise. Textboxes are made multiline, which lets the given
    ''' height apply, and get txt_KeyPress; buttons take CA as their text alignment.
    ''' </summary>
    Private Sub AddMyControls(ByRef C As Control, ByVal A As AnchorStyles, ByVal Location As System.Drawing.Point, ByVal Name As String, ByVal Size As System.Drawing.Point, ByVal Tx As String, Optional ByVal ToolTip As String = "", Optional ByVal HA As HorizontalAlignment = HorizontalAlignment.Left, Optional ByVal CA As ContentAlignment = ContentAlignment.MiddleLeft)
        'add the control to the collection,set the anchorstyle, set the control's location
        'set the name and size, set the text into the tag and text properties
        'add the event handler, set the tooltip

        Me.Controls.Add(C)
        C.Anchor = A
        If TypeOf C Is System.Windows.Forms.Label Then
            Dim lbl As Label = C
            If Size.X > 0 Then
                lbl.AutoSize = False
            Else
                lbl.AutoSize = True
            End If
            lbl.TextAlign = CA
        ElseIf TypeOf C Is TextBox Then
            Dim txt As TextBox = C
            txt.TextAlign = HA
            txt.Multiline = True
            AddHandler C.KeyPress, AddressOf txt_KeyPress
        ElseIf TypeOf C Is Button Then
            Dim b As Button = C
            b.TextAlign = CA
        End If
        C.Location = Location
        C.Name = Name
        C.Tag = Tx
        C.Size = Size
        C.Text = Tx
        ToolTip1.SetToolTip(C, ToolTip)

    End Sub
    ''' <summary>
    ''' Loads transaction mszID into the edit fields, copying the stored item into a fresh mAT so
    ''' typing never touches ATs directly. Setting each Text raises TextChanged, and the validators
    ''' only rewrite the same values into mAT. The flags are then forced true and OK disabled, so OK
    ''' lights only after a later change makes mAT dirty. Nothing happens if the ID is not in ATs.
    ''' </summary>
    Private Sub BeginEdit()

        If ATs.Exists(mszID) Then
            mAT = New clsATClass.clsAccountTransaction
            ATs(mszID).CopyTo(mAT)
            txtDate.Text = mAT.TransactionDate
            txtTType.Text = mAT.TType
            txtDescription.Text = mAT.Description
            txtAmount.Text = mAT.Amount
            txtCheckedOff.Text = mAT.CheckedOff
            txtComments.Text = mAT.Comments
            mbValidDate = True
            mbValidTType = True
            mbValidDescription = True
            mbValidAmount = True
            mbValidCheckedOff = True
            mbValidComments = True
            EnableEdit(True)
            cmdOK.Enabled = False
            cmdOK.BackColor = DisabledTextbox
        End If
    End Sub
    ''' <summary>
    ''' Copies either text or rows. If an edit field or the starting-balance box has focus with text
    ''' selected, that text goes to the clipboard as plain text. Otherwise every selected
    ''' transaction is written as a CSV line under a custom clipboard format that PasteChildItem
    ''' reads. The clipboard is cleared first, so an unsupported file format leaves it empty.
    ''' </summary>
    Private Sub CopySelection()
        Dim szStuff As String = ""
        Dim bDone As Boolean = False
        My.Computer.Clipboard.Clear()
        ' Only these boxes count. The read-only balance boxes and the grid fall through to copying
        ' rows.
        Select Case ActiveControl.Name
            Case "txtAmount", "txtCheckedOff", "txtComments", "txtDate", "txtDescription", "txtStartingBalance", "txtTType"
                Dim t As TextBox = ActiveControl
                If t.SelectionLength > 0 Then
                    szStuff = t.SelectedText
                    bDone = True
                    My.Computer.Clipboard.SetText(szStuff)
                End If
        End Select
        If Not bDone Then
            Select Case ATs.FileFormat
                Case "0.0", "1.0"
                    ' Sorting by row puts the lines in grid order, whatever order the rows were
                    ' clicked in. SortedThings is indexed from 1.
                    mSelections.SortSelections(Common.SORT_ORDER.ROW)
                    For intCount As Integer = 1 To mSelections.Count
                        szStuff &= ATs(mSelections.SortedThings(intCount).RowID).WriteCSVLine10 & vbNewLine
                    Next
                    ' CutChildItem writes the same format name and PasteChildItem tests for it, so
                    ' all three must stay in step.
                    My.Computer.Clipboard.SetData(Common.ACCOUNTDATA10, szStuff)
                Case Else
                    Err.Raise(1000, "Copy Child Item", "Cannot copy item with file format " & ATs.FileFormat)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Converts the grid row index to its ID through ATList and removes that transaction.
    ''' </summary>
    Private Sub DeleteThisItem(ByVal intRow As Integer)
        ATs.Remove(ATs.ATList(intRow))
    End Sub
    ''' <summary>
    ''' With exactly one row selected at index intRow, removes every row above it, but only if all
    ''' of them are checked off (CheckedOff not empty). The starting balance becomes the balance of
    ''' the row just above, so the remaining rows keep their running balances. For example, if row 2
    ''' ends at 120 and row 3 is selected, the starting balance becomes 120 and rows 0 to 2 go. With
    ''' row 0 selected nothing happens.
    ''' </summary>
    Private Sub DeleteAboveSelection()
        Try
            If mSelections.Count = 1 Then
                Dim intRow As Integer = mSelections(1).Row
                If intRow > 0 Then
                    For intCount As Integer = 0 To intRow - 1
                        Dim AT As clsATClass.clsAccountTransaction = ATs(ATs.ATList(intCount))
                        If AT.CheckedOff = "" Then
                            Common.DisplayMessage(Nothing, "Cannot delete items above selected item - " & vbCrLf & "One or more items is not checked off", MsgBoxStyle.Information)
                            Exit Sub
                        End If
                    Next
                    ' This Balance was filled by CalculateBalance during the last UpdateDisplay.
                    Dim atPrev As clsATClass.clsAccountTransaction = ATs(ATs.ATList(intRow - 1))
                    ATs.StartingBalance = atPrev.Balance
                    Try
                        ' Works from the highest index down, so each index still refers to the
                        ' same entry if a removal shortens ATList.
                        For intCount As Integer = intRow - 1 To 0 Step -1
                            ATs.Remove(ATs.ATList(intCount))
                        Next
                    Catch ex As Exception
                        Common.DisplayMessage(Err, "Error Deleting Rows Above: ", MsgBoxStyle.Exclamation)
                    Finally
                        ' The grid is emptied so the outer Finally's UpdateDisplay rebuilds it
                        ' from the shortened list.
                        DGV.ClearSelection()
                        DGV.Rows.Clear()
                    End Try
                End If
            End If
        Catch ex As Exception
            Common.DisplayMessage(Err, "Problem deleting items above selected row", MsgBoxStyle.Exclamation)
        Finally
            UpdateDisplay()
        End Try
    End Sub
    ''' <summary>
    ''' Removes every selected transaction by ID, highest row first. It then selects the grid row at
    ''' the index of the lowest deleted row, clamped to the new last row. Deleting rows 2 and 5 of
    ''' six selects grid row 2; UpdateDisplay reads that index back through UpdateDGVSelectionList,
    ''' so the transaction now at ATList index 2 becomes the selection. When no rows remain, nothing
    ''' is selected.
    ''' </summary>
    Private Sub DeleteSelection()
        Dim intRow As Integer
        Try
            Dim s As clsSelectionClass.clsSelection
            If mSelections.Count > 0 Then
                mSelections.SortSelections(Common.SORT_ORDER.ROW)
                For i = mSelections.Count To 1 Step -1
                    s = mSelections.SortedThings(i)
                    intRow = s.Row
                    ATs.Remove(s.RowID)
                Next
                If intRow >= ATs.Count Then
                    intRow = ATs.Count - 1
                End If
                ' Mono deselects the rows one at a time; the grid still shows the deleted rows, so
                ' their selection events must not read the list.
                mbRestoringSelections = True
                DGV.ClearSelection()
                mbRestoringSelections = False
                DGV.Refresh()
                If intRow >= 0 Then
                    DGV.Rows(intRow).Selected = True
                End If
            End If
        Catch ex As Exception
            Common.DisplayMessage(Nothing, "Problem deleting", MsgBoxStyle.Exclamation)
        Finally
            UpdateDisplay()
        End Try
    End Sub
    ''' <summary>
    ''' Turns the six edit fields on or off. Turning them off also blanks them and disables OK. The
    ''' blanking raises TextChanged, so each validator runs on empty text, and ValidateDate puts
    ''' today's date into the date box.
    ''' </summary>
    Private Sub EnableEdit(ByVal value As Boolean)
        txtDate.Enabled = value
        txtTType.Enabled = value
        txtDescription.Enabled = value
        txtAmount.Enabled = value
        txtCheckedOff.Enabled = value
        txtComments.Enabled = value
        If value Then
            txtDate.BackColor = EnabledTextbox
            txtTType.BackColor = EnabledTextbox
            txtDescription.BackColor = EnabledTextbox
            txtAmount.BackColor = EnabledTextbox
            txtCheckedOff.BackColor = EnabledTextbox
            txtComments.BackColor = EnabledTextbox
        Else
            txtDate.Text = ""
            txtTType.Text = ""
            txtDescription.Text = ""
            txtAmount.Text = ""
            txtCheckedOff.Text = ""
            txtComments.Text = ""
            txtDate.BackColor = DisabledTextbox
            txtTType.BackColor = DisabledTextbox
            txtDescription.BackColor = DisabledTextbox
            txtAmount.BackColor = DisabledTextbox
            txtCheckedOff.BackColor = DisabledTextbox
            txtComments.BackColor = DisabledTextbox
            cmdOK.Enabled = False
            cmdOK.BackColor = DisabledTextbox
        End If
    End Sub
    ''' <summary>
    ''' Sizes each column after the first to its widest cell text, capped at 400 pixels, and gives
    ''' the first column 70. A description needing 520 pixels gets 400. The result is applied but
    ''' not written to settings.
    ''' </summary>
    Private Sub FitColumnWidths()
        Common.Status("Fitting Column Widths")
        Dim intColumnWidth As Integer
        mszColumnWidths = Common.MINDATECOLWIDTH & "|"
        For intCount As Integer = 1 To DGV.Columns.Count - 1
            DGV.AutoResizeColumn(intCount, DataGridViewAutoSizeColumnMode.AllCells)
            intColumnWidth = DGV.Columns(intCount).Width
            If intColumnWidth > 400 Then
                intColumnWidth = 400
            End If
            mszColumnWidths &= intColumnWidth.ToString & "|"
        Next
        SetColumnWidths()
        Common.Status("")
    End Sub
    ''' <summary>
    ''' Builds the regular and bold print fonts, sized in points, from the page-setup settings.
    ''' </summary>
    Private Sub GetFonts()
        mFont = New Font(Common.gSettings.AcntPageSetupData.FontName, Common.gSettings.AcntPageSetupData.FontSize, FontStyle.Regular, GraphicsUnit.Point)
        mFontB = New Font(mFont, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' An empty width string makes SetColumnWidths give every column 70 pixels.
    ''' </summary>
    Private Sub ResetColumnWidths()
        Common.Status("Setting Column Widths")
        mszColumnWidths = ""
        SetColumnWidths()
        Common.Status("")
    End Sub
    ''' <summary>
    ''' Reapplies the widths last stored by SaveColumnWidths.
    ''' </summary>
    Private Sub RestoreColumnWidths()
        Common.Status("Setting Column Widths")
        mszColumnWidths = Common.gSettings.AccountChildGridColumnWidths
        SetColumnWidths()
        Common.Status("")
    End Sub
    ''' <summary>
    ''' Reselects the rows in mSelections after UpdateDisplay has rebuilt the grid. Each entry's row
    ''' is looked up again from its ID, because reordering, insertion or deletion may have moved it,
    ''' and entries whose row is now hidden are dropped. The current cell moves to the first
    ''' selected row, and focus goes back to the control that had it unless that was the grid.
    ''' </summary>
    Private Sub RestoreDGVSelections()
        Dim MyControl As Control = Nothing
        Dim intInsert As Integer
        Dim strRowID As String
        If mbUpdatingSelectionList Then Exit Sub
        mbRestoringSelections = True
        If ActiveControl IsNot Nothing Then
            MyControl = ActiveControl
        End If
        DGV.ClearSelection()
        Application.DoEvents()
        If mSelections.Count > 0 Then
            mSelections.SortSelections(Common.SORT_ORDER.ROW)
            For intCount = mSelections.Count To 1 Step -1
                strRowID = mSelections.SortedThings(intCount).RowID
                intInsert = ATs(strRowID).Row
                If DGV.Rows(intInsert).Visible Then
                    mSelections.SortedThings(intCount).Row = intInsert
                    DGV.Rows(intInsert).Selected = True
                Else
                    mSelections.Remove(intCount)
                End If
            Next
        End If
        If mSelections.Count > 0 Then
            DGV.CurrentCell = DGV.Rows(mSelections.SortedThings(1).Row).Cells(0)
        End If
        If MyControl IsNot Nothing AndAlso TypeOf MyControl IsNot DataGridView Then
            MyControl.Focus()
        End If
        mbRestoringSelections = False
    End Sub
    ''' <summary>
    ''' Saves the working copy only when every field is valid. Fields are checked in screen order
    ''' and the first bad one gets focus; the date must also be non-blank. On success the copy goes
    ''' into ATs, the grid is rebuilt, the saved row is selected again and editing restarts on it.
    ''' </summary>
    Private Sub SaveChanges()
        Application.DoEvents()
        If Not mbValidDate Then
            txtDate.Focus()
            Exit Sub
        End If
        'validate date not empty string
        If Trim(txtDate.Text) = "" Then
            txtDate.BackColor = InvalidTextBox
            Common.Status("Date required")
            txtDate.Focus()
            Exit Sub
        End If

        If Not mbValidTType Then
            txtTType.Focus()
            Exit Sub
        End If
        If Not mbValidDescription Then
            txtDescription.Focus()
            Exit Sub
        End If
        If Not mbValidAmount Then
            txtAmount.Focus()
            Exit Sub
        End If
        If Not mbValidCheckedOff Then
            txtCheckedOff.Focus()
            Exit Sub
        End If
        If Not mbValidComments Then
            txtComments.Focus()
            Exit Sub
        End If

        Dim strRowID As String = mszID
        ' The copy into ATs must come before EnableEdit(False). Blanking the fields reruns the
        ' validators, which write into mAT, but by then mAT has been saved and BeginEdit replaces
        ' it.
        mAT.CopyTo(ATs(strRowID))
        mbSelectIDRow = True
        EnableEdit(False)
        UpdateDisplay()
        ' Row is read only after UpdateDisplay, which reassigns every transaction's Row.
        Dim intInsert As Integer = ATs(strRowID).Row
        DGV.Rows(intInsert).Selected = True
        EnableEdit(True)
        BeginEdit()
    End Sub
    ''' <summary>
    ''' Records the current width of every column, the first included, and stores the string in
    ''' settings for RestoreColumnWidths and for Load.
    ''' </summary>
    Private Sub SaveColumnWidths()
        mszColumnWidths = ""
        For intCount As Integer = 0 To DGV.ColumnCount - 1
            mszColumnWidths &= DGV.Columns(intCount).Width.ToString & "|"
        Next
        Common.gSettings.AccountChildGridColumnWidths = mszColumnWidths
    End Sub
    ''' <summary>
    ''' Replaces the selection list with every grid row from intFirstRow to the last, hidden rows
    ''' included, and selects those rows in the grid. The flag keeps the SelectionChanged events
    ''' this raises from rebuilding the list midway.
    ''' </summary>
    Private Sub SelectToEnd(ByVal intFirstRow As Integer)
        mbUpdatingSelectionList = True
        mSelections.RemoveAll()
        For intRow = intFirstRow To DGV.Rows.Count - 1
            With mSelections.Add(-1)
                .SortableDate = ATs(ATs.ATList(intRow)).TransactionDate
                .RowID = ATs.ATList(intRow)
                .Row = intRow
                DGV.Rows(intRow).Selected = True
            End With
        Next
        mbUpdatingSelectionList = False
    End Sub
    ''' <summary>
    ''' Applies mszColumnWidths to the grid. A string without a pipe becomes "|", and a string with
    ''' fewer entries than columns is replaced by 70 for each column. With seven columns, "" becomes
    ''' "|", splits into two entries, and all seven columns get 70. An entry that is zero or not a
    ''' number leaves that column as it is.
    ''' </summary>
    Private Sub SetColumnWidths()
        If InStr(mszColumnWidths, "|") = 0 Then
            mszColumnWidths = "|"
        End If
        Dim intColumnWidth As Integer
        Dim dgvColumn As DataGridViewColumn
        Dim intCount As Integer
        Dim aColumnWidths() As String = mszColumnWidths.Split(CChar("|"))
        If UBound(aColumnWidths) < DGV.ColumnCount - 1 Then
            mszColumnWidths = ""
            For intCount = 0 To DGV.Columns.Count - 1
                mszColumnWidths &= "70" & "|"
            Next
        End If
        aColumnWidths = mszColumnWidths.Split(CChar("|"))
        For intCount = 0 To DGV.Columns.Count - 1
            dgvColumn = DGV.Columns(intCount)
            intColumnWidth = CInt(Val(aColumnWidths(intCount)))
            If intColumnWidth > 0 Then
                dgvColumn.Width = intColumnWidth
            End If
        Next
    End Sub
    ''' <summary>
    ''' OK is enabled and turned green only when the working copy has changes and all six fields are
    ''' valid.
    ''' </summary>
    Private Sub SetOKButton()
        If mAT.IsDirty And mbValidAmount And mbValidCheckedOff And mbValidComments And mbValidDate And mbValidDescription And mbValidTType Then
            cmdOK.Enabled = True
            cmdOK.BackColor = Color.FromArgb(100, 145, 85)
        Else
            cmdOK.Enabled = False
            cmdOK.BackColor = DisabledTextbox
        End If
    End Sub
    ''' <summary>
    ''' Other form types leave the title as it is.
    ''' </summary>
    Private Sub SetFormTitle(ByVal szName As String)
        Select Case mszFormType
            Case "Account"
                Me.Text = "Account - " & szName
            Case "SlaveAccount"
                Me.Text = "Budget Account - " & szName
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds mSelections from the grid's selected rows. It is skipped while selections are being
    ''' restored or rebuilt and while the display is refreshed, so those steps' own selection
    ''' changes do not clear the list. Selecting an old transaction while old ones are hidden
    ''' switches hiding off, in settings too, and empties mVisibleRows until the next UpdateDisplay
    ''' refills it. SelectedRows is not in row order, which is why callers sort the list.
    ''' </summary>
    Private Sub UpdateDGVSelectionList()
        Dim intRow As Integer
        Dim AT As clsATClass.clsAccountTransaction
        Dim s As clsSelectionClass.clsSelection

        If mbRestoringSelections Then
            Exit Sub
        End If
        If mbUpdatingSelectionList Then
            Exit Sub
        End If
        If mbUpdatingDisplay Then
            Exit Sub
        End If
        mbUpdatingSelectionList = True
        mSelections.RemoveAll()
        If DGV.SelectedRows.Count > 0 Then
            For intCount As Integer = 0 To DGV.SelectedRows.Count - 1
                intRow = DGV.SelectedRows(intCount).Index
                AT = ATs(ATs.ATList(intRow))
                If mbHideOld AndAlso AT.Old Then
                    mVisibleRows.RemoveAll()
                    mbHideOld = False
                    lblOldHidden.Visible = False
                    Common.gSettings.HideOldTransactions = mbHideOld
                End If
                s = mSelections.Add(-1)
                s.SortableDate = ATs(ATs.ATList(intRow)).TransactionDate
                s.RowID = ATs.ATList(intRow)
                s.Row = intRow
            Next
        End If
        mbUpdatingSelectionList = False
    End Sub
#End Region

#Region "Validation Functions"
    ''' <summary>
    ''' Each Validate function follows one pattern. The working copy judges the text: accepted text
    ''' is stored in mAT and the box is coloured normally; rejected text turns the box pink, takes
    ''' focus and leaves mAT unchanged. Because the field's Validating handler later copies mAT back
    ''' into the box, leaving a field with rejected text restores its last accepted value.
    ''' SetOKButton runs in both cases.
    ''' </summary>
    Private Function ValidateAmount() As Boolean
        If mAT.Amount_Valid(txtAmount.Text) Then
            txtAmount.BackColor = EnabledTextbox
            mAT.Amount = txtAmount.Text
            mbValidAmount = True
        Else
            Application.DoEvents()
            txtAmount.BackColor = InvalidTextBox
            txtAmount.Focus()
            mbValidAmount = False
        End If
        If Common.gSettings.Trace Then
            Trace.WriteLine("frmAccountChild:ValidateAmount: """ & txtAmount.Text & """ is " & mbValidAmount)
        End If
        SetOKButton()
        ValidateAmount = mbValidAmount
    End Function
    ''' <summary>
    ''' Same pattern as ValidateAmount, for the checked-off date.
    ''' </summary>
    Private Function ValidateCheckedOff() As Boolean
        If mAT.CheckedOff_Valid(txtCheckedOff.Text, False, True) Then
            txtCheckedOff.BackColor = EnabledTextbox
            mAT.CheckedOff = txtCheckedOff.Text
            mbValidCheckedOff = True
        Else
            Application.DoEvents()
            txtCheckedOff.BackColor = InvalidTextBox
            txtCheckedOff.Focus()
            mbValidCheckedOff = False
        End If
        If Common.gSettings.Trace Then
            Trace.WriteLine("frmAccountChild:ValidateCheckedOff: """ & txtCheckedOff.Text & """ is " & mbValidCheckedOff)
        End If
        SetOKButton()
        ValidateCheckedOff = mbValidCheckedOff
    End Function
    ''' <summary>
    ''' Same pattern as ValidateAmount, for comments.
    ''' </summary>
    Private Function ValidateComments() As Boolean
        If mAT.Comments_Valid(txtComments.Text) Then
            txtComments.BackColor = EnabledTextbox
            mAT.Comments = txtComments.Text
            mbValidComments = True
        Else
            Application.DoEvents()
            txtComments.BackColor = InvalidTextBox
            txtComments.Focus()
            mbValidComments = False
        End If
        If Common.gSettings.Trace Then
            Trace.WriteLine("frmAccountChild:ValidateComments: """ & txtComments.Text & """ is " & mbValidComments)
        End If
        SetOKButton()
        ValidateComments = mbValidComments
    End Function
    ''' <summary>
    ''' Same pattern as ValidateAmount, with two additions: a blank date is first replaced by
    ''' today's date in MM/dd/yyyy form, and each accepted date is kept for AddChildItem. Writing
    ''' txtDate.Text here raises TextChanged again, which txt_TextChanged's own guard stops.
    ''' </summary>
    Private Function ValidateDate() As Boolean
        Dim strText As String
        If mbValidatingDate Then
            Exit Function
        End If
        mbValidatingDate = True
        strText = Trim(txtDate.Text)
        'change empty string to today's date
        If strText = "" Then
            txtDate.Text = Format(Now, "MM/dd/yyyy")
        End If
        If mAT.Date_Valid(txtDate.Text, True, True) Then
            txtDate.BackColor = EnabledTextbox
            mAT.TransactionDate = txtDate.Text
            mbValidDate = True
            mszLastValidDateEntered = txtDate.Text
        Else
            Application.DoEvents()
            txtDate.BackColor = InvalidTextBox
            txtDate.Focus()
            mbValidDate = False
        End If
        If Common.gSettings.Trace Then
            Trace.WriteLine("frmAccountChild:ValidateDate: """ & txtDate.Text & """ is " & mbValidDate)
        End If
        SetOKButton()
        mbValidatingDate = False
        ValidateDate = mbValidDate
    End Function
    ''' <summary>
    ''' Same pattern as ValidateAmount, for the description.
    ''' </summary>
    Private Function ValidateDescription() As Boolean
        If mAT.Description_Valid(txtDescription.Text) Then
            txtDescription.BackColor = EnabledTextbox
            mAT.Description = txtDescription.Text
            mbValidDescription = True
        Else
            Application.DoEvents()
            txtDescription.BackColor = InvalidTextBox
            txtDescription.Focus()
            mbValidDescription = False
        End If
        If Common.gSettings.Trace Then
            Trace.WriteLine("frmAccountChild:ValidateDescription: """ & txtDescription.Text & """ is " & mbValidDescription)
        End If
        SetOKButton()
        ValidateDescription = mbValidDescription
    End Function
    ''' <summary>
    ''' Same pattern as ValidateAmount, for the transaction type or check number.
    ''' </summary>
    Private Function ValidateTType() As Boolean
        If mAT.TType_Valid(txtTType.Text) Then
            txtTType.BackColor = EnabledTextbox
            mAT.TType = txtTType.Text
            mbValidTType = True
        Else
            Application.DoEvents()
            txtTType.BackColor = InvalidTextBox
            txtTType.Focus()
            mbValidTType = False
        End If
        If Common.gSettings.Trace Then
            Trace.WriteLine("frmAccountChild:ValidateTType: """ & txtTType.Text & """ is " & mbValidTType)
        End If
        SetOKButton()
        ValidateTType = mbValidTType
    End Function
#End Region

#Region "Menu Events"
    ''' <summary>
    ''' Adds a transaction through AddChildItem. Status text is shown during the call and cleared
    ''' even when it fails.
    ''' </summary>
    Private Sub mnuAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAdd.Click
        Common.Status("Add Child Item")
        Try
            AddChildItem()
        Catch ex As Exception
            Common.DisplayMessage(Err, "Insert failed", MsgBoxStyle.Exclamation)
        Finally
            Common.Status("")
        End Try
    End Sub
    Private Sub mnuCheckOff_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCheckOff.Click
        CheckOffItem()
    End Sub
    ''' <summary>
    ''' Copy, Cut and Paste from this menu require a selected grid cell before delegating. They show
    ''' errors in a message box instead of letting them propagate.
    ''' </summary>
    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCopy.Click
        Common.Status("Copy Child Item")
        If DGV.SelectedCells.Count > 0 Then
            Try
                CopyChildItem()
            Catch ex As Exception
                Common.DisplayMessage(Err, "Copy failed", MsgBoxStyle.Exclamation)
            End Try
        Else
            Common.DisplayMessage(Nothing, "Please select an item to Copy", MsgBoxStyle.Exclamation)
        End If
        Common.Status("")
    End Sub
    Private Sub mnuCut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCut.Click
        Common.Status("Cut Child Item")
        If DGV.SelectedCells.Count > 0 Then
            Try
                CutChildItem()
            Catch ex As Exception
                Common.DisplayMessage(Err, "Cut failed", MsgBoxStyle.Exclamation)
            End Try
        Else
            Common.DisplayMessage(Nothing, "Please select an item to Cut", MsgBoxStyle.Exclamation)
        End If
        Common.Status("")
    End Sub
    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        DeleteItem()
    End Sub
    Private Sub mnuFitColumnWidths_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFitColumnWidths.Click
        FitColumnWidths()
    End Sub
    Private Sub RestoreColumnWidths_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestoreColumnWidths.Click
        RestoreColumnWidths()
    End Sub
    Private Sub mnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        Common.Status("Pasting Child Item")
        If DGV.SelectedCells.Count > 0 Then
            Try
                PasteChildItem()
            Catch ex As Exception
                Common.DisplayMessage(Err, "Paste failed", MsgBoxStyle.Exclamation)
            End Try
        Else
            Common.DisplayMessage(Nothing, "Please select an item to Paste", MsgBoxStyle.Exclamation)
        End If
        Common.Status("")
    End Sub
    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UpdateDisplay()
    End Sub
    Private Sub mnuResetColumnWidths_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResetColumnWidths.Click
        ResetColumnWidths()
    End Sub
    Private Sub mnuSaveColumnWidths_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveColumnWidths.Click
        SaveColumnWidths()
    End Sub
    ''' <summary>
    ''' Both save items delegate to the MDI parent's SaveFile, passing True for Save As and False
    ''' for Save. Errors are shown rather than raised.
    ''' </summary>
    Private Sub mnuSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveAs.Click
        Common.Status("Saving Account As")
        Try
            With CType(Me.MdiParent, frmBudgetMDI)
                .SaveFile(Me, True)
            End With
        Catch ex As Exception
            Common.DisplayMessage(Err, "Error saving file", MsgBoxStyle.Exclamation)
        End Try
        Common.Status("")
    End Sub
    Private Sub mnuSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSave.Click
        Common.Status("Saving Account")
        Try
            With CType(Me.MdiParent, frmBudgetMDI)
                .SaveFile(Me, False)
            End With
        Catch ex As Exception
            Common.DisplayMessage(Err, "Error saving file", MsgBoxStyle.Exclamation)
        End Try
        Common.Status("")
    End Sub
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Rebuilds the grid and balances whenever this window becomes active.
    ''' </summary>
    Private Sub frmAccountChild_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        If mbInDesignMode Then Exit Sub
        UpdateDisplay()
    End Sub
    ''' <summary>
    ''' Decides whether the close goes ahead. If the parent's CancelFormClose is set, the close is
    ''' cancelled; otherwise unsaved changes bring a Yes, No or Cancel prompt. Yes saves through the
    ''' parent, and No marks the form to close without saving. Cancel cancels this close and sets
    ''' the parent's flag, so any later FormClosing that reaches the first test is cancelled too.
    ''' </summary>
    Private Sub frmAccountChild_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim frmParent As frmBudgetMDI
        ' While the main window closes, Mono has already detached the children from it.
        frmParent = If(MdiParent, frmBudgetMDI)
        If Common.gSettings.Trace Then
            Trace.WriteLine("frmAccountChild:FormClosing1 " & FormName & " CancelClose=" & frmParent.CancelFormClose & " IsDirty=" & IsDirty)
        End If
        If frmParent.CancelFormClose Then
            e.Cancel = True
        ElseIf Not mbCloseWithoutSaving Then
            If IsDirty Then
                Select Case MsgBox("Save " & FormName & " before closing?", MsgBoxStyle.YesNoCancel, "Budget Planner")
                    Case MsgBoxResult.Yes
                        frmParent.SaveFile(Me, False)
                        ' A save that failed or was cancelled keeps the window open.
                        If IsDirty Then e.Cancel = True
                    Case MsgBoxResult.No
                        mbCloseWithoutSaving = True
                    Case MsgBoxResult.Cancel
                        e.Cancel = True
                        frmParent.CancelFormClose = True
                End Select
            End If
        End If
        If Common.gSettings.Trace Then
            Trace.WriteLine("frmAccountChild:FormClosing2 " & FormName & " e.cancel=" & e.Cancel & " IsDirty=" & IsDirty)
        End If
    End Sub
    ''' <summary>
    ''' On focus the selection is cleared, the grid rebuilt and focus passed to the grid.
    ''' </summary>
    Private Sub frmAccountChild_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        If mbInDesignMode Then Exit Sub
        DGV.ClearSelection()
        UpdateDisplay()
        DGV.Focus()
    End Sub
    ''' <summary>
    ''' Page Down and Page Up are handled here because the grid has no scroll bars of its own. VSB
    ''' moves by the number of fully displayed rows, clamped to its range: with 20 rows shown, value
    ''' 10 and maximum 25, Page Down sets 25. If anything is selected, the selection jumps to the
    ''' row at the new index in mVisibleRows. VSB_Scroll then scrolls the grid there.
    ''' </summary>
    Private Sub frmAccountChild_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown, DGV.KeyDown, txtStartingBalance.KeyDown, txtAmount.KeyDown, txtCheckedOff.KeyDown, txtComments.KeyDown, txtDate.KeyDown, txtDescription.KeyDown, txtTType.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Next Then
            e.Handled = True
            If VSB.Value + DGV.DisplayedRowCount(False) > VSB.Maximum Then
                VSB.Value = VSB.Maximum
            Else
                VSB.Value += DGV.DisplayedRowCount(False)
            End If
            If mSelections.Count > 0 Then
                DGV.ClearSelection()
                DGV.Rows(mVisibleRows(VSB.Value).Row).Selected = True
            End If
            VSB_Scroll(Nothing, Nothing)
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Prior Then
            e.Handled = True
            If VSB.Value - DGV.DisplayedRowCount(False) < VSB.Minimum Then
                VSB.Value = VSB.Minimum
            Else
                VSB.Value -= DGV.DisplayedRowCount(False)
            End If
            If mSelections.Count > 0 Then
                DGV.ClearSelection()
                DGV.Rows(mVisibleRows(VSB.Value).Row).Selected = True
            End If
            VSB_Scroll(Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Builds the window. An Account form gets the checkoff date button, balance boxes and edit
    ''' fields; a SlaveAccount form gets only the balance boxes and hides the rest. Then the scroll
    ''' bars and grid are created, the seven columns are added and sized from settings, the context
    ''' menu is attached, and editing stays disabled until a row is selected. The window is
    ''' maximized last, after mbFormLoadComplete lets UpdateDisplay run.
    ''' </summary>
    Private Sub frmAccountChild_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ATs = New clsATClass.clsAccountTransactions
        'set up properties of the form
        Me.WindowState = FormWindowState.Normal
        Me.Width = 600
        Me.Height = 400
        Me.AutoScroll = False
        Me.BackColor = Color.White
        mSelections = New clsSelectionClass.clsSelections
        mbHideOld = Common.gSettings.HideOldTransactions
        lblOldHidden.ForeColor = Color.Red
        Select Case mszFormType
            Case "Account"
                ' 135 pixels holds the balance rows and the edit fields.
                mintTopHeight = 135
                AddMyControls(cmdCheckoffDate, _
                            AnchorStyles.Top Or AnchorStyles.Left, _
                            New Point(79, 5), _
                            "cmdCheckoffDate", _
                            New Point(82, 20), "", "Select CheckOff Date", _
                            HorizontalAlignment.Left, ContentAlignment.MiddleCenter)
                AddMyControls(txtStartingBalance, _
                            AnchorStyles.Top Or AnchorStyles.Left, _
                            New Point(279, 6), _
                            "txtStartingBalance", _
                            New Point(78, 19), "", "Set Starting Balance", _
                            HorizontalAlignment.Right, ContentAlignment.MiddleLeft)
                AddMyControls(txtCheckoffBalance, _
                            AnchorStyles.Top Or AnchorStyles.Left, _
                            New Point(465, 9), _
                            "txtCheckoffBalance", _
                            New Point(78, 15), "", "CheckedOff Balance", _
                            HorizontalAlignment.Right, ContentAlignment.MiddleLeft)
                AddMyControls(txtEndingBalance, _
                            AnchorStyles.Top Or AnchorStyles.Left, _
                            New Point(279, 30), _
                            "txtEndingBalance", _
                            New Point(75, 15), "", "Ending Balance", _
                            HorizontalAlignment.Right, ContentAlignment.MiddleLeft)
                AddMyControls(txtLowestBalance, _
                            AnchorStyles.Top Or AnchorStyles.Left, _
                            New Point(465, 30), _
                            "txtLowestBalance", _
                            New Point(78, 15), "", "Lowest Balance", _
                            HorizontalAlignment.Right, ContentAlignment.MiddleLeft)
                AddMyControls(lblCD, _
                            AnchorStyles.Top Or AnchorStyles.Left, _
                            New Point(0, 9), _
                            "lblCD", _
                            New Point(76, 13), "Checkoff Date", "", _
                            System.Windows.Forms.HorizontalAlignment.Left, _
                            ContentAlignment.MiddleLeft)
                AddMyControls(lblSB, _
                            AnchorStyles.Top Or AnchorStyles.Left, _
                            New Point(193, 9), _
                            "lblSB", _
                            New Point(85, 13), "Starting Balance", "", _
                            System.Windows.Forms.HorizontalAlignment.Right, _
                            ContentAlignment.MiddleLeft)
                AddMyControls(lblCB, _
                            AnchorStyles.Top Or AnchorStyles.Left, _
                            New Point(372, 9), _
                            "lblCB", _
                            New Point(92, 13), "Checkoff Balance", "", _
                            System.Windows.Forms.HorizontalAlignment.Right, _
                            ContentAlignment.MiddleLeft)
                AddMyControls(lblOldHidden, _
                            AnchorStyles.Top Or AnchorStyles.Left, _
                            New Point(0, 30), _
                            "lblOldHidden", New Point(62, 13), "Old Hidden", "", _
                            HorizontalAlignment.Left, ContentAlignment.MiddleLeft)
                AddMyControls(lblEB, _
                            AnchorStyles.Top Or AnchorStyles.Left, _
                            New Point(197, 30), _
                            "lblEB", _
                            New Point(82, 13), "Ending Balance", "", _
                            System.Windows.Forms.HorizontalAlignment.Left, _
                            ContentAlignment.MiddleLeft)
                AddMyControls(lblLB, _
                            AnchorStyles.Top Or AnchorStyles.Left, _
                            New Point(381, 30), _
                            "lblLB", _
                            New Point(83, 13), "Lowest Balance", "", _
                            System.Windows.Forms.HorizontalAlignment.Left, _
                            ContentAlignment.MiddleLeft)
                AddMyControls(lblDate, _
                            AnchorStyles.Top Or AnchorStyles.Left, _
                            New Point(10, 49), _
                            "lblDate", _
                            New Point(30, 13), "Date", "", _
                            System.Windows.Forms.HorizontalAlignment.Left, _
                            ContentAlignment.MiddleLeft)
                AddMyControls(lblTType, _
                            AnchorStyles.Top Or AnchorStyles.Left, _
                            New Point(91, 49), _
                            "lblTType", _
                            New Point(31, 13), "Type", "", _
                            System.Windows.Forms.HorizontalAlignment.Left, _
                            ContentAlignment.MiddleLeft)
                AddMyControls(lblDescription, AnchorStyles.Top Or AnchorStyles.Left, New Point(148, 49), "lblDescription", New Point(60, 13), "Description", "", System.Windows.Forms.HorizontalAlignment.Left, System.Drawing.ContentAlignment.MiddleLeft)
                AddMyControls(lblAmount, AnchorStyles.Top Or AnchorStyles.Left, New Point(499, 49), "lblAmount", New Point(43, 13), "Amount", "", System.Windows.Forms.HorizontalAlignment.Left, System.Drawing.ContentAlignment.MiddleLeft)
                AddMyControls(txtDate, AnchorStyles.Top Or AnchorStyles.Left, New Point(0, 64), "txtDate", New Point(67, 20), "", "Date of Transaction", HorizontalAlignment.Center, System.Drawing.ContentAlignment.MiddleLeft)
                AddMyControls(txtTType, AnchorStyles.Top Or AnchorStyles.Left, New Point(77, 64), "txtTType", New Point(54, 20), "", "Type of Transaction (A, B, D, M, P, T or other) or Check Number", HorizontalAlignment.Center, System.Drawing.ContentAlignment.MiddleLeft)
                AddMyControls(txtDescription, AnchorStyles.Top Or AnchorStyles.Left, New Point(140, 64), "txtDescription", New Point(318, 20), "", "Description of Transaction", HorizontalAlignment.Left, System.Drawing.ContentAlignment.MiddleLeft)
                AddMyControls(txtAmount, AnchorStyles.Top Or AnchorStyles.Left, New Point(465, 64), "txtAmount", New Point(75, 20), "", "Amount of Transaction", HorizontalAlignment.Right, System.Drawing.ContentAlignment.MiddleLeft)
                AddMyControls(cmdOK, AnchorStyles.Top Or AnchorStyles.Left, New Point(419, 84), "cmdOK", New Point(121, 25), "OK", "Accept Changes", System.Windows.Forms.HorizontalAlignment.Left, System.Drawing.ContentAlignment.MiddleCenter)
                AddMyControls(lblCheckedOff, AnchorStyles.Top Or AnchorStyles.Left, New Point(0, 95), "lblCheckedOff", New Point(67, 13), "Checked Off", "", System.Windows.Forms.HorizontalAlignment.Left, System.Drawing.ContentAlignment.MiddleLeft)
                AddMyControls(lblComments, AnchorStyles.Top Or AnchorStyles.Left, New Point(77, 95), "lblComments", New Point(56, 13), "Comments", "", System.Windows.Forms.HorizontalAlignment.Left, System.Drawing.ContentAlignment.MiddleLeft)
                AddMyControls(txtCheckedOff, AnchorStyles.Top Or AnchorStyles.Left, New Point(0, 110), "txtCheckedOff", New Point(67, 20), "", "Date Transaction CheckedOff", HorizontalAlignment.Center, System.Drawing.ContentAlignment.MiddleLeft)
                AddMyControls(txtComments, AnchorStyles.Top Or AnchorStyles.Left, New Point(76, 110), "txtComments", New Point(464, 20), "", "Comments (or additional description)", HorizontalAlignment.Left, System.Drawing.ContentAlignment.MiddleLeft)
                If mbHideOld Then
                    lblOldHidden.Visible = True
                Else
                    lblOldHidden.Visible = False
                End If

            ' Fields not placed for this type still exist, so they are hidden rather than left
            ' out, and code that touches them runs unchanged.
            Case "SlaveAccount"
                mintTopHeight = 30
                AddMyControls(txtStartingBalance, AnchorStyles.Top Or AnchorStyles.Left, New Point(87, 6), "txtStartingBalance", New Point(78, 19), "", "Set Starting Balance", HorizontalAlignment.Right, System.Drawing.ContentAlignment.MiddleLeft)
                AddMyControls(txtEndingBalance, AnchorStyles.Top Or AnchorStyles.Left, New Point(276, 8), "txtEndingBalance", New Point(75, 15), "", "Ending Balance", HorizontalAlignment.Right, System.Drawing.ContentAlignment.MiddleLeft)
                AddMyControls(txtLowestBalance, AnchorStyles.Top Or AnchorStyles.Left, New Point(465, 8), "txtLowestBalance", New Point(78, 15), "", "Lowest Balance", HorizontalAlignment.Right, System.Drawing.ContentAlignment.MiddleLeft)
                AddMyControls(lblSB, AnchorStyles.Top Or AnchorStyles.Left, New Point(0, 9), "lblSB", New Point(85, 13), "Starting Balance", "", System.Windows.Forms.HorizontalAlignment.Left, System.Drawing.ContentAlignment.MiddleLeft)
                AddMyControls(lblEB, AnchorStyles.Top Or AnchorStyles.Left, New Point(192, 9), "lblEB", New Point(82, 13), "Ending Balance", "", System.Windows.Forms.HorizontalAlignment.Left, System.Drawing.ContentAlignment.MiddleLeft)
                AddMyControls(lblLB, AnchorStyles.Top Or AnchorStyles.Left, New Point(379, 9), "lblLB", New Point(83, 13), "Lowest Balance", "", System.Windows.Forms.HorizontalAlignment.Left, System.Drawing.ContentAlignment.MiddleLeft)

                ' turn off property controls for SlaveBudgets
                cmdCheckoffDate.Visible = False
                cmdOK.Visible = False 'turns off row buttons
                lblAmount.Visible = False
                lblCB.Visible = False ' checkoff balance
                lblCD.Visible = False
                lblCheckedOff.Visible = False
                txtCheckoffBalance.Visible = False
                lblComments.Visible = False
                lblDate.Visible = False
                lblDescription.Visible = False
                lblOldHidden.Visible = False
                lblTType.Visible = False
                txtAmount.Visible = False
                txtCheckedOff.Visible = False
                txtComments.Visible = False
                txtDate.Visible = False
                txtDescription.Visible = False
                txtTType.Visible = False

        End Select
        ' Fresh instances replace the ones created with the fields. Because the fields are
        ' WithEvents, the Handles clauses attach to these new instances.
        HSB = New HScrollBar
        VSB = New VScrollBar
        DGV = New DataGridView
        With Me.Controls
            .Add(HSB)
            .Add(VSB)
            .Add(DGV)
        End With
        ' The horizontal bar runs along the bottom, the vertical bar runs down the right below the
        ' header, and the grid fills the rest. With a client size of W by H on an Account form,
        ' the grid is W−17 wide and H−152 tall at Y 135.
        AddMyControls(HSB, AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom, New Point(0, ClientSize.Height - SBSIZE), "HSB", New Point(Me.ClientSize.Width - SBSIZE, SBSIZE), "")
        AddMyControls(VSB, AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right, New Point(ClientSize.Width - SBSIZE, mintTopHeight), "VSB", New Point(SBSIZE, ClientSize.Height - mintTopHeight), "")
        AddMyControls(DGV, AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right Or AnchorStyles.Bottom, New Point(0, mintTopHeight), "DGV", New Point(ClientSize.Width - SBSIZE, ClientSize.Height - SBSIZE - mintTopHeight), "")
        HelpCommon.GetHelp("A_", Me, HelpProvider1)
        HSB.Minimum = 0
        VSB.Minimum = 0
        ' The three summary boxes only display values computed by the collection.
        txtEndingBalance.ReadOnly = True
        txtLowestBalance.ReadOnly = True
        txtCheckoffBalance.ReadOnly = True
        txtEndingBalance.BorderStyle = BorderStyle.None
        txtLowestBalance.BorderStyle = BorderStyle.None
        txtCheckoffBalance.BorderStyle = BorderStyle.None
        cmdCheckoffDate.TabIndex = 0
        txtStartingBalance.TabIndex = 1
        txtEndingBalance.TabIndex = 2
        txtCheckoffBalance.TabIndex = 3
        txtLowestBalance.TabIndex = 4
        DGV.TabIndex = 5
        txtDate.TabIndex = 6
        txtTType.TabIndex = 7
        txtDescription.TabIndex = 8
        txtAmount.TabIndex = 9
        txtCheckedOff.TabIndex = 10
        txtComments.TabIndex = 11
        cmdOK.TabIndex = 12
        'set up DGV
        Dim centerStyle As DataGridViewCellStyle = New DataGridViewCellStyle
        Dim leftStyle As DataGridViewCellStyle = New DataGridViewCellStyle
        centerStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        leftStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        ' turn off wrapping at this level to improve performance
        centerStyle.WrapMode = DataGridViewTriState.False
        leftStyle.WrapMode = DataGridViewTriState.False
        'set properties of the DataGridView
        With DGV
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
            ' Cells never open for editing; all editing goes through the textboxes above the grid.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .MultiSelect = True
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' The grid scrolls only through HSB, VSB, the mouse wheel and the Page keys, which
            ' work on column indexes or on mVisibleRows.
            .ScrollBars = ScrollBars.None
            .StandardTab = True
        End With

        Dim columnsStyle As DataGridViewCellStyle = New DataGridViewCellStyle
        columnsStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        columnsStyle.WrapMode = DataGridViewTriState.True
        DGV.ColumnHeadersDefaultCellStyle = columnsStyle
        ' The column order here must match the order in which UpdateDisplay fills each row and the
        ' order of entries in the width string.
        Dim strColumnHeaders() As String = {"Date", "Type", "Description", "Amount", "Checked Off", "Balance", "Comments"}
        Dim strName As String
        For ColumnNumber = 0 To UBound(strColumnHeaders)
            strName = strColumnHeaders(ColumnNumber)
            Dim column As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            Select Case ColumnNumber
                ' Short fields are centred; Description and Comments are left-aligned.
                Case 0, 1, 3, 4, 5
                    column.DefaultCellStyle = centerStyle
                Case 2, 6
                    column.DefaultCellStyle = leftStyle
            End Select
            column.Name = strName
            column.HeaderText = strName
            column.SortMode = DataGridViewColumnSortMode.NotSortable
            DGV.Columns.Insert(ColumnNumber, column)
        Next
        DGV.AutoResizeColumnHeadersHeight()
        ' Widths are applied only after the columns exist, because SetColumnWidths walks the
        ' columns.
        mszColumnWidths = Common.gSettings.AccountChildGridColumnWidths
        SetColumnWidths()

        Me.ContextMenuStrip = ContextMenuStrip1
        DGV.ContextMenuStrip = ContextMenuStrip1
        ' Both header values start pink until UpdateDisplay shows the collection's starting
        ' balance and checkoff date.
        txtStartingBalance.BackColor = Color.Pink
        cmdCheckoffDate.BackColor = InvalidTextBox
        EnableEdit(False)
        ' The header controls and the grid leave the tab order and the edit fields are renumbered
        ' from 0. Tab then cycles through Date, Type, Description, Amount, Checked Off, Comments
        ' and OK.
        cmdCheckoffDate.TabStop = False
        txtStartingBalance.TabStop = False
        txtEndingBalance.TabStop = False
        txtCheckoffBalance.TabStop = False
        txtLowestBalance.TabStop = False
        DGV.TabStop = False
        txtDate.TabIndex = 0
        txtTType.TabIndex = 1
        txtDescription.TabIndex = 2
        txtAmount.TabIndex = 3
        txtCheckedOff.TabIndex = 4
        txtComments.TabIndex = 5
        cmdOK.TabIndex = 6
        mnuDesignMode.Visible = False
        Application.DoEvents()
        ' The flag is set before maximizing, so events raised from here on can rebuild the
        ' display.
        mbFormLoadComplete = True
        WindowState = FormWindowState.Maximized
    End Sub
    ''' <summary>
    ''' Scrolls by visible rows. The step is −Delta/15, so one standard notch of 120 moves 8 rows,
    ''' upward for a positive delta. The current top row is found in mVisibleRows (0 if absent), the
    ''' step is added and the result clamped to 1..Count. The grid is scrolled to that row and VSB
    ''' moved to match.
    ''' </summary>
    Private Sub frmAccountChild_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        If mbInDesignMode Then Exit Sub
        If mVisibleRows.Count > 0 Then
            Dim intParse As Integer = CInt(-e.Delta / 15)
            Dim intDestination As Integer
            Dim intTopRow As Integer
            Dim intCurrentSelection As Integer
            intTopRow = DGV.FirstDisplayedScrollingRowIndex
            intCurrentSelection = 0
            For intCount = 1 To mVisibleRows.Count
                If mVisibleRows(intCount).Row = intTopRow Then
                    intCurrentSelection = intCount
                    Exit For
                End If
            Next
            intDestination = intCurrentSelection + intParse
            If intDestination < 1 Then
                intDestination = 1
            End If
            If intDestination > mVisibleRows.Count Then
                intDestination = mVisibleRows.Count
            End If
            intTopRow = mVisibleRows(intDestination).Row
            DGV.FirstDisplayedScrollingRowIndex = intTopRow
            VSB.Value = intDestination
        End If
    End Sub
    ''' <summary>
    ''' Keeps the vertical bar on the right edge and as tall as the area below the header. HSB and
    ''' the grid follow through their anchors.
    ''' </summary>
    Private Sub frmAccountChild_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize, MyBase.SizeChanged
        VSB.Left = ClientSize.Width - SBSIZE
        VSB.Width = SBSIZE
        VSB.Height = ClientSize.Height - mintTopHeight
    End Sub
    ''' <summary>
    ''' On leaving the amount box, its text is replaced by the amount held in the working copy.
    ''' Rejected text is discarded and the box shows the last accepted value; the other field
    ''' Validating handlers work the same way.
    ''' </summary>
    Private Sub txtAmount_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtAmount.Validating
        If mbInDesignMode Then Exit Sub
        txtAmount.Text = mAT.Amount
    End Sub
    ''' <summary>
    ''' The date comes from the button's text, which UpdateDisplay and cmdCheckoffDate_Click keep
    ''' equal to the account's checkoff date. TextChanged then validates it.
    ''' </summary>
    Private Sub txtCheckedOff_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCheckedOff.DoubleClick
        'copy the checkoff date to txtCheckedOff
        txtCheckedOff.Text = cmdCheckoffDate.Text
    End Sub
    Private Sub txtCheckedOff_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCheckedOff.Validating
        If mbInDesignMode Then Exit Sub
        txtCheckedOff.Text = mAT.CheckedOff
    End Sub
    Private Sub txtComments_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtComments.Validating
        If mbInDesignMode Then Exit Sub
        txtComments.Text = mAT.Comments
    End Sub
    ''' <summary>
    ''' Lets the user pick the account's checkoff date, which CheckOffItem stamps onto rows. The
    ''' dialog starts at the current date, and its choice is stored in ATs and shown on the button;
    ''' Cancel keeps the date.
    ''' If the dialog fails to open, the method returns without changing the date.
    ''' </summary>
    Private Sub cmdCheckoffDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCheckoffDate.Click
        If mbInDesignMode Then Exit Sub
        Common.Status("Edit Checkoff Date")
        Try
            Dim dlg As New dlgPickDate
            dlg.HideCheckBoxes(True, False, False)
            dlg.PickedDate = ATs.CheckedOffDate
            Try
                dlg.ShowDialog()
            Catch ex As Exception
                Common.DisplayMessage(Err, "Cannot Pick Date", MsgBoxStyle.Critical)
                Exit Sub
            End Try
            If dlg.DialogResult <> DialogResult.OK Then Exit Try
            ATs.CheckedOffDate = dlg.PickedDate
            cmdCheckoffDate.Text = ATs.CheckedOffDate
            dlg.Dispose()
        Catch ex As Exception
            Common.DisplayMessage(Err, "Error setting start date", MsgBoxStyle.Critical)
        End Try
        cmdCheckoffDate.BackColor = EnabledTextbox
        Common.Status("")
    End Sub
    Private Sub txtDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDate.Validating
        If mbInDesignMode Then Exit Sub
        txtDate.Text = mAT.TransactionDate
    End Sub
    Private Sub txtDescription_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDescription.Validating
        If mbInDesignMode Then Exit Sub
        txtDescription.Text = mAT.Description
    End Sub
#End Region

#Region "Control Events"
    ''' <summary>
    ''' Double-clicking a row checks it off only when CheckOffEnabled is set.
    ''' </summary>
    Private Sub DGV_CellMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV.CellMouseDoubleClick
        If mbInDesignMode Then Exit Sub
        If mbCheckOffEnabled Then
            CheckOffItem()
        End If
    End Sub
    ''' <summary>
    ''' Keeps the edit fields in step with the grid. Exactly one selected row is loaded for editing;
    ''' no rows or several rows disable and clear the fields.
    ''' </summary>
    Private Sub DGV_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.SelectionChanged
        If mbInDesignMode Then Exit Sub
        UpdateDGVSelectionList()
        If mSelections.Count = 1 Then
            mszID = mSelections(1).RowID
            EnableEdit(True)
            BeginEdit()
        Else
            EnableEdit(False)
        End If
    End Sub
    ''' <summary>
    ''' HSB.Value is a column index. The grid's first displayed column follows it, clamped to
    ''' 0..Count−1.
    ''' </summary>
    Private Sub HSB_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HSB.Scroll
        ' horizontally scroll the DGV
        Dim intTemp As Integer
        If mbInDesignMode Then Exit Sub
        intTemp = HSB.Value
        If intTemp < 0 Then
            DGV.FirstDisplayedScrollingColumnIndex = 0
        ElseIf intTemp <= DGV.Columns.Count - 1 Then
            DGV.FirstDisplayedScrollingColumnIndex = HSB.Value
        ElseIf intTemp >= DGV.Columns.Count Then
            DGV.FirstDisplayedScrollingColumnIndex = DGV.Columns.Count - 1
        End If
        DGV.Refresh()
    End Sub
    ''' <summary>
    ''' Saves the edited transaction and returns focus to the grid.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If mbInDesignMode Then Exit Sub
        If Common.gSettings.Trace Then
            Trace.WriteLine("frmAccountChild:cmdOK: Changes Saved")
        End If
        SaveChanges()
        DGV.Focus()
    End Sub
    ''' <summary>
    ''' Enter moves focus to the grid. That raises Validating and Validated, so the balance is
    ''' stored and redisplayed.
    ''' </summary>
    Private Sub txtStartingBalance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStartingBalance.KeyDown
        If mbInDesignMode Then Exit Sub
        If e.KeyCode = System.Windows.Forms.Keys.Enter Or e.KeyCode = System.Windows.Forms.Keys.Return Then
            DGV.Focus()
        End If
    End Sub
    Private Sub txtStartingBalance_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartingBalance.Validated
        If mbInDesignMode Then Exit Sub
        UpdateDisplay()
    End Sub
    ''' <summary>
    ''' Unlike the edit fields, this box cannot be left with bad text. A valid value is stored in
    ''' ATs at once; an invalid one turns the box pink and cancels the focus change.
    ''' </summary>
    Private Sub txtStartingBalance_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtStartingBalance.Validating
        If mbInDesignMode Then Exit Sub
        If ATs.StartingBalance_Valid(txtStartingBalance.Text) Then
            ATs.StartingBalance = txtStartingBalance.Text
            txtStartingBalance.BackColor = EnabledTextbox
        Else
            txtStartingBalance.BackColor = InvalidTextBox
            Application.DoEvents()
            txtStartingBalance.Focus()
            e.Cancel = True
        End If
    End Sub
    Private Sub txtTType_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTType.Validating
        If mbInDesignMode Then Exit Sub
        txtTType.Text = mAT.TType
    End Sub
    ''' <summary>
    ''' Scrolls the grid so that the row at VSB.Value in mVisibleRows is on top. Out-of-range values
    ''' go to the first or last visible row. KeyDown calls this directly with Nothing arguments.
    ''' </summary>
    Private Sub VSB_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VSB.Scroll
        If mbInDesignMode Then Exit Sub
        If mVisibleRows.Count > 0 Then
            Dim intTemp As Integer
            intTemp = VSB.Value
            If intTemp < 0 Then
                DGV.FirstDisplayedScrollingRowIndex = mVisibleRows(1).Row
            ElseIf intTemp <= mVisibleRows.Count Then
                DGV.FirstDisplayedScrollingRowIndex = mVisibleRows(VSB.Value).Row
            ElseIf intTemp >= mVisibleRows.Count Then
                DGV.FirstDisplayedScrollingRowIndex = mVisibleRows(mVisibleRows.Count).Row
            End If
        End If
        DGV.Refresh()
    End Sub
    ''' <summary>
    ''' In an edit field, Enter moves focus to OK when it is enabled, which also runs the field's
    ''' Validating. frmAccountChild_KeyDown handles the paging keys for the same boxes.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAmount.KeyDown, txtCheckedOff.KeyDown, txtComments.KeyDown, txtDate.KeyDown, txtDescription.KeyDown, txtTType.KeyDown
        If mbInDesignMode Then Exit Sub
        If e.KeyCode = System.Windows.Forms.Keys.Enter Or e.KeyCode = System.Windows.Forms.Keys.Return Then
            e.Handled = True
            If Common.gSettings.Trace Then
                Dim txt As TextBox = CType(sender, TextBox)
                Trace.WriteLine("frmAccountChild:" & txt.Name & "_KeyDown=Return")
            End If
            If cmdOK.Enabled Then
                cmdOK.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Intercepts Enter in the textboxes. When TextBoxEnterKeyBeep is off, the key press is also
    ''' marked handled.
    ''' </summary>
    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCheckoffBalance.KeyPress, txtEndingBalance.KeyPress, txtLowestBalance.KeyPress, txtStartingBalance.KeyPress, txtAmount.KeyPress, txtCheckedOff.KeyPress, txtComments.KeyPress, txtDate.KeyPress, txtDescription.KeyPress, txtTType.KeyPress
        If mbInDesignMode Then
            e.KeyChar = ""
        Else
            If e.KeyChar = vbCr Then
                e.KeyChar = ""
                e.Handled = Not Common.gSettings.TextBoxEnterKeyBeep
            End If
        End If
    End Sub
    ''' <summary>
    ''' Routes every text change to the matching validator. The guard flag makes nested TextChanged
    ''' events, raised when a validator rewrites a box, return at once. The starting balance is only
    ''' coloured here and is stored on Validating; the three read-only balance boxes fall through.
    ''' </summary>
    Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCheckoffBalance.TextChanged, txtEndingBalance.TextChanged, txtLowestBalance.TextChanged, txtStartingBalance.TextChanged, txtAmount.TextChanged, txtCheckedOff.TextChanged, txtComments.TextChanged, txtDate.TextChanged, txtDescription.TextChanged, txtTType.TextChanged
        Dim txt As TextBox
        If mbValidatingTextChange Then Exit Sub
        mbValidatingTextChange = True
        txt = CType(sender, TextBox)
        If Common.gSettings.Trace Then
            Trace.WriteLine("frmAccountChild:txt_TextChanged:" & txt.Name & "=""" & txt.Text & """")
        End If
        Select Case txt.Name
            Case "txtAmount"
                ValidateAmount()
            Case "txtCheckedOff"
                ValidateCheckedOff()
            Case "txtComments"
                ValidateComments()
            Case "txtDate"
                ValidateDate()
            Case "txtDescription"
                ValidateDescription()
            Case "txtTType"
                ValidateTType()
            Case "txtStartingBalance"
                If ATs.StartingBalance_Valid(txtStartingBalance.Text) Then
                    txtStartingBalance.BackColor = EnabledTextbox
                Else
                    txtStartingBalance.BackColor = InvalidTextBox
                End If
        End Select
        mbValidatingTextChange = False
    End Sub
#End Region

#Region "Printing variables and functions"
    ''' <summary>
    ''' Points per inch, used to turn font sizes into inches; all print measurement works in inches.
    ''' </summary>
    Private Const PPI As Single = 72.0!
    ''' <summary>
    ''' Created by Common.GetPageSettings for each print, preview or page count, and disposed when
    ''' that call ends.
    ''' </summary>
    Private WithEvents mPD As PrintDocument

    ''' <summary>
    ''' Print column widths in inches, set by GetSizes from the widest text in each column.
    ''' </summary>
    Private msngAmountWidth As Single         ' real number
    Private msngBalanceWidth As Single        ' real number
    Private msngCheckOffWidth As Single         ' real number
    Private msngDateWidth As Single         ' real number
    Private msngDescWidth As Single         ' real number
    Private mFont As Font
    Private mFontB As Font
    Private msngGapWidth As Single
    Private mHAmtRect As RectangleF
    Private mHBalRect As RectangleF
    Private mHCKOffRect1 As RectangleF
    Private mHCKOffRect2 As RectangleF
    Private mHDateRect1 As RectangleF
    Private mHDateRect2 As RectangleF
    Private mHDescRect As RectangleF
    Private mHTypeRect1 As RectangleF
    Private mHTypeRect2 As RectangleF
    Private mbIsPaginated As Boolean
    Private msngLineHeight As Single       ' real number
    ''' <summary>
    ''' Margins in inches, measured from the edge of the printable area.
    ''' </summary>
    Private msngMarginBottom As Single        ' real number
    Private msngMarginLeft As Single        ' real number
    Private msngMarginRight As Single         ' real number
    Private msngMarginTop As Single         ' real number
    Private mintPageCount As Integer
    Private mintPageNumber As Integer
    ''' <summary>
    ''' Pages built by Paginate, each listing its transactions with their vertical position and
    ''' measured heights.
    ''' </summary>
    Private mPages As clsPrintInfo.clsPrintItems
    Private msngPaperHeight As Single
    Private msngPaperWidth As Single
    Private msngSpaceAfter As Single
    ''' <summary>
    ''' Shared format for measuring print text. Paginate sets it up before GetSizes uses it.
    ''' </summary>
    Private mSF As New System.Drawing.StringFormat
    Private mSFCenter As System.Drawing.StringFormat
    Private mSFRight As System.Drawing.StringFormat
    Private msngTextWidth As Single
    Private msngTTWidth As Single
#End Region

#Region "Public Procedures"
    Public Sub ActivateForm() Implements IChildForm.ActivateForm
        Me.Activate()
    End Sub
    ''' <summary>
    ''' Interface members that have no work on this form are left empty or return fixed values.
    ''' </summary>
    Public Sub AddCategory() Implements IChildForm.AddCategory

    End Sub
    ''' <summary>
    ''' Adds a transaction through Add(-1), the same call PasteChildItem uses when nothing is
    ''' selected, dated with the last accepted date, which is empty if none has been accepted yet.
    ''' The first UpdateDisplay creates its grid row and sets its Row, so only then can the row be
    ''' selected. The second UpdateDisplay takes the new selection into mSelections and scrolls to
    ''' it, and selecting also starts editing through SelectionChanged.
    ''' </summary>
    Public Sub AddChildItem() Implements IChildForm.AddChildItem
        Dim AT As clsATClass.clsAccountTransaction
        Try
            AT = ATs.Add(-1)
            AT.TransactionDate = mszLastValidDateEntered
            'selecting row
            UpdateDisplay() 'inserts row, but it cannot be selected until this calls UpdateDisplay
            Dim intRow As Integer = AT.Row
            DGV.ClearSelection()
            DGV.Rows(intRow).Selected = True
            UpdateDisplay()
        Catch
            Common.DisplayMessage(Err, "Cannot Add Item", MsgBoxStyle.Critical)
        End Try

    End Sub
    ''' <summary>
    ''' Returns the collection itself, not a copy.
    ''' </summary>
    Public ReadOnly Property AccountTransactions() As clsATClass.clsAccountTransactions Implements IChildForm.AccountTransactions
        Get
            Return ATs
        End Get
    End Property
    Public ReadOnly Property BudgetItems() As clsBIClass.clsBudgetItems Implements IChildForm.BudgetItems
        Get
            'do nothing
            Return Nothing
        End Get
    End Property
    Public Sub ChangeMode(ByVal NewMode As Common.BIMODE) Implements IChildForm.ChangeMode
        'Do nothing for Accounts
    End Sub
    ''' <summary>
    ''' Stamps the single selected transaction with the account's checkoff date and redisplays,
    ''' which recomputes the checked-off balance. No selection does nothing, and several selections
    ''' bring up a message. The edit fields are bypassed, and the CheckOffEnabled gate is left to
    ''' callers.
    ''' </summary>
    Public Sub CheckOffItem() Implements IChildForm.CheckOffItem
        If mSelections.Count = 0 Then
            Exit Sub
        ElseIf mSelections.Count > 1 Then
            Common.DisplayMessage(Nothing, "Select one row to be Checked Off", MsgBoxStyle.Information)
        Else
            With ATs(mSelections(1).RowID)
                .CheckedOff = ATs.CheckedOffDate
                UpdateDisplay()
            End With
        End If

    End Sub
    Public Property CheckOffEnabled() As Boolean Implements IChildForm.CheckOffEnabled
        Get
            Return mbCheckOffEnabled
        End Get
        Set(ByVal Value As Boolean)
            mbCheckOffEnabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Typed Object for the interface; the value is converted to Boolean when stored.
    ''' </summary>
    Public Property CloseWithoutSaving() As Object Implements IChildForm.CloseWithoutSaving
        Get
            Return mbCloseWithoutSaving
        End Get
        Set(ByVal Value As Object)
            mbCloseWithoutSaving = Value
        End Set
    End Property
    ''' <summary>
    ''' Dispatches a column-width action from the parent window to the matching routine.
    ''' </summary>
    Public Sub ColumnWidths(ByVal Action As Common.COLWIDTH) Implements IChildForm.ColumnWidths
        Select Case Action
            Case Common.COLWIDTH.FIT
                FitColumnWidths()
            Case Common.COLWIDTH.RESET
                ResetColumnWidths()
            Case Common.COLWIDTH.RESTORE
                RestoreColumnWidths()
            Case Common.COLWIDTH.SAVE
                SaveColumnWidths()
        End Select
    End Sub
    Public Sub CopyChildItem() Implements IChildForm.CopyChildItem
        If mSelections.Count = 0 Then
            Common.DisplayMessage(Nothing, "Nothing selected", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        CopySelection()
    End Sub
    ''' <summary>
    ''' Extends the selection from its lowest selected row to the last row, then copies it: with row
    ''' 4 of 10 selected, rows 4 to 9 go to the clipboard. As in CopySelection, selected text in a
    ''' focused field is copied as text instead.
    ''' </summary>
    Public Sub CopyToEnd() Implements IChildForm.CopyToEnd
        If mSelections.Count = 0 Then
            Common.DisplayMessage(Nothing, "Nothing selected", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        mSelections.SortSelections(Common.SORT_ORDER.ROW)
        SelectToEnd(mSelections.SortedThings(1).Row)
        CopySelection()
    End Sub
    Public Sub CreateAccountForm() Implements IChildForm.CreateAccountForm
    End Sub
    ''' <summary>
    ''' Always copies rows, never textbox text, using the same CSV lines and clipboard format as
    ''' CopySelection, then deletes them. An unsupported file format raises before DeleteSelection
    ''' runs, so nothing is deleted, although the clipboard has already been cleared.
    ''' </summary>
    Public Sub CutChildItem() Implements IChildForm.CutChildItem
        Dim szStuff As String = ""
        If mSelections.Count = 0 Then
            Common.DisplayMessage(Nothing, "Nothing selected", MsgBoxStyle.Information)
            Exit Sub
        End If
        My.Computer.Clipboard.Clear()
        Select Case ATs.FileFormat
            Case "0.0", "1.0"
                mSelections.SortSelections(Common.SORT_ORDER.ROW)
                For iCount As Integer = 1 To mSelections.Count
                    szStuff &= ATs(mSelections.SortedThings(iCount).RowID).WriteCSVLine10 & vbNewLine
                Next
                My.Computer.Clipboard.SetData(Common.ACCOUNTDATA10, szStuff)
            Case Else
                Err.Raise(1000, "Copy Child Item", "Cannot copy item with file format " & ATs.FileFormat)
        End Select
        DeleteSelection()
    End Sub
    Public Function DatesOK() As Boolean Implements IChildForm.DatesOK
        Return True
    End Function
    ''' <summary>
    ''' Runs only when exactly one row is selected and no edit field has focus.
    ''' </summary>
    Public Sub DeleteAbove() Implements IChildForm.DeleteAbove
        Select Case SelectedItemStatus()
            Case Common.SELECTED_ITEM_STATUS.ONE_ROW
                DeleteAboveSelection()
            Case Else
                Common.DisplayMessage(Nothing, "Delete Items Above requires one item to be selected", MsgBoxStyle.Information)
        End Select
    End Sub
    ''' <summary>
    ''' Deletes rows whenever at least one is selected, even while an edit field has focus. A
    ''' focused field with no row selected counts as nothing selected.
    ''' </summary>
    Public Sub DeleteItem() Implements IChildForm.DeleteItem
        Select Case SelectedItemStatus()
            Case Common.SELECTED_ITEM_STATUS.NONE, Common.SELECTED_ITEM_STATUS.TEXT_BOX
                Common.DisplayMessage(Nothing, "Nothing selected", MsgBoxStyle.Information)
            Case Else
                DeleteSelection()
        End Select

    End Sub
    ''' <summary>
    ''' Deletes text, not rows. In the focused box it removes the selected text, or, with nothing
    ''' selected, the one character after the caret: with the caret after "12" in "123", the box
    ''' becomes "12". Statuses without a focused box do nothing, and the TextBox cast relies on
    ''' these statuses meaning a textbox is active.
    ''' </summary>
    Public Sub DeleteText() Implements IChildForm.DeleteText
        Select Case SelectedItemStatus()
            Case Common.SELECTED_ITEM_STATUS.NONE
                Common.DisplayMessage(Nothing, "Nothing selected", MsgBoxStyle.Information)
            Case Common.SELECTED_ITEM_STATUS.TEXT_BOX, Common.SELECTED_ITEM_STATUS.ONE_ROW_AND_TEXT_BOX, Common.SELECTED_ITEM_STATUS.TWO_OR_MORE_ROWS_AND_TEXT_BOX
                Dim t As TextBox = Me.ActiveControl
                If t.SelectionLength < 1 Then
                    t.SelectionLength = 1
                End If
                t.SelectedText = ""
        End Select
    End Sub
    ''' <summary>
    ''' Like CopyToEnd, but deletes from the lowest selected row to the end.
    ''' </summary>
    Public Sub DeleteToEnd() Implements IChildForm.DeleteToEnd
        If mSelections.Count = 0 Then
            Common.DisplayMessage(Nothing, "Nothing selected", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        mSelections.SortSelections(Common.SORT_ORDER.ROW)
        SelectToEnd(mSelections.SortedThings(1).Row)
        Call DeleteSelection()
    End Sub
    Public Sub EditChildItem() Implements IChildForm.EditChildItem

    End Sub
    Public ReadOnly Property EditingChildItem() As Boolean Implements IChildForm.EditingChildItem
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' True when the grid has any selected row or cell.
    ''' </summary>
    Public Function EditItemSelected() As Boolean Implements IChildForm.EditItemSelected
        If DGV.SelectedRows.Count > 0 Or DGV.SelectedCells.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Property FileName() As String Implements IChildForm.FileName
        Get
            Return mszFileName
        End Get
        Set(ByVal Value As String)
            mszFileName = Value

        End Set
    End Property
    ''' <summary>
    ''' The getter joins type and name, so a form named Checking of type Account is "Account
    ''' Checking"; FormClosing uses this text in its prompt. The setter trims the name and retitles
    ''' the window.
    ''' </summary>
    Public Property FormName() As String Implements IChildForm.FormName
        Get
            Return mszFormType & " " & mszFormName
        End Get
        Set(ByVal Value As String)
            mszFormName = Trim(Value)
            Call SetFormTitle(mszFormName)
            Me.Invalidate()
        End Set
    End Property
    Public Property FormType() As String Implements IChildForm.FormType
        Get
            Return mszFormType
        End Get
        Set(ByVal Value As String)
            mszFormType = Value
        End Set
    End Property
    ''' <summary>
    ''' Paginates against a screen Graphics using the print page settings and returns the page
    ''' count. It returns 0 when there are no transactions, the paper is too narrow or there is no
    ''' row to print.
    ''' </summary>
    Public Function GetPageCount() As Integer Implements IChildForm.GetPageCount
        GetFonts()
        mPD = Common.GetPageSettings(Common.gSettings.AcntPageSetupData)
        Dim G As Graphics = Me.CreateGraphics()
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
    ''' <summary>
    ''' Besides storing and persisting the flag, turning hiding on first deselects any selected old
    ''' rows. This matters because UpdateDisplay starts with UpdateDGVSelectionList, which switches
    ''' hiding off again if an old row is still selected. The Old Hidden label changes only on
    ''' Account forms.
    ''' </summary>
    Public Property HideOld() As Boolean Implements IChildForm.HideOld
        Get
            Return mbHideOld
        End Get
        Set(ByVal value As Boolean)
            mbHideOld = value
            Common.gSettings.HideOldTransactions = mbHideOld
            If mbHideOld Then
                Dim AT As clsATClass.clsAccountTransaction
                ' The list is held while old rows are deselected, so no deselection rebuilds it
                ' and finds another old row still selected.
                mbUpdatingSelectionList = True
                For intRow = mSelections.Count To 1 Step -1
                    AT = ATs(mSelections(intRow).RowID)
                    If AT.Old Then
                        DGV.Rows(mSelections(intRow).Row).Selected = False
                    End If
                Next
                mbUpdatingSelectionList = False
                If mszFormType = "Account" Then
                    lblOldHidden.Visible = True
                End If
            Else
                If mszFormType = "Account" Then
                    lblOldHidden.Visible = False
                End If
            End If
            UpdateDisplay()
        End Set
    End Property
    Public Sub InsertChildItem() Implements IChildForm.InsertChildItem
        'do nothing
    End Sub
    ''' <summary>
    ''' Reports the collection's dirty state. Any exception, such as ATs not yet being created
    ''' before Load, counts as clean. Setting the property has no effect.
    ''' </summary>
    Public Overloads Property IsDirty() As Boolean Implements IChildForm.IsDirty
        Get
            'returns true if the object or any of its children are dirty
            Try
                Return ATs.IsDirty
            Catch
                Return False
            End Try
        End Get

        Set(ByVal Value As Boolean)

        End Set
    End Property
    Public Function ItemCount() As Integer Implements IChildForm.ItemCount
        Return ATs.Count
    End Function
    Public ReadOnly Property ItemDisabled() As Boolean Implements IChildForm.ItemDisabled
        Get
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Moves the transaction under the first selected cell down one place in the collection. It
    ''' then selects the same column in the new row and redisplays, so the moved item stays
    ''' selected. The last row has no place below it and stays where it is.
    ''' </summary>
    Public Sub MoveDown() Implements IChildForm.MoveDown
        Dim intCol As Integer
        Dim intRow As Integer
        If DGV.SelectedCells.Count > 0 Then
            intRow = DGV.SelectedCells(0).RowIndex
            intCol = DGV.SelectedCells(0).ColumnIndex
        Else
            Common.DisplayMessage(Nothing, "No cell selected", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Not ATs.MoveItem(intRow, intRow + 1) Then Exit Sub
        DGV.ClearSelection()
        DGV.Item(intCol, intRow + 1).Selected = True
        UpdateDisplay()
    End Sub
    ''' <summary>
    ''' Same as MoveDown, but one place up.
    ''' </summary>
    Public Sub MoveUp() Implements IChildForm.MoveUp
        Dim intCol As Integer
        Dim intRow As Integer
        If DGV.SelectedCells.Count > 0 Then
            intRow = DGV.SelectedCells(0).RowIndex
            intCol = DGV.SelectedCells(0).ColumnIndex
        Else
            Common.DisplayMessage(Nothing, "No cell selected", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Not ATs.MoveItem(intRow, intRow - 1) Then Exit Sub
        DGV.ClearSelection()
        DGV.Item(intCol, intRow - 1).Selected = True
        UpdateDisplay()
    End Sub
    Public Property ParentMDI() As System.Windows.Forms.Form Implements IChildForm.ParentMDI
        Get
            Return Me.MdiParent
        End Get
        Set(ByVal Value As System.Windows.Forms.Form)
            Me.MdiParent = Value
        End Set
    End Property
    ''' <summary>
    ''' Pastes rows in the custom format, or plain text into a field. For rows, the clipboard text
    ''' is split on carriage returns, a leading line feed is dropped from each piece and blank
    ''' pieces are skipped. With nothing selected, each line goes into a new item from Add(-1).
    ''' Otherwise Add is given the selected row's index, advancing by one per line: with row 3
    ''' selected, two lines are added at positions 3 and 4. More than one selected row is refused.
    ''' </summary>
    Public Sub PasteChildItem() Implements IChildForm.PasteChildItem
        Dim szStuff As String = ""
        Dim intCount As Integer = 0
        Dim intInsertRow As Integer = 0
        Dim blnAppend As Boolean = False
        If mSelections.Count > 0 Then
            intInsertRow = mSelections(1).Row
        Else
            blnAppend = True
        End If
        If My.Computer.Clipboard.ContainsData(Common.ACCOUNTDATA10) Then
            Dim aStrings() As String
            Dim AT As clsATClass.clsAccountTransaction
            If mSelections.Count > 1 Then
                Common.DisplayMessage(Nothing, "No more than one row can be selected", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            szStuff = My.Computer.Clipboard.GetData(Common.ACCOUNTDATA10) & vbNewLine
            aStrings = Split(szStuff, vbCr)
            For intCount = 0 To UBound(aStrings)
                If Mid(aStrings(intCount), 1, 1) = vbLf Then
                    aStrings(intCount) = Mid(aStrings(intCount), 2)
                End If
            Next intCount
            For intCount = 0 To UBound(aStrings)
                If Trim(aStrings(intCount)) <> "" Then
                    If blnAppend Then
                        AT = ATs.Add(-1)
                    Else
                        AT = ATs.Add(intInsertRow)
                        intInsertRow += 1
                    End If
                    AT.ReadCSVLine10(aStrings(intCount))
                End If
            Next

            UpdateDisplay()

        ElseIf My.Computer.Clipboard.ContainsText() Then
            ' Plain text replaces the selection in the focused edit field or starting-balance box,
            ' which then validates it. Exactly one transaction must be selected.
            If mSelections.Count <> 1 Then
                Common.DisplayMessage(Nothing, "Only 1 transaction can be selected when pasting plain text", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            szStuff = Trim(My.Computer.Clipboard.GetText)
            Select Case ActiveControl.Name
                Case "txtAmount", "txtCheckedOff", "txtComments", "txtDate", "txtDescription", "txtStartingBalance", "txtTType"
                    Dim tb As TextBox = ActiveControl
                    tb.SelectedText = szStuff
                Case Else
                    Common.DisplayMessage(Nothing, "No transaction field selected", MsgBoxStyle.Information)
                    Exit Sub
            End Select
        Else
            Common.DisplayMessage(Nothing, "No usable data or plain text on clipboard", MsgBoxStyle.Exclamation)
        End If

    End Sub
    ''' <summary>
    ''' Prints using the account page setup, with the form name as the document name. mPD is
    ''' disposed whether or not printing succeeded.
    ''' </summary>
    Public Sub Print() Implements IChildForm.Print
        Try
            GetFonts()
            mPD = Common.GetPageSettings(Common.gSettings.AcntPageSetupData)
            mPD.DocumentName = Me.FormName
            mPD.Print()
        Catch
            Common.DisplayMessage(Err, "Problem printing account data", MsgBoxStyle.Exclamation)
        Finally
            mPD.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Shows the same document in a preview dialog. Both the document and the dialog are disposed
    ''' afterwards.
    ''' </summary>
    Public Sub PrintPreview() Implements IChildForm.PrintPreview
        Dim dlg As New PrintPreviewDialog

        Try
            GetFonts()
            mPD = Common.GetPageSettings(Common.gSettings.AcntPageSetupData)
            dlg.Document = mPD

            dlg.ShowDialog()

        Catch
            Common.DisplayMessage(Err, "Problem previewing account data", MsgBoxStyle.Exclamation)
        Finally
            mPD.Dispose()
            dlg.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Replaces the collection with one read from mszFileName and returns the read's result, or False
    ''' after showing its error. A form owned by a budget reads nothing.
    ''' </summary>
    Public Function ReadItems() As Boolean Implements IChildForm.ReadItems
        'reads the transactions for an item
        If mbOwnedByBudget Then
            Return False
        Else
            ATs = New clsATClass.clsAccountTransactions
            Try
                Return ATs.ReadATs(mszFileName)
            Catch
                Common.DisplayMessage(Err, "Cannot read " & mszFileName, MsgBoxStyle.Critical)
                Return False
            End Try
        End If
    End Function
    Public Sub SaveAcctTransactions(ByVal mszFileName As String) Implements IChildForm.SaveAcctTransactions

    End Sub
    Public Sub SaveItems() Implements IChildForm.SaveItems
        ATs.Save(mszFileName)
    End Sub
    ''' <summary>
    ''' Selects every grid row by index, hidden ones included. The SelectionChanged events update
    ''' mSelections.
    ''' </summary>
    Public Sub SelectAll() Implements IChildForm.SelectAll
        For intRow = 0 To ATs.Count - 1
            DGV.Rows(intRow).Selected = True
        Next intRow
    End Sub
    ''' <summary>
    ''' Combines the row selection with whether a textbox has focus. The list is rebuilt first so it
    ''' matches the grid even when grid events have not run. One row plus a focused box gives
    ''' ONE_ROW_AND_TEXT_BOX, which DeleteAbove rejects and DeleteText accepts.
    ''' </summary>
    Public Function SelectedItemStatus() As Common.SELECTED_ITEM_STATUS Implements IChildForm.SelectedItemStatus
        Dim Temp As Control
        UpdateDGVSelectionList()
        'NOTE: DGV selection events don't fire while a textbox has focus
        If Not ActiveControl Is Nothing Then
            Temp = Me.ActiveControl
            If TypeOf Temp Is TextBox Then
                Select Case mSelections.Status
                    Case Common.SELECTED_ITEM_STATUS.NONE
                        Return Common.SELECTED_ITEM_STATUS.TEXT_BOX
                    Case Common.SELECTED_ITEM_STATUS.ONE_ROW
                        Return Common.SELECTED_ITEM_STATUS.ONE_ROW_AND_TEXT_BOX
                    Case Common.SELECTED_ITEM_STATUS.TWO_OR_MORE_ROWS
                        Return Common.SELECTED_ITEM_STATUS.TWO_OR_MORE_ROWS_AND_TEXT_BOX
                End Select
            Else
                Return mSelections.Status
            End If
        Else
            Return mSelections.Status
        End If

    End Function
    ''' <summary>
    ''' The getter returns the first listed row, or the parked one, or −1 when nothing is selected.
    ''' The setter ignores out-of-range rows and scrolls only when the row lies outside the displayed
    ''' block. It then selects the row, moves the resulting list into mSavedSelections and leaves
    ''' mSelections empty.
    ''' </summary>
    Public Property SelectedRow() As Integer Implements IChildForm.SelectedRow
        Get
            If mSelections.Count > 0 Then
                Return mSelections(1).Row
            ElseIf mSavedSelections IsNot Nothing AndAlso mSavedSelections.Count > 0 Then
                ' The setter parks its selection until the grid has the focus again.
                Return mSavedSelections(1).Row
            Else
                Return -1
            End If
        End Get
        Set(ByVal value As Integer)
            If value >= 0 And value < DGV.Rows.Count Then
                Dim intTopRow As Integer
                Dim intCount As Integer

                intTopRow = DGV.FirstDisplayedScrollingRowIndex()
                intCount = DGV.DisplayedRowCount(False)
                DGV.ClearSelection()
                If value < intTopRow Or value > intTopRow + intCount Then
                    ' The scroll bar runs over the visible rows, not the grid's rows.
                    VSB.Value = mVisibleRows.FindRow(value)
                    DGV.FirstDisplayedScrollingRowIndex = value
                End If
                DGV.Rows(value).Selected = True
                DGV.Refresh()
                UpdateDGVSelectionList()
                mSavedSelections = mSelections
                mSelections = New clsSelectionClass.clsSelections
            End If
        End Set
    End Property
    Public Sub SortSelection() Implements IChildForm.SortSelection
        'do nothing
    End Sub
    ''' <summary>
    ''' When SlaveGroup is set, the editing items are hidden. Check Off is enabled only when both
    ''' the copy group and CheckOffEnabled allow it.
    ''' </summary>
    Public Sub UpdateContextMenus(ByVal CopyGroup As Boolean, ByVal EditGroup As Boolean, ByVal MoveGroup As Boolean, ByVal PasteGroup As Boolean, ByVal SelectAllGroup As Boolean, ByVal SlaveGroup As Boolean) Implements IChildForm.UpdateContextMenus
        Me.mnuAdd.Visible = Not SlaveGroup
        Me.mnuCheckOff.Visible = Not SlaveGroup
        Me.mnuCut.Visible = Not SlaveGroup
        Me.mnuDelete.Visible = Not SlaveGroup
        Me.mnuPaste.Visible = Not SlaveGroup

        Me.mnuCheckOff.Enabled = CopyGroup And mbCheckOffEnabled
        Me.mnuCopy.Enabled = CopyGroup
        Me.mnuCut.Enabled = CopyGroup
        Me.mnuDelete.Enabled = CopyGroup
        Me.mnuPaste.Enabled = PasteGroup
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from ATs while keeping the user's place. It records the selection, the top
    ''' row's ID, the first column and the column widths, then recalculates balances. It refills
    ''' every row, hiding old ones when asked, then reselects, scrolls back, restores widths and
    ''' updates the header values and scroll ranges. Nothing happens before Load completes.
    ''' </summary>
    Public Sub UpdateDisplay() Implements IChildForm.UpdateDisplay
        Dim strNewRow() As Object
        Dim aColumnWidths() As String = {}
        Dim blnGrayShade As Boolean = False
        Dim column As DataGridViewColumn
        Dim intColumn As Integer
        Dim intFirstColumn As Integer
        Dim intFirstRow As Integer
        Dim Index As Integer
        Dim intRow As Integer
        Dim intRowSelections As Integer
        Dim intStartingSelectionRow As Integer
        Dim strColumnWidths As String = ""
        Dim strDesiredRowID As String
        If mbInDesignMode Then Exit Sub
        If Not mbFormLoadComplete Then Exit Sub
        ' Captured before Rows.Clear, which discards the grid's own selection.
        UpdateDGVSelectionList()
        mbUpdatingDisplay = True
        If ATs.Count = 0 Then
            ' The header values and scroll ranges below are refreshed for an empty list too.
            DGV.Rows.Clear()
            mVisibleRows.RemoveAll()
            mbUpdatingDisplay = False
        Else
            intFirstColumn = DGV.FirstDisplayedScrollingColumnIndex()
            If intFirstColumn < 0 Then
                intFirstColumn = 0
            End If
            ' The top row is remembered by ID rather than by index, because rows may have moved by
            ' the time the grid is refilled. The grid may still show rows already deleted.
            intFirstRow = DGV.FirstDisplayedScrollingRowIndex()

            If intFirstRow >= 0 And intFirstRow < ATs.Count Then
                strDesiredRowID = ATs.ATList(intFirstRow)
            Else
                strDesiredRowID = ATs.ATList(0)
            End If
            ' intRowSelections is how many visible rows the first selection sat below the top,
            ' kept so the same offset can be restored. With the top at visible index 5 and the
            ' selection at 9, it is 4.
            If mSelections.Count > 0 Then
                intStartingSelectionRow = mSelections(1).Row
                If mVisibleRows.Count > 0 Then
                    intRowSelections = mVisibleRows.FindRow(intStartingSelectionRow) - mVisibleRows.FindRow(DGV.FirstDisplayedScrollingRowIndex)
                    If intRowSelections < 0 Then
                        intRowSelections = 0
                    End If
                Else
                    intRowSelections = 0
                End If

            Else
                intRowSelections = 0
            End If
            ' Widths are saved here and reapplied after the refill, so rebuilding never changes
            ' user-sized columns.
            For intColumn = 0 To DGV.ColumnCount - 1
                strColumnWidths &= DGV.Columns(intColumn).Width.ToString & "|"
            Next
            ' Balances must be current before they are copied into the rows.
            ATs.CalculateBalance()

            DGV.SuspendLayout()
            DGV.Rows.Clear()
            mVisibleRows.RemoveAll()
            ' Each transaction's Row is set to its position in ATList, which is how other methods
            ' find a transaction's grid row. Visible rows go into mVisibleRows. Type "D" rows are
            ' pale green, and the other visible rows alternate white and lemon, counting only
            ' themselves: types P, D, P, P show white, green, lemon, white.
            For intIndex = 0 To UBound(ATs.ATList)
                Dim atTemp As clsATClass.clsAccountTransaction = ATs(ATs.ATList(intIndex))
                Dim bShowRow As Boolean
                atTemp.Row = intIndex
                ReDim strNewRow(6)
                strNewRow(0) = atTemp.TransactionDate
                strNewRow(1) = atTemp.TType
                strNewRow(2) = atTemp.Description
                strNewRow(3) = atTemp.Amount
                strNewRow(4) = atTemp.CheckedOff
                strNewRow(5) = atTemp.Balance
                strNewRow(6) = atTemp.Comments
                DGV.Rows.Insert(intIndex, strNewRow)
                If mbHideOld Then
                    bShowRow = Not atTemp.Old
                Else
                    bShowRow = True
                End If
                DGV.Rows(intIndex).Visible = bShowRow
                If bShowRow Then
                    With mVisibleRows.Add(-1)
                        .Row = intIndex
                        .RowID = atTemp.ID
                        If atTemp.TType = "D" Then
                            DGV.Rows(intIndex).DefaultCellStyle.BackColor = Color.PaleGreen
                        Else
                            If blnGrayShade Then
                                DGV.Rows(intIndex).DefaultCellStyle.BackColor = Color.LemonChiffon
                            Else
                                DGV.Rows(intIndex).DefaultCellStyle.BackColor = Color.White
                            End If
                            blnGrayShade = Not blnGrayShade
                        End If
                    End With
                End If
                atTemp = Nothing
            Next intIndex
            DGV.ResumeLayout()
            DGV.AutoResizeRows(DataGridViewAutoSizeRowsMode.AllCells)
            DGV.Invalidate()
            ' Cleared before reselection, so selection changes from now on are tracked again.
            mbUpdatingDisplay = False
            RestoreDGVSelections()

            ' Scrolling failures are ignored so the rest of the refresh still runs.
            Try
                ' With a selection, the top row is the first selected row moved up by the saved
                ' offset, when that offset is less than the displayed row count, and never above
                ' visible index 1. A selection at visible index 12 with offset 4 puts index 8 on
                ' top. Without a selection, the saved top row is used. If that row is now hidden,
                ' the visible row before the first visible row below it is used, or the first
                ' visible row.
                If mVisibleRows.Count > 0 Then
                    If mSelections.Count > 0 Then
                        'the first selection's row property tells us which data row to find
                        Dim intSavedRow As Integer = mSelections(1).Row
                        'find the visible row
                        Index = mVisibleRows.FindRow(intSavedRow)
                        If intRowSelections < DGV.DisplayedRowCount(True) Then
                            Index -= intRowSelections
                        End If
                        If Index < 1 Then Index = 1
                        intRow = mVisibleRows(Index).Row
                    Else
                        intRow = ATs(strDesiredRowID).Row
                        If DGV.Rows(intRow).Visible Then
                            Index = mVisibleRows.FindRow(intRow)
                        Else
                            Index = 1
                            For intCount = 2 To mVisibleRows.Count
                                If mVisibleRows(intCount).Row > intRow Then
                                    Index = intCount - 1
                                    Exit For
                                End If
                            Next
                            intRow = mVisibleRows(Index).Row
                        End If
                    End If
                    DGV.FirstDisplayedScrollingRowIndex = intRow
                End If
            Catch
            End Try
            Try
                DGV.FirstDisplayedScrollingColumnIndex = intFirstColumn
            Catch

            End Try

            aColumnWidths = strColumnWidths.Split(CChar("|"))

            For intColumn = 0 To DGV.Columns.Count - 1
                column = DGV.Columns(intColumn)
                Dim intColumnWidth As Integer = CInt(Val(aColumnWidths(intColumn)))
                If intColumnWidth > 0 Then
                    column.Width = intColumnWidth
                End If
            Next

        End If
        ' An empty checkoff date or starting balance is shown pink.
        cmdCheckoffDate.Text = ATs.CheckedOffDate
        If cmdCheckoffDate.Text = "" Then
            cmdCheckoffDate.BackColor = InvalidTextBox
        Else
            cmdCheckoffDate.BackColor = EnabledTextbox
        End If

        txtStartingBalance.Text = ATs.StartingBalance
        If txtStartingBalance.Text = "" Then
            txtStartingBalance.BackColor = InvalidTextBox
        Else
            txtStartingBalance.BackColor = EnabledTextbox
        End If

        txtEndingBalance.Text = ATs.EndingBalance
        txtCheckoffBalance.Text = ATs.CheckedOffBalance
        txtLowestBalance.Text = ATs.LowestBalance
        ' HSB ranges over column indexes. VSB ranges over visible-row indexes 1..Count, or
        ' 0..0 when none are visible, with a large change of one screenful.
        HSB.Maximum = DGV.Columns.Count - 1
        HSB.LargeChange = CInt(HSB.Maximum / 2)
        If mVisibleRows.Count > 0 Then
            VSB.Minimum = 1
            VSB.Maximum = mVisibleRows.Count
            VSB.Value = Index
        Else
            VSB.Minimum = 0
            VSB.Maximum = 0
            VSB.Value = 0
        End If
        VSB.LargeChange = DGV.DisplayedRowCount(False)
        HSB.Value = intFirstColumn
    End Sub

#End Region

#Region "Printing Subs"
    ''' <summary>
    ''' Works out margins, paper size and column widths in inches. Page settings are in hundredths
    ''' of an inch, hence the divisions by 100. Each margin is reduced by the unprintable strip on
    ''' that side, so a 1-inch left margin with the printable area starting 0.25 inch in gives 0.75.
    ''' In landscape, the printable area's height serves as the width and the margins come from the
    ''' rotated sides.
    ''' </summary>
    Private Function GetSizes(ByVal G As Graphics) As Boolean
        If ATs.Count = 0 Then
            Return False
        End If
        Dim atTemp As clsATClass.clsAccountTransaction
        Dim szLimit As SizeF
        Dim rectArea As RectangleF = mPD.DefaultPageSettings.PrintableArea
        If mPD.DefaultPageSettings.Landscape Then
            msngMarginLeft = (mPD.DefaultPageSettings.Margins.Bottom - (mPD.DefaultPageSettings.PaperSize.Height - rectArea.Y - rectArea.Height)) / 100
            msngMarginTop = (mPD.DefaultPageSettings.Margins.Left - rectArea.X) / 100
            msngMarginBottom = (mPD.DefaultPageSettings.Margins.Right - (mPD.DefaultPageSettings.PaperSize.Width - rectArea.X - rectArea.Width)) / 100
            msngMarginRight = (mPD.DefaultPageSettings.Margins.Top - rectArea.Y) / 100
            msngPaperWidth = rectArea.Height / 100
            msngPaperHeight = rectArea.Width / 100
        Else
            msngMarginBottom = (mPD.DefaultPageSettings.Margins.Bottom - (mPD.DefaultPageSettings.PaperSize.Height - rectArea.Y - rectArea.Height)) / 100
            msngMarginLeft = (mPD.DefaultPageSettings.Margins.Left - rectArea.X) / 100
            msngMarginRight = (mPD.DefaultPageSettings.Margins.Right - (mPD.DefaultPageSettings.PaperSize.Width - rectArea.X - rectArea.Width)) / 100
            msngMarginTop = (mPD.DefaultPageSettings.Margins.Top - rectArea.Y) / 100
            msngPaperHeight = rectArea.Height / 100
            msngPaperWidth = rectArea.Width / 100
        End If
        msngTextWidth = msngPaperWidth - msngMarginLeft - msngMarginRight
        szLimit = New SizeF(650, 900)
        msngAmountWidth = 0
        msngBalanceWidth = 0
        msngCheckOffWidth = 0
        msngDateWidth = 0
        msngDescWidth = 0
        msngTTWidth = 0
        Dim sngDescWidth As Single
        Dim sngTotalWidth As Single
        Dim szMeasure As SizeF
        ' Each column's width is the widest measured text in that column over all transactions.
        For intCount As Integer = 1 To ATs.Count
            atTemp = ATs(intCount)
            szMeasure = G.MeasureString(atTemp.TransactionDate, mFont, szLimit, mSF)
            If szMeasure.Width > msngDateWidth Then
                msngDateWidth = szMeasure.Width
            End If
            szMeasure = G.MeasureString(atTemp.TType, mFont, szLimit, mSF)
            If szMeasure.Width > msngTTWidth Then
                msngTTWidth = szMeasure.Width
            End If
            szMeasure = G.MeasureString(atTemp.Description, mFont, szLimit, mSF)
            If szMeasure.Width > msngDescWidth Then
                msngDescWidth = szMeasure.Width
            End If
            szMeasure = G.MeasureString(atTemp.CheckedOff, mFont, szLimit, mSF)
            If szMeasure.Width > msngCheckOffWidth Then
                msngCheckOffWidth = szMeasure.Width
            End If
            szMeasure = G.MeasureString(atTemp.Amount, mFont, szLimit, mSF)
            If szMeasure.Width > msngAmountWidth Then
                msngAmountWidth = szMeasure.Width
            End If
            szMeasure = G.MeasureString(atTemp.Balance, mFont, szLimit, mSF)
            If szMeasure.Width > msngBalanceWidth Then
                msngBalanceWidth = szMeasure.Width
            End If
        Next
        ' Room for a minus sign is added to the amount column.
        msngAmountWidth += G.MeasureString("-", mFont, szLimit, mSF).Width
        ' The fixed columns plus 2 inches of description and half an inch of slack must fit, or
        ' the report is refused.
        sngTotalWidth = msngDateWidth + msngTTWidth + 2 + msngCheckOffWidth + msngAmountWidth + msngBalanceWidth + 0.5!
        If sngTotalWidth > msngTextWidth Then
            Common.DisplayMessage(Nothing, "Paper is too narrow to print report", MsgBoxStyle.Exclamation)
            Return False
        End If
        sngDescWidth = msngDescWidth
        ' If the full-width description does not fit, 2 inches is assumed for now. The gap is a
        ' fifth of what is left, at most a quarter inch, and the description then gets the
        ' remainder, never more than its widest text. Example: text width 7.5, fixed columns 4,
        ' description 5. Since 4+5+0.5 is too wide, the gap is (7.5−4−2)/5 = 0.3, capped at 0.25,
        ' and the description gets 7.5−4−1.25 = 2.25.
        sngTotalWidth = msngDateWidth + msngTTWidth + sngDescWidth + msngCheckOffWidth + msngAmountWidth + msngBalanceWidth + 0.5!
        If sngTotalWidth > msngTextWidth Then
            sngDescWidth = 2
        End If
        msngGapWidth = (msngTextWidth - msngAmountWidth - msngBalanceWidth - msngCheckOffWidth - msngDateWidth - sngDescWidth - msngTTWidth) / 5
        If msngGapWidth > 0.25! Then
            msngGapWidth = 0.25!
        End If
        sngDescWidth = msngTextWidth - msngAmountWidth - msngBalanceWidth - msngCheckOffWidth - msngDateWidth - msngTTWidth - msngGapWidth * 5.0
        If sngDescWidth < msngDescWidth Then
            msngDescWidth = sngDescWidth
        End If
        ' Line height in inches is the point size over 72, times the family's line spacing over
        ' its em height, plus 1%. A 10-point font with a spacing ratio of 1.15 gives about 0.161
        ' inch. Half a line is added after each item.
        msngLineHeight = mFont.SizeInPoints / PPI * mFont.FontFamily.GetLineSpacing(FontStyle.Regular) / mFont.FontFamily.GetEmHeight(FontStyle.Regular) * 1.01
        msngSpaceAfter = msngLineHeight / 2
        Return True
    End Function
    ''' <summary>
    ''' Marks the pagination as stale when a print job starts.
    ''' </summary>
    Private Sub mPD_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles mPD.BeginPrint
        mbIsPaginated = False
    End Sub
    Private Sub mPD_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles mPD.Disposed
    End Sub
    Private Sub mPD_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles mPD.EndPrint
    End Sub
    ''' <summary>
    ''' Splits the rows into pages. Drawing units are set to inches, and text is measured
    ''' bottom-aligned, line-limited, ellipsis-trimmed and wrapped to the description width. Rows
    ''' come from the selection when the printer's range is Selection, otherwise from mVisibleRows.
    ''' Each page starts 2.5 line heights below the top margin. An item whose description and
    ''' comment heights would cross the bottom margin starts the next page instead. Returns False
    ''' when there is no first row to print.
    ''' </summary>
    Private Function Paginate(ByRef G As Graphics) As Boolean
        Dim atTemp As clsATClass.clsAccountTransaction = Nothing
        Dim blnPageFull As Boolean
        Dim dsngMeasureDesc As SizeF
        Dim dsngMeasureComm As SizeF
        Dim sngLineHeight As Single
        Dim sngMeasure As Single
        Dim sngPageBottom As Single
        Dim intVisibleRowCount As Integer
        Dim intPageNumber As Integer = 0
        Dim intRowCount As Integer = mVisibleRows.Count
        If mPD.DefaultPageSettings.PrinterSettings.PrintRange = PrintRange.Selection Then intRowCount = mSelections.Count
        G.PageUnit = GraphicsUnit.Inch
        G.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        G.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
        mSF.Alignment = StringAlignment.Near
        mSF.FormatFlags = StringFormatFlags.LineLimit Or StringFormatFlags.NoClip
        mSF.LineAlignment = StringAlignment.Far
        mSF.Trimming = StringTrimming.EllipsisCharacter
        If Not GetSizes(G) Then
            Return False
        End If
        ' Not a line height but the full printable page height, used as the height limit when
        ' measuring wrapped text.
        sngLineHeight = (msngPaperHeight - msngMarginTop - msngMarginBottom)
        Dim dsngDescSize As New SizeF(msngDescWidth, sngLineHeight)
        mPages = New clsPrintInfo.clsPrintItems
        intVisibleRowCount = 0
        Do
            intPageNumber += 1
            sngPageBottom = 2.5! * msngLineHeight + msngMarginTop
            blnPageFull = False
            Dim pgItem As clsPrintInfo.clsPrintItem = mPages.Add(-1)
            With pgItem
                .PageNumber = intPageNumber
                Do
                    intVisibleRowCount += 1
                    If mPD.DefaultPageSettings.PrinterSettings.PrintRange = PrintRange.Selection Then
                        Try
                            atTemp = ATs(mSelections(intVisibleRowCount).RowID)
                        Catch
                            If intVisibleRowCount = 1 Then
                                Return False
                            End If
                        End Try
                    Else
                        Try
                            atTemp = ATs(mVisibleRows(intVisibleRowCount).RowID)
                        Catch
                            If intVisibleRowCount = 1 Then
                                Return False
                            End If
                        End Try

                    End If

                    With .PageItems.Add(-1)
                        .Y = sngPageBottom
                        .ItemID = atTemp.ID
                        dsngMeasureDesc = G.MeasureString(atTemp.Description, mFont, dsngDescSize, mSF)
                        .DescriptionHeight = dsngMeasureDesc.Height
                        If atTemp.Comments <> "" Then
                            dsngMeasureComm = G.MeasureString(atTemp.Comments, mFont, dsngDescSize, mSF)
                        Else
                            dsngMeasureComm.Height = 0
                        End If
                        .CommHeight = dsngMeasureComm.Height
                        sngMeasure = (.DescriptionHeight + .CommHeight)
                        ' A row with no description and no comment still takes one line.
                        If sngMeasure < msngLineHeight Then sngMeasure = msngLineHeight
                        If sngMeasure + .Y > msngPaperHeight - msngMarginBottom Then
                            ' this item does not fit on this page
                            intVisibleRowCount -= 1
                            ' The item is taken off this page and the counter stepped back, so the
                            ' same row comes first on the next page.
                            pgItem.PageItems.Remove(.ID)

                            blnPageFull = True
                        Else
                            ' this item fits on this page
                            sngPageBottom += sngMeasure + msngSpaceAfter
                        End If
                    End With
                Loop Until blnPageFull Or intVisibleRowCount = intRowCount
            End With
        Loop Until intVisibleRowCount = intRowCount
        mbIsPaginated = True
        mintPageCount = intPageNumber
        Return True
    End Function
    ''' <summary>
    ''' Draws one page. The first call lays out every page with Paginate and starts at the first
    ''' page of the print range (From for SomePages); a failed layout ends the run. Each page gets
    ''' the column headings in two rows at the top margin, each transaction at the Y that Paginate
    ''' gave it with its comments below the description, and the page number below the bottom
    ''' margin. HasMorePages stays True until the last page of the range has been drawn.
    ''' </summary>
    Private Sub mPD_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles mPD.PrintPage
        Dim G As Graphics = e.Graphics
        Dim atTemp As clsATClass.clsAccountTransaction
        Dim pgItem As clsPrintInfo.clsPrintItem
        Dim sngX(5) As Single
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
        mSFRight = DirectCast(mSF.Clone, StringFormat)
        mSFRight.Alignment = StringAlignment.Far

        ' Columns in grid order: date, type, description, amount, checked off and balance.
        sngX(0) = msngMarginLeft
        sngX(1) = sngX(0) + msngDateWidth + msngGapWidth
        sngX(2) = sngX(1) + msngTTWidth + msngGapWidth
        sngX(3) = sngX(2) + msngDescWidth + msngGapWidth
        sngX(4) = sngX(3) + msngAmountWidth + msngGapWidth
        sngX(5) = sngX(4) + msngCheckOffWidth + msngGapWidth
        mHDateRect1 = New RectangleF(sngX(0), msngMarginTop, msngDateWidth, msngLineHeight)
        mHDateRect2 = New RectangleF(sngX(0), msngMarginTop + msngLineHeight, msngDateWidth, msngLineHeight)
        mHTypeRect1 = New RectangleF(sngX(1), msngMarginTop, msngTTWidth, msngLineHeight)
        mHTypeRect2 = New RectangleF(sngX(1), msngMarginTop + msngLineHeight, msngTTWidth, msngLineHeight)
        mHDescRect = New RectangleF(sngX(2), msngMarginTop + msngLineHeight, msngDescWidth, msngLineHeight)
        mHAmtRect = New RectangleF(sngX(3), msngMarginTop + msngLineHeight, msngAmountWidth, msngLineHeight)
        mHCKOffRect1 = New RectangleF(sngX(4), msngMarginTop, msngCheckOffWidth, msngLineHeight)
        mHCKOffRect2 = New RectangleF(sngX(4), msngMarginTop + msngLineHeight, msngCheckOffWidth, msngLineHeight)
        mHBalRect = New RectangleF(sngX(5), msngMarginTop + msngLineHeight, msngBalanceWidth, msngLineHeight)
        G.DrawString(Common.ATCOLHEAD_TRANSACTION, mFontB, Brushes.Black, mHDateRect1, mSF)
        G.DrawString(Common.ATCOLHEAD_DATE, mFontB, Brushes.Black, mHDateRect2, mSF)
        G.DrawString(Common.ATCOLHEAD_CHECKNO, mFontB, Brushes.Black, mHTypeRect1, mSFCenter)
        G.DrawString(Common.ATCOLHEAD_TYPE, mFontB, Brushes.Black, mHTypeRect2, mSFCenter)
        G.DrawString(Common.ATCOLHEAD_DESCRIPTION, mFontB, Brushes.Black, mHDescRect, mSF)
        G.DrawString(Common.ATCOLHEAD_AMOUNT, mFontB, Brushes.Black, mHAmtRect, mSFRight)
        G.DrawString(Common.ATCOLHEAD_CHECKED, mFontB, Brushes.Black, mHCKOffRect1, mSFCenter)
        G.DrawString(Common.ATCOLHEAD_OFF, mFontB, Brushes.Black, mHCKOffRect2, mSFCenter)
        G.DrawString(Common.ATCOLHEAD_BALANCE, mFontB, Brushes.Black, mHBalRect, mSFRight)

        For i As Integer = 1 To mPages(mintPageNumber).PageItems.Count
            pgItem = mPages(mintPageNumber).PageItems(i)
            atTemp = ATs(pgItem.ItemID)
            G.DrawString(atTemp.TransactionDate, mFont, Brushes.Black, New RectangleF(sngX(0), pgItem.Y, msngDateWidth, msngLineHeight), mSF)
            G.DrawString(atTemp.TType, mFont, Brushes.Black, New RectangleF(sngX(1), pgItem.Y, msngTTWidth, msngLineHeight), mSFCenter)
            G.DrawString(atTemp.Description, mFont, Brushes.Black, New RectangleF(sngX(2), pgItem.Y, msngDescWidth, pgItem.DescriptionHeight), mSF)
            G.DrawString(atTemp.Amount, mFont, Brushes.Black, New RectangleF(sngX(3), pgItem.Y, msngAmountWidth, msngLineHeight), mSFRight)
            G.DrawString(atTemp.CheckedOff, mFont, Brushes.Black, New RectangleF(sngX(4), pgItem.Y, msngCheckOffWidth, msngLineHeight), mSFCenter)
            G.DrawString(atTemp.Balance, mFont, Brushes.Black, New RectangleF(sngX(5), pgItem.Y, msngBalanceWidth, msngLineHeight), mSFRight)
            If pgItem.CommHeight > 0 Then
                G.DrawString(atTemp.Comments, mFont, Brushes.Black, New RectangleF(sngX(2), pgItem.Y + pgItem.DescriptionHeight, msngDescWidth, pgItem.CommHeight), mSF)
            End If
        Next

        G.DrawString("Page " & mintPageNumber, mFont, Brushes.Black, New RectangleF(msngMarginLeft, msngPaperHeight - msngMarginBottom, msngTextWidth, msngLineHeight), mSFCenter)
        mintPageNumber += 1
        e.HasMorePages = mintPageNumber <= intLastPage
    End Sub
    Private Sub mPD_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles mPD.QueryPageSettings

    End Sub

#End Region

    ''' <summary>
    ''' The type is set before the name because the FormName setter calls SetFormTitle, which picks
    ''' the title prefix from the type.
    ''' </summary>
    Public Sub New(ByVal szFormName As String, ByVal szFormType As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.FormType = szFormType
        Me.FormName = szFormName
        Call SetFormTitle(szFormName)
        mszFileName = ""

    End Sub

End Class
