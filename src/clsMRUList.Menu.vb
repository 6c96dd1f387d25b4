Option Explicit On

Partial Public Class clsMRUList

    Private mAddedItems As New List(Of ToolStripItem) ' Menu entries 2..n added after mnuMRU0

    ''' <summary>
    ''' Rebuilds the File menu's recent-file entries from the list: mnuMRU0 carries entry 1 as
    ''' "1 path", entries 2..n are new items placed after it as "n path", wired to the main
    ''' window's MRU0_Mouseup. With no entries mnuMRU0 and its separator tssMRU are hidden.
    ''' </summary>
    Private Sub UpdateMRUList()
        Dim Items As ToolStripItemCollection = mFileMenuItem.DropDownItems
        Dim mnuMRU0 As ToolStripItem = Items("mnuMRU0")
        Dim MDI As frmBudgetMDI = CType(mFileMenuItem.Owner.FindForm(), frmBudgetMDI)
        Dim tsi As ToolStripMenuItem
        Dim intCounter As Integer

        For Each tsi In mAddedItems
            Items.Remove(tsi)
        Next
        mAddedItems.Clear()

        mnuMRU0.Visible = mintMRUCount > 0
        Items("tssMRU").Visible = mintMRUCount > 0
        If mintMRUCount = 0 Then Exit Sub

        mnuMRU0.Text = "1 " & maszMRUList(0)
        For intCounter = 2 To mintMRUCount
            tsi = New ToolStripMenuItem(intCounter & " " & maszMRUList(intCounter - 1))
            tsi.Name = "mnuMRU" & (intCounter - 1)
            AddHandler tsi.MouseUp, AddressOf MDI.MRU0_Mouseup
            Items.Insert(Items.IndexOf(mnuMRU0) + intCounter - 1, tsi)
            mAddedItems.Add(tsi)
        Next intCounter
    End Sub

End Class
