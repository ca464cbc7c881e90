Imports System.Data

    ''' <summary>
    ''' Declared apart from IPersistentObject, with the members the SQL CE classes use, so
    ''' implementing one does not implement the other.
    ''' </summary>
    Public Interface ISQLCePersistentObject

        Property RowState() As DataRowState
        Property DBServer() As SQLCeServerConnection
        Sub Update()
        Sub Populate(ByVal reader As SqlServerCe.SqlCeDataReader)
    End Interface
