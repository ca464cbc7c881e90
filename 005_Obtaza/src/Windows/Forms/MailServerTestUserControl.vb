' Lets a user try out mail server settings by sending a test message from values typed into the
' editors. InitializeControl binds a supplied MailService to MailServiceBindingSource, but the
' Send handler does not read that object back; it builds a fresh MailService from the editors'
' current values and passes it, with subject and body, to MailManager.SendMail. The remaining
' handlers enable or disable editors to match the delivery choice and checkboxes, or fill paths
' from file and folder dialogs.
Imports DevExpress.XtraEditors.Repository

Namespace Windows.Forms
Public Class MailServerTestUserControl


    Public Sub InitializeControl(ByVal serviceInfo As MailService)

        MailServiceBindingSource.DataSource = serviceInfo

    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            Dim mgr As MailManager = New MailManager()
            Dim svc As MailService = New MailService()

            svc.FromAddress = txtFrom.EditValue
            svc.ToAddresss = txtTo.editvalue
            svc.CcAddress = txtCc.EditValue
            svc.IsHtmlBody = False

            ' An attachment is built only when the box is checked and the path is non-blank after
            ' trimming; it is set on the manager, not on the service, and any exception from
            ' creating it lands in the Catch below.
            If chkAttachment.Checked AndAlso txtAttachment.Text.Trim <> "" Then
                Dim att As New System.Net.Mail.Attachment(txtAttachment.EditValue)
                mgr.Attachment = att
            End If

            svc.ServerName = txtExchange.EditValue
            svc.PortNumber = txtPortNumber.EditValue
            svc.UseNetworkCredential = chkUseNetworkCredential.Checked
            svc.UserName = txtUserName.EditValue
            svc.Password = txtPassword.EditValue
            svc.DomainName = txtDomain.EditValue
            ' The combo's index is stored as the delivery method, so item order in cboDelivery
            ' must match what MailService expects.
            svc.DeliveryMethod = cboDelivery.SelectedIndex
            svc.PickUpLocation = txtPickupLocation.EditValue
            svc.SSLEnabled = chkSSL.Checked

            ' A False result shows nothing; any exception shows its message, and Finally restores
            ' the cursor either way.
            If mgr.SendMail(svc, txtSubject.Text, txtMessage.Text) Then
                MsgBox("Message successfully created and forwarded to host. Please verify if the mail was received in Outlook or any other mail client you may be using", MsgBoxStyle.Information)
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub cboDelivery_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDelivery.SelectedIndexChanged

        ' Index 0 disables the pickup folder; any other index, including -1 with nothing selected,
        ' enables it.
        If cboDelivery.SelectedIndex = 0 Then
            txtPickupLocation.Enabled = False
        Else
            txtPickupLocation.Enabled = True
        End If
    End Sub

    Private Sub chkUseNetworkCredential_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseNetworkCredential.CheckedChanged
        ' These editors are disabled, not cleared, so their values are still copied into the
        ' service on send.
        txtUserName.Enabled = Not chkUseNetworkCredential.Checked
        txtPassword.Enabled = Not chkUseNetworkCredential.Checked
        txtDomain.Enabled = Not chkUseNetworkCredential.Checked
    End Sub

    Private Sub chkAttachment_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAttachment.CheckedChanged
        txtAttachment.Enabled = chkAttachment.Checked
    End Sub
    Private Sub txtPickupLocation_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtPickupLocation.ButtonClick
        Try


            Dim browser As New FolderBrowserDialog()

            ' Cancelling leaves the existing pickup path unchanged.
            If browser.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                txtPickupLocation.EditValue = browser.SelectedPath
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub txtAttachment_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtAttachment.ButtonClick
        Try


            Dim browser As New OpenFileDialog()
            browser.Filter = "All Files|*.*"
            browser.Multiselect = False

            ' Only one file can be chosen, and cancelling keeps the current attachment path.
            If browser.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                txtAttachment.EditValue = browser.FileName
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
End Namespace
