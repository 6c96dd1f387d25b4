Option Strict On
Option Explicit On
Option Compare Binary
Imports System.Math
''' <summary>
''' Keeps the set of selected grid rows and gives them back in a sorted order. clsSelections owns a
''' keyed Collection of clsSelection items, and each item gets a unique key from a shared counter
''' when it is built. Adding, removing or clearing marks the collection dirty and drops the cached
''' sort. SortSelections builds a pair of sort key and item key for every item, insertion-sorts the
''' pairs with a binary search, and keeps only the item keys. SortedThings sorts again when needed
''' and looks items up through that order, so the date layout in gSettings.BISortPreference is read
''' at sort time and not when items are added.
''' </summary>
Public Class clsSelectionClass

    ''' <summary>
    ''' Shared by every clsSelection in the process and incremented in each constructor, so IDs
    ''' start at 1 and are never reused, even after Clear or Remove.
    ''' </summary>
    Private Shared mintID As Integer = 0

    <Serializable()> Public Class clsSelection

        Private mintCol As Integer ' column number in grid
        Private mbDirty As Boolean ' test whether this selection has changed
        Private mszCategory As String
        ''' <summary>
        ''' Numeric copy of the counter taken at construction; it reaches callers only as a string
        ''' through ID, which is also the item's Collection key.
        ''' </summary>
        Private mszID As Integer ' only available from within class
        Private mParent As clsSelections
        Private mintRow As Integer
        Private mszRowID As String
        ''' <summary>
        ''' Raw date text exactly as it was set, expected as three slash-separated numbers; it is
        ''' reordered only when read through SortableDate.
        ''' </summary>
        Private mszSortableDate As String

        Public ReadOnly Property ID() As String
            Get
                Return CStr(mszID)
            End Get
        End Property
        Public ReadOnly Property IsDirty() As Boolean
            Get
                Return mbDirty
            End Get
        End Property
        Public Property ParentObject() As clsSelections
            Get
                Return mParent
            End Get
            Set(ByVal Value As clsSelections)
                mParent = Value
            End Set
        End Property
        Public Property Column() As Integer
            Get
                Return mintCol
            End Get
            Set(ByVal Value As Integer)
                mintCol = Value
            End Set
        End Property
        Public Property Category() As String
            Get
                Return mszCategory
            End Get
            Set(ByVal Value As String)
                mszCategory = Value
            End Set
        End Property
        Public Property Row() As Integer
            Get
                Return mintRow
            End Get
            Set(ByVal Value As Integer)
                mintRow = Value
            End Set
        End Property
        Public Property RowID() As String
            Get
                Return mszRowID
            End Get
            Set(ByVal Value As String)
                mszRowID = Value
            End Set
        End Property
        ''' <summary>
        ''' Appending "//" before Split makes sure there are at least three parts even when the text
        ''' has no slashes, so indexes 0 to 2 always exist, and Val turns an empty or non-numeric
        ''' part into 0. With preference 0, "3/7/2021" gives "03072021"; with preference 1 it gives
        ''' "20210307", whose string order is the same as date order for month/day/year input; any
        ''' other preference returns the raw text. A sort order given by the caller takes the place
        ''' of the preference.
        ''' </summary>
        Public Property SortableDate(Optional ByVal SortOrder As Integer = -1) As String
            Get
                Dim aszDate() As String
                aszDate = Split(mszSortableDate & "//", "/")
                Select Case If(SortOrder = -1, gSettings.BISortPreference, SortOrder)
                    Case 0
                        Return Format(Val(aszDate(0)), "00") & Format(Val(aszDate(1)), "00") & Format(Val(aszDate(2)), "0000")
                    Case 1
                        Return Format(Val(aszDate(2)), "0000") & Format(Val(aszDate(0)), "00") & Format(Val(aszDate(1)), "00")
                    Case Else
                        Return mszSortableDate
                End Select
            End Get
            Set(ByVal Value As String)
                mszSortableDate = Value
            End Set
        End Property
        ''' <summary>
        ''' Writes this item's column, row, row ID and raw date into pItem; pItem keeps its own ID
        ''' and Category.
        ''' </summary>
        Public Sub Copy(ByRef pItem As clsSelection)
            pItem.Column = mintCol
            pItem.RowID = mszRowID
            pItem.Row = mintRow
            pItem.SortableDate = mszSortableDate
        End Sub

        Private Sub Dirty(Optional ByVal value as Boolean = True)
            mbDirty = value
        End Sub
        ''' <summary>
        ''' Marks the item and also its parent collection as changed, so the collection's IsDirty
        ''' shows edits to single items.
        ''' </summary>
        Private Sub ItemChanged(Optional ByVal CalcAffected As Boolean = False)
            mbDirty = True
            If mParent IsNot Nothing Then mParent.ItemChanged()
        End Sub

        ''' <summary>
        ''' The ID is taken from the shared counter before the parent is stored, so every item has a
        ''' unique key, with or without a parent.
        ''' </summary>
        Sub New(Optional ByRef TheParent As clsSelections = Nothing)
            MyBase.New()
            mbDirty = False
            mszID = 0
            mParent = Nothing
            mintRow = 0
            mintID += 1
            mszID = mintID
            If TheParent IsNot Nothing Then
                mParent = TheParent
            End If
        End Sub
    End Class

    <Serializable()> Public Class clsSelections

        Private mbDirty As Boolean ' indicates whether anything has changed in this collectioin
        ''' <summary>
        ''' Set to False whenever membership changes; SortedThings uses it to decide whether the
        ''' sorted key list must be rebuilt.
        ''' </summary>
        Private mbSortOK As Boolean ' indicates whether the sorted list is OK
        ''' <summary>
        ''' Zero-based array of item IDs in sorted order, filled only by SortSelections.
        ''' </summary>
        Private mSortedThings() As String
        ''' <summary>
        ''' VB Collection, one-based, keyed by each item's ID string.
        ''' </summary>
        Private colSelections As Collection
        Private mStatus As SELECTED_ITEM_STATUS

        ''' <summary>
        ''' An unknown key returns Nothing instead of raising an error.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal szkey As String) As clsSelection
            Get
                If colSelections.Contains(szkey) Then
                    Return CType(colSelections.Item(szkey), clsSelection)
                Else
                    Return Nothing
                End If
            End Get
        End Property
        ''' <summary>
        ''' Position is one-based; zero, negative or past-the-end positions return Nothing.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal ItemNumber As Integer) As clsSelection
            Get
                If ItemNumber > 0 And ItemNumber <= Count() Then
                    Return CType(colSelections.Item(ItemNumber), clsSelection)
                Else
                    Return Nothing
                End If
            End Get
        End Property
        ''' <summary>
        ''' A Row of -1 leaves the new item at its constructed row of 0.
        ''' </summary>
        Public Function Add(Optional ByVal Row As Integer = -1) As clsSelection
            Dim newSelection As clsSelection
            newSelection = New clsSelection(Me)
            ' The key is the new item's ID, which the shared counter keeps unique, so this Add
            ' cannot fail on a duplicate key.
            colSelections.Add(newSelection, newSelection.ID,Nothing,Nothing)
            If Row <> -1 Then
                newSelection.Row = Row
            End If
            ItemChanged()
            mbSortOK = False
            Return newSelection
        End Function
        Public Sub Clear()
            colSelections.Clear()
            mbSortOK = False
            ItemChanged()
        End Sub
        Public Function Contains(ByVal Key As String) As Boolean
            Return colSelections.Contains(Key)
        End Function
        Public Function Count() As Integer
            Return colSelections.Count
        End Function
        Public Function Exists(ByVal Key As String) As Boolean
            Return colSelections.Contains(Key)
        End Function
        ''' <summary>
        ''' Linear scan that returns the one-based position of the first selection on that grid row,
        ''' or -1 when none matches.
        ''' </summary>
        Public Function FindRow(ByVal intRow As Integer) As Integer
            Dim intSelection As Integer
            For intSelection = 1 To Count()
                If Me(intSelection).Row = intRow Then
                    FindRow = intSelection
                    Exit Function
                End If
            Next
            FindRow = (- 1)
        End Function
        Sub New()
            MyBase.New()
            mbDirty = False
            mbSortOK = False
            colSelections = New Collection
        End Sub
        Public Function Remove(ByVal Key As String) As Boolean
            If Not colSelections.Contains(Key) Then
                Remove = False
                ' Raises error 1000 to the caller when the key is not in the collection.
                Err.Raise(1000, "clsSelections", ("Remove:  Cannot remove object " & (Key & ".  Object not in collection")))
                Exit Function
            End If
            colSelections.Remove(Key)
            ItemChanged()
            mbSortOK = False
            Return True
        End Function
        ''' <summary>
        ''' Removal by one-based position; later items move down one position, so positions held by
        ''' callers before this call no longer match.
        ''' </summary>
        Public Function Remove(ByVal Key As Integer) As Boolean
            If Key < 1 Then
                Remove = False
                Err.Raise(1000, "clsSelections", ("Remove:  Cannot remove object " & (CStr(Key) & ".  Integer key must be positive")))
            Else
                If (colSelections.Count >= Key) Then
                    colSelections.Remove(Key)
                    ItemChanged()
                    mbSortOK = False
                    Return True
                Else
                    Err.Raise(1003, "clsSelections", ("Remove:  Cannot remove object " & (CStr(Key) & (". Only " & (CStr(colSelections.Count) & " objects in collection.")))))
                    Return False
                End If
            End If
        End Function
        Public Sub RemoveAll()
            colSelections.Clear()
            mbSortOK = False
            ItemChanged()
        End Sub
        Public ReadOnly Property IsDirty() As Boolean
            Get
                Return mbDirty
            End Get
        End Property
        Public Sub ItemChanged()
            mbDirty = True
        End Sub
        ''' <summary>
        ''' NONE means use gSettings.BISortPreference cast to SORT_ORDER. An empty collection leaves
        ''' mbSortOK False, so SortedThings then returns Nothing.
        ''' </summary>
        Public Sub SortSelections(Optional ByVal SortOrder As SORT_ORDER = SORT_ORDER.NONE)
            Dim aszTemp(,) As String = {{"", ""}}
            Dim intT As Integer
            Dim tmpSortOrder As SORT_ORDER
            Dim tmpSelection As clsSelection
            If colSelections.Count < 1 Then
                mbSortOK = False
                Exit Sub
            End If
            If SortOrder <> SORT_ORDER.NONE Then
                tmpSortOrder = SortOrder
            Else
                tmpSortOrder = CType(gSettings.BISortPreference, SORT_ORDER)
            End If
            ' Row 0 of the array holds the sort key and row 1 holds the item ID, with one column
            ' for each item in Collection order.
            ReDim aszTemp(1, colSelections.Count - 1)
            For intT = 1 To colSelections.Count
                tmpSelection = CType(colSelections.Item(intT), clsSelection)
                Select Case tmpSortOrder
                    Case SORT_ORDER.DATE_MMDDYYYY, SORT_ORDER.DATE_YYYYMMDD
                        ' The item ID is appended to the date key so items on the same date stay
                        ' distinct and keep creation order among themselves.
                        aszTemp(0, intT - 1) = tmpSelection.SortableDate(tmpSortOrder) & Format(CInt(tmpSelection.ID), "00000000")
                        aszTemp(1, intT - 1) = tmpSelection.ID
                    Case SORT_ORDER.CATEGORY
                        aszTemp(0, intT - 1) = tmpSelection.Category & Format(CInt(tmpSelection.ID), "00000000")
                        aszTemp(1, intT - 1) = tmpSelection.ID
                    Case SORT_ORDER.ROW
                        ' Rows are padded to six digits so string comparison matches number order,
                        ' for example 42 gives "000042", which sorts before "000100".
                        aszTemp(0, intT - 1) = Format(tmpSelection.Row, "000000")
                        aszTemp(1, intT - 1) = tmpSelection.ID
                End Select
            Next
            ' Replaces mSortedThings with the item IDs in ascending key order.
            SortStringArray2Col(aszTemp, mSortedThings)
            mbSortOK = True
        End Sub
        Public ReadOnly Property SortedTransactionList() As Object
            Get
                Return mSortedThings
            End Get
        End Property
        ''' <summary>
        ''' Index is one-based into the sorted list; On Error Resume Next makes an out-of-range
        ''' index return Nothing instead of raising.
        ''' </summary>
        Public Function SortedThings(ByVal Index As Integer) As clsSelection
            Dim tmpItem As clsSelection = Nothing
            If Not mbSortOK Then
                SortSelections(SORT_ORDER.NONE)
            End If
            If Not mbSortOK Then
                Return Nothing
            End If
            On Error Resume Next
            tmpItem = CType(colSelections.Item(mSortedThings(Index - 1)), clsSelection)
            Return tmpItem
        End Function
        Public ReadOnly Property Status() As SELECTED_ITEM_STATUS
            Get
                ' Only the item count decides the status: 0, 1, or more than 1.
                Dim lngCount As Integer = Count()
                If lngCount = 0 Then
                    Return SELECTED_ITEM_STATUS.NONE
                End If
                If lngCount = 1 Then
                    Return SELECTED_ITEM_STATUS.ONE_ROW
                End If
                If lngCount > 1 Then
                    Return SELECTED_ITEM_STATUS.TWO_OR_MORE_ROWS
                End If
            End Get
        End Property

        Public Sub Dirty(Optional ByVal value As Boolean = True)
            mbDirty = value 
        End Sub
        ''' <summary>
        ''' Insertion sort that keeps aszTemp ordered in its first iPrev+1 columns. A key greater
        ''' than the last kept key is appended; otherwise a binary search finds its place and the
        ''' later entries shift right. Comparisons are ordinal. Example with keys "B","A","C": start
        ''' with [B]; A is not greater than B, so the search returns 0 and A is inserted to give
        ''' [A,B]; C is greater than B and is appended to give [A,B,C]. The input must have at least
        ''' one column.
        ''' </summary>
        Private Sub SortStringArray2Col(ByRef aszString(,) As String, ByRef aszSorted() As String)
            Dim intUB As Integer
            Dim aszTemp(,) As String
            Dim i As Integer, j As Integer
            Dim iPrev As Integer
            intUB = UBound(aszString, 2) ' upper bound of subscript of array to be sorted
            ReDim aszTemp(1, intUB)
            iPrev = 0
            aszTemp(0, iPrev) = aszString(0, 0)
            aszTemp(1, iPrev) = aszString(1, 0)
            For i = 1 To intUB
                If StrComp(aszString(0, i), aszTemp(0, iPrev)) > 0 Then
                    iPrev += 1
                    aszTemp(0, iPrev) = aszString(0, i)
                    aszTemp(1, iPrev) = aszString(1, i)
                Else
                    j = BinarySearch2Col(aszString(0, i), 0, iPrev, 0, aszTemp)
                    iPrev += 1
                    InsertString2Col(aszString(0, i), aszString(1, i), j, iPrev, aszTemp)
                End If
            Next
            ' Only the ID row is copied out; the sort keys are dropped.
            ReDim aszSorted(intUB)
            For i = 0 To intUB
                aszSorted(i) = aszTemp(1, i)
            Next
        End Sub
        ''' <summary>
        ''' Recursive search over aszTemp(KeyCol, Low..High) that returns the insertion position;
        ''' the caller calls it only when This is not greater than the entry at High. CInt rounds
        ''' halves to even, so Middle for 0..1 is 0. Example with [A,C,E,G] and This "D": Middle is
        ''' CInt(1.5)=2, D&lt;E, so it recurses on 0..2; there Middle=1, D&gt;C and Middle+1=High,
        ''' so it returns 2.
        ''' </summary>
        Private Function BinarySearch2Col(ByVal This As String, ByVal Low As Integer, ByVal High As Integer, ByVal KeyCol As Integer, ByRef aszTemp(,) As String) As Integer
            Dim Middle As Integer
            'if this is equal to item High, the sort is done
            If StrComp(This, aszTemp(KeyCol, High)) = 0 Then
                Return High
            End If
            'if this precedes the item Low, it should be inserted at the beginning of the array
            If StrComp(This, aszTemp(KeyCol, Low)) <= 0 Then
                Return Low
            End If
            'this list has more than one element in it, so test a middle element
            Middle = CInt((Low + High) / 2)
            Select Case StrComp(This, aszTemp(KeyCol, Middle))
                Case Is < 0
                    'if this precedes the item at Middle, we must sort it between the value for LowBound and MiddlePos - 1
                    If Low + 1 = Middle Then
                        Return Middle
                    End If
                    Return BinarySearch2Col(This, Low, Middle, KeyCol, aszTemp)
                Case 0
                    'this was found at the middle position
                    Return Middle
                Case Is > 0
                    'if this follows the item at Middle, it can be sorted between this middle position and the highbound
                    If Middle + 1 = High Then
                        Return High
                    End If
                    Return BinarySearch2Col(This, Middle, High, KeyCol, aszTemp)
            End Select
        End Function
        ''' <summary>
        ''' Shifts entries Pos..Limit-1 one slot right and writes both columns at Pos. The caller
        ''' increments iPrev first, so Limit is the new last index and stays inside the array sized
        ''' for all items.
        ''' </summary>
        Private Sub InsertString2Col(ByVal This0 As String, ByVal This1 As String, ByVal Pos As Integer, ByVal Limit As Integer,  ByRef aszTemp(,) As string)
            Dim intT As Integer
            For intT = Limit To Pos + 1 Step (- 1)
                aszTemp(0, intT) = aszTemp(0, intT - 1)
                aszTemp(1, intT) = aszTemp(1, intT - 1)
            Next
            aszTemp(0, Pos) = This0
            aszTemp(1, Pos) = This1
        End Sub
    End Class


End Class
