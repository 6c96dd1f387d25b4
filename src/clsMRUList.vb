Option Explicit On

Partial Public Class clsMRUList

    Private mFileMenuItem As ToolStripMenuItem ' The File menu item, containing the MRUs
    ''' <summary>
    ''' Upper bound on entries; MaxItems clamps it to 1 to 100, but the constructor takes the saved
    ''' setting as it is.
    ''' </summary>
    Private mintMaxMRUs As Integer
    ''' <summary>
    ''' Number of valid entries at the front of maszMRUList; the array can be longer after the
    ''' constructor's split.
    ''' </summary>
    Private mintMRUCount As Integer = 0 ' Default
    Private maszMRUList() As String = " ".Split() 'default

    '----------------------------------------------------------------
    Public Sub AddRecentFile(ByVal szFilename As String)

        Dim intCounter As Integer
        Dim szMRU As String = ""
        Dim szTemp As String = ""
        Dim i As Integer = 0

        szMRU = szFilename.ToLower

        For intCounter = 1 To mintMRUCount
            If szMRU = maszMRUList(intCounter - 1).ToLower Then
                i = intCounter
                Exit For
            End If
        Next intCounter

        ' If the file is already in the list, move it up
        If i > 0 Then
            ' No shift is needed when the match is already the last entry.
            If i < mintMRUCount AndAlso mintMRUCount > 1 Then
                For intCounter = i + 1 To mintMRUCount
                    maszMRUList(intCounter - 2) = maszMRUList(intCounter - 1)
                Next intCounter
            End If
            mintMRUCount -= 1
            If mintMRUCount > 0 Then
                ReDim Preserve maszMRUList(0 To (mintMRUCount - 1))
            End If
        End If

        ' Reached when the list is empty, either at the start or after the match was its only
        ' entry; the array is rebuilt to a single slot.
        If mintMRUCount = 0 Then
            ReDim maszMRUList(0 To 0)
            mintMRUCount = 1
            maszMRUList(0) = szFilename
        Else

            mintMRUCount += 1
            If mintMRUCount > mintMaxMRUs Then
                mintMRUCount = mintMaxMRUs
            End If
            ReDim Preserve maszMRUList(0 To (mintMRUCount - 1))
            For intCounter = mintMRUCount - 1 To 1 Step -1
                maszMRUList(intCounter) = maszMRUList(intCounter - 1)
            Next intCounter
            maszMRUList(0) = szFilename
        End If

        ' The "|" after each name makes the constructor's split end in an empty element, and that
        ' element stops its count.
        If mintMRUCount > 0 Then
            For intCounter = 1 To mintMRUCount
                szTemp = szTemp & maszMRUList(intCounter - 1) & "|"
            Next intCounter
        Else
            szTemp = ""
        End If
        gSettings.MRUs = szTemp


        UpdateMRUList()

    End Sub
    '----------------------------------------------------------------
    Public Sub ClearMRUList()

        ReDim maszMRUList(0 To 0)
        maszMRUList(0) = ""
        mintMRUCount = 0

        gSettings.MRUs = ""

        UpdateMRUList()

    End Sub
    '----------------------------------------------------------------
    Public Sub DeleteItem(ByVal szFilename As String)

        Dim intCounter As Integer
        Dim szTemp As String = ""
        Dim szMRU As String = ""
        Dim i As Integer = 0

        szMRU = szFilename.ToLower

        For intCounter = 1 To mintMRUCount
            If szMRU = maszMRUList(intCounter - 1).ToLower Then
                i = intCounter
                Exit For
            End If
        Next intCounter

        ' If the file is in the list, remove it
        If i > 0 Then
            If i < mintMRUCount AndAlso mintMRUCount > 1 Then
                For intCounter = i + 1 To mintMRUCount
                    maszMRUList(intCounter - 2) = maszMRUList(intCounter - 1)
                Next intCounter
            End If

            mintMRUCount -= 1
            If mintMRUCount > 0 Then
                ReDim Preserve maszMRUList(0 To (mintMRUCount - 1))
            End If
        End If

        If mintMRUCount > 0 Then
            For intCounter = 1 To mintMRUCount
                szTemp = szTemp & maszMRUList(intCounter - 1) & "|"
            Next intCounter
        Else
            szTemp = ""
        End If
        gSettings.MRUs = szTemp

        UpdateMRUList()


    End Sub
    '----------------------------------------------------------------
    Public Property MaxItems() As Integer
        Get
            Return mintMaxMRUs
        End Get
        Set(ByVal value As Integer)

            ' Maximum 100
            If value > 100 Then value = 100

            ' Minimum 1
            If value < 1 Then value = 1

            mintMaxMRUs = value
            If mintMaxMRUs < mintMRUCount Then
                ReDim Preserve maszMRUList(0 To (mintMaxMRUs - 1))
                mintMRUCount = mintMaxMRUs
                UpdateMRUList()
            End If

        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the list from the saved setting: "a|b|" splits into a, b and an empty string, and
    ''' counting stops at that empty element, giving two entries. A setting without "|" leaves the
    ''' list empty.
    ''' </summary>
    Public Sub New(ByVal FileMenuItem As ToolStripMenuItem)
        Dim szMRUs As String = ""

        mFileMenuItem = FileMenuItem

        mintMaxMRUs = gSettings.MaxMRUs
        szMRUs = gSettings.MRUs

        If gSettings.Trace Then Trace.WriteLine("MRU list: " & szMRUs)

        mintMRUCount = 0
        If szMRUs.Contains("|") Then
            maszMRUList = szMRUs.Split("|"c)
            Do Until maszMRUList(mintMRUCount) = ""
                mintMRUCount += 1
            Loop
        End If

        UpdateMRUList()

    End Sub
End Class
