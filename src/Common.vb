Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.IO

Public Module Common
    ''' <summary>
    ''' Used as the title of every message box that DisplayMessage shows.
    ''' </summary>
    Public Const APPNAME As String = "Budget Planner"
    Public Const APPVERSION As String = "010"
    Public Const VER10 As String = "{EC10DB8D-E615-4ff5-9072-D65080685E1A}"
    Public Const DATEHOST As String = "{E8DD748B-765C-46a7-9025-1E833438D95C}"
    Public Const REGKEY1 As String = "{2715A4A7-40F5-460f-95B8-37927AB88248}"
    Public Const REGKEY2 As String = "{E768E0DE-EFC7-4fb8-A526-5384E5FC1F2F}"
    Public Const REGKEYAPPID2 As String = "{1DB3B212-5EC6-43ab-8908-D421E8CD1B3A}"
    Public Const REGKEYTYPELIB2 As String = "{D7E9CD45-DF03-419b-8621-C96D1ADD5718}"
    Public Const ACCOUNTDATA10 As String = "{55C01406-0154-4512-AF8F-84646DD3509F}"
    ''' <summary>
    ''' Extensions are stored without the leading period, and OPENFILEDIALOGFILTER spells out the
    ''' same two as "*.acnt" and "*.bud".
    ''' </summary>
    Public Const ACCOUNTFILEXTENSION As String = "acnt"
    Public Const ACCOUNTFORM As String = "Account"
    Public Const SLAVEACCOUNTFORM As String = "SlaveAccount"
    Public Const BUDGETDATA10 As String = "{573E651D-7FB6-47b0-8389-DEA930ED0280}"
    Public Const BUDGETFILEXTENSION As String = "bud"
    Public Const BUDGETFORM As String = "Budget"
    ''' <summary>
    ''' Kept as text like the other constants, so it must be converted before it is used as a
    ''' number.
    ''' </summary>
    Public Const MINDATECOLWIDTH As String = "70"
    ''' <summary>
    ''' Uses the FileDialog filter format of description and pattern pairs joined by bars, with
    ''' several patterns in one entry separated by semicolons.
    ''' </summary>
    Public Const OPENFILEDIALOGFILTER As String = "Account & Budget Files (*.acnt, *.bud)|*.acnt; *.bud|View All Files (*.*)|*.*"
    Public Const TT_AUTOMATIC As String = "A"
    Public Const TT_BUDGET As String = "B"
    Public Const TT_DEPOSIT As String = "D"
    Public Const TT_MANUAL As String = "M"
    Public Const TT_OTHER As String = "O"
    Public Const TT_POS As String = "P"
    Public Const TT_TRANSFER As String = "X"
    Public Const TT_VOID As String = "V"
    Public Const TT_WITHDRAW As String = "W"
    ''' <summary>
    ''' Joins all nine single-letter TT_ codes above into one string, so a letter can be checked
    ''' against every transaction type at once.
    ''' </summary>
    Public Const TT_TYPES As String = "ABDMPXVWO"
    Public Const RF_ONCE As String = "O"
    Public Const RF_DAILY As String = "D"
    Public Const RF_WEEKLY As String = "W"
    Public Const RF_MONTHLY As String = "M"
    Public Const RF_YEARLY As String = "Y"
    Public Const RFN_ONCE As String = "Once"
    Public Const RFN_DAILY As String = "Daily"
    Public Const RFN_WEEKLY As String = "Weekly"
    Public Const RFN_MONTHLY As String = "Monthly"
    Public Const RFN_YEARLY As String = "Yearly"
    Public Const RFN_DAYS As String = "Days"
    Public Const RFN_WEEKS As String = "Weeks"
    Public Const RFN_MONTHS As String = "Months"
    Public Const RFN_YEARS As String = "Years"
    ''' <summary>
    ''' The empty value means no RV_ option is set, beside the numbered choices 1 to 4 and "L".
    ''' </summary>
    Public Const RV_NONE As String = ""
    Public Const RV_1 As String = "1"
    Public Const RV_2 As String = "2"
    Public Const RV_3 As String = "3"
    Public Const RV_4 As String = "4"
    Public Const RV_LAST As String = "L"
    Public Const BICOLHEAD_START As String = "Start"
    Public Const BICOLHEAD_END As String = "End"
    Public Const BICOLHEAD_TYPE As String = "Type"
    Public Const BICOLHEAD_HOWOFTEN As String = "How Often"
    Public Const BICOLHEAD_DAYSAFTER As String = "Days After"
    Public Const BICOLHEAD_DESCRIPTION As String = "Description"
    Public Const BICOLHEAD_AMOUNT As String = "Amount"
    Public Const BICOLHEAD_COMMENTS As String = "Comments"
    Public Const BICOLHEAD_AVOIDSATURDAY As String = "Avoid Saturday"
    Public Const BICOLHEAD_AVOIDSUNDAY As String = "Avoid Sunday"
    Public Const BICOLHEAD_SAMEWEEKandDAY As String = "Same Week & Day"
    Public Const BICOLHEAD_LASTWEEKOFMONTH As String = "Last Week of Month"
    Public Const BICOLHEAD_VAR As String = "Var?"
    Public Const BICOLHEAD_WEEKOFMONTH As String = "Week of Month"
    Public Const BICOLHEAD_VARAMOUNT As String = "Var Amount"
    Public Const BICOLHEAD_FLAGSANDVARIABLE As String = "Options / Variable Amount"
    Public Const ATCOLHEAD_TRANSACTION As String = "Transaction"
    Public Const ATCOLHEAD_DATE As String = "Date"
    Public Const ATCOLHEAD_CHECKNO As String = "Check No."
    Public Const ATCOLHEAD_TYPE As String = "Type"
    Public Const ATCOLHEAD_DESCRIPTION As String = "Description"
    Public Const ATCOLHEAD_AMOUNT As String = "Amount"
    Public Const ATCOLHEAD_CHECKED As String = "Checked"
    Public Const ATCOLHEAD_OFF As String = "Off"
    Public Const ATCOLHEAD_CHECKEDOFF As String = "Checked Off"
    Public Const ATCOLHEAD_BALANCE As String = "Balance"
    Public Const ATCOLHEAD_COMMENTS As String = "Comments"
    Public Const BAR As String = "|"
    Public Const BSLASH As String = "\"
    Public Const COMMA As String = ","
    Public Const DASH As String = "-"
    Public Const DOUBLESLASH As String = "//"
    Public Const EMPTYSTRING As String = ""
    Public Const LANDSCAPE As String = "Landscape"
    Public Const PERIOD As String = "."
    Public Const PORTRAIT As String = "Portrait"
    Public Const QUOTE As String = """"
    Public Const QSQ As String = """ """
    ''' <summary>
    ''' The separator is a tab character.
    ''' </summary>
    Public Const SEPCHAR10 As String = vbTab
    Public Const SLASH As String = "/"
    Public Const SPACE As String = " "
    Public Const UPPERCASELETTERS As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"

    ''' <summary>
    ''' These module-level objects are created when the module is first used and are shared by every
    ''' form through the module.
    ''' </summary>
    Public ATClass As New clsATClass
    Public BIClass As New clsBIClass
    ''' <summary>
    ''' Now.Date is read once, at module start-up, so the value keeps the time-free date of that
    ''' moment until it is reassigned.
    ''' </summary>
    Public gdExpirationDate As Date = Now.Date
    Public gbNonExpiring As Boolean = False
    Public gFindAndReplace As New clsFindAndReplace
    Public gAcntSortOptions As SORT_OPTIONS
    ''' <summary>
    ''' Declared without New, so this stays Nothing until something assigns a list to it.
    ''' </summary>
    Public gMRUList As clsMRUList
    Public gSettings As New clsSettings

    Public Enum BIMODE As Integer 'Elements MUST be set sequentially starting at 0
        ALL
        DISABLED
        CATEGORY
        NORMAL
    End Enum
    Public Enum COLWIDTH
        FIT
        RESET
        RESTORE
        SAVE
    End Enum
    Public Enum FRMode
        FIND
        REPLACE
    End Enum
    'This enum specifies the number of rows selected and if a text box which
    'has focus is part of the selection.  If the text box is part of the selection,
    'then certain functions should NOT be available.  Note: ONE_ROW is available
    'for row advance functions, but NOT for special characters.
    Public Enum SELECTED_ITEM_STATUS
        NONE
        TEXT_BOX
        ONE_ROW
        ONE_ROW_AND_TEXT_BOX
        TWO_OR_MORE_ROWS
        TWO_OR_MORE_ROWS_AND_TEXT_BOX
    End Enum

    Public Enum SORT_OPTIONS
        FIRST 'Sort First Accounts to the Top
        LAST 'Sort First Accounts at the End
        NONE 'No Sort
    End Enum
    Public Enum SORT_ORDER
        DATE_MMDDYYYY   'used to sort Budget Items in Detail Grid (continued)
        DATE_YYYYMMDD
        DESCRIPTION_COMMENTS
        CATEGORY
        NONE
        ROW
    End Enum
    ''' <summary>
    ''' Budget item sort preference kept in gSettings.BISortPreference; each value equals its
    ''' SORT_ORDER counterpart.
    ''' </summary>
    Public Enum BISortOrder
        MMDDYYYY = SORT_ORDER.DATE_MMDDYYYY
        YYYYMMDD = SORT_ORDER.DATE_YYYYMMDD
        RowOrder = SORT_ORDER.ROW
    End Enum

    ''' <summary>
    ''' Builds the message, writes it to the trace when tracing is on, and returns the user's button
    ''' choice so callers using Yes/No or similar styles can branch on it.
    ''' </summary>
    Public Function DisplayMessage(ByRef E As ErrObject, ByVal szMessage As String, ByVal S As MsgBoxStyle) As MsgBoxResult
        'Use this function in FINAL build ONLY
        'Write to log file if requested

        If E Is Nothing Then
            ' With no error object, only the caller's text is traced and shown.
            If gSettings.Trace = True Then Trace.WriteLine(szMessage)
            Return MsgBox(szMessage, S, APPNAME)
        End If

        ' With an error object, the source, number and description are read from the global Err
        ' object and added on a new line, and the same text goes to both the trace and the box.
        If gSettings.Trace = True Then Trace.WriteLine(szMessage & vbCrLf & Err.Source & " Error #" & Err.Number & " " & Err.Description)
        Return MsgBox(szMessage & vbCrLf & Err.Source & " Error #" & Err.Number & " " & Err.Description, S, APPNAME)

    End Function
    ''' <summary>
    ''' With RestoreDefaultDirectory on, this returns the saved folder and otherwise always returns
    ''' My Documents; SaveInitialDirectory writes the saved folder.
    ''' </summary>
    Public Function GetInitialDirectory() As String
        Dim szSavedDLD As String = gSettings.DefaultDirectory

        If gSettings.Trace = True Then Trace.WriteLine("Saved Default Directory: " & szSavedDLD)
        If gSettings.RestoreDefaultDirectory = True Then
            ' An empty saved folder is replaced by My Documents and written back to the settings,
            ' so later calls return that folder.
            If szSavedDLD = EMPTYSTRING Then
                szSavedDLD = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                gSettings.DefaultDirectory = szSavedDLD
            End If
            Return szSavedDLD
        End If

        ' When the setting is off, the stored folder is neither returned nor changed.
        Return My.Computer.FileSystem.SpecialDirectories.MyDocuments
    End Function
    ''' <summary>
    ''' Copies each stored field of a clsPageSetupData onto a new PrintDocument's default page and
    ''' printer settings, so a saved layout can be printed again.
    ''' </summary>
    Public Function GetPageSettings(ByVal PS As clsPageSetupData) As PrintDocument
        'This function is used to reconstruct clsPageSettingsData into a PrintDocument
        'returned by this function
        Dim DP As New PrintDocument

        DP.DefaultPageSettings.PrinterSettings.PrinterName = PS.PrinterName
        DP.DefaultPageSettings.PaperSize = PS.PaperSize
        ' Only the exact text "Landscape" switches orientation, and any other value leaves the new
        ' document's default orientation.
        If PS.Orientation = LANDSCAPE Then
            DP.DefaultPageSettings.Landscape = True
        End If

        ' PrintDocument margins are in hundredths of an inch, so stored margins are scaled by 100;
        ' for example, a value of 0.75 becomes 75.
        DP.DefaultPageSettings.Margins.Bottom = CSng(PS.BottomMargin) * 100
        DP.DefaultPageSettings.Margins.Left = CSng(PS.LeftMargin) * 100
        DP.DefaultPageSettings.Margins.Right = CSng(PS.RightMargin) * 100
        DP.DefaultPageSettings.Margins.Top = CSng(PS.TopMargin) * 100

        DP.DefaultPageSettings.PrinterSettings.Copies = PS.Copies
        DP.DefaultPageSettings.PrinterSettings.PrintRange = PS.PrintRange
        DP.DefaultPageSettings.PrinterSettings.FromPage = PS.FromPage
        DP.DefaultPageSettings.PrinterSettings.ToPage = PS.ToPage

        Return DP

    End Function
    ''' <summary>
    ''' Returns True when every character is a digit, with a plus or minus sign allowed only in the
    ''' first position; "+42" gives True, while "4-2" gives False.
    ''' </summary>
    Public Function IsInteger(ByVal szValue As String) As Boolean
        Dim l As Integer
        Dim index As Integer
        Dim szChar As String
        Dim i As Integer
        Dim bRet As Boolean

        bRet = False  'assume not

        l = Len(szValue)
        For i = 1 To l
            szChar = Mid(szValue, i, 1)
            ' InStr returns 1 for "+", 2 for "-", 3 to 12 for the digits, and 0 for any other
            ' character.
            index = InStr("+-1234567890", szChar)
            'Index must not be zero,
            'Index must be greater than 2, if not the first entry
            If index = 0 Then Exit For
            ' From the second character on, an index below 3 means a sign, which ends the scan
            ' early.
            If i > 1 Then
                If index < 3 Then Exit For
            End If
        Next
        ' After a full pass the loop variable sits at l + 1, and an early exit leaves it at l or
        ' less. An empty string skips the loop with i at 1, so it returns True, and so does a lone
        ' "+" or "-".
        If i = l + 1 Then bRet = True

        Return bRet
    End Function
    ''' <summary>
    ''' Follows the same scheme as IsInteger, but also accepts periods after the first character;
    ''' "-12.5" gives True, and "." or "1.2.3" also give True because the number of periods is not
    ''' counted.
    ''' </summary>
    Public Function IsNumber(ByVal szValue As String) As Boolean
        Dim l As Integer
        Dim index As Integer
        Dim szChar As String
        Dim i As Integer
        Dim bRet As Boolean

        bRet = False  'assume not

        l = Len(szValue)
        For i = 1 To l
            szChar = Mid(szValue, i, 1)
            ' The period sits at index 3, so the later check, which rejects only indexes 1 and 2,
            ' lets a period pass anywhere.
            index = InStr("+-.1234567890", szChar)
            'Index must not be zero,
            'Index must be greater than 2, if not the first entry
            If index = 0 Then Exit For
            If i > 1 Then
                If index < 3 Then Exit For
            End If
        Next
        ' A full pass ends with i at l + 1, and an empty string also returns True here.
        If i = l + 1 Then bRet = True

        Return bRet
    End Function
    ''' <summary>
    ''' Builds a new string in which each character with a code below 32 is replaced by
    ''' szReplacement, or simply dropped when that is left empty; "a" &amp; vbTab &amp; "b" with " "
    ''' gives "a b".
    ''' </summary>
    Public Function RemoveControls(ByVal szText As String, Optional ByVal szReplacement As String = "") As String
        Dim len1, Index, Value As Integer
        Dim szRet As String

        szRet = EMPTYSTRING
        len1 = Len(szText)
        For Index = 1 To len1
            Value = Asc(Mid(szText, Index, 1))
            ' Only codes 0 to 31 count as control characters here, so code 127 and above are
            ' copied through.
            If Value >= 32 Then
                szRet = szRet & Chr(Value)
            Else
                szRet = szRet & szReplacement
            End If
        Next

        Return szRet
    End Function
    ''' <summary>
    ''' Text is passed ByVal, so only the returned string has the characters removed and the
    ''' caller's variable is unchanged.
    ''' </summary>
    Public Function RemoveIllegals(ByVal Text As String, ByVal FileFormat As String) As String
        'Returns Text but with all illegal characters removed.
        'If entire string is illegal, empty string is returned.
        '1.0 format disallows the number sign (#)
        Dim c As String
        Dim sFileFormat As String
        Dim index As Integer
        Dim n As Integer
        Dim i As Integer
        Dim szChar As String

        sFileFormat = FileFormat

        ' Both branches give the same set of characters, so every FileFormat value removes only
        ' "#".
        Select Case sFileFormat
            Case "1.0"
                c = "#"
            Case Else
                c = "#"
        End Select

        Try
            For n = 1 To Len(c)
                szChar = Mid(c, n, 1)
                index = Text.IndexOf(szChar)
                ' IndexOf is repeated after each removal until no copy of the character is left,
                ' so "a##b" becomes "ab".
                Do While index <> -1
                    Text = Text.Remove(index, 1)
                    If Text = EMPTYSTRING Then
                        Return Text
                    End If
                    index = Text.IndexOf(szChar)
                Loop
            Next

            'Remove all control characters
            For i = Len(Text) - 1 To 0 Step -1
                ' The scan runs from the end toward the start, so removing a character never
                ' shifts the positions still waiting to be checked.
                szChar = Text.Substring(i, 1)
                If Asc(szChar) < 32 Then
                    Text = Text.Remove(i, 1)
                    If Text = EMPTYSTRING Then
                        Return Text
                    End If
                End If
            Next
        Catch E As Exception
            ' On an exception the error is shown, and the text is returned as far as it had been
            ' cleaned.
            DisplayMessage(Err, "Error in RemoveIllegals", MsgBoxStyle.Critical)
        End Try

        Return Text
    End Function
    ''' <summary>
    ''' Takes a full file path and stores only its folder, and only when RestoreDefaultDirectory is
    ''' on; "C:\Data\home.bud" stores "C:\Data".
    ''' </summary>
    Public Sub SaveInitialDirectory(ByRef value As String)
        ' A bare file name gives an empty folder, which GetInitialDirectory then replaces with My
        ' Documents.
        If gSettings.RestoreDefaultDirectory = True Then gSettings.DefaultDirectory = System.IO.Path.GetDirectoryName(value)
    End Sub
    ''' <summary>
    ''' Calling this with no argument, or with an empty string, resets the main window's status
    ''' label to "Ready".
    ''' </summary>
    Public Sub Status(Optional ByVal Value As String = EMPTYSTRING)
        If Value <> EMPTYSTRING Then
            If gSettings.Trace = True Then Trace.WriteLine(Value)
            frmBudgetMDI.lblStatus.Text = Value
            ' DoEvents lets the label repaint at once, even when the caller is in the middle of a
            ' long task on the UI thread.
            Application.DoEvents()
        Else
            frmBudgetMDI.lblStatus.Text = "Ready"
            If gSettings.Trace = True Then Trace.WriteLine("Ready")
            Application.DoEvents()
        End If

    End Sub

End Module
