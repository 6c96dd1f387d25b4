Option Explicit On
Option Strict On

''' <summary>
''' Class to hold print strings and information about printing
''' </summary>
''' <remarks></remarks>
Public Class clsPrintInfo
    ''' <summary>
    ''' Shared counter behind clsPrintItem IDs. Every item created anywhere in the process takes the
    ''' next value and nothing resets it, so IDs do not repeat within a run and can serve as
    ''' collection keys. For example, the third item created gets ID "3".
    ''' </summary>
    Private Shared mintID As Integer = 0

    ''' <summary>
    ''' Object used to store print strings to be sent to the printer
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class clsPrintItem
        ''' <summary>
        ''' The layout fields below are plain storage. None of the property setters marks the item
        ''' dirty or notifies the parent.
        ''' </summary>
        Private msngCommHeight As Single = 0.0!
        Private msngCommY As Single = 0.0!
        Private msngDescriptionHeight As Single = 0.0!
        ''' <summary>
        ''' DescriptionLength is text and SortThings puts it first in the sort key. It therefore
        ''' decides the print order by ordinal string comparison, not by numeric value.
        ''' </summary>
        Private mszDescriptionLength As String = ""
        Private mbDirty As Boolean = False
        Private mszFlags As String = ""
        Private msngFlagsHeight As Single = 0.0!
        Private mszFrequency As String = ""
        Private mItemID As String = ""
        ''' <summary>
        ''' Each item creates its own empty child collection up front, so PageItems is not Nothing
        ''' unless a caller assigns Nothing.
        ''' </summary>
        Private mPageItems As New clsPrintItems
        Private mPageNumber As Integer = 0
        ''' <summary>
        ''' Set by the constructor when the item is made through clsPrintItems.Add. ItemChanged uses
        ''' it to push the dirty flag up to the owning collection.
        ''' </summary>
        Private mParent As clsPrintItems = Nothing
        ''' <summary>
        ''' The ID is both this item's key in its parent's Collection and the trailing part of the
        ''' sort key built in SortThings.
        ''' </summary>
        Private mszID As String = ""
        Private mThisThing As String = ""
        Private msngY As Single = 0.0!
        Public Property CommHeight() As Single
            Get
                Return Me.msngCommHeight
            End Get
            Set(ByVal Value As Single)
                Me.msngCommHeight = Value
            End Set
        End Property
        Public Property CommY() As Single
            Get
                Return Me.msngCommY
            End Get
            Set(ByVal Value As Single)
                Me.msngCommY = Value
            End Set
        End Property
        Public Property DescriptionHeight() As Single
            Get
                Return Me.msngDescriptionHeight
            End Get
            Set(ByVal Value As Single)
                Me.msngDescriptionHeight = Value
            End Set
        End Property
        Public Property DescriptionLength() As String
            Get
                Return Me.mszDescriptionLength
            End Get
            Set(ByVal Value As String)
                Me.mszDescriptionLength = Value
            End Set
        End Property

        Public Property Dirty() As Boolean
            Get
                Return Me.mbDirty
            End Get
            Set(ByVal Value As Boolean)
                Me.mbDirty = Value
            End Set
        End Property
        Public Property Flags() As String
            Get
                Return Me.mszFlags
            End Get
            Set(ByVal Value As String)
                Me.mszFlags = Value
            End Set
        End Property
        Public Property FlagsHeight() As Single
            Get
                Return Me.msngFlagsHeight
            End Get
            Set(ByVal Value As Single)
                Me.msngFlagsHeight = Value
            End Set
        End Property
        Public Property Frequency() As String
            Get
                Return Me.mszFrequency
            End Get
            Set(ByVal Value As String)
                Me.mszFrequency = Value
            End Set
        End Property
        Public Property ItemID() As String
            Get
                Return Me.mItemID
            End Get
            Set(ByVal Value As String)
                Me.mItemID = Value
            End Set
        End Property
        ''' <summary>
        '''     Child items of this item
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property PageItems() As clsPrintItems
            Get
                Return Me.mPageItems
            End Get
            Set(ByVal Value As clsPrintItems)
                Me.mPageItems = Value
            End Set
        End Property
        Public Property PageNumber() As Integer
            Get
                Return Me.mPageNumber
            End Get
            Set(ByVal Value As Integer)
                Me.mPageNumber = Value
            End Set
        End Property
        ''' <summary>
        '''     Parent of this item
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Parent() As clsPrintItems
            Get
                Return Me.mParent
            End Get
            Set(ByVal Value As clsPrintItems)
                Me.mParent = Value
            End Set
        End Property

        Public Property ID() As String
            Get
                Return Me.mszID
            End Get
            Set(ByVal Value As String)
                Me.mszID = Value
            End Set
        End Property

        Public Property ThisThing() As String
            Get
                Return Me.mThisThing
            End Get
            Set(ByVal Value As String)   ' value is the string to print
                Me.mThisThing = Value
            End Set
        End Property
        Public Property Y() As Single
            Get
                Return Me.msngY
            End Get
            Set(ByVal Value As Single)
                Me.msngY = Value
            End Set
        End Property
        ''' <summary>
        ''' Sets this item's flag, then calls the parent's public ItemChanged, so the collection's
        ''' IsDirty also becomes True.
        ''' </summary>
        Private Sub ItemChanged(Optional ByVal CalcAffected As Boolean = False)
            ' Mark this item as dirty and inform parent collection
            Me.mbDirty = True
            If Not mParent Is Nothing Then
                mParent.ItemChanged()
            End If
        End Sub
        ''' <summary>
        ''' Creates a new print item
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(Optional ByRef TheParent As clsPrintItems = Nothing)
            MyBase.New()
            ' The shared counter is incremented before it is read, so the first ID is "1", never
            ' "0".
            mintID += 1
            Me.mszID = mintID.ToString()
            ' Only the reference is stored. An item made without a parent has no collection to
            ' report changes to.
            If Not TheParent Is Nothing Then
                Me.mParent = TheParent
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Object used to store Print string data to be printed and
    ''' for page layout.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class clsPrintItems
        ''' <summary>
        ''' Set by ItemChanged or Dirty, and cleared only by calling Dirty(False).
        ''' </summary>
        Private mbDirty As Boolean = False
        ''' <summary>
        ''' False whenever items have been added or removed since the last SortThings, which makes
        ''' SortedThings re-sort before its next lookup.
        ''' </summary>
        Private mbSortOK As Boolean = False
        ''' <summary>
        ''' IDs in sorted order, indexed from 0. Nothing until the first sort of a non-empty
        ''' collection, and left as it was when a sort finds the collection empty.
        ''' </summary>
        Private mSortedThings() As String
        ''' <summary>
        ''' A Visual Basic Collection keyed by item ID. Integer access into it is 1-based and
        ''' follows insertion order.
        ''' </summary>
        Private colThings As New Collection

        ''' <summary>
        ''' A key that is not in the collection makes Collection.Item raise an error.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal szkey As String) As clsPrintItem
            Get
                Return CType((Me.colThings.Item(szkey)), clsPrintItem)
            End Get
        End Property

        ''' <summary>
        ''' The position is 1-based and follows insertion order, not sorted order. Use SortedThings
        ''' for sorted access.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Key As Integer) As clsPrintItem
            Get
                Return CType((Me.colThings.Item(Key)), clsPrintItem)
            End Get
        End Property
        ''' <summary>
        ''' Adds a new item to the collection
        ''' </summary>
        ''' <param name="Row"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Add(Optional ByVal Row As Integer = -1) _
            As clsPrintItem

            ' Passes Me to the new item's constructor so the item knows its parent, then stores
            ' the item in colThings under its ID.
            Dim clsThisThing As clsPrintItem
            Dim intIndex As Integer

            ' Create the new object
            clsThisThing = New clsPrintItem(Me)
            ' Add it to the collection
            colThings.Add(clsThisThing, clsThisThing.ID)

            intIndex = Me.Count - 1
            Add = clsThisThing
            ' Adding marks the collection dirty and clears the sort flag, so the next SortedThings
            ' call rebuilds the order.
            Me.ItemChanged()
            ' Tell sort objects to re-sort
            Me.mbSortOK = False
        End Function

        ''' <summary>
        ''' Same effect as RemoveAll: it empties the collection, forces a re-sort and marks the
        ''' collection dirty.
        ''' </summary>
        Public Sub Clear()
            'Removes all items in the collection
            ' Because it has no return value, you can't indicate success
            Me.colThings.Clear()
            Me.mbSortOK = False
            Me.ItemChanged()
        End Sub
        ''' <summary>
        ''' Contains and Exists do the same key lookup on the underlying Collection.
        ''' </summary>
        Public Function Contains(ByVal Key As String) As Boolean
            Return Me.colThings.Contains(Key)
        End Function
        'Count property definition 
        Public Function Count() As Integer
            Return Me.colThings.Count
        End Function
        Public Function Exists(ByVal Key As String) As Boolean
            Return Me.colThings.Contains(Key)
        End Function
        ''' <summary>
        ''' Creates a new collection of items
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Removes an item from the collection
        ''' </summary>
        ''' <param name="Key"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Function Remove(ByVal Key As String) As Boolean
            ' A missing key raises error 1000 through Err.Raise, so the caller gets an exception
            ' and never sees the False return value.
            If Me.colThings.Contains(Key) = False Then
                Remove = False      ' Item wasn't there to remove
                Err.Raise(1000, "clsPrintItems", "Remove:  Cannot remove object " & Key & ".  " _
                    & "Object not in collection")
            Else
                Me.colThings.Remove(Key)
                Me.ItemChanged()
                ' Tell sort objects to re-sort
                Me.mbSortOK = False
                Remove = True
            End If
        End Function
        ''' <summary>
        ''' Valid positions run from 1 to Count. A position below 1 raises error 1000 and one above
        ''' Count raises error 1003, so Remove(4) on a three-item collection raises 1003.
        ''' </summary>
        Public Overloads Function Remove(ByVal Key As Integer) As Boolean
            ' Function to remove item with the given key from collection
            ' Returns True is removed, False if not
            If Key < 1 Then      'invalid Key
                Remove = False
                Err.Raise(1000, "clsPrintItems", "Remove:  Cannot remove object " & CStr(Key) _
                 & ".  Integer key must be positive")
            ElseIf Me.colThings.Count >= Key Then
                ' Removing by position shifts the later items down one, so positions the caller is
                ' holding are stale afterwards.
                Me.colThings.Remove(Key)
                Me.ItemChanged()
                ' Tell sort objects to re-sort
                Me.mbSortOK = False
                Remove = True
            Else
                Err.Raise(1003, "clsPrintItems", _
                    "Remove:  Cannot remove object " & CStr(Key) & ". " _
                    & "Only " & CStr(Me.colThings.Count) & "objects in collection.")
                Remove = False
            End If
        End Function
        ''' <summary>
        ''' Identical to Clear. It empties the collection, resets the sort flag and marks the
        ''' collection dirty.
        ''' </summary>
        Public Sub RemoveAll()
            'Removes all items in the collection
            ' Because it has no return value, you can't indicate success
            Me.colThings.Clear()
            Me.mbSortOK = False
            Me.ItemChanged()
        End Sub
        ''' <summary>
        ''' Returns True if this collection has changed
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        ReadOnly Property IsDirty() As Boolean
            Get
                Return mbDirty
            End Get
        End Property
        ''' <summary>
        ''' Public so that child items can report changes upward. It only sets the flag and leaves
        ''' the sort state alone.
        ''' </summary>
        Public Sub ItemChanged()
            ' Mark this collection as dirty
            Me.mbDirty = True
        End Sub
        ''' <summary>
        ''' Sorts items in this collection
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SortThings()
            ' Sorts the collection
            ' Creates an array of strings to be sorted
            Dim aszSort(0, 1) As String
            ' Row 0 of the work array holds each sort key and row 1 the matching item ID, so after
            ' sorting the IDs can be read back in key order.
            Dim clsThis As clsPrintItem
            Dim x As Integer

            aszSort(0, 0) = ""
            aszSort(0, 1) = ""

            ' If nothing to sort, keep the dummy first row
            If Me.colThings.Count < 1 Then
                ' With no items the dummy row stays, the sort is marked not done and mSortedThings
                ' keeps whatever it held before. SortedThings then returns Nothing.
                mbSortOK = False
                Exit Sub
            End If
            ' Add a member for each element of collection
            ReDim aszSort(1, Me.colThings.Count - 1)
            ' Collection items are read by 1-based position and written to 0-based columns.
            For x = 1 To Me.colThings.Count
                clsThis = CType(Me.colThings.Item(x), clsPrintItem)
                ' The key is DescriptionLength followed by the formatted ID, compared as text, so
                ' a DescriptionLength of "10" sorts before one of "9".
                aszSort(0, x - 1) = clsThis.DescriptionLength _
                    & Format(CInt(clsThis.ID), "00000000")
                ' Put the key into Col 1
                aszSort(1, x - 1) = clsThis.ID
            Next
            ' Now sort the array
            Call SortStringArray2Col(aszSort, Me.mSortedThings)
            ' Only a completed sort sets this flag, which lets SortedThings skip re-sorting until
            ' the next Add, Remove or clear.
            mbSortOK = True
        End Sub

        ''' <summary>
        ''' Exposes the sorted ID array as an Object. Callers have to cast it back to a String array
        ''' and index it from 0.
        ''' </summary>
        Public ReadOnly Property SortedThingArray() As Object
            Get
                Return mSortedThings
            End Get
        End Property

        ''' <summary>
        ''' Returns the item at the specified index
        ''' </summary>
        ''' <param name="Index"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function SortedThings(ByVal Index As Integer) _
            As clsPrintItem
            ' Index is 1-based: Index 1 returns the item whose ID is in mSortedThings(0).
            SortedThings = Nothing
            ' If the items cannot be sorted, return nothing
            If mbSortOK = False Then
                ' Sorts lazily on first access. Only Add, Remove and clearing reset mbSortOK, so
                ' the order kept here stays as last sorted until one of those happens.
                SortThings()
            End If
            If mbSortOK = False Then
                Return Nothing
            End If
            ' Returns the object for the user

            On Error Resume Next
            ' On Error Resume Next turns an out-of-range index or a missing key into a Nothing
            ' result instead of an error.
            SortedThings = CType(Me.colThings.Item(CStr(Me.mSortedThings(Index - 1))), clsPrintItem)
        End Function
        ''' <summary>
        ''' Marks this collection is dirty
        ''' </summary>
        ''' <param name="value"></param>
        ''' <remarks></remarks>
        Public Sub Dirty(Optional ByVal value As Boolean = True)
            ' Defaults to True, and passing False is the only way to clear the collection's dirty
            ' flag.
            Me.mbDirty = value
        End Sub
        ''' <summary>
        ''' Insertion sort on a two-row array. Each input column is placed into aszTemp at its
        ''' ordered position, keeping row 0 (key) and row 1 (ID) of a column together, and only row
        ''' 1 is copied out into aszSorted.
        ''' </summary>
        Private Sub SortStringArray2Col(ByRef aszString(,) As String, ByRef aszSorted() As String)
            Dim c As Integer
            Dim aszTemp(,) As String
            Dim x As Integer
            Dim y As Integer

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Routine to sort a string array
            ' Passed a two column, N row string array and an empty 1 dimensional
            ' array to hold the sorted data (the rows still match).
            ' The first column should be the one that is sorted.
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            c = UBound(aszString, 2)
            ' c is the last column index, so aszTemp is the same size as the input.
            ReDim aszTemp(1, c)

            ' d is the index of the last filled column of aszTemp and grows by one for each placed
            ' element.
            Dim d As Integer = 0
            ' The first row can be inserted immediately
            aszTemp(0, d) = aszString(0, 0)
            aszTemp(1, d) = aszString(1, 0)
            For x = 1 To c
                ' If the new element is greater than the last one, just place it at the end
                If StrComp(aszString(0, x), aszTemp(0, d), CompareMethod.Binary) > 0 Then
                    ' A key greater than the current last one is appended directly, so input that
                    ' is already sorted never calls the search.
                    d = d + 1
                    aszTemp(0, d) = aszString(0, x)
                    aszTemp(1, d) = aszString(1, x)
                Else
                    ' Get the correct place to insert
                    y = Me.BinarySearch2Col(aszString(0, x), 0, d, 0, aszTemp)
                    ' Example: with sorted keys "A","C","E" and a new key "B", the search returns
                    ' 1, d grows to 3 and the insert shifts "C" and "E" right, giving
                    ' "A","B","C","E".
                    d = d + 1
                    Me.InsertString2Col(aszString(0, x), aszString(1, x), y, d, aszTemp)
                End If
            Next
            ' aszSorted is reallocated with c+1 slots, one ID per input column, which replaces any
            ' earlier contents.
            ReDim aszSorted(c)
            For x = 0 To c
                'NOTE: the second row is the key for the collection of items
                aszSorted(x) = aszTemp(1, x)
            Next
        End Sub
        ''' <summary>
        ''' Recursive search for the column where This belongs within Low..High. It is only called
        ''' when This is not greater than the last filled column, which SortStringArray2Col
        ''' guarantees.
        ''' </summary>
        Private Function BinarySearch2Col(ByVal This As String, ByVal Low _
            As Integer, ByVal High As Integer, _
            ByVal KeyCol As Integer, ByRef aszTemp(,) As String) As Integer
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '  	Routine to find the place in an array to insert a value
            ' 	in an array.
            '	Results are based on the key in the column specified.
            '	NOTE:  This is a very specialized routine.
            ' 	The range to be looked at and the first column are
            '	specified.
            ' 	Test value should not be in the array.
            '	Function returns the position number of the last
            '	element in the array with a value smaller than
            '	the specified string.
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim intTemp As Integer

            If StrComp(This, aszTemp(KeyCol, High), CompareMethod.Binary) = 0 Then
                ' A key equal to the top element returns High, so the new key goes in just before
                ' it.
                BinarySearch2Col = High
            ElseIf StrComp(This, aszTemp(KeyCol, Low), CompareMethod.Binary) <= 0 Then
                ' A key that is not above the lowest element goes in at Low.
                BinarySearch2Col = Low
            Else
                ' CInt rounds halves to even, so for Low 0 and High 3 the midpoint is 2, and for
                ' Low 0 and High 1 it is 0.
                intTemp = CInt((Low + High) / 2)
                Select Case StrComp(This, aszTemp(KeyCol, intTemp), CompareMethod.Binary)
                    Case Is < 0
                        ' A midpoint just above Low means This falls between the two elements, so
                        ' it is inserted at the midpoint.
                        If Low + 1 = intTemp Then
                            BinarySearch2Col = intTemp
                        Else
                            BinarySearch2Col = Me.BinarySearch2Col(This, Low, intTemp, KeyCol, aszTemp)
                        End If
                    Case 0
                        BinarySearch2Col = intTemp
                    Case Is > 0
                        ' A midpoint just below High means This falls between the two elements, so
                        ' it is inserted at High.
                        If intTemp + 1 = High Then
                            BinarySearch2Col = High
                        Else
                            BinarySearch2Col = Me.BinarySearch2Col(This, intTemp, High, KeyCol, aszTemp)
                        End If
                End Select
            End If
        End Function
        ''' <summary>
        ''' Limit is the new last index, already counted by the caller, and the columns from Pos to
        ''' Limit-1 move right by one.
        ''' </summary>
        Private Sub InsertString2Col(ByVal This0 As String, ByVal This1 As String, ByVal Pos As Integer, ByVal Limit As Integer, ByRef aszTemp(,) As String)
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '	Routine to insert a string in an 2 col-element array
            '	aszTemp.  Takes the array and the new string
            ' 	data.  At the given position (Pos),
            '	inserts the new string and moves the old string at that
            '	Pos to the right.  Returns rearranged array.
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim x As Integer

            ' Copying from the end backwards means no value is overwritten before it has been
            ' moved.
            For x = Limit To Pos + 1 Step -1
                aszTemp(0, x) = aszTemp(0, x - 1)
                aszTemp(1, x) = aszTemp(1, x - 1)
            Next
            aszTemp(0, Pos) = This0
            aszTemp(1, Pos) = This1
        End Sub
    End Class
End Class
