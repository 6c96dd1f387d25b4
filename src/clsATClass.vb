''' <summary>
''' Groups the transaction list type, the single transaction type and shared helpers. The helpers
''' convert between whole-cent integers and dollar strings and check the dates, amounts and text
''' that users type.
''' </summary>
Public Class clsATClass

    ''' <summary>
    ''' Shared counter that every clsAccountTransaction constructor increments and then uses as the
    ''' new transaction's ID. IDs therefore stay unique across every list in the process, and
    ''' nothing here resets the counter on Clear, RemoveAll or a file read.
    ''' </summary>
    Private Shared mintID As Integer = 0

    <Serializable()>
    Public Class clsAccountTransactions

        ''' <summary>
        ''' An empty list is a one-element array holding "", not a zero-length array, so UBound is
        ''' 0. Code that walks the array checks Count() first so it never looks up that placeholder.
        ''' </summary>
        Private maszATList() As String = New String() {""} 'holds list of sorted Transactions (by ID)
        ''' <summary>
        ''' False means the cached balances are stale. ItemChanged(True) clears it and
        ''' CalculateBalance sets it, so EndingBalance and MinStartingBalance recalculate lazily.
        ''' </summary>
        Private mbCalcOK As Boolean = False
        Private mintCheckedOffBalance As Integer = 0
        Private mszCheckedOffDate As String = ""
        Private mintEndingBalance As Integer = 0
        Private mszFileFormat As String = "1.0"
        Private mbDirty As Boolean = False
        ''' <summary>
        ''' Lowest running balance in cents, written only by CalculateBalance.
        ''' </summary>
        Private mintLowestBalance As Integer = 0
        ''' <summary>
        ''' Starting balance minus the lowest running balance, in cents; CalculateBalance keeps it
        ''' at zero or above.
        ''' </summary>
        Private mintMinStartingBalance As Integer = 0
        Private mbSortOK As Boolean = False
        Private mintStartingBalance As Integer = 0
        ''' <summary>
        ''' Keyed by ID string; Item(Integer) reads the same Collection by 1-based position instead.
        ''' </summary>
        Private colTransactions As New Collection

        Default Public ReadOnly Property Item(ByVal szkey As String) As clsAccountTransaction
            Get
                ' A key that is not present makes the Collection throw; Contains or Exists can
                ' test first.
                Return CType(colTransactions(szkey), clsAccountTransaction)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Key As Integer) As clsAccountTransaction
            Get
                ' Key is a 1-based position in insertion order, not a transaction ID.
                Return CType(colTransactions(Key), clsAccountTransaction)
            End Get
        End Property

        Public Property ATList() As String()
            ' ******************************************************************************
            ' Description:  Get/Set an item in the sorted transaction-ID colecction
            '               Use grFile("ID").Transactions(grFile("Id").ATList(RowNumber)) 
            '                to retrieve an entire AT record based on row
            '               Use grFile("ID").ATList(Row) = Value to move an ID to a 
            '                particular Row.
            ' Preconditions:  None
            ' Postconditions:  Sort List is manipulated
            ' Parameters: [Row number], [ID]
            ' Notes: Sort Order is set in the SortOptions routine of the class.  With the
            '        current code, you should use Transactions.SortedTransaction instead
            '        because the form of an ID may change based on your sort needs.
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            Get
                ' Returns the live array, not a copy. A setter replacement is not checked against
                ' the collection, so the caller must supply exactly the IDs it holds.
                Return maszATList
            End Get
            Set(value As String())
                maszATList = value
            End Set
        End Property

        Public Property ATList(ByVal Row As Integer) As String
            Get
                ' Row is zero-based here, while SortedTransactions takes a one-based index for the
                ' same array.
                Return maszATList(Row)
            End Get
            Set(value As String)
                maszATList(Row) = value
            End Set
        End Property

        Public ReadOnly Property IsDirty() As Boolean
            Get
                Return mbDirty
            End Get
        End Property

        Public Property CheckedOffBalance() As String
            Get
                ' Returns the last stored value; reading it does not run CalculateBalance.
                Return MakeCents(mintCheckedOffBalance)
            End Get
            Set(Value As String)
                Try
                    ' GetCents turns "12.5" into 1250. ItemChanged(True) marks balances stale, so
                    ' the next CalculateBalance overwrites this value with the computed
                    ' checked-off total.
                    mintCheckedOffBalance = clsATClass.GetCents(Value)
                    ItemChanged(True)
                Catch Exc As System.Exception
                    ' Input GetCents rejects is reported and the previous value is kept.
                    DisplayMessage(Err, "Problem with CheckedOffBalance: " & Value, MsgBoxStyle.Exclamation)
                End Try
            End Set
        End Property

        Public Property CheckedOffDate() As String
            ' ******************************************************************************
            ' Description: Get/Set the date to use for checked-off transactions
            ' Preconditions:  None
            ' Postconditions:  A changed date marks the list changed
            ' Parameters: Date in proper format, e.g. Value = 1/5/2014
            ' Notes:  The date is Not validated here; check before setting this
            ' Modification History:
            '    2/17/2014 New Header
            ' ******************************************************************************
            Get
                Return mszCheckedOffDate
            End Get
            Set(Value As String)
                If mszCheckedOffDate <> Value Then
                    mszCheckedOffDate = Value
                    ItemChanged()
                End If
            End Set
        End Property

        Public ReadOnly Property EndingBalance() As String
            ' ******************************************************************************
            ' Description: Get the ending Balance
            ' Preconditions:  None
            ' Postconditions:  Balances recalculated if needed
            ' Parameters: None
            ' Notes:  None
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            Get
                ' Recalculates only when a change has marked the cache stale; otherwise it returns
                ' the cached cents as a dollar string.
                If Not mbCalcOK Then CalculateBalance()
                Return MakeCents(mintEndingBalance)
            End Get
        End Property

        Public Property FileFormat() As String
            Get
                Return mszFileFormat
            End Get
            Set(Value As String)
                mszFileFormat = Value
            End Set
        End Property

        Public ReadOnly Property LowestBalance() As String
            Get
                ' Reads the cached value without checking mbCalcOK, so it reflects the most recent
                ' CalculateBalance run.
                Return MakeCents(mintLowestBalance)
            End Get
        End Property

        Public ReadOnly Property MinStartingBalance() As String
            Get
                ' Example: a start of 100.00 and a lowest running balance of -50.00 give 150.00.
                If Not mbCalcOK Then CalculateBalance()
                Return MakeCents(mintMinStartingBalance)
            End Get
        End Property

        Public Property StartingBalance() As String
            ' ******************************************************************************
            ' Description:  Get (if needed) and Set the starting balance for finding the 
            '               running balance.
            ' Preconditions:  None
            ' Postconditions:  Dirty Flag set from Setting
            ' Parameters: None
            ' Notes:  
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            Get
                Return MakeCents(mintStartingBalance)
            End Get
            Set(Value As String)
                Try
                    ' This value seeds the running, lowest and checked-off totals in
                    ' CalculateBalance. A blank entry becomes 0 through GetCents.
                    If mintStartingBalance <> GetCents(Value) Then
                        mintStartingBalance = GetCents(Value)
                        ItemChanged(True)
                    End If
                Catch Exc As System.Exception
                    DisplayMessage(Err, "Problem with startingbalance: " & Value, MsgBoxStyle.Exclamation)
                End Try
            End Set
        End Property

        Public Overloads ReadOnly Property SortedTransactionList() As Object
            ' ******************************************************************************
            ' Description:  Use grFile("ID").Transactions(grFile("Id").ATList(RowNumber)) 
            '                to retrieve an entire AT record based on row
            '               Use grFile("ID").ATList(Row) = Value to move an ID to a 
            '                particular Row.
            ' Preconditions:  None
            ' Postconditions:  None
            ' Parameters: None
            ' Notes: Sort Order is set in the SortOptions routine of the class.  With the
            '        current code, you should use Transactions.SortedTransaction instead
            '        because the form of an ID may change based on your sort needs.
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            Get
                ' Same array as ATList, typed as Object.
                Return maszATList
            End Get
        End Property

        Public Function Add(Optional ByVal Row As Integer = -1) As clsAccountTransaction
            ' ******************************************************************************
            ' Description:  Build Add, Preconditions, Postconditions
            ' Preconditions:  None
            ' Postconditions:  Transaction added to collection;
            '                  ATList() adjusted, dirty flag set.
            ' Parameters: Row=position in list (optional)
            ' Notes: Sort Order is set in the SortOptions routine of the class.  With the
            '        current code, you should use Transactions.SortedTransaction instead
            '        because the form of an ID may change based on your sort needs.
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************

            Dim obj As New clsAccountTransaction(Me)

            ' The shared counter gives each new object a fresh ID, so the Collection never sees a
            ' duplicate key here.
            colTransactions.Add(obj, obj.ID)

            ' After the add, Count()-1 is the last index. On an empty list, ReDim Preserve to
            ' index 0 keeps one slot, and the next line overwrites the "" placeholder with the new
            ' ID.
            Dim intCount As Integer = Count() - 1

            ReDim Preserve maszATList(intCount)
            maszATList(intCount) = obj.ID
            ' Moves only when Row is in 0..intCount-1; otherwise the new ID stays last. Example:
            ' with three IDs, the new one lands at index 3, and Row=1 moves it to 1 while the old
            ' rows 1 and 2 shift to 2 and 3.
            If Row >= 0 And Row < intCount Then MoveItem(intCount, Row)

            Add = obj 'Required for properties and methods of the object
            ' Marks the list dirty and the balances stale, so a new blank row is counted at the
            ' next recalculation.
            ItemChanged(True)
        End Function

        Public Sub Clear()
            ' ******************************************************************************
            ' Description:  Build Clear, Preconditions, Postconditions
            ' Preconditions:  None
            ' Postconditions:  Collection and maszATList cleared; Dirty flag set
            ' Parameters: None
            ' Notes: Sort Order is set in the SortOptions routine of the class.  With the
            '        current code, you should use Transactions.SortedTransaction instead
            '        because the form of an ID may change based on your sort needs.
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            colTransactions.Clear()
            ' Restores the one-element "" placeholder that Add and SaveATs10 expect for an empty
            ' list.
            ReDim maszATList(0)
            maszATList(0) = ""
            ' Forces SortedTransactions to rebuild the order before its next lookup.
            mbSortOK = False

            ItemChanged(True)
        End Sub

        Public Function Contains(ByVal Key As String) As Boolean
            ' ******************************************************************************
            ' Description:  Does the transaction with Key=Key exist
            ' Preconditions:  None
            ' Postconditions:  None
            ' Parameters: Key:string
            ' Notes: 
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            Return colTransactions.Contains(Key)
        End Function

        Public Function Count() As Integer
            ' ******************************************************************************
            ' Description:  Get-Only Count of number of accounts in collection
            ' Preconditions:  None
            ' Postconditions:  None
            ' Parameters: None
            ' Notes: 
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            Return colTransactions.Count
        End Function

        Public Function Exists(ByVal Key As String) As Boolean
            ' ******************************************************************************
            ' Description:  Get-Only Does a specific account exist, by number?
            ' Preconditions:  None
            ' Postconditions:  None
            ' Parameters: None
            ' Notes: 
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            Return colTransactions.Contains(Key)
        End Function

        Public Function MoveItem(ByVal intFromRow As Integer, intToRow As Integer) As Boolean
            ' ******************************************************************************
            ' Description:  Move one item from its current spot in SortedArray to another
            ' Preconditions:  None
            ' Postconditions:  ATList() is changed; Dirty flag not changed
            ' Parameters: intFromRow: int, intToRow: int
            ' Notes: Sort Order is set in the SortOptions routine of the class.  With the
            '        current code, you should use Transactions.SortedTransaction instead
            '        because the form of an ID may change based on your sort needs.
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************

            ' Check for legal call
            If (intFromRow < 0) Or (intFromRow > UBound(maszATList)) Then Return False
            ' Both rows must be valid zero-based indexes; a bad index returns False without
            ' changing anything.
            If (intToRow < 0) Or (intToRow > UBound(maszATList)) Then Return False
            If intFromRow = intToRow Then Return True

            ' Holds the moving ID while the rows between the two positions shift over its old
            ' slot.
            Dim objTemp As Object = maszATList(intFromRow)

            ' Example, moving row 1 to row 3 in [a,b,c,d]: c and d shift up one place and b lands
            ' at 3, giving [a,c,d,b].
            If (intFromRow < intToRow) Then 'shift items between the rows up

                For i As Integer = intFromRow To intToRow - 1
                    maszATList(i) = maszATList(i + 1)
                Next i

                maszATList(intToRow) = objTemp

            Else 'shift items between the rows down
                ' Example, moving row 3 to row 1 in [a,b,c,d]: the loop runs backward so nothing
                ' is overwritten before it is copied, giving [a,d,b,c].
                For i As Integer = intFromRow - 1 To intToRow Step -1
                    maszATList(i + 1) = maszATList(i)
                Next i

                maszATList(intToRow) = objTemp

            End If
            Return True
        End Function

        Public Function Remove(ByVal Key As String) As Boolean

            'Remove from SortedList; do a DEEP copy w/out element so we release the last one
            If colTransactions.Contains(Key) Then

                ' Finds the ID's row, rotates it to the end and truncates, so the other rows keep
                ' their order. Example: [5,7,9] minus 7 becomes [5,9,7], then [5,9].
                For i As Integer = 0 To UBound(maszATList)
                    If maszATList(i) = Key Then
                        MoveItem(i, UBound(maszATList))
                        ' Removing the only entry leaves a zero-length array, not the ""
                        ' placeholder that Clear sets.
                        ReDim Preserve maszATList(UBound(maszATList) - 1)
                        Exit For
                    End If
                Next i
                colTransactions.Remove(Key)
                ItemChanged(True)
                Return True
            Else
                ' Err.Raise throws, so a missing key reaches the caller as error 1001 and the
                ' Return below is not reached.
                Err.Raise(1001, "clsAtClass", "Remove:  no object with ID " & Key)
                Return False
            End If
        End Function

        Public Function Remove(ByVal Key As Integer) As Boolean
            ' ******************************************************************************
            ' Description:  Remove a  account by Key
            ' Preconditions:  None
            ' Postconditions:  Account removed from collection; ATList moved and shortened
            '                  Dirty flag set
            ' Parameters: Key [int] 
            ' Notes: 
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************

            If Key < 1 Then
                ' Positions start at 1, so 0 and negative values raise error 1002.
                Err.Raise(1002, "clsATClass", "Remove:  Cannot remove object " & Key _
                          & ".  Integer key must be positive")
                Return False
            End If

            'RemoveKey from SortArray
            If (colTransactions.Count >= Key) Then
                ' Key here is a position. The ID stored at that position is what gets searched for
                ' in the sorted array.
                Dim intID As Integer = Item(Key).ID
                For i As Integer = 0 To UBound(maszATList)
                    If maszATList(i) = CStr(intID) Then
                        MoveItem(i, UBound(maszATList))
                        ReDim Preserve maszATList(UBound(maszATList) - 1)
                        Exit For
                    End If
                Next i
                ' Removes by the same 1-based position used to find the ID above.
                colTransactions.Remove(Key)
                ItemChanged(True)
                Return True
            Else
                ' A position beyond Count raises error 1003.
                Err.Raise(1003, "clsATClass", "Remove:  Cannot remove object " & Key _
                          & ". Only " & colTransactions.Count & "object in collection.")
                Return False
            End If
        End Function

        Public Sub RemoveAll()
            ' ******************************************************************************
            ' Description:  ATList array cleared; Transactions removed from collection
            ' Preconditions:  None
            ' Postconditions: ATList array is reset to size 1, with a "" marker; 
            '                 Transaction collection cleared;
            ' Parameters: None
            ' Notes:  Similar to Clear() function, which is not overridden  
            ' Modification History:
            '    2/17/2014 New Header
            ' ******************************************************************************

            colTransactions.Clear()
            ' Produces the same state as Clear: empty collection, "" placeholder, and order and
            ' balances marked for rebuild.
            ReDim maszATList(0) : maszATList(0) = ""
            mbSortOK = False
            ItemChanged(True)

        End Sub

        Public Sub ItemChanged(Optional CalcAffected As Boolean = False)
            ' ******************************************************************************
            ' Description:  Update Dirty flag if there are ATs; and if the change 
            '                means that some amounts need recalculation, set it
            ' Preconditions:  
            ' Postconditions:  Dirty flag Set; mbCalcOK may be marked dirty too if
            '                  Calc affecting item changed
            ' Parameters: CalcAffect: bool
            ' Notes: 
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            If CalcAffected Then mbCalcOK = False
            ' Every transaction setter reaches this method through the transaction's own
            ' ItemChanged. Only changes that move money, dates, type or checked-off state pass
            ' True.
            mbDirty = True
        End Sub

        Public Function ReadATs(ByVal szFilename As String) As Boolean
            Dim szFields() As String = New String() {""}
            Dim SRFile As System.IO.StreamReader
            Dim szLine As String = ""

            'Prepare to read file.  If this fails, file won't be read
            SRFile = New System.IO.StreamReader(szFilename)
            ' Transactions already in the collection are not removed. Lines read are appended
            ' through Add, and the rebuild after loading lists every item the collection holds.
            ReDim maszATList(0) : maszATList(0) = ""
            ItemChanged(True)

            Try

                'Read first line, check for version
                Using (SRFile)
                    szLine = SRFile.ReadLine
                    ' The header may be tab- or comma-separated. Three extra separators guarantee
                    ' that fields 0 to 3 exist even on a one-field header such as "1.0".
                    If InStr(szLine, vbTab) Then
                        szFields = Split(szLine & vbTab & vbTab & vbTab, vbTab)
                    Else
                        szFields = Split(szLine & ",,,", ",")
                    End If
                    ' Rejoined with tabs so ReadATsFormat10 only has to split on tabs, whichever
                    ' separator the file used.
                    szLine = Join(szFields, vbTab)

                    ' Only format "1.0" is understood; any other first field raises and is
                    ' reported by the Catch below.
                    Select Case Trim(szFields(0))
                        Case Is = "1.0"
                            If ReadATsFormat10(SRFile, szLine) = False Then
                                SRFile.Close()
                                Return False
                            End If
                        Case Else
                            Err.Raise(1000, "Cannot read file with format " & szFields(0))
                    End Select
                End Using

                ' Rebuilds the row order in collection (file) order and marks it sorted. Add has
                ' already marked the balances stale, so the next EndingBalance read re-sorts
                ' through CalculateBalance.
                ReDim maszATList(Count() - 1)
                For i As Integer = 1 To Count()
                    maszATList(i - 1) = Item(i).ID
                Next i

                ' Loading ran through Add and the property setters, which set every dirty flag;
                ' Dirty(False) clears the list flag and each item's flag.
                Dirty(False)
                mbSortOK = True
                SRFile.Close()
                Return True

            Catch
                ' Any failure inside the Try is rethrown as error 1000 with the file name, the
                ' format field and the original error number and text.
                SRFile.Close()
                Err.Raise(1000, "ReadATs", "Could not read selected budget file: " & vbNewLine _
                          & szFilename & vbNewLine _
                          & "File format: " & szFields(0) & vbNewLine _
                          & "Reason: " & Err.Number & " " & Err.Description)
                Return False
            End Try

        End Function

        Private Function ReadATsFormat10(ByVal SR As System.IO.StreamReader, ByVal FirstLine As String) As Boolean
            Dim szLine As String = ""
            Dim objAT As clsAccountTransaction

            ' Header layout: field 0 is the format, 1 the checked-off date, 2 the starting balance
            ' and 3 the checked-off balance. Padding with tabs keeps indexes 0 to 3 valid.
            Dim szFields() As String = Split(FirstLine & vbTab & vbTab & vbTab, vbTab)
            mszFileFormat = szFields(0)
            mszCheckedOffDate = szFields(1)
            Try
                ' An unreadable starting or checked-off balance becomes 0 instead of stopping the
                ' load.
                mintStartingBalance = GetCents(szFields(2))
            Catch
                mintStartingBalance = 0
            End Try
            Try
                mintCheckedOffBalance = GetCents(szFields(3))
            Catch
                mintCheckedOffBalance = 0
            End Try

            Using (SR)
                Do
                    Try
                        ' ReadLine returns Nothing at the end of the stream, which ends the loop.
                        ' Blank lines are skipped without creating a transaction.
                        szLine = SR.ReadLine
                        If szLine <> "" Then
                            objAT = Add()
                            ' A line with no tab is read with the older comma layout, so one file
                            ' can mix both layouts after its header.
                            If InStr(szLine, vbTab) = 0 Then
                                objAT.ReadCSVLine00(szLine)
                            Else
                                objAT.ReadCSVLine10(szLine)
                            End If
                        End If
                    Catch
                        DisplayMessage(Err, "Error Reading line:" & vbNewLine & szLine, MsgBoxStyle.Critical)
                        ' The first failing line stops the load. ReadATs then closes the reader
                        ' and returns False, and lines already read stay in the list.
                        Return False
                    End Try
                Loop Until szLine Is Nothing
            End Using

            Return True
        End Function

        Public Function Save(ByVal szFilename As String) As Boolean
            ' Only format "1.0" writes anything. Any other FileFormat falls through and returns
            ' the Boolean default, False.
            Select Case FileFormat
                Case Is = "1.0"
                    Return SaveATs10(szFilename)

            End Select
        End Function

        Private Function SaveATs10(ByVal szFilename As String) As Boolean
            Dim szLine As String = ""

            Try
                Using SW As New System.IO.StreamWriter(szFilename)
                    ' Writes the header in the four-field tab layout that ReadATsFormat10 parses.
                    ' The getters turn cents into strings, so 1250 is written as "12.50".
                    szLine = FileFormat & vbTab & CheckedOffDate & vbTab & StartingBalance _
                        & vbTab & CheckedOffBalance
                    SW.WriteLine(szLine)
                    ' Skips the loop on an empty list, where the array holds only the ""
                    ' placeholder or nothing.
                    If Count() > 0 Then
                        For intT As Integer = 0 To UBound(maszATList)
                            ' Rows are written in maszATList order, so a reload keeps the
                            ' on-screen order, including rows moved with MoveItem.
                            szLine = Item(maszATList(intT)).WriteCSVLine10()

                            SW.WriteLine(szLine)
                        Next intT
                    End If
                End Using

                ' Runs after End Using has closed the writer, so flags are cleared only once every
                ' line has been written.
                Dirty(False)
                Return True
            Catch
                DisplayMessage(Err, "Error saving file: " & vbNewLine & szFilename, MsgBoxStyle.Critical)
                ' A failed save leaves the data marked dirty, so it still counts as unsaved.
                Dirty(True)
                Return False
            End Try

        End Function

        Public Function StartingBalance_Valid(ByVal Value As String) As Boolean
            ' ******************************************************************************
            ' Description:  StartingBalance can be empty!
            ' Preconditions:  None
            ' Postconditions:  None
            ' Parameters: None
            ' Notes: 
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            If Value = "" Then
                ' A blank starting balance is accepted because GetCents turns "" into 0.
                Return True
            Else
                Return ValidateAmount(Value)
            End If
        End Function

        ''' <summary>
        ''' Builds one text sort key per transaction, sorts the keys together with their IDs, and
        ''' writes the sorted IDs into maszATList. Any order set with MoveItem is replaced.
        ''' </summary>
        Public Sub SortTransactions()

            Dim szTemp() As String
            Dim szTotTemp(,) As String = {{"", ""}}
            Dim Q As String = ""
            Dim i As Integer

            'Nothing to sort, so return without setting sort OK.  It should be
            If colTransactions.Count < 1 Then Exit Sub

            ' Row 0 of szTotTemp holds sort keys and row 1 holds IDs, with one column per
            ' transaction.
            ReDim szTotTemp(1, colTransactions.Count - 1)
            Dim obj As clsAccountTransaction

            ' Default date for undated transactions is today. szD then carries forward each
            ' transaction's date, so a blank date takes the previous transaction's date in
            ' collection order.
            Dim szD As String = Format(Now, "M/d/yyyy")
            For i = 1 To colTransactions.Count

                obj = colTransactions.Item(i)
                ' Assigning goes through the TransactionDate setter, so the filled date is stored
                ' permanently and the item is marked changed.
                If obj.TransactionDate = "" Then obj.TransactionDate = szD Else szD = obj.TransactionDate
                ' The TransactionDate setter always stores month/day/year, so the split has index
                ' 2.
                szTemp = Split(obj.TransactionDate, "/")
                szD = obj.TransactionDate


                Select Case gAcntSortOptions
                    ' A space (code 32) sorts before "-" (code 45). With FIRST, deposits get the
                    ' space and come before other types on the same day; LAST reverses this, and
                    ' NONE gives every type the same character.
                    Case Is = SORT_OPTIONS.FIRST : If obj.TType = "D" Then Q = " " Else Q = "-"
                    Case Is = SORT_OPTIONS.LAST : If obj.TType = "D" Then Q = "-" Else Q = " "
                    Case Is = SORT_OPTIONS.NONE : Q = " "
                End Select


                ' Key layout: year, month and day each right-aligned in two characters, the type
                ' marker, the amount right-aligned in twelve, then description, comments and the
                ' 8-digit collection position. Example, month 3, day 7, a 12.50 deposit under
                ' FIRST: year, " 3", " 7", " ", "       12.50", text, "00000002".
                szTotTemp(0, i - 1) = szTemp(2) & Right(" " & szTemp(0), 2) _
                    & Right(" " & szTemp(1), 2) & Q & Right(StrDup(12, " ") & obj.Amount, 12) _
                    & obj.Description & obj.Comments & Format(i, "00000000")

                szTotTemp(1, i - 1) = obj.ID

            Next i

            ' The trailing position makes every key unique, so equal dates and amounts keep their
            ' collection order.
            SortStringArray2Col(szTotTemp, maszATList)
            mbSortOK = True

        End Sub

        Public Function SortedTransactions(ByVal Index As Integer) As clsAccountTransaction
            ' ******************************************************************************
            ' Description:  Get Account Transaction from sorted Array
            ' Preconditions:  None
            ' Postconditions:  None
            ' Parameters: Index: integer
            ' Notes: 
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            SortedTransactions = Nothing
            ' Index is one-based: Index 1 reads maszATList(0).
            If Not mbSortOK Then SortTransactions()
            On Error Resume Next
            ' With On Error Resume Next, an index out of range or an ID not in the collection
            ' returns Nothing instead of raising.
            SortedTransactions = colTransactions.Item(maszATList(Index - 1))
        End Function

        Public Sub Dirty(Optional ByVal Value As Boolean = True) ' Default to Set; reset by Read/Save
            ' ******************************************************************************
            ' Description:  Value parameter default is true, so set flag without value --
            '               clear after a Save or initial Read
            ' Preconditions:  None
            ' Postconditions:  Dirty flag set
            ' Parameters: Optional bool
            ' Notes: 
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            mbDirty = Value
            ' Clearing the list flag also clears each transaction's flag; setting it True leaves
            ' the transaction flags as they are.
            If mbDirty = False Then
                For i As Integer = 1 To Count()
                    Item(i).Dirty(False)
                Next i
            End If

        End Sub

        Public Sub CalculateBalance()
            ' ******************************************************************************
            ' Description:  Calculate Running Balance and Sort Order of Transactions
            ' Preconditions:  None
            ' Postconditions:  Running Balance recalculated and sorted; dirty flags set
            ' Parameters: None
            ' Notes: 
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************

            Dim i As Integer
            Dim objAT As clsAccountTransaction
            ' intM (lowest), intB (running) and intC (checked-off) all start from the starting
            ' balance, so the lowest value can never exceed it.
            Dim intM As Integer = mintStartingBalance
            Dim intB As Integer = mintStartingBalance
            Dim intC As Integer = mintStartingBalance

            ' Always re-sorts first and sets mbSortOK, so the SortedTransactions calls below walk
            ' rows in date order without sorting again.
            SortTransactions()
            For i = 1 To Count()
                objAT = SortedTransactions(i)
                ' Only type "D" adds; every other type, including "B" and numeric cheque types,
                ' subtracts. The checked-off total moves only for rows whose CheckedOff text is
                ' not blank.
                If objAT.TType = "D" Then
                    intB += objAT.mintAmount
                    If Trim(objAT.CheckedOff) <> "" Then intC += objAT.mintAmount
                Else
                    intB -= objAT.mintAmount
                    If Trim(objAT.CheckedOff) <> "" Then intC -= objAT.mintAmount
                End If
                ' Running values are written straight into the Friend fields rather than through
                ' setters, which would call ItemChanged and mark the balances stale again.
                objAT.mintBalance = intB
                objAT.mintCheckedOffBalance = intC
                If intB < intM Then intM = intB
            Next i

            mbCalcOK = True
            ' Example: start 10000, a checked 5000 "D" and an unchecked 20000 "C". intB becomes
            ' 15000 then -5000, intC stays 15000, and intM is -5000. The result is 15000 here,
            ' with an ending balance of -5000.
            mintMinStartingBalance = mintStartingBalance - intM
            mintEndingBalance = intB
            mintCheckedOffBalance = intC
            mintLowestBalance = intM
        End Sub

        ''' <summary>
        ''' Insertion sort into aszTemp, whose columns 0 to intHigh are always in ascending key
        ''' order. The ID row is then copied into aszSorted. The caller guarantees at least one
        ''' column.
        ''' </summary>
        Private Sub SortStringArray2Col(ByRef aszString(,) As String, ByRef aszSorted() As String)
            Dim aszTemp(,) As String
            Dim i As Integer
            Dim j As Integer
            Dim intHigh As Integer
            ReDim aszTemp(1, UBound(aszString, 2))

            'Assume nothing is in the AT list yet
            aszTemp(0, 0) = aszString(0, 0)
            aszTemp(1, 0) = aszString(1, 0)
            intHigh = 0

            For i = 1 To UBound(aszString, 2)
                'Find high "value", and if unsorted, insert into proper place
                ' Assume nothing to compare to yet
                If StrComp(aszString(0, i), aszTemp(0, intHigh)) > 0 Then
                    intHigh += 1
                    aszTemp(0, intHigh) = aszString(0, i)
                    aszTemp(1, intHigh) = aszString(1, i)
                Else
                    ' Otherwise the key is no larger than the highest, and the search returns its
                    ' slot in 0..intHigh. Example: sorted [A,C,E] and key B give slot 1, and the
                    ' insert yields [A,B,C,E].
                    j = BinarySearch2Col(aszString(0, i), 0, (intHigh), 0, aszTemp)
                    intHigh += 1
                    ' intHigh grows first, so InsertString2Col can shift entries into the new last
                    ' column.
                    InsertString2Col(aszString(0, i), aszString(1, i), j, intHigh, aszTemp)
                End If
            Next i

            ' aszSorted is ByRef, so the caller's maszATList is replaced by the IDs in key order.
            ReDim aszSorted(UBound(aszString, 2))
            For i = 0 To UBound(aszString, 2)
                aszSorted(i) = aszTemp(1, i)
            Next i

        End Sub

        ''' <summary>
        ''' Returns the index in Low..High where This belongs. That is Low when This is no larger
        ''' than the entry at Low, and High when it equals the entry at High. Otherwise the range
        ''' narrows around the middle until two indexes are adjacent.
        ''' </summary>
        Private Function BinarySearch2Col(ByVal This As String, ByVal Low As Integer, ByVal High As Integer, ByVal KeyCol As Integer, ByRef aszTemp(,) As String) As Integer

            Dim jp As Integer
            Dim result As Integer

            ' StrComp here uses the file's default binary comparison, so order follows character
            ' codes, which the padding in SortTransactions relies on.
            If StrComp(This, aszTemp(KeyCol, High)) = 0 Then
                Return High
            ElseIf StrComp(This, aszTemp(KeyCol, Low)) <= 0 Then
                Return Low
            End If
            ' i found it so return the index
            jp = (Low + High) / 2

            result = StrComp(This, aszTemp(KeyCol, jp))
            If result < 0 Then
                ' When Low and jp are adjacent, This lies above the entry at Low and below the
                ' entry at jp, so it belongs at jp.
                If (Low + 1 = jp) Then
                    Return jp
                Else
                    Return BinarySearch2Col(This, Low, jp, KeyCol, aszTemp)
                End If
            ElseIf result = 0 Then
                Return jp
            ElseIf result > 0 Then
                ' Example: keys [A,C,E] and D. jp is 1 (C), D is larger, and jp+1 equals High, so
                ' D goes at 2, ahead of E.
                If (jp + 1 = High) Then
                    Return High
                Else
                    Return BinarySearch2Col(This, jp, High, KeyCol, aszTemp)
                End If
            End If

        End Function

        Private Sub InsertString2Col(ByVal This0 As String, This1 As String, ByVal Pos As Integer, Limit As Integer, ByRef aszTemp(,) As String)
            'Copy value at pos to end, one by one, first.
            For i As Integer = Limit To Pos + 1 Step -1
                aszTemp(0, i) = aszTemp(0, i - 1)
                aszTemp(1, i) = aszTemp(1, i - 1)
            Next i
            aszTemp(0, Pos) = This0
            aszTemp(1, Pos) = This1
        End Sub

    End Class 'clsTransctions

    ''' <summary>
    ''' Parses a dollar string into whole cents. Example: "12.5" is split as "12.5." into
    ''' {"12","5",""}. The "5" is padded to "50", and CInt("1250") gives 1250.
    ''' </summary>
    Public Shared Function GetCents(ByVal szValue As String) As Integer
        ' ******************************************************************************
        ' Description:   Encapsulate Splitting and Padding logic/error handling
        ' Preconditions:  None
        ' Postconditions:  None
        ' Parameters: Value: STRING
        ' Notes: 
        ' Modification History:
        '   2/17/2014 New Header

        Dim szTemp() As String
        Dim intLen As Integer
        Dim intTemp As Integer

        szValue = Trim(szValue)
        ' A blank value means zero, which is why blank starting balances are allowed.
        If szValue = "" Then Return 0

        If Not IsNumber(szValue) Then
            ' Err.Raise throws, so the checks below run only on input that passed.
            Err.Raise(1001, "GetCents", "Illegal character in number: " & szValue)
        End If

        ' The appended "." ensures index 1 exists when there is no decimal point: "7" gives
        ' {"7",""}, which becomes 700. Two decimal points make UBound 3 and raise error 1002.
        szTemp = Split(szValue & ".", ".")
        If UBound(szTemp) > 2 Then
            Err.Raise(1002, "GetCents", "Too many decimal points in number " & szValue)
        End If

        'Pad cents to exactly two decimal points
        intLen = Len(Trim(szTemp(1)))
        If intLen = 0 Then
            'Pad with zeroes
            szTemp(1) = "00"
        ElseIf intLen = 1 Then
            'Pad with zeroe
            szTemp(1) = szTemp(1) & "0"
        ElseIf intLen > 2 Then
            ' More than two decimal digits raise error 1003 rather than rounding.
            Err.Raise(1003, "GetCents", "Too many digits to right of decimal point")
        End If

        Try
            ' Joins the dollar and cent digits as one integer string; ".5" gives "" & "50" = 50.
            ' Integer tops out at 2147483647 cents, so larger amounts raise error 1004.
            intTemp = CInt(szTemp(0) & szTemp(1))
        Catch
            Err.Raise(1004, "GetCents", "Value too large")
        End Try

        Return intTemp
    End Function

    ''' <summary>
    ''' Puts a decimal point before the last two digits of the integer's text. Examples: 1250 gives
    ''' "12.50", 45 gives ".45", 7 gives ".07" and 0 gives ".00", with no leading zero before the
    ''' point.
    ''' </summary>
    Public Shared Function MakeCents(ByVal intValue As Integer) As String

        Dim intLen As Integer
        Dim szLine As String = ""
        Dim szCents As String
        Dim szDollar As String
        ' The digits of a negative amount are formatted without the sign, so -5 gives "-.05".
        If intValue < 0 Then Return "-" & MakeCents(-intValue)
        szLine = CStr(intValue)
        intLen = Len(Trim(szLine))
        Select Case intLen
            Case Is = 0 : Return ".00"
            Case Is = 1 : Return ".0" & szLine
            Case Is = 2 : Return "." & szLine
            Case Is > 2
                szDollar = Left(szLine, Len(szLine) - 2)
                szCents = Right(szLine, 2)
                Return (szDollar & "." & szCents)
            Case Else : Return ".00"
        End Select

    End Function

    Public Shared Function ValidateDate(ByVal Value As String, Optional MustIncludeDay As Boolean = False,
                                        Optional MustHaveYear As Boolean = False) As Boolean
        ' ******************************************************************************
        ' Description:   Check that Value is of form [M]M/[[D]D/[[YY]YY]]]
        '            5/2014 and 5/2/2014 and 5/2 and 5 are legal
        ' Preconditions: none
        ' Postconditions:  None
        '  PARAMETERS:  Value - string to be validated
        '               MustIncludeDay - boolean to enforce month/day
        '               MustHaveYear - boolean to enforce year (two or four digits)
        '                 RIGHT NOW, MUST INCLUDE DAY IF YEAR IS USED
        ' Notes:   if MustIncludeDay and MustHaveYear are both true, then 
        '          Value must be mon/day/year
        ' Modification History:
        '   2/17/2014 New Header
        ' ******************************************************************************
        Dim szTemp() As String
        Const chrAllowed As String = "0123456789/"
        Dim intSlash As Integer

        Value = Trim(Value)
        ' A blank value is valid, so optional date fields can be left empty.
        If Value = "" Then Return True

        intSlash = InStr(Value, "/")
        ' A value without any slash is rejected, so a bare month such as "5" returns False.
        If intSlash = 0 Then Return False

        For i As Integer = 1 To Len(Value)
            ' Only digits and slashes are allowed; letters, spaces and dashes inside the value
            ' fail.
            If InStr(chrAllowed, Mid(Value, i, 1)) = 0 Then Return False
        Next i

        szTemp = Split(Value, "/")

        ' UBound 1 means one slash (month plus one more part); UBound 2 means two slashes.
        Select Case UBound(szTemp)
            Case Is = 1
                'One or zero "/" -- return value forced to be full month or not
                If MustIncludeDay Then Return False
                ' Val of a blank or zero month gives 0, which fails like 13 does.
                Select Case Val(szTemp(0))
                    Case Is < 1
                        Return False
                    Case Is > 12
                        Return False
                End Select
                ' After one slash, a 2- or 4-digit second part counts as a year. A 1- or 3-digit
                ' part passes only when MustHaveYear is False, so month 5 with day 2 written "5/2"
                ' passes by default.
                Select Case Len(szTemp(1))
                    Case Is = 2 : Return True
                    Case Is = 4 : Return True
                    Case Else
                        If MustHaveYear Then Return False
                        Return True
                End Select

            Case Is = 2
                'Two /'s.  Check date against month
                Select Case Val(szTemp(0))
                    ' Day ranges follow the month. February allows 29 in every year, and a blank
                    ' or 0 day fails because Val returns 0.
                    Case Is = 1, 3, 5, 7, 8, 10, 12
                        If Val(szTemp(1)) < 1 Or Val(szTemp(1)) > 31 Then Return False
                    Case Is = 2
                        If Val(szTemp(1)) < 1 Or Val(szTemp(1)) > 29 Then Return False
                    Case Is = 4, 6, 9, 11
                        If Val(szTemp(1)) < 1 Or Val(szTemp(1)) > 30 Then Return False
                    Case Else
                        Return False
                End Select

                ' A blank year after the second slash passes only when MustHaveYear is False.
                Select Case Len(szTemp(2))
                    Case Is = 2 : Return True
                    Case Is = 4 : Return True
                    Case Else
                        If MustHaveYear Then Return False
                        Return True
                End Select

            Case Else
                ' Three or more slashes are always rejected.
                Return False
        End Select

    End Function

    Public Shared Function ValidateAmount(ByVal Value As String) As Boolean
        ' ******************************************************************************
        ' Description: Returns true if 'Value' is a legal amount, at most two digits 
        ' Preconditions:  none
        ' Postconditions:  None
        ' Parameters: Value -- a string; spaces at beginning and end ok
        ' Notes: If first or last chr is a decimal point than it will be 
        '        padded with an extra 0 (e.g. "1." = "1.0").  This
        ' Modification History:
        '   2/17/2014 New Header
        ' ******************************************************************************

        Dim szParts() As String

        Value = Trim(Value)
        ' Blank is valid here as it is in GetCents, which treats it as zero.
        If Value = "" Then Return True
        If Not IsNumber(Value) Then Return False

        'Pad at end w/ zero for true legal strings
        szParts = Split(Value & ".", ".")

        'Make si e simple
        If UBound(szParts) > 2 Then Return False

        'Only two digits after the decimal
        If Len(Trim(szParts(1))) > 2 Then Return False

        Return True
    End Function

    Public Shared Function ValidateText(ByRef Text As String) As Boolean
        ' ******************************************************************************
        ' Description:   Check that Value doesn't contain characters below Ascii 32,
        '                excluding tab.
        ' Preconditions: none
        ' Postconditions:  None
        '  PARAMETERS:  Text - string to be validated
        ' Notes:   
        ' Modification History:
        '   2/17/2014 New Header
        ' ******************************************************************************
        Text = Trim(Text)
        For i As Integer = Len(Text) To 1 Step -1
            Dim szTemp As String = Mid(Text, i, 1)
            ' Every code below 32 fails, tab included, which keeps the tab field separator out of
            ' the saved file. An empty string passes.
            If Asc(szTemp) < 32 Then
                Return False
            End If
        Next i
        Return True
    End Function

    ''' <summary>
    ''' One ledger row. The parent list's CalculateBalance writes the running balances straight into
    ''' the Friend cent fields. Every setter normalises through RemoveIllegals and reports changes
    ''' to the parent through ItemChanged.
    ''' </summary>
    <Serializable()>
    Public Class clsAccountTransaction
        ''' <summary>
        ''' Friend so CalculateBalance and CopyTo can set cents directly without going through a
        ''' setter's parsing and change notification.
        ''' </summary>
        Friend mintAmount As Integer = 0
        Friend mintBalance As Integer = 0
        Private mszCheckedOff As String = ""
        Friend mintCheckedOffBalance As Integer = 0
        Private mszComments As String = ""
        Private mszDate As String = ""
        Private mszDescription As String = ""
        Private mbItemDirty As Boolean = False
        ''' <summary>
        ''' Holds the shared counter's value at construction; the ID property returns it as a string
        ''' for Collection keys.
        ''' </summary>
        Private mszID As Integer = 0
        ''' <summary>
        ''' Set only by the constructor, which creates a standalone list when no parent is given, so
        ''' the setters' mParent.FileFormat calls always have an object.
        ''' </summary>
        Private mParent As clsAccountTransactions = Nothing
        ''' <summary>
        ''' Nothing in this class reads or sets mintRow except the Row property.
        ''' </summary>
        Private mintRow As Integer
        ''' <summary>
        ''' New transactions default to type "B", which CalculateBalance subtracts because only "D"
        ''' adds.
        ''' </summary>
        Private mszTType As String = "B"

        Public Property Amount() As String
            Get
                Amount = MakeCents(mintAmount)
            End Get

            Set(ByVal Value As String)
                Try
                    Value = RemoveIllegals(Value, mParent.FileFormat)
                    ' Compares in cents, so entering "12.5" over 12.50 is not a change and does
                    ' not mark anything dirty.
                    If mintAmount <> GetCents(Value) Then
                        mintAmount = GetCents(Value)
                        ItemChanged(True)
                    End If
                Catch
                    ' Bad input is reported and the old amount is kept.
                    DisplayMessage(Err, "Problem with Amount: " & Value, MsgBoxStyle.Exclamation)
                End Try
            End Set
        End Property

        Public Property Balance() As String
            Get
                Balance = MakeCents(mintBalance)
            End Get
            Set(ByVal Value As String)
                Try
                    Value = RemoveIllegals(Value, mParent.FileFormat)
                    ' Normally written by CalculateBalance; this setter serves file loading, and
                    ' the loaded value shows until the next recalculation.
                    If mintBalance <> GetCents(Value) Then
                        mintBalance = GetCents(Value)
                        ItemChanged(True)
                    End If
                Catch
                    DisplayMessage(Err, "Problem with Balance: " & Value, MsgBoxStyle.Exclamation)
                End Try
            End Set
        End Property


        Public Property CheckedOff() As String
            Get
                Return mszCheckedOff
            End Get
            Set(ByVal Value As String)
                Value = RemoveIllegals(Value, mParent.FileFormat)
                If mszCheckedOff <> Trim(Value) Then
                    ' Stored trimmed and not checked as a date. Any non-blank text counts as
                    ' checked off in CalculateBalance and SortTransactions.
                    mszCheckedOff = Trim(Value)
                    ItemChanged(True)
                End If
            End Set
        End Property

        Public Property CheckedOffBalance() As String

            Get
                'Only return balance if there is a checked-off date
                If mszCheckedOff = "" Then Return "" Else Return MakeCents(mintCheckedOffBalance)

            End Get
            Set(ByVal Value As String)
                Try
                    Value = RemoveIllegals(Value, mParent.FileFormat)
                    If mintCheckedOffBalance <> GetCents(Value) Then
                        mintCheckedOffBalance = GetCents(Value)
                        ItemChanged(True)
                    End If
                Catch
                    DisplayMessage(Err, "Problem with CheckedOffBalance: " & Value, MsgBoxStyle.Exclamation)
                End Try
            End Set
        End Property

        Public Property Comments() As String
            Get
                Return mszComments
            End Get
            Set(ByVal Value As String)
                Value = RemoveIllegals(Value, mParent.FileFormat)
                If mszComments <> Trim(Value) Then
                    mszComments = Trim(Value)
                    ' Passes no argument, so the item is marked dirty but cached balances stay
                    ' valid.
                    ItemChanged()
                End If
            End Set
        End Property

        Public Property Description() As String
            Get
                Return mszDescription
            End Get
            Set(ByVal Value As String)
                Value = RemoveIllegals(Value, mParent.FileFormat)
                ' The untrimmed value is compared but the trimmed value is stored, so resetting "
                ' Rent" over "Rent" still marks the item dirty.
                If mszDescription <> Value Then
                    mszDescription = Trim(Value)
                    ItemChanged()
                End If
            End Set
        End Property

        Public ReadOnly Property ID() As String
            Get
                ID = CStr(mszID)
            End Get

        End Property

        Public ReadOnly Property IsDirty() As Boolean
            Get
                IsDirty = mbItemDirty
            End Get
        End Property

        Public ReadOnly Property Old() As Boolean
            ' ******************************************************************************
            ' Description:  Get-only test for Checked-off date prior to CheckedofDate
            ' Preconditions:  Must be initialized
            ' Postconditions:  None
            ' Parameters: None
            ' Notes: 
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            Get
                ' Compares this row's checked-off date with the parent list's CheckedOffDate;
                ' unchecked rows are never old.
                Return OldCheck()
            End Get
        End Property

        Public Property Row() As Integer
            Get
                Return mintRow
            End Get
            Set(ByVal Value As Integer)
                mintRow = Value
            End Set
        End Property

        Public Property TransactionDate() As String

            Get
                Return mszDate
            End Get

            Set(ByVal Value As String)

                Value = RemoveIllegals(Value, mParent.FileFormat)

                ' Two extra slashes make indexes 0 to 2 exist for any input, so a blank part falls
                ' back to today's month, day or year.
                Dim szTemp() As String = Split(Value & "//", "/")
                Dim szDate As String

                If Trim(szTemp(0)) = "" Then szTemp(0) = Month(Now)
                If Trim(szTemp(1)) = "" Then szTemp(1) = DateAndTime.Day(Now)
                If Trim(szTemp(2)) = "" Then
                    'No year, so use the current year
                    szTemp(2) = Year(Now)
                ElseIf Trim(Len(szTemp(2))) = 2 Then
                    'Two-digit year, use same century as current date
                    szTemp(2) = Int(Year(Now) / 100) * 100 + CDbl(szTemp(2))
                End If
                ' Keeping only the last one or two characters drops leading zeros: "07" becomes
                ' "7" and "12" stays "12".
                If Val(szTemp(0)) < 10 Then szTemp(0) = Right$(szTemp(0), 1) Else szTemp(0) = Right$(szTemp(0), 2)

                If Val(szTemp(1)) < 10 Then szTemp(1) = Right$(szTemp(1), 1) Else szTemp(1) = Right$(szTemp(1), 2)

                szDate = Trim(szTemp(0)) & "/" & Trim(szTemp(1)) & "/" _
                    & Trim(szTemp(2))

                ' Dates are always stored as month/day/year without leading zeros, which is the
                ' layout SortTransactions splits. Only a changed result marks the balances stale.
                If szDate <> mszDate Then
                    mszDate = szDate
                    ItemChanged(True)
                End If
            End Set
        End Property

        Public Property TType() As String

            Get
                Return mszTType
            End Get

            Set(ByVal Value As String)

                Value = RemoveIllegals(Value, mParent.FileFormat)

                Dim szTemp As String = UCase(Trim(Value))
                ' A numeric type such as a cheque number is kept whole; CalculateBalance subtracts
                ' it like any non-"D" type.
                If IsNumeric(szTemp) Then
                    'User has indicated something about whether it's a Deposit or D
                Else
                    ' Text is reduced to its first letter in upper case, so "deposit" becomes "D"
                    ' and counts as a deposit.
                    szTemp = UCase(Left(Trim(szTemp), 1))
                End If

                If mszTType <> szTemp Then
                    mszTType = szTemp
                    ItemChanged(True)
                End If

            End Set
        End Property

        Public Function Amount_Valid(ByVal Value As String) As Boolean
            ' ******************************************************************************
            ' Description:      Returns true if 'Value' is a numeric amount, valid input
            '                   to SetCents
            ' Preconditions:  None
            ' Postconditions:  None
            ' Parameters: Value: String
            ' Notes: 
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            Amount_Valid = ValidateAmount(Value)
        End Function

        Public Function CheckedOff_Valid(Value As String, Optional MustIncludeDay As Boolean = False,
                                         Optional MustHaveYear As Boolean = True) As Boolean
            ' ******************************************************************************
            ' Description:  Returns true if 'Value' is a valid date for the purposes of
            '               this program
            ' Preconditions:  None
            ' Postconditions:  None
            ' Parameters: Value: String, MustIncludeDay: Boolean, MustHaveYear: Boolean
            ' Notes: 
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            Return ValidateDate(Value, MustIncludeDay, MustHaveYear)
        End Function


        Public Function Comments_Valid(ByVal Value As String) As Boolean
            ' ******************************************************************************
            ' Description:  Returns true if 'Value' is a valid comment for the purposes of
            '               this program, i.e. contains no control characters
            ' Preconditions:  None
            ' Postconditions:  None
            ' Parameters: Value: String
            ' Notes: 
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            If Not ValidateText(Value) Then Return False

            Return True
        End Function

        Public Function Date_Valid(ByVal Value As String, Optional MustIncludeDay As Boolean = True,
                                   Optional MustHaveYear As Boolean = True) As Boolean
            ' ******************************************************************************
            ' Description:  Returns true if 'Value' is a valid date for the purposes of
            '               this program
            ' Preconditions:  None
            ' Postconditions:  None
            ' Parameters: Value: String, MustIncludeDay: Boolean, MustHaveYear: Boolean
            ' Notes: 
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            Return ValidateDate(Value, MustIncludeDay, MustHaveYear)
        End Function

        Public Function Description_Valid(ByVal Value As String) As Boolean
            ' ******************************************************************************
            ' Description:  Returns true if 'Value' is non-empty text without control
            '               characters
            ' Preconditions:  None
            ' Postconditions:  None
            ' Parameters: Value: String
            ' Notes:   
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************

            If Not ValidateText(Value) Then Return False
            ' Unlike comments, a description may not be blank.
            If Trim(Value) = "" Then Return False

            Return True
        End Function

        Public Function TType_Valid(ByVal Value As String) As Boolean
            ' ******************************************************************************
            ' Description:  Returns true if 'Value' is a single letter or digit,
            '               or a number made of digits only
            ' Preconditions:  None
            ' Postconditions:  None
            ' Parameters: Value: String
            ' Notes: 
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            Value = Trim(UCase(Value))
            If Value = "" Then Return False
            ' Longer values must be all digits, so "DEP" fails here even though the TType setter
            ' would reduce it to "D".
            If Len(Value) > 1 Then
                For i As Integer = 1 To Len(Value)
                    If InStr("0123456789", Mid(Value, i, 1)) = 0 Then
                        Return False
                    End If
                Next i
            Else
                If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ", Value) = 0 And _
                InStr("0123456789", Value) = 0 Then Return False
            End If

            Return True
        End Function

        Friend Sub Dirty(Optional ByVal Value As Boolean = True)
            ' Friend so only the parent list clears item flags, after a load or save.
            mbItemDirty = Value

        End Sub

        Private Sub ItemChanged(Optional ByVal CalcAffected As Boolean = False)
            ' ******************************************************************************
            ' Description:  Set Item and Array  Dirty flags
            ' Preconditions: None
            ' Postconditions:  Dirty flags set
            ' Parameters: Calc Affected (boolean, optional, default = false)
            ' Notes: Some changes need to update the running Balance
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************

            mbItemDirty = True
            ' Forwards the change so the list's dirty flag and, when CalcAffected is True, its
            ' stale-balance flag follow any edit to a row.
            If Not mParent Is Nothing Then mParent.ItemChanged(CalcAffected)

        End Sub


        Public Sub CopyTo(ByRef pAT As clsAccountTransaction)
            ' ******************************************************************************
            ' Description:  Copy all member variabels into pAT
            ' Preconditions:  None
            ' Postconditions:  None
            ' Parameters: pAT [clsAccountTransaction]
            ' Notes:    
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            pAT.TransactionDate = mszDate
            pAT.TType = mszTType
            pAT.Description = mszDescription
            pAT.Amount = Amount
            pAT.CheckedOff = mszCheckedOff
            pAT.Comments = mszComments

            ' Ends by clearing pAT's own dirty flag; any flags its parent received from the
            ' setters above stay set.
            pAT.Dirty(False)
        End Sub

        Private Function OldCheck() As Boolean
            ' ******************************************************************************
            ' Description:  Test whether the checked-off date is before the parent's
            '               CheckedOffDate
            ' Preconditions:  None
            ' Postconditions:  None
            ' Parameters: None
            ' Notes:  
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            If Trim(mszCheckedOff) = "" Then Return False

            Dim bIsOld As Boolean
            Dim szCODaysLeft() As String = New String() {""}
            Dim szCODate As String = mParent.CheckedOffDate
            Dim intCOD_Mon As String = "", intCOD_Day As String = "", intCOD_Year As String = ""
            Dim szATDaysLeft() As String = New String() {""}
            Dim intAT_Mon As String = "", intAT_Day As String = "", intAT_Year As String = ""

            Try
                ' Parts are month/day/year, or month/year when there is only one slash; in that
                ' case the day stays blank and Val turns it into 0.
                szCODaysLeft = Split(szCODate & "//", "/")
                If Trim(szCODaysLeft(2)) = "" Then
                    intCOD_Year = szCODaysLeft(1) : intCOD_Day = ""
                Else
                    intCOD_Year = szCODaysLeft(2)
                    intCOD_Day = szCODaysLeft(1)
                End If
                intCOD_Mon = szCODaysLeft(0)

                szATDaysLeft = Split(mszCheckedOff & "//", "/")
                If Trim(szATDaysLeft(2)) = "" Then
                    intAT_Year = szATDaysLeft(1) : intAT_Day = ""
                Else
                    intAT_Year = szATDaysLeft(2)
                    intAT_Day = szATDaysLeft(1)
                End If
                intAT_Mon = szATDaysLeft(0)


                ' Only when the year lengths differ is a two-digit year given the first two digits
                ' of the current year, so the two can be compared as numbers.
                If Len(intCOD_Year) <> Len(intAT_Year) Then
                    If Len(intCOD_Year) = 2 Then
                        intCOD_Year = Mid(CStr(Year(Now)), 1, 2) + intCOD_Year
                    End If
                    If Len(intAT_Year) = 2 Then
                        intAT_Year = Mid(CStr(Year(Now)), 1, 2) + intAT_Year
                    End If
                End If

                ' Checks year, then month, then day; the first part that differs decides, and the
                ' row is old when the parent's value is the larger.
                If Val(intCOD_Year) > Val(intAT_Year) Then bIsOld = True : GoTo OldCheckEnd
                If Val(intCOD_Year) < Val(intAT_Year) Then bIsOld = False : GoTo OldCheckEnd
                If Val(intCOD_Mon) > Val(intAT_Mon) Then bIsOld = True : GoTo OldCheckEnd
                If Val(intCOD_Mon) < Val(intAT_Mon) Then bIsOld = False : GoTo OldCheckEnd
                If Val(intCOD_Day) > Val(intAT_Day) Then bIsOld = True : GoTo OldCheckEnd

                bIsOld = False

            Catch
                ' Any exception while splitting or comparing counts as not old.
                bIsOld = False 'Should be. either what it's not checked off, can't compare or something else
            End Try

OldCheckEnd:

            Return bIsOld

        End Function

        Public Sub New(Optional ByRef TheParent As clsAccountTransactions = Nothing)
            ' ******************************************************************************
            ' Description:  Initialize new object, and increment non-serialized mintID
            '               which serves as basis for Object's ID
            ' Preconditions:  None
            ' Postconditions:  New object exists; mintID is incremented
            ' Parameters: optional: Parent [clsATs]
            ' Notes:  Defaults to "B" transaction type, empty
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************

            mintID += 1
            ' Increments the shared counter first, so the first transaction in the process gets ID
            ' 1.
            mszID = mintID
            If Not TheParent Is Nothing Then
                mParent = TheParent
            Else
                mParent = New clsAccountTransactions
            End If

        End Sub

        Public Sub ReadCSVLine00(ByVal Value As String)

            ' ******************************************************************************
            ' Description: Read Direct from ReadATs, one transaction
            ' Preconditions:  Line Value read from stream and trimmed of blanks
            '                   New ClsATs added
            ' Postconditions:  ClsAT is set
            ' Parameters: Value: String, one line of the file
            ' Notes:  This is Version 0.0 -- Comma-delimited, early versions
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            Dim szFields() As String
            Value = Trim(Value)

            'pad right with fields delimters
            szFields = Split(Value & StrDup(7, ","), ",")

            'If any formatting errors, I want the property to raise its own error
            TransactionDate = szFields(0)
            ' Fields are read in the order date, type, description, amount, checked-off date,
            ' balance, comments, each through its setter so loading applies the same normalisation
            ' as typing.
            TType = szFields(1)
            Description = szFields(2)
            Amount = szFields(3)
            CheckedOff = szFields(4)
            Balance = szFields(5)
            Comments = szFields(6)

            ' Clears only this row's flag. The parent's flag, set by the setters above, is cleared
            ' later by ReadATs through Dirty(False).
            mbItemDirty = False

        End Sub

        Public Sub ReadCSVLine10(ByVal Value As String)

            ' ******************************************************************************
            ' Description: Read Direct from ReadATs, one transaction
            ' Preconditions:  Line Value read from stream and trimmed of blanks
            '                   New ClsATs added
            ' Postconditions:  ClsAT is set
            ' Parameters: Value: String, one line of the file
            ' Notes:  This is Version 1.0 -- Tab-separated values
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            Dim szFields() As String
            
            Value = Trim(Value)

            'pad right with fields delimters
            szFields = Split(Value & StrDup(7, vbTab), vbTab)

            'If any formatting errors, I want the property to raise its own error
            TransactionDate = szFields(0)
            TType = szFields(1)
            Description = szFields(2)
            Amount = szFields(3)
            CheckedOff = szFields(4)
            Balance = szFields(5)
            Comments = szFields(6)

            ' As in ReadCSVLine00, only the item flag is cleared.
            mbItemDirty = False
        End Sub

        Public Function WriteCSVLine10() As String
            ' ******************************************************************************
            ' Description: Build the output line for one transaction
            ' Preconditions:  None
            ' Postconditions:  Line built; Dirty set to false for AT
            ' Parameters: None
            ' Notes:  This is Version 1.0 -- i.e. uses vbTab as delimiter.
            ' Modification History:
            '   2/17/2014 New Header
            ' ******************************************************************************
            WriteCSVLine10 = ""
            ' Writes the seven fields in the order ReadCSVLine10 reads them. Amounts go out as
            ' MakeCents strings such as "12.50", which GetCents parses back into the same cents.
            WriteCSVLine10 &= TransactionDate & vbTab
            WriteCSVLine10 &= TType & vbTab
            WriteCSVLine10 &= Description & vbTab
            WriteCSVLine10 &= Amount & vbTab
            WriteCSVLine10 &= CheckedOff & vbTab
            ' Balance is the running balance from the most recent CalculateBalance, not one
            ' computed here.
            WriteCSVLine10 &= Balance & vbTab
            WriteCSVLine10 &= Comments

            ' Clears the row's flag; the list flag is cleared by SaveATs10 after the whole file
            ' has been written.
            mbItemDirty = False

        End Function

    End Class

End Class
