Option Explicit On

''' <summary>
''' Holds one find-and-replace setting: a mode, a from text, a replace text, and two sortable lists
''' of strings, Froms and Replaces.
''' </summary>
Public Class clsFindAndReplace

    Private mMode As FRMode
    Private szFromText As String
    Private szReplaceText As String

    Public Property Mode() As FRMode
        Get
            Return mMode
        End Get
        Set(ByVal value As FRMode)
            mMode = value
        End Set
    End Property

    ''' <summary>
    ''' These are public fields, so callers can read, fill or replace the lists directly.
    ''' </summary>
    Public Froms As clsThings
    Public Replaces As clsThings

    ''' <summary>
    ''' Incremented by every clsThing constructor, so IDs start at 1, are unique across Froms,
    ''' Replaces and every instance of this class, and are never reused.
    ''' </summary>
    Shared mintID As Integer = 0

    Public Property FromText() As String
        Get
            FromText = szFromText
        End Get
        Set(ByVal value As String)
            szFromText = value
        End Set
    End Property

    Public Property ReplaceText() As String
        Get
            ReplaceText = szReplaceText
        End Get
        Set(ByVal value As String)
            szReplaceText = value
        End Set
    End Property


    ''' <summary>
    ''' Gives both lists empty collections, so callers can Add to them straight away.
    ''' </summary>
    Sub New()

        Froms = New clsThings
        Replaces = New clsThings

        Froms = New clsThings
        Replaces = New clsThings

    End Sub

    ''' <summary>
    ''' One string entry, kept in This, with an ID that keys it in its parent list.
    ''' </summary>
    Public Class clsThing

        Private mbDirty As Boolean = False
        Private mszID As Integer = 0
        Private mThisThing As String = ""
        Private mParent As clsThings = Nothing

        ''' <summary>
        ''' Returns the stored integer as a String, e.g. "12" for the twelfth entry created.
        ''' </summary>
        Public ReadOnly Property ID() As String
            Get
                ID = mszID
            End Get
        End Property

        Public ReadOnly Property IsDirty() As Boolean
            Get
                Return mbDirty
            End Get
        End Property

        Public Property ParentObject() As clsThings
            Get
                Return mParent
            End Get
            Set(ByVal value As clsThings)
                mParent = value
            End Set
        End Property

        Public Property This() As String
            Get
                Return Me.mThisThing
            End Get
            Set(ByVal value As String)
                Me.mThisThing = value
                ItemChanged()
            End Set
        End Property

        Private Sub Dirty(Optional ByVal value As Boolean = True)
            Me.mbDirty = value
        End Sub

        ''' <summary>
        ''' Marks this entry dirty and, when it has a parent, marks the parent list dirty too.
        ''' </summary>
        Private Sub ItemChanged(Optional ByVal CalcAffected As Boolean = False)
            ' Sets Dirty flag for this object
            mbDirty = True
            If mParent IsNot Nothing Then mParent.ItemChanged()
        End Sub

        ''' <summary>
        ''' Copies only the text and clears the target's dirty flag; the target keeps its own ID and
        ''' parent.
        ''' </summary>
        Public Sub CopyTo(ByRef pBI As clsThing)
            ' Copies the things properties to the passed parameter instance
            pBI.This = Me.mThisThing
            pBI.Dirty(False)

        End Sub

        ''' <summary>
        ''' Without a parent argument the entry is detached, and ItemChanged then updates only
        ''' itself.
        ''' </summary>
        Sub New(Optional ByRef TheParent As clsThings = Nothing)
            mintID += 1
            mszID = mintID
            If Not TheParent Is Nothing Then mParent = TheParent
        End Sub

    End Class

    ''' <summary>
    ''' Collection of clsThing keyed by ID, with a cached ID array in sorted order that each change
    ''' marks stale.
    ''' </summary>
    Public Class clsThings

        Private mbDirty As Boolean = False
        Private mbSortOK As Boolean = False
        Private mSortedThings() As String
        Private colThings As New Collection

        Default Public ReadOnly Property Item(ByVal szkey As String) As clsThing
            Get
                Return CType(colThings.Item(szkey), clsThing)
            End Get
        End Property

        ''' <summary>
        ''' Integer lookup goes by 1-based position in insertion order, not by ID.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Key As Integer) As clsThing
            Get
                Return CType(colThings.Item(Key), clsThing)
            End Get
        End Property

        ''' <summary>
        ''' The new entry's text stays empty until the caller sets This, and the sort cache is
        ''' marked stale.
        ''' </summary>
        Public Function Add() As clsThing
            Dim NewItem As New clsThing(Me)
            'add the item into the collection
            colThings.Add(NewItem, NewItem.ID)
            Add = NewItem

            ItemChanged()
            mbSortOK = False
        End Function

        Public Sub Clear()
            colThings.Clear()
            mbSortOK = False
            ItemChanged()
        End Sub

        Public Function Contains(ByVal Key As String) As Boolean
            Return colThings.Contains(Key)
        End Function

        Public Function Count() As Integer
            Return colThings.Count
        End Function

        Public Function Exists(ByVal Key As String) As Boolean
            Return colThings.Contains(Key)
        End Function

        Public Sub New()
        End Sub

        ''' <summary>
        ''' A missing key raises error 1000 rather than returning.
        ''' </summary>
        Public Function Remove(ByVal Key As String) As Boolean
            If colThings.Contains(Key) = False Then
                Remove = False
                Err.Raise(1000, "clsThings", "Remove:  Cannot remove object " & Key & ".  Object not in collection")
            Else
                colThings.Remove(Key)
                ItemChanged()
                mbSortOK = False
                Remove = True
            End If
        End Function

        ''' <summary>
        ''' Accepts positions 1 to Count; below 1 raises error 1000 and above Count raises error
        ''' 1003.
        ''' </summary>
        Public Function Remove(ByVal Key As Integer) As Boolean
            If Key < 1 Then
                Remove = False
                Err.Raise(1000, "clsThings", "Remove:  Cannot remove object " & Key & ".  Integer key must be positive")
            ElseIf colThings.Count >= Key Then
                colThings.Remove(Key)
                ItemChanged()
                mbSortOK = False
                Remove = True
            Else
                Err.Raise(1003, "clsThings", "Remove:  Cannot remove object " & Key & ". Only " & colThings.Count & "objects in collection.")
                Remove = False
            End If
        End Function

        Public Sub RemoveAll()
            colThings.Clear()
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
            mbSortOK = False
        End Sub

        ''' <summary>
        ''' Sorts by text with the formatted ID appended, so equal texts still get distinct keys.
        ''' Digits compare below letters, so "ab" sorts before "abc". A trailing space compares
        ''' below digits, so "ab " sorts before "ab".
        ''' </summary>
        Public Sub SortThings()
            ' Does an alphanumeric sort on the Froms

            Dim aSortArray(,) As String = {{"", ""}}
            Dim bi As clsThing
            Dim i As Integer

            ' Unlike clsControlItems, an empty list clears mbSortOK, and SortedThings checks that
            ' flag to return Nothing.
            If colThings.Count < 1 Then
                mbSortOK = False
                Exit Sub
            End If

            ReDim aSortArray(1, colThings.Count - 1)

            For i = 1 To colThings.Count
                bi = CType(colThings.Item(i), clsThing)

                ' Sort by This
                aSortArray(0, i - 1) = bi.This & Format(CInt(bi.ID), "00000000")
                aSortArray(1, i - 1) = bi.ID
                'Put in temp array and then sort
            Next i

            SortStringArray2Col(aSortArray, mSortedThings)

            mbSortOK = True
        End Sub

        ''' <summary>
        ''' Returns the raw sorted ID array as Object without re-sorting it.
        ''' </summary>
        Public ReadOnly Property SortedTransactionList()
            Get
                Return mSortedThings
            End Get
        End Property

        ''' <summary>
        ''' Index is 1-based in sorted order; the list is sorted first if anything has changed since
        ''' the last sort.
        ''' </summary>
        Public ReadOnly Property SortedThings(ByVal Index As Integer) As clsThing
            Get
                SortedThings = Nothing
                ' If the list has not been sorted sort by ...
                If mbSortOK = False Then
                    SortThings()
                End If
                If mbSortOK = False Then
                    Return Nothing
                End If

                ' An out-of-range index yields Nothing instead of raising an error.
                On Error Resume Next
                SortedThings = CType(colThings.Item(mSortedThings(Index - 1)), clsThing)
            End Get
        End Property

        Public Sub Dirty(Optional ByVal value As Boolean = True)
            mbDirty = value
        End Sub

        ''' <summary>
        ''' Same insertion sort as in clsControlItems. For keys m, c, x: c is placed at 0 by binary
        ''' search and m shifts to 1, then x is appended because it is greater than m. Ordinal
        ''' comparison puts uppercase letters before lowercase. Only the ID row is copied out.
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
        ''' Finds the insertion index in the inclusive range Low to High. Example: with sorted a, c,
        ''' e, g, inserting d with Low 0 and High 3 gives Mid CInt(1.5) = 2. Since d is below e and
        ''' Low+1 is not 2, it recurses on 0 to 2. There Mid is 1, d is above c and Mid+1 equals
        ''' High, so the result is 2, just before e.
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
        ''' Moves columns Pos to Limit-1 up by one from the top down, then stores the pair at Pos;
        ''' Limit is the caller's already incremented Counter.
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
