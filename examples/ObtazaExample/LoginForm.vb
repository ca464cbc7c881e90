' A minimal prompt for the login name and password.
Public Class LoginForm
    Inherits Form
    Private ReadOnly _name As New TextBox With {.Location = New Point(90, 12), .Width = 160}
    Private ReadOnly _password As New TextBox With {.Location = New Point(90, 40), .Width = 160, .UseSystemPasswordChar = True}

    Public Sub New()
        Text = "Log in"
        ClientSize = New Size(265, 105)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        Dim ok As New Button With {.Text = "OK", .Location = New Point(94, 72), .DialogResult = DialogResult.OK}
        Dim cancel As New Button With {.Text = "Cancel", .Location = New Point(175, 72), .DialogResult = DialogResult.Cancel}
        Controls.AddRange({New Label With {.Text = "Login name", .Location = New Point(10, 15), .AutoSize = True}, _name,
                           New Label With {.Text = "Password", .Location = New Point(10, 43), .AutoSize = True}, _password, ok, cancel})
        AcceptButton = ok : CancelButton = cancel
    End Sub

    Public Shared Function Ask(ByRef name As String, ByRef password As String) As Boolean
        Using f As New LoginForm
            If f.ShowDialog() <> DialogResult.OK Then Return False
            name = f._name.Text : password = f._password.Text
            Return True
        End Using
    End Function
End Class
