Imports System.Collections
Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' Starts the program as its start does: the trial install through Installer1's own events
''' (an empty key at its prompt), then the default instance of the main window.
''' </summary>
Public Module Program
    ''' <summary>The boxes shown while the main window started (the runner's arguments are its command line).</summary>
    Public StartMessages As New List(Of String)
    Public ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "MelsaTroTests")

    Public Sub RunInstallerEvent(ByVal inst As Installer1, ByVal szEvent As String)
        Dim state As New Hashtable
        GetType(System.Configuration.Install.Installer).GetMethod(szEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(inst, New Object() {state})
    End Sub

    ''' <summary>The trial install, as installutil runs it: an empty product key at the prompt.</summary>
    Public Sub TrialInstall()
        Dim inst As New Installer1
        UI.Press("Cancel")
        RunInstallerEvent(inst, "OnBeforeInstall")
        inst.Install(New Hashtable)
        RunInstallerEvent(inst, "OnAfterInstall")
        inst.Commit(New Hashtable)
    End Sub

    Public Function Installed() As Boolean
        Return Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\CLSID\{2715A4A7-40F5-460f-95B8-37927AB88248}") IsNot Nothing
    End Function

    ''' <summary>The running main window, the program's default instance; started when not shown.</summary>
    Public Function MDI() As frmBudgetMDI
        Dim frm As frmBudgetMDI = Global.MelsaTro.My.MyProject.Forms.frmBudgetMDI
        If Not frm.Visible Then
            frm.Show()
            UI.Pump(1000)
            StartMessages = New List(Of String)(UI.Seen)
            UI.Seen.Clear()
        End If
        Return frm
    End Function

    ''' <summary>Writes a file under the scratch folder and returns its path.</summary>
    Public Function WriteFile(ByVal szName As String, ByVal ParamArray aszLines() As String) As String
        Directory.CreateDirectory(Work)
        Dim szPath As String = Path.Combine(Work, szName)
        File.WriteAllText(szPath, String.Join(vbCrLf, aszLines) & vbCrLf)
        Return szPath
    End Function

    ''' <summary>Closes every child window without saving, leaving the main window running.</summary>
    Public Sub CloseChildren()
        For Each f As Form In MDI().MdiChildren
            CType(f, IChildForm).CloseWithoutSaving = True
        Next
        For Each f As Form In MDI().MdiChildren
            f.Close()
        Next
        UI.Pump(200)
    End Sub
End Module
