' Maps one row of the SysRoleMenuGroup table, keyed by the pair SysRoleId and SysMenuGroupNo, to
' an object that tracks its own row state, and adds a generic collection that loads and deletes
' such rows. The constructor builds the four DataFields, registers them in the base _fields list
' and applies defaults. Populate fills the fields from a reader and marks the row Unchanged, and
' the property setters report edits. Update then picks the insert, update or delete stored
' procedure from _dataRowState, running ValidateField before inserts and updates but not before
' deletes.
Option Explicit On
Imports System.Data.SqlClient

Imports Obtaza.Data.Core
Imports Obtaza.CodeBase

Namespace Security
	Public Class PersistentSysRoleMenuGroup
		Inherits BaseDataObject
#Region "Constants"
		Public Const TABLE_NAME As String = "[SysRoleMenuGroup]"
		
		Public Const FIELD_SYSROLEID As String = "SysRoleId"
		Public Const FIELD_SYSMENUGROUPNO As String = "SysMenuGroupNo"
		Public Const FIELD_ADDEDBY As String = "AddedBy"
		Public Const FIELD_DATEADDED As String = "DateAdded"
#End Region
#Region "Declarations"
		''' <summary>
		''' Each field keeps a current and an original value; in this class the original is set only
		''' by SetDefaults and Populate.
		''' </summary>
		Protected _sysRoleId As DataField
		Protected _sysMenuGroupNo As DataField
		Protected _addedBy As DataField
		Protected _dateAdded As DataField
		
