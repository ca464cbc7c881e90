Imports Obtaza.Security.Views

Imports Obtaza.Windows.Forms
Imports Obtaza.CodeBase

Namespace Security
Public Class ManageUserForm : Inherits BaseForm

#Region " Private Member Variables "
    Private _oUsers As New SysUsers()
    Private _oUser As SysUser
    Private _oLogin As New SysLogin()
    Private _currenyManager As CurrencyManager
#End Region


#Region " InitializeForm "
    ''' <summary>
    ''' Initialises the form for edit or view mode.
    ''' The SysUser object loaded is uniquely identified by its
    ''' user id.
    ''' </summary>
    ''' <param name="userId"></param>
    ''' <remarks></remarks>
    Public Overloads Sub InitializeForm(ByVal userId As Integer)
        ' This call auto-initializes the buttonpanel object in edit mode 
        MyBase.InitializeForm(True)

        _oUsers.Load(userId)
        ' Only the first loaded user is used, and at least one is expected for the id.
        Dim oUser As SysUser = _oUsers(0)

        'set form to view mode , if user has finished configuring his account
        'set form to Edit mode or his details has been configured.
        Me.FormMode = FormDisplayMode.View

        ' View is the default mode. Only a login that is not built in moves to Edit mode.
        If Not oUser.LoginDetails.BuiltIn Then 'This is hybrid , we have done the initial setup.
            Me.FormMode = FormDisplayMode.Edit
        End If
    End Sub

    ''<summary>
    ''InitializeForm is overload created to handle when the form is initialized in Add Mode. 
    ''</summary>
    ''<remarks></remarks>
    Public Overloads Sub InitializeForm()

        ' This call auto-initializes the buttonpanel object in edit mode 
        MyBase.InitializeForm(True)
        Me.FormMode = FormDisplayMode.Add
    End Sub

#End Region


#Region " DataBind User Details "

    ''' <summary>
    ''' Setup DataBinding on All the form Controls
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetGeneralTabBinding()

        ' The manager list is filled before SelectedValue is bound to ManagerId, so the bound id
        ' has an item to select.
        cboManagers.Databind()
        ' Each control's bindings are cleared before adding, because WinForms throws if two
        ' bindings target the same property and this method can run more than once.
        txtUserName.DataBindings.Clear()
        txtUserName.DataBindings.Add("Text", _oUser, "UserName")
        txtDisplayName.DataBindings.Clear()
        txtDisplayName.DataBindings.Add("Text", _oUser, "DisplayName")
        txtEmailAddress.DataBindings.Clear()
        txtEmailAddress.DataBindings.Add("Text", _oUser, "EmailAddress")
        txtFaxNo.DataBindings.Clear()
        txtFaxNo.DataBindings.Add("Text", _oUser, "FaxNo")
        txtFirstName.DataBindings.Clear()
        txtFirstName.DataBindings.Add("Text", _oUser, "FirstName")
        txtJobTitle.DataBindings.Clear()
        txtJobTitle.DataBindings.Add("Text", _oUser, "JobTitle")
        txtLastName.DataBindings.Clear()
        txtLastName.DataBindings.Add("Text", _oUser, "LastName")
        txtMiddleName.DataBindings.Clear()
        txtMiddleName.DataBindings.Add("Text", _oUser, "MiddleName")
        txtMobileNo.DataBindings.Clear()
        txtMobileNo.DataBindings.Add("Text", _oUser, "MobileNo")
        txtNotes.DataBindings.Clear()
        txtNotes.DataBindings.Add("Text", _oUser, "Notes")
        txtPhoneNo.DataBindings.Clear()
        txtPhoneNo.DataBindings.Add("Text", _oUser, "PhoneNo")
        txtWebsite.DataBindings.Clear()
        txtWebsite.DataBindings.Add("Text", _oUser, "WebUrl")
        txtDepartment.DataBindings.Clear()
        txtDepartment.DataBindings.Add("Text", _oUser, "Department")
        cboManagers.DataBindings.Clear()
        cboManagers.DataBindings.Add("SelectedValue", _oUser, "ManagerId")
    End Sub


    ''' <summary>
    ''' Setup DataBinding on All the form Controls
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetAccountTabBinding()

        'Setup At Account Tab
        If Me.FormMode = FormDisplayMode.View Then
            ' Login fields are bound only in View mode, and _oLogin is replaced here by the user's
            ' own login details.
            _oLogin = _oUser.LoginDetails

            txtLoginName.DataBindings.Clear()
            txtLoginName.DataBindings.Add("Text", _oLogin, "LoginName")

            txtPinNumber.DataBindings.Clear()
            txtPinNumber.DataBindings.Add("Text", _oLogin, "PinNo")

            chkPasswordNeverExpires.DataBindings.Clear()
            chkPasswordNeverExpires.DataBindings.Add("Checked", _oLogin, "PasswordNeverExpires")

            chkForcePasswordAtNextLogin.DataBindings.Clear()
            chkForcePasswordAtNextLogin.DataBindings.Add("Checked", _oLogin, "ChangePasswordOnNextLogon")

            chkUserCannotChangePassword.DataBindings.Clear()
            ' The box says "cannot", the field says "allow": shown and stored inverted.
            Dim cannotChange As Binding = chkUserCannotChangePassword.DataBindings.Add("Checked", _oLogin, "AllowPasswordChange")
            AddHandler cannotChange.Format, Sub(s, e) e.Value = Not CBool(e.Value)
            AddHandler cannotChange.Parse, Sub(s, e) e.Value = Not CBool(e.Value)


            'Do not allow some important system object
            'to updated or deleted (i.e. the system administrator user).
            If _oLogin.BuiltIn Then
                ' A built-in login cannot be changed, so its account options, expiry, password,
                ' enable/disable and general details are all locked.
                AccountExpiryBox.Enabled = False
                AccountOptionBox.Enabled = False
                btnChangePassword.Enabled = False
                btnEnableDisable.Enabled = False
                GeneralBox.Enabled = False
            End If
        End If
    End Sub

#End Region

    ''<summary>
    ''When form is opened in Add mode , certain tab panel are removed . and the only the GeneralTab is visible
    ''</summary>
    ''<remarks></remarks>
    Protected Overrides Sub OnInitializeFormAddMode()

        MyBase.OnInitializeFormAddMode()

        'This method is called only if the InitializeForm procedure
        'was called with initializeButtonPanel set to true.
        _oUser = _oUsers.AddNew

        ' Bindings are set before the BindingSource gets the new user and before binding resumes.
        SetGeneralTabBinding()

        'Set the binding context for the form            
        UserBindingSource.DataSource = _oUser

        'Remove all other tab panel and display only the General tab
        For i As Integer = TabControl1.TabPages.Count - 1 To 1 Step -1
            ' The loop runs backwards from the last page down to index 1, so each removal leaves
            ' the remaining indices unchanged and the General tab at index 0 stays. With three
            ' tabs, it removes index 2 and then index 1.
            TabControl1.TabPages.RemoveAt(i)
        Next

        UserBindingSource.ResumeBinding()

        'Set initial focus to username
        txtUserName.Focus()

    End Sub

    ''<summary>
    ''When form is opened in OnViewMode , setupbinding on the page and databind the objects 
    ''</summary>
    ''<remarks></remarks>
    Protected Overrides Sub OnInitializeFormViewMode(ByVal previousState As Obtaza.Windows.Forms.FormDisplayMode, ByVal currentState As Obtaza.Windows.Forms.FormDisplayMode)
        'get the User Object
        _oUser = _oUsers(0)

        'setup form binding controls on all tabs
        SetGeneralTabBinding()
        SetAccountTabBinding()

        InitTabRoles()

        'Make sure username is not Editable
        txtUserName.Enabled = False

        'initializes the userbindingsource and property changed events
        AddHandler UserBindingSource.CurrentChanged, AddressOf UserBindingSource_CurrentChanged

        'assign the datasource to the BindingSource 
        UserBindingSource.DataSource = _oUser

        ' The window title shows the username, which cannot be edited in this mode.
        Me.Text = "Manage User - " & _oUser.Username
    End Sub

    ''<summary>
    ''Initializes the tabRole by loading the user role into the listview
    ''</summary>
    ''<remarks></remarks>
    Private Sub InitTabRoles()
        Me.Cursor = Cursors.WaitCursor
        Try

            RolesListView.Items.Clear()
            Dim userRoleViews As UserRoleViews = _oUser.Roles()
            For Each userRoleView As UserRoleView In userRoleViews
                Dim roleItem As ListViewItem = RolesListView.Items.Add(userRoleView.RoleName)
                ' The role id is kept as text in a subitem named "Id". The remove handler looks it
                ' up by that name and converts it back to an integer.
                Dim subItem As ListViewItem.ListViewSubItem = roleItem.SubItems.Add(CStr(userRoleView.SysRoleID))
                ' Name the column so that it can be retrieved later for sorting.
                subItem.Name = "Id"
            Next


            'if user is builtin, no modification can be made.
            If _oUser.LoginDetails.BuiltIn Then
                ' A built-in user's roles cannot be added or removed.
                btnAddRole.Enabled = False
                btnRemoveRole.Enabled = False
            End If

        Catch ex As Exception
            Me.HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''<summary>
    ''UserBindingSource_CurrentChanged Event handler.
    ''</summary>
    ''<remarks></remarks>
    Private Sub UserBindingSource_CurrentChanged(ByVal sender As Object, ByVal e As EventArgs)

        Dim oUser As SysUser = CType(UserBindingSource.DataSource, SysUser)

        ' Any gender other than Male checks the Female option.
        If oUser.Gender = CodeBase.Gender.Male Then
            optMale.Checked = True
        Else
            optFemale.Checked = True
        End If

        Dim oLogin As SysLogin = _oUser.LoginDetails

        ' A MinValue expiry date marks an account that never expires. Any other value is shown in
        ' the picker as the expiry date.
        If oLogin.AccountExpiryDate = MyDateTime.MinValue Then
            optAccountNeverExpires.Checked = True
            AccountExpiryDatePicker.Enabled = False
        Else
            optAccountExpiresOn.Checked = True
            AccountExpiryDatePicker.Value = oLogin.AccountExpiryDate
            AccountExpiryDatePicker.Enabled = True
        End If

        ' This handles toggling the enable/disable button for Account tab.
        RemoveHandler btnEnableDisable.Click, AddressOf EnableAccount
        ' Both handlers are removed before one is added, so the button only ever has one Click
        ' handler. This method runs again after each enable or disable, and without the removal
        ' every refresh would stack another handler on the button.
        RemoveHandler btnEnableDisable.Click, AddressOf DisableAccount

        If oLogin.Disabled Then
            btnEnableDisable.Text = "Enable account"
            AddHandler btnEnableDisable.Click, AddressOf EnableAccount
        Else
            btnEnableDisable.Text = "Disable account"
            AddHandler btnEnableDisable.Click, AddressOf DisableAccount
        End If

    End Sub

    ''<summary>
    ''On Saving the Updated User Account Details..
    ''</summary>
    ''<remarks></remarks>
    Protected Overrides Sub OnSaveButton_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)

        'Assume hourglass until method returns
        Me.Cursor = Cursors.WaitCursor

        ' An Exit Sub inside the Try still runs the Finally block, so the cursor is always
        ' restored.
        Try

            ' Check the DataValidation on the Form Before Processing
            If Not ValidateForm() Then Exit Sub

            'gender is required and should be selected from the form
            If Not optMale.Checked And Not optFemale.Checked Then
                ' The gender check comes after ValidateForm, so the user must pick Male or Female
                ' before anything is written.
                MyMessageBox.ErrorBox("Please select either Male or Female")
                Exit Sub
            End If

            'set the gender property of the object from the selected option
            If optMale.Checked Then
                _oUser.Gender = Obtaza.CodeBase.Gender.Male
            Else
                _oUser.Gender = Obtaza.CodeBase.Gender.Female
            End If


            'update the User Details 
            _oUser.ModifiedBy = SecurityManager.LoginName
            If _oUser.RowState = DataRowState.Added Then _oUser.DateCreated = DateTime.Now
            _oUser.Update()

            ' The login is written only when it has pending changes. The user record above is
            ' written on every save.
            If _oLogin.IsDirty Then
                _oLogin.Update()
            End If
            If FormMode = FormDisplayMode.Add Then
                'prompt user that some user setup issue must be carried out before the account is ready for use
                MyMessageBox.Show(My.Resources.NewUserSetupMessage)
            End If

            ' The base handler runs only after both updates succeed. Any failure goes to
            ' HandleError instead.
            MyBase.OnSaveButton_Clicked(sender, e)
        Catch ex As Exception
            Me.HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''<summary>
    ''Determines whether or not the invalid control in the error provider should
    ''cause the Ok button to be disabled.
    ''</summary>
    ''<remarks>Validation is suppressed for most controls except for some
    ''whose data must be correct before the form can be saved.</remarks>
    Protected Overrides Sub ProcessInvalidControl(ByVal sender As Object, ByVal e As Obtaza.Windows.Forms.InvalidControlEventArgs)
        ' Errors on these control names keep the form from being saved. Errors on every other
        ' control are ignored.
        Select Case e.Name.Trim()
            Case "txtUserName", "txtNewLoginName", "txtFirstName", "txtLastName", "txtDisplayName", "txtShortName"
                e.Ignore = False

            Case Else ' Others can be filtered.
                e.Ignore = True
        End Select
    End Sub


#Region "   Login Info Events Handler"
    Private Sub btnChangePassword_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChangePassword.Click

        'Launches the ChangePassword form to enable a user change system password


        Dim form As New ChangePasswordForm
        form.InitializeForm(_oUser.SysUserId)

        If form.ShowDialog = DialogResult.OK Then
            'reload the password
            Dim logins As New SysLogins
            ' The login is reloaded after the dialog reports OK, and its stored password is copied
            ' into _oLogin so the form's login object matches what was saved.
            logins.Load(_oUser.SysUserId)

            Dim reloadedLogin As SysLogin = logins(0)

            _oLogin.Password = reloadedLogin.Password
            MyMessageBox.Show("Password has been changed successfully")
            ' The password is already stored by the dialog, so the form is not marked dirty.
            Me.IsDirty = False
        End If

    End Sub

    Private Sub EnableAccount(ByVal sender As Object, ByVal e As System.EventArgs)
        _oLogin.ModifiedBy = SecurityManager.LoginName
        _oLogin.EnableAccount()
        ' The login is read again after the change, so the refresh below sees the new Disabled
        ' state.
        _oLogin = _oUser.LoginDetails
        MyMessageBox.Show("Account is now enabled")

        ' Running the refresh again flips the button text and rewires its Click handler to the
        ' opposite action.
        UserBindingSource_CurrentChanged(UserBindingSource, e)
    End Sub

    Private Sub DisableAccount(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Try

            Dim Form As New NotesForm
            If Form.ShowDialog() <> DialogResult.OK Then Return

            ' The notes typed in the dialog are stored on the login before the account is
            ' disabled.
            _oLogin.Notes = Form.Notes
            _oLogin.ModifiedBy = SecurityManager.LoginName
            _oLogin.DisableAccount()
            _oLogin = _oUser.LoginDetails
            MyMessageBox.Show("Account is now disabled")

            UserBindingSource_CurrentChanged(UserBindingSource, e)

            Me.IsDirty = False

        Catch ex As Exception
            Me.HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

#End Region


    Private Sub btnAddRole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddRole.Click

        Me.Cursor = Cursors.WaitCursor
        Try


            ' Bring up the add role form.

            Dim form As ListSelectionForm

            form = New ListSelectionForm

            form.Text = "Add Roles"

            Dim availables As New ListItemCollection
            Dim sysroles As New SysRoles
            sysroles.Load()
            For Each role As SysRole In sysroles
                availables.Add(New ListItem(role.RoleName, CStr(role.SysRoleID)))
            Next

            form.AvailableList = availables
            form.AvailableListTitle = "Available Roles"
            form.SelectedListTitle = "Selected Roles"

            form.InitializeForm()
            form.ShowDialog()


            If Not form.DialogCancelled Then

                'foreach item in the selected list add thems to the user role
                Dim oUserRole As UserRole

                ' Foreach role selected, add it to the user's roles.
                For Each item As ListItem In form.SelectedList
                    ' For each selected role, the user's roles are loaded, any existing link to
                    ' that role is deleted, and a new link is added. Re-adding a role the user
                    ' already has replaces it rather than duplicating it. Each link is written at
                    ' once by Update, not by the Save button.
                    Dim userRoles As New UserRoles
                    userRoles.Load(_oUser.SysUserId)

                    userRoles.Delete(_oUser.SysUserId, CType((item.ItemKey), Integer))

                    oUserRole = userRoles.AddNew
                    oUserRole.SysRoleID = CType(item.ItemKey, Integer)
                    oUserRole.SysUserID = _oUser.SysUserId
                    oUserRole.DateAdded = DateTime.Now
                    oUserRole.LoginName = SecurityManager.LoginName

                    oUserRole.Update()

                Next

                ' Re-initialize the role list after
                ' adding all the selected roles.
                InitTabRoles()
            End If

            ' Role changes are already stored, so the form is not left marked as holding unsaved
            ' changes.
            Me.IsDirty = False

        Catch ex As Exception
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnRemoveRole_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveRole.Click

        Me.Cursor = Cursors.WaitCursor

        Try


            'Use the ListView.SelectedItems
            'to delete the selected role.

            If RolesListView.SelectedItems.Count > 0 Then

                'Get the Id column of the selected role.
                Dim item As ListViewItem.ListViewSubItem = RolesListView.SelectedItems(0).SubItems("Id")

                ' Only the first selected row is removed, even when several rows are selected. Its
                ' role id is read from the subitem named "Id".
                Dim userRoles As New UserRoles()
                userRoles.Load(_oUser.SysUserId)

                ' Cancelling leaves through Exit Sub before anything is deleted, and the Finally
                ' block still restores the cursor.
                If MyMessageBox.IsConfirmed("Are you sure you wish to remove this role?") = False Then Exit Sub

                'remove item from selected collection
                userRoles.Delete(_oUser.SysUserId, CType(item.Text, Integer))

                'refresh the role listing for this user
                InitTabRoles()
            End If

            IsDirty = False

        Catch ex As Exception
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ' This is very specific to the screen but could also if required be broken out
    ' as a genric processor.
    Private Sub txtLastName_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLastName.Validating
        ' An empty display name defaults to the first and last names joined by a space. For
        ' example, "Ann" and "Lee" give "Ann Lee".
        If _oUser.DisplayName = String.Empty Then
            _oUser.DisplayName = String.Format("{0} {1}", txtFirstName.Text, txtLastName.Text)
        End If
    End Sub

    Private Sub txtDisplayName_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDisplayName.Validating
        ' An empty short name defaults to the display name text.
        If _oUser.ShortName = String.Empty Then
            _oUser.ShortName = txtDisplayName.Text
        End If
    End Sub

End Class
End Namespace
