Imports Obtaza.CodeBase

Public Class DataFieldCollection
    Inherits CollectionBase(Of DataField)


    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Items are keyed by FieldName, which Item(fieldName) uses for lookup.
    ''' </summary>
    Protected Overrides Function GetItemKey(ByVal e As Object) As String
        Dim field As DataField = CType(e, DataField)
        Return field.FieldName
    End Function

    ''' <summary>
    ''' Shadows hides the base Item overloads when called through this type.
    ''' </summary>
    Public Shadows Function Item(ByVal fieldName As String) As DataField
        Return MyBase.Item(fieldName)
    End Function

End Class
