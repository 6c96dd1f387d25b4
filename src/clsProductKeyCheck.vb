Option Explicit On

''' <summary>
''' Class implementing logic to check a code key
''' </summary>
''' <remarks></remarks>
Public Class clsProductKeyCheck

    Private Const EMPTYSTRING As String = ""

    ''' <summary>
    ''' When this is non-empty, the first characters picked from the key must equal it.
    ''' </summary>
    Private mszAppVersion As String = ""    ' Should be blank if none set
    Private mszInput As String = ""
    ''' <summary>
    ''' 1-based character positions in the entered key. The characters they pick form the string
    ''' that is tested, in map order.
    ''' </summary>
    Private mintMap() As Integer
    ''' <summary>
    ''' The expected remainder when the sum of the tested character codes is divided by 100.
    ''' </summary>
    Private mintValue As Integer = 0
    Private mbUniqueOnly As Boolean = False

    ReadOnly Property Key() As String
        Get
            Return Me.mszInput
        End Get
    End Property

    ''' <summary>
    ''' Checks whether a Code Key is consistent.
    ''' returns True if the key is good
    ''' </summary>
    ''' <param name="Title"></param>
    ''' <param name="Prompt"></param>
    ''' <param name="Value"></param>
    ''' <param name="Map"></param>
    ''' <param name="Unique"></param>
    ''' <param name="AppVersion"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetKey(ByVal Title As String, ByVal Prompt As String, _
                           ByVal Value As Integer, ByVal Map() As Integer, _
                           ByVal Unique As Boolean, Optional ByVal AppVersion As String = "") _
                        As Boolean
        ' Routine to check whether a Code Key is consistent.
        ' returns true of the key is good
        mintValue = Value
        ' Stores the rules in fields for CK, then asks the user with InputBox. Any exception from
        ' CK clears the stored key and returns False.
        mintMap = Map
        mbUniqueOnly = Unique
        mszAppVersion = AppVersion
        mszInput = ""
        ' Get the token from the user
        Try
            ' InputBox returns an empty string when the user cancels, and CK rejects an empty key.
            mszInput = InputBox(Prompt, Title, "", 0)
        Catch
            mszInput = ""
        End Try
        ' Check the value
        Try
            GetKey = CK()
        Catch
            mszInput = ""
            GetKey = False
        End Try
    End Function

    ''' <summary>
    ''' Checks whether a Code Key is consistent.
    ''' Returns true if the key is good
    ''' </summary>
    ''' <param name="Key"></param>
    ''' <param name="Value"></param>
    ''' <param name="Map"></param>
    ''' <param name="Unique"></param>
    ''' <param name="AppVersion"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckKey(ByVal Key As String, _
                             ByVal Value As Integer, ByVal Map() As Integer, _
                           ByVal Unique As Boolean, Optional ByVal AppVersion As String = "") _
                        As Boolean
        ' Routine to check whether a Code Key is consistent.
        ' Returns True if the key is good
        mszInput = Key
        ' Runs the same check as GetKey without the prompt. Exceptions from CK are not caught
        ' here.
        mintValue = Value
        mintMap = Map
        mbUniqueOnly = Unique
        mszAppVersion = AppVersion
        CheckKey = CK()
    End Function

    ''' <summary>
    ''' Returns success or failure
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CK() As Boolean
        Dim c As Integer
        Dim x As Integer
        Dim i As Integer
        Dim n As Integer
        Dim j As Integer
        Dim k As Integer
        Dim test As String = ""
        Dim tempstr As String
        Dim tempchr As String
        Dim tempval As Object

        c = Len(mszAppVersion)

        ' The key is uppercased and trimmed first, so an AppVersion that contains lower-case
        ' letters can never match the prefix.
        tempstr = Trim(UCase(mszInput))
        i = Len(tempstr)

        'test for empty
        If tempstr = EMPTYSTRING Then
            Return False
        End If

        ' Pick the characters named by the map
        Try
            ' A position past the end of the key returns False. A Nothing map, or a position of 0
            ' or less, makes UBound or Mid throw, and the Catch turns that into False.
            For x = 0 To UBound(mintMap)
                n = mintMap(x)
                If i < n Then
                    Return False
                End If
                test = test & Mid(tempstr, n, 1)
            Next x
        Catch
            Return False
        End Try

        ' Only letters and digits are allowed
        For j = 1 To Len(test)

            If InStr("0123456789ABCDEFGHIJKLMNPQRSTUVWXYZ", Mid(test, j, 1)) _
                = 0 Then

                Return False
            End If

        Next

        'CONFIRM PROPER PREFIX
        If c > 0 Then
            ' The prefix is compared against the picked characters, not against the raw key.
            If Left(test, c) <> mszAppVersion Then
                Return False
            End If

            'need to test for only prefix
            If Len(test) = c Then
                ' A key made only of the prefix is accepted only when Value is 0.
                If mintValue <> 0 Then
                    Return False
                End If
                Return True
            End If

            test = Trim(Mid(test, c + 1))
        End If

        If test = EMPTYSTRING Then
            Return False
        End If

        'test for unique if needed
        If mbUniqueOnly = True Then
            ' Any character that appears twice in the text left after the prefix fails the key.
            For j = 1 To Len(test) - 1
                tempchr = Mid(test, j, 1)
                For k = j + 1 To Len(test)
                    If tempchr = Mid(test, k, 1) Then Return False
                Next
            Next
        End If

        ' The sum of the character codes must match the value (mod 100)
        tempval = 0
        For j = 1 To Len(test)
            tempval = tempval + Asc(Mid(test, j, 1))
        Next
        ' Only the text after the prefix is summed. For example, "AB" sums to 65 + 66 = 131, and
        ' 131 Mod 100 is 31, so Value must be 31.
        If tempval Mod 100 <> mintValue Then Return False
        Return True

    End Function
End Class
