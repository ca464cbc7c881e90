Imports System.Data.SqlClient
Imports System.ComponentModel

''' <summary>
''' Base for persisted entities: tracks row state for IsDirty, collects broken validation rules,
''' forwards transaction calls to a ServerConnection, and leaves loading (Populate) and saving
''' (Update) to each subclass.
''' </summary>
Public MustInherit Class BaseDataObject
    Implements IPersistentObject, INotifyPropertyChanged, IEditableObject

#Region " Members "
    Protected _dataRowState As DataRowState = DataRowState.Unchanged
    Protected _serverConnection As ServerConnection
    Protected _fields As New DataFieldCollection
    ''' <summary>
    ''' RequiresNew makes the BeginTran to CommitTran wrappers act on the connection; any other
    ''' value turns all of them into no-ops.
    ''' </summary>
    Protected _transactionOption As TransactionOption = TransactionOption.RequiresNew
    ''' <summary>
    ''' Stays Nothing until the first InsertBrokenRule and is set back to Nothing by
    ''' ResetBrokenRules, so BrokenRules may return Nothing.
    ''' </summary>
    Protected _brokenRules As BrokenRuleCollection
#End Region

#Region " Properties "
    Public ReadOnly Property Fields() As DataFieldCollection Implements IPersistentObject.Fields
        Get
            Return _fields
        End Get
    End Property

#End Region

#Region " Methods "

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    <Browsable(False)> _
    Public ReadOnly Property IsDirty() As Boolean
        Get
            ' Any state other than Unchanged counts as dirty, including Added, Modified and
            ' Deleted.
            Return (_dataRowState <> DataRowState.Unchanged)
        End Get
    End Property

    Protected Sub ResetBrokenRules()
        If _brokenRules Is Nothing Then
            Exit Sub
        End If
        _brokenRules = Nothing
    End Sub

    ''' <summary>
    ''' The collection is created on first use; recordId is narrowed with CInt, so a value outside
    ''' the Integer range raises an OverflowException before the rule is added.
    ''' </summary>
    Protected Function InsertBrokenRule(ByVal recordId As Long, ByVal exception As Exception, ByVal sourceField As DataField)
        If _brokenRules Is Nothing Then
            _brokenRules = New BrokenRuleCollection
        End If

        'Add new rule
        Dim rule As New BrokenRule(CInt(recordId), exception, sourceField)
        _brokenRules.Add(rule)
        Return rule
    End Function

    Public ReadOnly Property RulesWereBroken() As Boolean Implements IPersistentObject.RulesWereBroken
        Get
            If _brokenRules Is Nothing Then
                Return False
            End If

            If _brokenRules.Count > 0 Then
                Return True
            End If

            ' Reached only when the collection exists but is empty; Nothing converts to False for
            ' a Boolean property.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BrokenRules() As BrokenRuleCollection
        Get
            Return _brokenRules
        End Get
    End Property

    Protected Property DBServer() As ServerConnection Implements IPersistentObject.DBServer
        Get
            Return _serverConnection
        End Get
        Set(ByVal Value As ServerConnection)
            _serverConnection = Value
        End Set
    End Property

    Public Sub BeginTran() Implements IPersistentObject.BeginTran
        If _transactionOption = TransactionOption.RequiresNew Then
            ' DBServer must be set first or this dereference fails; the same holds for the four
            ' wrappers below.
            _serverConnection.BeginTransaction()
        End If
    End Sub

    Public Sub RollBackTran() Implements IPersistentObject.RollBackTran
        If _transactionOption = TransactionOption.RequiresNew Then
            _serverConnection.Rollback()
        End If
    End Sub

    Public Sub CloseConnection() Implements IPersistentObject.CloseConnection
        If _transactionOption = TransactionOption.RequiresNew Then
            _serverConnection.Close()
        End If
    End Sub

    Public Sub OpenConnection() Implements IPersistentObject.OpenConnection
        If _transactionOption = TransactionOption.RequiresNew Then
            _serverConnection.Open()
        End If
    End Sub

    Public Sub CommitTran() Implements IPersistentObject.CommitTran
        If _transactionOption = TransactionOption.RequiresNew Then
            _serverConnection.Commit()
        End If
    End Sub

    <Browsable(False)> _
    Public Property TransactionOption() As TransactionOption Implements IPersistentObject.TransactionOption
        Get
            Return _transactionOption
        End Get
        Set(ByVal Value As TransactionOption)
            _transactionOption = Value
        End Set
    End Property

    Protected Sub DataStateChanged(ByVal dataState As DataRowState, ByVal propertyName As String)

        ' An object in the Added state keeps it: no PropertyChanged is raised and the new state is
        ' ignored, so a new object stays Added until RowState is set directly.
        If _dataRowState = DataRowState.Added Then
            Exit Sub
        End If

        If (Not String.IsNullOrEmpty(propertyName)) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If

        ' Assigned after the event, so handlers still see the previous RowState and IsDirty.
        Me.RowState = dataState
    End Sub

    Public Overridable Function Copy() As BaseDataObject
        ' MemberwiseClone is shallow: the copy shares the field collection, connection and
        ' broken-rule collection with the original, so a change made through one is seen by the
        ' other.
        Return CType(MemberwiseClone(), BaseDataObject)
    End Function

    ''' <summary>
    ''' Empty by default; subclasses override the IEditableObject hooks that binding controls call.
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
    End Sub

    Public Overridable Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
    End Sub

    Public Overridable Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
    End Sub

    <Browsable(False)> _
    Public Property RowState() As DataRowState Implements IPersistentObject.RowState
        Get
            Return _dataRowState
        End Get
        Set(ByVal Value As DataRowState)
            _dataRowState = Value
        End Set
    End Property

#End Region

#Region " Abstract Methods "
    Public MustOverride Sub Update() Implements IPersistentObject.Update
    Protected MustOverride Sub Populate(ByVal reader As System.Data.SqlClient.SqlDataReader) Implements IPersistentObject.Populate
#End Region

End Class
