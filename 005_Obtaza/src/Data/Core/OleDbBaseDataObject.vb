Option Explicit On

Imports ADO = System.Data.OleDb
Imports System.Collections.Generic
Imports System.ComponentModel

Namespace Data.Core

    Public MustInherit Class OleDbBaseDataObject
        Implements IOleDbPersistentObject
        Implements System.ComponentModel.INotifyPropertyChanged
        Implements System.ComponentModel.IEditableObject

#Region "Declarations"

        Protected _dataRowState As System.Data.DataRowState
        Protected _serverConnection As OleDbServerConnection
        Protected _fields As DataFieldCollection
        Protected _transactionOption As TransactionOption = Core.TransactionOption.RequiresNew

#End Region

#Region "Public Properties"

        Public ReadOnly Property Fields() As DataFieldCollection
            Get
                Return Me._fields
            End Get
        End Property

        Public Sub New()
            MyBase.New()

            '********************************************************************
            ' Default the data row state to that of an unchanged record
            '********************************************************************
            Me._dataRowState = System.Data.DataRowState.Unchanged

            '********************************************************************
            ' Create the fields collection
            '********************************************************************
            Me._fields = New DataFieldCollection

        End Sub

        <Browsable(False)> _
        Public ReadOnly Property IsDirty() As Boolean
            Get
                Return Not (Me._dataRowState = System.Data.DataRowState.Unchanged)
            End Get
        End Property

#End Region

#Region "Protected Methods"

#Region "Broken Rules Management"

        Protected Sub ResetBrokenRules()

            '********************************************************************
            ' If broken rules have not been created
            ' we don't have to reset
            '********************************************************************
            If Me._brokenRules Is Nothing Then
                Exit Sub
            End If

            '********************************************************************
            ' Reset the broken rules list
            '********************************************************************
            Me._brokenRules = Nothing

        End Sub

        Protected Function InsertBrokenRule(ByVal recordId As Long, ByVal exception As Exception, ByVal sourceField As DataField) As Object

            '********************************************************************
            ' If this is the first broken rule that is being added to this 
            ' collection instantiate the collection
            '********************************************************************
            If Me._brokenRules Is Nothing Then
                Me._brokenRules = New BrokenRuleCollection
            End If

            '********************************************************************
            ' Create a new instance of the BrokenRule object
            '********************************************************************
            Dim poNewBrokenRule As New BrokenRule(CInt(recordId), exception, sourceField)

            '********************************************************************
            ' Add this to the broken rules collection
            '********************************************************************
            Me._brokenRules.Add(poNewBrokenRule)

            '********************************************************************
            ' Return the instantiated object to the calling procedure
            '********************************************************************
            Return poNewBrokenRule

        End Function

        Public ReadOnly Property RulesWereBroken() As Boolean
            Get
                Return If(Me._brokenRules IsNot Nothing, (If((Me._brokenRules.Count > 0), True, Nothing)), Nothing)

            End Get
        End Property

        Protected _brokenRules As BrokenRuleCollection
        Public ReadOnly Property BrokenRules() As BrokenRuleCollection

            Get
                Return Me._brokenRules
            End Get

        End Property

#End Region

