Namespace Controls
''' <summary> 
''' An Extended combo box control that can be directly bound to the 
''' sage database for tax codes. The extension allows the rate to be 
''' transparently retrieved in appropriate format(%) when the 
''' tax code is selected.
''' </summary> 
''' <remarks></remarks>
Public Class TaxCodeComboBox
    Inherits Xceed.Editors.WinComboBox

    ''' <summary> 
    ''' Provides access to the selected tax code from the data bound 
    ''' list. 
    ''' </summary> 
    ''' <value></value> 
    ''' <returns></returns> 
    ''' <remarks></remarks> 
    Public Property SelectedTaxCode() As String
        Get
            ' Returns an empty string rather than Nothing when no code is selected.
            If Me.SelectedValue Is Nothing Then Return String.Empty
            Return Me.SelectedValue.ToString
        End Get
        Set(ByVal value As String)
            ' Assignments are ignored until DataBind has set ValueMember.
            If Me.ValueMember <> String.Empty Then Me.SelectedValue = value
        End Set
    End Property

    ''' <summary> 
    ''' Provides the effective selected tax rate for the selected 
    ''' tax code 
    ''' </summary> 
    ''' <value></value> 
    ''' <returns></returns> 
    ''' <remarks></remarks> 
    Public ReadOnly Property SelectedTaxRate() As Decimal
        Get
            If Me.SelectedValue Is Nothing Then
                Return 0D
            Else
                ' Reads the Rate column of the bound row. A null or non-numeric value makes CDec
                ' throw.
                Return CDec(Me.SelectedItem("Rate"))
            End If
        End Get
    End Property


    ''' <summary> 
    ''' Implements common settings for data binding of tax code 
    ''' contents 
    ''' </summary> 
    ''' <remarks></remarks> 
    Public Sub DataBind()
        Me.DataSource = MySage.GetTaxCodes
        Me.ValueMember = "Code"
        ' Only codes from the bound list can be chosen.
        Me.AllowFreeText = False
        Me.DisplayFormat = "%Code% [%Rate%%%]"
        ' Nothing is selected after binding, so SelectedTaxRate returns 0 until a code is picked.
        Me.SelectedIndex = -1
        For Each col As Xceed.Editors.ColumnInfo In Me.Columns
            ' Column names are matched without regard to case, and any column not listed is
            ' hidden.
            Select Case col.Name.ToLower
                Case "code", "rate"
                    col.Width = 30
                    col.Visible = True
                Case "description"
                    col.Width = 150
                    col.Visible = True
                Case Else
                    col.Visible = False
            End Select
        Next
    End Sub
End Class

End Namespace
