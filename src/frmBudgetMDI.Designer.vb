Partial Class frmBudgetMDI
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBudgetMDI))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.msFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewBudget = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewAccount = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewBudgetWizard = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssSave = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssPrint = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPageSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssMRU = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMRU0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssExit = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.msEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddCategory = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddItemWizard = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCheckOffItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyToEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteAbove = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteToEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisableCheckOffs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisableItems = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEnableCheckOffs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEnableItems = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSortSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssSelectAll = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssMoveMenu = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMoveUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssFindReplaceMenu = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssCutPasteMenu = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.msView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFitColumnWidths = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHideOld = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResetColumnWidths = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRestoreSavedColumnWidths = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveColumnWidths = New System.Windows.Forms.ToolStripMenuItem()
        Me.msTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEnterProductKey = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.msWindows = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCascade = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCloseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTileHorizontal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTileVertical = New System.Windows.Forms.ToolStripMenuItem()
        Me.msHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolbarHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.btnExit = New System.Windows.Forms.ToolStripButton()
        Me.btnClose = New System.Windows.Forms.ToolStripButton()
        Me.btnOpen = New System.Windows.Forms.ToolStripButton()
        Me.btnSave = New System.Windows.Forms.ToolStripButton()
        Me.btnPrint = New System.Windows.Forms.ToolStripButton()
        Me.btnPrintPreview = New System.Windows.Forms.ToolStripButton()
        Me.tssNew = New System.Windows.Forms.ToolStripSeparator()
        Me.btnNewBudget = New System.Windows.Forms.ToolStripButton()
        Me.btnNewBudgetWizard = New System.Windows.Forms.ToolStripButton()
        Me.btnNewAccount = New System.Windows.Forms.ToolStripButton()
        Me.tssCutPasteButtons = New System.Windows.Forms.ToolStripSeparator()
        Me.btnCut = New System.Windows.Forms.ToolStripButton()
        Me.btnCopy = New System.Windows.Forms.ToolStripButton()
        Me.btnPaste = New System.Windows.Forms.ToolStripButton()
        Me.tssMoveButtons = New System.Windows.Forms.ToolStripSeparator()
        Me.btnMoveUp = New System.Windows.Forms.ToolStripButton()
        Me.btnMoveDown = New System.Windows.Forms.ToolStripButton()
        Me.tssEditButtons = New System.Windows.Forms.ToolStripSeparator()
        Me.btnEnableCheckOffs = New System.Windows.Forms.ToolStripButton()
        Me.btnDisableCheckOffs = New System.Windows.Forms.ToolStripButton()
        Me.btnEnableItems = New System.Windows.Forms.ToolStripButton()
        Me.btnDisableItems = New System.Windows.Forms.ToolStripButton()
        Me.btnAddCategory = New System.Windows.Forms.ToolStripButton()
        Me.btnAdd = New System.Windows.Forms.ToolStripButton()
        Me.btnAddItemWizard = New System.Windows.Forms.ToolStripButton()
        Me.btnCopyToEnd = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteAbove = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteToEnd = New System.Windows.Forms.ToolStripButton()
        Me.btnEdit = New System.Windows.Forms.ToolStripButton()
        Me.btnCheckOffItem = New System.Windows.Forms.ToolStripButton()
        Me.btnInsert = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteItem = New System.Windows.Forms.ToolStripButton()
        Me.btnHideOld = New System.Windows.Forms.ToolStripButton()
        Me.btnToolbarHelp = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msFile, Me.msEdit, Me.msView, Me.msTools, Me.msWindows, Me.msHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.MdiWindowListItem = Me.msWindows
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(747, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'msFile
        '
        Me.msFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuOpen, Me.mnuClose, Me.tssSave, Me.mnuSave, Me.mnuSaveAs, Me.mnuSaveAll, Me.tssPrint, Me.mnuPageSetup, Me.mnuPrintPreview, Me.mnuPrint, Me.tssMRU, Me.mnuMRU0, Me.tssExit, Me.mnuExit})
        Me.msFile.Name = "msFile"
        Me.msFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.msFile.ShowShortcutKeys = False
        Me.msFile.Size = New System.Drawing.Size(37, 20)
        Me.msFile.Text = "&File"
        Me.msFile.ToolTipText = "Open File Menu"
        '
        'mnuNew
        '
        Me.mnuNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewBudget, Me.mnuNewAccount, Me.mnuNewBudgetWizard})
        Me.mnuNew.Image = CType(resources.GetObject("mnuNew.Image"), System.Drawing.Image)
        Me.mnuNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.ShortcutKeyDisplayString = ""
        Me.mnuNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuNew.ShowShortcutKeys = False
        Me.mnuNew.Size = New System.Drawing.Size(152, 22)
        Me.mnuNew.Text = "&New"
        Me.mnuNew.ToolTipText = "Create New Form"
        '
        'mnuNewBudget
        '
        Me.mnuNewBudget.Name = "mnuNewBudget"
        Me.mnuNewBudget.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.mnuNewBudget.ShowShortcutKeys = False
        Me.mnuNewBudget.Size = New System.Drawing.Size(171, 22)
        Me.mnuNewBudget.Text = "New &Budget"
        Me.mnuNewBudget.ToolTipText = "Create New Budget"
        '
        'mnuNewAccount
        '
        Me.mnuNewAccount.Name = "mnuNewAccount"
        Me.mnuNewAccount.ShortcutKeyDisplayString = ""
        Me.mnuNewAccount.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuNewAccount.ShowShortcutKeys = False
        Me.mnuNewAccount.Size = New System.Drawing.Size(171, 22)
        Me.mnuNewAccount.Text = "New &Account"
        Me.mnuNewAccount.ToolTipText = "Create New Transaction Account"
        '
        'mnuNewBudgetWizard
        '
        Me.mnuNewBudgetWizard.Name = "mnuNewBudgetWizard"
        Me.mnuNewBudgetWizard.ShortcutKeyDisplayString = ""
        Me.mnuNewBudgetWizard.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.mnuNewBudgetWizard.ShowShortcutKeys = False
        Me.mnuNewBudgetWizard.Size = New System.Drawing.Size(171, 22)
        Me.mnuNewBudgetWizard.Text = "New Budget W&izard"
        Me.mnuNewBudgetWizard.ToolTipText = "Create a New Budget Using the Wizard"
        '
        'mnuOpen
        '
        Me.mnuOpen.Image = CType(resources.GetObject("mnuOpen.Image"), System.Drawing.Image)
        Me.mnuOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Size = New System.Drawing.Size(152, 22)
        Me.mnuOpen.Text = "&Open"
        Me.mnuOpen.ToolTipText = "Open an Existing Budget"
        '
        'mnuClose
        '
        Me.mnuClose.Image = My.Resources.Resources.CloseButton
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(152, 22)
        Me.mnuClose.Text = "&Close"
        Me.mnuClose.ToolTipText = "Close Budget"
        '
        'tssSave
        '
        Me.tssSave.Name = "tssSave"
        Me.tssSave.Size = New System.Drawing.Size(149, 6)
        '
        'mnuSave
        '
        Me.mnuSave.Image = CType(resources.GetObject("mnuSave.Image"), System.Drawing.Image)
        Me.mnuSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Size = New System.Drawing.Size(152, 22)
        Me.mnuSave.Text = "&Save"
        Me.mnuSave.ToolTipText = "Save Current Budget"
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Name = "mnuSaveAs"
        Me.mnuSaveAs.Size = New System.Drawing.Size(152, 22)
        Me.mnuSaveAs.Text = "Save &As"
        Me.mnuSaveAs.ToolTipText = "Save Current Budget With New File Name"
        '
        'mnuSaveAll
        '
        Me.mnuSaveAll.Name = "mnuSaveAll"
        Me.mnuSaveAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnuSaveAll.ShowShortcutKeys = False
        Me.mnuSaveAll.Size = New System.Drawing.Size(152, 22)
        Me.mnuSaveAll.Text = "Save A&ll"
        Me.mnuSaveAll.ToolTipText = "Save All Open Budget and Account Files"
        '
        'tssPrint
        '
        Me.tssPrint.Name = "tssPrint"
        Me.tssPrint.Size = New System.Drawing.Size(149, 6)
        '
        'mnuPageSetup
        '
        Me.mnuPageSetup.Name = "mnuPageSetup"
        Me.mnuPageSetup.Size = New System.Drawing.Size(152, 22)
        Me.mnuPageSetup.Text = "P&age Setup"
        Me.mnuPageSetup.ToolTipText = "Open Page Setup Dialog"
        '
        'mnuPrintPreview
        '
        Me.mnuPrintPreview.Image = CType(resources.GetObject("mnuPrintPreview.Image"), System.Drawing.Image)
        Me.mnuPrintPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuPrintPreview.Name = "mnuPrintPreview"
        Me.mnuPrintPreview.Size = New System.Drawing.Size(152, 22)
        Me.mnuPrintPreview.Text = "Print Pre&view"
        Me.mnuPrintPreview.ToolTipText = "Preview Printout"
        '
        'mnuPrint
        '
        Me.mnuPrint.Image = CType(resources.GetObject("mnuPrint.Image"), System.Drawing.Image)
        Me.mnuPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(152, 22)
        Me.mnuPrint.Text = "&Print"
        Me.mnuPrint.ToolTipText = "Print"
        '
        'tssMRU
        '
        Me.tssMRU.Name = "tssMRU"
        Me.tssMRU.Size = New System.Drawing.Size(149, 6)
        '
        'mnuMRU0
        '
        Me.mnuMRU0.Name = "mnuMRU0"
        Me.mnuMRU0.Size = New System.Drawing.Size(152, 22)
        '
        'tssExit
        '
        Me.tssExit.Name = "tssExit"
        Me.tssExit.Size = New System.Drawing.Size(149, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(152, 22)
        Me.mnuExit.Text = "E&xit"
        Me.mnuExit.ToolTipText = "Exit Budget Program"
        '
        'msEdit
        '
        Me.msEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddCategory, Me.mnuAdd, Me.mnuAddItemWizard, Me.mnuCheckOffItem, Me.mnuCopyToEnd, Me.mnuDeleteItem, Me.mnuDeleteAbove, Me.mnuDeleteToEnd, Me.mnuDisableCheckOffs, Me.mnuDisableItems, Me.mnuEnableCheckOffs, Me.mnuEnableItems, Me.mnuEdit, Me.mnuInsert, Me.mnuSortSelection, Me.tssSelectAll, Me.mnuSelectAll, Me.tssMoveMenu, Me.mnuMoveUp, Me.mnuMoveDown, Me.tssFindReplaceMenu, Me.mnuFind, Me.mnuReplace, Me.tssCutPasteMenu, Me.mnuCut, Me.mnuCopy, Me.mnuPaste})
        Me.msEdit.Name = "msEdit"
        Me.msEdit.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.msEdit.ShowShortcutKeys = False
        Me.msEdit.Size = New System.Drawing.Size(39, 20)
        Me.msEdit.Text = "&Edit"
        Me.msEdit.ToolTipText = "Open Edit Menu"
        '
        'mnuAddCategory
        '
        Me.mnuAddCategory.Image = My.Resources.Resources.AddCategory
        Me.mnuAddCategory.Name = "mnuAddCategory"
        Me.mnuAddCategory.Size = New System.Drawing.Size(192, 22)
        Me.mnuAddCategory.Text = "Add Category"
        Me.mnuAddCategory.ToolTipText = "Add Category"
        '
        'mnuAdd
        '
        Me.mnuAdd.Image = My.Resources.Resources.AddButtonIcon
        Me.mnuAdd.Name = "mnuAdd"
        Me.mnuAdd.ShortcutKeyDisplayString = ""
        Me.mnuAdd.Size = New System.Drawing.Size(192, 22)
        Me.mnuAdd.Text = "&Add Item"
        Me.mnuAdd.ToolTipText = "Add New Item"
        '
        'mnuAddItemWizard
        '
        Me.mnuAddItemWizard.Image = My.Resources.Resources.AddItemWizard
        Me.mnuAddItemWizard.Name = "mnuAddItemWizard"
        Me.mnuAddItemWizard.Size = New System.Drawing.Size(192, 22)
        Me.mnuAddItemWizard.Text = "Add Item &Wizard"
        Me.mnuAddItemWizard.ToolTipText = "Use a Wizard to Add a New Item"
        '
        'mnuCheckOffItem
        '
        Me.mnuCheckOffItem.Image = CType(resources.GetObject("mnuCheckOffItem.Image"), System.Drawing.Image)
        Me.mnuCheckOffItem.Name = "mnuCheckOffItem"
        Me.mnuCheckOffItem.Size = New System.Drawing.Size(192, 22)
        Me.mnuCheckOffItem.Text = "&Check Off Transaction"
        Me.mnuCheckOffItem.ToolTipText = "Check Off Selected Transaction"
        '
        'mnuCopyToEnd
        '
        Me.mnuCopyToEnd.Image = My.Resources.Resources.CopyToEnd
        Me.mnuCopyToEnd.Name = "mnuCopyToEnd"
        Me.mnuCopyToEnd.Size = New System.Drawing.Size(192, 22)
        Me.mnuCopyToEnd.Text = "C&opy to End"
        Me.mnuCopyToEnd.ToolTipText = "Copy from selected transaction to end"
        '
        'mnuDeleteItem
        '
        Me.mnuDeleteItem.Image = My.Resources.Resources.DeleteItem
        Me.mnuDeleteItem.Name = "mnuDeleteItem"
        Me.mnuDeleteItem.ShortcutKeyDisplayString = ""
        Me.mnuDeleteItem.Size = New System.Drawing.Size(192, 22)
        Me.mnuDeleteItem.Text = "&Delete Item(s)"
        Me.mnuDeleteItem.ToolTipText = "Delete Selected Item(s)"
        '
        'mnuDeleteAbove
        '
        Me.mnuDeleteAbove.Image = My.Resources.Resources.DeleteAbove
        Me.mnuDeleteAbove.Name = "mnuDeleteAbove"
        Me.mnuDeleteAbove.Size = New System.Drawing.Size(192, 22)
        Me.mnuDeleteAbove.Text = "Delete Items Above"
        Me.mnuDeleteAbove.ToolTipText = "Delete Items Above Selected Item"
        '
        'mnuDeleteToEnd
        '
        Me.mnuDeleteToEnd.Image = My.Resources.Resources.DeleteToEnd
        Me.mnuDeleteToEnd.Name = "mnuDeleteToEnd"
        Me.mnuDeleteToEnd.Size = New System.Drawing.Size(192, 22)
        Me.mnuDeleteToEnd.Text = "De&lete to End"
        Me.mnuDeleteToEnd.ToolTipText = "Delete from selected transaction to end"
        '
        'mnuDisableCheckOffs
        '
        Me.mnuDisableCheckOffs.Image = CType(resources.GetObject("mnuDisableCheckOffs.Image"), System.Drawing.Image)
        Me.mnuDisableCheckOffs.Name = "mnuDisableCheckOffs"
        Me.mnuDisableCheckOffs.Size = New System.Drawing.Size(192, 22)
        Me.mnuDisableCheckOffs.Text = "Disa&ble Check Offs"
        Me.mnuDisableCheckOffs.ToolTipText = "Disable Transaction Check Offs"
        '
        'mnuDisableItems
        '
        Me.mnuDisableItems.Image = My.Resources.Resources.DisableItem
        Me.mnuDisableItems.Name = "mnuDisableItems"
        Me.mnuDisableItems.Size = New System.Drawing.Size(192, 22)
        Me.mnuDisableItems.Text = "Disable Item(s)"
        Me.mnuDisableItems.ToolTipText = "Disable Selected Item(s)"
        '
        'mnuEnableCheckOffs
        '
        Me.mnuEnableCheckOffs.Image = CType(resources.GetObject("mnuEnableCheckOffs.Image"), System.Drawing.Image)
        Me.mnuEnableCheckOffs.Name = "mnuEnableCheckOffs"
        Me.mnuEnableCheckOffs.Size = New System.Drawing.Size(192, 22)
        Me.mnuEnableCheckOffs.Text = "Enable C&heck Offs"
        Me.mnuEnableCheckOffs.ToolTipText = "Enable Transaction Check Offs"
        '
        'mnuEnableItems
        '
        Me.mnuEnableItems.Image = My.Resources.Resources.EnableItem
        Me.mnuEnableItems.Name = "mnuEnableItems"
        Me.mnuEnableItems.Size = New System.Drawing.Size(192, 22)
        Me.mnuEnableItems.Text = "Enable Item(s)"
        Me.mnuEnableItems.ToolTipText = "Enable Selected Items"
        '
        'mnuEdit
        '
        Me.mnuEdit.Image = My.Resources.Resources.EditItem
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.ShortcutKeyDisplayString = ""
        Me.mnuEdit.Size = New System.Drawing.Size(192, 22)
        Me.mnuEdit.Text = "&Edit"
        Me.mnuEdit.ToolTipText = "Edit Budget Item"
        '
        'mnuInsert
        '
        Me.mnuInsert.Image = My.Resources.Resources.InsertItem
        Me.mnuInsert.Name = "mnuInsert"
        Me.mnuInsert.ShortcutKeyDisplayString = ""
        Me.mnuInsert.Size = New System.Drawing.Size(192, 22)
        Me.mnuInsert.Text = "&Insert Item"
        Me.mnuInsert.ToolTipText = "Insert New Budget Item"
        '
        'mnuSortSelection
        '
        Me.mnuSortSelection.Name = "mnuSortSelection"
        Me.mnuSortSelection.Size = New System.Drawing.Size(192, 22)
        Me.mnuSortSelection.Text = "&Sort Selection"
        Me.mnuSortSelection.ToolTipText = "Sort Selection"
        '
        'tssSelectAll
        '
        Me.tssSelectAll.Name = "tssSelectAll"
        Me.tssSelectAll.Size = New System.Drawing.Size(189, 6)
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.ShortcutKeyDisplayString = "Ctrl+A"
        Me.mnuSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuSelectAll.Size = New System.Drawing.Size(192, 22)
        Me.mnuSelectAll.Text = "Select All"
        Me.mnuSelectAll.ToolTipText = "Select All"
        '
        'tssMoveMenu
        '
        Me.tssMoveMenu.Name = "tssMoveMenu"
        Me.tssMoveMenu.Size = New System.Drawing.Size(189, 6)
        '
        'mnuMoveUp
        '
        Me.mnuMoveUp.Image = My.Resources.Resources.UpButton
        Me.mnuMoveUp.Name = "mnuMoveUp"
        Me.mnuMoveUp.ShortcutKeyDisplayString = ""
        Me.mnuMoveUp.Size = New System.Drawing.Size(192, 22)
        Me.mnuMoveUp.Text = "&Move Up"
        Me.mnuMoveUp.ToolTipText = "Move Item Up"
        '
        'mnuMoveDown
        '
        Me.mnuMoveDown.Image = My.Resources.Resources.DownButton
        Me.mnuMoveDown.Name = "mnuMoveDown"
        Me.mnuMoveDown.ShortcutKeyDisplayString = ""
        Me.mnuMoveDown.ShowShortcutKeys = False
        Me.mnuMoveDown.Size = New System.Drawing.Size(192, 22)
        Me.mnuMoveDown.Text = "Move Dow&n"
        Me.mnuMoveDown.ToolTipText = "Move Item Down"
        '
        'tssFindReplaceMenu
        '
        Me.tssFindReplaceMenu.Name = "tssFindReplaceMenu"
        Me.tssFindReplaceMenu.Size = New System.Drawing.Size(189, 6)
        '
        'mnuFind
        '
        Me.mnuFind.Name = "mnuFind"
        Me.mnuFind.ShortcutKeyDisplayString = "Crtl+F"
        Me.mnuFind.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuFind.Size = New System.Drawing.Size(192, 22)
        Me.mnuFind.Text = "Find"
        Me.mnuFind.ToolTipText = "Find text"
        '
        'mnuReplace
        '
        Me.mnuReplace.Name = "mnuReplace"
        Me.mnuReplace.ShortcutKeyDisplayString = "Ctrl+H"
        Me.mnuReplace.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.mnuReplace.Size = New System.Drawing.Size(192, 22)
        Me.mnuReplace.Text = "Replace"
        Me.mnuReplace.ToolTipText = "Replace text"
        '
        'tssCutPasteMenu
        '
        Me.tssCutPasteMenu.Name = "tssCutPasteMenu"
        Me.tssCutPasteMenu.Size = New System.Drawing.Size(189, 6)
        '
        'mnuCut
        '
        Me.mnuCut.Image = CType(resources.GetObject("mnuCut.Image"), System.Drawing.Image)
        Me.mnuCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuCut.Name = "mnuCut"
        Me.mnuCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuCut.Size = New System.Drawing.Size(192, 22)
        Me.mnuCut.Text = "Cut"
        Me.mnuCut.ToolTipText = "Cut Budget Item"
        '
        'mnuCopy
        '
        Me.mnuCopy.Image = CType(resources.GetObject("mnuCopy.Image"), System.Drawing.Image)
        Me.mnuCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuCopy.Size = New System.Drawing.Size(192, 22)
        Me.mnuCopy.Text = "Copy"
        Me.mnuCopy.ToolTipText = "Copy Budget Item"
        '
        'mnuPaste
        '
        Me.mnuPaste.Image = CType(resources.GetObject("mnuPaste.Image"), System.Drawing.Image)
        Me.mnuPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuPaste.Name = "mnuPaste"
        Me.mnuPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.mnuPaste.Size = New System.Drawing.Size(192, 22)
        Me.mnuPaste.Text = "Paste"
        Me.mnuPaste.ToolTipText = "Paste Budget Item"
        '
        'msView
        '
        Me.msView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFitColumnWidths, Me.mnuHideOld, Me.mnuResetColumnWidths, Me.mnuRestoreSavedColumnWidths, Me.mnuSaveColumnWidths})
        Me.msView.Name = "msView"
        Me.msView.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.msView.ShowShortcutKeys = False
        Me.msView.Size = New System.Drawing.Size(44, 20)
        Me.msView.Text = "&View"
        Me.msView.ToolTipText = "View"
        '
        'mnuFitColumnWidths
        '
        Me.mnuFitColumnWidths.Name = "mnuFitColumnWidths"
        Me.mnuFitColumnWidths.Size = New System.Drawing.Size(199, 22)
        Me.mnuFitColumnWidths.Text = "&Fit Column Widths"
        Me.mnuFitColumnWidths.ToolTipText = "Fit Column Width to Contents"
        '
        'mnuHideOld
        '
        Me.mnuHideOld.Image = My.Resources.Resources.HideOld
        Me.mnuHideOld.Name = "mnuHideOld"
        Me.mnuHideOld.Size = New System.Drawing.Size(199, 22)
        Me.mnuHideOld.Text = "&Hide Old Transactions"
        Me.mnuHideOld.ToolTipText = "Hide transactions checked off before current checkoff date"
        '
        'mnuResetColumnWidths
        '
        Me.mnuResetColumnWidths.Name = "mnuResetColumnWidths"
        Me.mnuResetColumnWidths.Size = New System.Drawing.Size(199, 22)
        Me.mnuResetColumnWidths.Text = "&Reset Column Widths"
        Me.mnuResetColumnWidths.ToolTipText = "Make All Columns Narrow"
        '
        'mnuRestoreSavedColumnWidths
        '
        Me.mnuRestoreSavedColumnWidths.Name = "mnuRestoreSavedColumnWidths"
        Me.mnuRestoreSavedColumnWidths.Size = New System.Drawing.Size(199, 22)
        Me.mnuRestoreSavedColumnWidths.Text = "R&estore Column Widths"
        Me.mnuRestoreSavedColumnWidths.ToolTipText = "Restore All Columns to Saved Width"
        '
        'mnuSaveColumnWidths
        '
        Me.mnuSaveColumnWidths.Name = "mnuSaveColumnWidths"
        Me.mnuSaveColumnWidths.Size = New System.Drawing.Size(199, 22)
        Me.mnuSaveColumnWidths.Text = "&Save Column Widths"
        Me.mnuSaveColumnWidths.ToolTipText = "Save Current Column Widths"
        '
        'msTools
        '
        Me.msTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEnterProductKey, Me.mnuOptions})
        Me.msTools.Name = "msTools"
        Me.msTools.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.msTools.ShowShortcutKeys = False
        Me.msTools.Size = New System.Drawing.Size(48, 20)
        Me.msTools.Text = "&Tools"
        Me.msTools.ToolTipText = "Open Tools Menu"
        '
        'mnuEnterProductKey
        '
        Me.mnuEnterProductKey.Name = "mnuEnterProductKey"
        Me.mnuEnterProductKey.Size = New System.Drawing.Size(168, 22)
        Me.mnuEnterProductKey.Text = "&Enter Product Key"
        Me.mnuEnterProductKey.ToolTipText = "Enter product key"
        '
        'mnuOptions
        '
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(168, 22)
        Me.mnuOptions.Text = "&Options"
        Me.mnuOptions.ToolTipText = "Select Budget Options"
        '
        'msWindows
        '
        Me.msWindows.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCascade, Me.mnuCloseAll, Me.mnuTileHorizontal, Me.mnuTileVertical})
        Me.msWindows.Name = "msWindows"
        Me.msWindows.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.msWindows.ShowShortcutKeys = False
        Me.msWindows.Size = New System.Drawing.Size(63, 20)
        Me.msWindows.Text = "&Window"
        Me.msWindows.ToolTipText = "Open Windows Menu"
        '
        'mnuCascade
        '
        Me.mnuCascade.Name = "mnuCascade"
        Me.mnuCascade.Size = New System.Drawing.Size(170, 22)
        Me.mnuCascade.Text = "&Cascade Windows"
        Me.mnuCascade.ToolTipText = "Cascade Windows"
        '
        'mnuCloseAll
        '
        Me.mnuCloseAll.Name = "mnuCloseAll"
        Me.mnuCloseAll.Size = New System.Drawing.Size(170, 22)
        Me.mnuCloseAll.Text = "Close &All"
        Me.mnuCloseAll.ToolTipText = "Close All Windows"
        '
        'mnuTileHorizontal
        '
        Me.mnuTileHorizontal.Name = "mnuTileHorizontal"
        Me.mnuTileHorizontal.Size = New System.Drawing.Size(170, 22)
        Me.mnuTileHorizontal.Text = "Tile &Horizontal"
        Me.mnuTileHorizontal.ToolTipText = "Tile Horizontal"
        '
        'mnuTileVertical
        '
        Me.mnuTileVertical.Name = "mnuTileVertical"
        Me.mnuTileVertical.Size = New System.Drawing.Size(170, 22)
        Me.mnuTileVertical.Text = "Tile &Vertical"
        Me.mnuTileVertical.ToolTipText = "Tile Vertical"
        '
        'msHelp
        '
        Me.msHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp, Me.mnuManual, Me.mnuToolbarHelp, Me.toolStripSeparator5, Me.mnuAbout})
        Me.msHelp.Name = "msHelp"
        Me.msHelp.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.msHelp.ShowShortcutKeys = False
        Me.msHelp.Size = New System.Drawing.Size(44, 20)
        Me.msHelp.Text = "&Help"
        Me.msHelp.ToolTipText = "Open Help Menu"
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.ShortcutKeyDisplayString = "Alt+H"
        Me.mnuHelp.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.mnuHelp.Size = New System.Drawing.Size(172, 22)
        Me.mnuHelp.Text = "&Help"
        Me.mnuHelp.ToolTipText = "Get Help"
        '
        'mnuManual
        '
        Me.mnuManual.Name = "mnuManual"
        Me.mnuManual.Size = New System.Drawing.Size(172, 22)
        Me.mnuManual.Text = "Open User Manual"
        Me.mnuManual.ToolTipText = "Open User Manual in Window"
        '
        'mnuToolbarHelp
        '
        Me.mnuToolbarHelp.Name = "mnuToolbarHelp"
        Me.mnuToolbarHelp.Size = New System.Drawing.Size(172, 22)
        Me.mnuToolbarHelp.Text = "Toolbar Help"
        Me.mnuToolbarHelp.ToolTipText = "Help With Toolbar Buttons"
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(169, 6)
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(172, 22)
        Me.mnuAbout.Text = "&About"
        Me.mnuAbout.ToolTipText = "About Budget"
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnExit, Me.btnClose, Me.btnOpen, Me.btnSave, Me.btnPrint, Me.btnPrintPreview, Me.tssNew, Me.btnNewBudget, Me.btnNewBudgetWizard, Me.btnNewAccount, Me.tssCutPasteButtons, Me.btnCut, Me.btnCopy, Me.btnPaste, Me.tssMoveButtons, Me.btnMoveUp, Me.btnMoveDown, Me.tssEditButtons, Me.btnEnableCheckOffs, Me.btnDisableCheckOffs, Me.btnEnableItems, Me.btnDisableItems, Me.btnAddCategory, Me.btnAdd, Me.btnAddItemWizard, Me.btnCopyToEnd, Me.btnDeleteAbove, Me.btnDeleteToEnd, Me.btnEdit, Me.btnCheckOffItem, Me.btnInsert, Me.btnDeleteItem, Me.btnHideOld, Me.btnToolbarHelp})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(747, 25)
        Me.ToolStrip.TabIndex = 5
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'btnExit
        '
        Me.btnExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExit.Image = My.Resources.Resources.ExitButton
        Me.btnExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(23, 22)
        Me.btnExit.Text = "Exit"
        Me.btnExit.ToolTipText = "Exit Program"
        '
        'btnClose
        '
        Me.btnClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnClose.Image = My.Resources.Resources.CloseButton
        Me.btnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(23, 22)
        Me.btnClose.ToolTipText = "Close Current Budget"
        '
        'btnOpen
        '
        Me.btnOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnOpen.Image = My.Resources.Resources.OpenFile
        Me.btnOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(23, 22)
        Me.btnOpen.ToolTipText = "Open Existing Budget"
        '
        'btnSave
        '
        Me.btnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSave.Image = My.Resources.Resources.SaveFile
        Me.btnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(23, 22)
        Me.btnSave.Text = "&Save"
        Me.btnSave.ToolTipText = "Save Current Budget"
        '
        'btnPrint
        '
        Me.btnPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPrint.Image = My.Resources.Resources.PrintButton
        Me.btnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(23, 22)
        Me.btnPrint.Text = "&Print"
        Me.btnPrint.ToolTipText = "Print"
        '
        'btnPrintPreview
        '
        Me.btnPrintPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPrintPreview.Image = My.Resources.Resources.PrintPreview
        Me.btnPrintPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrintPreview.Name = "btnPrintPreview"
        Me.btnPrintPreview.Size = New System.Drawing.Size(23, 22)
        Me.btnPrintPreview.Text = "Print Pre&view"
        Me.btnPrintPreview.ToolTipText = "Preview Printout"
        '
        'tssNew
        '
        Me.tssNew.Name = "tssNew"
        Me.tssNew.Size = New System.Drawing.Size(6, 25)
        '
        'btnNewBudget
        '
        Me.btnNewBudget.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNewBudget.Image = My.Resources.Resources.NewBudget
        Me.btnNewBudget.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewBudget.Name = "btnNewBudget"
        Me.btnNewBudget.Size = New System.Drawing.Size(23, 22)
        Me.btnNewBudget.Text = "New Budget"
        Me.btnNewBudget.ToolTipText = "Create New Budget"
        '
        'btnNewBudgetWizard
        '
        Me.btnNewBudgetWizard.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNewBudgetWizard.Image = My.Resources.Resources.NewBudgetWizard
        Me.btnNewBudgetWizard.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewBudgetWizard.Name = "btnNewBudgetWizard"
        Me.btnNewBudgetWizard.Size = New System.Drawing.Size(23, 22)
        Me.btnNewBudgetWizard.Text = "New Budget Wizard"
        Me.btnNewBudgetWizard.ToolTipText = "Create a New Budget Using the Wizard"
        '
        'btnNewAccount
        '
        Me.btnNewAccount.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNewAccount.Image = My.Resources.Resources.NewTransactionAccount
        Me.btnNewAccount.Name = "btnNewAccount"
        Me.btnNewAccount.Size = New System.Drawing.Size(23, 22)
        Me.btnNewAccount.Text = "New Account"
        Me.btnNewAccount.ToolTipText = "Create New Account"
        '
        'tssCutPasteButtons
        '
        Me.tssCutPasteButtons.Name = "tssCutPasteButtons"
        Me.tssCutPasteButtons.Size = New System.Drawing.Size(6, 25)
        '
        'btnCut
        '
        Me.btnCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCut.Image = My.Resources.Resources.Cut
        Me.btnCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCut.Name = "btnCut"
        Me.btnCut.Size = New System.Drawing.Size(23, 22)
        Me.btnCut.Text = "C&ut"
        Me.btnCut.ToolTipText = "Cut Budget Item"
        '
        'btnCopy
        '
        Me.btnCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCopy.Image = My.Resources.Resources.Copy
        Me.btnCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(23, 22)
        Me.btnCopy.Text = "&Copy"
        Me.btnCopy.ToolTipText = "Copy Budget Item"
        '
        'btnPaste
        '
        Me.btnPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPaste.Image = My.Resources.Resources.Paste
        Me.btnPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPaste.Name = "btnPaste"
        Me.btnPaste.Size = New System.Drawing.Size(23, 22)
        Me.btnPaste.Text = "&Paste"
        Me.btnPaste.ToolTipText = "PasteBudgetItem"
        '
        'tssMoveButtons
        '
        Me.tssMoveButtons.Name = "tssMoveButtons"
        Me.tssMoveButtons.Size = New System.Drawing.Size(6, 25)
        '
        'btnMoveUp
        '
        Me.btnMoveUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnMoveUp.Image = My.Resources.Resources.UpButton
        Me.btnMoveUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(23, 22)
        Me.btnMoveUp.Text = "Move Up"
        Me.btnMoveUp.ToolTipText = "Move Selection Up"
        '
        'btnMoveDown
        '
        Me.btnMoveDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnMoveDown.Image = My.Resources.Resources.DownButton
        Me.btnMoveDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(23, 22)
        Me.btnMoveDown.Text = "Move Down"
        Me.btnMoveDown.ToolTipText = "Move Selection Down"
        '
        'tssEditButtons
        '
        Me.tssEditButtons.Name = "tssEditButtons"
        Me.tssEditButtons.Size = New System.Drawing.Size(6, 25)
        '
        'btnEnableCheckOffs
        '
        Me.btnEnableCheckOffs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEnableCheckOffs.Image = My.Resources.Resources.EnableCheckOff
        Me.btnEnableCheckOffs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEnableCheckOffs.Name = "btnEnableCheckOffs"
        Me.btnEnableCheckOffs.Size = New System.Drawing.Size(23, 22)
        Me.btnEnableCheckOffs.Text = "Enable Check Offs"
        Me.btnEnableCheckOffs.ToolTipText = "Enable Transaction Check Offs"
        '
        'btnDisableCheckOffs
        '
        Me.btnDisableCheckOffs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDisableCheckOffs.Image = My.Resources.Resources.DisableCheckOff
        Me.btnDisableCheckOffs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDisableCheckOffs.Name = "btnDisableCheckOffs"
        Me.btnDisableCheckOffs.Size = New System.Drawing.Size(23, 22)
        Me.btnDisableCheckOffs.Text = "Disable Check Offs"
        Me.btnDisableCheckOffs.ToolTipText = "Disable Transaction Check Offs"
        '
        'btnEnableItems
        '
        Me.btnEnableItems.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEnableItems.Image = My.Resources.Resources.EnableItem
        Me.btnEnableItems.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEnableItems.Name = "btnEnableItems"
        Me.btnEnableItems.Size = New System.Drawing.Size(23, 22)
        Me.btnEnableItems.Text = "Enable Item(s)"
        Me.btnEnableItems.ToolTipText = "Enable Selected Items"
        '
        'btnDisableItems
        '
        Me.btnDisableItems.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDisableItems.Image = My.Resources.Resources.DisableItem
        Me.btnDisableItems.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDisableItems.Name = "btnDisableItems"
        Me.btnDisableItems.Size = New System.Drawing.Size(23, 22)
        Me.btnDisableItems.Text = "Disable Item(s)"
        Me.btnDisableItems.ToolTipText = "Disable Selected Item(s)"
        '
        'btnAddCategory
        '
        Me.btnAddCategory.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAddCategory.Image = My.Resources.Resources.AddCategory
        Me.btnAddCategory.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAddCategory.Name = "btnAddCategory"
        Me.btnAddCategory.Size = New System.Drawing.Size(23, 22)
        Me.btnAddCategory.Text = "Add Cateogy"
        Me.btnAddCategory.ToolTipText = "Add Category"
        '
        'btnAdd
        '
        Me.btnAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAdd.Image = My.Resources.Resources.AddButtonIcon
        Me.btnAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(23, 22)
        Me.btnAdd.Text = "Add Item"
        Me.btnAdd.ToolTipText = "Add New Item"
        '
        'btnAddItemWizard
        '
        Me.btnAddItemWizard.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAddItemWizard.Image = My.Resources.Resources.AddItemWizard
        Me.btnAddItemWizard.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAddItemWizard.Name = "btnAddItemWizard"
        Me.btnAddItemWizard.Size = New System.Drawing.Size(23, 22)
        Me.btnAddItemWizard.Text = "Add Item Wizard"
        Me.btnAddItemWizard.ToolTipText = "Use a Wizard to Add a New Item"
        '
        'btnCopyToEnd
        '
        Me.btnCopyToEnd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCopyToEnd.Image = My.Resources.Resources.CopyToEnd
        Me.btnCopyToEnd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCopyToEnd.Name = "btnCopyToEnd"
        Me.btnCopyToEnd.Size = New System.Drawing.Size(23, 22)
        Me.btnCopyToEnd.Text = "Copy to End"
        Me.btnCopyToEnd.ToolTipText = "Copy from selected transaction to end"
        '
        'btnDeleteAbove
        '
        Me.btnDeleteAbove.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDeleteAbove.Image = My.Resources.Resources.DeleteAbove
        Me.btnDeleteAbove.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteAbove.Name = "btnDeleteAbove"
        Me.btnDeleteAbove.Size = New System.Drawing.Size(23, 22)
        Me.btnDeleteAbove.Text = "Delete Items Above"
        Me.btnDeleteAbove.ToolTipText = "Delete Items Above Selected Item"
        '
        'btnDeleteToEnd
        '
        Me.btnDeleteToEnd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDeleteToEnd.Image = My.Resources.Resources.DeleteToEnd
        Me.btnDeleteToEnd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteToEnd.Name = "btnDeleteToEnd"
        Me.btnDeleteToEnd.Size = New System.Drawing.Size(23, 22)
        Me.btnDeleteToEnd.Text = "Delete to End"
        Me.btnDeleteToEnd.ToolTipText = "Delete from selected transaction to end"
        '
        'btnEdit
        '
        Me.btnEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEdit.Image = My.Resources.Resources.EditItem
        Me.btnEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(23, 22)
        Me.btnEdit.Text = "ToolStripButton1"
        Me.btnEdit.ToolTipText = "Edit Budget Item"
        '
        'btnCheckOffItem
        '
        Me.btnCheckOffItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCheckOffItem.Image = My.Resources.Resources.CheckOff
        Me.btnCheckOffItem.Name = "btnCheckOffItem"
        Me.btnCheckOffItem.Size = New System.Drawing.Size(23, 22)
        Me.btnCheckOffItem.Text = "Check Off Transaction"
        Me.btnCheckOffItem.ToolTipText = "Check Off Selected Transaction"
        '
        'btnInsert
        '
        Me.btnInsert.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInsert.Image = My.Resources.Resources.InsertItem
        Me.btnInsert.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInsert.Name = "btnInsert"
        Me.btnInsert.Size = New System.Drawing.Size(23, 22)
        Me.btnInsert.Text = "Insert Item"
        Me.btnInsert.ToolTipText = "Insert New Budget Item"
        '
        'btnDeleteItem
        '
        Me.btnDeleteItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDeleteItem.Image = My.Resources.Resources.DeleteItem
        Me.btnDeleteItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteItem.Name = "btnDeleteItem"
        Me.btnDeleteItem.Size = New System.Drawing.Size(23, 22)
        Me.btnDeleteItem.Text = "Delete"
        Me.btnDeleteItem.ToolTipText = "Delete Selected Item(s)"
        '
        'btnHideOld
        '
        Me.btnHideOld.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnHideOld.Image = My.Resources.Resources.HideOld
        Me.btnHideOld.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnHideOld.Name = "btnHideOld"
        Me.btnHideOld.Size = New System.Drawing.Size(23, 22)
        Me.btnHideOld.Text = "Hide Old Transactions"
        Me.btnHideOld.ToolTipText = "Hide transactions checked off before current checkoff date"
        '
        'btnToolbarHelp
        '
        Me.btnToolbarHelp.Image = My.Resources.Resources.ToolbarHelp
        Me.btnToolbarHelp.Name = "btnToolbarHelp"
        Me.btnToolbarHelp.Size = New System.Drawing.Size(23, 22)
        Me.btnToolbarHelp.ToolTipText = "Help With Toolbar Buttons"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 388)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(747, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "Ready"
        '
        'lblStatus
        '
        Me.lblStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblStatus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(42, 17)
        Me.lblStatus.Text = "Ready."
        '
        'frmBudgetMDI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(747, 410)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "frmBudgetMDI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "BudgetMDI"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
