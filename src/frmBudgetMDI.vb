Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Drawing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmBudgetMDI
	Inherits System.Windows.Forms.Form
	'Main form for the application

#Region "Member Variables"
	''' <summary>
	''' Container for non-visual components such as timers; Dispose releases it only when disposing
	''' is True and the container was created, so a form that never assigns it still disposes
	''' without error.
	''' </summary>
	Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' As a Const, the value is fixed when the code is built and cannot be changed while the
    ''' program runs.
    ''' </summary>
    Private Const TIMERINTERVAL As Integer = 500             'Toolbar timer interval is 500 ms

    'Window arrangement variables
    Private WithEvents Childform As IChildForm
    ''' <summary>
    ''' Declared without WithEvents, unlike Childform above, so no Handles clause can be attached to
    ''' this variable's events; it only keeps a reference.
    ''' </summary>
    Private mExistingChildForm As IChildForm       'This is the current Child form as known by the MDIParent

    ''' <summary>
    ''' Because the variable is WithEvents, assigning a new dialog detaches the handlers from the
    ''' old instance and attaches them to the new one, and assigning Nothing detaches them entirely.
    ''' </summary>
    Private WithEvents FandR As dlgFindReplace              'Find and replace dialog

    'Toolbar variables

#End Region

    'Main menu
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' The menu and toolbar fields are Friend WithEvents, so event handlers in this class can bind
    ''' to them with Handles clauses, and other code in the same assembly can reach them directly.
    ''' </summary>
    Friend WithEvents msFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Separators only draw dividing lines between groups; the order of items on a menu comes from
    ''' the order they are added to its DropDownItems, not from the order of these declarations.
    ''' </summary>
    Friend WithEvents tssSave As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssPrint As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssExit As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssCutPasteMenu As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msWindows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCascade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCloseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTileHorizontal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTileVertical As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssMRU As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A single item with the trailing digit as it stands; any further items of this kind are not
    ''' declared as fields here.
    ''' </summary>
    Friend WithEvents mnuMRU0 As System.Windows.Forms.ToolStripMenuItem
    'Toolbar
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' Toolbar buttons raise their own Click events independently of the menu items with similar
    ''' names, so two controls run the same action only when both are listed in a handler's Handles
    ''' clause.
    ''' </summary>
    Friend WithEvents btnOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssCutPasteButtons As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssEditButtons As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnInsert As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDeleteItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssMoveButtons As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnMoveUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnMoveDown As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Declared in the middle of the toolbar fields, yet it is a ToolStripMenuItem; where it
    ''' appears is decided by the strip it is added to, not by where the field is declared.
    ''' </summary>
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssMoveMenu As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMoveUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMoveDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAdd As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Holds the label below; ToolStripStatusLabel text shows in the strip as soon as its Text
    ''' property is set.
    ''' </summary>
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuNewBudget As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewAccount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnNewBudget As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnNewAccount As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssSelectAll As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCheckOffItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCheckOffItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuNewBudgetWizard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnNewBudgetWizard As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuAddItemWizard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAddItemWizard As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCopyToEnd As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDeleteToEnd As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuCopyToEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteToEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnHideOld As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReplace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssFindReplaceMenu As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tssNew As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnPrintPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuPageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnterProductKey As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFitColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResetColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRestoreSavedColumnWidths As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveColumnWidths As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Enable and disable commands come as separate menu items and buttons, not as one toggle, so
    ''' each pair's Enabled states must be kept in step by whatever code updates them.
    ''' </summary>
    Friend WithEvents mnuEnableCheckOffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisableCheckOffs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEnableCheckOffs As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDisableCheckOffs As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuHideOld As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSortSelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddCategory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAddCategory As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnToolbarHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuToolbarHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnableItems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisableItems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnDisableItems As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEnableItems As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuDeleteAbove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnDeleteAbove As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuSaveAll As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' With Just My Code turned on, the debugger steps over this method and does not stop inside
    ''' it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so the container is never touched when it is Nothing; when
        ' disposing is False, as on the finalizer path, the container and its managed components
        ' are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form's window handle and its child controls are
        ' still released even when the container is skipped.
        MyBase.Dispose(disposing)
    End Sub

End Class
