<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgPickDate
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
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar
        Me.cboMonth = New System.Windows.Forms.ComboBox
        Me.cboYear = New System.Windows.Forms.ComboBox
        Me.chkNoDate = New System.Windows.Forms.CheckBox
        Me.lblDate = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.chkNoDay = New System.Windows.Forms.CheckBox
        Me.chk2DigitYear = New System.Windows.Forms.CheckBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.SuspendLayout()
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.Location = New System.Drawing.Point(12, 35)
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.ShowToday = False
        Me.MonthCalendar1.ShowTodayCircle = False
        Me.MonthCalendar1.TabIndex = 1
        '
        'cboMonth
        '
        Me.cboMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMonth.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboMonth.FormattingEnabled = True
        Me.cboMonth.Location = New System.Drawing.Point(12, 12)
        Me.cboMonth.Name = "cboMonth"
        Me.cboMonth.Size = New System.Drawing.Size(89, 21)
        Me.cboMonth.TabIndex = 2
        '
        'cboYear
        '
        Me.cboYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboYear.FormattingEnabled = True
        Me.cboYear.Location = New System.Drawing.Point(101, 12)
        Me.cboYear.Name = "cboYear"
        Me.cboYear.Size = New System.Drawing.Size(89, 21)
        Me.cboYear.TabIndex = 3
        '
        'chkNoDate
        '
        Me.chkNoDate.AutoSize = True
        Me.chkNoDate.Location = New System.Drawing.Point(14, 222)
        Me.chkNoDate.Name = "chkNoDate"
        Me.chkNoDate.Size = New System.Drawing.Size(66, 17)
        Me.chkNoDate.TabIndex = 5
        Me.chkNoDate.Text = "No Date"
        Me.chkNoDate.UseVisualStyleBackColor = True
        '
        'lblDate
        '
        Me.lblDate.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblDate.AutoSize = True
        Me.lblDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.Location = New System.Drawing.Point(120, 198)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(17, 20)
        Me.lblDate.TabIndex = 6
        Me.lblDate.Text = "//"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(95, 285)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(67, 23)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(14, 245)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(227, 34)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "OK"
        '
        'chkNoDay
        '
        Me.chkNoDay.AutoSize = True
        Me.chkNoDay.Location = New System.Drawing.Point(90, 222)
        Me.chkNoDay.Name = "chkNoDay"
        Me.chkNoDay.Size = New System.Drawing.Size(62, 17)
        Me.chkNoDay.TabIndex = 5
        Me.chkNoDay.Text = "No Day"
        Me.chkNoDay.UseVisualStyleBackColor = True
        '
        'chk2DigitYear
        '
        Me.chk2DigitYear.AutoSize = True
        Me.chk2DigitYear.Location = New System.Drawing.Point(162, 222)
        Me.chk2DigitYear.Name = "chk2DigitYear"
        Me.chk2DigitYear.Size = New System.Drawing.Size(81, 17)
        Me.chk2DigitYear.TabIndex = 5
        Me.chk2DigitYear.Text = "2 Digit Year"
        Me.chk2DigitYear.UseVisualStyleBackColor = True
        '
        'dlgPickDate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(256, 313)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.chk2DigitYear)
        Me.Controls.Add(Me.chkNoDay)
        Me.Controls.Add(Me.chkNoDate)
        Me.Controls.Add(Me.cboYear)
        Me.Controls.Add(Me.cboMonth)
        Me.Controls.Add(Me.MonthCalendar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgPickDate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PickDate"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents cboMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cboYear As System.Windows.Forms.ComboBox
    Friend WithEvents chkNoDate As System.Windows.Forms.CheckBox
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents chkNoDay As System.Windows.Forms.CheckBox
    Friend WithEvents chk2DigitYear As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

End Class
