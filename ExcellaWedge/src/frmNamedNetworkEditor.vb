''' <summary>
''' Edits the shared configured-device list as name/network grid rows: Load copies the settings into
''' the grid, and OK rebuilds the settings from the grid.
''' </summary>
Friend Class frmNamedNetworkEditor
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmNamedNetworkEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each cd As clsConfiguredDevice In clsSettings.ConfiguredDevices
            dgEntries.Rows.Add(New Object() {cd.Name, cd.Network})
        Next
    End Sub

    Private Sub butOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butOk.Click
        ' Clearing first means rows deleted in the grid also leave the settings.
        clsSettings.ConfiguredDevices.Clear()
        For Each dr As DataGridViewRow In dgEntries.Rows
            ' Skips the grid's blank entry row.
            If Not dr.IsNewRow Then
                clsSettings.ConfiguredDevices.Add(New clsConfiguredDevice(CStr(dr.Cells(0).Value), CStr(dr.Cells(1).Value)))
            End If
        Next
    End Sub
End Class
