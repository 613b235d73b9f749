<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicense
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLicense))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblDeviceSerialLabel = New System.Windows.Forms.Label
        Me.lblDeviceKeyLabel = New System.Windows.Forms.Label
        Me.txtDeviceSerial = New System.Windows.Forms.TextBox
        Me.txtDeviceKey = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.butCancel = New System.Windows.Forms.Button
        Me.butActivate = New System.Windows.Forms.Button
        Me.butTrial = New System.Windows.Forms.Button
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Key128
        Me.PictureBox1.Location = New System.Drawing.Point(16, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(34, 42)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(56, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(308, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "MagTek Excella Wedge"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(72, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(278, 25)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Please enter your activation key"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDeviceSerialLabel
        '
        Me.lblDeviceSerialLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeviceSerialLabel.Location = New System.Drawing.Point(12, 91)
        Me.lblDeviceSerialLabel.Name = "lblDeviceSerialLabel"
        Me.lblDeviceSerialLabel.Size = New System.Drawing.Size(115, 25)
        Me.lblDeviceSerialLabel.TabIndex = 3
        Me.lblDeviceSerialLabel.Text = "Device Serial No:"
        Me.lblDeviceSerialLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDeviceKeyLabel
        '
        Me.lblDeviceKeyLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeviceKeyLabel.Location = New System.Drawing.Point(13, 119)
        Me.lblDeviceKeyLabel.Name = "lblDeviceKeyLabel"
        Me.lblDeviceKeyLabel.Size = New System.Drawing.Size(98, 25)
        Me.lblDeviceKeyLabel.TabIndex = 5
        Me.lblDeviceKeyLabel.Text = "Activation Key:"
        Me.lblDeviceKeyLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDeviceSerial
        '
        Me.txtDeviceSerial.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDeviceSerial.Location = New System.Drawing.Point(133, 94)
        Me.txtDeviceSerial.Name = "txtDeviceSerial"
        Me.txtDeviceSerial.ReadOnly = True
        Me.txtDeviceSerial.Size = New System.Drawing.Size(270, 20)
        Me.txtDeviceSerial.TabIndex = 4
        '
        'txtDeviceKey
        '
        Me.txtDeviceKey.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDeviceKey.Location = New System.Drawing.Point(133, 122)
        Me.txtDeviceKey.Name = "txtDeviceKey"
        Me.txtDeviceKey.Size = New System.Drawing.Size(271, 20)
        Me.txtDeviceKey.TabIndex = 6
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.CornflowerBlue
        Me.Panel1.Location = New System.Drawing.Point(127, 62)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(165, 2)
        Me.Panel1.TabIndex = 2
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(322, 162)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(82, 27)
        Me.butCancel.TabIndex = 9
        Me.butCancel.Text = "Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'butActivate
        '
        Me.butActivate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butActivate.Location = New System.Drawing.Point(234, 162)
        Me.butActivate.Name = "butActivate"
        Me.butActivate.Size = New System.Drawing.Size(82, 27)
        Me.butActivate.TabIndex = 8
        Me.butActivate.Text = "Activate"
        Me.butActivate.UseVisualStyleBackColor = True
        '
        'butTrial
        '
        Me.butTrial.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butTrial.Location = New System.Drawing.Point(133, 162)
        Me.butTrial.Name = "butTrial"
        Me.butTrial.Size = New System.Drawing.Size(95, 27)
        Me.butTrial.TabIndex = 7
        Me.butTrial.Text = "Continue Trial"
        Me.butTrial.UseVisualStyleBackColor = True
        '
        'frmLicense
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(416, 201)
        Me.Controls.Add(Me.butTrial)
        Me.Controls.Add(Me.butActivate)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtDeviceKey)
        Me.Controls.Add(Me.txtDeviceSerial)
        Me.Controls.Add(Me.lblDeviceKeyLabel)
        Me.Controls.Add(Me.lblDeviceSerialLabel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmLicense"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "License Activation"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDeviceSerialLabel As System.Windows.Forms.Label
    Friend WithEvents lblDeviceKeyLabel As System.Windows.Forms.Label
    Friend WithEvents txtDeviceSerial As System.Windows.Forms.TextBox
    Friend WithEvents txtDeviceKey As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents butActivate As System.Windows.Forms.Button
    Friend WithEvents butTrial As System.Windows.Forms.Button
End Class
