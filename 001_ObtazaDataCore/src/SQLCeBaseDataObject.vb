' Gives data objects stored through a SQL CE server connection a common base: row state, a field
' collection, a lazily created list of broken validation rules, and transaction calls forwarded to
' the shared connection. Subclasses fill themselves from a data reader in Populate and write
' themselves back in Update. Property setters in subclasses are expected to go through
' DataStateChanged, which raises PropertyChanged and moves RowState. The open, begin, commit,
' rollback and close wrappers act only while TransactionOption is RequiresNew.
Imports System.Data.SqlServerCe
Imports System.ComponentModel
Imports System.Runtime.CompilerServices


    Public MustInherit Class SQLCeBaseDataObject
        Implements ISQLCePersistentObject, INotifyPropertyChanged, IEditableObject

        ''' <summary>
        ''' Starts as Unchanged in the constructor; IsDirty and DataStateChanged both read it.
        ''' </summary>
        Protected _dataRowState As DataRowState
        Protected _serverConnection As SQLCeServerConnection
        Protected _fields As DataFieldCollection
        ''' <summary>
        ''' With the default RequiresNew, this object drives its own connection and transaction; any
        ''' other value turns the five wrapper methods below into no-ops, so whoever shares the
        ''' connection must open, commit and close it.
        ''' </summary>
        Protected _transactionOption As TransactionOption = TransactionOption.RequiresNew

        Protected _brokenRules As BrokenRuleCollection

        Public ReadOnly Property Fields() As DataFieldCollection
            Get
                Return _fields
            End Get
        End Property

        Sub New()
            _dataRowState = DataRowState.Unchanged
            _fields = New DataFieldCollection
        End Sub

        ''' <summary>
        ''' Sets the collection to Nothing rather than clearing it, so BrokenRules returns Nothing
        ''' until the next InsertBrokenRule call.
        ''' </summary>
        Protected Sub ResetBrokenRules()
            If _brokenRules Is Nothing Then Return
            _brokenRules = Nothing
        End Sub

        ''' <summary>
        ''' Creates the collection on first use, then adds the rule and returns it; with no declared
        ''' return type the rule comes back typed as Object.
        ''' </summary>
        Protected Function InsertBrokenRule(ByVal recordId As Long, _
                                          ByVal exception As Exception, ByVal sourceField As DataField)
            If _brokenRules Is Nothing Then
                _brokenRules = New BrokenRuleCollection
            End If

            Dim oRule As New BrokenRule(recordId, exception, sourceField)
            _brokenRules.Add(oRule)

            Return oRule
        End Function

        ''' <summary>
        ''' An empty collection reaches End Get without a Return, which yields the Boolean default
        ''' False.
        ''' </summary>
        Public ReadOnly Property RulesWereBroken() As Boolean
            Get
                If _brokenRules Is Nothing Then Return False
                If _brokenRules.Count > 0 Then Return True
            End Get
        End Property

        Public ReadOnly Property BrokenRules() As BrokenRuleCollection
            Get
                Return _brokenRules
            End Get
        End Property

        Protected Property DBServer() As SQLCeServerConnection Implements ISQLCePersistentObject.DBServer
            Get
                Return _serverConnection
            End Get
            Set(ByVal Value As SQLCeServerConnection)
                _serverConnection = Value
            End Set
        End Property

        ''' <summary>
        ''' Only under RequiresNew; otherwise the connection's transaction is left to its owner.
        ''' </summary>
        Public Sub BeginTran()
            If _transactionOption = TransactionOption.RequiresNew Then
                _serverConnection.BeginTransaction()
            End If
        End Sub

        Public Sub RollBackTran()
            If _transactionOption = TransactionOption.RequiresNew Then
                _serverConnection.Rollback()
            End If
        End Sub

        Public Sub CloseConnection()
            If _transactionOption = TransactionOption.RequiresNew Then
                _serverConnection.Close()
            End If
        End Sub

        Public Sub OpenConnection()
            If _transactionOption = TransactionOption.RequiresNew Then
                _serverConnection.Open()
            End If
        End Sub


        Public Sub CommitTran()
            If _transactionOption = TransactionOption.RequiresNew Then
                _serverConnection.Commit()
            End If
        End Sub


        <Browsable(False)> _
            Public Property TransactionOption() As TransactionOption
            Get
                Return _transactionOption
            End Get
            Set(ByVal value As TransactionOption)
                _transactionOption = value
            End Set
        End Property

        ''' <summary>
        ''' Once a row is Added it stays Added and raises no PropertyChanged, so a new record is
        ''' still inserted after later edits; other rows raise the event only for a non-empty
        ''' property name, and take the given state either way.
        ''' </summary>
        Protected Sub DataStateChanged(ByVal dataState As DataRowState, ByVal propertyName As String)
            If _dataRowState <> DataRowState.Added Then
                If Not (String.IsNullOrEmpty(propertyName)) Then
                    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
                End If
                Me.RowState = dataState
            End If
        End Sub

        ''' <summary>
        ''' MemberwiseClone is shallow, so the copy shares the same field collection, broken rule
        ''' collection and server connection objects as the original.
        ''' </summary>
        Public Overridable Function Copy() As SQLCeBaseDataObject
            Return CType(Me.MemberwiseClone(), SQLCeBaseDataObject)
        End Function

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
        End Sub

        Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        End Sub

        Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        End Sub

        <Browsable(False)> _
        Public Property RowState() As DataRowState Implements ISQLCePersistentObject.RowState
            Get
                Return _dataRowState
            End Get
            Set(ByVal Value As DataRowState)
                _dataRowState = Value
            End Set
        End Property

        ''' <summary>
        ''' True for every state other than Unchanged, including Added and Deleted.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property IsDirty() As Boolean
            Get
                Return Not (_dataRowState = DataRowState.Unchanged)
            End Get
        End Property

        ''' <summary>
        ''' Subclasses write the object's current state back here; Populate fills the object from
        ''' the current row of the reader.
        ''' </summary>
        Public MustOverride Sub Update() Implements ISQLCePersistentObject.Update
        Protected MustOverride Sub Populate(ByVal reader As SqlCeDataReader) Implements ISQLCePersistentObject.Populate

    End Class

