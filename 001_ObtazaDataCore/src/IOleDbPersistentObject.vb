Imports System.Data

    ''' <summary>
    ''' Defines a contract for Persistent Ojects
    ''' </summary>
    ''' <remarks></remarks>
    Public Interface IOleDbPersistentObject
        ''' <summary>
        ''' Gets or sets the state of the Data Row as reflected by the Persistence Object
        ''' </summary>
        Property RowState() As DataRowState
        ReadOnly Property IsDirty() As Boolean
        Property DBServer() As OleDbServerConnection
        Property TransactionOption() As TransactionOption
        Function Copy() As OleDbBaseDataObject
        ''' <summary>
        ''' Updates the Databaseby 
        ''' Comparing the RowState with the Ojectvalues
        ''' And executes Insert,Update or Delete SQL
        ''' </summary>
        Sub Update()
        Sub Populate(ByVal reader As OleDb.OleDbDataReader)
    End Interface
