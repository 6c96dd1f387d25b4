' Tests the start of the program: a trial install passes validation and uninstall removes the
' program's registry key, and the main window opens with its title and menus and without a
' validation-failure box.
Imports Microsoft.Win32

Public Class StartTests

    <Fact>
    Public Sub TrialInstallPassesTheLicenceCheckAndUninstallRemovesTheProgramKey()
        UI.Run(Sub()
                   Program.TrialInstall()
                   ' ValidateInstall(True) must succeed straight after the trial install.
                   Assert.True(New ClsValidation().ValidateInstall(True))
                   Assert.NotNull(Registry.LocalMachine.OpenSubKey("SOFTWARE\PELVORIA\Budget Planner"))
                   ' The uninstall event is run through reflection, as installutil would run it.
                   Program.RunInstallerEvent(New Installer1, "OnBeforeUninstall")
                   Assert.Null(Registry.LocalMachine.OpenSubKey("SOFTWARE\PELVORIA\Budget Planner"))
                   ' the licence pair is never written by a trial install
                   Assert.Null(Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\CLSID\{E768E0DE-EFC7-4fb8-A526-5384E5FC1F2F}"))
               End Sub)
    End Sub

    <Fact>
    Public Sub StartShowsTheMainWindowWithItsMenus()
        UI.Run(Sub()
                   Dim frm As frmBudgetMDI = Program.MDI()
                   Assert.True(frm.Visible)
                   Assert.Equal("Budget Planner", frm.Text)
                   Assert.True(frm.MenuStrip1.Items.Count >= 5)
                   Assert.DoesNotContain(UI.Seen, Function(s) s.Contains("Validation Failed"))
               End Sub)
    End Sub
End Class
