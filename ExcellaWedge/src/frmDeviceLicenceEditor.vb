''' <summary>
''' Lists the registered device licences in Settings.RegisteredDevices, keyed by serial and shown
''' with their expiry or Never, and lets the user add or remove entries. ShowDevices clears the list
''' and rebuilds it from the dictionary on load and after each add or remove, so the view follows
''' the dictionary rather than being edited in place.
''' </summary>
Friend Class frmDeviceLicenceEditor

    Private Sub frmDeviceLicenceEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowDevices()
    End Sub

    Private Sub ShowDevices()
        lvDevices.Items.Clear()
        For Each kvp As KeyValuePair(Of String, clsRegistrationEntry) In Settings.RegisteredDevices
            ' The serial goes in the first column, which becomes the item's Text, and
            ' butRemove_Click uses that Text as the dictionary key.
            lvDevices.Items.Add(New ListViewItem({kvp.Key, If(kvp.Value.HasExpiry, kvp.Value.Expiry.ToString("d"), "Never")}))
        Next
    End Sub

    ''' <summary>
    ''' frmDeviceLicenceNew returns OK only for a key that validates for its serial. A new licence
    ''' for a serial already listed replaces the old one. Changes are saved at once.
    ''' </summary>
    Private Sub butAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAdd.Click
        Using frm As New frmDeviceLicenceNew
            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Try
                    Settings.RegisteredDevices(frm.Serial) = clsRegistrationEntry.Register(frm.Serial, frm.Key)
                    Settings.SaveSettings()
                Catch ex As Exception
                    MessageBox.Show("Error activating software: " & ex.Message, "Activation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try
                ' Runs even when registration failed, so the list shows what the dictionary
                ' actually holds.
                ShowDevices()
            End If
        End Using
    End Sub

    Private Sub butRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRemove.Click
        For Each lviItem As ListViewItem In lvDevices.SelectedItems
            Settings.RegisteredDevices.Remove(lviItem.Text)
        Next
        Settings.SaveSettings()
        ShowDevices()
    End Sub

    Private Sub lvDevices_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvDevices.SelectedIndexChanged
        butRemove.Enabled = (lvDevices.SelectedItems.Count > 0)
    End Sub

End Class