#Region "DB Server Connection"

        Protected Property DBServer() As OleDbServerConnection
            Get
                Return Me._serverConnection
            End Get
            Set(ByVal value As OleDbServerConnection)
                Me._serverConnection = value
            End Set
        End Property

        Public Sub BeginTran()

            '********************************************************************
            ' If transaction has been requested by the client 
            ' start transaction
            '********************************************************************
            If Me._transactionOption = Core.TransactionOption.RequiresNew Then
                Me._serverConnection.BeginTransaction()
            End If

        End Sub

        Public Sub RollBackTran()

            '********************************************************************
            ' If transaction has been requested by the client 
            ' rollback the current transaction
            '********************************************************************
            If Me._transactionOption = Core.TransactionOption.RequiresNew Then
                Me._serverConnection.Rollback()
            End If

        End Sub

        Public Sub CloseConnection()

            '********************************************************************
            ' If transaction has been requested by the client 
            ' close the object's connection
            '********************************************************************
            If Me._transactionOption = Core.TransactionOption.RequiresNew Then
                Me._serverConnection.Close()
            End If

        End Sub

        Public Sub OpenConnection()

            '********************************************************************
            ' If transaction has been requested by the client 
            ' open the object's connection
            '********************************************************************
            If Me._transactionOption = Core.TransactionOption.RequiresNew Then
                Me._serverConnection.Open()
            End If

        End Sub

        Public Sub CommitTran()

            '********************************************************************
            ' If transaction has been requested by the client 
            ' commit the current transaction
            '********************************************************************
            If Me._transactionOption = Core.TransactionOption.RequiresNew Then
                Me._serverConnection.Commit()
            End If

        End Sub

        <Browsable(False)> _
        Public Property TransactionOption() As TransactionOption

            Get
                Return Me._transactionOption
            End Get

            Set(ByVal value As TransactionOption)
                Me._transactionOption = value
            End Set

        End Property

#End Region

#Region "Data State Management"

        Protected Sub DataStateChanged(ByVal dataState As System.Data.DataRowState, ByVal propertyName As String)

            '********************************************************************
            ' If the item is new don't report back any changes
            '********************************************************************
            If Me._dataRowState = System.Data.DataRowState.Added Then
                Exit Sub
            End If

            '********************************************************************
            ' Check if there is a property name provided
            ' If the client calls it statically, no property name will be provided
            '********************************************************************
            If Not String.IsNullOrEmpty(propertyName) Then
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
            End If

            '********************************************************************
            ' If the dataState is set to a dirty state, change the state
            ' appropriately
            '********************************************************************
            Me.RowState = dataState

        End Sub

#End Region

#End Region

#Region "Public Methods"

        Public Overridable Function Copy() As BaseDataObject

            '********************************************************************
            ' Return the object's copy to the calling procedure
            '********************************************************************
            Return CType(Me.MemberwiseClone, BaseDataObject)

        End Function

#End Region

#Region "INotifyPropertyChanged Members"

        Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

#End Region

#Region "IEditableObject Members"

        Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit

        End Sub

        Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit

        End Sub

        Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit

        End Sub

        <Browsable(False)> _
        Public Property RowState() As System.Data.DataRowState Implements IOleDbPersistentObject.RowState
            Get
                Return Me._dataRowState
            End Get
            Set(ByVal value As System.Data.DataRowState)
                Me._dataRowState = value
            End Set
        End Property

#End Region

#Region "IDataPersistent Members"

        Public MustOverride Sub Update() Implements IOleDbPersistentObject.Update

#End Region

    End Class

    Public MustInherit Class OleDbBaseDataObjectCollection(Of T)
        Inherits System.ComponentModel.BindingList(Of T)

#Region "Protected Declarations"

        Protected _server As OleDbServerConnection
        Protected _tableName As String
        Protected _defaultOrderBy As String = String.Empty
        Protected _filterClause As String = String.Empty
        Protected _throwNoDataException As Boolean = False
        Protected _transactionOption As TransactionOption = Core.TransactionOption.RequiresNew
#End Region

#Region "Public Constructor and Properties"

        Public Sub New(ByVal serverConnection As OleDbServerConnection)
            MyBase.New()
            Me._server = serverConnection
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property OrderBy() As String
            Get
                Return Me._defaultOrderBy
            End Get
            Set(ByVal Value As String)
                If Value.Trim <> String.Empty Then
                    Me._defaultOrderBy = String.Format("Order By {0}", Value)
                Else
                    Me._defaultOrderBy = String.Empty
                End If
            End Set
        End Property

        Public Property FilterClause() As String
            Get
                Return Me._filterClause
            End Get
            Set(ByVal Value As String)
                If Value.Trim <> String.Empty Then
                    Me._filterClause = String.Format("Where {0}", Value)
                Else
                    Me._filterClause = "WHERE 1=2"
                End If
            End Set
        End Property

        Public Property ThrowNoDataException() As Boolean
            Get
                Return Me._throwNoDataException
            End Get
            Set(ByVal value As Boolean)
                Me._throwNoDataException = value
            End Set
        End Property

