''' <summary>
''' Lets the user edit a category string in a multiline text box and hands it back through Category,
''' with DialogResult set to OK or Cancel. Every edit is written to a budget item's Comments
''' property and read back, so the box always shows whatever Comments returns, with the caret moved
''' left by the number of characters removed. On load, ButtonHelp is attached to each top-level
''' control. It looks up a help record named "EC_" plus the control's name, then opens help using
''' the namespace from the shared "EC_" record.
''' </summary>
Public Class dlgEditCategory
    ''' <summary>
    ''' Created with Nothing and used only to clean the typed text through its Comments property.
    ''' </summary>
    Private BI As New clsBIClass.clsBudgetItem(Nothing)

    Private Sub ButtonHelp(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs)
        ' Get the instance that fired the event.
        Dim currentcontrol As Control = Nothing
        Dim hdrName As String = ""
        Dim HelpKeyword As String = ""
        Dim HelpNamespace As String = ""
        Dim HelpNavigator As System.Windows.Forms.HelpNavigator
        Dim hdr As HelpCommon.clsHelpDataRecord = Nothing

        ' If the sender object is a control...
        If TypeOf sender Is Control Then
            currentcontrol = CType(sender, Control)

            ' For example, txtCategory gives "EC_txtCategory"; if no record has that name, the
            ' event stays unhandled.
            hdrName = "EC_" + currentcontrol.Name

            'Try to get the HelpDataRecord object that contains the data for the control.
            If HelpCommon.HDRs.Exists(hdrName) Then
                hdr = HelpCommon.HDRs(hdrName)

                HelpKeyword = hdr.HelpKeyword
                HelpNavigator = hdr.HelpNavigator
                ' Reads the shared "EC_" record, so that record must exist alongside the
                ' per-control one.
                HelpNamespace = HelpCommon.HDRs("EC_").HelpNamespace

                Help.ShowHelp(Me, HelpNamespace, HelpNavigator, HelpKeyword)

                'Set the Handled property of HelpEventArgs to true to prevent
                'the parent's Help event from being called.
                hlpevent.Handled = True
            End If
        End If

    End Sub

    Friend Property Category() As String
        Get
            Return txtCategory.Text
        End Get
        Set(ByVal value As String)
            txtCategory.Text = value
        End Set
    End Property

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCategory.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            Me.OK_Button.Focus()
        End If
    End Sub

    Private Sub txtCategory_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCategory.TextChanged
        Dim i As Integer
        Dim j As Integer

        i = txtCategory.SelectionStart
        j = Len(txtCategory.Text)
        BI.Comments = txtCategory.Text
        ' The Text setter raises TextChanged again only if the cleaned text differs.
        txtCategory.Text = BI.Comments
        If Len(txtCategory.Text) < j Then
            ' Example: caret at 5 in 10 characters, cleaned to 8, so the caret moves to 3.
            i = i - (j - Len(BI.Comments))
        End If
        If i < 0 Then
            i = 0
        End If
        txtCategory.SelectionStart = i

    End Sub

    Private Sub dlgEditCategory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim currentControl As Control = Nothing

        ' Covers only direct children, so the buttons inside TableLayoutPanel1 get no handler.
        For Each currentControl In Me.Controls
            AddHandler currentControl.HelpRequested, AddressOf ButtonHelp
        Next


    End Sub

    Private Sub frmEditCategory_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.txtCategory.Focus()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
