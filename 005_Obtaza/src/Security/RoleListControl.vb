' Lists roles from SysRoles in a read-only grid and lets the user add, edit, delete and set menu
' permissions for them. InitializeControl must run first: it sets up the columns, wires the
' double-click editor and does the first load. Add and edit open ManageRolesForm, permissions open
' ManageMenuForm, and delete calls ManageRolesForm.DeleteRole without showing it. Changes reach
' the grid only through RefreshData. Each handler shows a wait cursor, reports exceptions in a
' message box and restores the cursor in Finally.
Namespace Security
Public Class RoleListControl


    ''' <summary>
    ''' Call once; a second call would add the double-click handler again, so one double-click would
    ''' open the editor twice.
    ''' </summary>
    Public Sub InitializeControl()

        InitializeGridControl()
        RefreshData()

    End Sub

    Private Sub InitializeGridControl()

        xgrid.ReadOnly = True
        xgrid.ApplyVisualStyleSheet3()
        ' Hiding all columns first leaves only the five below visible, in positions 0 to 4; the
        ' handlers still read the hidden SysRoleID column through GetCellValue.
        xgrid.HideAllColumns()


        xgrid.ShowColumn("RoleName", 0, "RoleName", 150)
        xgrid.ShowColumn("Description", 1, "Description", 300)
        xgrid.ShowColumn("BuiltIn", 2, "BuitIn", 60)
        xgrid.ShowColumn("Enabled", 3, "Enabled", 60)
        xgrid.ShowColumn("DateCreated", 4, "CreatedOn", 100)

        AddHandler xgrid.MouseDoubleClick, AddressOf xgrid_MouseDoubleClick

    End Sub

    Private Sub xgrid_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Cursor = Cursors.WaitCursor

        Try

            ' Double-clicks on anything other than a data row do nothing.
            If xgrid.IsSelectedRowDataRow Then

                Dim row As Xceed.Grid.DataRow = xgrid.CurrentRow

                Using frm As New ManageRolesForm
                    frm.InitializeForm(xgrid.GetCellValue("SysRoleID"))
                    ' Only OK triggers a reload, so a cancelled edit leaves the grid unchanged.
                    If frm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        RefreshData()
                    End If
                End Using
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try


    End Sub

    Private Sub RefreshData()

        ' Each call loads a new collection and binds it, replacing the previous data source.
        Dim roles As New SysRoles
        roles.ThrowNoDataException = True
        roles.Load()

        xgrid.DataSource = roles


    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        Me.Cursor = Cursors.WaitCursor

        Try
            Using frm As New ManageRolesForm()
                frm.InitializeForm()
                If frm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    RefreshData()
                End If
            End Using


        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub btnPermission_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPermission.Click

        Me.Cursor = Cursors.WaitCursor

        Try

            Using frm As New ManageMenuForm()
                frm.InitializeForm(xgrid.GetCellValue("SysRoleID"))
                ' The grid is not reloaded after this dialog, whatever its result.
                frm.ShowDialog()
            End Using

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try


    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        Me.Cursor = Cursors.WaitCursor

        Try

            If xgrid.IsSelectedRowDataRow Then

                Dim row As Xceed.Grid.DataRow = xgrid.CurrentRow

                ' The form is never shown; it is used only to run DeleteRole, and the grid reloads
                ' without checking any result.
                Dim frm As New ManageRolesForm()
                frm.DeleteRole(xgrid.GetCellValue("SysRoleID"))
                RefreshData()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub


End Class
End Namespace
