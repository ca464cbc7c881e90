Imports Obtaza.Security

' A plain window whose menu opens each screen of the library as a dialog.
Public Class MainForm
    Inherits Form
    Private ReadOnly _menu As New MenuStrip

    Public Sub New()
        Dim identity As UserIdentity = CType(Obtaza.Security.Application.SecurityToken.Identity, UserIdentity)
        Text = "Obtaza example - " & identity.Name
        ClientSize = New Size(640, 400)
        MainMenuStrip = _menu
        Controls.Add(_menu)
        ' One line per screen: menu, entry, and the screen made ready to show.
        Add("Security", "Security console", Function() Ready(New SecurityConsoleForm, Sub(f) f.InitializeForm(True)))
        Add("Security", "Manage security", Function() Ready(New ManageSecurityForm, Sub(f) f.InitializeForm(True)))
        Add("Security", "Add user", Function() Ready(New ManageUserForm, Sub(f) f.InitializeForm()))
        Add("Security", "My user details", Function() Ready(New ManageUserForm, Sub(f) f.InitializeForm(identity.LoginId)))
        Add("Security", "Add role", Function() Ready(New ManageRolesForm, Sub(f) f.InitializeForm()))
        Add("Security", "Logged-in users", Function() Ready(New LoggedInUsersForm, Sub(f) f.InitializeForm()))
        Add("Security", "Change my password", Function() Ready(New ChangePasswordForm, Sub(f) f.InitializeForm(identity.LoginId)))
        Add("Security", "System information", Function() Ready(New SystemInfoForm, Sub(f) f.InitializeForm(True)))
        Add("Diagnostics", "Event viewer", Function() New Obtaza.Diagnostics.EventViewerForm)
        DialogsMenu.AddDialogs(Me)
    End Sub

    Private Shared Function Ready(Of T As Form)(ByVal f As T, ByVal init As Action(Of T)) As Form
        init(f)
        Return f
    End Function

    ' Adds an entry under the named top menu (made on first use); a click shows the screen as a dialog.
    Public Sub Add(ByVal menu As String, ByVal entry As String, ByVal screen As Func(Of Form))
        Dim top As ToolStripMenuItem = _menu.Items.OfType(Of ToolStripMenuItem)().FirstOrDefault(Function(m) m.Text = menu)
        If top Is Nothing Then
            top = New ToolStripMenuItem(menu)
            _menu.Items.Add(top)
        End If
        top.DropDownItems.Add(entry, Nothing, Sub(s, e)
                                                  Try
                                                      Using f As Form = screen()
                                                          f.ShowDialog(Me)
                                                      End Using
                                                  Catch ex As Exception
                                                      MessageBox.Show(ex.Message, entry, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                  End Try
                                              End Sub)
    End Sub
End Class
