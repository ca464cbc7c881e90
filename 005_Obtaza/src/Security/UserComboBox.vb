' Drop-down list of all users; Databind loads them, shows DisplayName and returns SysUserId as the
' selected value.
Namespace Security
Public Class UserComboBox
    Inherits ComboBox

    Public Sub Databind()
        Dim users As New Obtaza.Security.SysUsers
        users.Load()
        Me.DataSource = users
        Me.DisplayMember = "DisplayName"
        Me.ValueMember = "SysUserId"
    End Sub

    Public Sub New()
        MyBase.New()
        Me.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub
End Class
End Namespace