#End Region
#Region "Constructors"
		''' <summary>
		''' Order matters: the fields must exist before InitializeDataFieldCollection adds them to
		''' _fields, and SetDefaults then sets the Nullable flags and the AddedBy limit that
		''' ValidateField reads.
		''' </summary>
		Public Sub New()
			
			_sysRoleId = New DataField(FIELD_SYSROLEID, GetType(System.Int32), True)
			_sysMenuGroupNo = New DataField(FIELD_SYSMENUGROUPNO, GetType(System.Int32), True)
			_addedBy = New DataField(FIELD_ADDEDBY, GetType(System.String), False)
			_dateAdded = New DataField(FIELD_DATEADDED, GetType(System.DateTime), False)
			InitializeDataFieldCollection()
			SetDefaults()
			
		End Sub
#End Region
#Region "Public Properties"
		Public Property SysRoleId As Integer
			Get 
				Return _sysRoleId.CurrentValue
			End Get
			Set (ByVal value As Integer)
				' DataStateChanged is called only when the value differs, but IsDirty is set even
				' when the same value is assigned again.
				If _sysRoleId.CurrentValue <> value Then DataStateChanged(DataRowState.Modified, FIELD_SYSROLEID)
				_sysRoleId.CurrentValue = value
				_sysRoleId.IsDirty = True
			End Set
		End property
		Public Property SysMenuGroupNo As Integer
			Get 
				Return _sysMenuGroupNo.CurrentValue
			End Get
			Set (ByVal value As Integer)
				If _sysMenuGroupNo.CurrentValue <> value Then DataStateChanged(DataRowState.Modified, FIELD_SYSMENUGROUPNO)
				_sysMenuGroupNo.CurrentValue = value
				_sysMenuGroupNo.IsDirty = True
			End Set
		End property
		Public Property AddedBy As String
			Get 
				Return _addedBy.CurrentValue
			End Get
			Set (ByVal value As String)
				If _addedBy.CurrentValue <> value Then DataStateChanged(DataRowState.Modified, FIELD_ADDEDBY)
				_addedBy.CurrentValue = value
				_addedBy.IsDirty = True
			End Set
		End property
		''' <summary>
		''' Until assigned, this keeps the MyDateTime.MinValue from SetDefaults, which ValidateField
		''' rejects, so an insert fails unless DateAdded is set.
		''' </summary>
		Public Property DateAdded As DateTime
			Get 
				Return _dateAdded.CurrentValue
			End Get
			Set (ByVal value As DateTime)
				If _dateAdded.CurrentValue <> value Then DataStateChanged(DataRowState.Modified, FIELD_DATEADDED)
				_dateAdded.CurrentValue = value
				_dateAdded.IsDirty = True
			End Set
		End property
#End Region
#Region "Populate"
		Protected Overrides Sub Populate(ByVal reader As SqlDataReader)
			' A DBNull column is skipped, so that field keeps its default as both current and
			' original value.
			If IsDBnull(reader(FIELD_SYSROLEID)) = False Then
				_sysRoleId.CurrentValue = reader(FIELD_SYSROLEID)
				_sysRoleId.OriginalValue = reader(FIELD_SYSROLEID)
			End If
			If IsDBnull(reader(FIELD_SYSMENUGROUPNO)) = False Then
				_sysMenuGroupNo.CurrentValue = reader(FIELD_SYSMENUGROUPNO)
				_sysMenuGroupNo.OriginalValue = reader(FIELD_SYSMENUGROUPNO)
			End If
			If IsDBnull(reader(FIELD_ADDEDBY)) = False Then
				_addedBy.CurrentValue = reader(FIELD_ADDEDBY)
				_addedBy.OriginalValue = reader(FIELD_ADDEDBY)
			End If
			If IsDBnull(reader(FIELD_DATEADDED)) = False Then
				_dateAdded.CurrentValue = reader(FIELD_DATEADDED)
				_dateAdded.OriginalValue = reader(FIELD_DATEADDED)
			End If
			
			
			' Marking the row Unchanged means a following Update does nothing until a setter
			' reports a change.
			_dataRowState = DataRowState.Unchanged
		End Sub
#End Region
#Region "Update"
		Public Overrides Sub Update()
			'If there have been no changes then return
			
			
			If _dataRowState = DataRowState.Unchanged Then Exit Sub
			
			' The command joins the connection's active transaction, so its write commits or rolls
			' back with the rest of that transaction.
			Dim cmd As New SqlCommand
			cmd.Connection = _serverConnection.ActiveConnection
			cmd.CommandType = CommandType.StoredProcedure
			cmd.Transaction = _serverConnection.ActiveTransaction
			If _dataRowState = DataRowState.Added Then
				ValidateField()
				cmd.CommandText = "sysrolemenugroup_Insert"
				InitAddParameters(cmd)
			Else
				If _dataRowState = DataRowState.Modified Then
					ValidateField()
					cmd.CommandText = "sysrolemenugroup_Update"
					InitUpdateParameters(cmd)
				Else
					' Deletes skip validation because only the two key values are sent.
					If _dataRowState = DataRowState.Deleted Then
						cmd.CommandText = "sysrolemenugroup_DeleteByDbKey"
						InitDeleteParameters(cmd)
					End If
				End If
			End If

			cmd.ExecuteNonQuery()
			' This line is reached only if ExecuteNonQuery succeeds, so after a database error the
			' row keeps its state and Update can run again.
			_dataRowState = DataRowState.Unchanged
		End Sub
#End Region
#Region "Collection and Validation"
		''' <summary>
		''' Overridable so a subclass can filter or wrap each field as it joins the collection that
		''' ValidateField walks.
		''' </summary>
		Protected Overridable Sub OnAddingDataFieldToCollection(ByVal field As DataField)
			_fields.Add(field)
		End Sub
		
		Protected Sub InitializeDataFieldCollection()
			OnAddingDataFieldToCollection(_sysRoleId)
			OnAddingDataFieldToCollection(_sysMenuGroupNo)
			OnAddingDataFieldToCollection(_addedBy)
			OnAddingDataFieldToCollection(_dateAdded)
		End Sub
		
		''' <summary>
		''' Collects every broken rule before throwing a single AvValidationException. For example,
		''' a new row with AddedBy set to two spaces and DateAdded never assigned yields one
		''' AvMissingDataException and one AvInvalidDataException. Integer fields are never checked.
		''' </summary>
		Protected Overridable Sub ValidateField()
			Dim hasBrokenRules As Boolean = False
			Dim exceptionList As New List(Of AvDataException)
			For Each d As DataField In _fields
				If d.Nullable = False Then
					If d.DataType Is GetType(System.String) Then
						If d.CurrentValue.ToString.Trim = String.Empty Then
							hasBrokenRules = True
							exceptionList.Add(New AvMissingDataException(d))
						End If
					ElseIf d.DataType Is GetType(System.DateTime) Then
						If d.CurrentValue = MyDateTime.MinValue Then
							hasBrokenRules = True
							exceptionList.Add(New AvInvalidDataException(d))
						End If
					End If
				End If
				' The length check applies to every string field, nullable or not. For example, a
				' 31-character AddedBy exceeds MaxLength 30 and adds AvDataOverflowException.
				If d.DataType Is GetType(System.String) Then
					If d.CurrentValue.ToString.Length > d.MaxLength Then
						hasBrokenRules = True
						exceptionList.Add(New AvDataOverflowException(d))
					End If
				End If
			Next
			If hasBrokenRules = True Then
				Throw New AvValidationException("Update", TABLE_NAME, exceptionList)
			End If
		End Sub
		
		''' <summary>
		''' Setting the original value equal to the current value means a freshly built object
		''' starts with no pending difference.
		''' </summary>
		Private Sub SetDefaults()
			
			_sysRoleId.CurrentValue = 0
			_sysRoleId.OriginalValue = _sysRoleId.CurrentValue
			_sysRoleId.Nullable = False
			_sysMenuGroupNo.CurrentValue = 0
			_sysMenuGroupNo.OriginalValue = _sysMenuGroupNo.CurrentValue
			_sysMenuGroupNo.Nullable = False
			_addedBy.CurrentValue = String.Empty
			_addedBy.OriginalValue = _addedBy.CurrentValue
			_addedBy.Nullable = False
			_addedBy.MaxLength = 30
			_dateAdded.CurrentValue = MyDateTime.MinValue
			_dateAdded.OriginalValue = _dateAdded.CurrentValue
			_dateAdded.Nullable = False
			
			
		End Sub
