' Declares the contract for a SQL Server persistent object: its fields, rule-broken flag,
' connection, transaction option and row state, plus connection and transaction control, Update
' and Populate from a SqlDataReader.
Imports System.Data

    Public Interface IPersistentObject

        ReadOnly Property Fields() As DataFieldCollection
        ReadOnly Property RulesWereBroken() As Boolean
        Property DBServer() As ServerConnection
        Property TransactionOption() As TransactionOption
        Property RowState() As DataRowState
        Sub BeginTran()
        Sub RollBackTran()
        Sub CloseConnection()
        Sub OpenConnection()
        Sub CommitTran()
        Sub Update()
        Sub Populate(ByVal reader As SqlClient.SqlDataReader)
    End Interface
