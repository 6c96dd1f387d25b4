Imports System.Drawing.Printing

''' <summary>
''' Edits a clsPageSetupData object held in mPD, reached through PageData. The Shown handler fills
''' every control from mPD while mbInitializing is True, so the change handlers ignore those loads.
''' After that, each handler copies its control's value into mPD and enables OK only while
''' mPD.IsValid holds. Choosing a printer reloads its paper sizes into mPD.Papers and cboPaper. It
''' also resets the margin minimums from the printable area, read through mPaS. Load connects every
''' control's HelpRequested event to ButtonHelp, which looks up a help record keyed by the control
''' name.
''' </summary>
Public Class dlgPageSetup

    ''' <summary>
    ''' True while Shown fills the controls or the printer handler rebuilds the paper list. The
    ''' change handlers exit early while it is set, so they do not write half-loaded values into
    ''' mPD.
    ''' </summary>
    Private mbInitializing As Boolean

    ''' <summary>
    ''' Set by the caller through PageData before the dialog is shown; if none was set, Shown
    ''' creates a new one. The handlers update this same object in place.
    ''' </summary>
    Private mPD As clsPageSetupData

    ''' <summary>
    ''' mPrS follows the selected printer. mPaS supplies the PrintableArea and PaperSize used to set
    ''' the margin minimums.
    ''' </summary>
    Private mPrS As New PrinterSettings
    Private mPaS As New PageSettings
    Private mPaperSizes() As PaperSize

    Public Property PageData() As clsPageSetupData
        Get
            Return mPD
        End Get
        Set(ByVal value As clsPageSetupData)
            mPD = value
        End Set
    End Property

    ''' <summary>
    ''' OK can only be clicked while mPD.IsValid was True after the last change.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    ''' <summary>
    ''' SelectedItem is a font family name string added by Shown.
    ''' </summary>
    Private Sub cboFontName_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFontName.SelectedValueChanged
        If mbInitializing Then Exit Sub
        mPD.FontName = cboFontName.SelectedItem
        OK_Button.Enabled = mPD.IsValid
    End Sub

    Private Sub cboFontSize_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFontSize.SelectedValueChanged
        If mbInitializing Then Exit Sub
        ' SelectedItem is one of the Single values from 8 to 12 added by Shown.
        mPD.FontSize = cboFontSize.SelectedItem
        OK_Button.Enabled = mPD.IsValid
    End Sub

    Private Sub cboOrientation_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOrientation.SelectedValueChanged
        If mbInitializing Then Exit Sub
        mPD.Orientation = cboOrientation.SelectedItem
        OK_Button.Enabled = mPD.IsValid
    End Sub

    Private Sub cboPaper_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPaper.SelectedValueChanged
        If mbInitializing Then Exit Sub
        ' This lookup relies on cboPaper listing the entries in the same order as mPD.Papers,
        ' which both fill loops keep.
        mPD.PaperSize = mPD.Papers(cboPaper.SelectedIndex)
        If mPD.PrinterName <> "" Then
            mPaS.PrinterSettings.PrinterName = mPD.PrinterName
            ' The minimums are those of the chosen paper, not of the printer's default one.
            mPaS.PaperSize = mPD.PaperSize
            ' PrintableArea and PaperSize are in hundredths of an inch, and the spinners are in
            ' inches. For example, a Left of 25 gives a minimum of 0.25, and a Width of 850 with a
            ' Right of 825 gives a right minimum of 0.25. A printer that reports an empty printable
            ' area sets no minimum.
            nudLeftMargin.Minimum = mPaS.PrintableArea.Left / 100
            nudTopMargin.Minimum = mPaS.PrintableArea.Top / 100
            nudRightMargin.Minimum = If(mPaS.PrintableArea.IsEmpty, 0, (mPaS.PaperSize.Width - mPaS.PrintableArea.Right) / 100)
            nudBottomMargin.Minimum = If(mPaS.PrintableArea.IsEmpty, 0, (mPaS.PaperSize.Height - mPaS.PrintableArea.Bottom) / 100)
        End If
        OK_Button.Enabled = mPD.IsValid
    End Sub

    Private Sub cboPrinter_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPrinter.SelectedValueChanged
        Dim i As Integer
        Dim iSelectedIndex As Integer

        If mbInitializing Then Exit Sub

        Try

            ' Set so that clearing and refilling cboPaper does not run the paper handler against a
            ' half-built list.
            mbInitializing = True
            cboPaper.Items.Clear()
            Application.DoEvents()

            mPD.PrinterName = cboPrinter.SelectedItem
            mPrS = New PrinterSettings
            mPrS.PrinterName = mPD.PrinterName

            ' Sizes the array to the printer's paper count. A count of zero gives an empty array,
            ' and the fill loop below then does not run.
            ReDim mPD.Papers(mPrS.PaperSizes.Count - 1)
            CType(mPrS.PaperSizes, ICollection).CopyTo(mPD.Papers, 0)

            iSelectedIndex = -1

            mbInitializing = True
            For i = 0 To UBound(mPD.Papers)
                cboPaper.Items.Add(mPD.Papers(i).PaperName)
                ' Matches on Kind, so when several entries share a Kind, the last one found is
                ' selected.
                If mPD.PaperSize.Kind = mPD.Papers(i).Kind Then iSelectedIndex = i
            Next i

            ' Cleared before setting SelectedIndex, so the paper handler runs and stores the
            ' matching PaperSize in mPD.
            mbInitializing = False
            If iSelectedIndex <> -1 Then
                cboPaper.SelectedIndex = iSelectedIndex
            Else
                cboPaper.SelectedIndex = -1
            End If


        Catch
            ' After the message, execution continues below, and the minimums are still
            ' recalculated for whatever printer mPrS holds. The flag is lowered again so later
            ' edits reach the page data.
            Common.DisplayMessage(Err, "Error setting paper values", MsgBoxStyle.Exclamation)
            mbInitializing = False
        End Try

        ' A new PageSettings bound to the new printer, so PrintableArea reflects that device and
        ' its default paper.
        mPaS = New PageSettings
        mPaS.PrinterSettings = mPrS

        ' Raising a NumericUpDown minimum above its current value lifts the value to the minimum.
        ' That fires ValueChanged, which stores the raised margin in mPD.
        nudLeftMargin.Minimum = mPaS.PrintableArea.Left / 100
        nudTopMargin.Minimum = mPaS.PrintableArea.Top / 100

        nudRightMargin.Minimum = If(mPaS.PrintableArea.IsEmpty, 0, (mPaS.PaperSize.Width - mPaS.PrintableArea.Right) / 100)
        nudBottomMargin.Minimum = If(mPaS.PrintableArea.IsEmpty, 0, (mPaS.PaperSize.Height - mPaS.PrintableArea.Bottom) / 100)
        OK_Button.Enabled = mPD.IsValid
    End Sub

    Private Sub nudBottomMargin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudBottomMargin.ValueChanged
        If mbInitializing Then Exit Sub
        ' Stored in inches. The control keeps the value at or above the printable-area minimum.
        mPD.BottomMargin = nudBottomMargin.Value
        OK_Button.Enabled = mPD.IsValid
    End Sub

    Private Sub nudLeftMargin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLeftMargin.ValueChanged
        If mbInitializing Then Exit Sub
        mPD.LeftMargin = nudLeftMargin.Value
        OK_Button.Enabled = mPD.IsValid
    End Sub

    Private Sub nudRightMargin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudRightMargin.ValueChanged
        If mbInitializing Then Exit Sub
        mPD.RightMargin = nudRightMargin.Value
        OK_Button.Enabled = mPD.IsValid
    End Sub

    Private Sub nudTopMargin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudTopMargin.ValueChanged
        If mbInitializing Then Exit Sub
        mPD.TopMargin = nudTopMargin.Value
        OK_Button.Enabled = mPD.IsValid
    End Sub


    ''' <summary>
    ''' The key is "PS_" followed by the control name, or just "PS_" for the form itself. The help
    ''' namespace always comes from the "PS_" record. Handled is set only when a record exists;
    ''' otherwise default help handling proceeds.
    ''' </summary>
    Private Sub ButtonHelp(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs)
        Dim oControl As Control
        Dim oHDR As HelpCommon.clsHelpDataRecord
        Dim sSection As String
        Dim sHelpKeyword As String
        Dim sHelpNamespace As String
        Dim eHelpNavigator As HelpNavigator

        sSection = ""
        sHelpKeyword = ""
        sHelpNamespace = ""
        If TypeOf sender Is Control Then
            If sender Is Me Then
                sSection = "PS_"
            Else
                oControl = DirectCast(sender, Control)
                sSection = "PS_" & oControl.Name
            End If
            If HelpCommon.HDRs.Exists(sSection) Then
                oHDR = HelpCommon.HDRs(sSection)
                sHelpKeyword = oHDR.HelpKeyword
                eHelpNavigator = oHDR.HelpNavigator

                sHelpNamespace = HelpCommon.HDRs.Item("PS_").HelpNamespace
                Help.ShowHelp(Me, sHelpNamespace, eHelpNavigator, sHelpKeyword)
                hlpevent.Handled = True
            End If
        End If
    End Sub


    Private Sub dlgPageSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objControl As Control
        Dim objGroupBox As GroupBox
        Dim objSubControl As Control

        ' Goes down only one level. Children of a GroupBox get the handler but the GroupBox does
        ' not. The buttons inside TableLayoutPanel1 get nothing, because the panel itself receives
        ' the handler.
        For Each objControl In Me.Controls
            If TypeOf objControl Is GroupBox Then
                objGroupBox = DirectCast(objControl, GroupBox)
                For Each objSubControl In objGroupBox.Controls
                    AddHandler objSubControl.HelpRequested, AddressOf ButtonHelp
                Next
            Else
                AddHandler objControl.HelpRequested, AddressOf ButtonHelp
            End If
        Next

    End Sub


