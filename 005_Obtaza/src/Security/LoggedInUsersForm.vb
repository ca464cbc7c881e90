' Lists the logged-in user sessions in a grid and lets the operator force one of them to log out.
' InitializeForm runs the base setup, then limits the grid to three columns, then loads the
' sessions from SecurityManager into BindingSource1. Changing the current row decides whether the
' logout button is enabled. Logging out asks for confirmation, acts on the current binding item,
' and then reloads the list.
Imports Obtaza.Windows.Forms

Namespace Security
Public Class LoggedInUsersForm
    Inherits BaseForm

    Public Sub New()
        '
        ' The Me.InitializeComponent call is required for the Windows Form Designer.
        '
        Xceed.Grid.Licenser.LicenseKey = Obtaza.CodeBase.XceedLicencer.GridLicense
        Me.InitializeComponent()
    End Sub

    Public Overloads Sub InitializeForm()
        Me.InitializeForm(True)
        Me.InitializeGridControl()
        Me.RefreshData()
    End Sub

    Private Sub RefreshData()

        Dim sm As SecurityManager = New SecurityManager
        Dim logins As SysLogins = sm.GetLoggedInUsers()

        'Assign the DataSource directly; refreshing the binding source would reset the current item to Nothing.
        BindingSource1.DataSource = logins

    End Sub

    Private Sub InitializeGridControl()

        With xgrid
            ' All columns are hidden first, so only these three show, each with a position, a
            ' caption and a width.
            .HideAllColumns()
            .ShowColumn("LoginName", 0, "LoginName", 100)
            .ShowColumn("WorkStationName", 1, "Workstation Name", 200)
            .ShowColumn("DateLoggedIn", 2, "Logged In On", 100)
        End With

    End Sub

    Private Sub btnLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogout.Click

        Try
            CursorBusy()

            ' Declining exits early, and the Finally block still restores the cursor.
            If Not MyMessageBox.IsConfirmed("Are you sure you want to log out this account?") Then Exit Sub
            Dim login As SysLogin = DirectCast(BindingSource1.Current, SysLogin)

            ' The button is disabled only when LogOutUser returns True, but the message and the
            ' refresh run either way.
            If login.LogOutUser() Then
                btnLogout.Enabled = False
            End If

            MyMessageBox.Show("Account is now logged out")
            Me.RefreshData()

        Catch ex As Exception
            Me.HandleError(ex)
        Finally
            Me.CursorDefault()
        End Try

    End Sub

    Private Sub xgrid_CurrentRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles xgrid.CurrentRowChanged

        Try
            Me.CursorBusy()

            ' Rows that are not data rows leave the button in its previous state.
            If Not xgrid.IsCurrentRowDataRow() Then Exit Sub
            Dim login As SysLogin = DirectCast(Me.BindingSource1.Current, SysLogin)
            ' Built-in accounts, and the login of the user running this form, cannot be logged out
            ' from here.
            If login.BuiltIn Then
                btnLogout.Enabled = False
            Else
                If login.LoginName = SecurityManager.LoginName Then
                    btnLogout.Enabled = False
                Else
                    btnLogout.Enabled = True
                End If
            End If

        Catch ex As Exception
            Me.HandleError(ex)
        Finally
            Me.CursorDefault()
        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
End Namespace
