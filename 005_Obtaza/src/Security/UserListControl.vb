' Lists system users in a read-only grid sorted by username, and opens a modal user-management
' dialog to view or add one. InitializeControl must run first, because it sets up the columns,
' wires the double-click handler and does the first load. Double-clicking follows the same path as
' the View button, and every dialog that is not cancelled triggers a full reload through
' RefreshData.
Namespace Security
Public Class UserListControl

    Public Sub InitializeControl()
        InitializeGridControl()
        RefreshData()
    End Sub

    Private Sub InitializeGridControl()
        xgrid.ReadOnly = True
        xgrid.ApplyVisualStyleSheet3()
        xgrid.HideAllColumns()
        xgrid.ShowColumn("Username", 0, "Username", 100)
        xgrid.ShowColumn("FirstName", 1, "FirstName", 120)
        xgrid.ShowColumn("MiddleName", 2, "MiddleName", 120)
        xgrid.ShowColumn("LastName", 3, "LastName", 120)
        AddHandler xgrid.MouseDoubleClick, AddressOf xgrid_MouseDoubleClick
    End Sub

    Private Sub xgrid_MouseDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Try
            btnView.PerformClick()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub RefreshData()
        Dim colSysUsers As New SysUsers
        ' The format yields "Username Asc". Each refresh loads and binds a fresh collection rather
        ' than updating the old one.
        colSysUsers.OrderBy = String.Format("{0} Asc", "Username")
        colSysUsers.Load()
        xgrid.DataSource = colSysUsers
    End Sub

    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
        Try
            ' Nothing happens unless the selected row is a data row.
            If xgrid.IsSelectedRowDataRow = True Then
                Dim rowSelected As Xceed.Grid.DataRow = xgrid.CurrentRow
                Dim frm As New ManageUserForm
                ' The record id comes from the current row's SysUserId cell. A failed conversion
                ' goes to the message box below.
                frm.InitializeForm(CInt(xgrid.GetCellValue("SysUserId")))
                frm.ShowDialog()
                If Not frm.DialogCancelled Then RefreshData()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim frm As New ManageUserForm
            frm.InitializeForm()
            frm.ShowDialog()
            If Not frm.DialogCancelled Then RefreshData()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
End Namespace
