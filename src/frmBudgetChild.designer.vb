<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBudgetChild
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
        Me.CntxtMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDesignMode = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowName = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowNumbers = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShowBlank = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSortByLocation = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSortByName = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInsert = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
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
        Me.CntxtMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'CntxtMenu
        '
        Me.CntxtMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDesignMode, Me.mnuEdit, Me.mnuAdd, Me.mnuInsert, Me.mnuDelete, Me.tssColumnWidths, Me.mnuFitColumnWidths, Me.mnuResetColumnWidths, Me.mnuRestoreColumnWidths, Me.mnuSaveColumnWidths, Me.tssCutPaste, Me.mnuCut, Me.mnuCopy, Me.mnuPaste, Me.tssSave, Me.mnuSave, Me.mnuSaveAs})
        Me.CntxtMenu.Name = "ContextMenuStrip1"
        Me.CntxtMenu.Size = New System.Drawing.Size(232, 352)
        '
        'mnuDesignMode
        '
        Me.mnuDesignMode.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowName, Me.mnuShowNumbers, Me.mnuShowBlank, Me.ToolStripSeparator1, Me.mnuSortByLocation, Me.mnuSortByName})
        Me.mnuDesignMode.Name = "mnuDesignMode"
        Me.mnuDesignMode.Size = New System.Drawing.Size(231, 22)
        Me.mnuDesignMode.Text = "Design Mode"
        Me.mnuDesignMode.ToolTipText = "Enter / Leave Design Mode"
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
        'mnuShowBlank
        '
        Me.mnuShowBlank.Name = "mnuShowBlank"
        Me.mnuShowBlank.Size = New System.Drawing.Size(160, 22)
        Me.mnuShowBlank.Text = "Show Blank"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(157, 6)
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
        Me.mnuAdd.Name = "mnuAdd"
        Me.mnuAdd.Size = New System.Drawing.Size(231, 22)
        Me.mnuAdd.Text = "Add Item"
        Me.mnuAdd.ToolTipText = "Add New Item"
        '
        'mnuInsert
        '
        Me.mnuInsert.Name = "mnuInsert"
        Me.mnuInsert.ShowShortcutKeys = False
        Me.mnuInsert.Size = New System.Drawing.Size(231, 22)
        Me.mnuInsert.Text = "Insert Item"
        Me.mnuInsert.ToolTipText = "Insert New Item"
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(231, 22)
        Me.mnuEdit.Text = "Edit Item"
        Me.mnuEdit.ToolTipText = "Edit selected budget item"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(231, 22)
        Me.mnuDelete.Text = "Delete Item"
        Me.mnuDelete.ToolTipText = "Delete Item"
        '
        'tssColumnWidths
        '
        Me.tssColumnWidths.Name = "tssColumnWidths"
        Me.tssColumnWidths.Size = New System.Drawing.Size(228, 6)
        '
        'mnuFitColumnWidths
        '
        Me.mnuFitColumnWidths.Name = "mnuFitColumnWidths"
        Me.mnuFitColumnWidths.Size = New System.Drawing.Size(231, 22)
        Me.mnuFitColumnWidths.Text = "Fit Column Widths"
        Me.mnuFitColumnWidths.ToolTipText = "Fit Column Widths to Contents"
        '
        'mnuResetColumnWidths
        '
        Me.mnuResetColumnWidths.Name = "mnuResetColumnWidths"
        Me.mnuResetColumnWidths.Size = New System.Drawing.Size(231, 22)
        Me.mnuResetColumnWidths.Text = "Reset Column Widths"
        Me.mnuResetColumnWidths.ToolTipText = "Reset Column Widths"
        '
        'mnuRestoreColumnWidths
        '
        Me.mnuRestoreColumnWidths.Name = "mnuRestoreColumnWidths"
        Me.mnuRestoreColumnWidths.Size = New System.Drawing.Size(231, 22)
        Me.mnuRestoreColumnWidths.Text = "Restore Initial Column Widths"
        Me.mnuRestoreColumnWidths.ToolTipText = "Restore grid to initial column widths"
        '
        'mnuSaveColumnWidths
        '
        Me.mnuSaveColumnWidths.Name = "mnuSaveColumnWidths"
        Me.mnuSaveColumnWidths.Size = New System.Drawing.Size(231, 22)
        Me.mnuSaveColumnWidths.Text = "Save Column Widths"
        Me.mnuSaveColumnWidths.ToolTipText = "Save Current Column Widths"
        '
        'tssCutPaste
        '
        Me.tssCutPaste.Name = "tssCutPaste"
        Me.tssCutPaste.Size = New System.Drawing.Size(228, 6)
        '
        'mnuCut
        '
        Me.mnuCut.Name = "mnuCut"
        Me.mnuCut.Size = New System.Drawing.Size(231, 22)
        Me.mnuCut.Text = "Cut"
        Me.mnuCut.ToolTipText = "Cut"
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(231, 22)
        Me.mnuCopy.Text = "Copy"
        Me.mnuCopy.ToolTipText = "Copy"
        '
        'mnuPaste
        '
        Me.mnuPaste.Name = "mnuPaste"
        Me.mnuPaste.Size = New System.Drawing.Size(231, 22)
        Me.mnuPaste.Text = "Paste"
        Me.mnuPaste.ToolTipText = "Paste"
        '
        'tssSave
        '
        Me.tssSave.Name = "tssSave"
        Me.tssSave.Size = New System.Drawing.Size(228, 6)
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Size = New System.Drawing.Size(231, 22)
        Me.mnuSave.Text = "Save"
        Me.mnuSave.ToolTipText = "Save budget"
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Name = "mnuSaveAs"
        Me.mnuSaveAs.Size = New System.Drawing.Size(231, 22)
        Me.mnuSaveAs.Text = "Save As"
        Me.mnuSaveAs.ToolTipText = "Save budget with a different file name"
        '
        'frmBudgetChild
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(897, 492)
        Me.Name = "frmBudgetChild"
        Me.Text = "BudgetChild"
        Me.CntxtMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CntxtMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFitColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRestoreColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssColumnWidths As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tssCutPaste As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tssSave As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDesignMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents mnuResetColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents mnuSortByLocation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSortByName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowNumbers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowBlank As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator

End Class
