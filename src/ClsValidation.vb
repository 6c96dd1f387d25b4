Option Explicit On
Imports Microsoft.Win32
''' <summary>
''' Handles product key entry and the installation licence checks in the local machine registry.
''' EnterProductKey prompts again until a key is valid or the user gives an empty key, then writes
''' marker values under a class key. ValidateInstall later compares those values to set
''' gbNonExpiring. ValidateInstall checks that the expected keys exist, matches a version
''' identifier, rebuilds an install date from chosen characters of a registry value, and tests
''' install date plus 61 days against today. In non-quiet mode each failure raises a numbered error
''' instead of only returning False.
''' </summary>
Public Class ClsValidation

    Public Sub New()
        MyBase.new
    End Sub
    Public Sub EnterProductKey()

        Dim ioStartPositions() As Integer = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}

        Dim pClsKey As clsProductKeyCheck = New clsProductKeyCheck

        Dim bKeyIsValid As Boolean = False
        Dim szKey As String = ""
        ' Ends when the key validates or the returned key is empty; an exception leaves szKey at
        ' its previous value, which is empty on the first pass, so a failure then also ends the
        ' loop.
        Do
            Try
                Dim szPrompt As String = "Product Key? "
                Dim szTitle As String = "Enter Product Key"
                bKeyIsValid = pClsKey.GetKey(szTitle, szPrompt, 44, ioStartPositions, True, "010")
                szKey = pClsKey.Key
            Catch
            End Try
        Loop Until szKey = "" Or bKeyIsValid

        If bKeyIsValid Then
            Dim objErr As ErrObject = Nothing
            Try
                Dim pkMyProgramCLSID As RegistryKey
                ' CreateSubKey opens the key or creates it; the two values written here are
                ' exactly what ValidateInstall compares to switch off expiry, and writing under
                ' LocalMachine needs administrative rights.
                pkMyProgramCLSID = Registry.LocalMachine.CreateSubKey("SOFTWARE\Classes\CLSID\{E768E0DE-EFC7-4fb8-A526-5384E5FC1F2F}", RegistryKeyPermissionCheck.ReadWriteSubTree)
                Dim pkMyProgramTypeLib As RegistryKey
                pkMyProgramTypeLib = pkMyProgramCLSID.CreateSubKey("TypeLib", RegistryKeyPermissionCheck.ReadWriteSubTree)
                pkMyProgramCLSID.SetValue("AppID", "{1DB3B212-5EC6-43ab-8908-D421E8CD1B3A}")
                pkMyProgramTypeLib.SetValue("", "{D7E9CD45-DF03-419b-8621-C96D1ADD5718}")
                DisplayMessage(objErr, "Product Key Valid", MsgBoxStyle.Information)
            Catch
                ' Any failure while creating keys or setting values ends here, including access
                ' being denied.
                DisplayMessage(objErr, "Cannot modify License information in registry." & vbCrLf & "Administrative privilege is required.", MsgBoxStyle.Critical)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Quiet True returns False silently; otherwise Err.Raise throws, so the Return that follows
    ''' each raise is reached only in quiet mode.
    ''' </summary>
    Public Function ValidateInstall(ByVal Quiet As Boolean) As Boolean
        ' Gets the install date from the keys under CLSID for the BudgetPlanner
        ' This is placed there by the Wizard during Installation
        ' Returns TRUE if valid,  FALSE if invalid
        ' unless in quiet mode, this function raises an error to explain why the validation failed
        ' First, some tests to ensure that the keys expected by the Installation Wizard are in the registry

        Dim sMonth As String = ""
        Dim dInstallDate As Date
        Dim dToday As Date
        Dim bNonExpiring As Boolean = False
        Dim bFoundKey As Boolean = False
        Dim sInstallDate As String = ""
        Dim sMF As String = ""
        Dim sYF As String = ""
        Dim sDF As String = ""

        Dim mkeyDCOM_Version As RegistryKey

        Dim mkeyCS_1 As RegistryKey
        Dim mkeyCS_2 As RegistryKey
        Dim szValues(0) As String
        szValues(0) = ""
        Dim mszInstallDate As String = ""
        Dim mszProductVersion As String = ""

        Try
            ' Any exception while opening these keys returns False, or raises error 1000.
            mkeyCS_1 = Registry.LocalMachine.OpenSubKey("SOFTWARE\PELVORIA", RegistryKeyPermissionCheck.ReadSubTree)
            mkeyCS_1 = Registry.LocalMachine.OpenSubKey("SOFTWARE\PELVORIA\Budget Planner", RegistryKeyPermissionCheck.ReadSubTree)
        Catch
            If (Not Quiet) Then
                Err.Raise(1000, "ValidateInstall", "Startup Failed - Cannot Access Budget Planner Registry Items")
            End If
            Return (False)
        End Try
        Try
            ' The class key and its TypeLib subkey provide the version identifier and the encoded
            ' date below; if the class key is Nothing, opening TypeLib throws and the Catch
            ' handles it.
            mkeyCS_2 = Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\CLSID\{2715A4A7-40F5-460f-95B8-37927AB88248}", RegistryKeyPermissionCheck.ReadSubTree)
            mkeyDCOM_Version = mkeyCS_2.OpenSubKey("TypeLib", RegistryKeyPermissionCheck.ReadSubTree)
        Catch
            If (Not Quiet) Then
                Err.Raise(1001, "ValidateInstall", "Startup Failed - Cannot Access License Registry Items")
            End If
            Return (False)
        End Try
        ' Allows user to override expiration check with a registry edit
        Try
            Dim keyClassesClsid As RegistryKey
            Dim keyCBBPTypeLib As RegistryKey

            ' Any failure in this block, including a missing key, is ignored and leaves
            ' gbNonExpiring unchanged; Option Strict is off here, so the registry Object values
            ' are compared as strings late-bound.
            keyClassesClsid = Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\CLSID\{E768E0DE-EFC7-4fb8-A526-5384E5FC1F2F}", RegistryKeyPermissionCheck.ReadSubTree)
            If (keyClassesClsid.GetValue("AppID") = "{1DB3B212-5EC6-43ab-8908-D421E8CD1B3A}") Then
                keyCBBPTypeLib = keyClassesClsid.OpenSubKey("TypeLib", RegistryKeyPermissionCheck.ReadSubTree)
                If (keyCBBPTypeLib.GetValue("") = "{D7E9CD45-DF03-419b-8621-C96D1ADD5718}") Then
                    gbNonExpiring = True
                End If
            End If
        Catch objError As Exception
        End Try

        ' Get the Product's name from the license
        mszProductVersion = CStr(mkeyCS_2.GetValue("AppID"))
        ' A missing version value raises error 1002, and a value that does not match the expected
        ' identifier raises error 1003.
        If mszProductVersion Is Nothing Then
            If (Not Quiet) Then
                Err.Raise(1002, "ValidateInstall", "Version Key missing")
            End If
            Return (False)
        Else
            ' compare the returned version to the current version
            If (mszProductVersion = "{EC10DB8D-E615-4ff5-9072-D65080685E1A}") Then

            Else
                If (Not Quiet) Then
                    Err.Raise(1003, "ValidateInstall", "Wrong version key: " & mszProductVersion)
                End If
                Return (False)
            End If
        End If

        'get the date from the registry
        mszInstallDate = CStr(mkeyDCOM_Version.GetValue(""))


        ' A missing date value raises error 1004.
        If mszInstallDate Is Nothing Then
            If (Not Quiet) Then
                Err.Raise(1004, "ValidateInstall", "Installation date missing")
            End If
            Return (False)
        End If
        ' ok,  we have a date, get it and compare it to today's date

        ' the month, day, and year are scattered around to delay anyone from finding it
        sMF = Mid(mszInstallDate, 4, 1) & Mid(mszInstallDate, 22, 1)
        sDF = Mid(mszInstallDate, 31, 1) & Mid(mszInstallDate, 36, 1)
        sYF = Mid(mszInstallDate, 13, 1) & Mid(mszInstallDate, 27, 1) & Mid(mszInstallDate, 7, 1) & Mid(mszInstallDate, 17, 1)
        ' Uses one-based character positions 4 and 22 for month, 31 and 36 for day, and 13, 27, 7
        ' and 17 for year, built as month/day/year; the value needs at least 36 characters, and
        ' CDate raises an exception to the caller if the result does not parse.
        sInstallDate = sMF & "/" & sDF & "/" & sYF

        dInstallDate  = CDate(sInstallDate)
        ' For example, an install on March 1 expires on May 1 (30 days to March 31, 30 more to
        ' April 30, then one), so the copy is valid through April 30.
        gdExpirationDate = dInstallDate.AddDays(61)
        ' Only the date part is used, so the time of day does not change the result.
        dToday = Now.Date
        ' ok, retrieval of installation key look ok

        ' test for expiration
        If ((gdExpirationDate > dToday) Or gbNonExpiring) Then     ' not expired yet
            Return (True)
        Else
            If (Not Quiet) Then
                Err.Raise(1005, "ValidateInstall", "This copy of Budget Planner has expired.")
            End If
            Return (False)
        End If

    End Function
End Class