#End Region
#Region "Parameter Methods"
		Private Sub InitAddParameters(ByVal cmd As SqlCommand)
			cmd.Parameters.Add(FIELD_SYSROLEID, SqlDbType.Int)
			cmd.Parameters(FIELD_SYSROLEID).Value = _sysRoleId.CurrentValue
			cmd.Parameters.Add(FIELD_SYSMENUGROUPNO, SqlDbType.Int)
			cmd.Parameters(FIELD_SYSMENUGROUPNO).Value = _sysMenuGroupNo.CurrentValue
			' The size 30 matches the MaxLength set in SetDefaults, so a change to one needs the
			' same change to the other.
			cmd.Parameters.Add(FIELD_ADDEDBY, SqlDbType.VarChar, 30)
			cmd.Parameters(FIELD_ADDEDBY).Value = _addedBy.CurrentValue
			cmd.Parameters.Add(FIELD_DATEADDED, SqlDbType.DateTime)
			cmd.Parameters(FIELD_DATEADDED).Value = _dateAdded.CurrentValue
			' Only the insert call registers a return-value parameter; the update and delete calls
			' send field values alone.
			cmd.Parameters.Add("ReturnValue", SqlDbType.Int)
			cmd.Parameters("ReturnValue").Direction = ParameterDirection.ReturnValue
		End Sub
		
		Private Sub InitUpdateParameters(ByVal cmd As SqlCommand)
			cmd.Parameters.Add(FIELD_SYSROLEID, SqlDbType.Int)
			cmd.Parameters(FIELD_SYSROLEID).Value = _sysRoleId.CurrentValue
			cmd.Parameters.Add(FIELD_SYSMENUGROUPNO, SqlDbType.Int)
			cmd.Parameters(FIELD_SYSMENUGROUPNO).Value = _sysMenuGroupNo.CurrentValue
			cmd.Parameters.Add(FIELD_ADDEDBY, SqlDbType.VarChar, 30)
			cmd.Parameters(FIELD_ADDEDBY).Value = _addedBy.CurrentValue
			cmd.Parameters.Add(FIELD_DATEADDED, SqlDbType.DateTime)
			cmd.Parameters(FIELD_DATEADDED).Value = _dateAdded.CurrentValue
			
		End Sub
		''' <summary>
		''' Only the composite key is sent, matching the procedure that the collection's Delete
		''' calls.
		''' </summary>
		Private Sub InitDeleteParameters(ByVal cmd As SqlCommand)
			cmd.Parameters.Add(FIELD_SYSROLEID, SqlDbType.Int)
			cmd.Parameters(FIELD_SYSROLEID).Value = _sysRoleId.CurrentValue
			cmd.Parameters.Add(FIELD_SYSMENUGROUPNO, SqlDbType.Int)
			cmd.Parameters(FIELD_SYSMENUGROUPNO).Value = _sysMenuGroupNo.CurrentValue
		End Sub
