<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgFindReplace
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpFind = New System.Windows.Forms.TabPage()
        Me.chkFindCaseSensitive = New System.Windows.Forms.CheckBox()
        Me.chkFindSearchHidden = New System.Windows.Forms.CheckBox()
        Me.btnFindCancel = New System.Windows.Forms.Button()
        Me.btnFindFind = New System.Windows.Forms.Button()
        Me.cboFindFind = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tpReplace = New System.Windows.Forms.TabPage()
        Me.chkReplaceCaseSensitive = New System.Windows.Forms.CheckBox()
        Me.chkReplaceSearchHidden = New System.Windows.Forms.CheckBox()
        Me.btnReplaceCancel = New System.Windows.Forms.Button()
        Me.btnReplaceReplace = New System.Windows.Forms.Button()
        Me.btnReplaceReplaceAll = New System.Windows.Forms.Button()
        Me.btnReplaceFind = New System.Windows.Forms.Button()
        Me.cboReplaceReplaceWith = New System.Windows.Forms.ComboBox()
        Me.cboReplaceFind = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tpOptions = New System.Windows.Forms.TabPage()
        Me.gbBIItemType = New System.Windows.Forms.GroupBox()
        Me.optBIOptAll = New System.Windows.Forms.RadioButton()
        Me.optBIOptDisabled = New System.Windows.Forms.RadioButton()
        Me.optBIOptCategory = New System.Windows.Forms.RadioButton()
        Me.optBIOptNormal = New System.Windows.Forms.RadioButton()
        Me.btnOptCancel = New System.Windows.Forms.Button()
        Me.gbATFields = New System.Windows.Forms.GroupBox()
        Me.chkATOptComments = New System.Windows.Forms.CheckBox()
        Me.chkATOptAmount = New System.Windows.Forms.CheckBox()
        Me.chkATOptDescription = New System.Windows.Forms.CheckBox()
        Me.chkATOptDate = New System.Windows.Forms.CheckBox()
        Me.btnOptClearAll = New System.Windows.Forms.Button()
        Me.btnOptSelectAll = New System.Windows.Forms.Button()
        Me.gbBIFields = New System.Windows.Forms.GroupBox()
        Me.chkBIOptAmount2 = New System.Windows.Forms.CheckBox()
        Me.chkBIOptComments = New System.Windows.Forms.CheckBox()
        Me.chkBIOptAmount = New System.Windows.Forms.CheckBox()
        Me.chkBIOptDescription = New System.Windows.Forms.CheckBox()
        Me.chkBIOptEndDate = New System.Windows.Forms.CheckBox()
        Me.chkBIOptStartDate = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.lblReplaceStatus = New System.Windows.Forms.Label()
        Me.lblFindStatus = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.tpFind.SuspendLayout()
        Me.tpReplace.SuspendLayout()
        Me.tpOptions.SuspendLayout()
        Me.gbBIItemType.SuspendLayout()
        Me.gbATFields.SuspendLayout()
        Me.gbBIFields.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpFind)
        Me.TabControl1.Controls.Add(Me.tpReplace)
        Me.TabControl1.Controls.Add(Me.tpOptions)
        Me.TabControl1.Location = New System.Drawing.Point(0, 2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(493, 207)
        Me.TabControl1.TabIndex = 3
        '
        'tpFind
        '
        Me.tpFind.Controls.Add(Me.lblFindStatus)
        Me.tpFind.Controls.Add(Me.chkFindCaseSensitive)
        Me.tpFind.Controls.Add(Me.chkFindSearchHidden)
        Me.tpFind.Controls.Add(Me.btnFindCancel)
        Me.tpFind.Controls.Add(Me.btnFindFind)
        Me.tpFind.Controls.Add(Me.cboFindFind)
        Me.tpFind.Controls.Add(Me.Label1)
        Me.tpFind.Location = New System.Drawing.Point(4, 22)
        Me.tpFind.Name = "tpFind"
        Me.tpFind.Padding = New System.Windows.Forms.Padding(3)
        Me.tpFind.Size = New System.Drawing.Size(485, 181)
        Me.tpFind.TabIndex = 0
        Me.tpFind.Text = "Find"
        Me.tpFind.ToolTipText = "Find Text"
        Me.tpFind.UseVisualStyleBackColor = True
        '
        'chkFindCaseSensitive
        '
        Me.chkFindCaseSensitive.AutoSize = True
        Me.chkFindCaseSensitive.Location = New System.Drawing.Point(10, 52)
        Me.chkFindCaseSensitive.Name = "chkFindCaseSensitive"
        Me.chkFindCaseSensitive.Size = New System.Drawing.Size(96, 17)
        Me.chkFindCaseSensitive.TabIndex = 1
        Me.chkFindCaseSensitive.Text = "Case Sensitive"
        Me.chkFindCaseSensitive.UseVisualStyleBackColor = True
        '
        'chkFindSearchHidden
        '
        Me.chkFindSearchHidden.AutoSize = True
        Me.chkFindSearchHidden.Location = New System.Drawing.Point(10, 69)
        Me.chkFindSearchHidden.Name = "chkFindSearchHidden"
        Me.chkFindSearchHidden.Size = New System.Drawing.Size(121, 17)
        Me.chkFindSearchHidden.TabIndex = 2
        Me.chkFindSearchHidden.Text = "Search Hidden Text"
        Me.ToolTip1.SetToolTip(Me.chkFindSearchHidden, "Search hidden text")
        Me.chkFindSearchHidden.UseVisualStyleBackColor = True
        '
        'btnFindCancel
        '
        Me.btnFindCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnFindCancel.Location = New System.Drawing.Point(346, 72)
        Me.btnFindCancel.Name = "btnFindCancel"
        Me.btnFindCancel.Size = New System.Drawing.Size(69, 21)
        Me.btnFindCancel.TabIndex = 4
        Me.btnFindCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.btnFindCancel, "Cancel Find")
        Me.btnFindCancel.UseVisualStyleBackColor = True
        '
        'btnFindFind
        '
        Me.btnFindFind.Location = New System.Drawing.Point(257, 72)
        Me.btnFindFind.Name = "btnFindFind"
        Me.btnFindFind.Size = New System.Drawing.Size(69, 21)
        Me.btnFindFind.TabIndex = 3
        Me.btnFindFind.Text = "&Find"
        Me.ToolTip1.SetToolTip(Me.btnFindFind, "Find Text")
        Me.btnFindFind.UseVisualStyleBackColor = True
        '
        'cboFindFind
        '
        Me.cboFindFind.FormattingEnabled = True
        Me.cboFindFind.Location = New System.Drawing.Point(10, 27)
        Me.cboFindFind.Name = "cboFindFind"
        Me.cboFindFind.Size = New System.Drawing.Size(405, 21)
        Me.cboFindFind.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Find"
        '
        'tpReplace
        '
        Me.tpReplace.Controls.Add(Me.lblReplaceStatus)
        Me.tpReplace.Controls.Add(Me.chkReplaceCaseSensitive)
        Me.tpReplace.Controls.Add(Me.chkReplaceSearchHidden)
        Me.tpReplace.Controls.Add(Me.btnReplaceCancel)
        Me.tpReplace.Controls.Add(Me.btnReplaceReplace)
        Me.tpReplace.Controls.Add(Me.btnReplaceReplaceAll)
        Me.tpReplace.Controls.Add(Me.btnReplaceFind)
        Me.tpReplace.Controls.Add(Me.cboReplaceReplaceWith)
        Me.tpReplace.Controls.Add(Me.cboReplaceFind)
        Me.tpReplace.Controls.Add(Me.Label3)
        Me.tpReplace.Controls.Add(Me.Label2)
        Me.tpReplace.Location = New System.Drawing.Point(4, 22)
        Me.tpReplace.Name = "tpReplace"
        Me.tpReplace.Padding = New System.Windows.Forms.Padding(3)
        Me.tpReplace.Size = New System.Drawing.Size(485, 181)
        Me.tpReplace.TabIndex = 1
        Me.tpReplace.Text = "Replace"
        Me.tpReplace.ToolTipText = "Replace Text"
        Me.tpReplace.UseVisualStyleBackColor = True
        '
        'chkReplaceCaseSensitive
        '
        Me.chkReplaceCaseSensitive.AutoSize = True
        Me.chkReplaceCaseSensitive.Location = New System.Drawing.Point(10, 100)
        Me.chkReplaceCaseSensitive.Name = "chkReplaceCaseSensitive"
        Me.chkReplaceCaseSensitive.Size = New System.Drawing.Size(96, 17)
        Me.chkReplaceCaseSensitive.TabIndex = 2
        Me.chkReplaceCaseSensitive.Text = "Case Sensitive"
        Me.chkReplaceCaseSensitive.UseVisualStyleBackColor = True
        '
        'chkReplaceSearchHidden
        '
        Me.chkReplaceSearchHidden.AutoSize = True
        Me.chkReplaceSearchHidden.Location = New System.Drawing.Point(10, 117)
        Me.chkReplaceSearchHidden.Name = "chkReplaceSearchHidden"
        Me.chkReplaceSearchHidden.Size = New System.Drawing.Size(121, 17)
        Me.chkReplaceSearchHidden.TabIndex = 3
        Me.chkReplaceSearchHidden.Text = "Search Hidden Text"
        Me.ToolTip1.SetToolTip(Me.chkReplaceSearchHidden, "Search hidden text")
        Me.chkReplaceSearchHidden.UseVisualStyleBackColor = True
        '
        'btnReplaceCancel
        '
        Me.btnReplaceCancel.Location = New System.Drawing.Point(346, 143)
        Me.btnReplaceCancel.Name = "btnReplaceCancel"
        Me.btnReplaceCancel.Size = New System.Drawing.Size(69, 21)
        Me.btnReplaceCancel.TabIndex = 7
        Me.btnReplaceCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.btnReplaceCancel, "Cancel Find")
        Me.btnReplaceCancel.UseVisualStyleBackColor = True
        '
        'btnReplaceReplace
        '
        Me.btnReplaceReplace.Location = New System.Drawing.Point(10, 143)
        Me.btnReplaceReplace.Name = "btnReplaceReplace"
        Me.btnReplaceReplace.Size = New System.Drawing.Size(69, 21)
        Me.btnReplaceReplace.TabIndex = 4
        Me.btnReplaceReplace.Text = "&Replace"
        Me.ToolTip1.SetToolTip(Me.btnReplaceReplace, "Replace")
        Me.btnReplaceReplace.UseVisualStyleBackColor = True
        '
        'btnReplaceReplaceAll
        '
        Me.btnReplaceReplaceAll.Location = New System.Drawing.Point(122, 143)
        Me.btnReplaceReplaceAll.Name = "btnReplaceReplaceAll"
        Me.btnReplaceReplaceAll.Size = New System.Drawing.Size(69, 21)
        Me.btnReplaceReplaceAll.TabIndex = 5
        Me.btnReplaceReplaceAll.Text = "Replace &All"
        Me.ToolTip1.SetToolTip(Me.btnReplaceReplaceAll, "Replace All")
        Me.btnReplaceReplaceAll.UseVisualStyleBackColor = True
        '
        'btnReplaceFind
        '
        Me.btnReplaceFind.Location = New System.Drawing.Point(234, 143)
        Me.btnReplaceFind.Name = "btnReplaceFind"
        Me.btnReplaceFind.Size = New System.Drawing.Size(69, 21)
        Me.btnReplaceFind.TabIndex = 6
        Me.btnReplaceFind.Text = "&Find"
        Me.ToolTip1.SetToolTip(Me.btnReplaceFind, "Find Text")
        Me.btnReplaceFind.UseVisualStyleBackColor = True
        '
        'cboReplaceReplaceWith
        '
        Me.cboReplaceReplaceWith.FormattingEnabled = True
        Me.cboReplaceReplaceWith.Location = New System.Drawing.Point(10, 75)
        Me.cboReplaceReplaceWith.Name = "cboReplaceReplaceWith"
        Me.cboReplaceReplaceWith.Size = New System.Drawing.Size(405, 21)
        Me.cboReplaceReplaceWith.TabIndex = 1
        '
        'cboReplaceFind
        '
        Me.cboReplaceFind.FormattingEnabled = True
        Me.cboReplaceFind.Location = New System.Drawing.Point(10, 24)
        Me.cboReplaceFind.Name = "cboReplaceFind"
        Me.cboReplaceFind.Size = New System.Drawing.Size(405, 21)
        Me.cboReplaceFind.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Replace With"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Find"
        '
        'tpOptions
        '
        Me.tpOptions.Controls.Add(Me.gbBIItemType)
        Me.tpOptions.Controls.Add(Me.btnOptCancel)
        Me.tpOptions.Controls.Add(Me.gbATFields)
        Me.tpOptions.Controls.Add(Me.btnOptClearAll)
        Me.tpOptions.Controls.Add(Me.btnOptSelectAll)
        Me.tpOptions.Controls.Add(Me.gbBIFields)
        Me.tpOptions.Location = New System.Drawing.Point(4, 22)
        Me.tpOptions.Name = "tpOptions"
        Me.tpOptions.Size = New System.Drawing.Size(485, 181)
        Me.tpOptions.TabIndex = 3
        Me.tpOptions.Text = "Search Options"
        Me.tpOptions.ToolTipText = "Search Options"
        Me.tpOptions.UseVisualStyleBackColor = True
        '
        'gbBIItemType
        '
        Me.gbBIItemType.Controls.Add(Me.optBIOptAll)
        Me.gbBIItemType.Controls.Add(Me.optBIOptDisabled)
        Me.gbBIItemType.Controls.Add(Me.optBIOptCategory)
        Me.gbBIItemType.Controls.Add(Me.optBIOptNormal)
        Me.gbBIItemType.Location = New System.Drawing.Point(GB2LEFT, 12)
        Me.gbBIItemType.Name = "gbBIItemType"
        Me.gbBIItemType.Size = New System.Drawing.Size(85, 153)
        Me.gbBIItemType.TabIndex = 9
        Me.gbBIItemType.TabStop = False
        Me.gbBIItemType.Text = "Items"
        Me.ToolTip1.SetToolTip(Me.gbBIItemType, "Choose the mode of items to search")
        '
        'optBIOptAll
        '
        Me.optBIOptAll.AutoSize = True
        Me.optBIOptAll.Location = New System.Drawing.Point(9, 40)
        Me.optBIOptAll.Name = "optBIOptAll"
        Me.optBIOptAll.Size = New System.Drawing.Size(36, 17)
        Me.optBIOptAll.TabIndex = 10
        Me.optBIOptAll.TabStop = True
        Me.optBIOptAll.Text = "All"
        Me.ToolTip1.SetToolTip(Me.optBIOptAll, "Search all items")
        Me.optBIOptAll.UseVisualStyleBackColor = True
        '
        'optBIOptDisabled
        '
        Me.optBIOptDisabled.AutoSize = True
        Me.optBIOptDisabled.Location = New System.Drawing.Point(9, 86)
        Me.optBIOptDisabled.Name = "optBIOptDisabled"
        Me.optBIOptDisabled.Size = New System.Drawing.Size(66, 17)
        Me.optBIOptDisabled.TabIndex = 10
        Me.optBIOptDisabled.TabStop = True
        Me.optBIOptDisabled.Text = "Disabled"
        Me.ToolTip1.SetToolTip(Me.optBIOptDisabled, "Search disabled items")
        Me.optBIOptDisabled.UseVisualStyleBackColor = True
        '
        'optBIOptCategory
        '
        Me.optBIOptCategory.AutoSize = True
        Me.optBIOptCategory.Location = New System.Drawing.Point(9, 63)
        Me.optBIOptCategory.Name = "optBIOptCategory"
        Me.optBIOptCategory.Size = New System.Drawing.Size(67, 17)
        Me.optBIOptCategory.TabIndex = 9
        Me.optBIOptCategory.TabStop = True
        Me.optBIOptCategory.Text = "Category"
        Me.ToolTip1.SetToolTip(Me.optBIOptCategory, "Search category items")
        Me.optBIOptCategory.UseVisualStyleBackColor = True
        '
        'optBIOptNormal
        '
        Me.optBIOptNormal.AutoSize = True
        Me.optBIOptNormal.Location = New System.Drawing.Point(9, 109)
        Me.optBIOptNormal.Name = "optBIOptNormal"
        Me.optBIOptNormal.Size = New System.Drawing.Size(58, 17)
        Me.optBIOptNormal.TabIndex = 8
        Me.optBIOptNormal.TabStop = True
        Me.optBIOptNormal.Text = "Normal"
        Me.ToolTip1.SetToolTip(Me.optBIOptNormal, "Search normal items")
        Me.optBIOptNormal.UseVisualStyleBackColor = True
        '
        'btnOptCancel
        '
        Me.btnOptCancel.Location = New System.Drawing.Point(23, 140)
        Me.btnOptCancel.Name = "btnOptCancel"
        Me.btnOptCancel.Size = New System.Drawing.Size(69, 21)
        Me.btnOptCancel.TabIndex = 14
        Me.btnOptCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.btnOptCancel, "Cancel Find")
        Me.btnOptCancel.UseVisualStyleBackColor = True
        '
        'gbATFields
        '
        Me.gbATFields.Controls.Add(Me.chkATOptComments)
        Me.gbATFields.Controls.Add(Me.chkATOptAmount)
        Me.gbATFields.Controls.Add(Me.chkATOptDescription)
        Me.gbATFields.Controls.Add(Me.chkATOptDate)
        Me.gbATFields.Location = New System.Drawing.Point(353, 12)
        Me.gbATFields.Name = "gbATFields"
        Me.gbATFields.Size = New System.Drawing.Size(119, 153)
        Me.gbATFields.TabIndex = 4
        Me.gbATFields.TabStop = False
        Me.gbATFields.Text = "Search Fields"
        '
        'chkATOptComments
        '
        Me.chkATOptComments.AutoSize = True
        Me.chkATOptComments.Location = New System.Drawing.Point(9, 109)
        Me.chkATOptComments.Name = "chkATOptComments"
        Me.chkATOptComments.Size = New System.Drawing.Size(75, 17)
        Me.chkATOptComments.TabIndex = 11
        Me.chkATOptComments.Text = "Comments"
        Me.chkATOptComments.UseVisualStyleBackColor = True
        '
        'chkATOptAmount
        '
        Me.chkATOptAmount.AutoSize = True
        Me.chkATOptAmount.Location = New System.Drawing.Point(9, 86)
        Me.chkATOptAmount.Name = "chkATOptAmount"
        Me.chkATOptAmount.Size = New System.Drawing.Size(62, 17)
        Me.chkATOptAmount.TabIndex = 10
        Me.chkATOptAmount.Text = "Amount"
        Me.chkATOptAmount.UseVisualStyleBackColor = True
        '
        'chkATOptDescription
        '
        Me.chkATOptDescription.AutoSize = True
        Me.chkATOptDescription.Location = New System.Drawing.Point(9, 63)
        Me.chkATOptDescription.Name = "chkATOptDescription"
        Me.chkATOptDescription.Size = New System.Drawing.Size(79, 17)
        Me.chkATOptDescription.TabIndex = 9
        Me.chkATOptDescription.Text = "Description"
        Me.chkATOptDescription.UseVisualStyleBackColor = True
        '
        'chkATOptDate
        '
        Me.chkATOptDate.AutoSize = True
        Me.chkATOptDate.Location = New System.Drawing.Point(9, 40)
        Me.chkATOptDate.Name = "chkATOptDate"
        Me.chkATOptDate.Size = New System.Drawing.Size(49, 17)
        Me.chkATOptDate.TabIndex = 8
        Me.chkATOptDate.Text = "Date"
        Me.chkATOptDate.UseVisualStyleBackColor = True
        '
        'btnOptClearAll
        '
        Me.btnOptClearAll.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOptClearAll.Location = New System.Drawing.Point(25, 89)
        Me.btnOptClearAll.Name = "btnOptClearAll"
        Me.btnOptClearAll.Size = New System.Drawing.Size(69, 21)
        Me.btnOptClearAll.TabIndex = 13
        Me.btnOptClearAll.Text = "Clear All"
        Me.btnOptClearAll.UseVisualStyleBackColor = True
        '
        'btnOptSelectAll
        '
        Me.btnOptSelectAll.Location = New System.Drawing.Point(25, 47)
        Me.btnOptSelectAll.Name = "btnOptSelectAll"
        Me.btnOptSelectAll.Size = New System.Drawing.Size(69, 21)
        Me.btnOptSelectAll.TabIndex = 12
        Me.btnOptSelectAll.Text = "Select All"
        Me.btnOptSelectAll.UseVisualStyleBackColor = True
        '
        'gbBIFields
        '
        Me.gbBIFields.Controls.Add(Me.chkBIOptAmount2)
        Me.gbBIFields.Controls.Add(Me.chkBIOptComments)
        Me.gbBIFields.Controls.Add(Me.chkBIOptAmount)
        Me.gbBIFields.Controls.Add(Me.chkBIOptDescription)
        Me.gbBIFields.Controls.Add(Me.chkBIOptEndDate)
        Me.gbBIFields.Controls.Add(Me.chkBIOptStartDate)
        Me.gbBIFields.Location = New System.Drawing.Point(115, 12)
        Me.gbBIFields.Name = "gbBIFields"
        Me.gbBIFields.Size = New System.Drawing.Size(111, 153)
        Me.gbBIFields.TabIndex = 1
        Me.gbBIFields.TabStop = False
        Me.gbBIFields.Text = "Search Fields"
        '
        'chkBIOptAmount2
        '
        Me.chkBIOptAmount2.AutoSize = True
        Me.chkBIOptAmount2.Location = New System.Drawing.Point(9, 132)
        Me.chkBIOptAmount2.Name = "chkBIOptAmount2"
        Me.chkBIOptAmount2.Size = New System.Drawing.Size(103, 17)
        Me.chkBIOptAmount2.TabIndex = 5
        Me.chkBIOptAmount2.Text = "Variable Amount"
        Me.chkBIOptAmount2.UseVisualStyleBackColor = True
        '
        'chkBIOptComments
        '
        Me.chkBIOptComments.AutoSize = True
        Me.chkBIOptComments.Location = New System.Drawing.Point(9, 109)
        Me.chkBIOptComments.Name = "chkBIOptComments"
        Me.chkBIOptComments.Size = New System.Drawing.Size(75, 17)
        Me.chkBIOptComments.TabIndex = 4
        Me.chkBIOptComments.Text = "Comments"
        Me.chkBIOptComments.UseVisualStyleBackColor = True
        '
        'chkBIOptAmount
        '
        Me.chkBIOptAmount.AutoSize = True
        Me.chkBIOptAmount.Location = New System.Drawing.Point(9, 86)
        Me.chkBIOptAmount.Name = "chkBIOptAmount"
        Me.chkBIOptAmount.Size = New System.Drawing.Size(62, 17)
        Me.chkBIOptAmount.TabIndex = 3
        Me.chkBIOptAmount.Text = "Amount"
        Me.chkBIOptAmount.UseVisualStyleBackColor = True
        '
        'chkBIOptDescription
        '
        Me.chkBIOptDescription.AutoSize = True
        Me.chkBIOptDescription.Location = New System.Drawing.Point(9, 63)
        Me.chkBIOptDescription.Name = "chkBIOptDescription"
        Me.chkBIOptDescription.Size = New System.Drawing.Size(79, 17)
        Me.chkBIOptDescription.TabIndex = 2
        Me.chkBIOptDescription.Text = "Description"
        Me.chkBIOptDescription.UseVisualStyleBackColor = True
        '
        'chkBIOptEndDate
        '
        Me.chkBIOptEndDate.AutoSize = True
        Me.chkBIOptEndDate.Location = New System.Drawing.Point(9, 40)
        Me.chkBIOptEndDate.Name = "chkBIOptEndDate"
        Me.chkBIOptEndDate.Size = New System.Drawing.Size(71, 17)
        Me.chkBIOptEndDate.TabIndex = 1
        Me.chkBIOptEndDate.Text = "End Date"
        Me.chkBIOptEndDate.UseVisualStyleBackColor = True
        '
        'chkBIOptStartDate
        '
        Me.chkBIOptStartDate.AutoSize = True
        Me.chkBIOptStartDate.Location = New System.Drawing.Point(9, 17)
        Me.chkBIOptStartDate.Name = "chkBIOptStartDate"
        Me.chkBIOptStartDate.Size = New System.Drawing.Size(74, 17)
        Me.chkBIOptStartDate.TabIndex = 0
        Me.chkBIOptStartDate.Text = "Start Date"
        Me.chkBIOptStartDate.UseVisualStyleBackColor = True
        '
        'lblReplaceStatus
        '
        Me.lblReplaceStatus.AutoSize = True
        Me.lblReplaceStatus.Location = New System.Drawing.Point(201, 117)
        Me.lblReplaceStatus.Name = "lblReplaceStatus"
        Me.lblReplaceStatus.Size = New System.Drawing.Size(12, 13)
        Me.lblReplaceStatus.TabIndex = 8
        Me.lblReplaceStatus.Text = "x"
        '
        'lblFindStatus
        '
        Me.lblFindStatus.AutoSize = True
        Me.lblFindStatus.Location = New System.Drawing.Point(161, 69)
        Me.lblFindStatus.Name = "lblFindStatus"
        Me.lblFindStatus.Size = New System.Drawing.Size(14, 13)
        Me.lblFindStatus.TabIndex = 9
        Me.lblFindStatus.Text = "X"
        '
        'dlgFindReplace
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(487, 205)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgFindReplace"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Find and Replace"
        Me.TopMost = True
        Me.TabControl1.ResumeLayout(False)
        Me.tpFind.ResumeLayout(False)
        Me.tpFind.PerformLayout()
        Me.tpReplace.ResumeLayout(False)
        Me.tpReplace.PerformLayout()
        Me.tpOptions.ResumeLayout(False)
        Me.gbBIItemType.ResumeLayout(False)
        Me.gbBIItemType.PerformLayout()
        Me.gbATFields.ResumeLayout(False)
        Me.gbATFields.PerformLayout()
        Me.gbBIFields.ResumeLayout(False)
        Me.gbBIFields.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpFind As System.Windows.Forms.TabPage
    Friend WithEvents tpReplace As System.Windows.Forms.TabPage
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkFindSearchHidden As System.Windows.Forms.CheckBox
    Friend WithEvents btnFindCancel As System.Windows.Forms.Button
    Friend WithEvents btnFindFind As System.Windows.Forms.Button
    Friend WithEvents cboFindFind As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkReplaceSearchHidden As System.Windows.Forms.CheckBox
    Friend WithEvents btnReplaceCancel As System.Windows.Forms.Button
    Friend WithEvents btnReplaceFind As System.Windows.Forms.Button
    Friend WithEvents cboReplaceFind As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnReplaceReplaceAll As System.Windows.Forms.Button
    Friend WithEvents btnReplaceReplace As System.Windows.Forms.Button
    Friend WithEvents cboReplaceReplaceWith As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tpOptions As System.Windows.Forms.TabPage
    Friend WithEvents btnOptClearAll As System.Windows.Forms.Button
    Friend WithEvents btnOptSelectAll As System.Windows.Forms.Button
    Friend WithEvents gbBIFields As System.Windows.Forms.GroupBox
    Friend WithEvents chkBIOptAmount2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBIOptComments As System.Windows.Forms.CheckBox
    Friend WithEvents chkBIOptAmount As System.Windows.Forms.CheckBox
    Friend WithEvents chkBIOptDescription As System.Windows.Forms.CheckBox
    Friend WithEvents chkBIOptEndDate As System.Windows.Forms.CheckBox
    Friend WithEvents chkBIOptStartDate As System.Windows.Forms.CheckBox
    Friend WithEvents gbATFields As System.Windows.Forms.GroupBox
    Friend WithEvents chkATOptComments As System.Windows.Forms.CheckBox
    Friend WithEvents chkATOptAmount As System.Windows.Forms.CheckBox
    Friend WithEvents chkATOptDescription As System.Windows.Forms.CheckBox
    Friend WithEvents chkATOptDate As System.Windows.Forms.CheckBox
    Friend WithEvents btnOptCancel As System.Windows.Forms.Button
    Friend WithEvents chkFindCaseSensitive As System.Windows.Forms.CheckBox
    Friend WithEvents chkReplaceCaseSensitive As System.Windows.Forms.CheckBox
    Friend WithEvents gbBIItemType As System.Windows.Forms.GroupBox
    Friend WithEvents optBIOptCategory As System.Windows.Forms.RadioButton
    Friend WithEvents optBIOptNormal As System.Windows.Forms.RadioButton
    Friend WithEvents optBIOptDisabled As System.Windows.Forms.RadioButton
    Friend WithEvents optBIOptAll As System.Windows.Forms.RadioButton
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents lblFindStatus As System.Windows.Forms.Label
    Friend WithEvents lblReplaceStatus As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