#Region "Initializing"
    Private Sub dlgPageSetup_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Selects the appropriate settings in the drop-down controls
        Dim aInstalledFonts As Text.InstalledFontCollection = New Text.InstalledFontCollection
        Dim strFontName As String
        Dim iIndex As New Int32
        Dim i As Int32
        Dim dl As Single
        Dim StrCurrentPrinter As String
        Dim aPrintDoc As Printing.PrintDocument
        Dim j As Int32

        ' Stays True for the whole method, so selecting items here never runs the change handlers.
        mbInitializing = True
        If mPD Is Nothing Then
            mPD = New clsPageSetupData
        End If

        iIndex = -1
        For i = 0 To PrinterSettings.InstalledPrinters.Count - 1
            StrCurrentPrinter = PrinterSettings.InstalledPrinters.Item(i)
            ' If a printer name appears twice, the last match wins. When nothing matches, no
            ' printer is selected and the paper list stays empty.
            If StrCurrentPrinter = mPD.PrinterName Then iIndex = i
            cboPrinter.Items.Add(StrCurrentPrinter)
        Next i
        If iIndex <> -1 Then
            cboPrinter.SelectedIndex = iIndex

            ' Load the paper sizes.
            If mPD.Papers Is Nothing Then
                aPrintDoc = New Printing.PrintDocument
                aPrintDoc.PrinterSettings.PrinterName = cboPrinter.SelectedItem
                ReDim mPD.Papers(aPrintDoc.PrinterSettings.PaperSizes.Count - 1)
                CType(aPrintDoc.PrinterSettings.PaperSizes, ICollection).CopyTo(mPD.Papers, 0)
            End If

            iIndex = -1
            For j = 0 To UBound(mPD.Papers)
                cboPaper.Items.Add(mPD.Papers(j).PaperName)
                If mPD.Papers(j).Kind = mPD.PaperSize.Kind Then iIndex = j
            Next j
            If iIndex <> -1 Then
                cboPaper.SelectedIndex = iIndex
            Else
                cboPaper.SelectedIndex = -1
            End If
        End If


        iIndex = -1
        For i = 0 To aInstalledFonts.Families.Count - 1
            strFontName = aInstalledFonts.Families(i).Name
            If strFontName = mPD.FontName Then iIndex = i
            cboFontName.Items.Add(strFontName)
        Next
        aInstalledFonts.Dispose()
        If iIndex <> -1 Then cboFontName.SelectedIndex = iIndex


        iIndex = -1
        ' Gives 8, 8.5, 9 and so on up to 12, nine items in all. Halves are exact in Single, so
        ' the equality test against mPD.FontSize can match.
        For dl = 8 To 12 Step 0.5
            cboFontSize.Items.Add(dl)
            If dl = mPD.FontSize Then iIndex = cboFontSize.Items.Count - 1
        Next

        If iIndex <> -1 Then cboFontSize.SelectedIndex = iIndex

        cboOrientation.Items.Add("Landscape")
        cboOrientation.Items.Add("Portrait")

        ' Any value other than "Landscape", including an empty one, selects Portrait.
        If mPD.Orientation = "Landscape" Then
            cboOrientation.SelectedIndex = 0
        Else
            cboOrientation.SelectedIndex = 1
        End If

        ' The values are set before the minimums. A later minimum above a value raises it on
        ' screen, and the raised values are then copied into mPD, which OK saves.
        nudBottomMargin.Value = mPD.BottomMargin
        nudLeftMargin.Value = mPD.LeftMargin
        nudRightMargin.Value = mPD.RightMargin
        nudTopMargin.Value = mPD.TopMargin


        If mPD.PrinterName <> "" Then
            ' Changes the printer on the PageSettings created with the form. Its PrintableArea
            ' then reflects that printer for the minimums below.
            mPaS.PrinterSettings.PrinterName = mPD.PrinterName

            nudLeftMargin.Minimum = mPaS.PrintableArea.Left / 100
            nudTopMargin.Minimum = mPaS.PrintableArea.Top / 100

            nudRightMargin.Minimum = If(mPaS.PrintableArea.IsEmpty, 0, (mPaS.PaperSize.Width - mPaS.PrintableArea.Right) / 100)
            nudBottomMargin.Minimum = If(mPaS.PrintableArea.IsEmpty, 0, (mPaS.PaperSize.Height - mPaS.PrintableArea.Bottom) / 100)
            mPD.BottomMargin = nudBottomMargin.Value
            mPD.LeftMargin = nudLeftMargin.Value
            mPD.RightMargin = nudRightMargin.Value
            mPD.TopMargin = nudTopMargin.Value
        End If

        Application.DoEvents()
        OK_Button.Enabled = mPD.IsValid

        ' Cleared last, so only changes made by the user from here on reach mPD.
        mbInitializing = False
    End Sub
#End Region

End Class