#End Region
	End Class
	
	Public Class PersistentSysRoleMenuGroupCollection(Of T)
		Inherits BaseDataObjectCollection(Of T)
		Public Sub New (serverConnection As ServerConnection)
			MyBase.New(serverConnection)
			' This is the same table name as TABLE_NAME, and it is used both in the built SELECT
			' text and in AvLoadFailedException.
			_tableName = "[SysRoleMenuGroup]"
		End Sub
#Region "Load"
		Public Overloads Function Load() as Boolean
			Dim reader as SqlDataReader
			' A non-empty _defaultOrderBy is appended verbatim after the table name, so it must be
			' a complete clause: "ORDER BY SysRoleId" gives "Select * From [SysRoleMenuGroup]
			' ORDER BY SysRoleId".
			If _defaultOrderBy = String.Empty Then
				reader = _server.ExecuteProcAndReturnReader("sysrolemenugroup_SelectAll")
			Else
				Dim cmd As SqlCommand = CType(PrepareTextCommand(String.Format("Select * From {0} {1}", _tableName, _defaultOrderBy)), SqlCommand)
				reader = cmd.ExecuteReader
			End If
			' The result of ProcessReader is returned directly, so loading all rows never raises
			' AvLoadFailedException.
			Return ProcessReader(reader)
		End Function
		
		''' <summary>
		''' Turns a False from ProcessReader into AvLoadFailedException when _throwNoDataException
		''' is set; otherwise the caller simply gets False.
		''' </summary>
		Private Function ProcessDataReader(ByVal reader As SqlDataReader) As Boolean
			If ProcessReader(reader) = False Then
				If _throwNoDataException Then
					Throw New AvLoadFailedException(_tableName)
				Else
					Return False
				End If
			End If
			Return True
		End Function
		
		Public Overloads Function Load(ByVal sysRoleId As Integer, ByVal sysMenuGroupNo As Integer) As Boolean
			Dim cmd As SqlCommand = CType(PrepareSpCommand("sysrolemenugroup_SelectByDbKey"), SqlCommand)
			cmd.Parameters.Add("SysRoleId", SqlDbType.Int)
			cmd.Parameters("SysRoleId").Value = sysRoleId
			cmd.Parameters.Add("SysMenuGroupNo", SqlDbType.Int)
			cmd.Parameters("SysMenuGroupNo").Value = sysMenuGroupNo
			' Loading by key goes through ProcessDataReader, so a missing row can throw, unlike
			' the parameterless Load.
			Return ProcessDataReader(cmd.ExecuteReader)
		End Function
#End Region
#Region "Delete"
		Public Sub Delete(ByVal sysRoleId As Integer, ByVal sysMenuGroupNo As Integer) 
			' Deletes directly by key without loading an object first.
			Dim cmd As SqlCommand = CType(PrepareSpCommand("sysrolemenugroup_DeleteByDbKey"), SqlCommand)
			cmd.Parameters.Add("SysRoleId", SqlDbType.Int)
			cmd.Parameters("SysRoleId").Value = sysRoleId
			cmd.Parameters.Add("SysMenuGroupNo", SqlDbType.Int)
			cmd.Parameters("SysMenuGroupNo").Value = sysMenuGroupNo
			Dim rows As Integer = cmd.ExecuteNonQuery
		End Sub
#End Region
		Protected Overrides Function AddNewCore() As Object
			' Each new item gets the collection's server, so items added through the collection
			' use the same database connection.
			Dim item As IPersistentObject = MyBase.AddNewCore()
			item.DBServer = _server
			Return item
		End Function
	End Class
End Namespace
