''' <summary>
''' Fills the splash labels' format placeholders on load: the licensed-to label gets the enterprise
''' name from the licence key, or is hidden when none is found, and the version label gets the
''' application version.
''' </summary>
Public Class frmSplash

    Private Sub frmSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim enterpriseName As String = GetEnterpriseKeyName(Settings.LicenceKey)
        If Not String.IsNullOrEmpty(enterpriseName) Then
            lblLicensedTo.Text = String.Format(lblLicensedTo.Text, enterpriseName)
        Else
            lblLicensedTo.Visible = False
        End If
        lblVersion.Text = String.Format(lblVersion.Text, My.Application.Info.Version)
    End Sub

End Class
