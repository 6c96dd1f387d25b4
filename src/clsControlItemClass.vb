Option Explicit On

Public Class clsControlItemClass

    ''' <summary>
    ''' Shared by every clsControlItem in the process: the constructor increments it before use, so
    ''' IDs start at 1, stay unique across all collections and are never reused, even after Remove
    ''' or Clear.
    ''' </summary>
    Shared mintID As Integer = 0


    ''' <summary>
    ''' Wraps one form Control together with an ID, and the ID doubles as the item's key inside its
    ''' owning clsControlItems.
    ''' </summary>
    <Serializable()> _
    Public Class clsControlItem

        Private mbDirty As Boolean = False
        Private mszID As Integer = 0
        Private mThisControlItem As Control
        Private mParent As clsControlItems = Nothing

        ''' <summary>
        ''' The counter value as a string, e.g. the fifth item created anywhere returns "5";
        ''' clsControlItems.Add uses it as the Collection key.
        ''' </summary>
        Public ReadOnly Property ID() As String
            Get
                Return mszID
            End Get
        End Property
        Public ReadOnly Property IsDirty() As Boolean
            Get
                Return mbDirty
            End Get
        End Property

        Public Property ParentObject() As clsControlItems
            Get
                Return mParent
            End Get
            Set(ByVal value As clsControlItems)
                mParent = value
            End Set
        End Property


        Public Property ThisControlItem() As Control
            Get
                Return Me.mThisControlItem
            End Get
            Set(ByVal value As Control)
                Me.mThisControlItem = value
            End Set
        End Property


        Private Sub Dirty(Optional ByVal value As Boolean = True)
            Me.mbDirty = value
        End Sub

        ''' <summary>
        ''' Marks this item dirty and, when it has a parent, marks the parent collection dirty too,
        ''' so a change to one item shows in the collection's IsDirty.
        ''' </summary>
        Private Sub ItemChanged(Optional ByVal CalcAffected As Boolean = False)
            ' Sets Dirty flag for this object
            mbDirty = True
            If mParent IsNot Nothing Then _
            mParent.ItemChanged()
        End Sub

        ''' <summary>
        ''' Only the Control reference is copied, so both items then refer to the same Control
        ''' object; the target keeps its own ID and parent, and its dirty flag is cleared.
        ''' </summary>
        Public Sub CopyTo(ByRef pBI As clsControlItem)
            ' Copies the transaction item properties to the passed parameter instance
            pBI.ThisControlItem = Me.mThisControlItem
            pBI.Dirty(False)

        End Sub

        ''' <summary>
        ''' The parent is optional; an item built without one cannot pass changes upward through
        ''' ItemChanged.
        ''' </summary>
        Sub New(Optional ByRef TheParent As clsControlItems = Nothing)
            mintID += 1
            mszID = mintID
            If Not TheParent Is Nothing Then _
            mParent = TheParent
        End Sub
    End Class


    ''' <summary>
    ''' Keyed collection of control items that also keeps a cached array of item IDs in sorted
    ''' order, rebuilt on demand.
    ''' </summary>
    <Serializable()> _
    Public Class clsControlItems

        Private mbDirty As Boolean = False
        ''' <summary>
        ''' True only while mSortedControlItems matches the current contents; every Add, Remove,
        ''' Clear and RemoveAll sets it back to False.
        ''' </summary>
        Private mbSortOK As Boolean = False
        Private mSortedControlItems() As String
        Private colControlItems As New Collection


        Default Public ReadOnly Property Item(ByVal szkey As String) As clsControlItem
            Get
                Return CType(colControlItems.Item(szkey), clsControlItem)
            End Get
        End Property


        ''' <summary>
        ''' The integer is a 1-based position in insertion order, not an ID: if the first item has
        ''' ID "7", Item(1) and Item("7") return the same object, but after it is removed Item(1)
        ''' returns the next item and Item("7") raises an error.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Key As Integer) As clsControlItem
            Get
                Return CType(colControlItems.Item(Key), clsControlItem)
            End Get
        End Property


        ''' <summary>
        ''' The new item has no Control yet; the caller must set ThisControlItem before sorting,
        ''' since SortControlItems reads its Name, Top and Left.
        ''' </summary>
        Public Function Add(Optional ByVal Row As Integer = -1) As clsControlItem
            Dim newitem As New clsControlItem(Me)

            colControlItems.Add(newitem, newitem.ID)
            Add = newitem
            Me.ItemChanged()
            mbSortOK = False
        End Function

        Public Sub Clear()
            colControlItems.Clear()
            mbSortOK = False
            Me.ItemChanged()
        End Sub
        Public Function Contains(ByVal Key As String) As Boolean
            Return colControlItems.Contains(Key)
        End Function

        Public Function Count() As Integer
            Return colControlItems.Count
        End Function

        Public Function Exists(ByVal Key As String) As Boolean
            Return colControlItems.Contains(Key)
        End Function

        ''' <summary>
        ''' A missing key raises error 1000 instead of returning normally, so callers wanting a
        ''' quiet check should test Contains first.
        ''' </summary>
        Public Function Remove(ByVal Key As String) As Boolean
            If colControlItems.Contains(Key) = False Then
                Remove = False
                Err.Raise(1000, "clsControlItems", "Remove:  Cannot remove object " & Key & ".  Object not in collection")
            Else
                colControlItems.Remove(Key)
                Me.ItemChanged()
                mbSortOK = False
                Remove = True
            End If
        End Function

        ''' <summary>
        ''' Valid positions run from 1 to Count; below 1 raises error 1000 and above Count raises
        ''' error 1003.
        ''' </summary>
        Public Function Remove(ByVal Key As Integer) As Boolean
            If Key < 1 Then
                Remove = False
                Err.Raise(1000, "clsControlItems", "Remove:  Cannot remove object " & Key & ".  Integer key must be positive")
            ElseIf colControlItems.Count >= Key Then
                colControlItems.Remove(Key)
                Me.ItemChanged()
                mbSortOK = False
                Remove = True
            Else
                Err.Raise(1003, "clsControlItems", "Remove:  Cannot remove object " & Key & ". Only " & colControlItems.Count & "objects in collection.")
                Remove = False
            End If
        End Function

        Public Sub RemoveAll()
            colControlItems.Clear()
            mbSortOK = False
            Me.ItemChanged()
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
        ''' Builds a two-row array, with row 0 holding the sort key and row 1 the item ID, sorts it
        ''' by row 0 and keeps the IDs in order. Position keys put Top first, so a control at Top
        ''' 12, Left 340 gets a key starting "000012000340" and sorts above one at Top 40, Left 5
        ''' ("000040000005"); the ID suffix separates controls at the same spot. Name mode has no
        ''' tiebreaker.
        ''' </summary>
        Public Sub SortControlItems(ByVal bSortByName As Boolean)
            ' Sorts the control items by either name or by Top and Left Position

            Dim aSortArray(,) As String = {{"", ""}}
            Dim bi As clsControlItem
            Dim i As Integer
            Dim szID As String

            ' An empty collection leaves both the previous sorted array and mbSortOK untouched.
            If colControlItems.Count < 1 Then Exit Sub

            ReDim aSortArray(1, colControlItems.Count - 1)

            For i = 1 To colControlItems.Count
                bi = CType(colControlItems.Item(i), clsControlItem)
                If bSortByName Then
                    ' Sort by name
                    szID = bi.ThisControlItem.Name
                    aSortArray(0, i - 1) = szID
                    aSortArray(1, i - 1) = bi.ID
                Else
                    ' Sort by Top, then by Left
                    ' Format to 6 digit (Screen.Width/Height = dxa)
                    ' Add the object ID number for objects in exactly the same screen space
                    szID = Format(bi.ThisControlItem.Top, "000000") & Format(bi.ThisControlItem.Left, "000000") & Format(bi.ID, "00000000")
                    aSortArray(0, i - 1) = szID
                    aSortArray(1, i - 1) = bi.ID
                End If
                'Put in temp array and then sort
            Next i

            SortStringArray2Col(aSortArray, mSortedControlItems)

            mbSortOK = True
        End Sub

        ''' <summary>
        ''' Exposes the raw ID array as Object; nothing re-sorts it here, so it can lag behind
        ''' changes until a sort runs.
        ''' </summary>
        Public ReadOnly Property SortedTransactionList()
            Get
                Return mSortedControlItems
            End Get
        End Property

        ''' <summary>
        ''' Index is 1-based in sorted order. A stale list is re-sorted by name, so an earlier
        ''' position sort only holds until the next change.
        ''' </summary>
        Public ReadOnly Property SortedControlItems(ByVal Index As Integer) As clsControlItem
            Get
                SortedControlItems = Nothing
                ' If the list has not been sorted
                If mbSortOK = False Then
                    SortControlItems(True)
                End If
                ' An index outside 1 to Count, or a collection with no sorted array yet, yields
                ' Nothing instead of raising an error.
                On Error Resume Next
                SortedControlItems = CType(colControlItems.Item(mSortedControlItems(Index - 1)), clsControlItem)
            End Get
        End Property

        Public Sub Dirty(Optional ByVal value As Boolean = True)
            mbDirty = value
        End Sub

        ''' <summary>
        ''' Insertion sort: aszTemp holds the sorted part in columns 0 to Counter. A key greater
        ''' than the last sorted key is appended; any other is placed by BinarySearch2Col and the
        ''' later entries shift right. With keys b, a, c: first b; then a goes to position 0, giving
        ''' a, b; then c is appended. Comparison is ordinal, so "Z" sorts before "a". Only row 1,
        ''' the IDs, is copied out.
        ''' </summary>
        Private Sub SortStringArray2Col(ByRef aszString(,) As String, ByRef aszSorted() As String)
            ' Does a TEXT sort
            ' Uses binaty search algorithm

            Dim limit As Integer
            limit = UBound(aszString, 2)
            Dim aszTemp(1, limit) As String
            Dim Counter, Position As Integer
            Dim i As Integer

            ' Sort Column 0
            aszTemp(0, 0) = aszString(0, 0)
            aszTemp(1, 0) = aszString(1, 0)
            Counter = 0
            For i = 1 To limit
                If StrComp(aszString(0, i), aszTemp(0, Counter), vbBinaryCompare) > 0 Then
                    Counter += 1
                    aszTemp(0, Counter) = aszString(0, i)
                    aszTemp(1, Counter) = aszString(1, i)
                Else
                    Position = BinarySearch2Col(aszString(0, i), 0, Counter, 0, aszTemp)
                    Counter += 1
                    InsertString2Col(aszString(0, i), aszString(1, i), Position, Counter, aszTemp)
                End If
            Next i

            ' Copy to array
            ReDim aszSorted(limit)
            For i = 0 To limit
                aszSorted(i) = aszTemp(1, i)
            Next i
        End Sub

        ''' <summary>
        ''' Returns the index from Low to High where This must be inserted, and an equal key lands
        ''' before the existing entry. Both bounds stay inclusive when recursing. CInt rounds halves
        ''' to even: with Low 0 and High 1, Mid is 0; This is above entry 0 and Mid+1 equals High,
        ''' so the result is 1.
        ''' </summary>
        Private Function BinarySearch2Col(ByVal This As String, ByVal Low As Integer, ByVal High As Integer, ByVal KeyCol As Integer, ByRef aszTemp(,) As String) As Integer

            ' Binary search the sorted part of the array
            ' and insert the value into the correct point in the array
            Dim Mid As Integer
            Dim Compare As Integer

            If StrComp(This, aszTemp(KeyCol, High), vbBinaryCompare) = 0 Then
                BinarySearch2Col = High
                Exit Function
            End If
            If StrComp(This, aszTemp(KeyCol, Low), vbBinaryCompare) <= 0 Then
                BinarySearch2Col = Low
                Exit Function
            End If
            ' Now the element goes somewhere between the Low and the High
            Mid = CInt((Low + High) / 2)
            Compare = StrComp(This, aszTemp(KeyCol, Mid), vbBinaryCompare)
            ' Now search in the half that the element belongs in
            If Compare < 0 Then
                ' It lies between Low and the Mid
                If Low + 1 = Mid Then
                    BinarySearch2Col = Mid
                Else
                    BinarySearch2Col = BinarySearch2Col(This, Low, Mid, KeyCol, aszTemp)
                End If
            ElseIf Compare = 0 Then
                ' The Elems are Equal
                BinarySearch2Col = Mid
            ElseIf Compare > 0 Then
                ' It lies between Mid + 1 and High
                If Mid + 1 = High Then
                    BinarySearch2Col = High
                Else
                    BinarySearch2Col = BinarySearch2Col(This, Mid, High, KeyCol, aszTemp)
                End If
            End If
        End Function

        ''' <summary>
        ''' Shifts columns Pos to Limit-1 one place right, working downward so no value is
        ''' overwritten before it is copied, then writes the new pair at Pos; Limit is already the
        ''' new last index.
        ''' </summary>
        Private Sub InsertString2Col(ByVal This0 As String, ByVal This1 As String, ByVal Pos As Integer, ByVal Limit As Integer, ByRef aszTemp(,) As String)

            Dim i As Integer
            ' Insert the element into the sorted array
            For i = Limit To Pos + 1 Step -1
                aszTemp(0, i) = aszTemp(0, i - 1)
                aszTemp(1, i) = aszTemp(1, i - 1)
            Next i
            aszTemp(0, Pos) = This0
            aszTemp(1, Pos) = This1
        End Sub

    End Class

End Class
