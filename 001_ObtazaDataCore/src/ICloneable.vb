Imports System.Data.SqlClient
Public Interface ICloneable
    ''' <summary>
    ''' Returns Object, so callers cast the clone to its type.
    ''' </summary>
    Function Clone() As Object
End Interface
