Imports System.Data

Namespace Data.Core
    ''' <summary>
    ''' Same members as IPersistentObject, but declared apart, so implementing one does not
    ''' implement the other.
    ''' </summary>
    Public Interface ISQLCePersistentObject

        Property RowState() As DataRowState

        Sub Update()
    End Interface
End Namespace
