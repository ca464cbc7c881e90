Imports System.Data

Namespace Data.Core
    ''' <summary>
    ''' RowState, a DataRowState, tells whether the object is added, modified, deleted or unchanged.
    ''' </summary>
    Public Interface IPersistentObject

        Property RowState() As DataRowState

        Sub Update()
    End Interface
End Namespace
