Imports System.Reflection
Imports Obtaza.Data.Core
Imports Obtaza.Security
Imports Xunit

' The library's data and token holders are shared, and so are the WinForms dialogs: one test at a time in this assembly.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The security part (login and logout, consoles, user, role and menu forms, password change, system info, encoding) against the SQL Server stand-in, logged in as the built-in admin; screens under xvfb-run -a.
Public Class SecurityTests
    Implements IClassFixture(Of SqlServerStandIn), IDisposable
    Private Shared _nameCounter As Integer
    Private ReadOnly _sm As New SecurityManager

    Public Sub New(ByVal server As SqlServerStandIn)
        Dim c As New ServerConnection With {.ConnectionString = server.ConnectionString}
        Obtaza.Security.Application.DataServer = c
        Obtaza.Windows.Forms.Application.DataServer = c
        Obtaza.Diagnostics.Application.DataServer = c
        Obtaza.Security.Application.SecurityToken = CType(_sm.LoginUser("admin", "admin"), SecurityToken)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler System.Windows.Forms.Application.Idle, _pending
    End Sub

    Private Shared Function LoginOf(ByVal userId As Long) As SysLogin
        Dim l As New SysLogins
        l.Load(userId)
        Return l(0)
    End Function

    ' A new user through the library's calls: its login enabled, given a password, and the Administrators role.
    Private Shared Function NewUser(Optional ByVal pw As String = "pw1", Optional ByVal withAdminRole As Boolean = True) As SysLogin
        _nameCounter += 1
        Dim u As SysUser = New SysUsers().AddNew()
        u.Username = "user" & _nameCounter : u.FirstName = "Ann" : u.LastName = "Lee"
        u.Update()
        Dim l As SysLogin = LoginOf(u.SysUserId)
        l.ModifiedBy = "admin"
        l.EnableAccount()
        l.ChangePassword(pw)
        If withAdminRole Then
            Dim r As UserRole = New UserRoles().AddNew()
            r.SysUserID = u.SysUserId : r.SysRoleID = 1 : r.DateAdded = Now : r.LoginName = "admin"
            r.Update()
        End If
        Return LoginOf(u.SysUserId)
    End Function

    Private Shared Function NewRole() As SysRole
        _nameCounter += 1
        Dim r As SysRole = New SysRoles().AddNew()
        r.RoleName = "role" & _nameCounter : r.Description = "Role " & _nameCounter : r.DateCreated = Now : r.CreatedBy = "admin"
        r.Update()
        Return r
    End Function

    Private Shared Function C(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function

    ' A control with its tab page brought to the front.
    Private Shared Function Reveal(ByVal parent As Control, ByVal name As String) As Control
        Dim b As Control = C(Of Control)(parent, name), p As Control = b.Parent
        Do While p IsNot Nothing
            If TypeOf p Is TabPage Then CType(p.Parent, TabControl).SelectedTab = CType(p, TabPage)
            p = p.Parent
        Loop
        Return b
    End Function

    Private Shared Sub Click(ByVal parent As Control, ByVal name As String)
        CType(Reveal(parent, name), Button).PerformClick()
    End Sub

    ' Picks the grid row of the login named, as a click on it does.
    Private Shared Sub PickRow(ByVal parent As Control, ByVal loginName As String)
        Dim g As Xceed.Grid.GridControl = C(Of Xceed.Grid.GridControl)(parent, "xgrid")
        Dim r As Xceed.Grid.DataRow = g.DataRows.Cast(Of Xceed.Grid.DataRow)().First(Function(x) CType(x.SourceObject, SysLogin).LoginName = loginName)
        g.CurrentRow = r
        g.SelectedRows.Clear()
        g.SelectedRows.Add(r)
    End Sub

    Private Shared _pending As EventHandler

    ' Acts on the modal windows (dialogs, message boxes) that open next, one step each, in order.
    Private Shared Sub Answer(ParamArray steps() As Action(Of Form))
        Dim q As New Queue(Of Action(Of Form))(steps)
        Dim seen As New List(Of Form)
        RemoveHandler System.Windows.Forms.Application.Idle, _pending
        _pending = Sub(s, e)
                       Dim f As Form = System.Windows.Forms.Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                       If f Is Nothing OrElse seen.Contains(f) OrElse q.Count = 0 Then Return
                       seen.Add(f)
                       q.Dequeue()(f)
                   End Sub
        AddHandler System.Windows.Forms.Application.Idle, _pending
    End Sub

    Private Shared ReadOnly Yes As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.Yes
    Private Shared ReadOnly Ok As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.OK

    <Fact>
    Public Sub LogsInByNameAndPassword()
        Dim l As SysLogin = NewUser()
        Dim token As SecurityToken = CType(_sm.LoginUser(l.LoginName, "pw1"), SecurityToken)
        Dim id As UserIdentity = CType(token.Identity, UserIdentity)
        Assert.Equal(l.LoginName, id.Name)
        Assert.True(id.LoginDetails.LoggedIn)
        Assert.Equal(My.Computer.Name, id.LoginDetails.WorkStationName)
        Assert.Equal(1, id.Roles.Count)
    End Sub

    <Fact>
    Public Sub LogsOutOneAndAllAndForcesLogOut()
        Dim a As SysLogin = NewUser(), b As SysLogin = NewUser()
        Dim token As SecurityToken = CType(_sm.LoginUser(a.LoginName, "pw1"), SecurityToken)
        _sm.LoginUser(b.LoginName, "pw1")
        Assert.True(_sm.LogOutUser(token))
        Assert.False(LoginOf(a.SysUserID).LoggedIn)
        Assert.Throws(Of Exception)(Function() _sm.LogOutUser(99999))

        _sm.LoginUser(a.LoginName, "pw1")
        Using f As New LoggedInUsersForm
            f.InitializeForm()
            f.Show()
            PickRow(f, a.LoginName)
            Answer(Yes, Ok)
            Click(f, "btnLogout")
            Dim src As BindingSource = CType(C(Of Xceed.Grid.GridControl)(f, "xgrid").DataSource, BindingSource)
            Assert.DoesNotContain(a.LoginName, src.Cast(Of SysLogin)().Select(Function(x) x.LoginName))
        End Using
        Assert.False(LoginOf(a.SysUserID).LoggedIn)

        Using f As New Form, ctl As New ActiveUserListControl
            f.Controls.Add(ctl)
            ctl.InitializeControl()
            f.Show()
            PickRow(ctl, b.LoginName)
            Answer(Yes, Ok)
            Click(ctl, "btnLogout")
        End Using
        Assert.False(LoginOf(b.SysUserID).LoggedIn)

        _sm.LogOutAllUsers()
        Assert.Equal(0, _sm.GetLoggedInUsers().Count)
    End Sub

    <Fact>
    Public Sub ConsolesListUsersAndRoles()
        Dim l As SysLogin = NewUser()
        Using f As New SecurityConsoleForm
            f.InitializeForm(True)
            f.Show()
            Dim tv As TreeView = C(Of TreeView)(f, "OptionsTreeView"), lv As ListView = C(Of ListView)(f, "ListView1")
            tv.SelectedNode = tv.Nodes(0).Nodes("USERS")
            Assert.Contains(l.LoginName, lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
            tv.SelectedNode = tv.Nodes(0).Nodes("ROLES")
            Assert.Contains("Administrators", lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        End Using
        Using f As New ManageSecurityForm
            f.InitializeForm(True)
            f.Show()
            Dim nav As TreeView = C(Of TreeView)(f, "navigationControl"), panel As Control = C(Of Control)(f, "containerPanel")
            Dim click As MethodInfo = GetType(TreeView).GetMethod("OnNodeMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic)
            Dim shown As New List(Of String)
            For Each n As TreeNode In nav.Nodes(0).Nodes
                click.Invoke(nav, {New TreeNodeMouseClickEventArgs(n, MouseButtons.Left, 1, 0, 0)})
                shown.Add(panel.Controls(0).GetType().Name)
            Next
            Assert.Equal({"UserListControl", "RoleListControl", "FeatureListControl", "ActiveUserListControl"}, shown.Take(4))
        End Using
    End Sub

    <Fact>
    Public Sub AddsUserThroughTheForm()
        Using f As New ManageUserForm
            f.InitializeForm()
            f.Show()
            C(Of TextBox)(f, "txtUserName").Text = "newuser"
            C(Of TextBox)(f, "txtFirstName").Text = "Bob"
            C(Of TextBox)(f, "txtLastName").Text = "Ray"
            C(Of ComboBox)(f, "cboManagers").SelectedValue = 1
            C(Of RadioButton)(f, "optMale").Checked = True
            Answer(Ok)
            Click(f, "btnSave")
            Assert.False(f.DialogCancelled)
        End Using
        Dim users As New SysUsers
        users.Load()
        Dim u As SysUser = users.Cast(Of SysUser)().Single(Function(x) x.Username = "newuser")
        Assert.Equal("Bob Ray", u.DisplayName)
        Assert.Equal(1, u.ManagerId)
        Assert.True(u.LoginDetails.Disabled)
        Assert.True(u.LoginDetails.ChangePasswordOnNextLogon)
        Assert.Throws(Of AvLoginDisabledException)(Function() _sm.LoginUser("newuser", ""))
    End Sub

    <Fact>
    Public Sub EditsUserLoginAndRoles()
        Dim l As SysLogin = NewUser()
        Using f As New ManageUserForm
            f.InitializeForm(CInt(l.SysUserID))
            f.Show()
            Assert.Equal("Manage User - " & l.LoginName, f.Text)
            C(Of TextBox)(f, "txtJobTitle").Text = "Clerk"
            C(Of ComboBox)(f, "cboManagers").SelectedValue = 1
            C(Of RadioButton)(f, "optFemale").Checked = True
            f.ValidateChildren()
            Reveal(f, "txtPinNumber").Text = "1234"
            Dim cannotChange As CheckBox = C(Of CheckBox)(f, "chkUserCannotChangePassword")
            Assert.False(cannotChange.Checked)
            cannotChange.Checked = True
            Click(f, "btnSave")
            Answer(Sub(n) Click(n, "ButtonCancel"), Ok)
            Click(f, "btnEnableDisable")
            Assert.False(LoginOf(l.SysUserID).Disabled)
            Answer(Sub(n)
                       C(Of TextBox)(n, "txtNotes").Text = "On leave"
                       Click(n, "ButtonOk")
                   End Sub, Ok)
            Click(f, "btnEnableDisable")
            Assert.True(LoginOf(l.SysUserID).Disabled)
            Assert.Equal("On leave", LoginOf(l.SysUserID).Notes)
            Answer(Ok)
            Click(f, "btnEnableDisable")
            Assert.False(LoginOf(l.SysUserID).Disabled)
            Answer(Sub(p)
                       C(Of TextBox)(p, "NewPasswordTextBox").Text = "pw2"
                       C(Of TextBox)(p, "ConfirmTextBox").Text = "pw2"
                       Click(p, "OkButton")
                   End Sub, Ok)
            Click(f, "btnChangePassword")
            Dim roles As ListView = C(Of ListView)(f, "RolesListView")
            roles.Items(0).Selected = True
            Answer(Yes)
            Click(f, "btnRemoveRole")
            Assert.Equal(0, roles.Items.Count)
            Answer(Sub(s)
                       Click(s, "btnAddAll")
                       Click(s, "btnSave")
                   End Sub)
            Click(f, "btnAddRole")
            Assert.Contains("Administrators", roles.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        End Using
        Dim users As New SysUsers
        users.Load(CInt(l.SysUserID))
        Assert.Equal("Clerk", users(0).JobTitle)
        Assert.Equal(1, users(0).ManagerId)
        Assert.Equal("1234", LoginOf(l.SysUserID).PinNo)
        Assert.False(LoginOf(l.SysUserID).AllowPasswordChange)
        Assert.Equal(l.SysUserID, _sm.ValidateLogin(l.LoginName, "pw2"))
    End Sub

    <Fact>
    Public Sub AddsEditsAndDeletesRole()
        Dim id As Integer
        Using f As New ManageRolesForm
            f.InitializeForm()
            f.Show()
            C(Of TextBox)(f, "txtRoleName").Text = "Clerks"
            C(Of TextBox)(f, "txtDescription").Text = "Clerks"
            f.ValidateChildren()
            Click(f, "btnSave")
            Dim roles As New SysRoles
            roles.Load()
            Dim r As SysRole = roles.Cast(Of SysRole)().Single(Function(x) x.RoleName = "Clerks")
            Assert.Equal("Clerks", r.Description)
            id = r.SysRoleID
            r.Enabled = False ' an edit through the form leaves it disabled
            r.Update()
        End Using
        Using f As New ManageRolesForm
            f.InitializeForm(id)
            f.Show()
            C(Of TextBox)(f, "txtDescription").Text = "Front desk"
            f.ValidateChildren()
            Click(f, "btnSave")
        End Using
        Dim loaded As New SysRoles
        loaded.Load(id)
        Assert.Equal("Front desk", loaded(0).Description)
        Assert.False(loaded(0).Enabled)
        Answer(Yes, Ok)
        Call New ManageRolesForm().DeleteRole(id)
        loaded = New SysRoles()
        loaded.Load(id)
        Assert.Equal(0, loaded.Count)
    End Sub

    <Fact>
    Public Sub GrantsMenuGroupsAndItemsToRole()
        Dim role As SysRole = NewRole()
        Using f As New ManageMenuForm
            f.InitializeForm(role.SysRoleID)
            f.Show()
            Dim tv As TreeView = C(Of TreeView)(f, "tvMenu")
            tv.SelectedNode = tv.Nodes("1").Nodes("102")
            Click(f, "btnAdd")
            tv.SelectedNode = tv.Nodes("2")
            Click(f, "btnAdd")
            Click(f, "btnSave")
            Click(f, "btnSave")
        End Using
        Dim groups As Views.RoleMenuGroupViews = role.MenuGroups
        Assert.Equal({"Security", "System"}, groups.Cast(Of Views.RoleMenuGroupView)().Select(Function(g) g.MenuText))
        Assert.Equal({"Roles"}, groups(0).MenuGroupItems.Cast(Of Views.RoleMenuGroupItemView)().Select(Function(i) i.MenuText))
        Assert.Equal(4, groups(1).MenuGroupItems.Count)
    End Sub

    <Fact>
    Public Sub RemovesOneItemOfAGroupAndTheGroupWithItsLastItem()
        Dim role As SysRole = NewRole()
        Using f As New ManageMenuForm
            f.InitializeForm(role.SysRoleID)
            f.Show()
            Dim tv As TreeView = C(Of TreeView)(f, "tvMenu")
            Dim selected As TreeView = C(Of TreeView)(f, "tvSelected")
            For Each item As String In {"101", "102"}
                tv.SelectedNode = tv.Nodes("1").Nodes(item)
                Click(f, "btnAdd")
            Next
            selected.SelectedNode = selected.Nodes("1").Nodes("101")
            Click(f, "btnRemove")
            Assert.Equal({"102"}, selected.Nodes("1").Nodes.Cast(Of TreeNode)().Select(Function(n) n.Name))
            Click(f, "btnSave")
            Click(f, "btnSave")
            selected.SelectedNode = selected.Nodes("1").Nodes("102")
            Click(f, "btnRemove")
            Assert.Equal(0, selected.Nodes.Count)
        End Using
        Assert.Equal({"Roles"}, role.MenuGroups(0).MenuGroupItems.Cast(Of Views.RoleMenuGroupItemView)().Select(Function(i) i.MenuText))
    End Sub

    <Fact>
    Public Sub ChangesPasswordInTheDialog()
        Dim l As SysLogin = NewUser()
        Using f As New ChangePasswordForm
            f.InitializeForm(CInt(l.SysUserID))
            Answer(Sub(p)
                       C(Of TextBox)(p, "NewPasswordTextBox").Text = "new1"
                       C(Of TextBox)(p, "ConfirmTextBox").Text = "new2"
                       Answer(Ok)
                       Click(p, "OkButton")
                       C(Of TextBox)(p, "ConfirmTextBox").Text = "new1"
                       Click(p, "OkButton")
                   End Sub)
            Assert.Equal(DialogResult.OK, f.ShowDialog())
        End Using
        Assert.Equal(New DataProtectionService().Encrypt("new1"), LoginOf(l.SysUserID).Password)
        Assert.Throws(Of Exception)(Function() l.ChangePassword("12345678901"))
    End Sub

    <Fact>
    Public Sub SystemInfoUserMenusAndCompanies()
        Assert.Equal("Obtaza", _sm.SystemInfo.ProductName)
        Dim users As New SysUsers
        users.Load(CInt(NewUser().SysUserID))
        Dim groups As Views.RoleMenuGroupViews = users(0).MenuGroups()
        Assert.Equal(2, groups.Count)
        Assert.Equal("Users", users(0).MenuGroupItems(1).Cast(Of Views.RoleMenuGroupItemView)().First().MenuText)

        Dim co As SysCompany = New SysCompanies().AddNew()
        co.CompanyName = "Acme"
        co.Update()
        Dim cos As New SysCompanies
        cos.Load(co.SysCompanyID)
        cos(0).PhoneNo = "555"
        cos(0).Update()
        cos = New SysCompanies()
        cos.Load(co.SysCompanyID)
        Assert.Equal("555", cos(0).PhoneNo)
        cos.Delete(co.SysCompanyID)
        cos = New SysCompanies()
        cos.Load(co.SysCompanyID)
        Assert.Equal(0, cos.Count)
    End Sub

    <Fact>
    Public Sub EncodesTextAndConnectionStringPassword()
        Dim d As New DataProtectionService
        Assert.Equal("YQBkAG0AaQBuAA==", d.Encrypt("admin"))
        Assert.Equal("admin", d.Decrypt("YQBkAG0AaQBuAA=="))
        Dim cs As String = ServerConnection.BuildConnectionString("127.0.0.1,1", "Obtaza", "sa", "secret")
        Dim enc As String = d.EncryptConnectionString(cs)
        Assert.EndsWith("Password=" & d.Encrypt("secret"), enc)
        Assert.Equal(cs, d.DecryptConnectionString(enc))
    End Sub

    <Fact>
    Public Sub LoggedInUsersFormWontLogOutOwnAccount()
        Dim a As SysLogin = NewUser(), b As SysLogin = NewUser()
        _sm.LoginUser(b.LoginName, "pw1")
        Obtaza.Security.Application.SecurityToken = CType(_sm.LoginUser(a.LoginName, "pw1"), SecurityToken)
        Using f As New LoggedInUsersForm
            f.InitializeForm()
            f.Show()
            PickRow(f, b.LoginName)
            Assert.True(C(Of Button)(f, "btnLogout").Enabled)
            PickRow(f, a.LoginName)
            Assert.False(C(Of Button)(f, "btnLogout").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub LoginRefusesUnknownNameDisabledLoginAndWrongPassword()
        Dim l As SysLogin = NewUser()
        Assert.Throws(Of AvInvalidLoginNameException)(Function() _sm.LoginUser("nobody", "x"))
        Assert.Throws(Of AvInvalidPasswordException)(Function() _sm.LoginUser(l.LoginName, "wrong"))
        Assert.Throws(Of AvInvalidPasswordException)(Function() _sm.LoginUser(l.LoginName, LoginOf(l.SysUserID).Password))
        l.Notes = "Left the company"
        l.DisableAccount()
        Dim ex As AvLoginDisabledException = Assert.Throws(Of AvLoginDisabledException)(Function() _sm.LoginUser(l.LoginName, "pw1"))
        Assert.Contains("Left the company", ex.Notes)
    End Sub

    <Fact>
    Public Sub PlainStoredPasswordIsAcceptedAndSavedEncoded()
        Dim l As SysLogin = NewUser()
        l.Password = "plain"
        l.Update()
        Assert.Equal(l.SysUserID, _sm.ValidateLogin(l.LoginName, "plain"))
        Assert.Equal(New DataProtectionService().Encrypt("plain"), LoginOf(l.SysUserID).Password)
    End Sub

    <Fact>
    Public Sub LoginElsewhereIsRefusedUnlessBuiltIn()
        Dim l As SysLogin = NewUser()
        For Each x As SysLogin In {l, LoginOf(1)}
            x.LoggedIn = True
            x.WorkStationName = "OTHERPC"
            x.Update()
        Next
        Assert.Throws(Of AvMultipleLoginException)(Function() _sm.LoginUser(l.LoginName, "pw1"))
        Assert.NotNull(_sm.LoginUser("admin", "admin"))
    End Sub

    <Fact>
    Public Sub LoginWithoutRoleIsRefused()
        Assert.Throws(Of AvUserNotAssociatedWithAnyRoleException)(Function() _sm.LoginUser(NewUser(withAdminRole:=False).LoginName, "pw1"))
    End Sub

    <Fact>
    Public Sub ForcedPasswordChangeCancelledRefusesLoginAndDoneLetsIn()
        Dim l As SysLogin = NewUser()
        l.ChangePasswordOnNextLogon = True
        l.Update()
        Answer(Sub(p) Click(p, "CancelBtn"))
        Assert.Throws(Of AvPasswordChangeCancelException)(Function() _sm.LoginUser(l.LoginName, "pw1"))
        Answer(Sub(p)
                   C(Of TextBox)(p, "NewPasswordTextBox").Text = "pw9"
                   C(Of TextBox)(p, "ConfirmTextBox").Text = "pw9"
                   Click(p, "OkButton")
               End Sub)
        Assert.NotNull(_sm.LoginUser(l.LoginName, "pw1"))
        Assert.False(LoginOf(l.SysUserID).ChangePasswordOnNextLogon)
        Assert.Equal(l.SysUserID, _sm.ValidateLogin(l.LoginName, "pw9"))
    End Sub
End Class
