<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgNewBudgetWizard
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdCreateBudget = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optSaveLater = New System.Windows.Forms.RadioButton
        Me.optSaveNow = New System.Windows.Forms.RadioButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkVacations = New System.Windows.Forms.CheckBox
        Me.chkUtilities = New System.Windows.Forms.CheckBox
        Me.chkTaxes = New System.Windows.Forms.CheckBox
        Me.chkDeposits = New System.Windows.Forms.CheckBox
        Me.chkRents = New System.Windows.Forms.CheckBox
        Me.chkMortgages = New System.Windows.Forms.CheckBox
        Me.chkInsurances = New System.Windows.Forms.CheckBox
        Me.chkGifts = New System.Windows.Forms.CheckBox
        Me.chkTithesAndOfferings = New System.Windows.Forms.CheckBox
        Me.chkYearly = New System.Windows.Forms.CheckBox
        Me.chkMonthly = New System.Windows.Forms.CheckBox
        Me.chkWeekly = New System.Windows.Forms.CheckBox
        Me.chkDaily = New System.Windows.Forms.CheckBox
        Me.chkOnce = New System.Windows.Forms.CheckBox
        Me.chkMemberships = New System.Windows.Forms.CheckBox
        Me.chkCreditCards = New System.Windows.Forms.CheckBox
        Me.chkLoans = New System.Windows.Forms.CheckBox
        Me.chkHolidays = New System.Windows.Forms.CheckBox
        Me.chkBirthdays = New System.Windows.Forms.CheckBox
        Me.cmdSelectAll = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Controls.Add(Me.cmdCreateBudget)
        Me.Panel1.Location = New System.Drawing.Point(339, 288)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(136, 75)
        Me.Panel1.TabIndex = 0
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(0, 37)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(124, 28)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "DO NOT Create New Budget")
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdCreateBudget
        '
        Me.cmdCreateBudget.Location = New System.Drawing.Point(0, 3)
        Me.cmdCreateBudget.Name = "cmdCreateBudget"
        Me.cmdCreateBudget.Size = New System.Drawing.Size(124, 28)
        Me.cmdCreateBudget.TabIndex = 1
        Me.cmdCreateBudget.Text = "Create"
        Me.ToolTip1.SetToolTip(Me.cmdCreateBudget, "Create New Budget")
        Me.cmdCreateBudget.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optSaveLater)
        Me.GroupBox1.Controls.Add(Me.optSaveNow)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(243, 77)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Save New Budget Now or Later"
        '
        'optSaveLater
        '
        Me.optSaveLater.AutoSize = True
        Me.optSaveLater.Location = New System.Drawing.Point(19, 48)
        Me.optSaveLater.Name = "optSaveLater"
        Me.optSaveLater.Size = New System.Drawing.Size(183, 17)
        Me.optSaveLater.TabIndex = 3
        Me.optSaveLater.TabStop = True
        Me.optSaveLater.Text = "I Will Save the New Budget Later"
        Me.optSaveLater.UseVisualStyleBackColor = True
        '
        'optSaveNow
        '
        Me.optSaveNow.AutoSize = True
        Me.optSaveNow.Location = New System.Drawing.Point(19, 25)
        Me.optSaveNow.Name = "optSaveNow"
        Me.optSaveNow.Size = New System.Drawing.Size(190, 17)
        Me.optSaveNow.TabIndex = 0
        Me.optSaveNow.TabStop = True
        Me.optSaveNow.Text = "Please Save the New Budget Now"
        Me.ToolTip1.SetToolTip(Me.optSaveNow, "Click to Select the File Name for the New Budget")
        Me.optSaveNow.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkVacations)
        Me.GroupBox3.Controls.Add(Me.chkUtilities)
        Me.GroupBox3.Controls.Add(Me.chkTaxes)
        Me.GroupBox3.Controls.Add(Me.chkDeposits)
        Me.GroupBox3.Controls.Add(Me.chkRents)
        Me.GroupBox3.Controls.Add(Me.chkMortgages)
        Me.GroupBox3.Controls.Add(Me.chkInsurances)
        Me.GroupBox3.Controls.Add(Me.chkGifts)
        Me.GroupBox3.Controls.Add(Me.chkTithesAndOfferings)
        Me.GroupBox3.Controls.Add(Me.chkYearly)
        Me.GroupBox3.Controls.Add(Me.chkMonthly)
        Me.GroupBox3.Controls.Add(Me.chkWeekly)
        Me.GroupBox3.Controls.Add(Me.chkDaily)
        Me.GroupBox3.Controls.Add(Me.chkOnce)
        Me.GroupBox3.Controls.Add(Me.chkMemberships)
        Me.GroupBox3.Controls.Add(Me.chkCreditCards)
        Me.GroupBox3.Controls.Add(Me.chkLoans)
        Me.GroupBox3.Controls.Add(Me.chkHolidays)
        Me.GroupBox3.Controls.Add(Me.chkBirthdays)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 105)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(318, 204)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Select Major Categories"
        Me.ToolTip1.SetToolTip(Me.GroupBox3, "Select Major Categories for Wizard to Include (You may add others later)")
        '
        'chkVacations
        '
        Me.chkVacations.AutoSize = True
        Me.chkVacations.Location = New System.Drawing.Point(120, 175)
        Me.chkVacations.Name = "chkVacations"
        Me.chkVacations.Size = New System.Drawing.Size(73, 17)
        Me.chkVacations.TabIndex = 1
        Me.chkVacations.Text = "Vacations"
        Me.chkVacations.UseVisualStyleBackColor = True
        '
        'chkUtilities
        '
        Me.chkUtilities.AutoSize = True
        Me.chkUtilities.Location = New System.Drawing.Point(120, 150)
        Me.chkUtilities.Name = "chkUtilities"
        Me.chkUtilities.Size = New System.Drawing.Size(59, 17)
        Me.chkUtilities.TabIndex = 1
        Me.chkUtilities.Text = "Utilities"
        Me.chkUtilities.UseVisualStyleBackColor = True
        '
        'chkTaxes
        '
        Me.chkTaxes.AutoSize = True
        Me.chkTaxes.Location = New System.Drawing.Point(120, 100)
        Me.chkTaxes.Name = "chkTaxes"
        Me.chkTaxes.Size = New System.Drawing.Size(55, 17)
        Me.chkTaxes.TabIndex = 1
        Me.chkTaxes.Text = "Taxes"
        Me.chkTaxes.UseVisualStyleBackColor = True
        '
        'chkDeposits
        '
        Me.chkDeposits.AutoSize = True
        Me.chkDeposits.Checked = True
        Me.chkDeposits.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDeposits.Location = New System.Drawing.Point(10, 75)
        Me.chkDeposits.Name = "chkDeposits"
        Me.chkDeposits.Size = New System.Drawing.Size(67, 17)
        Me.chkDeposits.TabIndex = 0
        Me.chkDeposits.Text = "Deposits"
        Me.chkDeposits.UseVisualStyleBackColor = True
        '
        'chkRents
        '
        Me.chkRents.AutoSize = True
        Me.chkRents.Location = New System.Drawing.Point(120, 75)
        Me.chkRents.Name = "chkRents"
        Me.chkRents.Size = New System.Drawing.Size(54, 17)
        Me.chkRents.TabIndex = 1
        Me.chkRents.Text = "Rents"
        Me.chkRents.UseVisualStyleBackColor = True
        '
        'chkMortgages
        '
        Me.chkMortgages.AutoSize = True
        Me.chkMortgages.Location = New System.Drawing.Point(120, 50)
        Me.chkMortgages.Name = "chkMortgages"
        Me.chkMortgages.Size = New System.Drawing.Size(76, 17)
        Me.chkMortgages.TabIndex = 1
        Me.chkMortgages.Text = "Mortgages"
        Me.chkMortgages.UseVisualStyleBackColor = True
        '
        'chkInsurances
        '
        Me.chkInsurances.AutoSize = True
        Me.chkInsurances.Location = New System.Drawing.Point(10, 150)
        Me.chkInsurances.Name = "chkInsurances"
        Me.chkInsurances.Size = New System.Drawing.Size(78, 17)
        Me.chkInsurances.TabIndex = 1
        Me.chkInsurances.Text = "Insurances"
        Me.chkInsurances.UseVisualStyleBackColor = True
        '
        'chkGifts
        '
        Me.chkGifts.AutoSize = True
        Me.chkGifts.Location = New System.Drawing.Point(10, 100)
        Me.chkGifts.Name = "chkGifts"
        Me.chkGifts.Size = New System.Drawing.Size(47, 17)
        Me.chkGifts.TabIndex = 0
        Me.chkGifts.Text = "Gifts"
        Me.chkGifts.UseVisualStyleBackColor = True
        '
        'chkTithesAndOfferings
        '
        Me.chkTithesAndOfferings.AutoSize = True
        Me.chkTithesAndOfferings.Location = New System.Drawing.Point(120, 125)
        Me.chkTithesAndOfferings.Name = "chkTithesAndOfferings"
        Me.chkTithesAndOfferings.Size = New System.Drawing.Size(109, 17)
        Me.chkTithesAndOfferings.TabIndex = 0
        Me.chkTithesAndOfferings.Text = "Tithes && Offerings"
        Me.chkTithesAndOfferings.UseVisualStyleBackColor = True
        '
        'chkYearly
        '
        Me.chkYearly.AutoSize = True
        Me.chkYearly.Location = New System.Drawing.Point(250, 125)
        Me.chkYearly.Name = "chkYearly"
        Me.chkYearly.Size = New System.Drawing.Size(55, 17)
        Me.chkYearly.TabIndex = 0
        Me.chkYearly.Text = "Yearly"
        Me.ToolTip1.SetToolTip(Me.chkYearly, "Yearly")
        Me.chkYearly.UseVisualStyleBackColor = True
        '
        'chkMonthly
        '
        Me.chkMonthly.AutoSize = True
        Me.chkMonthly.Location = New System.Drawing.Point(250, 100)
        Me.chkMonthly.Name = "chkMonthly"
        Me.chkMonthly.Size = New System.Drawing.Size(63, 17)
        Me.chkMonthly.TabIndex = 0
        Me.chkMonthly.Text = "Monthly"
        Me.ToolTip1.SetToolTip(Me.chkMonthly, "Monthly")
        Me.chkMonthly.UseVisualStyleBackColor = True
        '
        'chkWeekly
        '
        Me.chkWeekly.AutoSize = True
        Me.chkWeekly.Location = New System.Drawing.Point(250, 75)
        Me.chkWeekly.Name = "chkWeekly"
        Me.chkWeekly.Size = New System.Drawing.Size(62, 17)
        Me.chkWeekly.TabIndex = 0
        Me.chkWeekly.Text = "Weekly"
        Me.ToolTip1.SetToolTip(Me.chkWeekly, "Weekly")
        Me.chkWeekly.UseVisualStyleBackColor = True
        '
        'chkDaily
        '
        Me.chkDaily.AutoSize = True
        Me.chkDaily.Location = New System.Drawing.Point(250, 50)
        Me.chkDaily.Name = "chkDaily"
        Me.chkDaily.Size = New System.Drawing.Size(49, 17)
        Me.chkDaily.TabIndex = 0
        Me.chkDaily.Text = "Daily"
        Me.ToolTip1.SetToolTip(Me.chkDaily, "Daily")
        Me.chkDaily.UseVisualStyleBackColor = True
        '
        'chkOnce
        '
        Me.chkOnce.AutoSize = True
        Me.chkOnce.Location = New System.Drawing.Point(250, 25)
        Me.chkOnce.Name = "chkOnce"
        Me.chkOnce.Size = New System.Drawing.Size(52, 17)
        Me.chkOnce.TabIndex = 0
        Me.chkOnce.Text = "Once"
        Me.ToolTip1.SetToolTip(Me.chkOnce, "Once")
        Me.chkOnce.UseVisualStyleBackColor = True
        '
        'chkMemberships
        '
        Me.chkMemberships.AutoSize = True
        Me.chkMemberships.Location = New System.Drawing.Point(120, 25)
        Me.chkMemberships.Name = "chkMemberships"
        Me.chkMemberships.Size = New System.Drawing.Size(88, 17)
        Me.chkMemberships.TabIndex = 0
        Me.chkMemberships.Text = "Memberships"
        Me.chkMemberships.UseVisualStyleBackColor = True
        '
        'chkCreditCards
        '
        Me.chkCreditCards.AutoSize = True
        Me.chkCreditCards.Location = New System.Drawing.Point(10, 50)
        Me.chkCreditCards.Name = "chkCreditCards"
        Me.chkCreditCards.Size = New System.Drawing.Size(80, 17)
        Me.chkCreditCards.TabIndex = 0
        Me.chkCreditCards.Text = "CreditCards"
        Me.chkCreditCards.UseVisualStyleBackColor = True
        '
        'chkLoans
        '
        Me.chkLoans.AutoSize = True
        Me.chkLoans.Location = New System.Drawing.Point(10, 175)
        Me.chkLoans.Name = "chkLoans"
        Me.chkLoans.Size = New System.Drawing.Size(55, 17)
        Me.chkLoans.TabIndex = 0
        Me.chkLoans.Text = "Loans"
        Me.chkLoans.UseVisualStyleBackColor = True
        '
        'chkHolidays
        '
        Me.chkHolidays.AutoSize = True
        Me.chkHolidays.Location = New System.Drawing.Point(10, 125)
        Me.chkHolidays.Name = "chkHolidays"
        Me.chkHolidays.Size = New System.Drawing.Size(66, 17)
        Me.chkHolidays.TabIndex = 0
        Me.chkHolidays.Text = "Holidays"
        Me.chkHolidays.UseVisualStyleBackColor = True
        '
        'chkBirthdays
        '
        Me.chkBirthdays.AutoSize = True
        Me.chkBirthdays.Location = New System.Drawing.Point(10, 25)
        Me.chkBirthdays.Name = "chkBirthdays"
        Me.chkBirthdays.Size = New System.Drawing.Size(69, 17)
        Me.chkBirthdays.TabIndex = 0
        Me.chkBirthdays.Text = "Birthdays"
        Me.chkBirthdays.UseVisualStyleBackColor = True
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.Location = New System.Drawing.Point(14, 319)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Size = New System.Drawing.Size(76, 24)
        Me.cmdSelectAll.TabIndex = 3
        Me.cmdSelectAll.Text = "Select All"
        Me.ToolTip1.SetToolTip(Me.cmdSelectAll, "Select All Major Categories")
        Me.cmdSelectAll.UseVisualStyleBackColor = True
        '
        'dlgNewBudgetWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(472, 358)
        Me.Controls.Add(Me.cmdSelectAll)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgNewBudgetWizard"
        Me.Text = "New Budget Wizard"
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdCreateBudget As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optSaveLater As System.Windows.Forms.RadioButton
    Friend WithEvents optSaveNow As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkVacations As System.Windows.Forms.CheckBox
    Friend WithEvents chkUtilities As System.Windows.Forms.CheckBox
    Friend WithEvents chkTaxes As System.Windows.Forms.CheckBox
    Friend WithEvents chkRents As System.Windows.Forms.CheckBox
    Friend WithEvents chkMortgages As System.Windows.Forms.CheckBox
    Friend WithEvents chkInsurances As System.Windows.Forms.CheckBox
    Friend WithEvents chkCreditCards As System.Windows.Forms.CheckBox
    Friend WithEvents chkLoans As System.Windows.Forms.CheckBox
    Friend WithEvents chkHolidays As System.Windows.Forms.CheckBox
    Friend WithEvents chkBirthdays As System.Windows.Forms.CheckBox
    Friend WithEvents chkDeposits As System.Windows.Forms.CheckBox
    Friend WithEvents chkGifts As System.Windows.Forms.CheckBox
    Friend WithEvents chkTithesAndOfferings As System.Windows.Forms.CheckBox
    Friend WithEvents chkMemberships As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSelectAll As System.Windows.Forms.Button
    Friend WithEvents chkOnce As System.Windows.Forms.CheckBox
    Friend WithEvents chkYearly As System.Windows.Forms.CheckBox
    Friend WithEvents chkMonthly As System.Windows.Forms.CheckBox
    Friend WithEvents chkWeekly As System.Windows.Forms.CheckBox
    Friend WithEvents chkDaily As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
