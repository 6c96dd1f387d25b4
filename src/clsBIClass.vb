''' <summary>
''' Groups the budget item and item-list classes with the shared cents helpers. The shared counter
''' below hands out item IDs for every item created in the process, whichever list owns it.
''' </summary>
Public Class clsBIClass
    ''' <summary>
    ''' Every clsBudgetItem constructor increments this, and nothing in this class resets it. IDs
    ''' therefore stay unique across lists and loads: the first item gets 1, and reloading a file
    ''' gives its items new, higher IDs.
    ''' </summary>
    Private Shared mintID As Integer=0

    ''' <summary>
    ''' One recurring bill or deposit, category heading or disabled entry. Setters mark the item
    ''' dirty and forward the change to the owning clsBudgetItems. They pass True when the change
    ''' alters generated transactions, which clears the list's TransactionsOK.
    ''' </summary>
    <Serializable()> _
    Public Class clsBudgetItem
        ''' <summary>
        ''' Amounts are held as whole cents, so comparisons are exact. The string properties convert
        ''' through GetCents and MakeCents.
        ''' </summary>
        Private mintAmount As Integer = 0
        ''' <summary>
        ''' Used only when VariableAmount is set; zero means the item has no second amount.
        ''' </summary>
        Private mintAmount2 As Integer = 0
        Private mbAvoidSaturday As Boolean = False
        Private mbAvoidSunday As Boolean = False
        Private mszComments As String = ""
        Private mszDescription As String = ""
        Private mbItemDirty As Boolean = False
        Private mszEndDate As String = ""
        ''' <summary>
        ''' Single-letter schedule code read by GetNext: O one time, D days, W weeks, M months, Y
        ''' years. The multiplier gives how many of those units lie between occurrences.
        ''' </summary>
        Private mszFrequency As String = "O"
        Private mintFreqMultiplier As Integer = 1
        ''' <summary>
        ''' An Integer despite its prefix. ID returns it as text, and that text is the item's key
        ''' both in the owning Collection and in the display-order array.
        ''' </summary>
        Private mszID As Integer = 0
        Private mbLastWeekOfMonth As Boolean = False
        Private mMode As BIMODE = BIMODE.NORMAL
        ''' <summary>
        ''' Days added to each scheduled date before the weekend rules are applied; kept within
        ''' -31..31 by the setter.
        ''' </summary>
        Private mintOffset As Integer = 0
        ''' <summary>
        ''' The constructor always sets this, so the setters that read mParent.FileFormat have a
        ''' list to ask.
        ''' </summary>
        Private mParent As clsBudgetItems = Nothing
        Private mbSameWeekAndDay As Boolean = False
        ''' <summary>
        ''' Defaults to today, written month first like the dates the StartDate setter produces.
        ''' </summary>
        Private mszStartDate As String = Format(Now, "MM/dd/yyyy")
        Private mszTtype As String = "B"                ' B = Bill  D = Deposit
        Private mintRow As Integer
        Private mbVariableAmount As Boolean = False
        ''' <summary>
        ''' Week number used by GetAmount to decide when Amount2 applies; it is held as text but
        ''' compared with an integer there.
        ''' </summary>
        Private mszWeekOfMonth As String = ""

        Public Property Amount As String
            Get
                ' For example, 1250 cents gives "12.50" and 5 cents gives ".05", with no digit
                ' before the point.
                Return MakeCents(mintAmount)
            End Get
            Set(ByVal Value As String)
                Try
                    Dim intCents As Integer
                    ' GetCents raises on text it cannot read. The catch re-raises as error 1000
                    ' with the offending text and the original reason, and the stored amount stays
                    ' unchanged.
                    intCents = GetCents(Value)
                    ' Only a real change in cents marks the item changed, so retyping "12.5" over
                    ' "12.50" does not.
                    If intCents <> mintAmount Then
                        ItemChanged(True)
                    End If
                    mintAmount = intCents
                Catch ex As Exception
                    Dim szReason As String = CStr(Err.Number) & " " & Err.Source & " " & Err.Description
                    Err.Raise(1000, "clsBIClass:Amount", "Problem with Amount: " & Value & vbCrLf & szReason)
                End Try
            End Set
        End Property

        Public Property Amount2 As String
            Get
                ' An empty string rather than ".00" leaves the saved line with an empty second
                ' amount for items that have none.
                If mintAmount2 = 0 Then
                    Return ""
                End If
                Return MakeCents(mintAmount2)
            End Get
            Set(ByVal Value As String)
                Try
                    Dim intCents As Integer
                    intCents = GetCents(Value)
                    If intCents <> mintAmount2 Then
                        ItemChanged(True)
                    End If
                    mintAmount2 = intCents
                Catch ex As Exception
                    Dim szReason As String = CStr(Err.Number) & " " & Err.Source & " " & Err.Description
                    Err.Raise(1000, "clsBIClass:Amount2", "Problem with Amount2: " & Value & vbCrLf & szReason)
                End Try
            End Set
        End Property

        Public Property AvoidSaturday As Boolean
            Get
                Return mbAvoidSaturday
            End Get
            Set(ByVal Value As Boolean)
                If Value <> mbAvoidSaturday Then
                    mbAvoidSaturday = Value
                    ItemChanged(True)
                End If
            End Set
        End Property

        Public Property AvoidSunday As Boolean
            Get
                Return mbAvoidSunday
            End Get
            Set(ByVal Value As Boolean)
                If Value <> mbAvoidSunday Then
                    mbAvoidSunday = Value
                    ItemChanged(True)
                End If
            End Set
        End Property

        Public Property Mode As BIMODE
            Get
                Return mMode
            End Get
            Set(ByVal Value As BIMODE)
                ' A mode change marks the item dirty. It calls ItemChanged without the generation
                ' flag, so the list's TransactionsOK keeps its value.
                If Value <> mMode Then
                    mMode = Value
                    ItemChanged()
                End If
            End Set
        End Property
        Public Property Comments As String
            Get
                Return mszComments
            End Get
            Set(ByVal value As String)
                ' RemoveIllegals is given the parent's file format. The comparison runs before
                ' LTrim, so text that differs only by leading spaces still counts as a change.
                value = RemoveIllegals(value, mParent.FileFormat)
                If value <> mszComments Then
                    mszComments = LTrim(value)
                    ItemChanged()
                End If
            End Set
        End Property
        Public Property Description As String
            Get
                Return mszDescription
            End Get
            Set(ByVal value As String)
                ' Filtered and left-trimmed the same way as Comments.
                value = RemoveIllegals(value, mParent.FileFormat)
                If value <> mszDescription Then
                    mszDescription = LTrim(value)
                    ItemChanged()
                End If
            End Set
        End Property
        Public Property EndDate As String
            Get
                Return mszEndDate
            End Get
            Set(ByVal Value As String)
                ' Unlike StartDate, the end date is kept as typed apart from trimming. An empty
                ' end date lets GenerateTransactions run the item up to the end of the list's
                ' period.
                If Value <> mszEndDate Then
                    mszEndDate = Trim(Value)
                    ItemChanged(True)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Always False in this class.
        ''' </summary>
        Public ReadOnly Property Excluded As Boolean
            Get
                Return False
            End Get
        End Property

        Public Property Frequency As String
            Get
                Return mszFrequency
            End Get
            Set(ByVal Value As String)
                ' No check is made here; a letter GetNext does not know raises only when
                ' transactions are generated.
                If Value <> mszFrequency Then
                    mszFrequency = Trim(Value)
                    ItemChanged(True)
                End If
            End Set
        End Property

        Public Property FreqMultiplier As Integer
            Get
                Return mintFreqMultiplier
            End Get
            Set(ByVal Value As integer)
                If value <> mintFreqMultiplier Then
                    ' Out-of-range values fall back to 1 instead of being rejected, so both 30 and
                    ' 0 store 1. ItemChanged still fires even when that leaves the stored value as
                    ' it was.
                    Select Case value
                        Case 1 To 24
                            mintFreqMultiplier = value
                        Case Is < 1, Is>24
                            mintFreqMultiplier = 1
                    End Select
                    ItemChanged(True)
                End If
            End Set
        End Property
        Public ReadOnly Property ID As String
            Get
                Return mszID
            End Get
        End Property
        ReadOnly Property IsDirty As Boolean
            Get
                Return mbItemDirty
            End Get
        End Property

        Public Property LastWeekOfMonth As Boolean
            Get
                Return mbLastWeekOfMonth
            End Get
            Set(ByVal Value As Boolean)
                If value <> mbLastWeekOfMonth Then
                    mbLastWeekOfMonth = value
                    ItemChanged(True)
                End If
            End Set
        End Property
        Public Property Offset As Integer
            Get
                Return mintOffset
            End Get
            Set(ByVal value As Integer)
                If value <> mintOffset Then
                    ' Values outside -31..31 become 0; for example, 40 stores 0 and still marks
                    ' the item changed.
                    Select Case value
                        Case -31 To 31
                            mintOffset = value
                        Case Is < -31, Is > 31
                            mintOffset = 0
                    End Select
                    ItemChanged(True)
                End If
            End Set
        End Property
        Public ReadOnly Property Parent As clsBudgetItems
            Get
                Return mParent
            End Get
        End Property
        ''' <summary>
        ''' The row (index) this item occupies in the collection of items
        ''' </summary>
        Public Property Row As Integer
            Get
                Return mintRow
            End Get
            Set(ByVal value As Integer)
                ' Set by callers; GenerateTransactions only quotes it in its error messages.
                mintRow = value
            End Set
        End Property

        Public Property SameWeekAndDay As Boolean
            Get
                Return mbSameWeekAndDay
            End Get
            Set(ByVal Value As Boolean)
                If Value <> mbSameWeekAndDay Then
                    mbSameWeekAndDay = Value
                    If Value = True Then
                        ' The start date must already be set when this option is turned on.
                        ' ReadCSVLine10 therefore sets StartDate before it processes the options.
                        If StartDate <> "" Then
                            ' Days 1-7 give week 1 and 8-14 give week 2, so day 15 gives
                            ' Int(14/7)+1 = 3. Days 29-31 give 5, which is capped at 4 below.
                            Me.WeekOfMonth = CStr(Int((DateTime.Parse(StartDate).Day - 1) / 7) + 1)
                            If Me.WeekOfMonth = 5 Then
                                Me.WeekOfMonth = 4
                            End If
                        End If
                    End If
                    ItemChanged(True)
                End If
            End Set
        End Property
        Public Property StartDate As String
            Get
                Return mszStartDate
            End Get
            Set(ByVal Value As String)
                ' An empty value is always normalized, even when it matches the stored text, so
                ' this setter never stores an empty string.
                If Value <> mszStartDate Or Trim(Value) = "" Then
                    'Force mm/dd/yyyy format
                    Dim DateParts() As String
                    ' Appending "//" guarantees at least three parts, so a value such as "3" or
                    ' "3/" can be indexed up to DateParts(2). Any parts after the third are
                    ' dropped.
                    DateParts = Split(Value & "//", "/")
                    ' Missing pieces are filled: month from today, day 1, year from today. So "3/"
                    ' becomes month 3, day 1 of the current year.
                    If Trim(DateParts(0)) = "" Then
                        DateParts(0) = CStr(Month(Now))
                    End If
                    If Trim(DateParts(1)) = "" Then
                        DateParts(1) = "1"
                    End If
                    If Trim(DateParts(2)) = "" Then
                        DateParts(2) = CStr(Year(Now))
                    ElseIf Len(DateParts(2)) = 2 Then
                        DateParts(2) = CStr(CDbl(DateParts(2)) + 2000)
                    End If
                    mszStartDate = Trim(DateParts(0)) & "/" & Trim(DateParts(1)) & "/" & Trim(DateParts(2))
                    ItemChanged(True)
                End If
            End Set
        End Property
        Public Property TType As String
            Get
                Return mszTtype
            End Get
            Set(ByVal Value As String)
                ' Filtered like Description. GenerateTransactions copies the type unchanged to
                ' each transaction.
                value = RemoveIllegals(value, mParent.FileFormat)
                If value <> mszTtype Then
                    mszTtype = Trim(Value)
                    ItemChanged(True)
                End If
            End Set
        End Property
        Public Property VariableAmount As Boolean
            Get
                Return mbVariableAmount
            End Get
            Set(ByVal Value As Boolean)
                If Value <> mbVariableAmount Then
                    mbVariableAmount = Value
                    ItemChanged(True)
                End If
            End Set
        End Property

        Public Property WeekOfMonth As String
            Get
                Return mszWeekOfMonth
            End Get
            Set(ByVal Value As String)
                If Value <> mszWeekOfMonth Then
                    mszWeekOfMonth = Trim(Value)
                    ItemChanged(True)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Amounts go straight into the target's cent fields, bypassing GetCents and change
        ''' notification. Every other field goes through the target's setters, so the target and its
        ''' parent are marked changed where values differ. ID, Row and parent are not copied.
        ''' </summary>
        Public Sub CopyTo(ByRef pBI As clsBudgetItem)
            pBI.mintAmount = mintAmount
            pBI.mintAmount2 = mintAmount2
            pBI.AvoidSaturday = mbAvoidSaturday
            pBI.AvoidSunday = mbAvoidSunday
            pBI.Comments = mszComments
            pBI.Mode = mMode
            pBI.Description = mszDescription
            pBI.EndDate = mszEndDate
            pBI.Frequency = mszFrequency
            pBI.LastWeekOfMonth = mbLastWeekOfMonth
            pBI.Offset = mintOffset
            pBI.FreqMultiplier = mintFreqMultiplier
            ' SameWeekAndDay is applied before StartDate, so any week it derives comes from the
            ' target's old start date. The WeekOfMonth assignment at the end then overwrites it
            ' with the source's value.
            pBI.SameWeekAndDay = mbSameWeekAndDay
            pBI.StartDate = mszStartDate
            pBI.TType = mszTtype
            pBI.VariableAmount = mbVariableAmount
            pBI.WeekOfMonth = mszWeekOfMonth
        End Sub
        ''' <summary>
        ''' Sets only this item's flag and does not tell the parent. clsBudgetItems.Dirty(False)
        ''' uses it to clear every item after a load or save.
        ''' </summary>
        Friend Sub Dirty(Optional ByVal value As Boolean = True)
            mbItemDirty = value
        End Sub
        ''' <summary>
        ''' Every setter funnels through here. Forwarding the flag lets schedule edits invalidate
        ''' generated transactions, while other edits only mark the list dirty.
        ''' </summary>
        Private Sub ItemChanged(Optional ByVal AffectsGeneration As Boolean=False)
            mbItemDirty = True
            If mParent IsNot Nothing Then
                mParent.ItemChanged(AffectsGeneration)
            End If
        End Sub
        Public Sub New(Optional ByRef MyParent As clsBudgetItems = Nothing)
            mintID += 1
            mszID = mintID
            If MyParent IsNot Nothing Then
                mParent = MyParent
            Else
                mParent = New clsBudgetItems
            End If
        End Sub
        Public Sub ReadCSVLine(ByVal szValue As String, ByVal szFormat As String)
            ' Only "1.0" is understood; any other format shows a message and leaves the item
            ' untouched.
            Select Case szFormat
                Case "1.0"
                    ReadCSVLine10(szValue)
                Case Else
                    DisplayMessage(Nothing,"Cannot read Budget Item in format " & szFormat,MsgBoxStyle.Exclamation)
                    Exit Sub
            End Select
        End Sub

        ''' <summary>
        ''' Fields are start date, end date, type, description, amount, frequency with options, and
        ''' second amount. They are separated by tabs, or by commas when the line has no tab. A
        ''' leading "##" makes a category, a single leading "#" marks a disabled item, and text
        ''' after a later "#" is the item's comment.
        ''' </summary>
        Public Sub ReadCSVLine10(ByVal Value As String)
            Dim intIndex As Integer
            Dim Strings() As String
            Dim Subs() As String
            Dim szOption As String
            Dim szExtra As String

            Value = Trim(Value)
            ' The position of the first "#" decides the cases below: at position 1 the line is a
            ' category or disabled item, and further along it starts a comment.
            intIndex = InStr(Value, "#")

            If intIndex = 1 Then
                'this is a category or commented-out item
                If Left(Value, 2) = "##" Then
                    'this is a category
                    mMode = BIMODE.CATEGORY
                    ' Mode is assigned to the field directly, so only the Comments setter marks
                    ' the item changed. The rest of a category line is not parsed.
                    Comments = Trim(Mid(Value, 3))
                    Exit Sub
                Else
                    'commented-out item
                    mMode = BIMODE.DISABLED
                    Value = Trim(Mid(Value, 2))
                    ' After the disabled marker is stripped, the search runs again so that a
                    ' comment on a disabled line is still found.
                    intIndex = InStr(Value, "#")
                End If
            Else
                'normal budget item 
                mMode = BIMODE.NORMAL
            End If
            If intIndex > 1 Then
                'there is a comment attached to this budget item
                Comments = Trim(Mid(Value, intIndex + 1))
                ' Cutting the comment off first means a "#" is never read as part of a field, and
                ' the comment may contain commas or tabs.
                Value = Left(Value, intIndex - 1)
            End If

            If InStr(Value, vbTab) Then
                ' Padding with 31 separators makes every index used below exist on a short line,
                ' where missing fields arrive as empty strings. For example, a line holding only a
                ' start date still yields Strings(6).
                Strings = Split(Value & StrDup(31, vbTab), vbTab)

            Else
                Strings = Split(Value & StrDup(31, ","), ",")
            End If


            ' Start date is set before the options loop because the D option derives the week of
            ' month from it.
            StartDate = Strings(0)
            EndDate = Strings(1)
            TType = Strings(2)
            Description = Strings(3)
            Amount = Strings(4)
            ' For example, "M2/SA/-3" splits into M2, SA and -3. The "////" padding adds empty
            ' entries that the loop ignores and keeps a bare frequency from leaving too few parts.
            Subs = Split(Strings(5) & "////", "/")

            'Subs(0) = "D1" = daily "W2" = every 2 weeks, "M1" = monthly "Y1'" = yeary, "O" = ONE TIME
            Frequency = Left(Trim(Subs(0)), 1)
            ' Val of an empty remainder is 0, which the FreqMultiplier setter turns into 1. So "M"
            ' alone means every month and "W2" every two weeks.
            FreqMultiplier = CInt(Val(Mid(Trim(Subs(0)), 2)))

            'do the rest of the fields
            Dim i As Long
            For i = 1 To UBound(Subs)
                szExtra = Subs(i)
                ' Option codes are matched without regard to case.
                szOption = UCase(szExtra)
                Select Case szOption
                    Case "SA"
                        'avoid saturdays
                        AvoidSaturday = True
                    Case "SU"
                        'avoid sundays
                        AvoidSunday = True
                    Case "X"
                        AvoidSaturday = True
                        AvoidSunday = True
                    Case "D"
                        'set bill/deposit on same week and day of week as start date
                        SameWeekAndDay = True
                    Case "L"
                        LastWeekOfMonth = True
                    Case Else
                        ' V followed by a week number, such as V2, or by L for the last week,
                        ' enables the second amount for that week. The amount itself is taken from
                        ' the seventh field, where WriteCSVLine10 places it after a tab.
                        If Left(Trim(szExtra), 1) = "V" Then
                            ' set variable week of month and amount
                            VariableAmount = True
                            WeekOfMonth = If(Mid(Trim(szExtra), 2) = "L", "L", CStr(Val(Mid(Trim(szExtra), 2))))
                            Amount2 = Strings(6)
                        ElseIf IsNumeric(szExtra) Then
                            Offset = CInt(szExtra)
                        End If
                End Select

            Next
        End Sub

        Public Function WriteCSVLine(szFormat As String) As String
            ' Mirror of ReadCSVLine: any format other than "1.0" shows a message and yields an
            ' empty line.
            Select Case szFormat
                Case "1.0"
                    Return WriteCSVLine10()
                Case Else
                    DisplayMessage(Nothing,"Cannot write Budget Item in format " & szFormat,MsgBoxStyle.Exclamation)
                    Return ""
            End Select
        End Function

        Function WriteCSVLine10() As String
            ' Builds the line that ReadCSVLine10 reads back. For example, a bill every two months
            ' with offset -3, avoiding Saturdays, with comment "rent", ends its tab-separated
            ' fields with "M2/-3/SA# rent".
            Dim mszString As String = ""

            Select Case mMode
                Case BIMODE.CATEGORY
                    ' The space after "##" is harmless because the reader trims the category text.
                    mszString = "## " & Comments
                Case BIMODE.NORMAL, BIMODE.DISABLED
                    If mMode = BIMODE.DISABLED Then
                        mszString = "# "
                    End If
                    mszString = mszString & StartDate & vbTab
                    mszString = mszString & EndDate & vbTab
                    mszString = mszString & TType & vbTab
                    mszString = mszString & Description & vbTab
                    mszString = mszString & Amount & vbTab
                    ' The multiplier is written only when it is not 1, matching the reader, which
                    ' treats a bare letter as 1.
                    If FreqMultiplier <> 1 Then
                        mszString = mszString & Frequency & FreqMultiplier
                    Else
                        mszString = mszString & Frequency
                    End If
                    If Me.Offset <> 0 Then
                        mszString = mszString & "/" & Me.Offset

                    End If

                    If AvoidSaturday = True Then
                        mszString = mszString & "/" & "SA"
                    End If

                    If AvoidSunday = True Then
                        mszString = mszString & "/" & "SU"
                    End If


                    If SameWeekAndDay = True Then
                        mszString = mszString & "/" & "D"
                    End If

                    If LastWeekOfMonth = True Then
                        mszString = mszString & "/" & "L"
                    End If

                    If VariableAmount = True Then
                        ' The tab puts Amount2 in the seventh field, where the reader's V option
                        ' looks for it.
                        mszString = mszString & "/" & "V" & WeekOfMonth & vbTab & Amount2
                    End If

                    ' The comment follows the options with no separator. The reader cuts at the
                    ' first "#" and trims, so the fields come back intact.
                    If Comments <> "" Then
                       mszString = mszString & "# " & Comments
                    End If
            End Select

            ' Writes the line to the trace only when it contains a carriage return and
            ' gSettings.Trace is set.
            If InStr(mszString, vbCr) > 0 Then
                If gSettings.Trace Then Trace.WriteLine(mszString)
            End If
            Return (mszString)
        End Function

    End Class

    ''' <summary>
    ''' Owns the budget items and their display order, the list-wide period dates and the account
    ''' transactions generated from them. It also reads and writes the whole list as a file.
    ''' </summary>
    <Serializable()> _
    Public Class clsBudgetItems
        ''' <summary>
        ''' Item IDs in display order, one per zero-based row. An empty list is held as a single ""
        ''' entry, and the first Add reuses that slot.
        ''' </summary>
        Private maszBIList() As String = {""}
        ''' <summary>
        ''' Must be assigned before ReadBIs, SaveBIs or GenerateTransactions, which use it without a
        ''' Nothing check.
        ''' </summary>
        Private mATs As clsATClass.clsAccountTransactions = Nothing
        ''' <summary>
        ''' VB Collection keyed by item ID text. Its one-based positions follow insertion order, not
        ''' display order.
        ''' </summary>
        Private colBudgetItems As New Collection
        Private mbDirty As Boolean = False
        Private mszEndDate As String=Format(Now,"MM/dd/yyyy")
        Private mszFormat As String = "1.0"
        Private mszStartDate As String = Format(Now,"MM/dd/yyyy")
        ''' <summary>
        ''' Set True only at the end of a complete GenerateTransactions run, and cleared by any
        ''' change that affects generation.
        ''' </summary>
        Private mbTransactionsOK As Boolean = False

        Default Public ReadOnly Property Item(ByVal szkey As String) As clsBudgetItem
            Get
                Return (CType(colBudgetItems(szkey), clsBudgetItem))
            End Get
        End Property
        ''' <summary>
        ''' The integer is the one-based Collection position in the order items were added. It does
        ''' not follow BIList order after MoveItem.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Key As Integer) As clsBudgetItem
            Get
                Return (CType(colBudgetItems(Key), clsBudgetItem))
            End Get
        End Property

        ''' <summary>
        ''' Create a new budget item, and add it to the collection. If RowNum is provided
        ''' move the new item to RowNum.  The new items index is returned (in case
        ''' it wasn't specified) 
        ''' </summary>
        Public Function Add(Optional ByVal Row As Integer = -1) As clsBudgetItem
            Dim newBudgetItem As clsBudgetItem
            Dim newRowNum As Integer

            newBudgetItem = New clsBudgetItem(Me)
            colBudgetItems.Add(newBudgetItem, newBudgetItem.ID)
            Add = newBudgetItem
            ' After the Collection add, Count()-1 is the new last row. For the first item it is 0,
            ' which overwrites the "" placeholder.
            newRowNum = Count() - 1
            ReDim Preserve maszBIList(newRowNum)
            maszBIList(newRowNum) = newBudgetItem.ID
            ' Only a row before the new end moves the item. With three items, Add(1) puts the new
            ' ID at row 1 and shifts the old rows 1 and 2 to 2 and 3. A value of -1 or an
            ' out-of-range row leaves it last.
            If Row >= 0 And Row < newRowNum Then
                MoveItem(newRowNum, Row)
            End If
            Add = newBudgetItem
            ItemChanged(True)
        End Function

        ''' <summary>
        ''' The order the budget items are displayed
        ''' </summary>
        Public ReadOnly Property BIList As String()
            Get
                Return maszBIList
            End Get
        End Property

        Public Property BIList(ByVal Row As Integer) As String
            Get
                Return maszBIList(Row)
            End Get
            Set(ByVal value As String)
                maszBIList(Row) = value
            End Set
        End Property

        Public Sub Clear()
            ' Only a non-empty list is marked changed. The reset gives the same empty shape as a
            ' new list, and the transactions in ATs are left as they are.
            If colBudgetItems.Count > 0 Then
                ItemChanged(True)
            End If
            colBudgetItems.Clear()
            ReDim maszBIList(0)
            maszBIList(0) = ""
        End Sub

        Public Function Contains(ByVal Key As String) As Boolean
            ' Looks up an ID key; Exists below does the same.
            Contains = colBudgetItems.Contains(Key)
        End Function

        Public Function Count() As Integer
            Count = colBudgetItems.Count
        End Function

        Public Function Exists(ByVal Key As String) As Boolean
            Exists = colBudgetItems.Contains(Key)
        End Function

        Public Function MoveItem(ByVal intFromRow As Integer, ByVal intToRow As Integer) As Boolean
            Dim i As Integer
            Dim Tmp As String
            ' Rotates the IDs between the two rows: moving row 0 to row 2 turns a,b,c into b,c,a,
            ' and row 2 to row 0 turns it into c,a,b. Returns False for a row outside the array
            ' and True otherwise. It does not call ItemChanged.
            If intFromRow < 0 Or intFromRow > UBound(maszBIList) Then
                Return False
            End If
            If intToRow < 0 Or intToRow > UBound(maszBIList) Then
                Return False
            End If
            If intFromRow = intToRow Then
                Return True
            End If
            Tmp = maszBIList(intFromRow)
            If intFromRow < intToRow Then
                'moving down, so shuffle everything up
                For i = intFromRow To intToRow - 1
                    maszBIList(i) = maszBIList(i + 1)
                Next
                maszBIList(intToRow) = Tmp
            Else
                'moving up so shuffle everything down
                For i = intFromRow - 1 To intToRow Step -1
                    maszBIList(i + 1) = maszBIList(i)
                Next
                maszBIList(intToRow) = Tmp
            End If
            Return True
        End Function

        Public Sub ItemChanged(Optional ByVal AffectsGeneration As Boolean=False) 
            ' Every item setter reports here. Any call marks the list dirty, and AffectsGeneration
            ' also clears TransactionsOK so callers can tell the transactions no longer match the
            ' items.
            mbDirty = True 
            if AffectsGeneration Then 
                mbTransactionsOK = False
            End If
        End Sub

        Public Sub New()
        End Sub

        Public Function ReadBIs(ByVal szFileName As String) As Object
            ' The header line holds format, period start, period end and starting balance,
            ' separated by tabs or commas; items follow one per line. Loaded items are appended to
            ' any already present. Any failure closes the file and raises error 1000 naming the
            ' file, the format and the reason.
            Dim FileStream As System.IO.StreamReader
            Dim szFirstLine As String = ""
            Dim i As Integer
            Dim DataSplits() As String = {""}

            ' The reader is opened before the Try, so a missing or locked file raises the
            ' framework's own error rather than error 1000.
            FileStream = New System.IO.StreamReader(szFileName)
            ReadBIs = False
            Try
                Using FileStream
                    szFirstLine = FileStream.ReadLine
                    If gSettings.Trace Then Trace.WriteLine("ReadIBs:FirstLine: " & szFirstLine)
                    If InStr(szFirstLine, vbTab) Then
                        ' This first split only reads the format field; a blank format is accepted
                        ' and treated as "1.0".
                        DataSplits = Split(szFirstLine & vbTab, vbTab)
                    Else
                        DataSplits = Split(szFirstLine & ",", ",")
                    End If
                    Select Case Trim(DataSplits(0))
                        Case "1.0", ""
                            If InStr(szFirstLine, vbTab) Then
                                ' Re-splitting with three extra separators makes fields 1 to 3
                                ' exist even when the header holds only the format.
                                DataSplits = Split(szFirstLine & vbTab & vbTab & vbTab, vbTab)
                            Else
                                DataSplits = Split(szFirstLine & ",,,", ",")
                            End If
                            If DataSplits(0) = "" Then
                                DataSplits(0) = "1.0"
                            End If
                            FileFormat = DataSplits(0)
                            StartDate = DataSplits(1)
                            EndDate = DataSplits(2)
                            ' ATs receives the starting balance text as it appears in the file.
                            ATs.StartingBalance = DataSplits(3)
                            ' ReadBIsFormat10 disposes the reader itself when it finishes.
                            ReadBIsFormat10(FileStream)
                        Case Else
                            Err.Raise(1000, "Cannot read file format " & DataSplits(0))
                    End Select
                End Using

                ' Rebuilds display order from Collection order. Add already appended each ID in
                ' that order, so items read from the file keep their file order.
                ReDim maszBIList(Count() - 1)
                For i = 1 To Count()
                    maszBIList(i - 1) = Item(i).ID
                Next
                ' Loading went through the setters and marked everything dirty. Clearing the flags
                ' here means a freshly read file counts as unchanged.
                Dirty(False)
                FileStream.close()
                If gSettings.Trace Then Trace.WriteLine("ReadBIs:Count " & Count())
                ReadBIs = True

            Catch
                FileStream.Close()
                If gSettings.Trace Then Trace.WriteLine("ReadBIs:Catch " & Err.Description)
                ReadBIs = False
                Err.Raise(1000, "ReadItems", "Could not read selected budget file: " & vbCrLf & szFileName & vbCrLf & "File format: " & DataSplits(0) & vbCrLf & "Reason: " & CStr(Err.Number) & " " & Err.Description)
            End Try

        End Function

        Private Sub ReadBIsFormat10(ByVal SR As System.IO.StreamReader)
            Dim InputLine As String = ""
            Dim bi As clsBudgetItem
            ' Read and open input stream.
            Using SR

            ' Reads until ReadLine returns Nothing. Blank lines are skipped, and because Nothing
            ' compares equal to "" the final read adds no item.
            Do
                Try
                    InputLine = SR.ReadLine()
                    If gSettings.Trace Then Trace.WriteLine("ReadBIsFormat10:InputLine: " & InputLine)
                    If InputLine <> "" Then
                        ' The item is added before it is parsed. A line that fails leaves a partly
                        ' filled item in the list, and error 1001 is raised carrying the line
                        ' text.
                        bi = Add()
                        bi.ReadCSVLine10(InputLine)
                    End If

                Catch ex As Exception
                    'Let the user know what went wrong.
                    If gSettings.Trace Then Trace.WriteLine("ReadBIsFormat10:Catch: " & Err.Description)
                    Err.Raise(1001, "ReadBIsFormat10", ex.Message & vbCrLf & "Reading line: " & InputLine)
                End Try
            Loop Until InputLine Is Nothing
            End Using
        End Sub

        Public Sub SaveBIs(ByVal FileName As String) 
            ' Only "1.0" can be written; other formats show a message and write nothing.
            Select Case FileFormat
                Case "1.0"
                    SaveBIsFormat10(FileName)
                Case Else
                    DisplayMessage(Nothing,"Cannot save file as format " & FileFormat,MsgBoxStyle.Exclamation)
                    exit Sub
            End Select
        End Sub

        Private Sub SaveBIsFormat10(ByVal FileName As String)
            Dim i As Integer
            Dim OutputLine As String = ""

            Try
                ' Writes the header in the order ReadBIs expects, then each item in display order.
                ' Errors are shown in a message rather than raised, and the dirty flags then stay
                ' set.
                Using outputStream As New System.IO.StreamWriter(FileName)
                    'save up first line
                    OutputLine = FileFormat & vbTab & StartDate & vbTab & EndDate & vbTab & ATs.StartingBalance
                    outputStream.WriteLine(OutputLine)

                    'save each budget item
                    If Count() > 0 Then
                        For i = 0 To UBound(maszBIList)
                            OutputLine = item(maszBIList(i)).WriteCSVLine10()
                            outputStream.WriteLine(OutputLine)
                        Next i
                    End If
                End Using
                Dirty(False)
            Catch ex As Exception
                DisplayMessage(Nothing,"Error saving file: " & ex.Message, MsgBoxStyle.Critical)
            End Try
        End Sub

        Public Function Remove(ByVal Key As String) As Boolean
            ' The ID is rotated to the last row with MoveItem and then cut off, so the remaining
            ' rows keep their order. An unknown key raises error 1001.
            If colBudgetItems.Contains(Key) Then
                Dim i As Integer
                For i = 0 To UBound(maszBIList)
                    If maszBIList(i) = Key Then
                        MoveItem(i, UBound(maszBIList))
                        ReDim Preserve maszBIList(UBound(maszBIList) - 1)
                        Exit For
                    End If
                Next
                colBudgetItems.Remove(Key)
                ItemChanged(True)
                Remove = True
            Else
                Err.Raise(1001, "clsBIClass", "Remove:  no object with ID " & CStr(Key))
                Remove = False
            End If
        End Function

        ''' <summary>
        ''' Remove the nth budget item. Can't rely on keys, as they reflect the row number they
        ''' were created for, and are not changed when a new one is deleted
        ''' </summary>
        Public Function Remove(ByVal Key As Integer) As Boolean
            ' Key is the one-based Collection position, as in Item(Integer), not a display row.
            ' The ID at that position is located in BIList by numeric comparison and dropped the
            ' same way as in Remove(String). Errors 1002 and 1003 report a non-positive or
            ' too-large position.
            If Key >= 1 Then
                If colBudgetItems.Count >= Key Then
                    ' convert Key to real Key
                    Dim szRealKey As Integer = CInt(Item(Key).ID)
                    Dim i As Integer
                    For i = 0 To UBound(maszBIList)
                        If CDbl(maszBIList(i)) = szRealKey Then
                            MoveItem(i, UBound(maszBIList))
                            ReDim Preserve maszBIList(UBound(maszBIList) - 1)
                            Exit For
                        End If
                    Next
                    colBudgetItems.Remove(Key)
                    ItemChanged(True)
                    Remove = True
                Else
                    Err.Raise(1003, "clsBIClass", "Remove:  Cannot remove object " & CStr(Key) & ". Only " & CStr(colBudgetItems.Count) & "object in collection.")
                    Remove = False
                End If
            Else
                Err.Raise(1002, "clsBIClass", "Remove:  Cannot remove object " & CStr(Key) & ".  Key must be positive")
                Remove = False
            End If
        End Function

        Public Sub RemoveAll()
            ' Same effect as Clear.
            If Count() > 0 Then
                ItemChanged(True)
            End If
            colBudgetItems.Clear()
            ReDim maszBIList(0)
            maszBIList(0) = ""
        End Sub

        Public Property ATs As clsATClass.clsAccountTransactions
            Get
                Return mATs
            End Get
            Set(ByVal value As clsATClass.clsAccountTransactions)
                mATs = value
            End Set
        End Property

        Public Property EndDate As String
            Get
                Return mszEndDate
            End Get
            Set(ByVal Value As String)
                ' Same normalization as the item StartDate setter: a missing month or year comes
                ' from today, a missing day becomes 1, and a two-digit year gets 2000 added. The
                ' change counts as affecting generation because it bounds the generated period.
                If Value <> mszEndDate Or Trim(Value) = "" Then
                    'Force mm/dd/yyyy format
                    Dim DateParts() As String
                    DateParts = Split(Value & "//", "/")
                    If Trim(DateParts(0)) = "" Then
                        DateParts(0) = CStr(Month(Now))
                    End If
                    If Trim(DateParts(1)) = "" Then
                        DateParts(1) = "1"
                    End If
                    If Trim(DateParts(2)) = "" Then
                        DateParts(2) = CStr(Year(Now))
                    ElseIf Len(DateParts(2)) = 2 Then
                        DateParts(2) = CStr(CDbl(DateParts(2)) + 2000)
                    End If
                    mszEndDate = Trim(DateParts(0)) & "/" & Trim(DateParts(1)) & "/" & Trim(DateParts(2))
                    ItemChanged(True)
                End If
            End Set
        End Property

        Public Property FileFormat As String
            Get
                Return mszFormat
            End Get
            Set(ByVal value As String)
                ' Setting the format does not mark the list dirty. SaveBIs and each item's text
                ' filtering read it.
                mszFormat = value
            End Set
        End Property

        Public Sub Dirty(Optional ByVal value As Boolean = True)
            Dim i As Integer
            ' True marks only the list. False also clears every item, which load and save need for
            ' IsDirty to report False.
            mbDirty = value
            If mbDirty = False Then
                For i = 1 To Count()
                    Item(i).Dirty(False)
                Next
            End If
        End Sub

        ReadOnly Property IsDirty() As Boolean
            Get
                ' The list counts as dirty if its own flag or any single item's flag is set.
                If mbDirty = True Then
                    Return True
                End If
                Dim i As Integer
                For i = 1 To Count()
                    If Item(i).IsDirty = True Then
                        Return (True)
                    End If
                Next
                Return (False)
            End Get
        End Property

        Public Property StartDate As String
            Get
                Return mszStartDate
            End Get
            Set(ByVal Value As String)
                If Value <> mszStartDate Or Trim(Value) = "" Then
                    'Force mm/dd/yyyy format
                    Dim DateParts() As String
                    DateParts = Split(Value & "//", "/")
                    If Trim(DateParts(0)) = "" Then
                        DateParts(0) = CStr(Month(Now))
                    End If
                    If Trim(DateParts(1)) = "" Then
                        DateParts(1) = "1"
                    End If
                    If Trim(DateParts(2)) = "" Then
                        DateParts(2) = CStr(Year(Now))
                    ElseIf Len(DateParts(2)) = 2 Then
                        DateParts(2) = CStr(CDbl(DateParts(2)) + 2000)
                    End If
                    mszStartDate = Trim(DateParts(0)) & "/" & Trim(DateParts(1)) & "/" & Trim(DateParts(2))
                    ItemChanged(True)
                End If
            End Set
        End Property

        Public ReadOnly Property TransactionsOK As Boolean
            Get
                ' True only while ATs holds the output of the last complete run and nothing
                ' affecting generation has changed since.
                Return mbTransactionsOK
            End Get
        End Property

        ''' <summary>
        '''  Generate transactions for the budget items
        ''' </summary>
        Public Sub GenerateTransactions()
            ' Walks each item's schedule from its own start date and creates a transaction for
            ' every occurrence that lands inside the list's period. A bad item date or schedule
            ' shows a message and stops, leaving ATs partly filled and TransactionsOK False.
            Dim dStart As DateTime
            Dim dEnd As DateTime
            Dim dThis As DateTime
            Dim dBIStartDate As DateTime
            Dim dBIEndDate As DateTime
            Dim bi As clsBudgetItem
            Dim i As Integer
            Dim bOK As Boolean
            Dim bDateSelected As Boolean
            Dim dCheck As DateTime
            Dim AT As clsATClass.clsAccountTransaction

            'delete any transactions that are already there
            Me.ATs.RemoveAll()

            ' A period date that cannot be parsed raises out of this method, after ATs has already
            ' been emptied.
            dStart = DateTime.Parse(StartDate)
            dEnd = DateTime.Parse(EndDate)
   
            ' Items are taken in Collection order, not display order, so transactions are added in
            ' the order items were created or loaded.
            For i = 1 To Me.Count
                bi = Me.Item(i)
                Select Case bi.Mode
                    ' Categories and disabled items produce no transactions.
                    Case BIMODE.CATEGORY, BIMODE.DISABLED
                    Case BIMODE.NORMAL
                        Try
                            dBIStartDate = DateTime.Parse(bi.StartDate).Date
                        Catch
                            mbTransactionsOK = False
                            DisplayMessage(Err,"Error in Start Date (" & bi.StartDate & ") on row " & CStr(bi.Row),MsgBoxStyle.Exclamation)
                            Exit Sub
                        End Try
                        ' bOK records whether the item has an end date. It gates the end-date
                        ' check below, so a dBIEndDate left over from an earlier item is never
                        ' compared.
                        bOK = True
                        If bi.EndDate = "" Then
                            bOK = False
                        Else
                            Try
                                dBIEndDate = DateTime.Parse(bi.EndDate).Date
                            Catch
                                mbTransactionsOK = False
                                DisplayMessage(Err,"Error in End Date (" & bi.EndDate & ") on row " & CStr(bi.Row),MsgBoxStyle.Exclamation)
                                Exit Sub
                            End Try
                        End If

                        ' dCheck is the unshifted schedule date that drives the series. Offset and
                        ' weekend shifts are applied to a copy each time, so they never
                        ' accumulate.
                        dCheck = dBIStartDate.Date
                        Do
                            dThis = dCheck.Date
                            ' For example, a Thursday schedule date with offset 2 lands on
                            ' Saturday. With AvoidSaturday it moves back to Friday; with only
                            ' AvoidSunday it stays on Saturday.
                            dThis = dThis.AddDays(bi.Offset).Date
                            ' Saturday moves back a day and Sunday forward a day. Because the
                            ' Saturday check runs first, a moved Saturday never becomes a Sunday.
                            If bi.AvoidSaturday = True Then
                                If dThis.DayOfWeek = DayOfWeek.Saturday Then
                                    dThis = dThis.AddDays(-1)
                                End If
                            End If
                            If bi.AvoidSunday = True Then
                                If dThis.DayOfWeek = DayOfWeek.Sunday Then
                                    dThis = dThis.AddDays(1)
                                End If
                            End If
                            bDateSelected = False
                            ' Occurrences before the period start are skipped while the series
                            ' keeps advancing. The first shifted date past the period end stops
                            ' this item.
                            If dThis >= dStart Then
                                'We've started creating transactions
                                If dThis > dEnd Then
                                    'we are at the end of the film, don't create any more
                                    Exit Do
                                Else
                                    'we are within the date range, so create a transaction for this date
                                    bDateSelected = True
                                    ' The item end date is compared with the unshifted schedule
                                    ' date, so a last occurrence that the offset pushes past the
                                    ' end date is still created. The check only runs once the
                                    ' series is inside the period.
                                    If bOK Then
                                        'BI has an end date. But we could be past end date
                                        If dCheck.Date > dBIEndDate Then
                                            'yes, so we're done
                                            Exit Do
                                        End If
                                    End If
                                End If
                            Else
                                'we haven't started yet
                                bDateSelected = False
                            End If
                            If bDateSelected = True Then
                                'Create a Transaction
                                AT = Me.ATs.Add()
                                AT.TransactionDate = dThis.ToShortDateString()
                                AT.TType = bi.TType
                                AT.Description = bi.Description
                                ' The amount is chosen from the unshifted schedule date. Amount2
                                ' therefore follows the scheduled week even when the offset or
                                ' weekend rules move the transaction into another week.
                                AT.Amount = GetAmount(bi,dCheck)
                                AT.Comments = bi.Comments
                            End If
                            Select Case bi.Frequency
                                ' A one-time item leaves after its first date, whether or not that
                                ' date fell inside the period.
                                Case "O"
                                   'One Time only
                                    Exit Do
                                Case Else
                                    'calculate start of next
                                    Try
                                        ' GetNext errors, such as an unknown frequency letter, are
                                        ' reported with the item's saved line and end the run.
                                        dCheck = GetNext(dCheck, bi, dBIEndDate).Date
                                    Catch ex As Exception
                                        DisplayMessage(Err,"Problem generating transaction:" & vbCrLf & bi.WriteCSVLine(Me.FileFormat),MsgBoxStyle.Critical)
                                        mbTransactionsOK = False
                                        Exit Sub
                                    End Try
                            End Select
                        Loop
                End Select
            Next i 
            ' Reached only after every item finished without error.
            mbTransactionsOK = True
        End Sub
        ''' <summary>
        ''' Determines the amount effective on this BI on this date, taking 
        ''' variable amounts into account
        ''' </summary>
        Private Function GetAmount(BI As clsBudgetItem, dThis As DateTime) As String
            ' Week of month counts days 1-7 as week 1 and 8-14 as week 2, and so on, so days 29-31
            ' are week 5. An exact match with WeekOfMonth picks Amount2. Otherwise LastWeekOfMonth
            ' picks it when adding 7 days reaches the next month: the 25th of a 30-day month
            ' qualifies, the 23rd does not.
            Dim intWeekOfMonth As Integer
            Dim intMonth As Integer

            GetAmount = ""
            If BI.VariableAmount Then
                intWeekOfMonth = CInt(Int((dThis.Day - 1) / 7) + 1)
                intMonth = dThis.Month
                ' WeekOfMonth is a week number as text, or "L" for the last such weekday of the
                ' month, the one a week before the next month.
                If BI.WeekOfMonth = CStr(intWeekOfMonth) Or (BI.WeekOfMonth = "L" And dThis.AddDays(7).Month <> intMonth) Then
                    Return BI.Amount2
                ElseIf BI.LastWeekOfMonth Then
                    If dThis.AddDays(7).Month <> intMonth Then
                        Return BI.Amount2
                    End If
                End If
            End If
            Return BI.Amount
        End Function

        Private Function GetNext(ByVal dThis As DateTime, ByVal BI As clsBudgetItem, ByVal dEnd As DateTime) As DateTime
            ' Returns the schedule date that follows dThis. dEnd is used only by the O case, which
            ' GenerateTransactions never reaches because it leaves its loop first for one-time
            ' items.
            Dim DayOff As Integer
            Dim dTry As DateTime
            Dim dReturn As DateTime
            Dim i As Integer
            Dim d2 As DateTime
            Dim mo As Integer
            Dim yr As Integer

            If BI.FreqMultiplier < 1 Then
                Err.Raise(1000, "clsBudgetItems.GetNext", "Frequency multiplier " & BI.FreqMultiplier & " invalid")
            End If

            Select Case BI.Frequency
                Case "O"
                    'if frequency is ONE-TIME then return end date +1
                    dReturn = dEnd.AddDays(1)
                Case "D"
                    dReturn = dThis.AddDays(BI.FreqMultiplier)
                Case "W"
                    dReturn = dThis.AddDays(7 * BI.FreqMultiplier)
                Case "M"
                    ' Keeps the same weekday and occurrence number, such as the third Tuesday, in
                    ' the month that lies the multiplier's number of months ahead.
                    If BI.SameWeekAndDay = True Then
                        'e.g every 2nd Tuesday
                        yr = dThis.Year
                        ' Month overflow folds into later years: month 11 plus 3 gives month 2 of
                        ' the next year.
                        mo = dThis.Month + BI.FreqMultiplier
                        Do While mo >= 13
                            mo = mo - 12
                            yr = yr + 1
                        Loop
                        ' These month/day/year strings are read by DateTime.Parse under the
                        ' current culture, as are the other date strings in this file.
                        d2 = DateTime.Parse(CStr(mo) & "/" & "1/" & CStr(yr))
                        ' DayOfWeek counts Sunday as 0, and the difference taken mod 7 is how many
                        ' days after the 1st the first matching weekday falls. For a Tuesday (2)
                        ' and a month starting on Thursday (4), -2 becomes 5, so the first Tuesday
                        ' is the 6th.
                        dayoff = dThis.DayOfWeek - d2.DayOfWeek
                        If dayoff < 0 Then
                            dayoff = dayoff + 7
                        End If
                        dTry = DateTime.Parse(CStr(mo) & "/" & CStr(1 + dayoff) & "/" & CStr(yr))
                        If BI.LastWeekOfMonth = True Then
                            ' Steps forward a week at a time until the month changes, then back
                            ' one week, landing on the month's final matching weekday.
                            Do Until dTry.Month <> mo
                                dTry = dTry.AddDays(7)
                            Loop
                            dTry = dTry.AddDays(-7)
                        Else
                            ' Adds as many weeks as the item's start date was past its month's first
                            ' matching weekday. A start on day 16 gives Int(15/7) = 2, so a first
                            ' Tuesday on the 6th becomes the third Tuesday on the 20th. A fifth
                            ' weekday stops at the month's last one where the month has no fifth.
                            For i = Int((DateTime.Parse(BI.StartDate).Day - 1) / 7) To 1 Step -1
                                If dTry.AddDays(7).Month <> mo Then Exit For
                                dTry = dTry.AddDays(7)
                            Next i
                        End If
                        dReturn = dTry
                    Else
                        ' AddMonths keeps the day of month but clamps it to the target month's
                        ' length, and the clamped day carries forward. A 31st becomes the 30th in
                        ' a 30-day month and stays the 30th after that.
                        dReturn = dThis.AddMonths(BI.FreqMultiplier)
                    End If
                Case "Y"
                    ' AddYears turns 29 February into 28 February in years without that day.
                    dReturn = dThis.AddYears(BI.FreqMultiplier)
                Case Else
                    Err.Raise(1000, "clsBudgetItems.GetNext", "Frequency " & BI.Frequency & " invalid")
            End Select
            Return dReturn
        End Function

    End Class
    ''' <summary>
    ''' Cents are built by joining the whole-number text with exactly two decimal digits and
    ''' converting once with CInt, so no floating-point rounding enters. Once IsNumber accepts the
    ''' text, "123" gives 12300 and "123.4" gives 12340. Values above 21474836.47 exceed Integer and
    ''' raise error 1004.
    ''' </summary>
    Public Shared Function GetCents(ByVal szValue As String) As Integer
        'Given a string number like "123.45", returns integer cents, eg 12345
        'We also have to handle things like 1,234.56 and $123.45 and allow for no decimal portion
        Dim Strings() As String
        Dim intRetVal As Integer
        Dim i As Integer
                   
        szValue = Trim(szValue)
        If szValue = "" Then
            'Any empty string  is not an error 
            Return 0
        End If
        ' Text that IsNumber rejects raises error 1001 before any splitting.
        If Not IsNumber(szValue) Then
            Err.Raise(1001, "GetCents", "Illegal character in number: " & szValue)
        End If

        ' A second decimal point raises error 1002.
        i = InStr(szValue, ".")
        If i > 0 Then
            i = InStr(i + 1, szValue, ".")
            If i > 0 Then
                Err.Raise(1002, "GetCents", "Too many decimal points in number " & szValue)
            End If
        End If
        ' The appended "." makes Strings(1) exist even without a decimal point, so "123" splits
        ' into "123" and "" and receives "00" as its cents.
        Strings = Split(szValue & ".", ".")
        If UBound(Strings) > 2 Then
            Err.Raise(1002, "GetCents", "Too many decimal points in number " & szValue)
        End If
        'padd the two halves as necessary
        Select Case Len(Trim(Strings(1)))
            Case 0
                'no cents
                Strings(1) = "00"
            Case 1
                'tenths only
                Strings(1) = Strings(1) & "0"
            Case 2
                'cents only
            Case Else
                '3 or more digits to right of decimal point = error
                Err.Raise(1003, "GetCents", "Too many digits to right of decimal point")
        End Select
                      
        Try
            intRetVal = CInt(Strings(0) & Strings(1))
        Catch
            Err.Raise(1004, "GetCents", "Value too large")
        End Try
        Return (intRetVal)
    End Function

    ''' <summary>
    ''' Inserts a point before the last two digits of the integer's text: 5 gives ".05" and 0 gives
    ''' ".00". Values under one hundred cents have no digit before the point.
    ''' </summary>
    Public Shared Function MakeCents(ByVal intValue As Integer) As String
        ' Given a whole number like 12345, returns a string like "123.45"
        Dim i As Integer
        Dim Ret As String
        Dim MyString As String = CStr(intValue)

        ' The digits of a negative amount are formatted without the sign, so -5 gives "-.05".
        If intValue < 0 Then Return "-" & MakeCents(-intValue)
        i = Len(Trim(MyString))
        Select Case i
            Case 0
                Ret = ".00"
            Case 1
                Ret = ".0" & MyString
            Case 2
                Ret = "." & MyString
            Case Is > 2
                Dim szCents, szDollars As String
                szDollars = Left(MyString, Len(MyString) - 2)
                szCents = Right(MyString, 2)
                Ret = szDollars & "." & szCents
            Case Else
                Ret = ".00"
        End Select
        Return (Ret)
    End Function
End Class
