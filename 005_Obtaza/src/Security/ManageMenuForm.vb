' Lets a role's allowed menu features be picked with two tree views: tvMenu lists every menu group
' with its items, and tvSelected shows what the role is granted. Both trees key each node by its
' group or item number as text, and adding, removing and saving all rely on that key.
' InitializeForm must run first, since it loads the role into _oRole, which the tree setup and the
' save both read. Saving replaces the role's stored groups and items with whatever tvSelected
' holds, inside one transaction.
Imports Obtaza.Security.Views

Namespace Security
Public Class ManageMenuForm
    Inherits Obtaza.Windows.Forms.BaseForm
    ''' <summary>
    ''' Set by InitializeForm and read by the view-mode setup and the save, so it is Nothing until
    ''' InitializeForm has run.
    ''' </summary>
    Dim _oRole As SysRole

    ''' <summary>
    ''' Keeps the first role record that loads for roleId. Built-in roles stay in View mode, and any
    ''' other role switches to Edit mode.
    ''' </summary>
    Public Sub InitializeForm(ByVal roleId As Integer)
        MyBase.InitializeForm(True)
        Dim oRoles As New SysRoles
        oRoles.Load(roleId)
        _oRole = oRoles(0)
        Me.AllowedRoleHeader.Text = String.Format("Features allowed for {0}", _oRole.RoleName)
        Me.FormMode = Obtaza.Windows.Forms.FormDisplayMode.View
        If Not _oRole.BuiltIn Then Me.FormMode = Obtaza.Windows.Forms.FormDisplayMode.Edit
    End Sub
    ''' <summary>
    ''' Rebuilds both trees from scratch, with image index 0 for groups and 1 for items. Clearing
    ''' first keeps a repeated mode change from duplicating nodes.
    ''' </summary>
    Protected Overrides Sub OnInitializeFormViewMode(ByVal previousState As Obtaza.Windows.Forms.FormDisplayMode, ByVal currentState As Obtaza.Windows.Forms.FormDisplayMode)
        MyBase.OnInitializeFormViewMode(previousState, currentState)
        Dim menuGroups As New MenuGroups
        menuGroups.Load()
        Me.tvMenu.Nodes.Clear()
        For Each menuGroup As MenuGroup In menuGroups
            Dim node As System.Windows.Forms.TreeNode = Me.tvMenu.Nodes.Add(menuGroup.SysMenuGroupNo.ToString, menuGroup.MenuText, 0, 0)
            For Each menuItem As MenuItem In menuGroup.MenuItems
                node.Nodes.Add(menuItem.SysMenuGroupItemNo.ToString, menuItem.MenuText, 1, 1)
            Next menuItem
        Next menuGroup
        Me.tvSelected.Nodes.Clear()
        Dim roleGroups As RoleMenuGroupViews = _oRole.MenuGroups
        For Each menuGroup As RoleMenuGroupView In roleGroups
            Dim node As System.Windows.Forms.TreeNode = Me.tvSelected.Nodes.Add(menuGroup.SysMenuGroupNo.ToString, menuGroup.MenuText, 0, 0)
            Dim items As RoleMenuGroupItemViews = menuGroup.MenuGroupItems
            For Each menuItem As RoleMenuGroupItemView In items
                node.Nodes.Add(menuItem.SysMenuGroupItemNo.ToString, menuItem.MenuText, 1, 1)
            Next menuItem
        Next menuGroup
    End Sub
    ''' <summary>
    ''' Returns True when at least one node in that search has the given key.
    ''' </summary>
    Private Function IsNodeExists(ByVal nodeName As String) As Boolean
        ' Only top-level nodes are searched, so this looks up group keys.
        Dim searchResult As System.Windows.Forms.TreeNode() = tvSelected.Nodes.Find(nodeName, False)
        If searchResult.Length = 0 Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Merges a tvMenu node into tvSelected without duplicating keys. A group node brings all of
    ''' its items, and an item node brings its parent group with only that item. For example, adding
    ''' item 12 of group 3 when group 3 is absent creates group 3 holding just item 12. Adding group
    ''' 3 later fills in its other items and leaves item 12 as it is.
    ''' </summary>
    Private Sub AddNode(ByVal sourceNode As System.Windows.Forms.TreeNode)
        Dim tvNodeCollection As System.Windows.Forms.TreeNodeCollection = tvSelected.Nodes
        Dim destNode As System.Windows.Forms.TreeNode = Nothing
        If sourceNode.Parent Is Nothing Then
            If Not IsNodeExists(sourceNode.Name) Then
                destNode = tvSelected.Nodes.Add(sourceNode.Name, sourceNode.Text, sourceNode.ImageIndex, sourceNode.SelectedImageIndex)
                For Each s As System.Windows.Forms.TreeNode In sourceNode.Nodes
                    destNode.Nodes.Add(s.Name, s.Text, s.ImageIndex, s.SelectedImageIndex)
                Next
            Else
                ' The key indexer returns the group node that IsNodeExists has just found.
                destNode = tvSelected.Nodes(sourceNode.Name)
                For Each s As System.Windows.Forms.TreeNode In sourceNode.Nodes
                    If Not destNode.Nodes.ContainsKey(s.Name) Then
                        destNode.Nodes.Add(s.Name, s.Text, s.ImageIndex, s.SelectedImageIndex)
                    End If
                Next
            End If
            ' Expands the group so the merged items show.
            destNode.ExpandAll()
        Else
            Dim parentNode As System.Windows.Forms.TreeNode = sourceNode.Parent

            If Not IsNodeExists(parentNode.Name) Then
                destNode = tvSelected.Nodes.Add(parentNode.Name, parentNode.Text, parentNode.ImageIndex, parentNode.SelectedImageIndex)
                destNode.Nodes.Add(sourceNode.Name, sourceNode.Text, sourceNode.ImageIndex, sourceNode.SelectedImageIndex)
            Else
                ' The parent group is already selected, so only the missing item is added under
                ' it.
                destNode = tvSelected.Nodes(parentNode.Name)
                If Not destNode.Nodes.ContainsKey(sourceNode.Name) Then
                    destNode.Nodes.Add(sourceNode.Name, sourceNode.Text, sourceNode.ImageIndex, sourceNode.SelectedImageIndex)
                End If
            End If
            destNode.ExpandAll()
        End If
    End Sub
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim treeNode As System.Windows.Forms.TreeNode = tvMenu.SelectedNode


            ' With nothing selected there is nothing to add. The Finally block still restores the
            ' cursor.
            If treeNode Is Nothing Then Return
            AddNode(treeNode)

        Catch ex As Exception
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim treeNode As System.Windows.Forms.TreeNode = tvSelected.SelectedNode
            If treeNode Is Nothing Then Return
            ' The parent is captured before Remove, because a removed node is detached. A group
            ' left with no items is then dropped too. A top-level group has no parent, so removing
            ' it takes its items with it and needs no further step.
            Dim parentNode As System.Windows.Forms.TreeNode = treeNode.Parent
            treeNode.Remove()
            If Not parentNode Is Nothing Then
                If parentNode.Nodes.Count = 0 Then
                    tvSelected.Nodes.Remove(parentNode)
                End If
            End If
        Catch ex As Exception
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub btnAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAll.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim treeNode As System.Windows.Forms.TreeNode
            ' Each top-level group goes through AddNode, so every group arrives with all of its
            ' items, merged with anything already selected.
            For Each treeNode In tvMenu.Nodes
                AddNode(treeNode)
            Next
        Catch ex As Exception
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub btnRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Only the tree is cleared. The stored rights change only when the form is saved.
            tvSelected.Nodes.Clear()
        Catch ex As Exception
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the role's existing group rows, then writes one group row per top-level node and one
    ''' item row per child node. Any exception rolls back the whole transaction, so the role keeps
    ''' its earlier rights. The base handler runs only after Commit succeeds.
    ''' </summary>
    Protected Overrides Sub OnSaveButton_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Try
            Application.DataServer.BeginTransaction()
            Dim newGroups As New RoleMenuGroups()
            Dim newGroupItems As New RoleMenuGroupItems()
            Dim existingGroups As New RoleMenuGroups
            'Delete existing role menu groups

            existingGroups.Delete(_oRole.SysRoleID)

            For Each treeNode As System.Windows.Forms.TreeNode In tvSelected.Nodes
                Dim menuGroup As RoleMenuGroup = newGroups.AddNew()
                menuGroup.AddedBy = SecurityManager.LoginName
                menuGroup.DateAdded = DateTime.Now
                ' Turns the node key back into the group number, so a key of "3" gives 3.
                menuGroup.SysMenuGroupNo = CInt(treeNode.Name)
                menuGroup.SysRoleId = _oRole.SysRoleID
                menuGroup.Update()

                For Each itemNode As System.Windows.Forms.TreeNode In treeNode.Nodes
                    Dim item As RoleMenuGroupItem = newGroupItems.AddNew()
                    item.AddedBy = SecurityManager.LoginName
                    item.DateAdded = DateTime.Now
                    item.SysMenuGroupItemNo = CInt(itemNode.Name)
                    ' Each item row stores its group's number as well as its own, taken from the
                    ' enclosing top-level node.
                    item.SysMenuGroupNo = CInt(treeNode.Name)
                    item.SysRoleId = _oRole.SysRoleID
                    item.Update()
                Next
            Next
            Application.DataServer.Commit()
            MyBase.OnSaveButton_Clicked(sender, e)
        Catch ex As Exception
            Application.DataServer.Rollback()
            HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
End Class
End Namespace
