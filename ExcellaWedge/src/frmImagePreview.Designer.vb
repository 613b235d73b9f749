<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImagePreview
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
        Me.components = New System.ComponentModel.Container()
        Me.icFront = New ExcellaWedge.InspectionControl()
        Me.icBack = New ExcellaWedge.InspectionControl()
        Me.lblMicrLabel = New System.Windows.Forms.Label()
        Me.txtMicr = New System.Windows.Forms.TextBox()
        Me.lblAmountLabel = New System.Windows.Forms.Label()
        Me.txtAmount = New System.Windows.Forms.TextBox()
        Me.lblAccountLabel = New System.Windows.Forms.Label()
        Me.txtAccount = New System.Windows.Forms.TextBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.butOk = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.timTimeout = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'icFront
        '
        Me.icFront.BackColor = System.Drawing.Color.DimGray
        Me.icFront.Location = New System.Drawing.Point(12, 12)
        Me.icFront.Name = "icFront"
        Me.icFront.Size = New System.Drawing.Size(736, 240)
        Me.icFront.TabIndex = 0
        '
        'icBack
        '
        Me.icBack.BackColor = System.Drawing.Color.DimGray
        Me.icBack.Location = New System.Drawing.Point(12, 258)
        Me.icBack.Name = "icBack"
        Me.icBack.Size = New System.Drawing.Size(736, 240)
        Me.icBack.TabIndex = 1
        '
        'lblMicrLabel
        '
        Me.lblMicrLabel.AutoSize = True
        Me.lblMicrLabel.Location = New System.Drawing.Point(12, 511)
        Me.lblMicrLabel.Name = "lblMicrLabel"
        Me.lblMicrLabel.Size = New System.Drawing.Size(56, 13)
        Me.lblMicrLabel.TabIndex = 2
        Me.lblMicrLabel.Text = "MICR line:"
        '
        'txtMicr
        '
        Me.txtMicr.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMicr.Location = New System.Drawing.Point(90, 508)
        Me.txtMicr.Name = "txtMicr"
        Me.txtMicr.Size = New System.Drawing.Size(658, 21)
        Me.txtMicr.TabIndex = 3
        '
        'lblAmountLabel
        '
        Me.lblAmountLabel.AutoSize = True
        Me.lblAmountLabel.Location = New System.Drawing.Point(12, 539)
        Me.lblAmountLabel.Name = "lblAmountLabel"
        Me.lblAmountLabel.Size = New System.Drawing.Size(46, 13)
        Me.lblAmountLabel.TabIndex = 4
        Me.lblAmountLabel.Text = "Amount:"
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(90, 536)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(120, 20)
        Me.txtAmount.TabIndex = 5
        '
        'lblAccountLabel
        '
        Me.lblAccountLabel.AutoSize = True
        Me.lblAccountLabel.Location = New System.Drawing.Point(230, 539)
        Me.lblAccountLabel.Name = "lblAccountLabel"
        Me.lblAccountLabel.Size = New System.Drawing.Size(50, 13)
        Me.lblAccountLabel.TabIndex = 6
        Me.lblAccountLabel.Text = "Account:"
        '
        'txtAccount
        '
        Me.txtAccount.Location = New System.Drawing.Point(300, 536)
        Me.txtAccount.Name = "txtAccount"
        Me.txtAccount.Size = New System.Drawing.Size(200, 20)
        Me.txtAccount.TabIndex = 7
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(12, 571)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(560, 18)
        Me.lblMessage.TabIndex = 8
        '
        'butOk
        '
        Me.butOk.Location = New System.Drawing.Point(592, 566)
        Me.butOk.Name = "butOk"
        Me.butOk.Size = New System.Drawing.Size(75, 23)
        Me.butOk.TabIndex = 9
        Me.butOk.Text = "&Accept"
        Me.butOk.UseVisualStyleBackColor = True
        '
        'butCancel
        '
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(673, 566)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 10
        Me.butCancel.Text = "&Reject"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'timTimeout
        '
        Me.timTimeout.Interval = 1000
        '
        'frmImagePreview
        '
        Me.AcceptButton = Me.butOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(760, 601)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOk)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.txtAccount)
        Me.Controls.Add(Me.lblAccountLabel)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.lblAmountLabel)
        Me.Controls.Add(Me.txtMicr)
        Me.Controls.Add(Me.lblMicrLabel)
        Me.Controls.Add(Me.icBack)
        Me.Controls.Add(Me.icFront)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImagePreview"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Image Preview"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents icFront As ExcellaWedge.InspectionControl
    Friend WithEvents icBack As ExcellaWedge.InspectionControl
    Friend WithEvents lblMicrLabel As System.Windows.Forms.Label
    Friend WithEvents txtMicr As System.Windows.Forms.TextBox
    Friend WithEvents lblAmountLabel As System.Windows.Forms.Label
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblAccountLabel As System.Windows.Forms.Label
    Friend WithEvents txtAccount As System.Windows.Forms.TextBox
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents butOk As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents timTimeout As System.Windows.Forms.Timer

End Class
