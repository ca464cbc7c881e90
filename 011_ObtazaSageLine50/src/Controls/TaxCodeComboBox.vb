' Xceed combo box over the tax codes from MySage.GetTaxCodes, valued by Code. It shows each entry
' as its code followed by its rate, and shows only the code, rate and description columns.
' SelectedTaxCode and SelectedTaxRate read the current row. They return an empty string and zero
' while nothing is selected.
Imports Xceed.Editors

Namespace Controls
    Public Class TaxCodeComboBox
        Inherits WinComboBox
        Public Sub New()
            MyBase.New()
        End Sub
        Public Property SelectedTaxCode() As String
            Get
                If Me.SelectedValue Is Nothing Then Return String.Empty Else Return Me.SelectedValue.ToString()
            End Get
            Set(ByVal value As String)
                ' Before DataBind has set ValueMember, the assignment is ignored, so a code set
                ' earlier is not applied once binding happens.
                If Me.ValueMember = String.Empty Then Exit Property
                Me.SelectedValue = value
            End Set
        End Property
        Public ReadOnly Property SelectedTaxRate() As Decimal
            Get
                ' Reads the Rate column of the selected row and converts it to Decimal.
                If Me.SelectedValue Is Nothing Then Return 0D Else Return CDec(Me.SelectedItem.Item("Rate"))
            End Get
        End Property
        Public Sub DataBind()
            Me.DataSource = MySage.GetTaxCodes()
            Me.ValueMember = "Code"
            Me.AllowFreeText = False
            Me.DisplayFormat = "%Code% [%Rate%%%]"
            Me.SelectedIndex = -1

            For Each col As ColumnInfo In Me.Columns
                ' Column names are lowercased so matching ignores case. Code and rate get 30-pixel
                ' columns, description gets 150, and any other column is hidden.
                Select Case col.Name.ToLower
                    Case "code", "rate"
                        col.Width = 30 : col.Visible = True
                    Case "description"
                        col.Width = 150 : col.Visible = True
                    Case Else
                        col.Visible = False
                End Select
            Next
        End Sub
    End Class
End Namespace
