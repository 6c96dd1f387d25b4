''' <summary>
''' Dialog that searches the rows of the active child form and replaces text in them. Search terms
''' and options live in the shared Common.gFindAndReplace and Common.gSettings objects, so they
''' persist between instances of the dialog. The form type reported by the child ("Budget",
''' "Account" or "SlaveAccount") decides which option groups are shown and which row type is
''' searched.
''' </summary>
Public Class dlgFindReplace
    ''' <summary>
    ''' Window sizes in pixels applied by SelectTab: the Find tab gets a short window, while the
    ''' Replace and Options tabs get the taller one. The Options tab's width depends on whether
    ''' budget or account fields are shown.
    ''' </summary>
    Private Const FINDHEIGHT As Integer = 150
    Private Const FANDRWIDTH As Integer = 435
    ''' <summary>
    ''' Both field groups share the GB1LEFT column, since only one of them is visible at a time. The
    ''' item-type group sits at GB2LEFT, which the designer file also uses for its initial position.
    ''' </summary>
    Private Const GB1LEFT As Integer = 120
    Private Const GB2LEFT As Integer = 240
    Private Const ATOPTWIDTH As Integer = 265
    Private Const BIOPTWIDTH As Integer = 365
    Private Const REPLACEHEIGHT As Integer = 225
    ''' <summary>
    ''' Raised at the start of Find and Replace so a handler can assign MDIChild before the search
    ''' reads mMDIChild.
    ''' </summary>
    Public Event GetActiveMDIChild()
    Private BISearchMode As Common.BIMODE
    Private mszFormType As String
    ''' <summary>
    ''' Re-entrancy and initialisation guard. While it is True, the option handlers do not write to
    ''' gSettings, the Move handler does not save the position, and the two Find combo handlers do
    ''' not echo each other's text back and forth.
    ''' </summary>
    Private mbHandlingEvent As Boolean
    Private mMDIChild As IChildForm
    ''' <summary>
    ''' Write-only, because the dialog keeps its own typed reference as IChildForm. A form that does
    ''' not implement IChildForm leaves mMDIChild as Nothing and the controls untouched.
    ''' </summary>
    Public WriteOnly Property MDIChild() As Windows.Forms.Form
        Set(ByVal value As Windows.Forms.Form)
            mMDIChild = TryCast(value, IChildForm)
            If Not mMDIChild Is Nothing Then
                mszFormType = mMDIChild.FormType
                ' mszFormType is set before SelectTab runs, because the Options tab width depends
                ' on it.
                SelectTab()
                Select Case mszFormType
                    ' Budget items have no hidden-row search option, so only the case-sensitive
                    ' boxes are loaded from the budget settings.
                    Case "Budget"
                        gbATFields.Visible = False
                        gbBIFields.Visible = True
                        gbBIItemType.Visible = True
                        chkFindSearchHidden.Visible = False
                        chkReplaceSearchHidden.Visible = False
                        chkFindCaseSensitive.Checked = Common.gSettings.BIOptCaseSensitive
                        chkReplaceCaseSensitive.Checked = Common.gSettings.BIOptCaseSensitive
                    Case "Account", "SlaveAccount"
                        gbBIFields.Visible = False
                        gbBIItemType.Visible = False
                        gbATFields.Visible = True
                        chkFindSearchHidden.Visible = True
                        chkReplaceSearchHidden.Visible = True
                        chkFindSearchHidden.Checked = Common.gSettings.ATOptSearchHidden
                        chkReplaceSearchHidden.Checked = Common.gSettings.ATOptSearchHidden
                        chkFindCaseSensitive.Checked = Common.gSettings.ATOptCaseSensitive
                        chkReplaceCaseSensitive.Checked = Common.gSettings.ATOptCaseSensitive
                End Select
            End If
        End Set
    End Property
    ''' <summary>
    ''' Brings the dialog in line with Common.gFindAndReplace.Mode by picking and focusing the Find
    ''' or Replace tab and then resizing the window for it. It is called when the form is shown.
    ''' </summary>
    Public Sub UpdateMode()
        Select Case Common.gFindAndReplace.Mode
            Case Common.FRMode.FIND
                Me.TabControl1.SelectedIndex = 0
                Me.cboFindFind.Focus()
            Case Common.FRMode.REPLACE
                Me.TabControl1.SelectedIndex = 1
                Me.cboReplaceFind.Focus()
        End Select
        SelectTab()
        ' All four action buttons follow only whether a search term exists. The finer rule in the
        ' combo handlers, which compares the find and replace text, applies after the next edit.
        If Common.gFindAndReplace.FromText <> "" Then
            Me.btnFindFind.Enabled = True
            Me.btnReplaceFind.Enabled = True
            Me.btnReplaceReplace.Enabled = True
            Me.btnReplaceReplaceAll.Enabled = True
        Else
            Me.btnFindFind.Enabled = False
            Me.btnReplaceFind.Enabled = False
            Me.btnReplaceReplace.Enabled = False
            Me.btnReplaceReplaceAll.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' The account field handlers have no mbHandlingEvent guard. During construction they write
    ''' back the same value just read from gSettings.
    ''' </summary>
    Private Sub chkATOptAmount_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkATOptAmount.CheckedChanged
        gSettings.ATOptAmount = Me.chkATOptAmount.Checked
    End Sub
    Private Sub chkATOptComments_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkATOptComments.CheckedChanged
        gSettings.ATOptComments = Me.chkATOptComments.Checked
    End Sub
    Private Sub chkATOptDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkATOptDate.CheckedChanged
        gSettings.ATOptDate = Me.chkATOptDate.Checked
    End Sub
    Private Sub chkATOptDescription_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkATOptDescription.CheckedChanged
        Common.gSettings.ATOptDescription = chkATOptDescription.Checked
    End Sub
    Private Sub optBIOptAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBIOptAll.CheckedChanged
        ' Skipped while the constructor loads the saved mode, so loading does not write it
        ' straight back.
        If mbHandlingEvent Then Exit Sub
        If Me.optBIOptAll.Checked Then Common.gSettings.BISearchMode = Common.BIMODE.ALL
    End Sub
    Private Sub chkBIOptAmount2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBIOptAmount2.CheckedChanged
        If mbHandlingEvent Then Exit Sub
        Common.gSettings.BIOptAmount2 = Me.chkBIOptAmount2.Checked
    End Sub
    Private Sub chkBIOptAmount_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBIOptAmount.CheckedChanged
        If mbHandlingEvent Then Exit Sub
        Common.gSettings.BIOptAmount = Me.chkBIOptAmount.Checked
    End Sub
    ''' <summary>
    ''' Choosing Category disables the budget field checkboxes and the Select All and Clear All
    ''' buttons. When any other option is chosen, this handler fires again with Checked False and
    ''' re-enables them.
    ''' </summary>
    Private Sub optBIOptCategory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBIOptCategory.CheckedChanged
        If mbHandlingEvent Then Exit Sub
        If Me.optBIOptCategory.Checked Then
            Common.gSettings.BISearchMode = Common.BIMODE.CATEGORY
            Me.gbBIFields.Enabled = False
            Me.btnOptSelectAll.Enabled = False
            Me.btnOptClearAll.Enabled = False
        Else
            Me.gbBIFields.Enabled = True
            Me.btnOptSelectAll.Enabled = True
            Me.btnOptClearAll.Enabled = True
        End If
    End Sub
    Private Sub chkBIOptComment_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBIOptComments.CheckedChanged
        If mbHandlingEvent Then Exit Sub
        Common.gSettings.BIOptComments = Me.chkBIOptComments.Checked
    End Sub
    Private Sub chkBIOptDescription_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBIOptDescription.CheckedChanged
        If mbHandlingEvent Then Exit Sub
        Common.gSettings.BIOptDescription = Me.chkBIOptDescription.Checked
    End Sub
    Private Sub optBIOptDisabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBIOptDisabled.CheckedChanged
        If mbHandlingEvent Then Exit Sub
        If Me.optBIOptDisabled.Checked Then Common.gSettings.BISearchMode = Common.BIMODE.DISABLED
    End Sub
    Private Sub chkBIOptEndDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBIOptEndDate.CheckedChanged
        If mbHandlingEvent Then Exit Sub
        ' Checking End Date clears the Disabled and Category options. Their handlers write
        ' gSettings.BISearchMode only when they become checked, so clearing them leaves the stored
        ' mode as it was.
        If chkBIOptEndDate.Checked Then
            Me.optBIOptDisabled.Checked = False
            Me.optBIOptCategory.Checked = False
        End If
        Common.gSettings.BIOptEndDate = Me.chkBIOptEndDate.Checked
    End Sub
    Private Sub optBIOptNormal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBIOptNormal.CheckedChanged
        If mbHandlingEvent Then Exit Sub
        If Me.optBIOptNormal.Checked Then Common.gSettings.BISearchMode = Common.BIMODE.NORMAL
    End Sub
    Private Sub chkBIOptStartDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBIOptStartDate.CheckedChanged
        If mbHandlingEvent Then Exit Sub
        Common.gSettings.BIOptStartDate = Me.chkBIOptStartDate.Checked
    End Sub
    ''' <summary>
    ''' Shared by the Cancel buttons on all three tabs.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindCancel.Click, btnOptCancel.Click, btnReplaceCancel.Click
        Me.Close()
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' The Find and Replace case boxes mirror each other. Setting the other box fires its handler,
    ''' which sets this box to the value it already has. Because CheckedChanged only fires on a real
    ''' change, the echo stops after one round.
    ''' </summary>
    Private Sub chkFindCaseSensitive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFindCaseSensitive.CheckedChanged
        Select Case mszFormType
            Case "Budget"
                Common.gSettings.BIOptCaseSensitive = Me.chkFindCaseSensitive.Checked
                Me.chkReplaceCaseSensitive.Checked = Common.gSettings.BIOptCaseSensitive
            Case "Account", "SlaveAccount"
                Common.gSettings.ATOptCaseSensitive = Me.chkFindCaseSensitive.Checked
                Me.chkReplaceCaseSensitive.Checked = Common.gSettings.ATOptCaseSensitive
        End Select
    End Sub
    ''' <summary>
    ''' Copies the trimmed term into the shared FromText and mirrors it into the Replace tab's Find
    ''' combo. The guard makes the TextChanged handler that this raises on cboReplaceFind exit at
    ''' once.
    ''' </summary>
    Private Sub cboFindFind_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFindFind.TextChanged
        If mbHandlingEvent Then Exit Sub
        mbHandlingEvent = True
        Common.gFindAndReplace.FromText = Trim(Me.cboFindFind.Text)
        Me.cboReplaceFind.Text = Common.gFindAndReplace.FromText
        If Common.gFindAndReplace.FromText <> "" Then
            Me.btnFindFind.Enabled = True
        Else
            Me.btnFindFind.Enabled = False
        End If
        Dim szFrom As String
        Dim szReplace As String
        szFrom = Common.gFindAndReplace.FromText
        szReplace = Common.gFindAndReplace.ReplaceText
        ' The Replace tab's buttons are enabled only when the find and replace texts differ,
        ' compared in lower case unless case-sensitive. For example, "Rent" against "rent" with
        ' case-sensitivity off compares equal, so Replace, Replace All and Find are disabled.
        If Not Me.chkFindCaseSensitive.Checked Then
            szFrom = LCase(Common.gFindAndReplace.FromText)
            szReplace = LCase(Common.gFindAndReplace.ReplaceText)
        End If
        If szFrom <> szReplace Then
            Me.btnReplaceFind.Enabled = True
            Me.btnReplaceReplace.Enabled = True
            Me.btnReplaceReplaceAll.Enabled = True
        Else
            Me.btnReplaceFind.Enabled = False
            Me.btnReplaceReplace.Enabled = False
            Me.btnReplaceReplaceAll.Enabled = False
        End If
        ' Pending messages are processed while the guard is still set, so events queued by the
        ' text changes above are ignored rather than handled again.
        System.Windows.Forms.Application.DoEvents()
        mbHandlingEvent = False
    End Sub
    Private Sub chkFindSearchHidden_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFindSearchHidden.CheckedChanged
        ' The Budget case does nothing because budget searches never use the hidden-row option.
        Select Case mszFormType
            Case "Budget"
            Case "Account", "SlaveAccount"
                Common.gSettings.ATOptSearchHidden = Me.chkFindSearchHidden.Checked
                Me.chkReplaceSearchHidden.Checked = Common.gSettings.ATOptSearchHidden
        End Select
    End Sub
    ''' <summary>
    ''' SaveValues runs first so the term is added to the combo history even if nothing is found.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindFind.Click, btnReplaceFind.Click
        SaveValues()
        Find()
    End Sub
    Private Sub cboFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboFindFind.KeyDown, cboReplaceFind.KeyDown
        ' Enter in either Find combo acts like the Find button.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Enter Then
            SaveValues()
            Find()
        End If
    End Sub
    Private Sub btnOptClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptClearAll.Click
        ' Only the checkboxes and radio buttons for the current form type are cleared. Each change
        ' goes through its CheckedChanged handler, which updates gSettings. For budgets, All and
        ' Normal are left as they are.
        Select Case mszFormType
            Case "Budget"
                chkBIOptAmount.Checked = False
                chkBIOptAmount2.Checked = False
                chkBIOptComments.Checked = False
                chkBIOptDescription.Checked = False
                chkBIOptEndDate.Checked = False
                chkBIOptStartDate.Checked = False
                optBIOptCategory.Checked = False
                optBIOptDisabled.Checked = False
            Case "Account", "SlaveAccount"
                chkATOptAmount.Checked = False
                chkATOptComments.Checked = False
                chkATOptDate.Checked = False
                chkATOptDescription.Checked = False
        End Select
    End Sub
    Private Sub btnOptSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptSelectAll.Click
        Select Case mszFormType
            Case "Budget"
                ' For budgets, Select All also clears the Disabled and Category options before
                ' checking every field.
                optBIOptDisabled.Checked = False
                optBIOptCategory.Checked = False
                chkBIOptAmount.Checked = True
                chkBIOptAmount2.Checked = True
                chkBIOptComments.Checked = True
                chkBIOptDescription.Checked = True
                chkBIOptEndDate.Checked = True
                chkBIOptStartDate.Checked = True
            Case "Account", "SlaveAccount"
                chkATOptAmount.Checked = True
                chkATOptComments.Checked = True
                chkATOptDate.Checked = True
                chkATOptDescription.Checked = True
        End Select
    End Sub
    ''' <summary>
    ''' Replaces one match (or only selects the next match; see Replace), then asks the child form
    ''' to redraw the changed rows.
    ''' </summary>
    Private Sub btnReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplaceReplace.Click
        SaveValues()
        Replace()
        If mMDIChild IsNot Nothing Then mMDIChild.UpdateDisplay()
    End Sub
    Private Sub btnReplaceAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplaceReplaceAll.Click
        SaveValues()
        ReplaceAll()
        If mMDIChild IsNot Nothing Then mMDIChild.UpdateDisplay()
    End Sub
    Private Sub chkReplaceCaseSensitive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReplaceCaseSensitive.CheckedChanged
        Select Case mszFormType
            Case "Budget"
                Common.gSettings.BIOptCaseSensitive = Me.chkReplaceCaseSensitive.Checked
                Me.chkFindCaseSensitive.Checked = Common.gSettings.BIOptCaseSensitive
            Case "Account", "SlaveAccount"
                Common.gSettings.ATOptCaseSensitive = Me.chkReplaceCaseSensitive.Checked
                Me.chkFindCaseSensitive.Checked = Common.gSettings.ATOptCaseSensitive
        End Select
    End Sub
    ''' <summary>
    ''' Mirror image of cboFindFind_Changed: it copies this combo's trimmed text to FromText and
    ''' into cboFindFind under the same guard.
    ''' </summary>
    Private Sub cboReplaceFind_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboReplaceFind.TextChanged
        If mbHandlingEvent Then Exit Sub
        mbHandlingEvent = True
        Common.gFindAndReplace.FromText = Trim(Me.cboReplaceFind.Text)
        Me.cboFindFind.Text = Common.gFindAndReplace.FromText
        If Common.gFindAndReplace.FromText <> "" Then
            Me.btnFindFind.Enabled = True
        Else
            Me.btnFindFind.Enabled = False
        End If
        Dim szFrom As String
        Dim szReplace As String
        szFrom = Common.gFindAndReplace.FromText
        szReplace = Common.gFindAndReplace.ReplaceText
        ' Reads the Find tab's case box, which is kept equal to the Replace tab's box by their
        ' handlers.
        If Not Me.chkFindCaseSensitive.Checked Then
            szFrom = LCase(Common.gFindAndReplace.FromText)
            szReplace = LCase(Common.gFindAndReplace.ReplaceText)
        End If
        If szFrom <> szReplace Then
            Me.btnReplaceFind.Enabled = True
            Me.btnReplaceReplace.Enabled = True
            Me.btnReplaceReplaceAll.Enabled = True
        Else
            Me.btnReplaceFind.Enabled = False
            Me.btnReplaceReplace.Enabled = False
            Me.btnReplaceReplaceAll.Enabled = False
        End If
        System.Windows.Forms.Application.DoEvents()
        mbHandlingEvent = False
    End Sub
    ''' <summary>
    ''' Editing the replacement text touches no other control, so no guard is set here. Only the
    ''' enabled state of the Replace tab's buttons is recomputed.
    ''' </summary>
    Private Sub cboReplaceReplaceWith_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboReplaceReplaceWith.TextChanged
        If mbHandlingEvent Then Exit Sub
        Common.gFindAndReplace.ReplaceText = Trim(Me.cboReplaceReplaceWith.Text)
        Dim szFrom As String
        Dim szReplace As String
        szFrom = Common.gFindAndReplace.FromText
        szReplace = Common.gFindAndReplace.ReplaceText
        If Not Me.chkFindCaseSensitive.Checked Then
            szFrom = LCase(Common.gFindAndReplace.FromText)
            szReplace = LCase(Common.gFindAndReplace.ReplaceText)
        End If
        If szFrom <> szReplace Then
            Me.btnReplaceFind.Enabled = True
            Me.btnReplaceReplace.Enabled = True
            Me.btnReplaceReplaceAll.Enabled = True
        Else
            Me.btnReplaceFind.Enabled = False
            Me.btnReplaceReplace.Enabled = False
            Me.btnReplaceReplaceAll.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Enter in the Replace With combo records history and runs a Find, not a Replace.
    ''' </summary>
    Private Sub cboReplaceReplaceWith_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboReplaceReplaceWith.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Enter Then
            SaveValues()
            Find()
        End If
    End Sub
    Private Sub chkReplaceSearchHidden_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReplaceSearchHidden.CheckedChanged
        Select Case mszFormType
            Case "Budget"
            Case "Account", "SlaveAccount"
                Common.gSettings.ATOptSearchHidden = Me.chkReplaceSearchHidden.Checked
                Me.chkFindSearchHidden.Checked = Common.gSettings.ATOptSearchHidden
        End Select
    End Sub
    ''' <summary>
    ''' Every tab switch resizes the window and sets the matching Cancel button as the form's
    ''' CancelButton, so Esc closes from any tab.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        SelectTab()
    End Sub
#Region "Context help"
    ''' <summary>
    ''' Looks up a help record keyed "FR_" plus the control's name, or plain "FR_" for the form
    ''' itself, in HelpCommon.HDRs. The help file always comes from the "FR_" record, so that record
    ''' must exist whenever any control-specific key is found. If no record matches, the event is
    ''' left unhandled.
    ''' </summary>
    Private Sub ButtonHelp(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs)
        Dim cbtnControl As System.Windows.Forms.Control = Nothing
        Dim hdrHelpDataRecord As HelpCommon.clsHelpDataRecord = Nothing
        Dim hnHelpNavigator As System.Windows.Forms.HelpNavigator
        Dim szHelpkey As String = ""
        Dim szHelpString As String = ""
        Dim szHelpFile As String = ""
        If TypeOf (sender) Is Windows.Forms.Control Then 'Control Based Help
            If sender Is Me Then
                szHelpkey = "FR_"
            Else
                cbtnControl = CType(sender, Windows.Forms.Control)
                szHelpkey = "FR_" & cbtnControl.Name ' Key for Help Dictionary.
            End If
            'lookup Dictionary of help 
            If HelpCommon.HDRs.Exists(szHelpkey) Then
                hdrHelpDataRecord = HelpCommon.HDRs.Item(szHelpkey)
                szHelpString = hdrHelpDataRecord.HelpKeyword
                hnHelpNavigator = hdrHelpDataRecord.HelpNavigator
                szHelpFile = HelpCommon.HDRs.Item("FR_").HelpNamespace
                'Call Help File to Display Help Frame.
                System.Windows.Forms.Help.ShowHelp(Me, szHelpFile, hnHelpNavigator, szHelpString)
                hlpevent.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Attaches the help handler only to the form's direct child controls. Controls nested inside
    ''' the tab pages and group boxes are not iterated here.
    ''' </summary>
    Private Sub dlgFindReplace_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ctlOnForm As System.Windows.Forms.Control = Nothing
        For Each ctlOnForm In Controls  'Add help event Handler for each Control on the Form.
            AddHandler ctlOnForm.HelpRequested, AddressOf ButtonHelp
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Saves the window position on every move so the next instance opens in the same place. The
    ''' guard skips the move caused by the constructor restoring that position.
    ''' </summary>
    Private Sub frmFindReplace_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Move
        If mbHandlingEvent Then Exit Sub
        Common.gSettings.FandRLeft = Me.Left
        Common.gSettings.FandRTop = Me.Top
    End Sub
    Private Sub frmFindReplace_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        UpdateMode()
    End Sub
    ''' <summary>
    ''' The guard is raised before restoring the saved position and loading the options, so the
    ''' handlers fired by those assignments do not write back to gSettings. The combo histories are
    ''' filled before the options are loaded.
    ''' </summary>
    Public Sub New()
        mbHandlingEvent = False
        InitializeComponent()
        mbHandlingEvent = True
        Me.gbATFields.Left = GB1LEFT
        Me.gbBIFields.Left = GB1LEFT
        Me.gbBIItemType.Left = GB2LEFT
        mbHandlingEvent = True
        Me.Left = Common.gSettings.FandRLeft
        Me.Top = Common.gSettings.FandRTop
        mbHandlingEvent = False
        UpdateFroms()
        UpdateReplaces()
        Me.chkATOptAmount.Checked = Common.gSettings.ATOptAmount
        Me.chkATOptComments.Checked = Common.gSettings.ATOptComments
        Me.chkATOptDate.Checked = Common.gSettings.ATOptDate
        Me.chkATOptDescription.Checked = Common.gSettings.ATOptDescription
        Me.chkBIOptAmount.Checked = Common.gSettings.BIOptAmount
        Me.chkBIOptAmount2.Checked = Common.gSettings.BIOptAmount2
        Me.chkBIOptComments.Checked = Common.gSettings.BIOptComments
        Me.chkBIOptDescription.Checked = Common.gSettings.BIOptDescription
        Me.chkBIOptEndDate.Checked = Common.gSettings.BIOptEndDate
        Me.chkBIOptStartDate.Checked = Common.gSettings.BIOptStartDate
        ' Only one radio button is set. If the stored mode matches no case, all four stay
        ' unchecked.
        Select Case Common.gSettings.BISearchMode
            Case Common.BIMODE.ALL
                Me.optBIOptAll.Checked = True
            Case Common.BIMODE.DISABLED
                Me.optBIOptDisabled.Checked = True
            Case Common.BIMODE.CATEGORY
                Me.optBIOptCategory.Checked = True
            Case Common.BIMODE.NORMAL
                Me.optBIOptNormal.Checked = True
        End Select
        mbHandlingEvent = False
    End Sub
    ''' <summary>
    ''' Appends the current find and replace terms to their history lists when they are non-blank
    ''' and not already present, then refills the matching combo boxes. The comparison is exact and
    ''' case-sensitive, so "Rent" and "rent" are stored as two entries.
    ''' </summary>
    Private Sub SaveValues()
        Dim bFound As Boolean = False
        Dim iLoop As Integer
        Dim newFrom As clsFindAndReplace.clsThing
        If Trim(Common.gFindAndReplace.FromText) <> "" Then
            ' The history collections are 1-based, so the loop runs from 1 to Count.
            For iLoop = 1 To Common.gFindAndReplace.Froms.Count
                If Common.gFindAndReplace.FromText = Common.gFindAndReplace.Froms(iLoop).This Then
                    bFound = True
                    Exit For
                End If
            Next
            If Not bFound Then
                newFrom = Common.gFindAndReplace.Froms.Add
                newFrom.This = Common.gFindAndReplace.FromText
                UpdateFroms()
            End If
        End If
        bFound = False
        Dim newReplace As clsFindAndReplace.clsThing
        If Trim(Common.gFindAndReplace.ReplaceText) <> "" Then
            For iLoop = 1 To Common.gFindAndReplace.Replaces.Count
                If Common.gFindAndReplace.ReplaceText = Common.gFindAndReplace.Replaces(iLoop).This Then
                    bFound = True
                    Exit For
                End If
            Next
            If Not bFound Then
                newReplace = Common.gFindAndReplace.Replaces.Add
                newReplace.This = Common.gFindAndReplace.ReplaceText
                UpdateReplaces()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Tab indexes 0, 1 and 2 are Find, Replace and Search Options. On the Options tab, an unknown
    ''' form type leaves the width unchanged.
    ''' </summary>
    Private Sub SelectTab()
        Select Case Me.TabControl1.SelectedIndex
            Case 0
                Me.Height = FINDHEIGHT
                Me.Width = FANDRWIDTH
                Me.CancelButton = Me.btnFindCancel
            Case 1
                Me.Height = REPLACEHEIGHT
                Me.Width = FANDRWIDTH
                Me.CancelButton = Me.btnReplaceCancel
            Case 2
                Me.Height = REPLACEHEIGHT
                Select Case mszFormType
                    Case "Budget"
                        Me.Width = BIOPTWIDTH
                    Case "Account", "SlaveAccount"
                        Me.Width = ATOPTWIDTH
                End Select
                Me.CancelButton = Me.btnOptCancel
        End Select
    End Sub
    ''' <summary>
    ''' Rebuilds both Find combo lists from Froms. cboFindFind receives the entries in SortedThings
    ''' order, while cboReplaceFind receives them in Froms.Item order.
    ''' </summary>
    Private Sub UpdateFroms()
        Dim iLoop As Integer
        Me.cboFindFind.Items.Clear()
        Me.cboReplaceFind.Items.Clear()
        If Common.gFindAndReplace.Froms.Count > 0 Then
            Common.gFindAndReplace.Froms.SortThings()
            For iLoop = 1 To Common.gFindAndReplace.Froms.Count
                Me.cboFindFind.Items.Add(Common.gFindAndReplace.Froms.SortedThings(iLoop).This)
                Me.cboReplaceFind.Items.Add(Common.gFindAndReplace.Froms.Item(iLoop).This)
            Next
        End If
    End Sub
    Private Sub UpdateReplaces()
        Dim iLoop As Integer
        Me.cboReplaceReplaceWith.Items.Clear()
        If Common.gFindAndReplace.Replaces.Count > 0 Then
            Common.gFindAndReplace.Replaces.SortThings()
            For iLoop = 1 To Common.gFindAndReplace.Replaces.Count
                Me.cboReplaceReplaceWith.Items.Add(Common.gFindAndReplace.Replaces.SortedThings(iLoop).This)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Row is a display position, translated through ATList to the transaction itself. The row
    ''' matches when any field enabled in gSettings contains FromText as a substring, after
    ''' lower-casing both sides unless the account case-sensitive option is set. Amount and date are
    ''' compared as text.
    ''' </summary>
    Private Function CheckATRow(ByVal Row As Integer, ByVal ATs As clsATClass.clsAccountTransactions) As Boolean
        Dim at As clsATClass.clsAccountTransaction = ATs(ATs.ATList(Row))
        Dim bFound As Boolean = False

        If Common.gSettings.ATOptCaseSensitive = False Then
            Dim szString As String = LCase(Common.gFindAndReplace.FromText)
            ' Each test ANDs a substring hit with its field flag. A hit in a field that is
            ' switched off therefore falls through to the next field instead of ending the chain.
            If InStr(LCase(at.Amount), szString) > 0 And Common.gSettings.ATOptAmount Then
                bFound = True
            ElseIf InStr(LCase(at.Comments), szString) > 0 And Common.gSettings.ATOptComments Then
                bFound = True
            ElseIf InStr(LCase(at.Description), szString) > 0 And Common.gSettings.ATOptDescription Then
                bFound = True
            ElseIf InStr(LCase(at.TransactionDate), szString) > 0 And Common.gSettings.ATOptDate Then
                bFound = True
            End If
        Else
            Dim szString As String = Common.gFindAndReplace.FromText
            If InStr(at.Amount, szString) > 0 And Common.gSettings.ATOptAmount Then
                bFound = True
            ElseIf InStr(at.Comments, szString) > 0 And Common.gSettings.ATOptComments Then
                bFound = True
            ElseIf InStr(at.Description, szString) > 0 And Common.gSettings.ATOptDescription Then
                bFound = True
            ElseIf InStr(at.TransactionDate, szString) > 0 And Common.gSettings.ATOptDate Then
                bFound = True
            End If
        End If
        Return bFound
    End Function
    ''' <summary>
    ''' Same matching as CheckATRow, over the six budget fields and with the budget case option. In
    ''' addition, an item whose Mode differs from the chosen search mode is rejected before any text
    ''' is compared, unless the mode is ALL.
    ''' </summary>
    Private Function CheckBIRow(ByVal Row As Integer, ByVal BIs As clsBIClass.clsBudgetItems) As Boolean
        Dim bi As clsBIClass.clsBudgetItem = BIs(BIs.BIList(Row))
        Dim bFound As Boolean = False
        If Common.gSettings.BISearchMode <> Common.BIMODE.ALL AndAlso bi.Mode <> Common.gSettings.BISearchMode Then Return False
        If Common.gSettings.BIOptCaseSensitive = False Then
            Dim szString As String = LCase(Common.gFindAndReplace.FromText)
            If InStr(LCase(bi.Amount), szString) > 0 And Common.gSettings.BIOptAmount Then
                bFound = True
            ElseIf InStr(LCase(bi.Amount2), szString) > 0 And Common.gSettings.BIOptAmount2 Then
                bFound = True
            ElseIf InStr(LCase(bi.Comments), szString) > 0 And Common.gSettings.BIOptComments Then
                bFound = True
            ElseIf InStr(LCase(bi.Description), szString) > 0 And Common.gSettings.BIOptDescription Then
                bFound = True
            ElseIf InStr(LCase(bi.EndDate), szString) > 0 And Common.gSettings.BIOptEndDate Then
                bFound = True
            ElseIf InStr(LCase(bi.StartDate), szString) > 0 And Common.gSettings.BIOptStartDate Then
                bFound = True
            End If
        Else
            Dim szString As String = Common.gFindAndReplace.FromText
            If InStr(bi.Amount, szString) > 0 And Common.gSettings.BIOptAmount Then
                bFound = True
            ElseIf InStr(bi.Amount2, szString) > 0 And Common.gSettings.BIOptAmount2 Then
                bFound = True
            ElseIf InStr(bi.Comments, szString) > 0 And Common.gSettings.BIOptComments Then
                bFound = True
            ElseIf InStr(bi.Description, szString) > 0 And Common.gSettings.BIOptDescription Then
                bFound = True
            ElseIf InStr(bi.EndDate, szString) > 0 And Common.gSettings.BIOptEndDate Then
                bFound = True
            ElseIf InStr(bi.StartDate, szString) > 0 And Common.gSettings.BIOptStartDate Then
                bFound = True
            End If
        End If
        Return bFound
    End Function
    ''' <summary>
    ''' Searches forward from the child form's selected row, wrapping past the end. It selects the
    ''' first matching row and shows "Text not found" in the status label otherwise. Nothing happens
    ''' when there is no child form or it has no rows.
    ''' </summary>
    Sub Find()
        Dim ATs As clsATClass.clsAccountTransactions = Nothing
        Dim BIs As clsBIClass.clsBudgetItems = Nothing
        Dim bSearchHidden As Boolean
        Dim bStartRow As Boolean = False
        Dim iRow As Integer
        Dim iStartRow As Integer
        RaiseEvent GetActiveMDIChild()
        If mMDIChild Is Nothing Then Exit Sub
        Select Case Me.mszFormType
            Case "Budget"
                If mMDIChild.BudgetItems.Count = 0 Then Exit Sub
                bSearchHidden = False
                BIs = mMDIChild.BudgetItems
            Case "Account", "SlaveAccount"
                If mMDIChild.AccountTransactions.Count = 0 Then Exit Sub
                bSearchHidden = Common.gSettings.ATOptSearchHidden
                ATs = mMDIChild.AccountTransactions
        End Select
        Me.lblFindStatus.Text = "Finding"
        ' bStartRow comes back set only when no row was selected. In that case the start row
        ' itself is also tested; otherwise the search begins after the selection, giving find-next
        ' behaviour.
        GetStartRow(ATs, BIs, bSearchHidden, iStartRow, bStartRow)
        Select Case mszFormType
            Case "Budget"
                iRow = FindBIText(iStartRow, bStartRow, BIs)
            Case "Account", "SlaveAccount"
                iRow = FindATText(iStartRow, bStartRow, ATs)
        End Select
        If iRow <> -1 Then
            mMDIChild.SelectedRow = iRow
            ' A lower-case "x" is written on success, as in the designer's initial text for the
            ' status label.
            Me.lblFindStatus.Text = "x"
        Else
            Me.lblFindStatus.Text = "Text not found"
        End If
    End Sub
    ''' <summary>
    ''' Circular scan over account rows that returns the first matching display row, or -1. For
    ''' example, with Count 5 and StartRow 3 it tests 4, 0, 1 and 2, then returns -1 on reaching row
    ''' 3 again. Row 3 itself is tested first only when SearchStartRow is set. A StartRow of -1, left
    ''' by GetStartRow when every row is hidden, returns -1 at once; so does FindBIText.
    ''' </summary>
    Private Function FindATText(ByVal StartRow As Integer, ByVal SearchStartRow As Boolean, ByVal ATs As clsATClass.clsAccountTransactions) As Integer
        Dim iRow As Integer = StartRow
        If StartRow = -1 Then Return -1
        If SearchStartRow Then
            If CheckATRow(iRow, ATs) Then Return StartRow
        End If
        Do
            ' Rows flagged Old are stepped over only when the child hides old rows and hidden-text
            ' search is off. Otherwise every row is visited.
            If Common.gSettings.ATOptSearchHidden Or mMDIChild.HideOld = False Then
                If iRow = ATs.Count - 1 Then
                    iRow = 0
                Else
                    iRow += 1
                End If
            Else
                ' Keeps advancing until it reaches a row that is not Old or comes back to
                ' StartRow. The test after this loop ends the search in the second case.
                Do
                    If iRow = ATs.Count - 1 Then
                        iRow = 0
                    Else
                        iRow += 1
                    End If
                    If Not ATs(ATs.ATList(iRow)).Old Then Exit Do
                    If iRow = StartRow Then Exit Do
                Loop
            End If
            If iRow = StartRow Then Return -1
            If CheckATRow(iRow, ATs) Then Return iRow
        Loop Until iRow = StartRow
        Return -1
    End Function
    ''' <summary>
    ''' Same circular scan as FindATText, over budget items, with no hidden-row skipping. A
    ''' single-row list with SearchStartRow False returns -1 at once, because the first step wraps
    ''' straight back to row 0.
    ''' </summary>
    Private Function FindBIText(ByVal StartRow As Integer, ByVal SearchStartRow As Boolean, ByVal BIs As clsBIClass.clsBudgetItems) As Integer
        Dim iRow As Integer = StartRow
        If StartRow = -1 Then Return -1
        If SearchStartRow Then
            If CheckBIRow(StartRow, BIs) Then Return StartRow
        End If
        Do
            If iRow = BIs.Count - 1 Then
                iRow = 0
            Else
                iRow += 1
            End If
            If iRow = StartRow Then Return -1
            If CheckBIRow(iRow, BIs) Then Return iRow
        Loop Until iRow = StartRow
        Return -1
    End Function
    ''' <summary>
    ''' StartRow is the child form's selected row, or a computed first row when nothing is selected.
    ''' SearchStartRow is an Integer here but receives a Boolean from the callers, so the -1 stored
    ''' below comes back to them as True. It is left untouched when a row is selected.
    ''' </summary>
    Private Sub GetStartRow(ByVal ATs As clsATClass.clsAccountTransactions, ByVal BIs As clsBIClass.clsBudgetItems, ByVal SearchHidden As Boolean, ByRef StartRow As Integer, ByRef SearchStartRow As Integer)
        StartRow = mMDIChild.SelectedRow
        If StartRow = -1 Then
            SearchStartRow = -1
            ' With nothing selected, the scan starts at row 0 unless old rows are hidden and
            ' hidden search is off. In that case it starts at the first row not hidden, using
            ' Excluded for budget items and Old for transactions.
            If mMDIChild.HideOld And SearchHidden Then
                StartRow = 0
            ElseIf mMDIChild.HideOld And Not SearchHidden Then
                Dim bFoundNotHidden As Boolean
                Select Case Me.mszFormType
                    Case "Budget"
                        For StartRow = 0 To BIs.Count - 1
                            If Not BIs(BIs.BIList(StartRow)).Excluded Then
                                bFoundNotHidden = True
                                Exit For
                            End If
                        Next
                    Case "Account", "SlaveAccount"
                        For StartRow = 0 To ATs.Count - 1
                            If Not ATs(ATs.ATList(StartRow)).Old Then
                                bFoundNotHidden = True
                                Exit For
                            End If
                        Next
                End Select
                ' When every row is hidden there is nothing to search, so the method returns at
                ' once with a start row of -1, which the searches take as no match.
                If bFoundNotHidden = False Then StartRow = -1 : Exit Sub
            ElseIf Not mMDIChild.HideOld Then
                StartRow = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each call does one step. If the selected row (or the computed start row) holds a match, one
    ''' occurrence (under Replace All, every occurrence in the row) is replaced there and the next
    ''' matching row is selected. If the first match is in another row, that row is only selected.
    ''' Returns True whenever a matching row was found.
    ''' </summary>
    Private Function Replace(Optional ByVal ReplaceAllFlag As Boolean = False) As Boolean
        Dim ATs As clsATClass.clsAccountTransactions = Nothing
        Dim BIs As clsBIClass.clsBudgetItems = Nothing
        Dim bSearchHidden As Boolean
        Dim bStartRow As Boolean = False
        Dim iRow As Integer
        Dim iStartRow As Integer
        RaiseEvent GetActiveMDIChild()
        If mMDIChild Is Nothing Then Exit Function
        Select Case Me.mszFormType
            Case "Budget"
                If mMDIChild.BudgetItems.Count = 0 Then Exit Function
                bSearchHidden = False
                BIs = mMDIChild.BudgetItems
            Case "Account", "SlaveAccount"
                If mMDIChild.AccountTransactions.Count = 0 Then Exit Function
                bSearchHidden = Common.gSettings.ATOptSearchHidden
                ATs = mMDIChild.AccountTransactions
        End Select
        GetStartRow(ATs, BIs, bSearchHidden, iStartRow, bStartRow)
        ' Forced True so the currently selected row is tested first. A match already selected by
        ' an earlier Find is then replaced rather than skipped.
        bStartRow = True
        Select Case mszFormType
            Case "Budget"
                iRow = FindBIText(iStartRow, bStartRow, BIs)
            Case "Account", "SlaveAccount"
                iRow = FindATText(iStartRow, bStartRow, ATs)
        End Select
        If iRow <> -1 Then
            If iRow = iStartRow Then
                Select Case Me.mszFormType
                    Case "Budget"
                        ' After a successful replace, the selection moves on to the next matching
                        ' row, so a replacement that contains the search term is not replaced again.
                        If ReplaceBI(iStartRow, BIs, ReplaceAllFlag) Then iRow = FindBIText(iStartRow, False, BIs)
                    Case "Account", "SlaveAccount"
                        If ReplaceAT(iRow, ATs, ReplaceAllFlag) Then iRow = FindATText(iStartRow, False, ATs)
                End Select
            End If
            mMDIChild.SelectedRow = iRow
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Makes one pass over the rows: with nothing selected the first match is found, then Replace
    ''' replaces in the selected row and moves to the next match until the selection comes back to
    ''' a row it has already started from, or no row matches.
    ''' </summary>
    Public Sub ReplaceAll()
        Dim colStartRows As New List(Of Integer)
        RaiseEvent GetActiveMDIChild()
        If mMDIChild Is Nothing Then Exit Sub
        If mMDIChild.SelectedRow = -1 Then Find()
        Do Until colStartRows.Contains(mMDIChild.SelectedRow)
            colStartRows.Add(mMDIChild.SelectedRow)
            If Not Replace(True) Then Exit Do
        Loop
    End Sub
    ''' <summary>
    ''' Replaces only the first occurrence in the first enabled field that contains the term,
    ''' checking Date, Description, Amount and Comments in that order; for Replace All, every
    ''' occurrence in every enabled field. Returns False when no enabled field contains it.
    ''' </summary>
    Private Function ReplaceAT(ByVal FoundRow As Integer, ByVal ATs As clsATClass.clsAccountTransactions, ByVal ReplaceAllFlag As Boolean) As Boolean
        Dim at As clsATClass.clsAccountTransaction = ATs(ATs.ATList(FoundRow))
        Dim bCaseSensitive As Boolean = Common.gSettings.ATOptCaseSensitive
        Dim bReplaced As Boolean = False
        With at
            If Common.gSettings.ATOptDate AndAlso StringReplace(.TransactionDate, bCaseSensitive, ReplaceAllFlag) Then
                If Not ReplaceAllFlag Then Return True
                bReplaced = True
            End If
            If Common.gSettings.ATOptDescription AndAlso StringReplace(.Description, bCaseSensitive, ReplaceAllFlag) Then
                If Not ReplaceAllFlag Then Return True
                bReplaced = True
            End If
            If Common.gSettings.ATOptAmount AndAlso StringReplace(.Amount, bCaseSensitive, ReplaceAllFlag) Then
                If Not ReplaceAllFlag Then Return True
                bReplaced = True
            End If
            If Common.gSettings.ATOptComments AndAlso StringReplace(.Comments, bCaseSensitive, ReplaceAllFlag) Then
                If Not ReplaceAllFlag Then Return True
                bReplaced = True
            End If
        End With
        Return bReplaced
    End Function
    ''' <summary>
    ''' Budget counterpart of ReplaceAT, with the fields checked in the order Start Date, End Date,
    ''' Description, Amount, Variable Amount and Comments.
    ''' </summary>
    Private Function ReplaceBI(ByVal FoundRow As Integer, ByVal BIs As clsBIClass.clsBudgetItems, ByVal ReplaceAllFlag As Boolean) As Boolean
        Dim bi As clsBIClass.clsBudgetItem = BIs(BIs.BIList(FoundRow))
        Dim bCaseSensitive As Boolean = Common.gSettings.BIOptCaseSensitive
        Dim bReplaced As Boolean = False

        With bi
            If Common.gSettings.BIOptStartDate AndAlso StringReplace(.StartDate, bCaseSensitive, ReplaceAllFlag) Then
                If Not ReplaceAllFlag Then Return True
                bReplaced = True
            End If
            If Common.gSettings.BIOptEndDate AndAlso StringReplace(.EndDate, bCaseSensitive, ReplaceAllFlag) Then
                If Not ReplaceAllFlag Then Return True
                bReplaced = True
            End If
            If Common.gSettings.BIOptDescription AndAlso StringReplace(.Description, bCaseSensitive, ReplaceAllFlag) Then
                If Not ReplaceAllFlag Then Return True
                bReplaced = True
            End If
            If Common.gSettings.BIOptAmount AndAlso StringReplace(.Amount, bCaseSensitive, ReplaceAllFlag) Then
                If Not ReplaceAllFlag Then Return True
                bReplaced = True
            End If
            If Common.gSettings.BIOptAmount2 AndAlso StringReplace(.Amount2, bCaseSensitive, ReplaceAllFlag) Then
                If Not ReplaceAllFlag Then Return True
                bReplaced = True
            End If
            If Common.gSettings.BIOptComments AndAlso StringReplace(.Comments, bCaseSensitive, ReplaceAllFlag) Then
                If Not ReplaceAllFlag Then Return True
                bReplaced = True
            End If
        End With
        Return bReplaced
    End Function
    ''' <summary>
    ''' Replaces the first occurrence of FromText in Text, which is passed ByRef, with ReplaceText.
    ''' The position is found on a lower-cased copy when the search is not case-sensitive, but the
    ''' pieces kept come from the original Text, so their casing is preserved. With ReplaceAllFlag,
    ''' every occurrence is replaced in one pass, so a replacement holding the term is not searched
    ''' again. Returns False and leaves Text unchanged when there is no match.
    ''' </summary>
    Private Function StringReplace(ByRef Text As String, ByVal CaseSensitive As Boolean, ByVal ReplaceAllFlag As Boolean) As Boolean
        Dim iPos As Integer
        Dim szOldText As String
        Dim szFindText As String
        If CaseSensitive Then
            szOldText = Text
            szFindText = Common.gFindAndReplace.FromText
        Else
            szOldText = LCase(Text)
            szFindText = LCase(Common.gFindAndReplace.FromText)
        End If
        iPos = InStr(szOldText, szFindText)
        If iPos > 0 And ReplaceAllFlag Then
            Text = Strings.Replace(Text, Common.gFindAndReplace.FromText, Common.gFindAndReplace.ReplaceText, 1, -1, If(CaseSensitive, CompareMethod.Binary, CompareMethod.Text))
            Return True
        End If
        Select Case iPos
            Case 0
                Return False
            ' A match at position 1 keeps whatever follows it. For example, "Rent payment" with
            ' find "rent" and replace "Lease" gives "Lease" & Mid(Text, 5), which is "Lease
            ' payment". When the text equals the term exactly, this case wins over the end-of-text
            ' case and the result is the replacement alone.
            Case 1
                If Len(Text) > Len(szFindText) Then
                    szOldText = Common.gFindAndReplace.ReplaceText & Mid(Text, Len(szFindText) + 1)
                Else
                    szOldText = Common.gFindAndReplace.ReplaceText
                End If
            ' A match ending at the last character. For "Pay rent", the position is 8 - 4 + 1 = 5,
            ' so the result is "Pay " followed by the replacement.
            Case Len(Text) - Len(szFindText) + 1
                szOldText = Mid(Text, 1, iPos - 1) & Common.gFindAndReplace.ReplaceText
            Case Else
                ' A match in the middle. For "My rent due", the position is 4, so the result is
                ' "My " + replacement + Mid(Text, 8), which is " due".
                szOldText = Mid(Text, 1, iPos - 1) & Common.gFindAndReplace.ReplaceText & Mid(Text, iPos + Len(szFindText))
        End Select
        Text = szOldText
        Return True
    End Function
End Class
