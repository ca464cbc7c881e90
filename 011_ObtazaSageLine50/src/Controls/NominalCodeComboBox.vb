' Xceed combo box over the nominal codes from MySage.GetNominalCodes, valued by Reference, with
' only Reference and Name visible. NominalCode and NominalName read the current row and give empty
' strings while nothing is selected.
Imports Xceed.Editors

Namespace Controls
    Public Class NominalCodeComboBox
        Inherits WinComboBox
        Public Sub New()
            MyBase.New()
        End Sub
        Public ReadOnly Property NominalCode() As String
            Get
                If Me.SelectedValue Is Nothing Then Return String.Empty Else Return Me.SelectedValue.ToString()
            End Get
        End Property
        Public ReadOnly Property NominalName() As String
            Get
                ' The selection is tested through SelectedValue, but the name is read from the
                ' Name column of SelectedItem's row.
                If Me.SelectedValue Is Nothing Then Return String.Empty Else Return CStr(Me.SelectedItem.Item("Name"))
            End Get
        End Property
        Public Sub DataBind()
            Me.DataSource = MySage.GetNominalCodes()
            Me.ValueMember = "Reference"
            Me.ColumnWidthAdjustment = CType(0, Xceed.Editors.ColumnWidthAdjustment)
            Me.AllowFreeText = False
            Me.DisplayFormat = "%Reference%"
            ' Clears the selection after binding, so both properties return empty strings until a
            ' code is picked.
            Me.SelectedIndex = -1

            For Each col As ColumnInfo In Me.Columns
                col.Visible = col.Name = "Reference" Or col.Name = "Name"
            Next
        End Sub
    End Class
End Namespace
