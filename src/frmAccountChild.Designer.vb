<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccountChild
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAccountChild))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDesignMode = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowBlank = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowName = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowNumbers = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSortByLocation = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSortByName = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCheckOff = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.tssColumnWidths = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFitColumnWidths = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuResetColumnWidths = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRestoreColumnWidths = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveColumnWidths = New System.Windows.Forms.ToolStripMenuItem
        Me.tssCutPaste = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCut = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.tssSave = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDesignMode, Me.mnuAdd, Me.mnuCheckOff, Me.mnuDelete, Me.tssColumnWidths, Me.mnuFitColumnWidths, Me.mnuResetColumnWidths, Me.mnuRestoreColumnWidths, Me.mnuSaveColumnWidths, Me.tssCutPaste, Me.mnuCut, Me.mnuCopy, Me.mnuPaste, Me.tssSave, Me.mnuSave, Me.mnuSaveAs})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(200, 330)
        '
        'mnuDesignMode
        '
        Me.mnuDesignMode.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowName, Me.mnuShowNumbers, Me.mnuShowBlank, Me.ToolStripSeparator1, Me.mnuSortByLocation, Me.mnuSortByName})
        Me.mnuDesignMode.Name = "mnuDesignMode"
        Me.mnuDesignMode.Size = New System.Drawing.Size(199, 22)
        Me.mnuDesignMode.Text = "Design Mode"
        '
        'mnuShowBlank
        '
        Me.mnuShowBlank.Name = "mnuShowBlank"
        Me.mnuShowBlank.Size = New System.Drawing.Size(160, 22)
        Me.mnuShowBlank.Text = "Show Blank"
        '
        'mnuShowName
        '
        Me.mnuShowName.Name = "mnuShowName"
        Me.mnuShowName.Size = New System.Drawing.Size(160, 22)
        Me.mnuShowName.Text = "Show Name"
        '
        'mnuShowNumbers
        '
        Me.mnuShowNumbers.Name = "mnuShowNumbers"
        Me.mnuShowNumbers.Size = New System.Drawing.Size(160, 22)
        Me.mnuShowNumbers.Text = "Show Numbers"
        '
        'mnuSortByLocation
        '
        Me.mnuSortByLocation.Name = "mnuSortByLocation"
        Me.mnuSortByLocation.Size = New System.Drawing.Size(160, 22)
        Me.mnuSortByLocation.Text = "Sort By Location"
        '
        'mnuSortByName
        '
        Me.mnuSortByName.Name = "mnuSortByName"
        Me.mnuSortByName.Size = New System.Drawing.Size(160, 22)
        Me.mnuSortByName.Text = "Sort By Name"
        '
        'mnuAdd
        '
        Me.mnuAdd.Image = My.Resources.Resources.AddButtonIcon
        Me.mnuAdd.Name = "mnuAdd"
        Me.mnuAdd.Size = New System.Drawing.Size(199, 22)
        Me.mnuAdd.Text = "Add Transaction"
        Me.mnuAdd.ToolTipText = "Add Transaction"
        '
        'mnuCheckOff
        '
        Me.mnuCheckOff.Image = My.Resources.Resources.CheckOff
        Me.mnuCheckOff.Name = "mnuCheckOff"
        Me.mnuCheckOff.Size = New System.Drawing.Size(199, 22)
        Me.mnuCheckOff.Text = "Check Off Transaction"
        Me.mnuCheckOff.ToolTipText = "Check Off Transaction"
        '
        'mnuDelete
        '
        Me.mnuDelete.Image = My.Resources.Resources.DeleteItem
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(199, 22)
        Me.mnuDelete.Text = "Delete Transaction"
        Me.mnuDelete.ToolTipText = "Delete Selected Transaction"
        '
        'tssColumnWidths
        '
        Me.tssColumnWidths.Name = "tssColumnWidths"
        Me.tssColumnWidths.Size = New System.Drawing.Size(196, 6)
        '
        'mnuFitColumnWidths
        '
        Me.mnuFitColumnWidths.Name = "mnuFitColumnWidths"
        Me.mnuFitColumnWidths.Size = New System.Drawing.Size(199, 22)
        Me.mnuFitColumnWidths.Text = "Fit Columns to Text"
        Me.mnuFitColumnWidths.ToolTipText = "Fit column widths to text"
        '
        'mnuResetColumnWidths
        '
        Me.mnuResetColumnWidths.Name = "mnuResetColumnWidths"
        Me.mnuResetColumnWidths.Size = New System.Drawing.Size(199, 22)
        Me.mnuResetColumnWidths.Text = "Reset Column Widths"
        Me.mnuResetColumnWidths.ToolTipText = "Reset column widths"
        '
        'mnuRestoreColumnWidths
        '
        Me.mnuRestoreColumnWidths.Name = "mnuRestoreColumnWidths"
        Me.mnuRestoreColumnWidths.Size = New System.Drawing.Size(199, 22)
        Me.mnuRestoreColumnWidths.Text = "Restore Column Widths"
        Me.mnuRestoreColumnWidths.ToolTipText = "Restore Column Widths"
        '
        'mnuSaveColumnWidths
        '
        Me.mnuSaveColumnWidths.Name = "mnuSaveColumnWidths"
        Me.mnuSaveColumnWidths.Size = New System.Drawing.Size(199, 22)
        Me.mnuSaveColumnWidths.Text = "Save Column Widths"
        Me.mnuSaveColumnWidths.ToolTipText = "Save Current Column Widths"
        '
        'tssCutPaste
        '
        Me.tssCutPaste.Name = "tssCutPaste"
        Me.tssCutPaste.Size = New System.Drawing.Size(196, 6)
        '
        'mnuCut
        '
        Me.mnuCut.Image = CType(resources.GetObject("mnuCut.Image"), System.Drawing.Image)
        Me.mnuCut.Name = "mnuCut"
        Me.mnuCut.Size = New System.Drawing.Size(199, 22)
        Me.mnuCut.Text = "Cut"
        Me.mnuCut.ToolTipText = "Cut"
        '
        'mnuCopy
        '
        Me.mnuCopy.Image = CType(resources.GetObject("mnuCopy.Image"), System.Drawing.Image)
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(199, 22)
        Me.mnuCopy.Text = "Copy"
        Me.mnuCopy.ToolTipText = "Copy"
        '
        'mnuPaste
        '
        Me.mnuPaste.Image = CType(resources.GetObject("mnuPaste.Image"), System.Drawing.Image)
        Me.mnuPaste.Name = "mnuPaste"
        Me.mnuPaste.Size = New System.Drawing.Size(199, 22)
        Me.mnuPaste.Text = "Paste"
        Me.mnuPaste.ToolTipText = "Paste"
        '
        'tssSave
        '
        Me.tssSave.Name = "tssSave"
        Me.tssSave.Size = New System.Drawing.Size(196, 6)
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Size = New System.Drawing.Size(199, 22)
        Me.mnuSave.Text = "Save"
        Me.mnuSave.ToolTipText = "Save Account"
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Name = "mnuSaveAs"
        Me.mnuSaveAs.Size = New System.Drawing.Size(199, 22)
        Me.mnuSaveAs.Text = "Save As"
        Me.mnuSaveAs.ToolTipText = "Save Account with New Name"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(157, 6)
        '
        'frmAccountChild
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(753, 437)
        Me.HelpButton = True
        Me.Name = "frmAccountChild"
        Me.Text = "AccountChild"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenuStrip1 As New System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCheckOff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssColumnWidths As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFitColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRestoreColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssCutPaste As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssSave As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDesignMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents mnuResetColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents mnuShowBlank As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowNumbers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSortByLocation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSortByName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
