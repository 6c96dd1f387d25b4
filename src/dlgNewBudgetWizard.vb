Option Strict On
Option Explicit On

Imports System.Windows.Forms

''' <summary>
''' The caller reads MajorCategories and SaveNow after the dialog closes, and DialogResult says
''' whether Create or Cancel ended it. Create is disabled on Shown and enabled only by clicking a
''' save option, so an OK result always follows a choice of save now or later.
''' </summary>
Public Class dlgNewBudgetWizard

#Region "Help Methods"

  'Handler for all ButtonHelp requests
  Private Sub ButtonHelp(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs)
    Dim ctlCtrl As Control
    Dim hdrHelpDataRecord As HelpCommon.clsHelpDataRecord
    Dim hmnHelpNavigator As System.Windows.Forms.HelpNavigator
    Dim szHelpFileKey, szHelpKeyword, szHelpNamespace As String

    ctlCtrl = Nothing
    hdrHelpDataRecord = Nothing
    szHelpFileKey = ""
    szHelpKeyword = ""
    szHelpNamespace = ""

    ' Get the control on which help was requested and ...
    ' make a key for the help collection from that,
    ' get that help data and
    ' display it.
    If TypeOf (sender) Is Control Then
      ' help requested in a control (button, checkbox, etc)
      If sender Is Me Then
        ' Help requested in form -- generic form help
        szHelpFileKey = "NBW_"
      Else
        ' Help requested in a control -- specific form help
        ctlCtrl = CType(sender, Control)
        ' The help key is "NBW_" plus the control's Name, so help on chkTaxes looks up
        ' "NBW_chkTaxes".
        szHelpFileKey = "NBW_" & ctlCtrl.Name
      End If
      ' With no record for the key, nothing is shown and Handled stays False.
      If HelpCommon.HDRs.Exists(szHelpFileKey) Then
        hdrHelpDataRecord = HelpCommon.HDRs.Item(szHelpFileKey)
        szHelpKeyword = hdrHelpDataRecord.HelpKeyword
        hmnHelpNavigator = hdrHelpDataRecord.HelpNavigator
        ' Only the keyword and navigator come from the control's own record. The help file
        ' namespace always comes from the form-level "NBW_" record, so that record supplies the
        ' file for every control.
        szHelpNamespace = HelpCommon.HDRs.Item("NBW_").HelpNamespace   ' form-level only
        Help.ShowHelp(Me, szHelpNamespace, hmnHelpNavigator, szHelpKeyword)
        ' Marking the event handled stops WinForms from passing the request on to the parent
        ' control.
        hlpevent.Handled = True
      End If
    End If

  End Sub

#End Region

#Region "Public Properties"

  ''' <summary>
  ''' Create fills this string. The property is typed Object but returns this String, so callers
  ''' must convert it.
  ''' </summary>
  Dim mszMajorCategories As String = ""
  Public ReadOnly Property MajorCategories() As Object
    Get
      Return mszMajorCategories
    End Get
  End Property

  ''' <summary>
  ''' Stays False until a save option is clicked, and only the two option handlers change it.
  ''' </summary>
  Dim mbSaveNow As Boolean
  Public ReadOnly Property SaveNow() As Boolean
    Get
      Return mbSaveNow
    End Get
  End Property
#End Region

