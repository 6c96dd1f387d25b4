''' <summary>
''' Shows the program's name, version and picture, and the licence state: non-expiring, or the
''' trial's expiry date that ValidateInstall computed. OK closes it.
''' </summary>
Public Class dlgAbout

    Private Sub dlgAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About " & APPNAME
        picBudgetImage.Image = My.Resources.BudgetImage
        lblProductName.Text = APPNAME
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
        If gbNonExpiring Then
            lblLicense.Text = "Licensed: non-expiring"
        Else
            lblLicense.Text = "Trial expires " & gdExpirationDate.ToShortDateString
        End If
    End Sub

End Class
