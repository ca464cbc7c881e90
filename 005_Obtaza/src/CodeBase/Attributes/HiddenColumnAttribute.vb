' Empty marker attribute for a field or property; it carries no data of its own.
Namespace CodeBase.Attributes
    <AttributeUsage(AttributeTargets.Field Or AttributeTargets.Property)> _
    Public Class HiddenColumnAttribute : Inherits Attribute
    End Class
End Namespace
