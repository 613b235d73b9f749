Friend Class frmImagePreview

    Private m_intSecondsLeft As Integer

    ''' <summary>
    ''' The scan shown. On Accept the corrected MICR line and the captured amount and account are
    ''' written back to it.
    ''' </summary>
    Public Property Scan As ScanData

    Private Sub frmImagePreview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim blnNoRead As Boolean = String.IsNullOrEmpty(Scan.MICRLine.MicrRaw)

        icFront.Bitmap = Scan.Front
        If Settings.ImagePreviewShowBack AndAlso Scan.Back IsNot Nothing Then
            icBack.Bitmap = Scan.Back
        Else
            ' Without the back the front takes its place.
            icBack.Visible = False
            icFront.Height = icBack.Bottom - icFront.Top
        End If

        txtMicr.Text = Scan.MICRLine.MicrRaw
        txtMicr.ReadOnly = Not Settings.ImagePreviewAllowMicrEdit

        ' A no-read cheque has its amount and account captured as MicrNoReadCapture says, as
        ' ScanData.SaveAmount and SaveAccount write them.
        txtAmount.Enabled = Settings.ImagePreviewCaptureAmount AndAlso (Not blnNoRead OrElse Settings.MicrNoReadCapture <> CaptureFieldsEnum.Account)
        txtAccount.Enabled = blnNoRead AndAlso Settings.MicrNoReadCapture <> CaptureFieldsEnum.Amount
        lblAmountLabel.Enabled = txtAmount.Enabled
        lblAccountLabel.Enabled = txtAccount.Enabled

        PlaceForm()

        If Settings.ImagePreviewEnableTimeout Then
            m_intSecondsLeft = Settings.ImagePreviewTimeout
            ShowTimeLeft()
            timTimeout.Enabled = True
        End If
    End Sub

    Private Sub frmImagePreview_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If txtAmount.Enabled Then
            txtAmount.Focus()
        ElseIf txtAccount.Enabled Then
            txtAccount.Focus()
        Else
            butOk.Focus()
        End If
    End Sub

    Private Sub PlaceForm()
        Dim rctArea As Rectangle = Screen.PrimaryScreen.WorkingArea
        Select Case Settings.ImagePreviewLocation
            Case PreviewLocation.TopLeft
                Me.Location = New Point(rctArea.Left, rctArea.Top)
            Case PreviewLocation.TopRight
                Me.Location = New Point(rctArea.Right - Me.Width, rctArea.Top)
            Case PreviewLocation.BottomLeft
                Me.Location = New Point(rctArea.Left, rctArea.Bottom - Me.Height)
            Case PreviewLocation.BottomRight
                Me.Location = New Point(rctArea.Right - Me.Width, rctArea.Bottom - Me.Height)
            Case Else
                Me.Location = New Point(rctArea.Left + (rctArea.Width - Me.Width) \ 2, rctArea.Top + (rctArea.Height - Me.Height) \ 2)
        End Select
    End Sub

    ''' <summary>
    ''' Writes the edits back to the scan. False, with the reason shown, when the amount is not a
    ''' number; the scan is then left as it was.
    ''' </summary>
    Private Function ApplyEdits() As Boolean
        Dim decAmount As Decimal

        If txtAmount.Enabled AndAlso Not Decimal.TryParse(txtAmount.Text, decAmount) Then
            lblMessage.Text = "Please enter the amount as a number."
            txtAmount.Focus()
            txtAmount.SelectAll()
            Return False
        End If

        If txtAmount.Enabled Then Scan.CapturedAmount = decAmount
        If txtAccount.Enabled Then Scan.CapturedAccount = txtAccount.Text
        ' Setting MICRLine recalculates the file names from the corrected line.
        If Settings.ImagePreviewAllowMicrEdit AndAlso txtMicr.Text <> Scan.MICRLine.MicrRaw Then
            Scan.MICRLine = New MicrLine(txtMicr.Text)
            Scan.MicrRepaired = True
        End If
        Return True
    End Function

    Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click
        timTimeout.Enabled = False
        If Not ApplyEdits() Then Return

        If Not Scan.TestSavePath() AndAlso MessageBox.Show("No save path is set for this kind of scan, so its images will not be saved. Accept anyway?", "Image Preview", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then Return
        If Not Scan.TestAifSave() AndAlso MessageBox.Show("The AIF record needs amount capture, an output folder and both images, so it will not be saved. Accept anyway?", "Image Preview", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then Return

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' When the time runs out the default answer is given without questions. An accept whose
    ''' amount is not a number rejects instead, so no half-typed amount is used.
    ''' </summary>
    Private Sub timTimeout_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timTimeout.Tick
        m_intSecondsLeft -= 1
        ShowTimeLeft()
        If m_intSecondsLeft <= 0 Then
            timTimeout.Enabled = False
            If Settings.ImagePreviewDefaultAccept AndAlso ApplyEdits() Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
        End If
    End Sub

    Private Sub ShowTimeLeft()
        lblMessage.Text = If(Settings.ImagePreviewDefaultAccept, "Accepting", "Rejecting") & " in " & m_intSecondsLeft & " second(s)."
    End Sub

End Class
