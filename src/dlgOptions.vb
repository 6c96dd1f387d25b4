''' <summary>
''' Holds the chosen options in fields and in the controls until SaveSettings writes them to
''' gSettings. Nothing reaches the global settings before Apply, or before a Yes answer on Close.
''' </summary>
Public Class dlgOptions

#Region " Windows Form Designer generated code "

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call

  End Sub

#End Region

  ''' <summary>
  ''' Pending deposit ordering (NONE, FIRST or LAST). Load copies it from gSettings and the two
  ''' deposit check boxes update it; SaveSettings writes it back.
  ''' </summary>
  Private mintAcntSortOptions As SORT_OPTIONS = SORT_OPTIONS.NONE

  ''' <summary>
  ''' Set by MakeDirty and cleared by Load and SaveSettings. When it is True, Close asks whether to
  ''' save.
  ''' </summary>
  Private mbDirty As Boolean = False
  ''' <summary>
  ''' Clearing the list waits until SaveSettings, so pressing Clear MRU List and then declining to
  ''' save leaves the list untouched.
  ''' </summary>
  Private mbClearMRU As Boolean = False
  ''' <summary>
  ''' Holds a colour name, either Color.Blue.Name or Color.Black.Name, or whatever string Load read
  ''' from gSettings.
  ''' </summary>
  Private mszCategoryLineColor As String
  ''' <summary>
  ''' Holds a BISortOrder value stored as Integer.
  ''' </summary>
  Private mBISortPreference As Integer

  ''' <summary>
  ''' This one handler covers every plain check box and the MRU maximum. It only marks the dialog
  ''' dirty, because SaveSettings reads these controls' values directly.
  ''' </summary>
  Private Sub chkDoubleClickBudgetItemToEditing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDoubleClickBudgetItemToEditing.CheckedChanged, chkTextboxBeep.CheckedChanged, chkPrintDisabledBIs.CheckedChanged, chkTrace.CheckedChanged, chkPrinterSetupSeparate.CheckedChanged, chkRestoreDefaultDirectory.CheckedChanged, chkRestoreLastAccount.CheckedChanged, chkRestoreLastBudget.CheckedChanged, chkLargeButtons.CheckedChanged, nudMaxMRUs.ValueChanged
    MakeDirty()
  End Sub

  ''' <summary>
  ''' Checking this box unchecks the Last box, so at most one of the two deposit boxes is checked.
  ''' </summary>
  Private Sub chkShowDepositsFirst_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowDepositsFirst.CheckedChanged
    If chkShowDepositsFirst.Checked Then
      chkShowDepositsLast.Checked = False
      mintAcntSortOptions = SORT_OPTIONS.FIRST
    Else
      mintAcntSortOptions = SORT_OPTIONS.NONE
    End If
    MakeDirty()
  End Sub

  Private Sub chkShowDepositsLast_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowDepositsLast.CheckedChanged
    If chkShowDepositsLast.Checked Then
      chkShowDepositsFirst.Checked = False
      mintAcntSortOptions = SORT_OPTIONS.LAST
    Else
      mintAcntSortOptions = SORT_OPTIONS.NONE
    End If
    MakeDirty()
  End Sub

  Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
    SaveSettings()
  End Sub

  Private Sub cmdClearMRUList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearMRUList.Click
    mbClearMRU = True
    MakeDirty()
  End Sub

  Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
    ' Cancel keeps the dialog open with its edits, No closes without saving, and Yes saves before
    ' closing.
    If mbDirty Then
      Select Case MsgBox("Save changes?", MsgBoxStyle.YesNoCancel)
        Case MsgBoxResult.Cancel
          Exit Sub
        Case MsgBoxResult.Yes
          SaveSettings()
      End Select
    End If
    Me.Close()
  End Sub

  Private Sub ButtonHelp(ByVal sender As Object, ByVal hlpevent As HelpEventArgs)
    Dim btnSender As Control = Nothing
    Dim h As HelpCommon.clsHelpDataRecord = Nothing
    Dim nav As HelpNavigator
    Dim TopicID As String = ""
    Dim szKeyword As String = ""
    Dim szNamespace As String = ""

    ' The topic ID is "O_" plus the control's name, so F1 on nudMaxMRUs looks up "O_nudMaxMRUs";
    ' the form itself maps to plain "O_".
    If TypeOf sender Is Control Then
      If sender Is Me Then
        TopicID = "O_"
      Else
        btnSender = CType(sender, Control)
        TopicID = "O_" & btnSender.Name
      End If
      If HelpCommon.HDRs.Exists(TopicID) Then
        h = HelpCommon.HDRs.Item(TopicID)
        szKeyword = h.HelpKeyword
        nav = h.HelpNavigator
        ' The help file namespace always comes from the "O_" record, whichever topic was found.
        szNamespace = HelpCommon.HDRs.Item("O_").HelpNamespace
        Help.ShowHelp(Me, szNamespace, nav, szKeyword)
        ' When no record matches, Handled stays False and no help is shown from here.
        hlpevent.Handled = True
      End If
    End If
  End Sub

  ' ReSharper disable InconsistentNaming
  Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim ctl As Control = Nothing
    Dim grb As GroupBox
    Dim ctlChild As Control

    ' Wiring goes one level deep. Children of group boxes get the handler, but the group boxes do
    ' not. Panel1 is not a GroupBox, so the panel gets the handler but its Apply and Close buttons
    ' do not.
    For Each ctl In Me.Controls
      If TypeOf ctl Is GroupBox Then
        grb = CType(ctl, GroupBox)
        For Each ctlChild In grb.Controls
          AddHandler ctlChild.HelpRequested, AddressOf ButtonHelp
        Next
      Else
        AddHandler ctl.HelpRequested, AddressOf ButtonHelp
      End If
    Next ctl
    ' restore defaults
    chkRestoreDefaultDirectory.Checked = gSettings.RestoreDefaultDirectory
    ' Setting the check boxes below raises their CheckedChanged handlers, which re-derive this
    ' same value.
    mintAcntSortOptions = CType(gSettings.AcntSortOptions, SORT_OPTIONS)
    Select Case mintAcntSortOptions
      Case SORT_OPTIONS.FIRST
        chkShowDepositsFirst.Checked = True
      Case SORT_OPTIONS.LAST
        chkShowDepositsLast.Checked = True
      Case SORT_OPTIONS.NONE
        ' no need to do anything
    End Select

    ' miscellaneous default settings
    nudMaxMRUs.Value = gSettings.MaxMRUs
    ' handle category line colors
    mszCategoryLineColor = gSettings.CategoryLineColor
    ' Any unrecognised colour name shows Blue checked, but the field keeps the stored string.
    ' Saving without clicking a colour writes that string back unchanged.
    Select Case mszCategoryLineColor
      Case Color.Blue.Name
        optCategoryBlue.Checked = True
      Case Color.Black.Name
        optCategoryBlack.Checked = True
      Case Else
        optCategoryBlue.Checked = True
    End Select
    ' handle Budget item sort preference
    mBISortPreference = gSettings.BISortPreference
    ' If the stored value matches no case, no sort option is checked and the field keeps the
    ' stored value.
    Select Case gSettings.BISortPreference
      Case BISortOrder.MMDDYYYY
        optDateOrdermmddyyyy.Checked = True
      Case BISortOrder.YYYYMMDD
        optDateOrderyyyymmdd.Checked = True
      Case BISortOrder.RowOrder
        optRowOrder.Checked = True
    End Select

    chkRestoreLastAccount.Checked = gSettings.RestoreLastAccount
    chkRestoreLastBudget.Checked = gSettings.RestoreLastBudget

    chkTextboxBeep.Checked = gSettings.TextBoxEnterKeyBeep
    chkTrace.Checked = gSettings.Trace
    chkLargeButtons.Checked = gSettings.LargeButtons

    chkDoubleClickBudgetItemToEditing.Checked = gSettings.BIDoubleClickToEdit
    chkPrinterSetupSeparate.Checked = gSettings.ManagePrinterSetupsSeparately
    chkPrintDisabledBIs.Checked = gSettings.BIPrintDisabledBIS
    Application.DoEvents()
    ' initialize buttons
    cmdApply.Enabled = False
    mbDirty = False
  End Sub
  ' ReSharper restore InconsistentNaming

  Private Sub MakeDirty()
    mbDirty = True
    cmdApply.Enabled = True
  End Sub

  ''' <summary>
  ''' Click is used rather than CheckedChanged because setting Checked in code does not raise Click.
  ''' Load can therefore select a colour without marking the dialog dirty.
  ''' </summary>
  Private Sub optCategoryBlue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCategoryBlue.Click
    mszCategoryLineColor = Color.Blue.Name
    MakeDirty()
  End Sub

  Private Sub optCategoryBlack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCategoryBlack.Click
    mszCategoryLineColor = Color.Black.Name
    MakeDirty()
  End Sub

  Private Sub optDateOrdermmddyyyy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDateOrdermmddyyyy.Click
    mBISortPreference = BISortOrder.MMDDYYYY
    MakeDirty()
  End Sub

  Private Sub optDateOrderyyyymmdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDateOrderyyyymmdd.Click
    mBISortPreference = BISortOrder.YYYYMMDD
    MakeDirty()
  End Sub

  Private Sub optRowOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRowOrder.Click
    mBISortPreference = BISortOrder.RowOrder
    MakeDirty()
  End Sub

  Private Sub SaveSettings()
    gSettings.RestoreDefaultDirectory = chkRestoreDefaultDirectory.Checked

    ' The control's Minimum of 1 and the default Maximum of 100 keep this value between 1 and 100.
    ' The count goes both to the stored setting and to the live MRU list.
    gSettings.MaxMRUs = CInt(nudMaxMRUs.Value)
    gMRUList.MaxItems = CInt(nudMaxMRUs.Value)
    If mbClearMRU Then gMRUList.ClearMRUList()
    gSettings.RestoreLastAccount = chkRestoreLastAccount.Checked
    gSettings.RestoreLastBudget = chkRestoreLastBudget.Checked
    gSettings.BISortPreference = mBISortPreference
    ' Updates both the running global and the stored setting, which keeps the value as Integer.
    gAcntSortOptions = CType(mintAcntSortOptions, SORT_OPTIONS)
    gSettings.AcntSortOptions = CInt(mintAcntSortOptions)

    gSettings.TextBoxEnterKeyBeep = chkTextboxBeep.Checked
    gSettings.TextBoxEnterKeyBeep = gSettings.TextBoxEnterKeyBeep
    gSettings.LargeButtons = chkLargeButtons.Checked
    gSettings.LargeButtons = gSettings.LargeButtons

    gSettings.ManagePrinterSetupsSeparately = chkPrinterSetupSeparate.Checked
    gSettings.BIPrintDisabledBIS = chkPrintDisabledBIs.Checked

    gSettings.BIDoubleClickToEdit = chkDoubleClickBudgetItemToEditing.Checked

    gSettings.CategoryLineColor = mszCategoryLineColor
    ' Trace is written only when it changes. The message explains that the new value takes effect
    ' at the next start.
    If gSettings.Trace <> chkTrace.Checked Then
      gSettings.Trace = chkTrace.Checked
      If gSettings.Trace Then
        DisplayMessage(Nothing, "Trace will turn on the next time you start Budget Planner", MsgBoxStyle.Information)
      Else
        DisplayMessage(Nothing, "Trace will turn off the next time you start Budget Planner", MsgBoxStyle.Information)
      End If
    End If

    ' Focus moves to Close before Apply is disabled, since Apply usually has focus after being
    ' clicked.
    cmdClose.Focus()
    cmdApply.Enabled = False
    mbDirty = False
  End Sub
End Class
