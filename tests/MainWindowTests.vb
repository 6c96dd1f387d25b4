' Tests the main window's commands: new windows, window arrangement, the recent-file list, About,
' the manual, product keys, options and toolbar buttons. Modal boxes are answered by handlers that
' UI.Expect and UI.Press queue before the click that opens them; each handler takes the next modal
' form shown. Files are opened through the real Open dialog with OpenThroughDialog. EndTests sits
' in the "End" collection, which the orderer runs last because its test closes the main window for
' good.
Imports Microsoft.Win32

Public Class MainWindowTests

    ''' <summary>File > Open through its dialog, typing the path as a user would.</summary>
    Public Shared Sub OpenThroughDialog(ByVal szPath As String)
        ' The handler is queued before the menu click, because the Open dialog is modal and the
        ' click does not return until UI's timer has handed the dialog to this handler.
        UI.Expect(Sub(dlg)
                      ' Finds the file-name box by its name, or failing that by its being the
                      ' drop-down combo box, and types the path into it.
                      Dim box As ComboBox = UI.FindAll(Of ComboBox)(dlg).First(Function(c) c.Name = "fileNameComboBox" OrElse c.DropDownStyle = ComboBoxStyle.DropDown)
                      box.Text = szPath
                      UI.Click(dlg, "Open")
                  End Sub)
        Program.MDI().mnuOpen.PerformClick()
        UI.Pump()
    End Sub

    <Fact>
    Public Sub NewBudgetOpensABudgetWithItsReadOnlyAccountAndNewAccountOpensAnAccount()
        UI.Run(Sub()
                   Dim frm As frmBudgetMDI = Program.MDI()
                   Program.CloseChildren()
                   frm.mnuNewBudget.PerformClick()
                   UI.Pump()
                   frm.mnuNewAccount.PerformClick()
                   UI.Pump()
                   ' New Budget opens two children, the budget and its SlaveAccount, and New
                   ' Account opens one. The types are sorted so the order of MdiChildren does not
                   ' matter.
                   Dim types As List(Of String) = frm.MdiChildren.Select(Function(f) CType(f, IChildForm).FormType).ToList()
                   Assert.Equal(New String() {"Account", "Budget", "SlaveAccount"}, types.OrderBy(Function(t) t).ToArray())
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub WindowMenuCascadesTilesAndClosesAll()
        UI.Run(Sub()
                   Dim frm As frmBudgetMDI = Program.MDI()
                   Program.CloseChildren()
                   frm.mnuNewAccount.PerformClick()
                   frm.mnuNewAccount.PerformClick()
                   UI.Pump()
                   ' The same two forms are kept and measured after each arrangement: vertical
                   ' tiling puts them side by side, horizontal tiling stacks them, and cascading
                   ' offsets both coordinates.
                   Dim a As Form = frm.MdiChildren(0), b As Form = frm.MdiChildren(1)
                   frm.mnuTileVertical.PerformClick()
                   UI.Pump()
                   Assert.Equal(a.Top, b.Top)
                   Assert.NotEqual(a.Left, b.Left)
                   frm.mnuTileHorizontal.PerformClick()
                   UI.Pump()
                   Assert.Equal(a.Left, b.Left)
                   Assert.NotEqual(a.Top, b.Top)
                   frm.mnuCascade.PerformClick()
                   UI.Pump()
                   Assert.NotEqual(a.Top, b.Top)
                   Assert.NotEqual(a.Left, b.Left)
                   frm.mnuCloseAll.PerformClick()
                   UI.Pump()
                   Assert.Empty(frm.MdiChildren)
               End Sub)
    End Sub

    <Fact>
    Public Sub AnOpenedFileIsListedInTheRecentFilesAndOpensAgainFromThere()
        UI.Run(Sub()
                   Dim frm As frmBudgetMDI = Program.MDI()
                   Program.CloseChildren()
                   Dim szFirst As String = Program.WriteFile("first.acnt", "1.0" & vbTab & "1/31/2024" & vbTab & "1000.00" & vbTab & ".00")
                   Dim szSecond As String = Program.WriteFile("second.acnt", "1.0" & vbTab & "1/31/2024" & vbTab & "50.00" & vbTab & ".00")
                   OpenThroughDialog(szFirst)
                   OpenThroughDialog(szSecond)
                   ' The most recently opened file is listed first: after opening first and then
                   ' second, the list reads "1 second" then "2 first".
                   Assert.Equal("1 " & szSecond, frm.mnuMRU0.Text)
                   Dim second As ToolStripItem = frm.msFile.DropDownItems(frm.msFile.DropDownItems.IndexOf(frm.mnuMRU0) + 1)
                   Assert.Equal("2 " & szFirst, second.Text)
                   Program.CloseChildren()
                   ' Calls the handler directly with a left-button event. Reopening the first file
                   ' moves it back to the top of the list.
                   frm.MRU0_Mouseup(second, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                   UI.Pump()
                   Assert.Equal(szFirst, CType(frm.ActiveMdiChild, IChildForm).FileName)
                   Assert.Equal("1 " & szFirst, frm.mnuMRU0.Text)
                   Program.CloseChildren()
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsTheLicenceStateAndClosesOnOK()
        UI.Run(Sub()
                   Dim frm As frmBudgetMDI = Program.MDI()
                   Dim szShown As String = ""
                   ' szShown is filled before OK is clicked, and mnuAbout's click returns only
                   ' after the dialog closes, so the assertions below see it.
                   UI.Expect(Sub(dlg)
                                 szShown = UI.TextOf(dlg)
                                 UI.Click(dlg, "OK")
                             End Sub)
                   frm.mnuAbout.PerformClick()
                   Assert.Contains("Budget Planner", szShown)
                   Assert.Contains("Trial expires " & Common.gdExpirationDate.ToShortDateString, szShown)
                   Assert.False(Application.OpenForms.OfType(Of dlgAbout)().Any())
               End Sub)
    End Sub

    <Fact>
    Public Sub OpenUserManualShowsTheManualWindow()
        UI.Run(Sub()
                   Dim frm As frmBudgetMDI = Program.MDI()
                   frm.mnuManual.PerformClick()
                   UI.Pump()
                   Dim viewer As frmAdobeViewer = Application.OpenForms.OfType(Of frmAdobeViewer)().Single()
                   Assert.Same(frm, viewer.Owner)
                   ' No modal box appeared while the manual window opened.
                   Assert.Empty(UI.Seen)
                   viewer.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub AProductKeyThatFailsTheCheckIsRefusedAndNothingIsWritten()
        UI.Run(Sub()
                   Dim frm As frmBudgetMDI = Program.MDI()
                   ' The first queued handler answers the product-key box with a key that fails
                   ' the check. Press("Cancel") answers the box shown after it, so two boxes are
                   ' seen in all.
                   UI.Expect(Sub(dlg)
                                 UI.FindAll(Of TextBox)(dlg).First().Text = "ABCDE-12345-FGHIJ-67890"
                                 UI.Click(dlg, "OK")
                             End Sub)
                   UI.Press("Cancel")
                   frm.mnuEnterProductKey.PerformClick()
                   Assert.Equal(2, UI.Seen.Count)
                   Assert.DoesNotContain(UI.Seen, Function(s) s.Contains("Product Key Valid"))
                   ' A refused key leaves no licence key in the registry and does not set the
                   ' non-expiring flag.
                   Assert.Null(Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\CLSID\{E768E0DE-EFC7-4fb8-A526-5384E5FC1F2F}"))
                   Assert.False(Common.gbNonExpiring)
               End Sub)
    End Sub
End Class

<Collection("End")>
Public Class EndTests
    <Fact>
    Public Sub WithoutAnInstallTheStartShowsTheFailureAndEndsTheProgram()
        UI.Run(Sub()
                   Dim frm As frmBudgetMDI = Program.MDI()
                   Program.CloseChildren()
                   ' Closes the current main window before the installer's rollback event runs, so
                   ' the start below is a fresh one.
                   frm.Close()
                   UI.Pump()
                   Program.RunInstallerEvent(New Installer1, "OnBeforeRollback")
                   ' Reading the My.Forms default instance after the old one was disposed gives a
                   ' new main window.
                   Dim again As frmBudgetMDI = Global.MelsaTro.My.MyProject.Forms.frmBudgetMDI
                   again.Show()
                   ' Gives the start time to fail its check and show its box. UI's timer answers
                   ' that box with Cancel or its first button, and the window is then disposed.
                   UI.Pump(1500)
                   Assert.Contains(UI.Seen, Function(s) s.Contains("Validation Failed"))
                   Assert.True(again.IsDisposed)
                   Assert.False(Application.OpenForms.OfType(Of frmBudgetMDI)().Any())
               End Sub)
    End Sub
End Class

Public Class MainWindowJobTests

    <Fact>
    Public Sub OptionsKeepTheDepositOrderWhenSwitchedAndAChangedRecentFileMaximum()
        UI.Run(Sub()
                   Dim frm As frmBudgetMDI = Program.MDI()
                   UI.Expect(Sub(f)
                                 Dim dlg As dlgOptions = CType(f, dlgOptions)
                                 ' Checking "Last" after "First" leaves Last in force, and Apply
                                 ' saves it.
                                 dlg.chkShowDepositsFirst.Checked = True
                                 dlg.chkShowDepositsLast.Checked = True
                                 dlg.cmdApply.PerformClick()
                                 dlg.nudMaxMRUs.Value = 4
                                 ' Changing the maximum makes Apply available again after the
                                 ' earlier apply.
                                 Assert.True(dlg.cmdApply.Enabled)
                                 dlg.cmdApply.PerformClick()
                                 dlg.cmdClose.PerformClick()
                             End Sub)
                   frm.mnuOptions.PerformClick()
                   Assert.Equal(Common.SORT_OPTIONS.LAST, Common.gAcntSortOptions)
                   ' The setting is both in force and stored in the saved settings, and the
                   ' recent-file list takes the new maximum.
                   Assert.Equal(Common.SORT_OPTIONS.LAST, CType(Common.gSettings.AcntSortOptions, Common.SORT_OPTIONS))
                   Assert.Equal(4, Common.gSettings.MaxMRUs)
                   Assert.Equal(4, Common.gMRUList.MaxItems)
               End Sub)
    End Sub

    <Fact>
    Public Sub ARightClickOnARecentFileRemovesItFromTheList()
        UI.Run(Sub()
                   Dim frm As frmBudgetMDI = Program.MDI()
                   Program.CloseChildren()
                   Dim szKeep As String = Program.WriteFile("keep.acnt", "1.0" & vbTab & "1/31/2024" & vbTab & "1.00" & vbTab & ".00")
                   Dim szDrop As String = Program.WriteFile("drop.acnt", "1.0" & vbTab & "1/31/2024" & vbTab & "2.00" & vbTab & ".00")
                   MainWindowTests.OpenThroughDialog(szKeep)
                   MainWindowTests.OpenThroughDialog(szDrop)
                   Program.CloseChildren()
                   ' Queues "Yes" for the confirmation box that a right click on the top entry
                   ' (drop.acnt, opened last) shows.
                   UI.Press("Yes")
                   frm.MRU0_Mouseup(frm.mnuMRU0, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
                   Assert.Contains(UI.Seen, Function(s) s.Contains("Remove " & szDrop))
                   Assert.Equal("1 " & szKeep, frm.mnuMRU0.Text)
                   Assert.DoesNotContain(szDrop, Common.gSettings.MRUs)
                   ' A right click only removes the entry; it opens no window.
                   Assert.Empty(frm.MdiChildren)
               End Sub)
    End Sub

    <Fact>
    Public Sub ToolbarButtonsRunTheirMenuCommands()
        UI.Run(Sub()
                   Dim frm As frmBudgetMDI = Program.MDI()
                   Program.CloseChildren()
                   frm.btnNewAccount.PerformClick()
                   UI.Pump()
                   Assert.Equal("Account", CType(frm.ActiveMdiChild, IChildForm).FormType)
                   frm.btnClose.PerformClick()
                   UI.Pump()
                   Assert.Empty(frm.MdiChildren)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheFirstCommandLineArgumentIsOpenedAtTheStart()
        UI.Run(Sub()
                   ' Program.MDI records StartMessages only when it shows the window, so if an
                   ' earlier test already started it, these are the boxes from that first start.
                   Program.MDI()
                   ' The runner's first argument is the test assembly: the start tried to open it.
                   Assert.Contains(Program.StartMessages, Function(s) s.Contains("Cannot open file " & Environment.GetCommandLineArgs()(1)))
               End Sub)
    End Sub
End Class
