Namespace Data.Core
    Public Class DataFieldCollection
        Inherits CodeBase.CollectionBase(Of DataField)

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides Function GetItemKey(ByVal e As Object) As String
            Dim oField As DataField = CType(e, DataField)
            ' Fields are keyed by their FieldName.
            Return oField.FieldName
        End Function

        ''' <summary>
        ''' This is Shadows, not Overrides, so the typed lookup by name is reached only through a
        ''' DataFieldCollection reference; a base-typed reference gets the base Item.
        ''' </summary>
        Public Shadows Function Item(ByVal fieldName As String) As DataField
            Return MyBase.Item(fieldName)
        End Function
    End Class
End Namespace
