<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Me.chkRestoreDefaultDirectory = New System.Windows.Forms.CheckBox
    Me.cmdClose = New System.Windows.Forms.Button
    Me.Label1 = New System.Windows.Forms.Label
    Me.nudMaxMRUs = New System.Windows.Forms.NumericUpDown
    Me.cmdClearMRUList = New System.Windows.Forms.Button
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.cmdApply = New System.Windows.Forms.Button
    Me.GroupBox2 = New System.Windows.Forms.GroupBox
    Me.optDateOrdermmddyyyy = New System.Windows.Forms.RadioButton
    Me.optDateOrderyyyymmdd = New System.Windows.Forms.RadioButton
    Me.optRowOrder = New System.Windows.Forms.RadioButton
    Me.chkShowDepositsFirst = New System.Windows.Forms.CheckBox
    Me.chkShowDepositsLast = New System.Windows.Forms.CheckBox
    Me.optCategoryBlue = New System.Windows.Forms.RadioButton
    Me.optCategoryBlack = New System.Windows.Forms.RadioButton
    Me.chkTrace = New System.Windows.Forms.CheckBox
    Me.chkLargeButtons = New System.Windows.Forms.CheckBox
    Me.chkPrintDisabledBIs = New System.Windows.Forms.CheckBox
    Me.chkDoubleClickBudgetItemToEditing = New System.Windows.Forms.CheckBox
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.GroupBox3 = New System.Windows.Forms.GroupBox
    Me.chkTextboxBeep = New System.Windows.Forms.CheckBox
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.chkPrinterSetupSeparate = New System.Windows.Forms.CheckBox
    Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
    Me.chkRestoreLastAccount = New System.Windows.Forms.CheckBox
    Me.chkRestoreLastBudget = New System.Windows.Forms.CheckBox
    CType(Me.nudMaxMRUs, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox2.SuspendLayout()
    Me.Panel1.SuspendLayout()
    Me.GroupBox3.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'chkRestoreDefaultDirectory
    '
    Me.chkRestoreDefaultDirectory.AutoSize = True
    Me.chkRestoreDefaultDirectory.Location = New System.Drawing.Point(12, 35)
    Me.chkRestoreDefaultDirectory.Name = "chkRestoreDefaultDirectory"
    Me.chkRestoreDefaultDirectory.Size = New System.Drawing.Size(221, 17)
    Me.chkRestoreDefaultDirectory.TabIndex = 0
    Me.chkRestoreDefaultDirectory.Text = "Restore default directory from last session"
    Me.chkRestoreDefaultDirectory.UseVisualStyleBackColor = True
    '
    'cmdClose
    '
    Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdClose.Location = New System.Drawing.Point(249, 5)
    Me.cmdClose.Name = "cmdClose"
    Me.cmdClose.Size = New System.Drawing.Size(84, 24)
    Me.cmdClose.TabIndex = 1
    Me.cmdClose.Text = "Close"
    Me.ToolTip1.SetToolTip(Me.cmdClose, "Close Dialog")
    Me.cmdClose.UseVisualStyleBackColor = True
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(63, 157)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(91, 13)
    Me.Label1.TabIndex = 3
    Me.Label1.Text = "Max # in MRU list"
    '
    'nudMaxMRUs
    '
    Me.nudMaxMRUs.Location = New System.Drawing.Point(12, 155)
    Me.nudMaxMRUs.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.nudMaxMRUs.Name = "nudMaxMRUs"
    Me.nudMaxMRUs.Size = New System.Drawing.Size(45, 20)
    Me.nudMaxMRUs.TabIndex = 4
    Me.nudMaxMRUs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.ToolTip1.SetToolTip(Me.nudMaxMRUs, "Set the maximum number of files listed in the Most Recently Used list")
    Me.nudMaxMRUs.Value = New Decimal(New Integer() {1, 0, 0, 0})
    '
    'cmdClearMRUList
    '
    Me.cmdClearMRUList.Location = New System.Drawing.Point(158, 154)
    Me.cmdClearMRUList.Name = "cmdClearMRUList"
    Me.cmdClearMRUList.Size = New System.Drawing.Size(94, 23)
    Me.cmdClearMRUList.TabIndex = 5
    Me.cmdClearMRUList.Text = "Clear MRU List"
    Me.ToolTip1.SetToolTip(Me.cmdClearMRUList, "Clear the Most Recently Used list")
    Me.cmdClearMRUList.UseVisualStyleBackColor = True
    '
    'cmdApply
    '
    Me.cmdApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.cmdApply.Location = New System.Drawing.Point(0, 5)
    Me.cmdApply.Name = "cmdApply"
    Me.cmdApply.Size = New System.Drawing.Size(84, 24)
    Me.cmdApply.TabIndex = 2
    Me.cmdApply.Text = "Apply"
    Me.ToolTip1.SetToolTip(Me.cmdApply, "Apply Changes")
    Me.cmdApply.UseVisualStyleBackColor = True
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.optDateOrdermmddyyyy)
    Me.GroupBox2.Controls.Add(Me.optDateOrderyyyymmdd)
    Me.GroupBox2.Controls.Add(Me.optRowOrder)
    Me.GroupBox2.Location = New System.Drawing.Point(6, 189)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(164, 94)
    Me.GroupBox2.TabIndex = 7
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "Budget Item Sort Preference"
    Me.ToolTip1.SetToolTip(Me.GroupBox2, "Select Order of Items when Copying")
    '
    'optDateOrdermmddyyyy
    '
    Me.optDateOrdermmddyyyy.AutoSize = True
    Me.optDateOrdermmddyyyy.Location = New System.Drawing.Point(11, 62)
    Me.optDateOrdermmddyyyy.Name = "optDateOrdermmddyyyy"
    Me.optDateOrdermmddyyyy.Size = New System.Drawing.Size(128, 17)
    Me.optDateOrdermmddyyyy.TabIndex = 0
    Me.optDateOrdermmddyyyy.TabStop = True
    Me.optDateOrdermmddyyyy.Text = "Date Order mmddyyyy"
    Me.ToolTip1.SetToolTip(Me.optDateOrdermmddyyyy, "Copy in Date Order with Month Most Important")
    Me.optDateOrdermmddyyyy.UseVisualStyleBackColor = True
    '
    'optDateOrderyyyymmdd
    '
    Me.optDateOrderyyyymmdd.AutoSize = True
    Me.optDateOrderyyyymmdd.Location = New System.Drawing.Point(11, 39)
    Me.optDateOrderyyyymmdd.Name = "optDateOrderyyyymmdd"
    Me.optDateOrderyyyymmdd.Size = New System.Drawing.Size(128, 17)
    Me.optDateOrderyyyymmdd.TabIndex = 0
    Me.optDateOrderyyyymmdd.TabStop = True
    Me.optDateOrderyyyymmdd.Text = "Date Order yyyymmdd"
    Me.ToolTip1.SetToolTip(Me.optDateOrderyyyymmdd, "Copy in Date Order with Year Most Important")
    Me.optDateOrderyyyymmdd.UseVisualStyleBackColor = True
    '
    'optRowOrder
    '
    Me.optRowOrder.AutoSize = True
    Me.optRowOrder.Location = New System.Drawing.Point(11, 16)
    Me.optRowOrder.Name = "optRowOrder"
    Me.optRowOrder.Size = New System.Drawing.Size(73, 17)
    Me.optRowOrder.TabIndex = 0
    Me.optRowOrder.TabStop = True
    Me.optRowOrder.Text = "RowOrder"
    Me.ToolTip1.SetToolTip(Me.optRowOrder, "Copy in Row Order")
    Me.optRowOrder.UseVisualStyleBackColor = True
    '
    'chkShowDepositsFirst
    '
    Me.chkShowDepositsFirst.AutoSize = True
    Me.chkShowDepositsFirst.Location = New System.Drawing.Point(13, 19)
    Me.chkShowDepositsFirst.Name = "chkShowDepositsFirst"
    Me.chkShowDepositsFirst.Size = New System.Drawing.Size(119, 17)
    Me.chkShowDepositsFirst.TabIndex = 1
    Me.chkShowDepositsFirst.Text = "Show Deposits First"
    Me.ToolTip1.SetToolTip(Me.chkShowDepositsFirst, "Show Deposits befoe Other Transactions")
    Me.chkShowDepositsFirst.UseVisualStyleBackColor = True
    '
    'chkShowDepositsLast
    '
    Me.chkShowDepositsLast.AutoSize = True
    Me.chkShowDepositsLast.Location = New System.Drawing.Point(12, 42)
    Me.chkShowDepositsLast.Name = "chkShowDepositsLast"
    Me.chkShowDepositsLast.Size = New System.Drawing.Size(120, 17)
    Me.chkShowDepositsLast.TabIndex = 1
    Me.chkShowDepositsLast.Text = "Show Deposits Last"
    Me.ToolTip1.SetToolTip(Me.chkShowDepositsLast, "Show Deposits after Other Transactions")
    Me.chkShowDepositsLast.UseVisualStyleBackColor = True
    '
    'optCategoryBlue
    '
    Me.optCategoryBlue.AutoSize = True
    Me.optCategoryBlue.Location = New System.Drawing.Point(6, 18)
    Me.optCategoryBlue.Name = "optCategoryBlue"
    Me.optCategoryBlue.Size = New System.Drawing.Size(46, 17)
    Me.optCategoryBlue.TabIndex = 11
    Me.optCategoryBlue.TabStop = True
    Me.optCategoryBlue.Text = "Blue"
    Me.ToolTip1.SetToolTip(Me.optCategoryBlue, "Budget document category lines will be Blue")
    Me.optCategoryBlue.UseVisualStyleBackColor = True
    '
    'optCategoryBlack
    '
    Me.optCategoryBlack.AutoSize = True
    Me.optCategoryBlack.Location = New System.Drawing.Point(84, 18)
    Me.optCategoryBlack.Name = "optCategoryBlack"
    Me.optCategoryBlack.Size = New System.Drawing.Size(52, 17)
    Me.optCategoryBlack.TabIndex = 11
    Me.optCategoryBlack.TabStop = True
    Me.optCategoryBlack.Text = "Black"
    Me.ToolTip1.SetToolTip(Me.optCategoryBlack, "Budget document category lines will be Black")
    Me.optCategoryBlack.UseVisualStyleBackColor = True
    '
    'chkTrace
    '
    Me.chkTrace.AutoSize = True
    Me.chkTrace.Location = New System.Drawing.Point(205, 275)
    Me.chkTrace.Name = "chkTrace"
    Me.chkTrace.Size = New System.Drawing.Size(54, 17)
    Me.chkTrace.TabIndex = 11
    Me.chkTrace.Text = "Trace"
    Me.ToolTip1.SetToolTip(Me.chkTrace, "Trace Program Steps for Debugging")
    Me.chkTrace.UseVisualStyleBackColor = True
    '
    'chkLargeButtons
    '
    Me.chkLargeButtons.AutoSize = True
    Me.chkLargeButtons.Location = New System.Drawing.Point(205, 298)
    Me.chkLargeButtons.Name = "chkLargeButtons"
    Me.chkLargeButtons.Size = New System.Drawing.Size(92, 17)
    Me.chkLargeButtons.TabIndex = 11
    Me.chkLargeButtons.Text = "Large Buttons"
    Me.ToolTip1.SetToolTip(Me.chkLargeButtons, "Display large toolbar buttons when checked")
    Me.chkLargeButtons.UseVisualStyleBackColor = True
    '
    'chkPrintDisabledBIs
    '
    Me.chkPrintDisabledBIs.AutoSize = True
    Me.chkPrintDisabledBIs.Location = New System.Drawing.Point(12, 127)
    Me.chkPrintDisabledBIs.Name = "chkPrintDisabledBIs"
    Me.chkPrintDisabledBIs.Size = New System.Drawing.Size(156, 17)
    Me.chkPrintDisabledBIs.TabIndex = 9
    Me.chkPrintDisabledBIs.Text = "Print Disabled Budget Items"
    Me.ToolTip1.SetToolTip(Me.chkPrintDisabledBIs, "Print Disabled Budget Items")
    Me.chkPrintDisabledBIs.UseVisualStyleBackColor = True
    '
    'chkDoubleClickBudgetItemToEditing
    '
    Me.chkDoubleClickBudgetItemToEditing.AutoSize = True
    Me.chkDoubleClickBudgetItemToEditing.Location = New System.Drawing.Point(12, 81)
    Me.chkDoubleClickBudgetItemToEditing.Name = "chkDoubleClickBudgetItemToEditing"
    Me.chkDoubleClickBudgetItemToEditing.Size = New System.Drawing.Size(223, 17)
    Me.chkDoubleClickBudgetItemToEditing.TabIndex = 9
    Me.chkDoubleClickBudgetItemToEditing.Text = "Double Click Budget Items to Start Editing"
    Me.ToolTip1.SetToolTip(Me.chkDoubleClickBudgetItemToEditing, "Double Click Budget Items to Start Editing")
    Me.chkDoubleClickBudgetItemToEditing.UseVisualStyleBackColor = True
    '
    'Panel1
    '
    Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Panel1.Controls.Add(Me.cmdApply)
    Me.Panel1.Controls.Add(Me.cmdClose)
    Me.Panel1.Location = New System.Drawing.Point(6, 339)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(333, 29)
    Me.Panel1.TabIndex = 6
    '
    'GroupBox3
    '
    Me.GroupBox3.Controls.Add(Me.chkShowDepositsLast)
    Me.GroupBox3.Controls.Add(Me.chkShowDepositsFirst)
    Me.GroupBox3.Location = New System.Drawing.Point(193, 197)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(148, 74)
    Me.GroupBox3.TabIndex = 8
    Me.GroupBox3.TabStop = False
    Me.GroupBox3.Text = "Account Sort Preference"
    '
    'chkTextboxBeep
    '
    Me.chkTextboxBeep.AutoSize = True
    Me.chkTextboxBeep.Location = New System.Drawing.Point(12, 58)
    Me.chkTextboxBeep.Name = "chkTextboxBeep"
    Me.chkTextboxBeep.Size = New System.Drawing.Size(225, 17)
    Me.chkTextboxBeep.TabIndex = 9
    Me.chkTextboxBeep.Text = "Beep when enter key is pressed in textbox"
    Me.chkTextboxBeep.UseVisualStyleBackColor = True
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.optCategoryBlack)
    Me.GroupBox1.Controls.Add(Me.optCategoryBlue)
    Me.GroupBox1.Location = New System.Drawing.Point(11, 286)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(157, 42)
    Me.GroupBox1.TabIndex = 10
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Budget Category Line Color"
    '
    'chkPrinterSetupSeparate
    '
    Me.chkPrinterSetupSeparate.AutoSize = True
    Me.chkPrinterSetupSeparate.Location = New System.Drawing.Point(12, 104)
    Me.chkPrinterSetupSeparate.Name = "chkPrinterSetupSeparate"
    Me.chkPrinterSetupSeparate.Size = New System.Drawing.Size(310, 17)
    Me.chkPrinterSetupSeparate.TabIndex = 9
    Me.chkPrinterSetupSeparate.Text = "Manage account and budget printer/page setups separately"
    Me.chkPrinterSetupSeparate.UseVisualStyleBackColor = True
    '
    'chkRestoreLastAccount
    '
    Me.chkRestoreLastAccount.AutoSize = True
    Me.chkRestoreLastAccount.Location = New System.Drawing.Point(12, 12)
    Me.chkRestoreLastAccount.Name = "chkRestoreLastAccount"
    Me.chkRestoreLastAccount.Size = New System.Drawing.Size(129, 17)
    Me.chkRestoreLastAccount.TabIndex = 12
    Me.chkRestoreLastAccount.Text = "Restore Last Account"
    Me.chkRestoreLastAccount.UseVisualStyleBackColor = True
    '
    'chkRestoreLastBudget
    '
    Me.chkRestoreLastBudget.AutoSize = True
    Me.chkRestoreLastBudget.Location = New System.Drawing.Point(205, 12)
    Me.chkRestoreLastBudget.Name = "chkRestoreLastBudget"
    Me.chkRestoreLastBudget.Size = New System.Drawing.Size(123, 17)
    Me.chkRestoreLastBudget.TabIndex = 12
    Me.chkRestoreLastBudget.Text = "Restore Last Budget"
    Me.chkRestoreLastBudget.UseVisualStyleBackColor = True
    '
    'dlgOptions
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(351, 371)
    Me.Controls.Add(Me.chkRestoreLastBudget)
    Me.Controls.Add(Me.chkRestoreLastAccount)
    Me.Controls.Add(Me.chkLargeButtons)
    Me.Controls.Add(Me.chkTrace)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.chkPrintDisabledBIs)
    Me.Controls.Add(Me.chkPrinterSetupSeparate)
    Me.Controls.Add(Me.chkDoubleClickBudgetItemToEditing)
    Me.Controls.Add(Me.chkTextboxBeep)
    Me.Controls.Add(Me.GroupBox3)
    Me.Controls.Add(Me.GroupBox2)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.cmdClearMRUList)
    Me.Controls.Add(Me.nudMaxMRUs)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.chkRestoreDefaultDirectory)
    Me.HelpButton = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "dlgOptions"
    Me.Text = "Options"
    CType(Me.nudMaxMRUs, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.Panel1.ResumeLayout(False)
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox3.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents chkRestoreDefaultDirectory As System.Windows.Forms.CheckBox
  Friend WithEvents cmdClose As System.Windows.Forms.Button
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents nudMaxMRUs As System.Windows.Forms.NumericUpDown
  Friend WithEvents cmdClearMRUList As System.Windows.Forms.Button
  Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents cmdApply As System.Windows.Forms.Button
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents optDateOrderyyyymmdd As System.Windows.Forms.RadioButton
  Friend WithEvents optRowOrder As System.Windows.Forms.RadioButton
  Friend WithEvents optDateOrdermmddyyyy As System.Windows.Forms.RadioButton
  Friend WithEvents chkShowDepositsLast As System.Windows.Forms.CheckBox
  Friend WithEvents chkShowDepositsFirst As System.Windows.Forms.CheckBox
  Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
  Friend WithEvents chkTextboxBeep As System.Windows.Forms.CheckBox
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents optCategoryBlack As System.Windows.Forms.RadioButton
  Friend WithEvents optCategoryBlue As System.Windows.Forms.RadioButton
  Friend WithEvents chkTrace As System.Windows.Forms.CheckBox
  Friend WithEvents chkLargeButtons As System.Windows.Forms.CheckBox
  Friend WithEvents chkPrinterSetupSeparate As System.Windows.Forms.CheckBox
  Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
  Friend WithEvents chkPrintDisabledBIs As System.Windows.Forms.CheckBox
  Friend WithEvents chkDoubleClickBudgetItemToEditing As System.Windows.Forms.CheckBox
  Friend WithEvents chkRestoreLastAccount As System.Windows.Forms.CheckBox
  Friend WithEvents chkRestoreLastBudget As System.Windows.Forms.CheckBox
End Class
