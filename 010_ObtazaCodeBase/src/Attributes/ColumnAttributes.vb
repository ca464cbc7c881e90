' Marker attributes for properties and fields that flag primary-key columns, foreign-key columns
' tied to a named parent object, and hidden columns. They only carry the data set on them; nothing
' in these classes acts on it.
Namespace Attributes

    <AttributeUsage(AttributeTargets.Property Or AttributeTargets.Field)> _
    Public Class PrimaryKeyAttribute
        Inherits Attribute

        ''' <summary>
        ''' Defaults to False, so applying the attribute without setting IsPrimaryKey leaves the
        ''' flag False.
        ''' </summary>
        Private _isPrimaryKey As Boolean
        Public Property IsPrimaryKey() As Boolean
            Get
                Return _isPrimaryKey
            End Get
            Set(ByVal value As Boolean)
                _isPrimaryKey = value
            End Set
        End Property
    End Class

    <AttributeUsage(AttributeTargets.Property Or AttributeTargets.Field)> _
    Public Class ForeignKeyAttribute
        Inherits Attribute
        Private _parentObjectName As String
        Public Property ParentObject() As String
            Get
                Return _parentObjectName
            End Get
            Set(ByVal value As String)
                _parentObjectName = value
            End Set
        End Property
        ''' <summary>
        ''' The parent name is a required constructor argument, so every use of the attribute must
        ''' supply one.
        ''' </summary>
        Public Sub New(ByVal parentObject As String)
            _parentObjectName = parentObject
        End Sub

    End Class

    <AttributeUsage(AttributeTargets.Property Or AttributeTargets.Field)> _
    Public Class HiddenColumnAttribute
        Inherits Attribute

    End Class
End Namespace
