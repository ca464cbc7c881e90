Imports Obtaza.Windows.Forms.MyMessageBox

Namespace Security
Public Class ManageRolesForm
    Inherits Obtaza.Windows.Forms.BaseForm


#Region "Variables"
    Private _oRoles As New SysRoles
    Private _oRole As SysRole
#End Region

#Region "Form Initialization"
    ''' <summary>
    ''' Initializes the form into an unnamed 'Add' mode
    ''' </summary>
    Public Overloads Sub InitializeForm()
        MyBase.InitializeForm(True)
        Me.FormMode = Obtaza.Windows.Forms.FormDisplayMode.Add
    End Sub


    ''' <summary>
    ''' Initializes the form into 'View' mode for the specified role
    ''' </summary>
    Public Overloads Sub InitializeForm(ByVal keyValue As Integer)
        MyBase.InitializeForm(True)
        Me._oRoles.Load(keyValue)
        ' View-mode setup reads _oRoles(0), so this load must leave the requested role at index 0.
        Me.BindingSource1.DataSource = Me._oRoles(0)
        Me.FormMode = Obtaza.Windows.Forms.FormDisplayMode.View
    End Sub


    ''' <summary>
    ''' Additional form initialization code for adding a new role
    ''' </summary>
    Protected Overloads Overrides Sub OnInitializeFormAddMode()
        MyBase.OnInitializeFormAddMode()
        Me.Text = "Add Role"
        ' _oRole is the row that btnSave_Click validates and updates, so add or view setup must
        ' run before Save.
        Me._oRole = Me._oRoles.AddNew()
        Me.BindingSource1.DataSource = Me._oRole
    End Sub


    ''' <summary>
    ''' Additional form initialization code for viewing/editing a role
    ''' </summary>
    Protected Overloads Overrides Sub OnInitializeFormViewMode(ByVal previousState As Obtaza.Windows.Forms.FormDisplayMode, ByVal currentState As Obtaza.Windows.Forms.FormDisplayMode)
        MyBase.OnInitializeFormViewMode(previousState, currentState)
        Me._oRole = Me._oRoles(0)
        Me.Text = String.Format("Manage Role {0}", Me._oRole.RoleName)

        ' Built-in roles keep their name and description read-only.
        If Me._oRole.BuiltIn Then
            Me.txtRoleName.ReadOnly = True
            Me.txtDescription.ReadOnly = True
        End If
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region


    ''' <summary>
    ''' Deletes the specified role
    ''' </summary>
    Public Sub DeleteRole(ByVal roleId As Integer)
        Me.Cursor = Cursors.WaitCursor
        Try

            ' Nothing is deleted unless the user confirms.
            If IsConfirmed(My.Resources.RoleDeleteConfirmMessage) Then
                Me._oRoles.Delete(roleId)
                Obtaza.Windows.Forms.MyMessageBox.Show("Role was sucessfully deleted!")
            End If

        Catch ex As Exception
            Me.HandleError(ex)
        Finally
            ' The cursor is reset even when the delete fails.
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' When the user tabs out of the role name, and the description box is empty, copy the role name into the description
    ''' </summary>
    Private Sub txtRoleName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRoleName.Validating
        ' In View mode, leaving the name box must not rewrite the description.
        If Me.FormMode <> Obtaza.Windows.Forms.FormDisplayMode.View Then
            ' A description of only spaces counts as empty and is replaced by the role name.
            If Me.txtDescription.Text.Trim = String.Empty Then
                Me.txtDescription.Text = Me.txtRoleName.Text
                Me.txtDescription.SelectAll()
            End If

        End If
    End Sub


    ''' <summary>
    ''' Performs data validation and then saves the role information
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            ' A role with no pending changes skips validation and the database update, but the
            ' base save handling below still runs.
            If Me._oRole.RowState <> DataRowState.Unchanged Then

                Dim isValidationKosher As Boolean = True

                'Validate user input
                If String.IsNullOrEmpty(Me._oRole.RoleName) Then
                    Me.ErrorProvider1.SetError(Me.txtRoleName, "Required")
                    isValidationKosher = False
                End If

                If String.IsNullOrEmpty(Me._oRole.Description) Then
                    Me.ErrorProvider1.SetError(Me.txtDescription, "Required")
                    isValidationKosher = False
                End If

                If Not isValidationKosher Then
                    ' This jumps to HandleError, so neither the update nor the base save handling
                    ' runs.
                    Throw New Obtaza.CodeBase.AvUserInputValidationFailureException()
                End If


                If Me._oRole.RowState = DataRowState.Added Then
                    Me._oRole.DateCreated = Date.Now
                    Me._oRole.Enabled = True
                    Me._oRole.CreatedBy = Obtaza.Security.SecurityManager.LoginName
                End If
                'update the database
                Me._oRole.Update()
            End If

            MyBase.OnSaveButton_Clicked(sender, e)
        Catch ex As Exception
            Me.HandleError(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        MyBase.OnCancelButton_Clicked(sender, e)
    End Sub
End Class
End Namespace
