' Maps one row of the [SysProgram] table onto an object, holding each of its fourteen columns in a
' DataField that carries a current value, an original value, a nullability flag and a length
' limit. The constructor first registers the fields in the inherited _fields collection and then
' gives them defaults. Property setters report changes through DataStateChanged, and Populate
' loads a row from a SqlDataReader and marks the object Unchanged. Update uses the row state to
' pick an insert, update or delete stored procedure, validates before insert and update, runs the
' procedure on the shared connection and transaction, and then returns the state to Unchanged.
Imports System
Imports System.Collections.Generic
Imports Obtaza.Data.Core
Imports Obtaza.CodeBase

Namespace Windows.Forms
	Public Class PersistentSysProgram
		Inherits BaseDataObject
		#Region " Table Constants "

		''' <summary>
		''' Used here only to label the AvValidationException thrown by ValidateField.
		''' </summary>
		Public Const TABLE_NAME As String = "[SysProgram]"
		''' <summary>
		''' Each FIELD_ constant is both the column name read in Populate and the parameter name
		''' added in the Init*Parameters methods, so renaming one changes both sides at once.
		''' </summary>
		Public Const FIELD_SYSPROGRAMID As String = "SysProgramID"
		Public Const FIELD_SYSPROGRAMNAME As String = "SysProgramName"
		Public Const FIELD_PROGRAMDESCRIPTION As String = "ProgramDescription"
		Public Const FIELD_EXECUTABLEPATH As String = "ExecutablePath"
		Public Const FIELD_LOGDIR As String = "LogDir"
		Public Const FIELD_SCHEDULEINFO As String = "ScheduleInfo"
		Public Const FIELD_LASTRUNTIME As String = "LastRunTime"
		Public Const FIELD_LASTRUNSTATUS As String = "LastRunStatus"
		Public Const FIELD_NEXTRUNTIME As String = "NextRunTime"
		Public Const FIELD_CREATOR As String = "Creator"
		Public Const FIELD_ISERRORREPORTING As String = "IsErrorReporting"
		Public Const FIELD_ISCONFIGURED As String = "IsConfigured"
		Public Const FIELD_MESSAGE As String = "Message"
		Public Const FIELD_RECORDTIMESTAMP As String = "RecordTimeStamp"

		#End Region

		#Region " Protected Members "

		''' <summary>
		''' Only the ID field passes True as the third constructor argument; every other field
		''' passes False.
		''' </summary>
		Protected _sysProgramID As DataField = New DataField(FIELD_SYSPROGRAMID, GetType(Int32), TRUE)
		Protected _sysProgramName As DataField = New DataField(FIELD_SYSPROGRAMNAME, GetType(String), FALSE)
		Protected _programDescription As DataField = New DataField(FIELD_PROGRAMDESCRIPTION, GetType(String), FALSE)
		Protected _executablePath As DataField = New DataField(FIELD_EXECUTABLEPATH, GetType(String), FALSE)
		Protected _logDir As DataField = New DataField(FIELD_LOGDIR, GetType(String), FALSE)
		Protected _scheduleInfo As DataField = New DataField(FIELD_SCHEDULEINFO, GetType(String), FALSE)
		Protected _lastRunTime As DataField = New DataField(FIELD_LASTRUNTIME, GetType(DateTime), FALSE)
		Protected _lastRunStatus As DataField = New DataField(FIELD_LASTRUNSTATUS, GetType(String), FALSE)
		Protected _nextRunTime As DataField = New DataField(FIELD_NEXTRUNTIME, GetType(DateTime), FALSE)
		Protected _creator As DataField = New DataField(FIELD_CREATOR, GetType(String), FALSE)
		Protected _isErrorReporting As DataField = New DataField(FIELD_ISERRORREPORTING, GetType(Boolean), FALSE)
		Protected _isConfigured As DataField = New DataField(FIELD_ISCONFIGURED, GetType(Boolean), FALSE)
		Protected _message As DataField = New DataField(FIELD_MESSAGE, GetType(String), FALSE)
		Protected _recordTimeStamp As DataField = New DataField(FIELD_RECORDTIMESTAMP, GetType(DateTime), FALSE)

		#End Region

		''' <summary>
		''' InitializeDataFieldCollection must run first so that _fields already holds these same
		''' DataField objects. The defaults written later by SetDefaults are then what ValidateField
		''' sees when it iterates _fields.
		''' </summary>
		Public Sub New()
			InitializeDataFieldCollection()
			SetDefaults()
		End Sub

		#Region " Properties "

		''' <summary>
		''' Every setter follows the same pattern: DataStateChanged fires only when the new value
		''' differs, but IsDirty is set even for an equal value. For example, setting SysProgramID
		''' to 0 on a new object marks the field dirty without changing the row state.
		''' </summary>
		Public Property SysProgramID() As Int32
			Get
				Return _sysProgramID.CurrentValue
			End Get
			Set
				If _sysProgramID.CurrentValue <> value Then
					DataStateChanged(DataRowState.Modified, FIELD_SYSPROGRAMID)
				End If

				_sysProgramID.CurrentValue = value
				_sysProgramID.IsDirty = True
			End Set
		End Property

		''' <summary>
		''' Limited to 30 characters by SetDefaults and by the VarChar(30) parameter; a longer value
		''' is caught by ValidateField only when Update runs, not here.
		''' </summary>
		Public Property SysProgramName() As String
			Get
				Return _sysProgramName.CurrentValue
			End Get
			Set
				If _sysProgramName.CurrentValue <> value Then
					DataStateChanged(DataRowState.Modified, FIELD_SYSPROGRAMNAME)
				End If

				_sysProgramName.CurrentValue = value
				_sysProgramName.IsDirty = True
			End Set
		End Property

		Public Property ProgramDescription() As String
			Get
				Return _programDescription.CurrentValue
			End Get
			Set
				If _programDescription.CurrentValue <> value Then
					DataStateChanged(DataRowState.Modified, FIELD_PROGRAMDESCRIPTION)
				End If

				_programDescription.CurrentValue = value
				_programDescription.IsDirty = True
			End Set
		End Property

		Public Property ExecutablePath() As String
			Get
				Return _executablePath.CurrentValue
			End Get
			Set
				If _executablePath.CurrentValue <> value Then
					DataStateChanged(DataRowState.Modified, FIELD_EXECUTABLEPATH)
				End If

				_executablePath.CurrentValue = value
				_executablePath.IsDirty = True
			End Set
		End Property

		Public Property LogDir() As String
			Get
				Return _logDir.CurrentValue
			End Get
			Set
				If _logDir.CurrentValue <> value Then
					DataStateChanged(DataRowState.Modified, FIELD_LOGDIR)
				End If

				_logDir.CurrentValue = value
				_logDir.IsDirty = True
			End Set
		End Property

		Public Property ScheduleInfo() As String
			Get
				Return _scheduleInfo.CurrentValue
			End Get
			Set
				If _scheduleInfo.CurrentValue <> value Then
					DataStateChanged(DataRowState.Modified, FIELD_SCHEDULEINFO)
				End If

				_scheduleInfo.CurrentValue = value
				_scheduleInfo.IsDirty = True
			End Set
		End Property

		''' <summary>
		''' Defaults to MyDateTime.MinValue, which ValidateField rejects, so a new or modified
		''' record must set this before Update.
		''' </summary>
		Public Property LastRunTime() As DateTime
			Get
				Return _lastRunTime.CurrentValue
			End Get
			Set
				If _lastRunTime.CurrentValue <> value Then
					DataStateChanged(DataRowState.Modified, FIELD_LASTRUNTIME)
				End If

				_lastRunTime.CurrentValue = value
				_lastRunTime.IsDirty = True
			End Set
		End Property

		Public Property LastRunStatus() As String
			Get
				Return _lastRunStatus.CurrentValue
			End Get
			Set
				If _lastRunStatus.CurrentValue <> value Then
					DataStateChanged(DataRowState.Modified, FIELD_LASTRUNSTATUS)
				End If

				_lastRunStatus.CurrentValue = value
				_lastRunStatus.IsDirty = True
			End Set
		End Property

		''' <summary>
		''' Like LastRunTime, this must move off its MyDateTime.MinValue default before an insert or
		''' update passes validation.
		''' </summary>
		Public Property NextRunTime() As DateTime
			Get
				Return _nextRunTime.CurrentValue
			End Get
			Set
				If _nextRunTime.CurrentValue <> value Then
					DataStateChanged(DataRowState.Modified, FIELD_NEXTRUNTIME)
				End If

				_nextRunTime.CurrentValue = value
				_nextRunTime.IsDirty = True
			End Set
		End Property

		Public Property Creator() As String
			Get
				Return _creator.CurrentValue
			End Get
			Set
				If _creator.CurrentValue <> value Then
					DataStateChanged(DataRowState.Modified, FIELD_CREATOR)
				End If

				_creator.CurrentValue = value
				_creator.IsDirty = True
			End Set
		End Property

		Public Property IsErrorReporting() As Boolean
			Get
				Return _isErrorReporting.CurrentValue
			End Get
			Set
				If _isErrorReporting.CurrentValue <> value Then
					DataStateChanged(DataRowState.Modified, FIELD_ISERRORREPORTING)
				End If

				_isErrorReporting.CurrentValue = value
				_isErrorReporting.IsDirty = True
			End Set
		End Property

		Public Property IsConfigured() As Boolean
			Get
				Return _isConfigured.CurrentValue
			End Get
			Set
				If _isConfigured.CurrentValue <> value Then
					DataStateChanged(DataRowState.Modified, FIELD_ISCONFIGURED)
				End If

				_isConfigured.CurrentValue = value
				_isConfigured.IsDirty = True
			End Set
		End Property

		''' <summary>
		''' The only field that SetDefaults does not give a Nullable setting, so whether an empty
		''' Message is rejected depends on the DataField default.
		''' </summary>
		Public Property Message() As String
			Get
				Return _message.CurrentValue
			End Get
			Set
				If _message.CurrentValue <> value Then
					DataStateChanged(DataRowState.Modified, FIELD_MESSAGE)
				End If

				_message.CurrentValue = value
				_message.IsDirty = True
			End Set
		End Property

		''' <summary>
		''' Setting this only changes the in-memory value: InitAddParameters sends DateTime.Now
		''' instead, and InitUpdateParameters does not send it at all.
		''' </summary>
		Public Property RecordTimeStamp() As DateTime
			Get
				Return _recordTimeStamp.CurrentValue
			End Get
			Set
				If _recordTimeStamp.CurrentValue <> value Then
					DataStateChanged(DataRowState.Modified, FIELD_RECORDTIMESTAMP)
				End If

				_recordTimeStamp.CurrentValue = value
				_recordTimeStamp.IsDirty = True
			End Set
		End Property

		#End Region

		#Region " Helper Methods "

		''' <summary>
		''' A DBNull column is skipped, so that field keeps the value from SetDefaults (for example
		''' String.Empty or MyDateTime.MinValue). Non-null columns set both current and original
		''' values, so the loaded field shows no difference. IsDirty is not touched here.
		''' </summary>
		Protected Overrides Sub Populate(reader As System.Data.SqlClient.SqlDataReader)
			If Not IsDBNull(reader(FIELD_SYSPROGRAMID)) Then
				_sysProgramID.CurrentValue = reader(FIELD_SYSPROGRAMID)

				_sysProgramID.OriginalValue = reader(FIELD_SYSPROGRAMID)

			End If

			If Not IsDBNull(reader(FIELD_SYSPROGRAMNAME)) Then
				_sysProgramName.CurrentValue = reader(FIELD_SYSPROGRAMNAME)

				_sysProgramName.OriginalValue = reader(FIELD_SYSPROGRAMNAME)

			End If

			If Not IsDBNull(reader(FIELD_PROGRAMDESCRIPTION)) Then
				_programDescription.CurrentValue = reader(FIELD_PROGRAMDESCRIPTION)

				_programDescription.OriginalValue = reader(FIELD_PROGRAMDESCRIPTION)

			End If

			If Not IsDBNull(reader(FIELD_EXECUTABLEPATH)) Then
				_executablePath.CurrentValue = reader(FIELD_EXECUTABLEPATH)

				_executablePath.OriginalValue = reader(FIELD_EXECUTABLEPATH)

			End If

			If Not IsDBNull(reader(FIELD_LOGDIR)) Then
				_logDir.CurrentValue = reader(FIELD_LOGDIR)

				_logDir.OriginalValue = reader(FIELD_LOGDIR)

			End If

			If Not IsDBNull(reader(FIELD_SCHEDULEINFO)) Then
				_scheduleInfo.CurrentValue = reader(FIELD_SCHEDULEINFO)

				_scheduleInfo.OriginalValue = reader(FIELD_SCHEDULEINFO)

			End If

			If Not IsDBNull(reader(FIELD_LASTRUNTIME)) Then
				_lastRunTime.CurrentValue = reader(FIELD_LASTRUNTIME)

				_lastRunTime.OriginalValue = reader(FIELD_LASTRUNTIME)

			End If

			If Not IsDBNull(reader(FIELD_LASTRUNSTATUS)) Then
				_lastRunStatus.CurrentValue = reader(FIELD_LASTRUNSTATUS)

				_lastRunStatus.OriginalValue = reader(FIELD_LASTRUNSTATUS)

			End If

			If Not IsDBNull(reader(FIELD_NEXTRUNTIME)) Then
				_nextRunTime.CurrentValue = reader(FIELD_NEXTRUNTIME)

				_nextRunTime.OriginalValue = reader(FIELD_NEXTRUNTIME)

			End If

			If Not IsDBNull(reader(FIELD_CREATOR)) Then
				_creator.CurrentValue = reader(FIELD_CREATOR)

				_creator.OriginalValue = reader(FIELD_CREATOR)

			End If

			If Not IsDBNull(reader(FIELD_ISERRORREPORTING)) Then
				_isErrorReporting.CurrentValue = reader(FIELD_ISERRORREPORTING)

				_isErrorReporting.OriginalValue = reader(FIELD_ISERRORREPORTING)

			End If

			If Not IsDBNull(reader(FIELD_ISCONFIGURED)) Then
				_isConfigured.CurrentValue = reader(FIELD_ISCONFIGURED)

				_isConfigured.OriginalValue = reader(FIELD_ISCONFIGURED)

			End If

			If Not IsDBNull(reader(FIELD_MESSAGE)) Then
				_message.CurrentValue = reader(FIELD_MESSAGE)

				_message.OriginalValue = reader(FIELD_MESSAGE)

			End If

			If Not IsDBNull(reader(FIELD_RECORDTIMESTAMP)) Then
				_recordTimeStamp.CurrentValue = reader(FIELD_RECORDTIMESTAMP)

				_recordTimeStamp.OriginalValue = reader(FIELD_RECORDTIMESTAMP)

			End If

			' Without this, a freshly loaded object would still carry whatever state it had
			' before, and Update would write the row back needlessly.
			_dataRowState = DataRowState.Unchanged
		End Sub

		''' <summary>
		''' Does nothing for an Unchanged object. An insert or update throws AvValidationException
		''' before any command runs if a field fails ValidateField.
		''' </summary>
		Public Overrides Sub Update()
			If _dataRowState = DataRowState.Unchanged Then
				Return
			End If

			Dim cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand()

			' Requires _serverConnection to already hold an open SqlConnection; the cast fails if
			' ActiveConnection is another connection type.
			cmd.Connection = CType(_serverConnection.ActiveConnection, System.Data.SqlClient.SqlConnection)
			cmd.CommandType = System.Data.CommandType.StoredProcedure
			' Enlists the command in the caller's transaction, so commit or rollback stays with
			' the caller.
			cmd.Transaction = _serverConnection.ActiveTransaction

			' Delete skips validation because only the key is sent.
			If _dataRowState = DataRowState.Added Then
				ValidateField()
				cmd.CommandText = "sysprogram_Insert"
				InitAddParameters(cmd)
			ElseIf _dataRowState = DataRowState.Modified Then
				ValidateField()
				cmd.CommandText = "sysprogram_Update"
				InitUpdateParameters(cmd)
			ElseIf _dataRowState = DataRowState.Deleted Then
				cmd.CommandText = "sysprogram_DeleteByDbKey"
				InitDeleteParameters(cmd)
			End If

			' If this throws, the state below is never reset, so the object keeps its Added,
			' Modified or Deleted state and can be retried.
			cmd.ExecuteNonQuery()

			If _dataRowState = DataRowState.Added Then

				' The "ReturnValue" parameter exists only on the insert path (InitAddParameters),
				' which is why this is guarded by Added. The procedure's return value becomes the
				' new key: a return of 42 sets both current and original ID to 42.
				_sysProgramID.CurrentValue = cmd.Parameters("ReturnValue").Value
				_sysProgramID.OriginalValue = _sysProgramID.CurrentValue

			End If

			_dataRowState = DataRowState.Unchanged
		End Sub

		''' <summary>
		''' Overridable hook for each field registration. An override that does not call this base
		''' version leaves that field out of _fields, and ValidateField then skips it.
		''' </summary>
		Protected Overridable Sub OnAddingDataFieldToCollection(field As DataField)
			_fields.Add(field)
		End Sub

		''' <summary>
		''' The order of these calls fixes the order in which ValidateField checks fields and lists
		''' their exceptions.
		''' </summary>
		Protected Sub InitializeDataFieldCollection()
			OnAddingDataFieldToCollection(_sysProgramID)
			OnAddingDataFieldToCollection(_sysProgramName)
			OnAddingDataFieldToCollection(_programDescription)
			OnAddingDataFieldToCollection(_executablePath)
			OnAddingDataFieldToCollection(_logDir)
			OnAddingDataFieldToCollection(_scheduleInfo)
			OnAddingDataFieldToCollection(_lastRunTime)
			OnAddingDataFieldToCollection(_lastRunStatus)
			OnAddingDataFieldToCollection(_nextRunTime)
			OnAddingDataFieldToCollection(_creator)
			OnAddingDataFieldToCollection(_isErrorReporting)
			OnAddingDataFieldToCollection(_isConfigured)
			OnAddingDataFieldToCollection(_message)
			OnAddingDataFieldToCollection(_recordTimeStamp)
		End Sub

		''' <summary>
		''' Collects every failing field before throwing, so the caller sees all problems from one
		''' Update call. Fields whose type is neither String nor DateTime, such as the ID and the
		''' two Booleans, can never fail here.
		''' </summary>
		Protected Overridable Sub ValidateField()
			Dim hasError As Boolean = False
			Dim fieldexceptions As List(Of AvDataException) = New List(Of AvDataException)()
			For Each field As DataField In _fields
				If Not field.Nullable Then
					If field.DataType Is GetType(String) Then
						' Convert.ToString turns Nothing into an empty string and Trim removes
						' whitespace. As a result, Nothing, "" and "   " all count as missing for
						' a non-nullable string.
						If Convert.ToString(field.CurrentValue).Trim() = [String].Empty Then
							hasError = True
							fieldexceptions.Add(New AvMissingDataException(field))
						End If
					ElseIf field.DataType Is GetType(DateTime) Then
						' Compares against the same MyDateTime.MinValue that SetDefaults assigns,
						' so a date left at its default is reported as invalid rather than
						' missing.
						If field.CurrentValue = MyDateTime.MinValue Then
							hasError = True
							fieldexceptions.Add(New AvInvalidDataException(field))
						End If
					End If
				End If

				' Applies whether or not the field is nullable. Example: a 31-character
				' SysProgramName exceeds MaxLength 30 and adds an AvDataOverflowException. The
				' same field can get both a missing and an overflow entry in one pass only if
				' MaxLength is below zero.
				If (field.DataType Is GetType(String)) AndAlso (Convert.ToString(field.CurrentValue).Length > field.MaxLength) Then
					hasError = True
					fieldexceptions.Add(New AvDataOverflowException(field))
				End If
			Next

			If hasError Then
				' "Update" names the operation for both inserts and updates, because both paths
				' call this method.
				Throw New AvValidationException("Update", TABLE_NAME, fieldexceptions)
			End If
		End Sub

		''' <summary>
		''' Sets original equal to current for every field, so a new object starts with no
		''' differences. The MaxLength values mirror the VarChar sizes in InitAddParameters and
		''' InitUpdateParameters and must be changed together with them.
		''' </summary>
		Private Sub SetDefaults()
			_sysProgramID.CurrentValue = 0
			_sysProgramID.OriginalValue = _sysProgramID.CurrentValue
			_sysProgramID.Nullable = False
			' No length is set for the ID; its value is assigned from the insert procedure's
			' return value in Update.
			_sysProgramID.IsIdentity = True

			_sysProgramName.CurrentValue = String.Empty
			_sysProgramName.OriginalValue = _sysProgramName.CurrentValue
			_sysProgramName.Nullable = False
			_sysProgramName.MaxLength = 30

			_programDescription.CurrentValue = String.Empty
			_programDescription.OriginalValue = _programDescription.CurrentValue
			_programDescription.Nullable = False
			_programDescription.MaxLength = 200

			_executablePath.CurrentValue = String.Empty
			_executablePath.OriginalValue = _executablePath.CurrentValue
			_executablePath.Nullable = False
			_executablePath.MaxLength = 200

			_logDir.CurrentValue = String.Empty
			_logDir.OriginalValue = _logDir.CurrentValue
			_logDir.Nullable = False
			_logDir.MaxLength = 250

			_scheduleInfo.CurrentValue = String.Empty
			_scheduleInfo.OriginalValue = _scheduleInfo.CurrentValue
			_scheduleInfo.Nullable = False
			_scheduleInfo.MaxLength = 100

			_lastRunTime.CurrentValue = MyDateTime.MinValue
			_lastRunTime.OriginalValue = _lastRunTime.CurrentValue
			_lastRunTime.Nullable = False

			_lastRunStatus.CurrentValue = String.Empty
			_lastRunStatus.OriginalValue = _lastRunStatus.CurrentValue
			_lastRunStatus.Nullable = False
			_lastRunStatus.MaxLength = 50

			_nextRunTime.CurrentValue = MyDateTime.MinValue
			_nextRunTime.OriginalValue = _nextRunTime.CurrentValue
			_nextRunTime.Nullable = False

			_creator.CurrentValue = String.Empty
			_creator.OriginalValue = _creator.CurrentValue
			_creator.Nullable = False
			_creator.MaxLength = 15

			_isErrorReporting.CurrentValue = False
			_isErrorReporting.OriginalValue = _isErrorReporting.CurrentValue
			_isErrorReporting.Nullable = False

			_isConfigured.CurrentValue = False
			_isConfigured.OriginalValue = _isConfigured.CurrentValue
			_isConfigured.Nullable = False

			' Unlike every other field, Nullable is not assigned here.
			_message.CurrentValue = String.Empty
			_message.OriginalValue = _message.CurrentValue
			_message.MaxLength = 255

			' Holds the construction time only; the database receives the time of insert, taken in
			' InitAddParameters.
			_recordTimeStamp.CurrentValue = DateTime.Now
			_recordTimeStamp.OriginalValue = _recordTimeStamp.CurrentValue
			_recordTimeStamp.Nullable = False
		End Sub

		''' <summary>
		''' Sends every column except the ID, whose value comes back through the ReturnValue
		''' parameter added at the end.
		''' </summary>
		Private Sub InitAddParameters(cmd As System.Data.SqlClient.SqlCommand)
			cmd.Parameters.Add(FIELD_SYSPROGRAMNAME, SqlDbType.VarChar, 30)
			cmd.Parameters(FIELD_SYSPROGRAMNAME).Value = _sysProgramName.CurrentValue

			cmd.Parameters.Add(FIELD_PROGRAMDESCRIPTION, SqlDbType.VarChar, 200)
			cmd.Parameters(FIELD_PROGRAMDESCRIPTION).Value = _programDescription.CurrentValue

			cmd.Parameters.Add(FIELD_EXECUTABLEPATH, SqlDbType.VarChar, 200)
			cmd.Parameters(FIELD_EXECUTABLEPATH).Value = _executablePath.CurrentValue

			cmd.Parameters.Add(FIELD_LOGDIR, SqlDbType.VarChar, 250)
			cmd.Parameters(FIELD_LOGDIR).Value = _logDir.CurrentValue

			cmd.Parameters.Add(FIELD_SCHEDULEINFO, SqlDbType.VarChar, 100)
			cmd.Parameters(FIELD_SCHEDULEINFO).Value = _scheduleInfo.CurrentValue

			cmd.Parameters.Add(FIELD_LASTRUNTIME, SqlDbType.DateTime)
			cmd.Parameters(FIELD_LASTRUNTIME).Value = _lastRunTime.CurrentValue

			cmd.Parameters.Add(FIELD_LASTRUNSTATUS, SqlDbType.VarChar, 50)
			cmd.Parameters(FIELD_LASTRUNSTATUS).Value = _lastRunStatus.CurrentValue

			cmd.Parameters.Add(FIELD_NEXTRUNTIME, SqlDbType.DateTime)
			cmd.Parameters(FIELD_NEXTRUNTIME).Value = _nextRunTime.CurrentValue

			cmd.Parameters.Add(FIELD_CREATOR, SqlDbType.VarChar, 15)
			cmd.Parameters(FIELD_CREATOR).Value = _creator.CurrentValue

			cmd.Parameters.Add(FIELD_ISERRORREPORTING, SqlDbType.Bit)
			cmd.Parameters(FIELD_ISERRORREPORTING).Value = _isErrorReporting.CurrentValue

			cmd.Parameters.Add(FIELD_ISCONFIGURED, SqlDbType.Bit)
			cmd.Parameters(FIELD_ISCONFIGURED).Value = _isConfigured.CurrentValue

			cmd.Parameters.Add(FIELD_MESSAGE, SqlDbType.VarChar, 255)
			' The two-argument If returns DBNull.Value only when Message is Nothing; an empty
			' string is sent as an empty string.
			cmd.Parameters(FIELD_MESSAGE).Value = If(_message.CurrentValue, DBNull.Value)

			cmd.Parameters.Add(FIELD_RECORDTIMESTAMP, SqlDbType.DateTime)
			' Uses the clock at insert time rather than _recordTimeStamp, so the in-memory
			' timestamp and the stored one can differ.
			cmd.Parameters(FIELD_RECORDTIMESTAMP).Value = DateTime.Now

			' Receives the stored procedure's RETURN value, which Update reads back as the new
			' SysProgramID.
			cmd.Parameters.Add("ReturnValue", SqlDbType.Int)
			cmd.Parameters("ReturnValue").Direction = ParameterDirection.ReturnValue
		End Sub

		''' <summary>
		''' Sends the same columns as the insert plus the ID as the key, but omits RecordTimeStamp
		''' and ReturnValue. The stored timestamp is therefore never changed from here.
		''' </summary>
		Private Sub InitUpdateParameters(cmd As System.Data.SqlClient.SqlCommand)
			cmd.Parameters.Add(FIELD_SYSPROGRAMID, SqlDbType.Int)
			cmd.Parameters(FIELD_SYSPROGRAMID).Value = _sysProgramID.CurrentValue

			cmd.Parameters.Add(FIELD_SYSPROGRAMNAME, SqlDbType.VarChar, 30)
			cmd.Parameters(FIELD_SYSPROGRAMNAME).Value = _sysProgramName.CurrentValue

			cmd.Parameters.Add(FIELD_PROGRAMDESCRIPTION, SqlDbType.VarChar, 200)
			cmd.Parameters(FIELD_PROGRAMDESCRIPTION).Value = _programDescription.CurrentValue

			cmd.Parameters.Add(FIELD_EXECUTABLEPATH, SqlDbType.VarChar, 200)
			cmd.Parameters(FIELD_EXECUTABLEPATH).Value = _executablePath.CurrentValue

			cmd.Parameters.Add(FIELD_LOGDIR, SqlDbType.VarChar, 250)
			cmd.Parameters(FIELD_LOGDIR).Value = _logDir.CurrentValue

			cmd.Parameters.Add(FIELD_SCHEDULEINFO, SqlDbType.VarChar, 100)
			cmd.Parameters(FIELD_SCHEDULEINFO).Value = _scheduleInfo.CurrentValue

			cmd.Parameters.Add(FIELD_LASTRUNTIME, SqlDbType.DateTime)
			cmd.Parameters(FIELD_LASTRUNTIME).Value = _lastRunTime.CurrentValue

			cmd.Parameters.Add(FIELD_LASTRUNSTATUS, SqlDbType.VarChar, 50)
			cmd.Parameters(FIELD_LASTRUNSTATUS).Value = _lastRunStatus.CurrentValue

			cmd.Parameters.Add(FIELD_NEXTRUNTIME, SqlDbType.DateTime)
			cmd.Parameters(FIELD_NEXTRUNTIME).Value = _nextRunTime.CurrentValue

			cmd.Parameters.Add(FIELD_CREATOR, SqlDbType.VarChar, 15)
			cmd.Parameters(FIELD_CREATOR).Value = _creator.CurrentValue

			cmd.Parameters.Add(FIELD_ISERRORREPORTING, SqlDbType.Bit)
			cmd.Parameters(FIELD_ISERRORREPORTING).Value = _isErrorReporting.CurrentValue

			cmd.Parameters.Add(FIELD_ISCONFIGURED, SqlDbType.Bit)
			cmd.Parameters(FIELD_ISCONFIGURED).Value = _isConfigured.CurrentValue

			cmd.Parameters.Add(FIELD_MESSAGE, SqlDbType.VarChar, 255)
			cmd.Parameters(FIELD_MESSAGE).Value = If(_message.CurrentValue, DBNull.Value)

		End Sub

		''' <summary>
		''' Sends only the key; for an object that was never loaded or inserted, this is the default
		''' ID of 0.
		''' </summary>
		Private Sub InitDeleteParameters(cmd As System.Data.SqlClient.SqlCommand)
			cmd.Parameters.Add(FIELD_SYSPROGRAMID, SqlDbType.Int)
			cmd.Parameters(FIELD_SYSPROGRAMID).Value = _sysProgramID.CurrentValue

		End Sub

		#End Region

	End Class
End Namespace
