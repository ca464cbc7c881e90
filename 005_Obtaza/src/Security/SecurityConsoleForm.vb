' Runs a security console: a tree holds a root node with Users and Roles beneath it, and a list
' view is rebuilt for whichever node is selected. Each selection clears and refills ListView1's
' columns and rows from SysUsers or SysRoles, swaps its context menu, and rewires DoubleClick so
' only the current view's handler is attached. Each user or role row carries its id in an extra
' named subitem past the visible columns, which double-click and menu handlers read back to open
' ManageUserForm, ManageRolesForm or ManageMenuForm modally. After a dialog or delete changes
' data, the matching list is reloaded.
Imports Obtaza.Windows.Forms

Namespace Security
Public Class SecurityConsoleForm
    Inherits BaseForm

    ''' <summary>
    ''' Read only when the root node is built in the Load handler, so changing ConsoleTitle after
    ''' the form has loaded leaves the tree text unchanged.
    ''' </summary>
    Private _rootNodeTitle As String = "Security Management Console"

    ''' <summary>
    ''' Node names, matched in AfterSelect to choose which view to build.
    ''' </summary>
    Private Const CONSOLEITEMROOT As String = "ROOT"
    Private Const CONSOLEITEMUSERS As String = "USERS"
    Private Const CONSOLEITEMROLES As String = "ROLES"
    ''' <summary>
    ''' Names of the hidden id subitems; the row handlers look subitems up by these names, so they
    ''' must match what the list builders assign.
    ''' </summary>
    Private Const USERIDKEY As String = "UserId"
    Private Const ROLEIDKEY As String = "RoleId"

    Public Property ConsoleTitle() As String
        Get
            Return Me._rootNodeTitle
        End Get
        Set(ByVal value As String)
            Me._rootNodeTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Passes the flag straight to the base form; Overloads adds this signature alongside the base
    ''' class's InitializeForm overloads.
    ''' </summary>
    Public Overloads Sub InitializeForm(ByVal dialogOnly As Boolean)
        MyBase.InitializeForm(dialogOnly)
    End Sub


    Private Sub SecurityConsoleForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Checked before any tree nodes exist, so a missing token aborts loading with an exception
        ' and leaves the tree empty.
        If Application.SecurityToken Is Nothing Then
            Throw New InvalidOperationException("Active security token is not assigned")
        End If

        Dim rootNode As TreeNode

        ' The key argument already sets the node's Name; AfterSelect relies on Name to dispatch.
        rootNode = OptionsTreeView.Nodes.Add(CONSOLEITEMROOT, _rootNodeTitle, 0, 0)
        rootNode.Name = CONSOLEITEMROOT
        rootNode.Text = _rootNodeTitle

        ' Add sub categories
        Dim subNode As TreeNode = Nothing
        subNode = rootNode.Nodes.Add(CONSOLEITEMUSERS, "Users", 1, 1)
        subNode.Name = CONSOLEITEMUSERS

        subNode = rootNode.Nodes.Add(CONSOLEITEMROLES, "Roles", 1, 1)
        subNode.Name = CONSOLEITEMROLES

        ' Expands so Users and Roles are visible at once; nothing is selected yet, so the list
        ' stays empty until the user picks a node.
        rootNode.ExpandAll()

    End Sub

    Private Sub OptionsTreeView_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles OptionsTreeView.AfterSelect

        ' Names not among the three constants fall through and leave the list as it was.
        If e.Node.Name = CONSOLEITEMROOT Then
            ProcessRootNodeClick()
            ListView1.ContextMenuStrip = ContextMenuStrip
        ElseIf e.Node.Name = CONSOLEITEMROLES Then
            ProcessRolesNodeClick()
            ListView1.ContextMenuStrip = RoleContextMenu
        ElseIf e.Node.Name = CONSOLEITEMUSERS Then
            ProcessUsersNodeClick()
            ListView1.ContextMenuStrip = UserContextMenu
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the roles view from scratch: clears rows and columns, reloads all roles, then
    ''' attaches only the roles double-click handler.
    ''' </summary>
    Private Sub ProcessRolesNodeClick()
        Me.ListView1.Items.Clear()
        Me.ListView1.ContextMenuStrip = Me.RoleContextMenu

        Me.ListView1.Columns.Clear()
        Me.ListView1.Columns.Add("RoleName", 150, System.Windows.Forms.HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("BuiltIn", 50, System.Windows.Forms.HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Description", 400, System.Windows.Forms.HorizontalAlignment.Left)

        Dim roles As New SysRoles()
        roles.Load()


        For Each item As SysRole In roles

            Dim lItem As ListViewItem = Me.ListView1.Items.Add(item.RoleName)
            lItem.ImageIndex = 1

            ' Text plus these two subitems fill the three columns; the id subitem added below is a
            ' fourth, so Details view does not show it.
            lItem.SubItems.Add(CStr(item.BuiltIn))
            lItem.SubItems.Add(item.Description)

            Dim sub1 As New ListViewItem.ListViewSubItem()
            sub1.Name = ROLEIDKEY
            sub1.Text = item.SysRoleID.ToString()

            lItem.SubItems.Add(sub1)
        Next

        ' Detaching both handlers before attaching one keeps exactly one DoubleClick handler, even
        ' when the same node is reselected; without it each reselect would stack another handler
        ' and one double-click would open the dialog several times.
        ClearListViewHandlers()
        AddHandler ListView1.DoubleClick, AddressOf OnRolesRowDoubleClick

    End Sub

    Private Sub ClearListViewHandlers()

        ' Removing a handler that is not attached does nothing, so this is safe to call in any
        ' view.
        RemoveHandler ListView1.DoubleClick, AddressOf OnUserRowDoubleClick
        RemoveHandler ListView1.DoubleClick, AddressOf OnRolesRowDoubleClick

    End Sub

    Private Sub OnRolesRowDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Me.Cursor = Cursors.WaitCursor

        Try
            ' With no row selected, indexing SelectedItems(0) raises an exception, which is passed
            ' to HandleError and the cursor is still restored.
            Dim selectedItem As ListViewItem = Me.ListView1.SelectedItems(0)
            Dim roleId As ListViewItem.ListViewSubItem = selectedItem.SubItems(ROLEIDKEY)
            Dim mngForm As New ManageRolesForm
            mngForm.InitializeForm(CInt(roleId.Text))

            mngForm.ShowDialog()

            ' Reloads after the modal dialog closes, whatever its result, so edits appear in the
            ' list.
            ProcessRolesNodeClick()
        Catch ex As Exception
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub OnUserRowDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Me.Cursor = Cursors.WaitCursor

        Try
            Dim selectedItem As ListViewItem = Me.ListView1.SelectedItems(0)
            ' Looked up by name rather than position, so adding visible columns does not break the
            ' id lookup.
            Dim userId As ListViewItem.ListViewSubItem = selectedItem.SubItems(USERIDKEY)
            OpenManageUserForm(CInt(userId.Text))
        Catch ex As Exception
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub OpenManageUserForm(ByVal userId As Integer)

        Dim userForm As New ManageUserForm()
        userForm.InitializeForm(userId)

        userForm.ShowDialog()

        ' Only a dialog that was not cancelled triggers a reload of the users list.
        If userForm.DialogCancelled = False Then
            ' Update listview
            ProcessUsersNodeClick()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the users view with thirteen columns, loads users sorted by user name, and attaches
    ''' only the user double-click handler.
    ''' </summary>
    Private Sub ProcessUsersNodeClick()
        Me.ListView1.Items.Clear()

        Me.ListView1.Columns.Clear()
        Me.ListView1.Columns.Add("UserName", 150, System.Windows.Forms.HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Display Name", 150, System.Windows.Forms.HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("First Name", 100, System.Windows.Forms.HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Last Name", 100, System.Windows.Forms.HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Middle Name", 100, System.Windows.Forms.HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Short Name", 100, System.Windows.Forms.HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Gender", 60, System.Windows.Forms.HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Phone", 100, System.Windows.Forms.HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Mobile", 100, System.Windows.Forms.HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Fax", 100, System.Windows.Forms.HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Email", 150, System.Windows.Forms.HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Job Title", 150, System.Windows.Forms.HorizontalAlignment.Left)
        Me.ListView1.Columns.Add("Department", 150, System.Windows.Forms.HorizontalAlignment.Left)


        ' Load all users
        Dim users As New SysUsers
        ' Produces the string "Username Asc", set on the collection before Load.
        users.OrderBy = String.Format("{0} Asc", "Username")

        users.Load()

        ' Loop through the collection
        For Each user As SysUser In users

            ' Item key is the user id as text; image index 1 matches the icon used for role rows.
            Dim item As ListViewItem = Me.ListView1.Items.Add(user.SysUserId.ToString(), user.Username, 1)

            item.SubItems.Add(user.DisplayName)
            item.SubItems.Add(user.FirstName)
            item.SubItems.Add(user.LastName)
            item.SubItems.Add(user.MiddleName)
            item.SubItems.Add(user.ShortName)
            item.SubItems.Add(user.Gender)
            item.SubItems.Add(user.PhoneNo)
            item.SubItems.Add(user.MobileNo)
            item.SubItems.Add(user.FaxNo)
            item.SubItems.Add(user.EmailAddress)
            item.SubItems.Add(user.JobTitle)
            item.SubItems.Add(user.Department)

            ' Item text plus twelve subitems fill the thirteen columns, so this fourteenth subitem
            ' holding the id stays hidden.
            Dim sub1 As New ListViewItem.ListViewSubItem()
            sub1.Name = USERIDKEY
            sub1.Text = user.SysUserId.ToString()

            item.SubItems.Add(sub1)

        Next

        ClearListViewHandlers()
        AddHandler ListView1.DoubleClick, AddressOf OnUserRowDoubleClick

    End Sub

    ''' <summary>
    ''' Shows four fixed summary rows; they carry no id subitem and no double-click handler is
    ''' attached afterwards.
    ''' </summary>
    Private Sub ProcessRootNodeClick()
        Me.ListView1.Items.Clear()
        Me.ListView1.Columns.Clear()
        Me.ListView1.Columns.Add("Name", 100)
        Me.ListView1.Columns.Add("Description", 300)


        Dim item As ListViewItem = Me.ListView1.Items.Add("System Groups", 2)
        item.SubItems.Add("List of groups")

        item = Me.ListView1.Items.Add("System Users", 2)
        item.SubItems.Add("List of available users")

        item = Me.ListView1.Items.Add("System Roles", 2)
        item.SubItems.Add("List of roles")

        item = Me.ListView1.Items.Add("System Options", 2)
        item.SubItems.Add("List of application options")

        ClearListViewHandlers()
    End Sub

    Private Sub mnuNewUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewUser.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Parameterless InitializeForm is used for a new user, unlike the id overload used
            ' when editing.
            Dim userForm As New ManageUserForm()

            userForm.InitializeForm()

            userForm.ShowDialog()

            If userForm.DialogCancelled = False Then
                ProcessUsersNodeClick()
            End If
        Catch ex As Exception
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The ManageRolesForm is created only to call DeleteRole and is never shown; the roles list is
    ''' reloaded afterwards.
    ''' </summary>
    Private Sub mnuDeleteRole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteRole.Click

        Me.Cursor = Cursors.WaitCursor

        Try

            Dim selectedItem As ListViewItem = Me.ListView1.SelectedItems(0)
            Dim roleId As ListViewItem.ListViewSubItem = selectedItem.SubItems(ROLEIDKEY)
            Dim mngForm As New ManageRolesForm
            mngForm.DeleteRole(CInt(roleId.Text))

            ProcessRolesNodeClick()
        Catch ex As Exception
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try


    End Sub

    ''' <summary>
    ''' Opens menu setup for the selected role; no list reload follows because role rows are not
    ''' changed here.
    ''' </summary>
    Private Sub mnuMenuSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMenuSetup.Click

        Me.Cursor = Cursors.WaitCursor

        Try

            Dim selectedItem As ListViewItem = Me.ListView1.SelectedItems(0)
            Dim roleId As ListViewItem.ListViewSubItem = selectedItem.SubItems(ROLEIDKEY)
            Dim mngForm As New ManageMenuForm
            mngForm.InitializeForm(CInt(roleId.Text))

            mngForm.ShowDialog()

        Catch ex As Exception
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Shared by four menu and toolbar items; the roles list is reloaded after the dialog closes
    ''' regardless of the dialog's result.
    ''' </summary>
    Private Sub mnuNewRole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewRole.Click, mnuNewRole1.Click, mnuNewRole2.Click, toolNewRole.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim roleForm As New ManageRolesForm()

            roleForm.InitializeForm()

            roleForm.ShowDialog()
            ProcessRolesNodeClick()
        Catch ex As Exception
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Shared by the toolbar and two menu items and forwards to mnuNewUser_Click, which has its own
    ''' error handling and cursor reset.
    ''' </summary>
    Private Sub toolNewUser_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolNewUser.Click, mnuNewUser2.Click, mnuNewUser1.Click
        Try
            CursorBusy()
            Call mnuNewUser_Click(sender, e)
        Catch ex As Exception
            HandleError(ex)
        Finally
            CursorDefault()
        End Try

    End Sub

    ''' <summary>
    ''' Closes the console form.
    ''' </summary>
    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub
End Class
End Namespace
