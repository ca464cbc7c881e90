' Attribute for fields and properties carrying a settable IsPrimaryKey flag. No constructor sets
' it, so the flag is False unless it is assigned as a named argument where the attribute is
' applied.
Namespace CodeBase.Attributes
    <AttributeUsage(AttributeTargets.Field Or AttributeTargets.Property)> _
    Public Class PrimaryKeyAttribute : Inherits Attribute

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
End Namespace
