' Shows the list returned by GetLoggedInUsers in a read-only grid and lets an operator log one of
' those users out. InitializeControl sets up the grid columns, then does the first load through
' the refresh handler, which binds the SysLogins result to BindingSource1. The logout handler acts
' on BindingSource1.Current and then reloads the list.
Namespace Security
Public Class ActiveUserListControl


    Public Sub InitializeControl()
        Me.InitializeGridControl()
        ' Reusing the refresh handler gives the first load the same wait cursor and error message
        ' box.
        Me.btnRefresh_Click(Me.btnRefresh, New EventArgs())
    End Sub

    Private Sub InitializeGridControl()

        xgrid.ReadOnly = True
        Me.xgrid.ApplyVisualStyleSheet3()
        ' Hiding every column first means only the three columns shown below appear, whatever
        ' properties SysLogin exposes.
        Me.xgrid.HideAllColumns()
        Me.xgrid.ShowColumn("LoginName", 0, "LoginName", 100)
        Me.xgrid.ShowColumn("WorkStationName", 1, "Workstation Name", 200)
        Me.xgrid.ShowColumn("DateLoggedIn", 2, "Logged In On", 100)

    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Try

            Me.Cursor = Cursors.WaitCursor
            Dim manager As New SecurityManager
            Dim sysLogins As SysLogins = manager.GetLoggedInUsers()
            BindingSource1.DataSource = sysLogins
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogout.Click
        Try
            If xgrid.IsSelectedRowDataRow Then
                ' Relies on the grid's selected row being the binding source's current item.
                Dim sysLogin As SysLogin = CType(BindingSource1.Current, SysLogin)

                If sysLogin.LoggedIn Then
                    If Windows.Forms.MyMessageBox.IsConfirmed("Are you sure you want to log out this account?") = True Then
                        sysLogin.ModifiedBy = SecurityManager.LoginName
                        sysLogin.LogOutUser()
                        Windows.Forms.MyMessageBox.Show("User is now logged out of the application")
                    Else
                        ' On cancel the list is not reloaded, but Finally still resets the cursor.
                        Exit Sub
                    End If
                Else
                    Windows.Forms.MyMessageBox.ErrorBox("Unable to logout user, user might have logged out prior to this")
                End If
                ' The list is reloaded after a logout and also after the not-logged-in error, so
                ' the grid shows the current state.
                btnRefresh_Click(btnRefresh, New EventArgs())

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default

        End Try

    End Sub
End Class
End Namespace
