Imports System.Configuration
Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.EventArgs
Imports MelsaTro.clsProductKeyCheck
Imports Microsoft.Win32.RegistryKey
Imports Microsoft.Win32
''' <summary>
''' RunInstaller(True) lets the installation tooling find and run this class. The overrides below
''' only pass through to the base class; the real work is in the BeforeInstall, AfterInstall,
''' BeforeRollback and BeforeUninstall handlers, which run in that order of need.
''' </summary>
<RunInstaller(True)> Public Class Installer1
    Inherits System.Configuration.Install.Installer

#Region "Component Designer generated code"

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Installer overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

#End Region

    ''' <summary>
    ''' Shared so that the product-key result set by BI during BeforeInstall is still there when AI
    ''' runs during AfterInstall. AI reads it, so BI must have run first for a keyed install to be
    ''' recorded.
    ''' </summary>
    Private Shared bPKeyInstall As Boolean = False

    Public Overrides Sub Commit(ByVal savedState As System.Collections.IDictionary)
        MyBase.Commit(savedState)

    End Sub

    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)
        MyBase.Install(stateSaver)

    End Sub

    Public Overrides Sub Rollback(ByVal savedState As System.Collections.IDictionary)
        MyBase.Rollback(savedState)



    End Sub

    Public Overrides Sub Uninstall(ByVal savedState As System.Collections.IDictionary)
        MyBase.Uninstall(savedState)

    End Sub

    Private Sub AI() Handles Me.AfterInstall
        'After Install Function
        Dim szInstYear As String = ""
        Dim szKey As String = ""
        Dim szInstallDate As String = ""
        Dim bRegKeyFound As Boolean = False
        Dim bClasses_Classes_CLSID_Found As Boolean = False
        Dim bClasses_Classes_CLSID_TypeLib_Found As Boolean = False

        Dim key As Microsoft.Win32.RegistryKey
        Dim key2 As Microsoft.Win32.RegistryKey
        Dim key3 As Microsoft.Win32.RegistryKey
        Dim key4 As Microsoft.Win32.RegistryKey
        Dim key5 As Microsoft.Win32.RegistryKey


        Dim szAppID As String = ""
        Dim szInstMonths As String = ""
        Dim szInstDay As String = ""
        Dim szInstYr As String = ""
        Dim szInstallDateKey As String = ""
        Dim szAppIDKey As String = ""
        Dim szAppVersion As String = ""
        Dim szAppType As String = ""
        ' Each block turns any registry failure into an InstallException, which fails the install.
        ' After this block key3 points at the program key, which later receives Install Date and
        ' Version.
        Try
            'Create Registry Key if it doesn't exist
            key3 = Registry.LocalMachine.CreateSubKey("SOFTWARE\PELVORIA", RegistryKeyPermissionCheck.ReadWriteSubTree)
            key3 = Registry.LocalMachine.CreateSubKey("SOFTWARE\PELVORIA\Budget Planner", RegistryKeyPermissionCheck.ReadWriteSubTree)
        Catch
            Throw New InstallException("Cannot Create Budget Planner Registry Items")

        End Try
        ' key4 holds the AppID value and key2 is its TypeLib subkey, whose default value carries
        ' the date-marked string.
        Try
            'Create Registry Keys if it doesn't exist
            key4 = Registry.LocalMachine.CreateSubKey("SOFTWARE\Classes\CLSID\{2715A4A7-40F5-460f-95B8-37927AB88248}", RegistryKeyPermissionCheck.ReadWriteSubTree)
            key2 = key4.CreateSubKey("TypeLib", RegistryKeyPermissionCheck.ReadWriteSubTree)

        Catch
            Throw New InstallException("Cannot Access CLSID Registry Items")
        End Try

        ' A missing AppID means a first install, so the fixed AppID and version 1.0 are written. A
        ' different AppID stops the install. A matching AppID goes on without setting
        ' szAppVersion.
        szAppIDKey = key4.GetValue("AppID")
        If szAppIDKey Is Nothing Then
            szAppIDKey = "{EC10DB8D-E615-4ff5-9072-D65080685E1A}"
            szAppVersion = "1.0"
            'Create Calc Registry Items
            key4.SetValue("AppID", "{EC10DB8D-E615-4ff5-9072-D65080685E1A}")
            key4.SetValue("", "Table.Basic")
        ElseIf szAppIDKey <> "{EC10DB8D-E615-4ff5-9072-D65080685E1A}" Then
            Throw New InstallException("A newer version of Budget Planner has already been installed.")
        End If
        szKey = key2.GetValue("")
        ' If there is no TypeLib default value, it is seeded with a fixed initial string that the
        ' position checks below are built around.
        If szKey Is Nothing Then
            key2.SetValue("", "{E8DD748B-765C-46a7-9025-1E833438D95C}")
            szKey = "{E8DD748B-765C-46a7-9025-1E833438D95C}"
        End If
        ' Eight characters, at positions 4, 22, 31, 36, 13, 27, 7 and 17, are drawn into three
        ' groups. With the seeded string they give exactly D0, 45 and 5E46, so the test below
        ' passes. Once a date has been stamped into those positions, a later run reads date digits
        ' instead, and the date is left alone.
        szInstYear = Mid(szKey, 4, 1) & Mid(szKey, 22, 1)
        szInstMonths = Mid(szKey, 31, 1) & Mid(szKey, 36, 1)
        szInstallDateKey = Mid(szKey, 13, 1) & Mid(szKey, 27, 1) & Mid(szKey, 7, 1) & Mid(szKey, 17, 1)
        ' A keyed install forces the three groups to the passing values, so the date is restamped
        ' even over an existing marker. It also writes the licence AppID and TypeLib pair that BI
        ' looks for on later runs.
        If bPKeyInstall = True Then
            'Install with Product Key
            szInstYear = "D0"
            szInstMonths = "45"
            szInstallDateKey = "5E46"
            Try
                'Create Registry Keys if it doesn't exist
                key = Registry.LocalMachine.CreateSubKey("SOFTWARE\Classes\CLSID\{E768E0DE-EFC7-4fb8-A526-5384E5FC1F2F}", RegistryKeyPermissionCheck.ReadWriteSubTree)
                key5 = key.CreateSubKey("TypeLib", RegistryKeyPermissionCheck.ReadWriteSubTree)
                key.SetValue("AppID", "{1DB3B212-5EC6-43ab-8908-D421E8CD1B3A}")
                key5.SetValue("", "{D7E9CD45-DF03-419b-8621-C96D1ADD5718}")
            Catch
                Throw New InstallException("Cannot Access License Registry Items")

            End Try
        End If
        If szInstYear = "D0" AndAlso szInstMonths = "45" AndAlso szInstallDateKey = "5E46" Then
            'This is a correct key so update the registry
            szInstallDate = Format(Now(), "MMddyyyy")
            szKey = "{E8DD748B-765C-46a7-9025-1E833438D95C}"
            Mid$(szKey, 4, 1) = Mid(szInstallDate, 1, 1)
            Mid$(szKey, 22, 1) = Mid(szInstallDate, 2, 1)
            Mid$(szKey, 31, 1) = Mid(szInstallDate, 3, 1)
            Mid$(szKey, 36, 1) = Mid(szInstallDate, 4, 1)
            Mid$(szKey, 13, 1) = Mid(szInstallDate, 5, 1)
            Mid$(szKey, 27, 1) = Mid(szInstallDate, 6, 1)
            Mid$(szKey, 7, 1) = Mid(szInstallDate, 7, 1)
            Mid$(szKey, 17, 1) = Mid(szInstallDate, 8, 1)
            key2.SetValue("", szKey)
            ' The same digits are also stored readably as MM/dd/yyyy under Install Date on the
            ' program key.
            szInstMonths = Mid(szInstallDate, 1, 2)
            szInstDay = Mid(szInstallDate, 3, 2)
            szInstYr = Mid(szInstallDate, 5, 4)
            'Set Install Date in Registry
            key3.SetValue("Install Date", szInstMonths & "/" & szInstDay & "/" & szInstYr)
            'Add version to registry
            key3.SetValue("Version", szAppVersion)
        End If
    End Sub
    ''' <summary>
    ''' Removes the program key and both CLSID trees. Each delete has its own empty Catch, so a key
    ''' that was never created neither stops the other deletes nor fails the rollback.
    ''' </summary>
    Public Sub AR() Handles Me.BeforeRollback
        'After Rollback
        Try
            Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\PELVORIA\Budget Planner")
        Catch
        End Try
        Try
            Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Classes\CLSID\{2715A4A7-40F5-460f-95B8-37927AB88248}")
        Catch
        End Try
        Try
            Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Classes\CLSID\{E768E0DE-EFC7-4fb8-A526-5384E5FC1F2F}")
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Only the program key is removed. Both CLSID trees, with the AppID, the date-marked TypeLib
    ''' value and any licence pair, stay behind, so a reinstall finds them. A failed delete raises
    ''' error 1000 with source clsInstall.
    ''' </summary>
    Public Sub AU() Handles Me.BeforeUninstall
        'After Uninstall
        Try
            Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\PELVORIA\Budget Planner")
        Catch
            Err.Raise(1000, "clsInstall", "Cannot Delete Budget Planner Registry Items")

        End Try

    End Sub
    ''' <summary>
    ''' Asks for a product key only when the licence AppID and TypeLib pair is not already in the
    ''' registry.
    ''' </summary>
    Private Sub BI(ByVal sender As Object, ByVal e As System.Configuration.Install.InstallEventArgs) Handles Me.BeforeInstall
        'Before Install Function
        Dim bRegKeyFound As Boolean = False

        Dim key As Microsoft.Win32.RegistryKey
        Dim key2 As Microsoft.Win32.RegistryKey
        Dim szAppID As String
        Dim szProductKey As String
        Dim szForm As String
        Dim lMax() As Integer = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}
        Dim ex As Exception
        Dim PKey As New clsProductKeyCheck
        Try
            'Create Registry Keys if it doesn't exist
            key = Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\CLSID\{E768E0DE-EFC7-4fb8-A526-5384E5FC1F2F}", RegistryKeyPermissionCheck.ReadSubTree)
            If key.GetValue("AppID") = "{1DB3B212-5EC6-43ab-8908-D421E8CD1B3A}" Then
                key2 = key.OpenSubKey("TypeLib", RegistryKeyPermissionCheck.ReadSubTree)
                If key2.GetValue("") = "{D7E9CD45-DF03-419b-8621-C96D1ADD5718}" Then
                    bRegKeyFound = True
                End If
            End If

        Catch ex

        End Try

        If bRegKeyFound = False Then
            Try
                ' The prompt repeats while GetKey returns False and PKey.Key is not empty. It ends
                ' on an empty Key, which continues as a trial, or on a True result. Any exception
                ' from the prompt is swallowed, and the install goes on with whatever bPKeyInstall
                ' last held.
                Do
                    szForm = "You may use Budget Planner on a trial basis without a Product Key." & vbNewLine & _
                             "If you have have purchased a Product Key for Budget Planner, enter your Product Key for unlimited use: "
                    szProductKey = "Enter Product Key"
                    bPKeyInstall = PKey.GetKey(szProductKey, szForm, 44, lMax, True, "010")
                    szAppID = PKey.Key
                Loop Until szAppID = "" Or bPKeyInstall = True
            Catch

            End Try
        End If
    End Sub


End Class
