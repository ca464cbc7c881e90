Imports System.Data

    ''' <summary>
    ''' Same members as IPersistentObject, but declared apart, so implementing one does not
    ''' implement the other.
    ''' </summary>
    Public Interface ISQLCePersistentObject

        Property RowState() As DataRowState
        Property DBServer() As SQLCeServerConnection
        Sub Update()
        Sub Populate(ByVal reader As SqlServerCe.SqlCeDataReader)
    End Interface
