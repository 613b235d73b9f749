Friend Class frmAcceptPassword

    ''' <summary>
    ''' The typed password is compared in its encrypted form with Settings.SettingsPassword, as the
    ''' Security tab compares the old password. A wrong one keeps the dialog open for another try.
    ''' </summary>
    Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click
        If DESEncryptString(txtPassword.Text).Equals(Settings.SettingsPassword) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            lblResult.Text = "Invalid password. Please try again."
            txtPassword.Focus()
            txtPassword.SelectAll()
        End If
    End Sub

End Class
