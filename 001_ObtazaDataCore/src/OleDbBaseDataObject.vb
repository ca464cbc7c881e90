Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.ComponentModel

Public MustInherit Class OleDbBaseDataObject
    Implements IOleDbPersistentObject
    Implements ComponentModel.INotifyPropertyChanged

    Implements ComponentModel.IEditableObject
    'protected backing variables
    Protected _dataRowState As DataRowState = DataRowState.Unchanged
    Protected _serverConnection As OleDbServerConnection
    Protected _fields As DataFieldCollection = New DataFieldCollection()
    Protected _transactionOption As TransactionOption = TransactionOption.RequiresNew ' defaulted to RequiresNew
    Protected _brokenRules As BrokenRuleCollection

    ''' <summary>
    ''' All fields physically stored in the RDBMS
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Fields() As DataFieldCollection
        Get
            Return _fields
        End Get
    End Property

    Public MustOverride Sub Update() Implements IOleDbPersistentObject.Update
    Protected MustOverride Sub Populate(ByVal reader As OleDb.OleDbDataReader) Implements IOleDbPersistentObject.Populate

#Region " Standard Property(ies)"
    ''' <summary>
    ''' Status of the object in terms of pending changes to its underlying data fields
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <ComponentModel.Browsable(False)> _
Public ReadOnly Property IsDirty() As Boolean Implements IOleDbPersistentObject.IsDirty
        Get
            Return (_dataRowState <> DataRowState.Unchanged)
        End Get
    End Property

#End Region
#Region " Standard Methods "

    ''' <summary>
    ''' Reset broken rules collection - this method sets the
    ''' variable to nothing.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub ResetBrokenRules()
        If _brokenRules Is Nothing Then Exit Sub
        _brokenRules = Nothing
    End Sub

    ''' <summary>
    ''' Insert a broken rule into the collection
    ''' </summary>
    ''' <param name="recordId">process id of this rule</param>
    ''' <param name="exception">exception that occurred while processing this rule</param>
    ''' <param name="sourceField">source field that caused this rule to break</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function InsertBrokenRule(recordId As Long, exception As Exception, sourceField As DataField)
        If _brokenRules Is Nothing Then _brokenRules = New BrokenRuleCollection
        Dim oBrokenRule As New BrokenRule(CInt(recordId), exception, sourceField)
        _brokenRules.Add(oBrokenRule)
        Return oBrokenRule
    End Function

    Public ReadOnly Property RulesWereBroken As Boolean
        Get
            If _brokenRules Is Nothing Then Return False
            If _brokenRules.Count > 0 Then Return True
        End Get
    End Property

    ''' <summary>
    ''' List containing all broken rules with details of each rule
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property BrokenRules() As BrokenRuleCollection
        Get
            Return _brokenRules
        End Get
    End Property

    ''' <summary>
    ''' Reference which points to an instance of BOServer object
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Property DBServer() As OleDbServerConnection Implements IOleDbPersistentObject.DBServer
        Get
            Return _serverConnection
        End Get
        Set(ByVal value As OleDbServerConnection)
            _serverConnection = value
        End Set
    End Property
    ''' <summary>
    ''' Begin a transaction on the server connection.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BeginTran()
        If _transactionOption = TransactionOption.RequiresNew Then
            _serverConnection.BeginTransaction()
        End If
    End Sub
    ''' <summary>
    ''' Rollback all changes made to the data from the time the transaction
    ''' was started
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RollBackTran()
        If _transactionOption = TransactionOption.RequiresNew Then
            _serverConnection.Rollback()
        End If
    End Sub
    ''' <summary>
    ''' Close connection without affecting previously committed changes
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CloseConnection()
        If _transactionOption = TransactionOption.RequiresNew Then
            _serverConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Open connection to SQL server
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OpenConnection()
        If _transactionOption = TransactionOption.RequiresNew Then
            _serverConnection.Open()
        End If
    End Sub
    ''' <summary>
    ''' Commit all changes made to the data from the time the transaction 
    ''' was started.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CommitTran()
        If _transactionOption = TransactionOption.RequiresNew Then
            _serverConnection.Commit()
        End If
    End Sub
    ''' <summary>
    ''' Transaction option, for BO object is used in Begin and Commit/Rollback
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)> _
    Public Property TransactionOption() As TransactionOption Implements IOleDbPersistentObject.TransactionOption
        Get
            Return _transactionOption
        End Get
        Set(ByVal value As TransactionOption)
            _transactionOption = value
        End Set
    End Property
    ''' <summary>
    ''' Changes the DataType and notifies UI
    ''' </summary>
    ''' <param name="dataState"></param>
    ''' <param name="propertyName"></param>
    ''' <remarks></remarks>
    Protected Sub DataStateChanged(ByVal dataState As DataRowState, ByVal propertyName As String)
        If _dataRowState <> DataRowState.Added Then

            If Not String.IsNullOrEmpty(propertyName) Then
                RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(propertyName))
            End If

            Me.RowState = dataState
        End If
    End Sub
    ''' <summary>
    ''' Create a shallow copy of the source object
    ''' </summary>
    ''' <returns>Shallow copy of a BO</returns>
    ''' <remarks></remarks>
    Public Overridable Function Copy() As OleDbBaseDataObject Implements IOleDbPersistentObject.Copy
        Return DirectCast(MemberwiseClone(), OleDbBaseDataObject)
    End Function
#End Region
#Region " Standard Events "
    ''' <summary>
    ''' Fires when the PropertySet() method is called, this event notifies
    ''' the controlling object if the state of the object has been changed
    ''' </summary>
    ''' <remarks></remarks>
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As ComponentModel.PropertyChangedEventArgs) Implements ComponentModel.INotifyPropertyChanged.PropertyChanged
#End Region
#Region "ComponentModel.IEditableObject"
    Public Overridable Sub BeginEdit() Implements ComponentModel.IEditableObject.BeginEdit

    End Sub

    Public Overridable Sub CancelEdit() Implements ComponentModel.IEditableObject.CancelEdit

    End Sub

    Public Overridable Sub EndEdit() Implements ComponentModel.IEditableObject.EndEdit

    End Sub
#End Region
    <Browsable(False)> _
    Public Property RowState As DataRowState Implements IOleDbPersistentObject.RowState
        Get
            Return _dataRowState
        End Get
        Set(ByVal value As DataRowState)
            _dataRowState = value
        End Set
    End Property
End Class
