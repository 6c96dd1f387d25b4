<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgAddBIWizard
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgAddBIWizard))
        Me.TC = New System.Windows.Forms.TabControl()
        Me.tpSelectCategory = New System.Windows.Forms.TabPage()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.btnDeleteCategory = New System.Windows.Forms.Button()
        Me.btnAddCategory = New System.Windows.Forms.Button()
        Me.txtCategory = New System.Windows.Forms.TextBox()
        Me.lstCategories = New System.Windows.Forms.ListBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.tpDescription = New System.Windows.Forms.TabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tpType = New System.Windows.Forms.TabPage()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.gbType = New System.Windows.Forms.GroupBox()
        Me.txtOtherType = New System.Windows.Forms.TextBox()
        Me.optOther = New System.Windows.Forms.RadioButton()
        Me.optTransfer = New System.Windows.Forms.RadioButton()
        Me.optWithdraw = New System.Windows.Forms.RadioButton()
        Me.optPOS = New System.Windows.Forms.RadioButton()
        Me.optManual = New System.Windows.Forms.RadioButton()
        Me.optDeposit = New System.Windows.Forms.RadioButton()
        Me.optBudget = New System.Windows.Forms.RadioButton()
        Me.optAutomatic = New System.Windows.Forms.RadioButton()
        Me.tpDates = New System.Windows.Forms.TabPage()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboOffset = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdStartingDate = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tpEndingDate = New System.Windows.Forms.TabPage()
        Me.cmdEndingDate = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tpFrequency = New System.Windows.Forms.TabPage()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.gbHowOften = New System.Windows.Forms.GroupBox()
        Me.optYearly = New System.Windows.Forms.RadioButton()
        Me.optMonthly = New System.Windows.Forms.RadioButton()
        Me.optDaily = New System.Windows.Forms.RadioButton()
        Me.optWeekly = New System.Windows.Forms.RadioButton()
        Me.optOnce = New System.Windows.Forms.RadioButton()
        Me.cboMultiplier = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.tpDayOfWeek = New System.Windows.Forms.TabPage()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chkLastWeekOfMonth = New System.Windows.Forms.CheckBox()
        Me.chkSameWeekandDay = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.chkAvoidSunday = New System.Windows.Forms.CheckBox()
        Me.chkAvoidSaturday = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tpAmount = New System.Windows.Forms.TabPage()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lblVariableAmount = New System.Windows.Forms.Label()
        Me.txtAmount = New System.Windows.Forms.TextBox()
        Me.txtAmount2 = New System.Windows.Forms.TextBox()
        Me.gbWeekofMonth = New System.Windows.Forms.GroupBox()
        Me.opt4thWeek = New System.Windows.Forms.RadioButton()
        Me.optLastWeek = New System.Windows.Forms.RadioButton()
        Me.opt3rdWeek = New System.Windows.Forms.RadioButton()
        Me.opt2ndWeek = New System.Windows.Forms.RadioButton()
        Me.opt1stWeek = New System.Windows.Forms.RadioButton()
        Me.chkVariableAmount = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.tpFinish = New System.Windows.Forms.TabPage()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.cmdAddItem = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.cmdPrevious = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.TC.SuspendLayout()
        Me.tpSelectCategory.SuspendLayout()
        Me.tpDescription.SuspendLayout()
        Me.tpType.SuspendLayout()
        Me.gbType.SuspendLayout()
        Me.tpDates.SuspendLayout()
        Me.tpEndingDate.SuspendLayout()
        Me.tpFrequency.SuspendLayout()
        Me.gbHowOften.SuspendLayout()
        Me.tpDayOfWeek.SuspendLayout()
        Me.tpAmount.SuspendLayout()
        Me.gbWeekofMonth.SuspendLayout()
        Me.tpFinish.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TC
        '
        Me.TC.Controls.Add(Me.tpSelectCategory)
        Me.TC.Controls.Add(Me.tpDescription)
        Me.TC.Controls.Add(Me.tpType)
        Me.TC.Controls.Add(Me.tpDates)
        Me.TC.Controls.Add(Me.tpEndingDate)
        Me.TC.Controls.Add(Me.tpFrequency)
        Me.TC.Controls.Add(Me.tpDayOfWeek)
        Me.TC.Controls.Add(Me.tpAmount)
        Me.TC.Controls.Add(Me.tpFinish)
        Me.TC.Location = New System.Drawing.Point(1, 0)
        Me.TC.Name = "TC"
        Me.TC.SelectedIndex = 0
        Me.TC.Size = New System.Drawing.Size(650, 216)
        Me.TC.TabIndex = 0
        '
        'tpSelectCategory
        '
        Me.tpSelectCategory.Controls.Add(Me.Label32)
        Me.tpSelectCategory.Controls.Add(Me.btnDeleteCategory)
        Me.tpSelectCategory.Controls.Add(Me.btnAddCategory)
        Me.tpSelectCategory.Controls.Add(Me.txtCategory)
        Me.tpSelectCategory.Controls.Add(Me.lstCategories)
        Me.tpSelectCategory.Controls.Add(Me.Label21)
        Me.tpSelectCategory.Controls.Add(Me.Label22)
        Me.tpSelectCategory.Location = New System.Drawing.Point(4, 22)
        Me.tpSelectCategory.Name = "tpSelectCategory"
        Me.tpSelectCategory.Padding = New System.Windows.Forms.Padding(3)
        Me.tpSelectCategory.Size = New System.Drawing.Size(642, 190)
        Me.tpSelectCategory.TabIndex = 7
        Me.tpSelectCategory.Text = "Category"
        Me.tpSelectCategory.ToolTipText = "Category"
        Me.tpSelectCategory.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(460, 56)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(105, 13)
        Me.Label32.TabIndex = 8
        Me.Label32.Text = "Add a New Category"
        '
        'btnDeleteCategory
        '
        Me.btnDeleteCategory.Location = New System.Drawing.Point(232, 76)
        Me.btnDeleteCategory.Name = "btnDeleteCategory"
        Me.btnDeleteCategory.Size = New System.Drawing.Size(103, 23)
        Me.btnDeleteCategory.TabIndex = 7
        Me.btnDeleteCategory.Text = "Delete a Category"
        Me.ToolTip1.SetToolTip(Me.btnDeleteCategory, "Delete Selected Category")
        Me.btnDeleteCategory.UseVisualStyleBackColor = True
        '
        'btnAddCategory
        '
        Me.btnAddCategory.Location = New System.Drawing.Point(462, 114)
        Me.btnAddCategory.Name = "btnAddCategory"
        Me.btnAddCategory.Size = New System.Drawing.Size(103, 23)
        Me.btnAddCategory.TabIndex = 7
        Me.btnAddCategory.Text = "Add Category"
        Me.ToolTip1.SetToolTip(Me.btnAddCategory, "Add a New Category")
        Me.btnAddCategory.UseVisualStyleBackColor = True
        '
        'txtCategory
        '
        Me.txtCategory.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCategory.Location = New System.Drawing.Point(405, 76)
        Me.txtCategory.Multiline = True
        Me.txtCategory.Name = "txtCategory"
        Me.txtCategory.Size = New System.Drawing.Size(218, 32)
        Me.txtCategory.TabIndex = 6
        '
        'lstCategories
        '
        Me.lstCategories.FormattingEnabled = True
        Me.lstCategories.Location = New System.Drawing.Point(20, 56)
        Me.lstCategories.Name = "lstCategories"
        Me.lstCategories.Size = New System.Drawing.Size(206, 69)
        Me.lstCategories.TabIndex = 5
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(20, 132)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(320, 45)
        Me.Label21.TabIndex = 4
        Me.Label21.Text = "On each tab, press the Next button to proceed to the next tab.  Press the Previous" & _
            " button to return to a tab and make a change.  Or, you may click on the tab its" & _
            "elf."
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(20, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(566, 37)
        Me.Label22.TabIndex = 2
        Me.Label22.Text = resources.GetString("Label22.Text")
        '
        'tpDescription
        '
        Me.tpDescription.Controls.Add(Me.Label4)
        Me.tpDescription.Controls.Add(Me.Label3)
        Me.tpDescription.Controls.Add(Me.txtComments)
        Me.tpDescription.Controls.Add(Me.Label2)
        Me.tpDescription.Controls.Add(Me.txtDescription)
        Me.tpDescription.Controls.Add(Me.Label1)
        Me.tpDescription.Location = New System.Drawing.Point(4, 22)
        Me.tpDescription.Name = "tpDescription"
        Me.tpDescription.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDescription.Size = New System.Drawing.Size(642, 190)
        Me.tpDescription.TabIndex = 0
        Me.tpDescription.Text = "Description"
        Me.tpDescription.ToolTipText = "Description"
        Me.tpDescription.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Comments"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Description"
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(20, 115)
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(426, 61)
        Me.txtComments.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(20, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(615, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Enter additional information that will help you remember what this item is or why" & _
            " it is different from another item with a similar name."
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(20, 48)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(302, 20)
        Me.txtDescription.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(414, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Enter the description of this item the way you think it will appear in your bank " & _
            "statement"
        '
        'tpType
        '
        Me.tpType.Controls.Add(Me.Label31)
        Me.tpType.Controls.Add(Me.Label30)
        Me.tpType.Controls.Add(Me.Label33)
        Me.tpType.Controls.Add(Me.Label29)
        Me.tpType.Controls.Add(Me.Label28)
        Me.tpType.Controls.Add(Me.Label27)
        Me.tpType.Controls.Add(Me.Label26)
        Me.tpType.Controls.Add(Me.Label25)
        Me.tpType.Controls.Add(Me.Label24)
        Me.tpType.Controls.Add(Me.gbType)
        Me.tpType.Location = New System.Drawing.Point(4, 22)
        Me.tpType.Name = "tpType"
        Me.tpType.Size = New System.Drawing.Size(642, 190)
        Me.tpType.TabIndex = 8
        Me.tpType.Text = "Type"
        Me.tpType.ToolTipText = "Type"
        Me.tpType.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(215, 140)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(155, 13)
        Me.Label31.TabIndex = 14
        Me.Label31.Text = "Other - Enter a Type designator"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(215, 125)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(185, 13)
        Me.Label30.TabIndex = 13
        Me.Label30.Text = "Transfer - Transfer between accounts"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(215, 110)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(139, 13)
        Me.Label33.TabIndex = 12
        Me.Label33.Text = "W - Withdraw; cash or ATM"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(215, 95)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(207, 13)
        Me.Label29.TabIndex = 12
        Me.Label29.Text = "POS - Point of Sale; credit card; debit card"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(215, 80)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(235, 13)
        Me.Label28.TabIndex = 11
        Me.Label28.Text = "Manual - Action is required to make this payment"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(215, 65)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(307, 13)
        Me.Label27.TabIndex = 10
        Me.Label27.Text = "Deposit - the only type of transaction that increases the balance"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(215, 50)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(255, 13)
        Me.Label26.TabIndex = 9
        Me.Label26.Text = "Budget - Generic; write a check; withdraw cash; etc."
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(215, 35)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(304, 13)
        Me.Label25.TabIndex = 8
        Me.Label25.Text = "Automatic - No action required; automatic payment or withdrawl"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(200, 17)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(149, 13)
        Me.Label24.TabIndex = 7
        Me.Label24.Text = "Select the Type of transaction"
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
        Me.gbType.Location = New System.Drawing.Point(20, 8)
        Me.gbType.Name = "gbType"
        Me.gbType.Size = New System.Drawing.Size(174, 116)
        Me.gbType.TabIndex = 6
        Me.gbType.TabStop = False
        Me.gbType.Text = "Type"
        Me.ToolTip1.SetToolTip(Me.gbType, "Select Transaction Code")
        '
        'txtOtherType
        '
        Me.txtOtherType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOtherType.Location = New System.Drawing.Point(134, 88)
        Me.txtOtherType.MaxLength = 1
        Me.txtOtherType.Name = "txtOtherType"
        Me.txtOtherType.Size = New System.Drawing.Size(20, 20)
        Me.txtOtherType.TabIndex = 7
        Me.txtOtherType.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtOtherType, "Other Transaction Type")
        '
        'optOther
        '
        Me.optOther.AutoSize = True
        Me.optOther.Location = New System.Drawing.Point(84, 88)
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
        Me.optTransfer.Location = New System.Drawing.Point(84, 65)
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
        Me.optWithdraw.Location = New System.Drawing.Point(84, 42)
        Me.optWithdraw.Name = "optWithdraw"
        Me.optWithdraw.Size = New System.Drawing.Size(70, 17)
        Me.optWithdraw.TabIndex = 4
        Me.optWithdraw.TabStop = True
        Me.optWithdraw.Text = "&Withdraw"
        Me.ToolTip1.SetToolTip(Me.optWithdraw, "Withdraw")
        Me.optWithdraw.UseVisualStyleBackColor = True
        '
        'optPOS
        '
        Me.optPOS.AutoSize = True
        Me.optPOS.Location = New System.Drawing.Point(84, 19)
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
        'tpDates
        '
        Me.tpDates.Controls.Add(Me.Label8)
        Me.tpDates.Controls.Add(Me.cboOffset)
        Me.tpDates.Controls.Add(Me.Label7)
        Me.tpDates.Controls.Add(Me.Label6)
        Me.tpDates.Controls.Add(Me.cmdStartingDate)
        Me.tpDates.Controls.Add(Me.Label5)
        Me.tpDates.Location = New System.Drawing.Point(4, 22)
        Me.tpDates.Name = "tpDates"
        Me.tpDates.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDates.Size = New System.Drawing.Size(642, 190)
        Me.tpDates.TabIndex = 1
        Me.tpDates.Text = "Starting Date"
        Me.tpDates.ToolTipText = "Starting Date"
        Me.tpDates.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(20, 134)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(163, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Days Before / After Starting Date"
        '
        'cboOffset
        '
        Me.cboOffset.FormattingEnabled = True
        Me.cboOffset.Location = New System.Drawing.Point(20, 149)
        Me.cboOffset.Name = "cboOffset"
        Me.cboOffset.Size = New System.Drawing.Size(58, 21)
        Me.cboOffset.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(20, 101)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(597, 31)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = resources.GetString("Label7.Text")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Starting Date"
        '
        'cmdStartingDate
        '
        Me.cmdStartingDate.Location = New System.Drawing.Point(20, 63)
        Me.cmdStartingDate.Name = "cmdStartingDate"
        Me.cmdStartingDate.Size = New System.Drawing.Size(103, 32)
        Me.cmdStartingDate.TabIndex = 1
        Me.cmdStartingDate.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(20, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(616, 31)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = resources.GetString("Label5.Text")
        '
        'tpEndingDate
        '
        Me.tpEndingDate.Controls.Add(Me.cmdEndingDate)
        Me.tpEndingDate.Controls.Add(Me.Label10)
        Me.tpEndingDate.Controls.Add(Me.Label9)
        Me.tpEndingDate.Location = New System.Drawing.Point(4, 22)
        Me.tpEndingDate.Name = "tpEndingDate"
        Me.tpEndingDate.Padding = New System.Windows.Forms.Padding(3)
        Me.tpEndingDate.Size = New System.Drawing.Size(642, 190)
        Me.tpEndingDate.TabIndex = 2
        Me.tpEndingDate.Text = "Ending Date"
        Me.tpEndingDate.ToolTipText = "Ending Date"
        Me.tpEndingDate.UseVisualStyleBackColor = True
        '
        'cmdEndingDate
        '
        Me.cmdEndingDate.Location = New System.Drawing.Point(20, 72)
        Me.cmdEndingDate.Name = "cmdEndingDate"
        Me.cmdEndingDate.Size = New System.Drawing.Size(82, 28)
        Me.cmdEndingDate.TabIndex = 2
        Me.cmdEndingDate.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(20, 54)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(66, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Ending Date"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(20, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(604, 45)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = resources.GetString("Label9.Text")
        '
        'tpFrequency
        '
        Me.tpFrequency.Controls.Add(Me.Label18)
        Me.tpFrequency.Controls.Add(Me.Label16)
        Me.tpFrequency.Controls.Add(Me.Label14)
        Me.tpFrequency.Controls.Add(Me.gbHowOften)
        Me.tpFrequency.Controls.Add(Me.cboMultiplier)
        Me.tpFrequency.Controls.Add(Me.Label13)
        Me.tpFrequency.Location = New System.Drawing.Point(4, 22)
        Me.tpFrequency.Name = "tpFrequency"
        Me.tpFrequency.Padding = New System.Windows.Forms.Padding(3)
        Me.tpFrequency.Size = New System.Drawing.Size(642, 190)
        Me.tpFrequency.TabIndex = 4
        Me.tpFrequency.Text = "HowOften"
        Me.tpFrequency.ToolTipText = "How Often"
        Me.tpFrequency.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(220, 100)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(394, 80)
        Me.Label18.TabIndex = 28
        Me.Label18.Text = resources.GetString("Label18.Text")
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(220, 46)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(394, 47)
        Me.Label16.TabIndex = 26
        Me.Label16.Text = resources.GetString("Label16.Text")
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(125, 48)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(48, 13)
        Me.Label14.TabIndex = 25
        Me.Label14.Text = "Multiplier"
        '
        'gbHowOften
        '
        Me.gbHowOften.Controls.Add(Me.optYearly)
        Me.gbHowOften.Controls.Add(Me.optMonthly)
        Me.gbHowOften.Controls.Add(Me.optDaily)
        Me.gbHowOften.Controls.Add(Me.optWeekly)
        Me.gbHowOften.Controls.Add(Me.optOnce)
        Me.gbHowOften.Location = New System.Drawing.Point(26, 50)
        Me.gbHowOften.Name = "gbHowOften"
        Me.gbHowOften.Size = New System.Drawing.Size(77, 126)
        Me.gbHowOften.TabIndex = 7
        Me.gbHowOften.TabStop = False
        Me.gbHowOften.Text = "How Often"
        Me.ToolTip1.SetToolTip(Me.gbHowOften, "Transaction Frequency")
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
        'cboMultiplier
        '
        Me.cboMultiplier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMultiplier.DropDownWidth = 52
        Me.cboMultiplier.FormattingEnabled = True
        Me.cboMultiplier.Location = New System.Drawing.Point(125, 69)
        Me.cboMultiplier.Name = "cboMultiplier"
        Me.cboMultiplier.Size = New System.Drawing.Size(54, 21)
        Me.cboMultiplier.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.cboMultiplier, "Multiply the Time Between Transactions")
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(23, 15)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(600, 32)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = resources.GetString("Label13.Text")
        '
        'tpDayOfWeek
        '
        Me.tpDayOfWeek.Controls.Add(Me.Label15)
        Me.tpDayOfWeek.Controls.Add(Me.chkLastWeekOfMonth)
        Me.tpDayOfWeek.Controls.Add(Me.chkSameWeekandDay)
        Me.tpDayOfWeek.Controls.Add(Me.Label12)
        Me.tpDayOfWeek.Controls.Add(Me.chkAvoidSunday)
        Me.tpDayOfWeek.Controls.Add(Me.chkAvoidSaturday)
        Me.tpDayOfWeek.Controls.Add(Me.Label11)
        Me.tpDayOfWeek.Location = New System.Drawing.Point(4, 22)
        Me.tpDayOfWeek.Name = "tpDayOfWeek"
        Me.tpDayOfWeek.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDayOfWeek.Size = New System.Drawing.Size(642, 190)
        Me.tpDayOfWeek.TabIndex = 3
        Me.tpDayOfWeek.Text = "Day of Week"
        Me.tpDayOfWeek.ToolTipText = "Day of Week"
        Me.tpDayOfWeek.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(20, 138)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(600, 30)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = resources.GetString("Label15.Text")
        '
        'chkLastWeekOfMonth
        '
        Me.chkLastWeekOfMonth.AutoSize = True
        Me.chkLastWeekOfMonth.Location = New System.Drawing.Point(175, 108)
        Me.chkLastWeekOfMonth.Name = "chkLastWeekOfMonth"
        Me.chkLastWeekOfMonth.Size = New System.Drawing.Size(123, 17)
        Me.chkLastWeekOfMonth.TabIndex = 17
        Me.chkLastWeekOfMonth.Text = "Last Week of Month"
        Me.ToolTip1.SetToolTip(Me.chkLastWeekOfMonth, "Transaction Happens Same Day of Week on Last Week of the Month")
        Me.chkLastWeekOfMonth.UseVisualStyleBackColor = True
        '
        'chkSameWeekandDay
        '
        Me.chkSameWeekandDay.AutoSize = True
        Me.chkSameWeekandDay.Location = New System.Drawing.Point(20, 109)
        Me.chkSameWeekandDay.Name = "chkSameWeekandDay"
        Me.chkSameWeekandDay.Size = New System.Drawing.Size(128, 17)
        Me.chkSameWeekandDay.TabIndex = 16
        Me.chkSameWeekandDay.Text = "Same Week and Day"
        Me.ToolTip1.SetToolTip(Me.chkSameWeekandDay, "Transaction Happens Same Day of Week and Same Week of the Month")
        Me.chkSameWeekandDay.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(20, 84)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(487, 13)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "Does a montly transaction need to be on the same day of the week and the same wee" & _
            "k of the month?"
        '
        'chkAvoidSunday
        '
        Me.chkAvoidSunday.AutoSize = True
        Me.chkAvoidSunday.Location = New System.Drawing.Point(175, 57)
        Me.chkAvoidSunday.Name = "chkAvoidSunday"
        Me.chkAvoidSunday.Size = New System.Drawing.Size(156, 17)
        Me.chkAvoidSunday.TabIndex = 14
        Me.chkAvoidSunday.Text = "Avoid Sunday (Sun -> Mon)"
        Me.ToolTip1.SetToolTip(Me.chkAvoidSunday, "Transaction Moved from Sunday to Monday")
        Me.chkAvoidSunday.UseVisualStyleBackColor = True
        '
        'chkAvoidSaturday
        '
        Me.chkAvoidSaturday.AutoSize = True
        Me.chkAvoidSaturday.Location = New System.Drawing.Point(20, 57)
        Me.chkAvoidSaturday.Name = "chkAvoidSaturday"
        Me.chkAvoidSaturday.Size = New System.Drawing.Size(149, 17)
        Me.chkAvoidSaturday.TabIndex = 13
        Me.chkAvoidSaturday.Text = "Avoid Saturday (Sat -> Fri)"
        Me.ToolTip1.SetToolTip(Me.chkAvoidSaturday, "Transaction Moved from Saturday to Friday")
        Me.chkAvoidSaturday.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(20, 13)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(608, 44)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = resources.GetString("Label11.Text")
        '
        'tpAmount
        '
        Me.tpAmount.Controls.Add(Me.Label23)
        Me.tpAmount.Controls.Add(Me.lblVariableAmount)
        Me.tpAmount.Controls.Add(Me.txtAmount)
        Me.tpAmount.Controls.Add(Me.txtAmount2)
        Me.tpAmount.Controls.Add(Me.gbWeekofMonth)
        Me.tpAmount.Controls.Add(Me.chkVariableAmount)
        Me.tpAmount.Controls.Add(Me.Label17)
        Me.tpAmount.Location = New System.Drawing.Point(4, 22)
        Me.tpAmount.Name = "tpAmount"
        Me.tpAmount.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAmount.Size = New System.Drawing.Size(642, 190)
        Me.tpAmount.TabIndex = 5
        Me.tpAmount.Text = "Amount"
        Me.tpAmount.ToolTipText = "Amount"
        Me.tpAmount.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(20, 14)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(211, 13)
        Me.Label23.TabIndex = 15
        Me.Label23.Text = "Enter the regular amount of the transaction."
        '
        'lblVariableAmount
        '
        Me.lblVariableAmount.AutoSize = True
        Me.lblVariableAmount.Location = New System.Drawing.Point(378, 109)
        Me.lblVariableAmount.Name = "lblVariableAmount"
        Me.lblVariableAmount.Size = New System.Drawing.Size(84, 13)
        Me.lblVariableAmount.TabIndex = 14
        Me.lblVariableAmount.Text = "Variable Amount"
        '
        'txtAmount
        '
        Me.txtAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAmount.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmount.Location = New System.Drawing.Point(20, 39)
        Me.txtAmount.MaxLength = 11
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(100, 25)
        Me.txtAmount.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.txtAmount, "Regular amount of transaction")
        Me.txtAmount.WordWrap = False
        '
        'txtAmount2
        '
        Me.txtAmount2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAmount2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmount2.Location = New System.Drawing.Point(380, 130)
        Me.txtAmount2.MaxLength = 11
        Me.txtAmount2.Name = "txtAmount2"
        Me.txtAmount2.Size = New System.Drawing.Size(100, 25)
        Me.txtAmount2.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.txtAmount2, "Substitute This Amount on Selected Week of Month")
        Me.txtAmount2.WordWrap = False
        '
        'gbWeekofMonth
        '
        Me.gbWeekofMonth.Controls.Add(Me.opt4thWeek)
        Me.gbWeekofMonth.Controls.Add(Me.optLastWeek)
        Me.gbWeekofMonth.Controls.Add(Me.opt3rdWeek)
        Me.gbWeekofMonth.Controls.Add(Me.opt2ndWeek)
        Me.gbWeekofMonth.Controls.Add(Me.opt1stWeek)
        Me.gbWeekofMonth.Location = New System.Drawing.Point(118, 124)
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
        'chkVariableAmount
        '
        Me.chkVariableAmount.AutoSize = True
        Me.chkVariableAmount.Location = New System.Drawing.Point(20, 135)
        Me.chkVariableAmount.Name = "chkVariableAmount"
        Me.chkVariableAmount.Size = New System.Drawing.Size(103, 17)
        Me.chkVariableAmount.TabIndex = 11
        Me.chkVariableAmount.Text = "Variable Amount"
        Me.ToolTip1.SetToolTip(Me.chkVariableAmount, "Weekly Amount Is Different One Week of the Month")
        Me.chkVariableAmount.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(20, 78)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(600, 32)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "A weekly transaction may need to be a different amount one week of the month.  Se" & _
            "lect the week that is different, and give the amount for that week."
        '
        'tpFinish
        '
        Me.tpFinish.Controls.Add(Me.Label20)
        Me.tpFinish.Controls.Add(Me.cmdExit)
        Me.tpFinish.Controls.Add(Me.Cancel_Button)
        Me.tpFinish.Controls.Add(Me.cmdAddItem)
        Me.tpFinish.Controls.Add(Me.OK_Button)
        Me.tpFinish.Controls.Add(Me.Label19)
        Me.tpFinish.Location = New System.Drawing.Point(4, 22)
        Me.tpFinish.Name = "tpFinish"
        Me.tpFinish.Padding = New System.Windows.Forms.Padding(3)
        Me.tpFinish.Size = New System.Drawing.Size(642, 190)
        Me.tpFinish.TabIndex = 6
        Me.tpFinish.Text = "Finish"
        Me.tpFinish.ToolTipText = "Finish"
        Me.tpFinish.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(25, 102)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(559, 33)
        Me.Label20.TabIndex = 19
        Me.Label20.Text = "If you want the Add Budget Item Wizard to help with another item, press the ""Add " & _
            "Item"" button.  Otherwise, press the Exit button."
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdExit.Location = New System.Drawing.Point(95, 138)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(67, 23)
        Me.cmdExit.TabIndex = 18
        Me.cmdExit.Text = "Exit"
        Me.ToolTip1.SetToolTip(Me.cmdExit, "Exit the Add Budget Item Wizard")
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(92, 56)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 18
        Me.Cancel_Button.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.Cancel_Button, "Cancel Changes")
        '
        'cmdAddItem
        '
        Me.cmdAddItem.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdAddItem.CausesValidation = False
        Me.cmdAddItem.Image = My.Resources.Resources.AddButtonIcon
        Me.cmdAddItem.Location = New System.Drawing.Point(23, 138)
        Me.cmdAddItem.Name = "cmdAddItem"
        Me.cmdAddItem.Size = New System.Drawing.Size(67, 46)
        Me.cmdAddItem.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.cmdAddItem, "Add Item")
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.CausesValidation = False
        Me.OK_Button.Location = New System.Drawing.Point(20, 56)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 17
        Me.OK_Button.Text = "Accept Changes"
        Me.ToolTip1.SetToolTip(Me.OK_Button, "Accept Changes")
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(20, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(564, 34)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "You may review and change your selections.  When you are sure, press the ""Accept"" " & _
            "button.  If you want to cancel the item, press ""Cancel."""
        '
        'cmdNext
        '
        Me.cmdNext.Location = New System.Drawing.Point(119, 3)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(96, 23)
        Me.cmdNext.TabIndex = 5
        Me.cmdNext.Text = "Next"
        Me.ToolTip1.SetToolTip(Me.cmdNext, "Go to Next Step in Defining This Item")
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'cmdPrevious
        '
        Me.cmdPrevious.Location = New System.Drawing.Point(17, 3)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.Size = New System.Drawing.Size(96, 23)
        Me.cmdPrevious.TabIndex = 5
        Me.cmdPrevious.Text = "Previous"
        Me.ToolTip1.SetToolTip(Me.cmdPrevious, "Go to Next Step in Defining This Item")
        Me.cmdPrevious.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(16, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.btnCancel, "Cancel Item")
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.cmdNext)
        Me.Panel2.Controls.Add(Me.cmdPrevious)
        Me.Panel2.Location = New System.Drawing.Point(0, 222)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(223, 39)
        Me.Panel2.TabIndex = 7
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Location = New System.Drawing.Point(541, 221)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(129, 39)
        Me.Panel1.TabIndex = 8
        '
        'dlgAddBIWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(662, 254)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.TC)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgAddBIWizard"
        Me.Text = "Add Budget Item Wizard"
        Me.TC.ResumeLayout(False)
        Me.tpSelectCategory.ResumeLayout(False)
        Me.tpSelectCategory.PerformLayout()
        Me.tpDescription.ResumeLayout(False)
        Me.tpDescription.PerformLayout()
        Me.tpType.ResumeLayout(False)
        Me.tpType.PerformLayout()
        Me.gbType.ResumeLayout(False)
        Me.gbType.PerformLayout()
        Me.tpDates.ResumeLayout(False)
        Me.tpDates.PerformLayout()
        Me.tpEndingDate.ResumeLayout(False)
        Me.tpEndingDate.PerformLayout()
        Me.tpFrequency.ResumeLayout(False)
        Me.tpFrequency.PerformLayout()
        Me.gbHowOften.ResumeLayout(False)
        Me.gbHowOften.PerformLayout()
        Me.tpDayOfWeek.ResumeLayout(False)
        Me.tpDayOfWeek.PerformLayout()
        Me.tpAmount.ResumeLayout(False)
        Me.tpAmount.PerformLayout()
        Me.gbWeekofMonth.ResumeLayout(False)
        Me.gbWeekofMonth.PerformLayout()
        Me.tpFinish.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TC As System.Windows.Forms.TabControl
    Friend WithEvents tpDescription As System.Windows.Forms.TabPage
    Friend WithEvents tpDates As System.Windows.Forms.TabPage
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdStartingDate As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboOffset As System.Windows.Forms.ComboBox
    Friend WithEvents tpEndingDate As System.Windows.Forms.TabPage
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmdEndingDate As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdPrevious As System.Windows.Forms.Button
    Friend WithEvents tpDayOfWeek As System.Windows.Forms.TabPage
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkAvoidSaturday As System.Windows.Forms.CheckBox
    Friend WithEvents chkAvoidSunday As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tpFrequency As System.Windows.Forms.TabPage
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents gbHowOften As System.Windows.Forms.GroupBox
    Friend WithEvents optYearly As System.Windows.Forms.RadioButton
    Friend WithEvents optMonthly As System.Windows.Forms.RadioButton
    Friend WithEvents optDaily As System.Windows.Forms.RadioButton
    Friend WithEvents optWeekly As System.Windows.Forms.RadioButton
    Friend WithEvents optOnce As System.Windows.Forms.RadioButton
    Friend WithEvents cboMultiplier As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents chkLastWeekOfMonth As System.Windows.Forms.CheckBox
    Friend WithEvents chkSameWeekandDay As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents tpAmount As System.Windows.Forms.TabPage
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents chkVariableAmount As System.Windows.Forms.CheckBox
    Friend WithEvents gbWeekofMonth As System.Windows.Forms.GroupBox
    Friend WithEvents opt4thWeek As System.Windows.Forms.RadioButton
    Friend WithEvents optLastWeek As System.Windows.Forms.RadioButton
    Friend WithEvents opt3rdWeek As System.Windows.Forms.RadioButton
    Friend WithEvents opt2ndWeek As System.Windows.Forms.RadioButton
    Friend WithEvents opt1stWeek As System.Windows.Forms.RadioButton
    Friend WithEvents lblVariableAmount As System.Windows.Forms.Label
    Friend WithEvents txtAmount2 As System.Windows.Forms.TextBox
    Friend WithEvents tpFinish As System.Windows.Forms.TabPage
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdAddItem As System.Windows.Forms.Button
    Friend WithEvents tpSelectCategory As System.Windows.Forms.TabPage
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents tpType As System.Windows.Forms.TabPage
    Friend WithEvents gbType As System.Windows.Forms.GroupBox
    Friend WithEvents txtOtherType As System.Windows.Forms.TextBox
    Friend WithEvents optOther As System.Windows.Forms.RadioButton
    Friend WithEvents optTransfer As System.Windows.Forms.RadioButton
    Friend WithEvents optPOS As System.Windows.Forms.RadioButton
    Friend WithEvents optManual As System.Windows.Forms.RadioButton
    Friend WithEvents optDeposit As System.Windows.Forms.RadioButton
    Friend WithEvents optBudget As System.Windows.Forms.RadioButton
    Friend WithEvents optAutomatic As System.Windows.Forms.RadioButton
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents lstCategories As System.Windows.Forms.ListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtCategory As System.Windows.Forms.TextBox
    Friend WithEvents btnDeleteCategory As System.Windows.Forms.Button
    Friend WithEvents btnAddCategory As System.Windows.Forms.Button
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents optWithdraw As System.Windows.Forms.RadioButton
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

End Class
