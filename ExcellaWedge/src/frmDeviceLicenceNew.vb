''' <summary>
''' A dialog that collects a serial and a key, enables OK only when both are filled in, and closes
''' with OK only after ValidateKey accepts the pair.
''' </summary>
Friend Class frmDeviceLicenceNew

    Private Sub txtSerial_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerial.TextChanged, txtKey.TextChanged
        ' Both text boxes share this handler, so the button follows whichever box changes.
        butOk.Enabled = (String.IsNullOrEmpty(txtSerial.Text) = False) And (String.IsNullOrEmpty(txtKey.Text) = False)
    End Sub

    ReadOnly Property Serial As String
        Get
            Return txtSerial.Text
        End Get
    End Property

    ReadOnly Property Key As String
        Get
            Return txtKey.Text
        End Get
    End Property

    Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click

        Try
            ' When the key is rejected, the dialog stays open for another try. Any exception
            ' during validation is shown in a message box, and then the form is activated again so
            ' it gets focus back.
            If ValidateKey(txtSerial.Text, txtKey.Text) = False Then
                MessageBox.Show("Could not validate activation key. Please try again.", "Activation", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Else
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            MessageBox.Show("Error activating software: " & ex.Message, "Activation", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Activate()
        End Try

    End Sub

End Class
