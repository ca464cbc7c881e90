' Xceed combo box bound to the department list from MySage.GetDepartmentCodes, keyed by Reference,
' showing only the Reference and Name columns. DeptCode turns no selection, and the reference "0",
' into an empty string.
Imports Xceed.Editors

Namespace Controls
    Public Class DeptCodeComboBox
        Inherits WinComboBox
        Public Sub New()
            MyBase.New()
        End Sub
        Public ReadOnly Property DeptCode() As String
            Get
                If Me.SelectedValue Is Nothing Then Return String.Empty
                ' A reference of "0" is reported the same as no department.
                If Me.SelectedValue.ToString() = "0" Then Return String.Empty
                Return Me.SelectedValue.ToString()
            End Get
        End Property
        Public Sub DataBind()
            Me.DataSource = MySage.GetDepartmentCodes()
            Me.ValueMember = "Reference"
            Me.ColumnWidthAdjustment = CType(0, Xceed.Editors.ColumnWidthAdjustment)
            Me.AllowFreeText = False
            Me.DisplayFormat = "%Reference%"
            ' Starts with nothing selected, so DeptCode is empty until the user chooses.
            Me.SelectedIndex = -1

            For Each col As ColumnInfo In Me.Columns
                col.Visible = col.Name = "Reference" Or col.Name = "Name"
            Next
        End Sub
    End Class
End Namespace
