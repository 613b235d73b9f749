<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeviceLicenceEditor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lvDevices = New System.Windows.Forms.ListView()
        Me.colSerial = New System.Windows.Forms.ColumnHeader()
        Me.colExpiry = New System.Windows.Forms.ColumnHeader()
        Me.butAdd = New System.Windows.Forms.Button()
        Me.butRemove = New System.Windows.Forms.Button()
        Me.butClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lvDevices
        '
        Me.lvDevices.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvDevices.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSerial, Me.colExpiry})
        Me.lvDevices.FullRowSelect = True
        Me.lvDevices.HideSelection = False
        Me.lvDevices.Location = New System.Drawing.Point(12, 12)
        Me.lvDevices.Name = "lvDevices"
        Me.lvDevices.Size = New System.Drawing.Size(411, 262)
        Me.lvDevices.TabIndex = 0
        Me.lvDevices.UseCompatibleStateImageBehavior = False
        Me.lvDevices.View = System.Windows.Forms.View.Details
        '
        'colSerial
        '
        Me.colSerial.Text = "Device Serial"
        Me.colSerial.Width = 250
        '
        'colExpiry
        '
        Me.colExpiry.Text = "Expires"
        Me.colExpiry.Width = 140
        '
        'butAdd
        '
        Me.butAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butAdd.Location = New System.Drawing.Point(12, 280)
        Me.butAdd.Name = "butAdd"
        Me.butAdd.Size = New System.Drawing.Size(75, 23)
        Me.butAdd.TabIndex = 1
        Me.butAdd.Text = "&Add..."
        Me.butAdd.UseVisualStyleBackColor = True
        '
        'butRemove
        '
        Me.butRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butRemove.Enabled = False
        Me.butRemove.Location = New System.Drawing.Point(93, 280)
        Me.butRemove.Name = "butRemove"
        Me.butRemove.Size = New System.Drawing.Size(75, 23)
        Me.butRemove.TabIndex = 2
        Me.butRemove.Text = "&Remove"
        Me.butRemove.UseVisualStyleBackColor = True
        '
        'butClose
        '
        Me.butClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butClose.Location = New System.Drawing.Point(348, 280)
        Me.butClose.Name = "butClose"
        Me.butClose.Size = New System.Drawing.Size(75, 23)
        Me.butClose.TabIndex = 3
        Me.butClose.Text = "&Close"
        Me.butClose.UseVisualStyleBackColor = True
        '
        'frmDeviceLicenceEditor
        '
        Me.AcceptButton = Me.butClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butClose
        Me.ClientSize = New System.Drawing.Size(435, 315)
        Me.Controls.Add(Me.butClose)
        Me.Controls.Add(Me.butRemove)
        Me.Controls.Add(Me.butAdd)
        Me.Controls.Add(Me.lvDevices)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDeviceLicenceEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Device Licences"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvDevices As System.Windows.Forms.ListView
    Friend WithEvents colSerial As System.Windows.Forms.ColumnHeader
    Friend WithEvents colExpiry As System.Windows.Forms.ColumnHeader
    Friend WithEvents butAdd As System.Windows.Forms.Button
    Friend WithEvents butRemove As System.Windows.Forms.Button
    Friend WithEvents butClose As System.Windows.Forms.Button

End Class
