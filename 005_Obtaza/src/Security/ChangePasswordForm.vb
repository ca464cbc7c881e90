' Dialog for setting a new password on one login. InitializeForm must be called before showing it,
' because the OK handler reloads the login from the id it stores. OK checks that the new password
' is non-empty and matches the confirmation, then hands it to SysLogin.ChangePassword.
Imports Obtaza.Windows.Forms
Namespace Security
Public Class ChangePasswordForm

    Private _loginId As Integer

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    Public Sub InitializeForm(ByVal loginId As Integer)
        _loginId = loginId
        ' Ten characters matches the limit that SysLogin.ChangePassword enforces on the trimmed
        ' password, so the box cannot accept text the method would reject for length.
        Me.NewPasswordTextBox.MaxLength = 10
        Me.ConfirmTextBox.MaxLength = 10

    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        If String.IsNullOrEmpty(Me.NewPasswordTextBox.Text) Then
            MyMessageBox.ErrorBox("Password is invalid")
        ElseIf Me.NewPasswordTextBox.Text <> Me.ConfirmTextBox.Text Then
            MyMessageBox.Show("Passwords do not match")
        Else
            Dim logins As New Obtaza.Security.SysLogins
            ' Retrieve the loginitem object
            logins.Load(_loginId)
            Dim login As Obtaza.Security.SysLogin = logins.Item(0)
            login.ChangePassword(Me.NewPasswordTextBox.Text)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

End Class
End Namespace
