''' <summary>
''' Tests that Help and Toolbar Help hand their help files to the viewer, and that the budget
''' window's help settings come from the help table. Each test that checks the viewer first points
''' the viewer at a shell script that appends its arguments to a log, then polls that log for the
''' path that was shown. The help-table test appends a row to the table's data file, rebuilds the
''' help, and restores the file and rebuilds again in a Finally block, so later tests see the
''' original table.
''' </summary>
Public Class HelpTests
    ''' <summary>
    ''' Points Mono's MONO_HELP_VIEWER at a script that logs the file it is asked to show, and
    ''' returns the log's path.
    ''' </summary>
    Private Shared Function LoggingViewer() As String
        Directory.CreateDirectory(Program.Work)
        Dim szLog As String = Path.Combine(Program.Work, "viewer.log")
        Dim szScript As String = Path.Combine(Program.Work, "viewer.sh")
        ' Removes any earlier log, because Shown treats the mere existence of the log as the sign
        ' that the viewer was called.
        File.Delete(szLog)
        ' The log path is single-quoted in the script, so a path containing spaces still names one
        ' file.
        File.WriteAllText(szScript, "#!/bin/sh" & vbLf & "echo ""$@"" >> '" & szLog & "'" & vbLf)
        ' Waits for chmod to finish, so the script is executable before any help command tries to
        ' run it.
        Process.Start("chmod", "+x '" & szScript & "'").WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", szScript)
        Return szLog
    End Function

    ''' <summary>
    ''' Polls up to 50 times with a 100 ms pump between checks, and returns the trimmed log text,
    ''' which is the file path given to the viewer. If no log appears it returns an empty string,
    ''' which then fails the EndsWith check.
    ''' </summary>
    Private Shared Function Shown(ByVal szLog As String) As String
        For i As Integer = 1 To 50
            If File.Exists(szLog) Then Return File.ReadAllText(szLog).Trim()
            UI.Pump(100)
        Next
        Return ""
    End Function

    <Fact>
    Public Sub HelpAndToolbarHelpOpenTheirHelpFilesInTheViewer()
        UI.Run(Sub()
                   Dim frm As frmBudgetMDI = Program.MDI()
                   Dim szLog As String = LoggingViewer()
                   frm.mnuHelp.PerformClick()
                   Dim szFile As String = Shown(szLog)
                   Assert.EndsWith("BPContexthelp.chm", szFile)
                   Assert.True(File.Exists(szFile))
                   ' Calling LoggingViewer again deletes the first log, so this check sees only
                   ' the path Toolbar Help asks for.
                   szLog = LoggingViewer()
                   frm.mnuToolbarHelp.PerformClick()
                   szFile = Shown(szLog)
                   Assert.EndsWith("ToolbarHelp.chm", szFile)
                   Assert.True(File.Exists(szFile))
               End Sub)
    End Sub

    <Fact>
    Public Sub TheBudgetWindowTakesItsHelpFileFromTheHelpTable()
        UI.Run(Sub()
                   Dim frm As frmBudgetMDI = Program.MDI()
                   Program.CloseChildren()
                   frm.mnuNewBudget.PerformClick()
                   UI.Pump()
                   Dim budget As frmBudgetChild = frm.MdiChildren.OfType(Of frmBudgetChild)().Single()
                   ' Backslashes are turned into slashes so that a path written with backslashes
                   ' in the help table compares equal to Path.Combine's result on this platform.
                   Assert.Equal(Path.Combine(Application.StartupPath, "BPContexthelp.chm"), budget.HelpProvider1.HelpNamespace.Replace("\", "/"))
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub AControlRowWithAKeywordAndNoNavigatorGivesTheControlItsTopic()
        UI.Run(Sub()
                   Dim frm As frmBudgetMDI = Program.MDI()
                   Program.CloseChildren()
                   Dim szData As String = Path.Combine(Application.StartupPath, "BPContextHelpData.dat")
                   Dim szSaved As String = File.ReadAllText(szData)
                   Try
                       ' A control row with a keyword and no navigator column. BuildHelp must run
                       ' after the append, or the new budget window would still get the old table.
                       File.AppendAllText(szData, "B_DGV" & vbTab & "budget_grid" & vbCrLf)
                       HelpCommon.BuildHelp()
                       frm.mnuNewBudget.PerformClick()
                       UI.Pump()
                       Dim budget As frmBudgetChild = frm.MdiChildren.OfType(Of frmBudgetChild)().Single()
                       ' The keyword gains ".htm", and the navigator defaults to Topic when the
                       ' row names none.
                       Assert.Equal("budget_grid.htm", budget.HelpProvider1.GetHelpKeyword(budget.DGV))
                       Assert.Equal(HelpNavigator.Topic, budget.HelpProvider1.GetHelpNavigator(budget.DGV))
                   Finally
                       File.WriteAllText(szData, szSaved)
                       HelpCommon.BuildHelp()
                       Program.CloseChildren()
                   End Try
               End Sub)
    End Sub
End Class
