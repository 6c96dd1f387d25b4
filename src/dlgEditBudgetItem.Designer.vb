<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgEditBudgetItem
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.cmdStartDate = New System.Windows.Forms.Button
        Me.cmdEndDate = New System.Windows.Forms.Button
        Me.gbType = New System.Windows.Forms.GroupBox
        Me.txtOtherType = New System.Windows.Forms.TextBox
        Me.optOther = New System.Windows.Forms.RadioButton
        Me.optTransfer = New System.Windows.Forms.RadioButton
        Me.optWithdraw = New System.Windows.Forms.RadioButton
        Me.optPOS = New System.Windows.Forms.RadioButton
        Me.optManual = New System.Windows.Forms.RadioButton
        Me.optDeposit = New System.Windows.Forms.RadioButton
        Me.optBudget = New System.Windows.Forms.RadioButton
        Me.optAutomatic = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.txtAmount2 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblVariableAmount = New System.Windows.Forms.Label
        Me.gbHowOften = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cboMultiplier = New System.Windows.Forms.ComboBox
        Me.optYearly = New System.Windows.Forms.RadioButton
        Me.optMonthly = New System.Windows.Forms.RadioButton
        Me.optDaily = New System.Windows.Forms.RadioButton
        Me.optWeekly = New System.Windows.Forms.RadioButton
        Me.optOnce = New System.Windows.Forms.RadioButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.cboOffset = New System.Windows.Forms.ComboBox
        Me.chkVariableAmount = New System.Windows.Forms.CheckBox
        Me.chkAvoidSaturday = New System.Windows.Forms.CheckBox
        Me.chkSameWeekandDay = New System.Windows.Forms.CheckBox
        Me.chkLastWeekOfMonth = New System.Windows.Forms.CheckBox
        Me.gbWeekofMonth = New System.Windows.Forms.GroupBox
        Me.opt4thWeek = New System.Windows.Forms.RadioButton
        Me.optLastWeek = New System.Windows.Forms.RadioButton
        Me.opt3rdWeek = New System.Windows.Forms.RadioButton
        Me.opt2ndWeek = New System.Windows.Forms.RadioButton
        Me.opt1stWeek = New System.Windows.Forms.RadioButton
        Me.txtComments = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkAvoidSunday = New System.Windows.Forms.CheckBox
        Me.optDisabled = New System.Windows.Forms.RadioButton
        Me.optNormal = New System.Windows.Forms.RadioButton
        Me.gbComments = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gbType.SuspendLayout()
        Me.gbHowOften.SuspendLayout()
        Me.gbWeekofMonth.SuspendLayout()
        Me.gbComments.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(547, 264)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 99
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.CausesValidation = False
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 20
        Me.OK_Button.Text = "Accept Changes"
        Me.ToolTip1.SetToolTip(Me.OK_Button, "Accept Changes")
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 21
        Me.Cancel_Button.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.Cancel_Button, "Cancel Changes")
        '
        'cmdStartDate
        '
        Me.cmdStartDate.Location = New System.Drawing.Point(12, 30)
        Me.cmdStartDate.Name = "cmdStartDate"
        Me.cmdStartDate.Size = New System.Drawing.Size(95, 28)
        Me.cmdStartDate.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cmdStartDate, "Select Starting Date")
        Me.cmdStartDate.UseVisualStyleBackColor = True
        '
        'cmdEndDate
        '
        Me.cmdEndDate.Location = New System.Drawing.Point(237, 30)
        Me.cmdEndDate.Name = "cmdEndDate"
        Me.cmdEndDate.Size = New System.Drawing.Size(95, 28)
        Me.cmdEndDate.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmdEndDate, "Select Ending Date")
        Me.cmdEndDate.UseVisualStyleBackColor = True
        '
        'gbType
        '
        Me.gbType.Controls.Add(Me.txtOtherType)
        Me.gbType.Controls.Add(Me.optOther)
        Me.gbType.Controls.Add(Me.optTransfer)
        Me.gbType.Controls.Add(Me.optWithdraw)
        Me.gbType.Controls.Add(Me.optPOS)
        Me.gbType.Controls.Add(Me.optManual)
        Me.gbType.Controls.Add(Me.optDeposit)
        Me.gbType.Controls.Add(Me.optBudget)
        Me.gbType.Controls.Add(Me.optAutomatic)
        Me.gbType.Location = New System.Drawing.Point(12, 74)
        Me.gbType.Name = "gbType"
        Me.gbType.Size = New System.Drawing.Size(95, 211)
        Me.gbType.TabIndex = 5
        Me.gbType.TabStop = False
        Me.gbType.Text = "Type"
        Me.ToolTip1.SetToolTip(Me.gbType, "Select Transaction Code")
        '
        'txtOtherType
        '
        Me.txtOtherType.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtOtherType.Location = New System.Drawing.Point(63, 183)
        Me.txtOtherType.MaxLength = 1
        Me.txtOtherType.Name = "txtOtherType"
        Me.txtOtherType.Size = New System.Drawing.Size(20, 13)
        Me.txtOtherType.TabIndex = 7
        Me.txtOtherType.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtOtherType, "Other Transaction Type")
        '
        'optOther
        '
        Me.optOther.AutoSize = True
        Me.optOther.Location = New System.Drawing.Point(6, 180)
        Me.optOther.Name = "optOther"
        Me.optOther.Size = New System.Drawing.Size(51, 17)
        Me.optOther.TabIndex = 6
        Me.optOther.TabStop = True
        Me.optOther.Text = "Other"
        Me.ToolTip1.SetToolTip(Me.optOther, "Define Another Transaction Type")
        Me.optOther.UseVisualStyleBackColor = True
        '
        'optTransfer
        '
        Me.optTransfer.AutoSize = True
        Me.optTransfer.Location = New System.Drawing.Point(6, 157)
        Me.optTransfer.Name = "optTransfer"
        Me.optTransfer.Size = New System.Drawing.Size(64, 17)
        Me.optTransfer.TabIndex = 5
        Me.optTransfer.TabStop = True
        Me.optTransfer.Text = "&Transfer"
        Me.ToolTip1.SetToolTip(Me.optTransfer, "T")
        Me.optTransfer.UseVisualStyleBackColor = True
        '
        'optWithdraw
        '
        Me.optWithdraw.AutoSize = True
        Me.optWithdraw.Location = New System.Drawing.Point(6, 134)
        Me.optWithdraw.Name = "optWithdraw"
        Me.optWithdraw.Size = New System.Drawing.Size(70, 17)
        Me.optWithdraw.TabIndex = 4
        Me.optWithdraw.TabStop = True
        Me.optWithdraw.Text = "&Withdraw"
        Me.optWithdraw.UseVisualStyleBackColor = True
        '
        'optPOS
        '
        Me.optPOS.AutoSize = True
        Me.optPOS.Location = New System.Drawing.Point(6, 111)
        Me.optPOS.Name = "optPOS"
        Me.optPOS.Size = New System.Drawing.Size(47, 17)
        Me.optPOS.TabIndex = 4
        Me.optPOS.TabStop = True
        Me.optPOS.Text = "&POS"
        Me.ToolTip1.SetToolTip(Me.optPOS, "P")
        Me.optPOS.UseVisualStyleBackColor = True
        '
        'optManual
        '
        Me.optManual.AutoSize = True
        Me.optManual.Location = New System.Drawing.Point(6, 88)
        Me.optManual.Name = "optManual"
        Me.optManual.Size = New System.Drawing.Size(60, 17)
        Me.optManual.TabIndex = 3
        Me.optManual.TabStop = True
        Me.optManual.Text = "&Manual"
        Me.ToolTip1.SetToolTip(Me.optManual, "M")
        Me.optManual.UseVisualStyleBackColor = True
        '
        'optDeposit
        '
        Me.optDeposit.AutoSize = True
        Me.optDeposit.Location = New System.Drawing.Point(6, 65)
        Me.optDeposit.Name = "optDeposit"
        Me.optDeposit.Size = New System.Drawing.Size(61, 17)
        Me.optDeposit.TabIndex = 2
        Me.optDeposit.TabStop = True
        Me.optDeposit.Text = "&Deposit"
        Me.ToolTip1.SetToolTip(Me.optDeposit, "D")
        Me.optDeposit.UseVisualStyleBackColor = True
        '
        'optBudget
        '
        Me.optBudget.AutoSize = True
        Me.optBudget.Location = New System.Drawing.Point(6, 42)
        Me.optBudget.Name = "optBudget"
        Me.optBudget.Size = New System.Drawing.Size(59, 17)
        Me.optBudget.TabIndex = 1
        Me.optBudget.TabStop = True
        Me.optBudget.Text = "&Budget"
        Me.ToolTip1.SetToolTip(Me.optBudget, "B")
        Me.optBudget.UseVisualStyleBackColor = True
        '
        'optAutomatic
        '
        Me.optAutomatic.AutoSize = True
        Me.optAutomatic.Location = New System.Drawing.Point(6, 19)
        Me.optAutomatic.Name = "optAutomatic"
        Me.optAutomatic.Size = New System.Drawing.Size(72, 17)
        Me.optAutomatic.TabIndex = 0
        Me.optAutomatic.TabStop = True
        Me.optAutomatic.Text = "&Automatic"
        Me.ToolTip1.SetToolTip(Me.optAutomatic, "A")
        Me.optAutomatic.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Start Date"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(237, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "End Date"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(346, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Description"
        '
        'txtDescription
        '
        Me.txtDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDescription.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescription.Location = New System.Drawing.Point(349, 37)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(349, 18)
        Me.txtDescription.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtDescription, "Description of Transaction")
        Me.txtDescription.WordWrap = False
        '
        'txtAmount
        '
        Me.txtAmount.AcceptsReturn = True
        Me.txtAmount.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtAmount.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmount.Location = New System.Drawing.Point(349, 66)
        Me.txtAmount.MaxLength = 11
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(100, 18)
        Me.txtAmount.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtAmount, "Amount of Transaction")
        Me.txtAmount.WordWrap = False
        '
        'txtAmount2
        '
        Me.txtAmount2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtAmount2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmount2.Location = New System.Drawing.Point(594, 145)
        Me.txtAmount2.MaxLength = 11
        Me.txtAmount2.Name = "txtAmount2"
        Me.txtAmount2.Size = New System.Drawing.Size(100, 18)
        Me.txtAmount2.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.txtAmount2, "Substitute This Amount on Selected Week of Month")
        Me.txtAmount2.WordWrap = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(297, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Amount"
        '
        'lblVariableAmount
        '
        Me.lblVariableAmount.AutoSize = True
        Me.lblVariableAmount.Location = New System.Drawing.Point(592, 124)
        Me.lblVariableAmount.Name = "lblVariableAmount"
        Me.lblVariableAmount.Size = New System.Drawing.Size(84, 13)
        Me.lblVariableAmount.TabIndex = 11
        Me.lblVariableAmount.Text = "Variable Amount"
        '
        'gbHowOften
        '
        Me.gbHowOften.Controls.Add(Me.Label6)
        Me.gbHowOften.Controls.Add(Me.cboMultiplier)
        Me.gbHowOften.Controls.Add(Me.optYearly)
        Me.gbHowOften.Controls.Add(Me.optMonthly)
        Me.gbHowOften.Controls.Add(Me.optDaily)
        Me.gbHowOften.Controls.Add(Me.optWeekly)
        Me.gbHowOften.Controls.Add(Me.optOnce)
        Me.gbHowOften.Location = New System.Drawing.Point(132, 74)
        Me.gbHowOften.Name = "gbHowOften"
        Me.gbHowOften.Size = New System.Drawing.Size(77, 178)
        Me.gbHowOften.TabIndex = 6
        Me.gbHowOften.TabStop = False
        Me.gbHowOften.Text = "How Often"
        Me.ToolTip1.SetToolTip(Me.gbHowOften, "Transaction Frequency")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 133)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Multiplier"
        '
        'cboMultiplier
        '
        Me.cboMultiplier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMultiplier.DropDownWidth = 52
        Me.cboMultiplier.FormattingEnabled = True
        Me.cboMultiplier.Location = New System.Drawing.Point(9, 148)
        Me.cboMultiplier.Name = "cboMultiplier"
        Me.cboMultiplier.Size = New System.Drawing.Size(54, 21)
        Me.cboMultiplier.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.cboMultiplier, "Multiply the Time Between Transactions")
        '
        'optYearly
        '
        Me.optYearly.AutoSize = True
        Me.optYearly.Location = New System.Drawing.Point(11, 105)
        Me.optYearly.Name = "optYearly"
        Me.optYearly.Size = New System.Drawing.Size(54, 17)
        Me.optYearly.TabIndex = 4
        Me.optYearly.TabStop = True
        Me.optYearly.Text = "Yearly"
        Me.ToolTip1.SetToolTip(Me.optYearly, "Transaction Repeats Yearly")
        Me.optYearly.UseVisualStyleBackColor = True
        '
        'optMonthly
        '
        Me.optMonthly.AutoSize = True
        Me.optMonthly.Location = New System.Drawing.Point(11, 84)
        Me.optMonthly.Name = "optMonthly"
        Me.optMonthly.Size = New System.Drawing.Size(62, 17)
        Me.optMonthly.TabIndex = 3
        Me.optMonthly.TabStop = True
        Me.optMonthly.Text = "Monthly"
        Me.ToolTip1.SetToolTip(Me.optMonthly, "Transaction Repeats Monthly")
        Me.optMonthly.UseVisualStyleBackColor = True
        '
        'optDaily
        '
        Me.optDaily.AutoSize = True
        Me.optDaily.Location = New System.Drawing.Point(11, 42)
        Me.optDaily.Name = "optDaily"
        Me.optDaily.Size = New System.Drawing.Size(48, 17)
        Me.optDaily.TabIndex = 1
        Me.optDaily.TabStop = True
        Me.optDaily.Text = "Daily"
        Me.ToolTip1.SetToolTip(Me.optDaily, "Transaction Repeats Daily")
        Me.optDaily.UseVisualStyleBackColor = True
        '
        'optWeekly
        '
        Me.optWeekly.AutoSize = True
        Me.optWeekly.Location = New System.Drawing.Point(11, 63)
        Me.optWeekly.Name = "optWeekly"
        Me.optWeekly.Size = New System.Drawing.Size(61, 17)
        Me.optWeekly.TabIndex = 2
        Me.optWeekly.TabStop = True
        Me.optWeekly.Text = "Weekly"
        Me.ToolTip1.SetToolTip(Me.optWeekly, "Transaction Repeats Weekly")
        Me.optWeekly.UseVisualStyleBackColor = True
        '
        'optOnce
        '
        Me.optOnce.AutoSize = True
        Me.optOnce.Location = New System.Drawing.Point(11, 19)
        Me.optOnce.Name = "optOnce"
        Me.optOnce.Size = New System.Drawing.Size(51, 17)
        Me.optOnce.TabIndex = 0
        Me.optOnce.TabStop = True
        Me.optOnce.Text = "Once"
        Me.ToolTip1.SetToolTip(Me.optOnce, "Transaction Happens Once")
        Me.optOnce.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(138, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 29)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Before / After Start Date"
        '
        'cboOffset
        '
        Me.cboOffset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOffset.FormattingEnabled = True
        Me.cboOffset.Location = New System.Drawing.Point(146, 37)
        Me.cboOffset.Name = "cboOffset"
        Me.cboOffset.Size = New System.Drawing.Size(52, 21)
        Me.cboOffset.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cboOffset, "Select Days Before (-) or Days After (+) Starting Date")
        '
        'chkVariableAmount
        '
        Me.chkVariableAmount.AutoSize = True
        Me.chkVariableAmount.Location = New System.Drawing.Point(237, 147)
        Me.chkVariableAmount.Name = "chkVariableAmount"
        Me.chkVariableAmount.Size = New System.Drawing.Size(103, 17)
        Me.chkVariableAmount.TabIndex = 11
        Me.chkVariableAmount.Text = "Variable Amount"
        Me.ToolTip1.SetToolTip(Me.chkVariableAmount, "Weekly Amount Is Different One Week of the Month")
        Me.chkVariableAmount.UseVisualStyleBackColor = True
        '
        'chkAvoidSaturday
        '
        Me.chkAvoidSaturday.AutoSize = True
        Me.chkAvoidSaturday.Location = New System.Drawing.Point(237, 91)
        Me.chkAvoidSaturday.Name = "chkAvoidSaturday"
        Me.chkAvoidSaturday.Size = New System.Drawing.Size(149, 17)
        Me.chkAvoidSaturday.TabIndex = 7
        Me.chkAvoidSaturday.Text = "Avoid Saturday (Sat -> Fri)"
        Me.ToolTip1.SetToolTip(Me.chkAvoidSaturday, "Transaction Moved from Saturday to Friday")
        Me.chkAvoidSaturday.UseVisualStyleBackColor = True
        '
        'chkSameWeekandDay
        '
        Me.chkSameWeekandDay.AutoSize = True
        Me.chkSameWeekandDay.Location = New System.Drawing.Point(237, 118)
        Me.chkSameWeekandDay.Name = "chkSameWeekandDay"
        Me.chkSameWeekandDay.Size = New System.Drawing.Size(128, 17)
        Me.chkSameWeekandDay.TabIndex = 9
        Me.chkSameWeekandDay.Text = "Same Week and Day"
        Me.ToolTip1.SetToolTip(Me.chkSameWeekandDay, "Transaction Happens Same Day of Week and Same Week of the Month")
        Me.chkSameWeekandDay.UseVisualStyleBackColor = True
        '
        'chkLastWeekOfMonth
        '
        Me.chkLastWeekOfMonth.AutoSize = True
        Me.chkLastWeekOfMonth.Location = New System.Drawing.Point(372, 117)
        Me.chkLastWeekOfMonth.Name = "chkLastWeekOfMonth"
        Me.chkLastWeekOfMonth.Size = New System.Drawing.Size(123, 17)
        Me.chkLastWeekOfMonth.TabIndex = 10
        Me.chkLastWeekOfMonth.Text = "Last Week of Month"
        Me.ToolTip1.SetToolTip(Me.chkLastWeekOfMonth, "Transaction Happens Same Day of Week on Last Week of the Month")
        Me.chkLastWeekOfMonth.UseVisualStyleBackColor = True
        '
        'gbWeekofMonth
        '
        Me.gbWeekofMonth.Controls.Add(Me.opt4thWeek)
        Me.gbWeekofMonth.Controls.Add(Me.optLastWeek)
        Me.gbWeekofMonth.Controls.Add(Me.opt3rdWeek)
        Me.gbWeekofMonth.Controls.Add(Me.opt2ndWeek)
        Me.gbWeekofMonth.Controls.Add(Me.opt1stWeek)
        Me.gbWeekofMonth.Location = New System.Drawing.Point(332, 137)
        Me.gbWeekofMonth.Name = "gbWeekofMonth"
        Me.gbWeekofMonth.Size = New System.Drawing.Size(251, 30)
        Me.gbWeekofMonth.TabIndex = 12
        Me.gbWeekofMonth.TabStop = False
        Me.ToolTip1.SetToolTip(Me.gbWeekofMonth, "Select Amount2 Week")
        '
        'opt4thWeek
        '
        Me.opt4thWeek.AutoSize = True
        Me.opt4thWeek.Location = New System.Drawing.Point(151, 10)
        Me.opt4thWeek.Name = "opt4thWeek"
        Me.opt4thWeek.Size = New System.Drawing.Size(40, 17)
        Me.opt4thWeek.TabIndex = 3
        Me.opt4thWeek.Text = "4th"
        Me.opt4thWeek.UseVisualStyleBackColor = True
        '
        'optLastWeek
        '
        Me.optLastWeek.AutoSize = True
        Me.optLastWeek.Location = New System.Drawing.Point(197, 10)
        Me.optLastWeek.Name = "optLastWeek"
        Me.optLastWeek.Size = New System.Drawing.Size(45, 17)
        Me.optLastWeek.TabIndex = 4
        Me.optLastWeek.Text = "Last"
        Me.optLastWeek.UseVisualStyleBackColor = True
        '
        'opt3rdWeek
        '
        Me.opt3rdWeek.AutoSize = True
        Me.opt3rdWeek.Location = New System.Drawing.Point(105, 10)
        Me.opt3rdWeek.Name = "opt3rdWeek"
        Me.opt3rdWeek.Size = New System.Drawing.Size(40, 17)
        Me.opt3rdWeek.TabIndex = 2
        Me.opt3rdWeek.Text = "3rd"
        Me.opt3rdWeek.UseVisualStyleBackColor = True
        '
        'opt2ndWeek
        '
        Me.opt2ndWeek.AutoSize = True
        Me.opt2ndWeek.Location = New System.Drawing.Point(56, 10)
        Me.opt2ndWeek.Name = "opt2ndWeek"
        Me.opt2ndWeek.Size = New System.Drawing.Size(43, 17)
        Me.opt2ndWeek.TabIndex = 1
        Me.opt2ndWeek.Text = "2nd"
        Me.opt2ndWeek.UseVisualStyleBackColor = True
        '
        'opt1stWeek
        '
        Me.opt1stWeek.AutoSize = True
        Me.opt1stWeek.Location = New System.Drawing.Point(11, 10)
        Me.opt1stWeek.Name = "opt1stWeek"
        Me.opt1stWeek.Size = New System.Drawing.Size(39, 17)
        Me.opt1stWeek.TabIndex = 0
        Me.opt1stWeek.Text = "1st"
        Me.opt1stWeek.UseVisualStyleBackColor = True
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(237, 183)
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(455, 62)
        Me.txtComments.TabIndex = 15
        '
        'chkAvoidSunday
        '
        Me.chkAvoidSunday.AutoSize = True
        Me.chkAvoidSunday.Location = New System.Drawing.Point(424, 91)
        Me.chkAvoidSunday.Name = "chkAvoidSunday"
        Me.chkAvoidSunday.Size = New System.Drawing.Size(156, 17)
        Me.chkAvoidSunday.TabIndex = 8
        Me.chkAvoidSunday.Text = "Avoid Sunday (Sun -> Mon)"
        Me.ToolTip1.SetToolTip(Me.chkAvoidSunday, "Transaction Moved from Sunday to Monday")
        Me.chkAvoidSunday.UseVisualStyleBackColor = True
        '
        'optDisabled
        '
        Me.optDisabled.AutoSize = True
        Me.optDisabled.Location = New System.Drawing.Point(76, 15)
        Me.optDisabled.Name = "optDisabled"
        Me.optDisabled.Size = New System.Drawing.Size(66, 17)
        Me.optDisabled.TabIndex = 19
        Me.optDisabled.TabStop = True
        Me.optDisabled.Text = "Disabled"
        Me.ToolTip1.SetToolTip(Me.optDisabled, "Item is disabled")
        Me.optDisabled.UseVisualStyleBackColor = True
        '
        'optNormal
        '
        Me.optNormal.AutoSize = True
        Me.optNormal.Location = New System.Drawing.Point(7, 15)
        Me.optNormal.Name = "optNormal"
        Me.optNormal.Size = New System.Drawing.Size(58, 17)
        Me.optNormal.TabIndex = 17
        Me.optNormal.TabStop = True
        Me.optNormal.Text = "Normal"
        Me.ToolTip1.SetToolTip(Me.optNormal, "Normal item")
        Me.optNormal.UseVisualStyleBackColor = True
        '
        'gbComments
        '
        Me.gbComments.Controls.Add(Me.optNormal)
        Me.gbComments.Controls.Add(Me.optDisabled)
        Me.gbComments.Location = New System.Drawing.Point(237, 253)
        Me.gbComments.Name = "gbComments"
        Me.gbComments.Size = New System.Drawing.Size(149, 38)
        Me.gbComments.TabIndex = 16
        Me.gbComments.TabStop = False
        Me.gbComments.Text = "Mode"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(237, 167)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Comments"
        '
        'dlgEditBudgetItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(705, 301)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.gbComments)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cboOffset)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.gbWeekofMonth)
        Me.Controls.Add(Me.chkLastWeekOfMonth)
        Me.Controls.Add(Me.chkSameWeekandDay)
        Me.Controls.Add(Me.chkAvoidSunday)
        Me.Controls.Add(Me.chkAvoidSaturday)
        Me.Controls.Add(Me.chkVariableAmount)
        Me.Controls.Add(Me.gbHowOften)
        Me.Controls.Add(Me.lblVariableAmount)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtAmount2)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.gbType)
        Me.Controls.Add(Me.cmdEndDate)
        Me.Controls.Add(Me.cmdStartDate)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgEditBudgetItem"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Budget Item"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.gbType.ResumeLayout(False)
        Me.gbType.PerformLayout()
        Me.gbHowOften.ResumeLayout(False)
        Me.gbHowOften.PerformLayout()
        Me.gbWeekofMonth.ResumeLayout(False)
        Me.gbWeekofMonth.PerformLayout()
        Me.gbComments.ResumeLayout(False)
        Me.gbComments.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents cmdStartDate As System.Windows.Forms.Button
    Friend WithEvents cmdEndDate As System.Windows.Forms.Button
    Friend WithEvents gbType As System.Windows.Forms.GroupBox
    Friend WithEvents optPOS As System.Windows.Forms.RadioButton
    Friend WithEvents optManual As System.Windows.Forms.RadioButton
    Friend WithEvents optDeposit As System.Windows.Forms.RadioButton
    Friend WithEvents optBudget As System.Windows.Forms.RadioButton
    Friend WithEvents optAutomatic As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtOtherType As System.Windows.Forms.TextBox
    Friend WithEvents optOther As System.Windows.Forms.RadioButton
    Friend WithEvents optTransfer As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblVariableAmount As System.Windows.Forms.Label
    Friend WithEvents gbHowOften As System.Windows.Forms.GroupBox
    Friend WithEvents optYearly As System.Windows.Forms.RadioButton
    Friend WithEvents optMonthly As System.Windows.Forms.RadioButton
    Friend WithEvents optWeekly As System.Windows.Forms.RadioButton
    Friend WithEvents optOnce As System.Windows.Forms.RadioButton
    Friend WithEvents chkVariableAmount As System.Windows.Forms.CheckBox
    Friend WithEvents chkAvoidSaturday As System.Windows.Forms.CheckBox
    Friend WithEvents chkSameWeekandDay As System.Windows.Forms.CheckBox
    Friend WithEvents chkLastWeekOfMonth As System.Windows.Forms.CheckBox
    Friend WithEvents gbWeekofMonth As System.Windows.Forms.GroupBox
    Friend WithEvents opt4thWeek As System.Windows.Forms.RadioButton
    Friend WithEvents optLastWeek As System.Windows.Forms.RadioButton
    Friend WithEvents opt3rdWeek As System.Windows.Forms.RadioButton
    Friend WithEvents opt2ndWeek As System.Windows.Forms.RadioButton
    Friend WithEvents opt1stWeek As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboOffset As System.Windows.Forms.ComboBox
    Friend WithEvents cboMultiplier As System.Windows.Forms.ComboBox
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents optDaily As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkAvoidSunday As System.Windows.Forms.CheckBox
    Friend WithEvents optNormal As System.Windows.Forms.RadioButton
    Friend WithEvents optDisabled As System.Windows.Forms.RadioButton
    Friend WithEvents gbComments As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents optWithdraw As System.Windows.Forms.RadioButton
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
