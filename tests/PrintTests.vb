''' <summary>
''' Page Setup and the setups the windows print with. Needs the CUPS PDF printer that .ci/run sets
''' up as the queue "PDF".
''' </summary>
Public Class PrintTests
    Private Shared ReadOnly Property MDI As frmBudgetMDI
        Get
            Return Program.MDI()
        End Get
    End Property

    <Fact>
    Public Sub PageSetupStoresThePdfPrinterPaperFontAndMarginsInTheSetupTheWindowPrintsWith()
        UI.Run(Sub()
                   Dim budget As frmBudgetChild = BudgetTests.OpenBudget("setup.bud", BudgetTests.SampleLines)
                   Common.gSettings.ManagePrinterSetupsSeparately = True
                   Common.gSettings.AcntPageSetupData = New clsPageSetupData
                   Common.gSettings.BudgetPageSetupData = New clsPageSetupData
                   UI.Expect(Sub(f)
                                 Dim dlg As dlgPageSetup = CType(f, dlgPageSetup)
                                 dlg.cboPrinter.SelectedItem = "PDF"
                                 dlg.cboPaper.SelectedItem = "A4"
                                 dlg.cboFontName.SelectedItem = "Liberation Sans"
                                 dlg.nudLeftMargin.Value = 0.5D
                                 UI.Click(dlg, "OK")
                             End Sub)
                   MDI.mnuPageSetup.PerformClick()
                   UI.Pump()
                   With Common.gSettings.BudgetPageSetupData
                       Assert.Equal({"PDF", "A4", "Liberation Sans", "0.5", "1.0"}, {.PrinterName, .PaperSize.PaperName, .FontName, .LeftMargin, .RightMargin})
                       Assert.True(.IsValid)
                   End With
                   Assert.Equal("", Common.gSettings.AcntPageSetupData.PrinterName)
                   ' Shared setups, as Settings.xml gives them back after a restart: two objects, of
                   ' which the print command checks the account's.
                   Common.gSettings.ManagePrinterSetupsSeparately = False
                   Common.gSettings.AcntPageSetupData = Common.gSettings.BudgetPageSetupData
                   Common.gSettings.BudgetPageSetupData = New clsPageSetupData
                   MDI.mnuPrint.PerformClick()
                   UI.Pump()
                   Assert.Same(Common.gSettings.AcntPageSetupData, Common.gSettings.BudgetPageSetupData)
                   Program.CloseChildren()
               End Sub)
    End Sub
End Class