#End Region

#Region "Public Methods"

        Public Sub BeginTran()

            '********************************************************************
            ' If transaction has been requested by the client 
            ' start transaction
            '********************************************************************
            If Me._transactionOption = Core.TransactionOption.RequiresNew Then
                Me._server.BeginTransaction()
            End If

        End Sub

        Public Sub RollBackTran()

            '********************************************************************
            ' If transaction has been requested by the client 
            ' roll back the current transaction
            '********************************************************************
            If Me._transactionOption = Core.TransactionOption.RequiresNew Then
                Me._server.Rollback()
            End If

        End Sub

        Public Sub CloseConnection()

            '********************************************************************
            ' If transaction has been requested by the client 
            ' close the current connection
            '********************************************************************
            If Me._transactionOption = Core.TransactionOption.RequiresNew Then
                Me._server.Close()
            End If

        End Sub

        Public Sub OpenConnection()

            '********************************************************************
            ' If transaction has been requested by the client 
            ' open the current connection
            '********************************************************************
            If Me._transactionOption = Core.TransactionOption.RequiresNew Then
                Me._server.Open()
            End If

        End Sub

        Public Sub CommitTran()

            '********************************************************************
            ' If transaction has been requested by the client 
            ' commit the current transaction
            '********************************************************************
            If Me._transactionOption = Core.TransactionOption.RequiresNew Then
                Me._server.Commit()
            End If

        End Sub

        Public Property TransactionOption() As TransactionOption

            Get
                Return Me._transactionOption
            End Get

            Set(ByVal value As TransactionOption)
                Me._transactionOption = value
            End Set

        End Property

#End Region

#Region "Protected Methods"

        Protected Sub ValidateConnection()
            If Me._server Is Nothing Then
                Throw New ApplicationException("Active connection not set for this object")
            End If
        End Sub

#End Region

