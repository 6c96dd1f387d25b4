Imports MelsaTro.clsBIClass
Imports MelsaTro.Common
''' <summary>
''' Operations that a child window exposes so that a caller holding only this interface can drive
''' editing, clipboard, ordering, printing, saving and menu state. ParentMDI links the child back to
''' its host form.
''' </summary>
Friend Interface IChildForm

    Sub ActivateForm()
    Sub ColumnWidths(ByVal Action As COLWIDTH)
    Sub AddCategory()
    ReadOnly Property BudgetItems() As clsBudgetItems
    ReadOnly Property AccountTransactions() As clsATClass.clsAccountTransactions
    Sub ChangeMode(ByVal NewMode As BIMODE)
    Property CheckOffEnabled() As Boolean
    Sub CheckOffItem()
    Property CloseWithoutSaving As Object
    Sub CopyToEnd()
    Sub CutChildItem()
    Sub DeleteAbove()
    Property IsDirty() As Boolean
    Sub SortSelection()
    Property FileName() As String
    Function DatesOK() As Boolean
    Sub DeleteItem()
    Sub DeleteText()
    Sub DeleteToEnd()
    Sub InsertChildItem()
    Sub MoveDown()
    Sub MoveUp()
    Sub CopyChildItem()
    Sub PasteChildItem()
    Sub AddChildItem()
    Sub EditChildItem()
    Sub SelectAll()
    Function EditItemSelected() As Boolean
    ReadOnly Property EditingChildItem() As Boolean
    Sub CreateAccountForm()
    Sub Print()
    Sub PrintPreview()
    Function ItemCount() As Integer
    Function GetPageCount() As Integer
    ReadOnly Property ItemDisabled() As Boolean
    Property HideOld() As Boolean
    Property FormName() As String
    Property FormType() As String
    ''' <summary>
    ''' ReadItems reports success as a Boolean, and SaveItems returns nothing. SaveAcctTransactions
    ''' takes its target file as an argument instead of using FileName.
    ''' </summary>
    Function ReadItems() As Boolean
    Sub SaveAcctTransactions(ByVal szFilename As String)
    Sub SaveItems()
    Property ParentMDI() As System.Windows.Forms.Form
    Function SelectedItemStatus() As SELECTED_ITEM_STATUS
    Property SelectedRow() As Integer
    ''' <summary>
    ''' Takes one flag per context-menu group, in this order: copy, edit, move, paste, select-all
    ''' and slave.
    ''' </summary>
    Sub UpdateContextMenus(ByVal CopyGroup As Boolean, ByVal EditGroup As Boolean, ByVal MoveGroup As Boolean, ByVal PasteGroup As Boolean, ByVal SelectAllGroup As Boolean, ByVal SlaveGroup As Boolean)
    Sub UpdateDisplay()
End Interface
