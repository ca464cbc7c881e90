' Edits a single mail service record. InitializeForm loads the record by ID, or creates a new one
' with defaults, and binds it to BindingSource1 so the editors change that object directly. The
' test button passes the same object to a test dialog, then keeps or reverts pending edits
' depending on the dialog result. Save writes the record and closes with OK. The other handlers
' enable or disable editors and build the From address.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Namespace Windows.Forms
Public Class MailServiceSetupForm

#Region "Local Variables"
    Private _mailService As MailService
#End Region

    Public Sub InitializeForm(ByVal mailServiceID As Integer)
        Dim _mailServices As New MailServices

        ' When Load returns False for the ID, a new record is added with defaults instead: port
        ' 25, network credential on, HTML body on, and the current time as its stamp.
        If _mailServices.Load(mailServiceID) Then
            _mailService = _mailServices(0)
        Else
            _mailService = _mailServices.AddNew()
            _mailService.PortNumber = 25
            _mailService.UseNetworkCredential = True
            _mailService.IsHtmlBody = True
            _mailService.RecordTimeStamp = Date.Now
        End If

        ' Binding happens only after the record exists, so the editors always show either the
        ' loaded or the defaulted record.
        Me.BindingSource1.DataSource = _mailService
    End Sub

#Region "Events"

    Private Sub btnTestEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestEmail.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim testForm As New MailServerTestForm()
            testForm.InitializeForm(_mailService)

            ' OK commits edits made through the test dialog to the record; any other result
            ' cancels them.
            If testForm.ShowDialog() = DialogResult.OK Then
                _mailService.EndEdit()
            Else
                _mailService.CancelEdit()
            End If

            testForm.Close()

        Catch ex As Exception
            Me.HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' Added rows keep their state so Update inserts them; any other row is forced to
            ' Modified so Update writes it as a change.
            If _mailService.RowState <> DataRowState.Added Then _mailService.RowState = DataRowState.Modified
            _mailService.Update()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Me.HandleError(ex)
        End Try
    End Sub

    Private Sub cboDelivery_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDelivery.SelectedIndexChanged

        ' Only delivery choices after the first enable the pickup location editor.
        If Me.cboDelivery.SelectedIndex = 0 Then 'Network
            txtPickupLocation.Enabled = False
        Else
            txtPickupLocation.Enabled = True
        End If

    End Sub

    Private Sub txtUserName_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserName.Validated
        txtFrom.Text = String.Format("{0}@{1}", txtUserName.Text.Trim, txtDomain.Text.Trim)
    End Sub

    Private Sub chkUseNetworkCredential_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseNetworkCredential.CheckedChanged

        ' The user name, password and domain editors are enabled only while the network credential
        ' box is unchecked.
        txtUserName.Enabled = Not chkUseNetworkCredential.Checked
        txtPassword.Enabled = Not chkUseNetworkCredential.Checked
        txtDomain.Enabled = Not chkUseNetworkCredential.Checked

    End Sub

    Private Sub txtPickupLocation_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtPickupLocation.ButtonClick
        Try
            Dim dlg As New System.Windows.Forms.OpenFileDialog
            dlg.Filter = "All Files|*.*"
            dlg.Multiselect = False

            If dlg.ShowDialog() = DialogResult.OK Then
                txtPickupLocation.EditValue = dlg.FileName
            End If

        Catch ex As Exception
            Me.HandleError(ex)
        End Try
    End Sub

#End Region

End Class
End Namespace
