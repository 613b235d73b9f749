''' <summary>
''' Runs the activation dialog for one device serial number, which the load handler shows and uses
''' to decide whether the trial button appears. Editing the key text enables Activate only while the
''' text is non-empty. Activate first tries the text as a per-device key, then as an enterprise key;
''' either success saves settings and closes with OK. Continuing the trial also closes with OK but
''' saves nothing, so the caller cannot tell trial from activation by DialogResult alone.
''' </summary>
Class frmLicense
    Private m_strSerialNumber As String

    Public Sub New(ByVal strSerial As String)
        InitializeComponent()

        Me.m_strSerialNumber = strSerial
    End Sub

    Private Sub frmLicense_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtDeviceSerial.Text = m_strSerialNumber

        ' The trial is offered only while more than zero days remain; zero or a negative count
        ' hides the button.
        butTrial.Visible = (TrialPeriod.Instance.GetTrialPeriodLeft(m_strSerialNumber) > 0)

        Me.Activate()
    End Sub

    Private Sub txtDeviceKey_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDeviceKey.TextChanged
        ValidateDevice()
    End Sub

    Private Sub butActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butActivate.Click
        Try
            ' The enterprise check runs only after the per-device check fails, so a key valid as
            ' both is stored as a device registration.
            If modSecurity.ValidateKey(m_strSerialNumber, txtDeviceKey.Text) Then
                Settings.RegisteredDevices.Add(m_strSerialNumber, clsRegistrationEntry.Register(m_strSerialNumber, txtDeviceKey.Text))
                Settings.SaveSettings()
                MessageBox.Show("Your activation has been successful.", "Activation", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            ElseIf modSecurity.ValidateEnterpriseKey(txtDeviceKey.Text) Then
                Settings.LicenceKey = txtDeviceKey.Text
                Settings.SaveSettings()
                MessageBox.Show("Your corporate activation has been successful.", "Activation", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                MessageBox.Show("Could not validate activation key. Please try again.", "Activation", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
            End If
        Catch ex As Exception
            ' Any exception from validation, registration or saving lands here, and the dialog
            ' stays open for another try.
            MessageBox.Show("Error activating software: " & ex.Message, "Activation", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
            Me.Activate()
        End Try
    End Sub

    Private Sub butTrial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butTrial.Click
        Try
            ' Days are read again at click time rather than reused from the load check.
            MessageBox.Show("You have " & TrialPeriod.Instance.GetTrialPeriodLeft(m_strSerialNumber) & " days trial remaining.", "Trial Activation", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("Error activating software: " & ex.Message, "Trial Activation", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
            Me.Activate()
        End Try
    End Sub

    Private Sub ValidateDevice()
        ' Whitespace-only text counts as non-empty, so it enables the button and is rejected only
        ' at validation.
        Me.butActivate.Enabled = Not String.IsNullOrEmpty(txtDeviceKey.Text)
    End Sub

End Class
