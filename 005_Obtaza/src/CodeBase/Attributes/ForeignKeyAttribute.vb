' Marker attribute for fields and properties that records, as a string, the name of the parent
' object a foreign key refers to. The constructor requires that name, and the property can change
' it later.
Namespace CodeBase.Attributes
    <AttributeUsage(AttributeTargets.Field Or AttributeTargets.Property)> _
    Public Class ForeignKeyAttribute : Inherits Attribute

        Private _parentObjectName As String

        Public Property ParentObject() As String
            Get
                Return _parentObjectName
            End Get
            Set(ByVal value As String)
                _parentObjectName = value
            End Set
        End Property

        Public Sub New(ByVal parentObject As String)
            _parentObjectName = parentObject
        End Sub
    End Class
End Namespace