#Region "Search Methods"

        Public Overridable Function Filter(ByVal field As DataField, ByVal value As String) As Boolean

            '********************************************************************
            ' Build the query
            '********************************************************************
            Dim strSql As String = String.Format("SELECT * FROM {0} WHERE {1}", Me.GetBaseTableName, Me.BuildWhereClause(field, value))

            '********************************************************************
            ' Prepare and execute the command generated above
            '********************************************************************
            Dim objCommand As System.Data.OleDb.OleDbCommand = CType(Me.PrepareTextCommand(strSql), System.Data.OleDb.OleDbCommand)
            objCommand = Me.FinalizeFilterCommand(objCommand)
            '********************************************************************
            ' Process the reader
            '********************************************************************
            Return Me.ProcessReader(objCommand.ExecuteReader)

        End Function

        Public Function ApplyFilter() As Boolean
            '********************************************************************
            ' Build the sql string to be executed
            '********************************************************************
            Dim objCommand As ADO.OleDbCommand

            '********************************************************************
            ' Prepare and execute the command generated above
            '********************************************************************
            objCommand = CType(PrepareTextCommand(String.Format("Select * From {0} {1} {2}", _tableName, _filterClause, _defaultOrderBy)), ADO.OleDbCommand)

            '********************************************************************
            ' Process the reader
            '********************************************************************
            Return Me.ProcessReader(objCommand.ExecuteReader)
        End Function

        Public Overridable Function FinalizeFilterCommand(ByVal cmd As ADO.OleDbCommand) As ADO.OleDbCommand
            Return cmd
        End Function

        Public Overridable Function Search(ByVal field As DataField, ByVal value As String) As Boolean

            '********************************************************************
            ' Build the query
            '********************************************************************
            Dim strSql As String = String.Format("SELECT * FROM {0} WHERE {1}", Me.GetBaseTableName, Me.BuildWhereClause(field, value))

            '********************************************************************
            ' Prepare and execute the command generated above
            '********************************************************************
            Dim objCommand As ADO.OleDbCommand = CType(Me.PrepareTextCommand(strSql), ADO.OleDbCommand)

            '********************************************************************
            ' Process the reader
            '********************************************************************
            Return Me.ProcessReader(objCommand.ExecuteReader)

        End Function

        Public Overridable Function Search(ByVal oQuery As Query) As Boolean

            Dim strSql As String = String.Format("SELECT * FROM {0} WHERE ", Me.GetBaseTableName)
            Dim strWhere As String = String.Empty
            ' The query's filter groups are joined by its own operator, as any nested group is.
            strWhere = Me.ProcessFilters(oQuery.Filters)
            strSql = String.Format("{0} {1}", strSql, strWhere)

            '********************************************************************
            ' Prepare and execute the command generated above
            '********************************************************************
            Dim objCommand As ADO.OleDbCommand = CType(PrepareTextCommand(strSql), ADO.OleDbCommand)

            '********************************************************************
            ' Process the reader
            '********************************************************************
            Return Me.ProcessReader(objCommand.ExecuteReader)
        End Function

        Public Overridable Function Search(ByVal searchFilters As Filters) As Boolean
            Dim oQuery As New Query
            oQuery.Filters.Add(searchFilters)
            Return Me.Search(oQuery)
        End Function

        Protected Function ProcessFilters(ByVal oFilters As Filters) As String
            Dim strWhere As String = String.Empty

            Dim intFiltersCount As Integer = oFilters.Count                                'Determine total number of filters for given filters
            Dim i As Integer = 0                                                            'Declare the counter starting from zero
            Dim colFilterString As New ArrayList                                            'Declare a new Array collection to process filter's string representaion
            While i < intFiltersCount
                Dim oObject As Object = oFilters(i)                                         'Get item Object at index (i)
                If oObject.GetType Is GetType(Filters) Then                                            'Check if the item object at index is of type Filters
                    strWhere = ProcessFilters(CType(oObject, Filters))  'if so, recursively call this functuion
                    i += 1
                    colFilterString.Add(strWhere)                                          'Add the string representation to collection
                Else                                                                        'else if every thing above is false, at this index, there is a simple filter so, process it.
                    strWhere = String.Format("({0})", Me.BuildFilterClause(CType(oObject, Filter)))      'Process the filter object and generate it's search clause and return string
                    colFilterString.Add(strWhere)                                           'Add the string representation to collection
                    i += 1
                End If
            End While
            '********************************************************************
            ' Final output that will be returned by the function
            '********************************************************************
            Dim strOutput As String = String.Empty
            '********************************************************************
            ' Here string representation of all filters in the filters passed to this 
            ' function will be compiled in final output which will be returned 
            ' back to the calling function
            '********************************************************************
            If colFilterString.Count = 1 Then
                strOutput = CType(colFilterString(0), String)                                        'String for one item only - optimization case
            Else
                For i = 0 To colFilterString.Count - 1
                    strOutput = String.Format("{0} {1}", strOutput, colFilterString(i))
                    If i + 1 < colFilterString.Count Then
                        strOutput = String.Format("{0} {1}", strOutput, System.Enum.GetName(GetType(LogicalOperator), oFilters.LogicalOperator))     'Add logical operator based on the logic operator set in filters
                    Else
                        strOutput = String.Format("({0})", strOutput)
                    End If
                Next
            End If
            Return strOutput
        End Function

        Protected Overridable Function GetBaseTableName() As String
            Return Me._tableName
        End Function

        Protected Function BuildFilterClause(ByVal field As Filter) As String
            If (field.FilterOperator = FilterOperator.None) Or (field.FilterOperator = FilterOperator.All) Then field.FilterOperator = FilterOperator.IsEqualsTo    'Default case


            Dim output As String

            '********************************************************************
            ' We are applying the filter here, we have to evaluate the data 
            ' types that can not be converted to string by the sql server
            ' for query
            '********************************************************************
            If field.DataType Is GetType(String) Then
                output = String.Format("{0} {1} '{2}'", field.FieldName, SqlComparisionOperator.GetKeyword(field.FilterOperator), Convert.ToString(field.Value).Replace("'", "''"))
            ElseIf field.DataType Is GetType(Date) Then ' Date type
                If Not (field.FilterOperator = FilterOperator.IsLike) And Not (field.FilterOperator = FilterOperator.IsNotLike) Then
                    output = String.Format("{0} {1} '{2}'", field.FieldName, SqlComparisionOperator.GetKeyword(field.FilterOperator), Convert.ToDateTime(field.Value).ToString("yyyy-MM-dd"))
                Else
                    Throw New ApplicationException("Search functionality currently not supported on 'DATETIME' datatype for search operator 'LIKE'")
                End If
            Else
                output = String.Format("{0} {1} {2}", field.FieldName, SqlComparisionOperator.GetKeyword(field.FilterOperator), FormatLiteral(field.DataType, field.Value))
            End If

            Return output


        End Function

        Protected Function BuildWhereClause(ByVal field As DataField, ByVal value As String) As String


            Dim output As String

            '********************************************************************
            ' We are applying the filter here, we have to evaluate the data 
            ' types that can not be converted to string by the sql server
            ' for query
            '********************************************************************
            If field.DataType Is GetType(String) Then
                output = String.Format("{0} LIKE '{1}%'", field.FieldName, If(value, String.Empty).Replace("'", "''"))
            ElseIf field.DataType Is GetType(Date) Then
                Throw New ApplicationException(String.Format("Search functionality currently not supported on this datatype '{0}'", field.DataType.FullName))
            Else
                output = String.Format("{0} = {1}", field.FieldName, FormatLiteral(field.DataType, value))
            End If

            Return output

        End Function

        Private Shared Function FormatLiteral(ByVal dataType As Type, ByVal value As Object) As String
            Dim targetType As Type = If(Nullable.GetUnderlyingType(dataType), dataType)
            Dim typeCode As TypeCode = Type.GetTypeCode(targetType)
            Select Case typeCode
                Case TypeCode.Boolean, TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, _
                     TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64, _
                     TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Dim converted As Object = Convert.ChangeType(value, typeCode, System.Globalization.CultureInfo.InvariantCulture)
                    Return Convert.ToString(converted, System.Globalization.CultureInfo.InvariantCulture)
                Case Else
                    Return String.Format("'{0}'", Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture).Replace("'", "''"))
            End Select
        End Function

        Protected Function ProcessReader(ByVal reader As ADO.OleDbDataReader) As Boolean
            Dim mobjCollectionItem As Object

            Try
                Dim returnValue As Boolean = reader.HasRows

                '********************************************************************
                ' Clear the current contents of this collection
                '********************************************************************
                Me.Clear()

                If reader.HasRows Then

                    '********************************************************************
                    ' Read all entries from the reader
                    '********************************************************************
                    While reader.Read

                        '********************************************************************
                        ' Add a new item to the collection
                        '********************************************************************
                        mobjCollectionItem = Me.AddNew

                        '********************************************************************
                        ' Create a base object instance to gain access to the 
                        ' DataObject Fields collection
                        '********************************************************************
                        Dim baseDataObject As IOleDbPersistentObject = CType(mobjCollectionItem, IOleDbPersistentObject)

                        '********************************************************************
                        ' First pass the connection to the newly created object so that 
                        ' it can work against the same server
                        '********************************************************************
                        baseDataObject.DBServer = Me._server

                        '********************************************************************
                        ' Populate the object from the reader
                        '********************************************************************
                        baseDataObject.Populate(reader)
                    End While

                End If

                '********************************************************************
                ' Close the reader
                '********************************************************************
                reader.Close()

                '********************************************************************
                ' Throw no data exception if the collection is empty and the client 
                ' requires this
                '********************************************************************
                If Me.Count = 0 AndAlso Me.ThrowNoDataException Then
                    Throw New AvNoRecordsFoundException(Me._tableName)
                End If

                '********************************************************************
                ' Fire the event to let the implementing object execute 
                ' any post population processing that it wants to execute
                '********************************************************************
                Me.OnProcessReaderComplete()

                '********************************************************************
                ' Return data found indicator
                '********************************************************************
                Return returnValue
            Catch ex As Exception

                '********************************************************************
                ' Bubble exception to calling procedure if any problem was encountered
                '********************************************************************
                Throw

            Finally
                reader.Close()
            End Try
        End Function

        Protected Overridable Sub OnProcessReaderComplete()
            '********************************************************************
            ' Do nothing here. Leave it as an event for the implementing
            ' object to execute some code when this event is raised
            '********************************************************************
        End Sub

        Protected Function FillDataAdapter(ByVal tableName As String, ByVal command As ADO.OleDbCommand) As DataTable

            '********************************************************************
            ' Create a new data adapter using the passed command object
            '********************************************************************
            Dim objDA As New ADO.OleDbDataAdapter(command)

            '********************************************************************
            ' Declare a new data table and pass it the name provided by the 
            ' clien tproc
            '********************************************************************
            Dim objDT As New DataTable(tableName)

            '********************************************************************
            ' Fill the data table from the data adapter
            '********************************************************************
            objDA.Fill(objDT)

            '********************************************************************
            ' Return the filled data table
            '********************************************************************
            Return objDT

        End Function

        Public ReadOnly Property RecordCount() As Integer

            Get
                '********************************************************************
                ' Get a new command object initialized with the appropriate sql stmt.
                '********************************************************************
                Dim objCmd As IDbCommand = Me.PrepareTextCommand(String.Format("SELECT Count(*) FROM {0}", Me.GetBaseTableName))

                Return CInt(objCmd.ExecuteScalar())

            End Get

        End Property

        Protected Function PrepareTextCommand(ByVal commandText As String) As IDbCommand

            '********************************************************************
            ' Create a new command object
            '********************************************************************
            Dim poCommand As New ADO.OleDbCommand

            '********************************************************************
            ' Set the provided sql statement into the command object
            '********************************************************************
            poCommand.CommandType = CommandType.Text
            poCommand.CommandText = commandText

            '********************************************************************
            ' Set active connection information into the command object
            '********************************************************************
            poCommand.Connection = CType(Me._server.ActiveConnection, ADO.OleDbConnection)
            poCommand.Transaction = CType(Me._server.ActiveTransaction, ADO.OleDbTransaction)

            '********************************************************************
            ' Return command object to the calling procedure
            '********************************************************************
            Return poCommand

        End Function

        Protected Sub PrepareTextCommand(ByVal commandText As String, ByVal command As IDbCommand)

            '********************************************************************
            ' Assign the current sql string to the database's command
            '********************************************************************
            command.CommandType = CommandType.Text
            command.CommandText = commandText

            '********************************************************************
            ' Set active connection information into the command object
            '********************************************************************
            command.Connection = Me._server.ActiveConnection
            command.Transaction = Me._server.ActiveTransaction

        End Sub

        Public Function Load(ByVal cmd As IDbCommand) As Boolean
            '********************************************************************
            ' Execute the command and pass the data reader for processing
            '********************************************************************
            Dim Reader As IDataReader = cmd.ExecuteReader()

            '********************************************************************
            ' Encounter data lost situations
            '********************************************************************
            Return Me.ProcessReader(CType(Reader, ADO.OleDbDataReader))

        End Function

#End Region

    End Class

End Namespace
