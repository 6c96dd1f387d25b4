Imports System.IO.File
Imports System.IO.StreamReader

''' <summary>
''' Holds the help table HDRs. BuildHelp fills it from a tab-separated file in the startup folder,
''' and GetHelp later reads it to attach help to a form's controls. GetHelp needs BuildHelp to have
''' run first, because HDRs stays Nothing until BuildHelp creates it.
''' </summary>
Public Module HelpCommon

    '---------------------------------------------------------------------------
    '   Class:  clsHelpDataRecord
    '
    ' Purpose:  Holds the Help data for one control or form
    Public Class clsHelpDataRecord

        ' Data fields
        Dim mszControlName As String
        ''' <summary>
        ''' BuildHelp stores the keyword column here with ".htm" appended. GetHelp treats an empty
        ''' or unset value as meaning there is no keyword.
        ''' </summary>
        Dim mHelpKeyword As String
        ''' <summary>
        ''' Topic unless the navigator column names another. GetHelp passes it on only for records
        ''' that also have a keyword.
        ''' </summary>
        Dim mHelpNavigator As HelpNavigator = HelpNavigator.Topic
        ''' <summary>
        ''' BuildHelp stores a full path here, made by joining the startup folder and the file name
        ''' from the data row.
        ''' </summary>
        Dim mszHelpNamespace As String
        Dim mszHelpString As String


        ' Convert from string to HelpNavigator
        Public Function ParseKeyword(ByVal Keyword As String) As HelpNavigator
            ' Enum.Parse is called with ignoreCase True, so "topic" and "Topic" both give
            ' HelpNavigator.Topic. An unknown name throws. BuildHelp's per-row Catch absorbs that
            ' error, so the whole row is dropped.
            Dim T As System.Type = GetType(System.Windows.Forms.HelpNavigator)
            ' Enum.Parse returns an Object, which is converted to HelpNavigator on return.
            Return [Enum].Parse(T, Keyword, True)
        End Function

        Public Sub New()
        End Sub

        ' Properties
        Public Property ControlName() As String
            Get
                Return mszControlName
            End Get
            Set(ByVal Value As String)
                mszControlName = Value
            End Set
        End Property

        Public Property HelpKeyword() As String
            Get
                Return mHelpKeyword
            End Get
            Set(ByVal Value As String)
                mHelpKeyword = Value
            End Set
        End Property

        Public Property HelpNavigator() As HelpNavigator
            Get
                Return mHelpNavigator
            End Get
            Set(ByVal Value As HelpNavigator)
                mHelpNavigator = Value
            End Set
        End Property

        Public Property HelpNamespace() As String
            Get
                Return mszHelpNamespace
            End Get
            Set(ByVal Value As String)
                mszHelpNamespace = Value
            End Set
        End Property

        Public Property HelpString() As String
            Get
                Return mszHelpString
            End Get
            Set(ByVal Value As String)
                mszHelpString = Value
            End Set
        End Property

    End Class

    '---------------------------------------------------------------------------
    '   Class:  clsHelpDataRecords
    '
    ' Purpose:  A collection of clsHelpDataRecord objects
    Public Class clsHelpDataRecords

        ''' <summary>
        ''' A Visual Basic Collection keyed by ControlName. Its string keys compare without regard
        ''' to case, and its integer positions start at 1.
        ''' </summary>
        Dim colThings As New Collection

        '------------------------------------------------
        '   Function:  Default Item(ByVal szkey As String) As clsHelpDataRecord
        '      Input:  Specify string key to find object
        '     Return:  Specified clsHelpDataRecord object
        ' Purpose:  Get item specified by string key
        Default Public ReadOnly Property Item(ByVal szkey As String) As clsHelpDataRecord
            Get
                ' Looks up by the ControlName key given in Add. A key that is not present throws,
                ' so callers check Exists first, as GetHelp does.
                Return colThings.Item(szkey)
            End Get
        End Property

        '------------------------------------------------
        '   Function:  Default Item(ByVal Key As Integer) As clsHelpDataRecord
        '      Input:  Specify integer index of object
        '     Return:  Specified clsHelpDataRecord object
        ' Purpose:  Get item specified by integer index
        Default Public ReadOnly Property Item(ByVal Key As Integer) As clsHelpDataRecord
            Get
                ' Positions start at 1, so Item(1) is the oldest record still in the collection.
                Return colThings.Item(Key)
            End Get
        End Property

        '------------------------------------------------
        '   Function:  Add(ByVal HDR As clsHelpDataRecord) As Boolean
        '      Input:  Item to add
        '     Return:  True if added, False if not
        ' Purpose:  Adds clsHelpDataRecord object to collection
        Function Add(ByVal HDR As clsHelpDataRecord) As Boolean
            ' Don't add records with empty names
            If HDR.ControlName = "" Then Return False
            ' Or names that already exist
            If Exists(HDR.ControlName) Then Return False
            ' The record is stored under its ControlName. That is the same string GetHelp builds,
            ' form code plus control name, when it looks a record up.
            colThings.Add(HDR, HDR.ControlName)
            Return True
        End Function

        '------------------------------------------------
        '   Function:  Clear
        '     Return:  None
        ' Purpose:  Clear the collection
        Sub Clear()
            ' Does exactly what RemoveAll does.
            colThings.Clear()
        End Sub

        '------------------------------------------------
        '   Function:  Contains(ByVal Key As String)
        '      Input:  Specify string key to find object
        '     Return:  True if present
        ' Purpose:  Checks whether an item with key exists in collection.
        Function Contains(ByVal Key As String) As Boolean
            ' Case-insensitive key test, matching how the Collection stores keys.
            Return colThings.Contains(Key)
        End Function

        '------------------------------------------------
        '   Function:  Count() As Integer
        '     Return:  Number of objects in collection
        ' Purpose:  Gets the number of objects in the collection.
        Function Count() As Integer
            Return colThings.Count
        End Function

        ' Same as contains
        Function Exists(ByVal Key As String) As Boolean
            ' Same test as Contains; Add and GetHelp call this name.
            Return colThings.Contains(Key)
        End Function

        Sub New()
        End Sub

        '------------------------------------------------
        '   Function:  Remove(ByVal Key As String) As Boolean
        '      Input:  Specify string key
        '     Return:  True if removed
        ' Purpose:  Removes a clsHelpDataRecord object from the collection
        '           specified by the input string key.
        Function Remove(ByVal Key As String) As Boolean
            ' A missing key raises error 1000 instead of just returning False, so callers must
            ' check first or handle the error.
            If Not colThings.Contains(Key) Then
                Remove = False
                Err.Raise(1000, "clsHelpDataRecords", "Remove:  Cannot remove object " & Key & ".  Object not in collection")
            Else
                colThings.Remove(Key)
                Remove = True
            End If
        End Function

        '------------------------------------------------
        '   Function:  Remove(ByVal Key As Integer) As Boolean
        '      Input:  Specify integer index
        '     Return:  True if removed
        ' Purpose:  Removes a clsHelpDataRecord object from the collection
        '           specified by the input integer key.
        Function Remove(ByVal Key As Integer) As Boolean
            ' The index must lie between 1 and Count. With three records, Remove(3) deletes the
            ' last one, Remove(0) raises 1000 and Remove(4) raises 1003.
            If Key < 1 Then
                Remove = False
                Err.Raise(1000, "clsHelpDataRecords", "Remove:  Cannot remove object " & Key & ".  Integer key must be positive")
            ElseIf colThings.Count >= Key Then
                ' Records after the removed one move down one position, so saved integer indexes
                ' become stale.
                colThings.Remove(Key)
                Remove = True
            Else
                Err.Raise(1003, "clsHelpDataRecords", "Remove:  Cannot remove object " & Key & ". Only " & colThings.Count & "objects in collection.")
                Remove = False
            End If
        End Function

        '------------------------------------------------
        '   Function:  RemoveAll
        '     Return:  none
        ' Purpose:  Removes all objects from the collection.
        Sub RemoveAll()
            colThings.Clear()
        End Sub

    End Class

    '------------------------------------------------
    '  Variable:  Help Data Records
    '   Purpose:  Maintains Help data collection
    Public HDRs As clsHelpDataRecords

    '------------------------------------------------
    '  Constant:  Help keywords
    '   Purpose:  Maps first letter of control name to named help file
    '               Names obtained from help file generator (HTML help workshop)
    '   Note:  Used by frmHelp.  Do not confuse these with HelpData codes
    ' Usage:  Fn = (help keyword) & HDR.ControlName + ".htm"  
    Public Const B_H As String = "B_"
    Public Const A_H As String = "A_"
    Public Const ABIW_H As String = "ABIW_"
    Public Const EBI_H As String = "EBI_"
    Public Const FR_H As String = "FR_"
    Public Const EC_H As String = "EC_"
    Public Const NBW_H As String = "NBW_"
    Public Const O_H As String = "O_"
    Public Const PS_H As String = "PS_"
    Public Const PD_H As String = "PD_"

    '------------------------------------------------
    '   Function:  BuildHelp
    '      Input:  None
    '     Return:  None
    '    Module:  HelpCommon
    '   Purpose:  Build the help database on startup
    Public Sub BuildHelp()

        ' Expected in the application's startup folder, next to the executable.
        Const FNHelp As String = "BPContextHelpData.dat"

        Dim Fields() As String = New String() {""}                  ' Fields from each row
        Dim HDR As clsHelpDataRecord = Nothing                      ' Help data record
        Dim Ret As Boolean                                          ' Return value
        ' The data file is looked for only in the startup folder.
        Dim Path As String = Application.StartupPath + "\" + FNHelp ' Path to check
        Dim sr As System.IO.StreamReader                            ' Stream reader
        Dim strRow As String = ""                                   ' String from file

        ' A new table is made on every call, so calling again throws away earlier records. If the
        ' file is missing, HDRs stays empty rather than Nothing, so GetHelp still runs safely.
        HDRs = New clsHelpDataRecords

        ' Exists here means File.Exists, through the Imports at the top of the file.
        If Exists(Path) Then

            ' Point stream to file
            sr = New System.IO.StreamReader(Path)

            Try
                Using sr
                    Do
                        ' Each row has its own Try. A row that fails, for example with a bad
                        ' navigator name, is skipped and reading goes on with the next line.
                        Try

                            ' Get one row from the file
                            strRow = sr.ReadLine
                            ' At end of file ReadLine returns Nothing, which Visual Basic treats
                            ' as equal to "". Blank lines and the end of the file both skip the
                            ' body, and the loop test then stops on Nothing.
                            If strRow <> "" Then

                                ' Reset return value
                                Ret = False

                                ' Get control name
                                Fields = Split(strRow + StrDup(4, vbTab), vbTab)
                                ' Four tabs were added to the row before Split, so Fields always
                                ' has at least five entries. For example, "Name<TAB>kw" becomes
                                ' "Name","kw","","","","", so indexes 1 to 4 never run past the
                                ' end. Extra columns are ignored.
                                HDR = New HelpCommon.clsHelpDataRecord
                                ' Column 0 is the lookup key: a bare form code for a form's own
                                ' row, or form code plus control name for a control.
                                Dim wrk As String = Trim(Fields(0))
                                If wrk <> "" Then

                                    ' Control name
                                    HDR.ControlName = wrk

                                    ' Help keyword
                                    wrk = Trim(Fields(1))
                                    If wrk <> "" Then
                                        ' The keyword column holds a page name without its
                                        ' extension; ".htm" is added here.
                                        HDR.HelpKeyword = wrk + ".htm"
                                        ' Ret becomes True if any one of columns 1 to 4 is filled
                                        ' in. A row with only a name is never added.
                                        Ret = True
                                    End If

                                    ' Help navigator
                                    wrk = Trim(Fields(2))
                                    If wrk <> "" Then
                                        ' Throws on an unknown name, which sends control to the
                                        ' per-row Catch and discards this row.
                                        HDR.HelpNavigator = HDR.ParseKeyword(wrk)
                                        Ret = True
                                    End If

                                    ' Help string
                                    wrk = Trim(Fields(3))
                                    If wrk <> "" Then
                                        HDR.HelpString = wrk
                                        Ret = True
                                    End If

                                    ' Help namespace  (.dll file)
                                    wrk = Trim(Fields(4))
                                    If wrk <> "" Then
                                        ' The file name is turned into a full path in the startup
                                        ' folder.
                                        HDR.HelpNamespace = Application.StartupPath + "\" + wrk
                                        Ret = True
                                    End If

                                    ' Got a valid set of data
                                    If Ret Then
                                        ' Add refuses duplicate names, including ones that differ
                                        ' only in case, so the first row for a name wins.
                                        If HDRs.Add(HDR) Then
                                            If gSettings.Trace Then
                                                Trace.WriteLine("HDR added: " + HDR.ControlName + " """ + HDR.HelpKeyword + """ """ + HDR.HelpNavigator.ToString + """ """ + HDR.HelpString + """ """ + HDR.HelpNamespace + """")
                                            End If
                                        Else
                                            If gSettings.Trace Then
                                                Trace.WriteLine("HDR failed to add: " + strRow)
                                            End If
                                        End If
                                    End If

                                End If

                            End If

                        Catch
                        End Try
                    Loop While strRow IsNot Nothing
                End Using
            Catch
            Finally
                ' Runs whether or not reading failed. Errors from outside the per-row Try are
                ' swallowed by the empty Catch above.
                sr.Close()
            End Try
        Else

            ' A missing file is only traced. The program goes on with an empty help table.
            If gSettings.Trace Then
                Trace.WriteLine("HelpCommon:BuildHelp: File " + Path + " is missing.")
            End If

        End If

    End Sub

    '------------------------------------------------
    '   Function:  GetHelp
    '      Input:  Form code, Form, HelpProvider
    '     Return:  None
    '    Module:  HelpCommon
    '   Purpose:  Assign the help data of the form's controls to the HelpProvider
    Public Sub GetHelp(ByVal FormCode As String, ByRef F As Form, ByRef HP1 As HelpProvider)

        Dim C As Control = Nothing
        Dim HDR As clsHelpDataRecord
        Dim Key As String

        ' The form's own row, keyed by the bare FormCode, supplies the help file for the whole
        ' HelpProvider. Without that row no control on the form gets help.
        If HDRs.Exists(FormCode) Then
            ' Just assign the help namespace from the form
            HP1.HelpNamespace = HDRs(FormCode).HelpNamespace
            If gSettings.Trace Then Trace.WriteLine(F.Name + ":""" + FormCode + """ """ + HP1.HelpNamespace + """")

            ' Only the form's direct child controls are visited.
            For Each C In F.Controls

                ' For example, FormCode "X" and a control named "btnOK" give the key "XbtnOK".
                Key = FormCode + C.Name
                If HDRs.Exists(Key) Then
                    HDR = HDRs(Key)
                    ' May not add keyword data.  Just full help string
                    If HDR.HelpKeyword <> "" Then
                        HP1.SetHelpKeyword(C, HDR.HelpKeyword)
                        HP1.SetHelpNavigator(C, HDR.HelpNavigator)
                    End If
                    ' Always set for a matched control, even when the record has no string.
                    HP1.SetHelpString(C, HDR.HelpString)
                    If gSettings.Trace Then Trace.WriteLine(F.Name + ":" + C.Name + " """ + HP1.GetHelpKeyword(C) + """ """ + HP1.GetHelpNavigator(C).ToString + """ """ + HP1.GetHelpString(C) + """ """ + CStr(HP1.GetShowHelp(C)) + """")
                End If
            Next
        Else
            If gSettings.Trace Then Trace.WriteLine("No help namespace for " + F.Name + " (" + FormCode + ")")
        End If

    End Sub


End Module