#Region "Event Procedures"

  Private Sub optSaveLater_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSaveLater.Click
    ' Enabling Create here is the only way past the Shown handler's disabling of it.
    cmdCreateBudget.Enabled = True
    mbSaveNow = False
  End Sub

  Private Sub optSaveNow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSaveNow.Click
    cmdCreateBudget.Enabled = True
    mbSaveNow = True
  End Sub

  ' === Assign Event Procedures for Help ===
  Private Sub dlgNewBudgetWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim ctlCtrl As Control
    Dim grbBox As GroupBox
    Dim ctlGrpBoxCtrl As Control

    ' Set help event procedure for every control in the form to "ButtonHelp ..."
    For Each ctlCtrl In Me.Controls
      ' Wiring goes one level deep only. Controls inside a GroupBox get the handler, but the
      ' GroupBox itself does not. Panel1 is not a GroupBox, so only the panel is wired. Help on
      ' the Create or Cancel buttons therefore bubbles up to Panel1 and is looked up as
      ' "NBW_Panel1".
      If TypeOf (ctlCtrl) Is GroupBox Then
        ' GroupBox Control - set help for all controls inside group box
        grbBox = CType(ctlCtrl, GroupBox)
        For Each ctlGrpBoxCtrl In grbBox.Controls
          AddHandler ctlGrpBoxCtrl.HelpRequested, AddressOf Me.ButtonHelp
        Next
      Else
        ' Not inside a Group Box - set help event procedure for entire control
        AddHandler ctlCtrl.HelpRequested, AddressOf Me.ButtonHelp
      End If
    Next
  End Sub

  Private Sub frmNewBudgetWizard_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
    ' Shown fires after Load, on first display, so this disabling overrides the designer's enabled
    ' button.
    cmdCreateBudget.Enabled = False
  End Sub

  Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
    ' Setting DialogResult on a modal form ends ShowDialog with Cancel; the caller's category
    ' string stays empty.
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

  Private Sub cmdCreateBudget_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCreateBudget.Click
    ' Collect the major categories
    If chkBirthdays.Checked = True Then
      ' Each checked box appends a space and one token. The order is fixed: categories first, then
      ' frequencies, whatever order the boxes were ticked in.
      mszMajorCategories = mszMajorCategories & " Birthdays"
    End If
    If chkCreditCards.Checked = True Then
      mszMajorCategories = mszMajorCategories & " CreditCards"
    End If
    If chkDeposits.Checked = True Then
      mszMajorCategories = mszMajorCategories & " Deposits"
    End If
    If chkGifts.Checked = True Then
      mszMajorCategories = mszMajorCategories & " Gifts"
    End If
    If chkHolidays.Checked = True Then
      mszMajorCategories = mszMajorCategories & " Holidays"
    End If
    If chkInsurances.Checked = True Then
      mszMajorCategories = mszMajorCategories & " Insurances"
    End If
    If chkLoans.Checked = True Then
      mszMajorCategories = mszMajorCategories & " Loans"
    End If
    If chkMemberships.Checked = True Then
      mszMajorCategories = mszMajorCategories & " Memberships"
    End If
    If chkMortgages.Checked = True Then
      mszMajorCategories = mszMajorCategories & " Mortgages"
    End If
    If chkRents.Checked = True Then
      mszMajorCategories = mszMajorCategories & " Rents"
    End If
    If chkTaxes.Checked = True Then
      mszMajorCategories = mszMajorCategories & " Taxes"
    End If
    If chkTithesAndOfferings.Checked = True Then
      ' This token differs from the checkbox caption and has no spaces, so splitting the result on
      ' spaces keeps it as one item.
      mszMajorCategories = mszMajorCategories & " Tithes&Offerings"
    End If
    If chkUtilities.Checked = True Then
      mszMajorCategories = mszMajorCategories & " Utilities"
    End If
    If chkVacations.Checked = True Then
      mszMajorCategories = mszMajorCategories & " Vacations"
    End If

    If chkOnce.Checked = True Then
      mszMajorCategories = mszMajorCategories & " Once"
    End If
    If chkDaily.Checked = True Then
      mszMajorCategories = mszMajorCategories & " Daily"
    End If
    If chkWeekly.Checked = True Then
      mszMajorCategories = mszMajorCategories & " Weekly"
    End If
    If chkMonthly.Checked = True Then
      mszMajorCategories = mszMajorCategories & " Monthly"
    End If
    If chkYearly.Checked = True Then
      mszMajorCategories = mszMajorCategories & " Yearly"
    End If

    ' Remove leading space.
    mszMajorCategories = Trim(mszMajorCategories)

    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

  Private Sub cmdSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click
    ' Select All only sets boxes and never clears any. Create stays disabled until a save option
    ' is chosen.
    chkBirthdays.Checked = True
    chkCreditCards.Checked = True
    chkDeposits.Checked = True
    chkGifts.Checked = True
    chkHolidays.Checked = True
    chkInsurances.Checked = True
    chkLoans.Checked = True
    chkMemberships.Checked = True
    chkMortgages.Checked = True
    chkRents.Checked = True
    chkTaxes.Checked = True
    chkTithesAndOfferings.Checked = True
    chkUtilities.Checked = True
    chkVacations.Checked = True

    chkOnce.Checked = True
    chkDaily.Checked = True
    chkWeekly.Checked = True
    chkMonthly.Checked = True
    chkYearly.Checked = True
  End Sub
#End Region

End Class
