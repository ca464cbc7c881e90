Imports Xceed.Grid
Imports Xceed.Grid.Editors
Imports Xceed.Editors
Imports Xceed.UI
Imports System.Windows.Forms

Namespace Windows.Forms.XGrid
    ''' <summary>
    ''' Shows a cell as a LinkLabel. Every cell editor gets its own clone of the LinkLabel given to
    ''' the constructor.
    ''' </summary>
    Public Class LinkEditorManager
        Inherits CellEditorManager

        Public Sub New(ByVal link As LinkLabel)
            ' NOTE: The 2nd parameter here should be true, since changes must
            '       be committed only when the user exits the CellEditor's 
            '       Control. (This is a CellEditorManager rather than a 
            '       CellEditor descendant, because CellEditor descendants
            '       must implement a parameterless constructor.)

            MyBase.New(link, True, True)
        End Sub

        Protected Overrides ReadOnly Property CreateControlMode() As Xceed.Grid.CreateControlMode
            Get
                ' This property is used to determine how many instances of
                ' TemplateControl should be created, instead of inspecting
                ' the type of TemplateControl.
                '
                ' In our case, we want the TemplateControl to be cloned
                ' every time, so we return CreateControlMode.OneInstancePerCellEditor.

                Return CreateControlMode.OneInstancePerCellEditor
            End Get
        End Property

        Protected Overrides Function CreateControl() As System.Windows.Forms.Control
            ' This function should create an instance of the actual Control
            ' used by the this CellEditorManager. In our case, we simply clone
            ' the TemplateControl passed to our constructor. The alternative
            ' would have been to create a concrete LinkLabel used to edit
            ' the cell content.

            Return ThemedControl.CloneControl(Me.TemplateControl)
        End Function

        Protected Overrides Sub SetControlValueCore(ByVal control As System.Windows.Forms.Control, ByVal cell As Xceed.Grid.Cell)
            ' This function must set the content of the control based on
            ' the cell.

            If ((Not cell.Value Is Nothing) AndAlso (Not cell.Value Is DBNull.Value) AndAlso (cell.Value <> cell.NullValue)) Then
                ' Nothing, DBNull and the cell's NullValue all display as an empty link.
                CType(control, LinkLabel).Text = cell.Value.ToString()
            Else
                CType(control, LinkLabel).Text = String.Empty
            End If
        End Sub

        ''' <summary>
        ''' The label text goes back through Convert.ChangeType. An empty label therefore returns an
        ''' empty string for String columns. For other columns the same empty text returns the
        ''' cell's NullValue.
        ''' </summary>
        Protected Overrides Function GetControlValueCore(ByVal control As System.Windows.Forms.Control, ByVal cell As Xceed.Grid.Cell, ByVal returnDataType As System.Type) As Object
            ' This function must return the control content information based on
            ' the cell, with respect to the requested data type.
            '
            ' Note: To support invalid (or incomplete?) data, you should return
            '		cell.InvalidValue.
            '

            If CType(control, LinkLabel).Text.Length = 0 AndAlso Not returnDataType Is GetType(String) Then
                Return cell.NullValue
            End If

            Return Convert.ChangeType(CType(control, LinkLabel).Text, returnDataType)
        End Function
    End Class

End Namespace
