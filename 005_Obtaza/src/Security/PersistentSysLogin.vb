#Region "Namespaces"
 
Imports Obtaza.CodeBase
Imports Obtaza.Data.Core

Imports System
Imports System.Data.SqlClient

#End Region

Namespace Security
''' <summary>
''' Row object for one [SysLogin] record. Each column is held in a DataField with a current and an
''' original value. Update sends the row through the syslogin_ stored procedures chosen by
''' _dataRowState.
''' </summary>
Public Class PersistentSysLogin
	Inherits BaseDataObject


#Region "Class Level Declarations"

	''' <summary>
	''' Used only as the table name in the AvValidationException thrown by ValidateField.
	''' </summary>
	Public Const TABLE_NAME As String = "[SysLogin]"
	''' <summary>
	''' Each FIELD_ constant is both the column name read in Populate and the stored procedure
	''' parameter name, so renaming one changes both.
	''' </summary>
	Public Const FIELD_SYSUSERID As String = "SysUserID"
	''' <summary>
	''' Like FIELD_SYSUSERID, each of these names is also the key the Init*Parameters methods use to
	''' look a parameter back up through cmd.Parameters(name), and the name passed to
	''' DataStateChanged. A typo here therefore breaks the column read, the parameter binding and
	''' the change report together.
	''' </summary>
	Public Const FIELD_LOGINNAME As String = "LoginName"
	Public Const FIELD_PASSWORD As String = "Password"
	Public Const FIELD_PINNO As String = "PinNo"
	Public Const FIELD_DISABLED As String = "Disabled"
	Public Const FIELD_LOGGEDIN As String = "LoggedIn"
	Public Const FIELD_WORKSTATIONNAME As String = "WorkStationName"
	Public Const FIELD_BUILTIN As String = "BuiltIn"
	Public Const FIELD_DATELOGGEDIN As String = "DateLoggedIn"
	Public Const FIELD_DATELOGGEDOUT As String = "DateLoggedOut"
	Public Const FIELD_ALLOWPASSWORDCHANGE As String = "AllowPasswordChange"
	Public Const FIELD_PASSWORDNEVEREXPIRES As String = "PasswordNeverExpires"
	Public Const FIELD_CHANGEPASSWORDONNEXTLOGON As String = "ChangePasswordOnNextLogon"
	Public Const FIELD_DATEPASSWORDCHANGED As String = "DatePasswordChanged"
	Public Const FIELD_PASSWORDRENEWAFTER As String = "PasswordRenewAfter"
	Public Const FIELD_ACCOUNTEXPIRYDATE As String = "AccountExpiryDate"
	Public Const FIELD_DATELASTMODIFIED As String = "DateLastModified"
	Public Const FIELD_MODIFIEDBY As String = "ModifiedBy"
	Public Const FIELD_DATECREATED As String = "DateCreated"
	Public Const FIELD_NOTES As String = "Notes"
	Public Const FIELD_SYSNOTES As String = "SysNotes"
	''' <summary>
	''' Populate reads RecordTimeStamp from the row. syslogin_Insert receives DateTime.Now for it
	''' instead, and syslogin_Update is not given this parameter at all.
	''' </summary>
	Public Const FIELD_RECORDTIMESTAMP As String = "RecordTimeStamp"

	''' <summary>
	''' The type given to each DataField has to agree with three other places: the property's cast
	''' (CLng here), the type test in ValidateField, and the SqlDbType in the Init methods. So Long
	''' pairs with BigInt, String with VarChar, Boolean with Bit, DateTime with DateTime and Integer
	''' with Int. SysUserID is the one field created with True as the third argument.
	''' </summary>
	Protected _sysUserID As DataField = New DataField(FIELD_SYSUSERID, GetType(Long), True)
	Protected _loginName As DataField = New DataField(FIELD_LOGINNAME, GetType(String), False)
	Protected _password As DataField = New DataField(FIELD_PASSWORD, GetType(String), False)
	Protected _pinNo As DataField = New DataField(FIELD_PINNO, GetType(String), False)
	Protected _disabled As DataField = New DataField(FIELD_DISABLED, GetType(Boolean), False)
	Protected _loggedIn As DataField = New DataField(FIELD_LOGGEDIN, GetType(Boolean), False)
	Protected _workStationName As DataField = New DataField(FIELD_WORKSTATIONNAME, GetType(String), False)
	Protected _builtIn As DataField = New DataField(FIELD_BUILTIN, GetType(Boolean), False)
	Protected _dateLoggedIn As DataField = New DataField(FIELD_DATELOGGEDIN, GetType(DateTime), False)
	Protected _dateLoggedOut As DataField = New DataField(FIELD_DATELOGGEDOUT, GetType(DateTime), False)
	Protected _allowPasswordChange As DataField = New DataField(FIELD_ALLOWPASSWORDCHANGE, GetType(Boolean), False)
	Protected _passwordNeverExpires As DataField = New DataField(FIELD_PASSWORDNEVEREXPIRES, GetType(Boolean), False)
	Protected _changePasswordOnNextLogon As DataField = New DataField(FIELD_CHANGEPASSWORDONNEXTLOGON, GetType(Boolean), False)
	Protected _datePasswordChanged As DataField = New DataField(FIELD_DATEPASSWORDCHANGED, GetType(DateTime), False)
	Protected _passwordRenewAfter As DataField = New DataField(FIELD_PASSWORDRENEWAFTER, GetType(Integer), False)
	Protected _accountExpiryDate As DataField = New DataField(FIELD_ACCOUNTEXPIRYDATE, GetType(DateTime), False)
	Protected _dateLastModified As DataField = New DataField(FIELD_DATELASTMODIFIED, GetType(DateTime), False)
	Protected _modifiedBy As DataField = New DataField(FIELD_MODIFIEDBY, GetType(String), False)
	Protected _dateCreated As DataField = New DataField(FIELD_DATECREATED, GetType(DateTime), False)
	Protected _notes As DataField = New DataField(FIELD_NOTES, GetType(String), False)
	Protected _sysNotes As DataField = New DataField(FIELD_SYSNOTES, GetType(String), False)
	Protected _recordTimeStamp As DataField = New DataField(FIELD_RECORDTIMESTAMP, GetType(DateTime), False)

#End Region


#Region "Constructor"

	''' <summary>
	''' The collection is filled before SetDefaults, and its order is the order ValidateField
	''' reports failures in. Because the add goes through an overridable method, a derived override
	''' runs before the derived constructor body.
	''' </summary>
	Public Sub New()
		' The DataField objects already exist at this point, because VB runs the field
		' initializers before the constructor body. InitializeDataFieldCollection therefore hands
		' real instances to _fields.
		InitializeDataFieldCollection()
		' Nullable and MaxLength are assigned nowhere in this class but SetDefaults, so the limits
		' ValidateField enforces come from this call.
		SetDefaults()
	End Sub

#End Region

#Region "Property Declarations"

	''' <summary>
	''' Each property below follows one pattern: the getter converts the stored Object with a VB
	''' cast, and the setter reports a change, stores the value and sets IsDirty. A stored value the
	''' cast cannot convert, such as non-numeric text for a Long, raises InvalidCastException in the
	''' getter rather than when the row is loaded.
	''' </summary>
	Public Property SysUserID() As Long 
		Get
			Return CLng(_sysUserID.CurrentValue)
		End Get
		Set(ByVal value As Long) 
			' Only a real value change reports Modified. Assigning the same value still marks the
			' field dirty below.
			If (_sysUserID.CurrentValue <> value) Then
				' DataStateChanged is called before CurrentValue is overwritten, so anything it
				' triggers that reads this field still sees the old value.
				DataStateChanged(DataRowState.Modified, FIELD_SYSUSERID)
			End If
    
			_sysUserID.CurrentValue = value
			' IsDirty is set on every assignment and is not cleared anywhere in this class, not
			' even after Update succeeds.
			_sysUserID.IsDirty = True
		End Set
	End Property


	''' <summary>
	''' Sent as VarChar(30). ValidateField reports a blank value as missing and anything over 30
	''' characters as overflow; for example, a 31-character name yields an AvDataOverflowException.
	''' </summary>
	Public Property LoginName() As String 
		Get
			Return CStr(_loginName.CurrentValue)
		End Get
		Set(ByVal value As String) 
			If (_loginName.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_LOGINNAME)
			End If
    
			_loginName.CurrentValue = value
			_loginName.IsDirty = True
		End Set
	End Property


	''' <summary>
	''' The text is passed to the stored procedures exactly as assigned, with no change made by this
	''' class. MaxLength caps it at 50 characters.
	''' </summary>
	Public Property Password() As String 
		Get
			Return CStr(_password.CurrentValue)
		End Get
		Set(ByVal value As String) 
			If (_password.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_PASSWORD)
			End If
    
			_password.CurrentValue = value
			_password.IsDirty = True
		End Set
	End Property


	''' <summary>
	''' Capped at 15 characters, so a 16-character PinNo is rejected by ValidateField before any
	''' command runs.
	''' </summary>
	Public Property PinNo() As String 
		Get
			Return CStr(_pinNo.CurrentValue)
		End Get
		Set(ByVal value As String) 
			If (_pinNo.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_PINNO)
			End If
    
			_pinNo.CurrentValue = value
			_pinNo.IsDirty = True
		End Set
	End Property


	''' <summary>
	''' Bound as SqlDbType.Bit. CBool in the getter accepts the Boolean that a bit column returns
	''' through the reader.
	''' </summary>
	Public Property Disabled() As Boolean 
		Get
			Return CBool(_disabled.CurrentValue)
		End Get
		Set(ByVal value As Boolean) 
			If (_disabled.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_DISABLED)
			End If
    
			_disabled.CurrentValue = value
			_disabled.IsDirty = True
		End Set
	End Property


	Public Property LoggedIn() As Boolean 
		Get
			Return CBool(_loggedIn.CurrentValue)
		End Get
		Set(ByVal value As Boolean) 
			If (_loggedIn.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_LOGGEDIN)
			End If
    
			_loggedIn.CurrentValue = value
			_loggedIn.IsDirty = True
		End Set
	End Property


	''' <summary>
	''' Capped at 50 characters by both MaxLength and the VarChar(50) parameter.
	''' </summary>
	Public Property WorkStationName() As String 
		Get
			Return CStr(_workStationName.CurrentValue)
		End Get
		Set(ByVal value As String) 
			If (_workStationName.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_WORKSTATIONNAME)
			End If
    
			_workStationName.CurrentValue = value
			_workStationName.IsDirty = True
		End Set
	End Property


	Public Property BuiltIn() As Boolean 
		Get
			Return CBool(_builtIn.CurrentValue)
		End Get
		Set(ByVal value As Boolean) 
			If (_builtIn.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_BUILTIN)
			End If
    
			_builtIn.CurrentValue = value
			_builtIn.IsDirty = True
		End Set
	End Property


	''' <summary>
	''' A row whose column was NULL, or a new object never given a date, returns MyDateTime.MinValue
	''' here rather than failing. Compare with MyDateTime.IsMinValue, as ValidateField does, to tell
	''' an unset date.
	''' </summary>
	Public Property DateLoggedIn() As DateTime 
		Get
			Return CDate(_dateLoggedIn.CurrentValue)
		End Get
		Set(ByVal value As DateTime) 
			If (_dateLoggedIn.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_DATELOGGEDIN)
			End If
    
			_dateLoggedIn.CurrentValue = value
			_dateLoggedIn.IsDirty = True
		End Set
	End Property


	Public Property DateLoggedOut() As DateTime 
		Get
			Return CDate(_dateLoggedOut.CurrentValue)
		End Get
		Set(ByVal value As DateTime) 
			If (_dateLoggedOut.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_DATELOGGEDOUT)
			End If
    
			_dateLoggedOut.CurrentValue = value
			_dateLoggedOut.IsDirty = True
		End Set
	End Property


	Public Property AllowPasswordChange() As Boolean 
		Get
			Return CBool(_allowPasswordChange.CurrentValue)
		End Get
		Set(ByVal value As Boolean) 
			If (_allowPasswordChange.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_ALLOWPASSWORDCHANGE)
			End If
    
			_allowPasswordChange.CurrentValue = value
			_allowPasswordChange.IsDirty = True
		End Set
	End Property


	Public Property PasswordNeverExpires() As Boolean 
		Get
			Return CBool(_passwordNeverExpires.CurrentValue)
		End Get
		Set(ByVal value As Boolean) 
			If (_passwordNeverExpires.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_PASSWORDNEVEREXPIRES)
			End If
    
			_passwordNeverExpires.CurrentValue = value
			_passwordNeverExpires.IsDirty = True
		End Set
	End Property


	Public Property ChangePasswordOnNextLogon() As Boolean 
		Get
			Return CBool(_changePasswordOnNextLogon.CurrentValue)
		End Get
		Set(ByVal value As Boolean) 
			If (_changePasswordOnNextLogon.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_CHANGEPASSWORDONNEXTLOGON)
			End If
    
			_changePasswordOnNextLogon.CurrentValue = value
			_changePasswordOnNextLogon.IsDirty = True
		End Set
	End Property


	Public Property DatePasswordChanged() As DateTime 
		Get
			Return CDate(_datePasswordChanged.CurrentValue)
		End Get
		Set(ByVal value As DateTime) 
			If (_datePasswordChanged.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_DATEPASSWORDCHANGED)
			End If
    
			_datePasswordChanged.CurrentValue = value
			_datePasswordChanged.IsDirty = True
		End Set
	End Property


	Public Property PasswordRenewAfter() As Integer 
		Get
			Return CInt(_passwordRenewAfter.CurrentValue)
		End Get
		Set(ByVal value As Integer) 
			If (_passwordRenewAfter.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_PASSWORDRENEWAFTER)
			End If
    
			_passwordRenewAfter.CurrentValue = value
			_passwordRenewAfter.IsDirty = True
		End Set
	End Property


	Public Property AccountExpiryDate() As DateTime 
		Get
			Return CDate(_accountExpiryDate.CurrentValue)
		End Get
		Set(ByVal value As DateTime) 
			If (_accountExpiryDate.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_ACCOUNTEXPIRYDATE)
			End If
    
			_accountExpiryDate.CurrentValue = value
			_accountExpiryDate.IsDirty = True
		End Set
	End Property


	''' <summary>
	''' Update does not stamp this field. syslogin_Insert and syslogin_Update receive the value the
	''' caller assigned, or MyDateTime.MinValue if none was assigned.
	''' </summary>
	Public Property DateLastModified() As DateTime 
		Get
			Return CDate(_dateLastModified.CurrentValue)
		End Get
		Set(ByVal value As DateTime) 
			If (_dateLastModified.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_DATELASTMODIFIED)
			End If
    
			_dateLastModified.CurrentValue = value
			_dateLastModified.IsDirty = True
		End Set
	End Property


	''' <summary>
	''' Like DateLastModified, Update does not fill this in; it goes out as assigned, up to 30
	''' characters.
	''' </summary>
	Public Property ModifiedBy() As String 
		Get
			Return CStr(_modifiedBy.CurrentValue)
		End Get
		Set(ByVal value As String) 
			If (_modifiedBy.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_MODIFIEDBY)
			End If
    
			_modifiedBy.CurrentValue = value
			_modifiedBy.IsDirty = True
		End Set
	End Property


	''' <summary>
	''' ValidateField also runs for Modified rows. A loaded row whose DateCreated column was NULL
	''' therefore keeps MinValue and cannot be updated until this property is assigned.
	''' </summary>
	Public Property DateCreated() As DateTime 
		Get
			Return CDate(_dateCreated.CurrentValue)
		End Get
		Set(ByVal value As DateTime) 
			If (_dateCreated.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_DATECREATED)
			End If
    
			_dateCreated.CurrentValue = value
			_dateCreated.IsDirty = True
		End Set
	End Property


	''' <summary>
	''' A new object starts with Notes as an empty string, which ValidateField reports as missing.
	''' Notes therefore needs non-blank text, at most 255 characters, before the first Update.
	''' </summary>
	Public Property Notes() As String 
		Get
			Return CStr(_notes.CurrentValue)
		End Get
		Set(ByVal value As String) 
			If (_notes.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_NOTES)
			End If
    
			_notes.CurrentValue = value
			_notes.IsDirty = True
		End Set
	End Property


	''' <summary>
	''' Shares the 255-character cap of Notes but not its non-blank requirement.
	''' </summary>
	Public Property SysNotes() As String 
		Get
			Return CStr(_sysNotes.CurrentValue)
		End Get
		Set(ByVal value As String) 
			If (_sysNotes.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_SYSNOTES)
			End If
    
			_sysNotes.CurrentValue = value
			_sysNotes.IsDirty = True
		End Set
	End Property


	''' <summary>
	''' Assigning a new value reports Modified, so Update will run syslogin_Update. Yet the update
	''' parameters omit this field and the insert sends DateTime.Now, so the assigned value is not
	''' what gets stored.
	''' </summary>
	Public Property RecordTimeStamp() As DateTime 
		Get
			Return CDate(_recordTimeStamp.CurrentValue)
		End Get
		Set(ByVal value As DateTime) 
			If (_recordTimeStamp.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_RECORDTIMESTAMP)
			End If
    
			_recordTimeStamp.CurrentValue = value
			_recordTimeStamp.IsDirty = True
		End Set
	End Property

#End Region

#Region "Public Methods"


	''' <summary>
	''' The reader must expose every FIELD_ column, because a missing name makes reader.Item throw.
	''' A NULL column leaves the SetDefaults value in place (empty string, False, 0 or
	''' MyDateTime.MinValue).
	''' </summary>
	Protected Overrides Sub Populate(ByVal reader As SqlDataReader)
		If Not IsDBNull(reader.Item(FIELD_SYSUSERID)) Then
			' Current and original are set together so the loaded value does not count as a
			' change. The setters are bypassed, so no DataStateChanged is raised here.
			_sysUserID.CurrentValue = reader.Item(FIELD_SYSUSERID)
			_sysUserID.OriginalValue = reader.Item(FIELD_SYSUSERID)
		End If
		' The reader's raw Object is stored without conversion. If a column's database type
		' differs from the DataField type, the mismatch only shows when the property getter's
		' CStr, CBool, CDate, CInt or CLng runs.
		If Not IsDBNull(reader.Item(FIELD_LOGINNAME)) Then
			_loginName.CurrentValue = reader.Item(FIELD_LOGINNAME)
			_loginName.OriginalValue = reader.Item(FIELD_LOGINNAME)
		End If
		If Not IsDBNull(reader.Item(FIELD_PASSWORD)) Then
			_password.CurrentValue = reader.Item(FIELD_PASSWORD)
			_password.OriginalValue = reader.Item(FIELD_PASSWORD)
		End If
		If Not IsDBNull(reader.Item(FIELD_PINNO)) Then
			_pinNo.CurrentValue = reader.Item(FIELD_PINNO)
			_pinNo.OriginalValue = reader.Item(FIELD_PINNO)
		End If
		If Not IsDBNull(reader.Item(FIELD_DISABLED)) Then
			_disabled.CurrentValue = reader.Item(FIELD_DISABLED)
			_disabled.OriginalValue = reader.Item(FIELD_DISABLED)
		End If
		If Not IsDBNull(reader.Item(FIELD_LOGGEDIN)) Then
			_loggedIn.CurrentValue = reader.Item(FIELD_LOGGEDIN)
			_loggedIn.OriginalValue = reader.Item(FIELD_LOGGEDIN)
		End If
		If Not IsDBNull(reader.Item(FIELD_WORKSTATIONNAME)) Then
			_workStationName.CurrentValue = reader.Item(FIELD_WORKSTATIONNAME)
			_workStationName.OriginalValue = reader.Item(FIELD_WORKSTATIONNAME)
		End If
		If Not IsDBNull(reader.Item(FIELD_BUILTIN)) Then
			_builtIn.CurrentValue = reader.Item(FIELD_BUILTIN)
			_builtIn.OriginalValue = reader.Item(FIELD_BUILTIN)
		End If
		If Not IsDBNull(reader.Item(FIELD_DATELOGGEDIN)) Then
			_dateLoggedIn.CurrentValue = reader.Item(FIELD_DATELOGGEDIN)
			_dateLoggedIn.OriginalValue = reader.Item(FIELD_DATELOGGEDIN)
		End If
		If Not IsDBNull(reader.Item(FIELD_DATELOGGEDOUT)) Then
			_dateLoggedOut.CurrentValue = reader.Item(FIELD_DATELOGGEDOUT)
			_dateLoggedOut.OriginalValue = reader.Item(FIELD_DATELOGGEDOUT)
		End If
		If Not IsDBNull(reader.Item(FIELD_ALLOWPASSWORDCHANGE)) Then
			_allowPasswordChange.CurrentValue = reader.Item(FIELD_ALLOWPASSWORDCHANGE)
			_allowPasswordChange.OriginalValue = reader.Item(FIELD_ALLOWPASSWORDCHANGE)
		End If
		If Not IsDBNull(reader.Item(FIELD_PASSWORDNEVEREXPIRES)) Then
			_passwordNeverExpires.CurrentValue = reader.Item(FIELD_PASSWORDNEVEREXPIRES)
			_passwordNeverExpires.OriginalValue = reader.Item(FIELD_PASSWORDNEVEREXPIRES)
		End If
		If Not IsDBNull(reader.Item(FIELD_CHANGEPASSWORDONNEXTLOGON)) Then
			_changePasswordOnNextLogon.CurrentValue = reader.Item(FIELD_CHANGEPASSWORDONNEXTLOGON)
			_changePasswordOnNextLogon.OriginalValue = reader.Item(FIELD_CHANGEPASSWORDONNEXTLOGON)
		End If
		If Not IsDBNull(reader.Item(FIELD_DATEPASSWORDCHANGED)) Then
			_datePasswordChanged.CurrentValue = reader.Item(FIELD_DATEPASSWORDCHANGED)
			_datePasswordChanged.OriginalValue = reader.Item(FIELD_DATEPASSWORDCHANGED)
		End If
		If Not IsDBNull(reader.Item(FIELD_PASSWORDRENEWAFTER)) Then
			_passwordRenewAfter.CurrentValue = reader.Item(FIELD_PASSWORDRENEWAFTER)
			_passwordRenewAfter.OriginalValue = reader.Item(FIELD_PASSWORDRENEWAFTER)
		End If
		If Not IsDBNull(reader.Item(FIELD_ACCOUNTEXPIRYDATE)) Then
			_accountExpiryDate.CurrentValue = reader.Item(FIELD_ACCOUNTEXPIRYDATE)
			_accountExpiryDate.OriginalValue = reader.Item(FIELD_ACCOUNTEXPIRYDATE)
		End If
		If Not IsDBNull(reader.Item(FIELD_DATELASTMODIFIED)) Then
			_dateLastModified.CurrentValue = reader.Item(FIELD_DATELASTMODIFIED)
			_dateLastModified.OriginalValue = reader.Item(FIELD_DATELASTMODIFIED)
		End If
		If Not IsDBNull(reader.Item(FIELD_MODIFIEDBY)) Then
			_modifiedBy.CurrentValue = reader.Item(FIELD_MODIFIEDBY)
			_modifiedBy.OriginalValue = reader.Item(FIELD_MODIFIEDBY)
		End If
		If Not IsDBNull(reader.Item(FIELD_DATECREATED)) Then
			_dateCreated.CurrentValue = reader.Item(FIELD_DATECREATED)
			_dateCreated.OriginalValue = reader.Item(FIELD_DATECREATED)
		End If
		If Not IsDBNull(reader.Item(FIELD_NOTES)) Then
			_notes.CurrentValue = reader.Item(FIELD_NOTES)
			_notes.OriginalValue = reader.Item(FIELD_NOTES)
		End If
		If Not IsDBNull(reader.Item(FIELD_SYSNOTES)) Then
			_sysNotes.CurrentValue = reader.Item(FIELD_SYSNOTES)
			_sysNotes.OriginalValue = reader.Item(FIELD_SYSNOTES)
		End If
		If Not IsDBNull(reader.Item(FIELD_RECORDTIMESTAMP)) Then
			_recordTimeStamp.CurrentValue = reader.Item(FIELD_RECORDTIMESTAMP)
			_recordTimeStamp.OriginalValue = reader.Item(FIELD_RECORDTIMESTAMP)
		End If

		' Set last so a freshly loaded row is skipped by Update until a setter changes it.
		_dataRowState = DataRowState.Unchanged
	End Sub

	''' <summary>
	''' Runs on the caller's connection and transaction. Committing or rolling back is left to
	''' whoever owns _serverConnection.
	''' </summary>
	Public Overrides Sub Update()
		' An unchanged row sends nothing to the database.
		If (_dataRowState = DataRowState.Unchanged) Then Return


		' A new command is built on each call, so no parameters carry over from an earlier Update.
		Dim cmd As SqlCommand = New SqlCommand()
		' ActiveConnection must be a SqlConnection, or CType throws InvalidCastException.
		' ExecuteNonQuery also requires the connection to be open.
		cmd.Connection = CType(_serverConnection.ActiveConnection, SqlConnection)
		cmd.CommandType = CommandType.StoredProcedure
		' When the connection has a transaction in progress, SqlCommand requires this to be that
		' transaction. Nothing works here only when no transaction is active.
		cmd.Transaction = _serverConnection.ActiveTransaction

		' Only Added, Modified and Deleted set CommandText. Any other state leaves it empty,
		' ExecuteNonQuery then throws, and the state is not reset to Unchanged.
		If (_dataRowState = DataRowState.Added) Then
			' Validation throws before ExecuteNonQuery, so an invalid row never reaches
			' syslogin_Insert.
			ValidateField()
    
			cmd.CommandText = "syslogin_Insert"
    
			InitAddParameters(cmd)

		ElseIf (_dataRowState = DataRowState.Modified) Then
			' Modified rows are validated the same way as new ones. Traced: a row loaded with a
			' NULL Notes column keeps the empty default, so once the row is Modified,
			' ValidateField throws AvValidationException naming Notes before syslogin_Update runs.
			ValidateField()
    
			cmd.CommandText = "syslogin_Update"
    
			InitUpdateParameters(cmd)

		ElseIf (_dataRowState = DataRowState.Deleted) Then
			' Deletes skip ValidateField and send only SysUserID.
			cmd.CommandText = "syslogin_DeleteByDbKey"
    
			' The key sent is the current SysUserID, not its original value. Assigning SysUserID
			' before deleting therefore targets the newly assigned id.
			InitDeleteParameters(cmd)
		End If

		' The affected-row count is discarded. A command that matches no row, such as deleting an
		' id already removed, still leads to Unchanged.
		cmd.ExecuteNonQuery()
		' Reached only if ExecuteNonQuery did not throw. On a database error the state stays
		' Added, Modified or Deleted, so the same row can be sent again.
		_dataRowState = DataRowState.Unchanged
	End Sub


	''' <summary>
	''' This is called from PersistentSysLogin's constructor, before a derived class's field
	''' initializers and before SetDefaults. An override therefore finds its own fields at their
	''' default values, and the DataField it receives has no Nullable or MaxLength set yet. An
	''' override that does not call _fields.Add keeps that field out of ValidateField.
	''' </summary>
	Protected Overridable Sub OnAddingDataFieldToCollection(ByVal field As DataField)
		_fields.Add(field)
	End Sub

	''' <summary>
	''' Every field must be added here, or ValidateField will not check it.
	''' </summary>
	Protected Sub InitializeDataFieldCollection()
		OnAddingDataFieldToCollection(_sysUserID)
		OnAddingDataFieldToCollection(_loginName)
		OnAddingDataFieldToCollection(_password)
		OnAddingDataFieldToCollection(_pinNo)
		OnAddingDataFieldToCollection(_disabled)
		OnAddingDataFieldToCollection(_loggedIn)
		OnAddingDataFieldToCollection(_workStationName)
		OnAddingDataFieldToCollection(_builtIn)
		OnAddingDataFieldToCollection(_dateLoggedIn)
		OnAddingDataFieldToCollection(_dateLoggedOut)
		OnAddingDataFieldToCollection(_allowPasswordChange)
		OnAddingDataFieldToCollection(_passwordNeverExpires)
		OnAddingDataFieldToCollection(_changePasswordOnNextLogon)
		OnAddingDataFieldToCollection(_datePasswordChanged)
		OnAddingDataFieldToCollection(_passwordRenewAfter)
		OnAddingDataFieldToCollection(_accountExpiryDate)
		OnAddingDataFieldToCollection(_dateLastModified)
		OnAddingDataFieldToCollection(_modifiedBy)
		OnAddingDataFieldToCollection(_dateCreated)
		OnAddingDataFieldToCollection(_notes)
		OnAddingDataFieldToCollection(_sysNotes)
		' A new column needs a line here, plus a FIELD_ constant, a DataField, a property, a
		' Populate block, SetDefaults entries, and parameters in InitAddParameters and
		' InitUpdateParameters.
		OnAddingDataFieldToCollection(_recordTimeStamp)
	End Sub


	''' <summary>
	''' Collects every failure on the row and then throws one AvValidationException holding all of
	''' them. The caller therefore sees all problems at once, not just the first.
	''' </summary>
	Protected Overridable Sub ValidateField()
		' Starts False and turns True on any failure, and the throw at the end fires only when it
		' is True.
		Dim hasErrors As Boolean = False
		' Missing, invalid and overflow entries all go into this one list, so each of those
		' exception types derives from AvDataException.
		Dim exceptions As List(Of AvDataException) = New List(Of AvDataException)

		' The loop covers whatever InitializeDataFieldCollection put into _fields, including
		' anything an override of OnAddingDataFieldToCollection added or left out.
		For Each dataField As DataField In _fields
			'validate for null values
			If (dataField.Nullable = False) Then
				' The missing-value check covers only non-nullable String and DateTime fields.
				' Non-nullable Boolean, Integer and Long fields are never reported here.
				If (dataField.DataType Is GetType(String)) Then
					' Trim makes a whitespace-only value count as missing. With the defaults,
					' LoginName or Notes set to "   " is reported.
					If (dataField.CurrentValue.ToString.Trim = String.Empty) Then
						hasErrors = True
						exceptions.Add(New AvMissingDataException(dataField))
					End If
				ElseIf (dataField.DataType Is GetType(DateTime)) Then
					' A non-nullable date left at MyDateTime.MinValue is treated as unset.
					' DateCreated therefore has to be assigned before the first insert.
					If (MyDateTime.IsMinValue(CDate(dataField.CurrentValue))) Then
						' An unset date produces AvInvalidDataException, while a blank string
						' produces AvMissingDataException. Code that sorts the errors by type sees
						' these as two different kinds.
						hasErrors = True
						exceptions.Add(New AvInvalidDataException(dataField))
					End If
				End If
			End If


			'validate for data overflow
			If (dataField.DataType Is GetType(String)) Then
				' Length is measured before any trimming, so one value can fail twice: 31 spaces
				' in LoginName (MaxLength 30) adds both a missing-data entry and an overflow
				' entry. This check runs for String fields whether or not they are nullable.
				If (dataField.CurrentValue.ToString.Length > dataField.MaxLength) Then
					hasErrors = True
					exceptions.Add(New AvDataOverflowException(dataField))
				End If
			End If

		Next

		If (hasErrors) Then
			' The operation name is "Update" for inserts too, because both the Added and the
			' Modified branches call this method.
			Throw New AvValidationException("Update", TABLE_NAME, exceptions)
		End If
	End Sub

#End Region


#Region "Private Methods"

	''' <summary>
	''' Original values match current values, so a new object starts with nothing changed. The
	''' MaxLength values here must match the VarChar sizes in InitAddParameters and
	''' InitUpdateParameters.
	''' </summary>
	Private Sub SetDefaults()
		' The getter returns 0 here, because CLng(Nothing) is 0.
		_sysUserID.CurrentValue = Nothing
		_sysUserID.OriginalValue = _sysUserID.CurrentValue
		_sysUserID.Nullable = False
		_loginName.CurrentValue = String.Empty
		_loginName.OriginalValue = _loginName.CurrentValue
		' LoginName, Notes and DateCreated are the non-nullable fields that ValidateField actually
		' checks for content.
		_loginName.Nullable = False
		' Each MaxLength set below pairs with a VarChar size: LoginName 30, Password 50, PinNo 15,
		' WorkStationName 50, ModifiedBy 30, Notes 255, SysNotes 255. Changing only one side makes
		' ValidateField accept text the parameter size does not allow, or reject text it would
		' take.
		_loginName.MaxLength = 30
		_password.CurrentValue = String.Empty
		_password.OriginalValue = _password.CurrentValue
		_password.MaxLength = 50
		_pinNo.CurrentValue = String.Empty
		_pinNo.OriginalValue = _pinNo.CurrentValue
		_pinNo.MaxLength = 15
		' False is set explicitly, so the Bit parameter receives a Boolean rather than Nothing for
		' a new object.
		_disabled.CurrentValue = False
		_disabled.OriginalValue = _disabled.CurrentValue
		_disabled.Nullable = False
		_loggedIn.CurrentValue = False
		_loggedIn.OriginalValue = _loggedIn.CurrentValue
		_loggedIn.Nullable = False
		_workStationName.CurrentValue = String.Empty
		_workStationName.OriginalValue = _workStationName.CurrentValue
		_workStationName.MaxLength = 50
		_builtIn.CurrentValue = False
		_builtIn.OriginalValue = _builtIn.CurrentValue
		_builtIn.Nullable = False
		' MyDateTime.MinValue is the "no date" marker that ValidateField tests with
		' MyDateTime.IsMinValue.
		_dateLoggedIn.CurrentValue = MyDateTime.MinValue
		_dateLoggedIn.OriginalValue = _dateLoggedIn.CurrentValue
		_dateLoggedOut.CurrentValue = MyDateTime.MinValue
		_dateLoggedOut.OriginalValue = _dateLoggedOut.CurrentValue
		_allowPasswordChange.CurrentValue = False
		_allowPasswordChange.OriginalValue = _allowPasswordChange.CurrentValue
		_allowPasswordChange.Nullable = False
		_passwordNeverExpires.CurrentValue = False
		_passwordNeverExpires.OriginalValue = _passwordNeverExpires.CurrentValue
		_passwordNeverExpires.Nullable = False
		_changePasswordOnNextLogon.CurrentValue = False
		_changePasswordOnNextLogon.OriginalValue = _changePasswordOnNextLogon.CurrentValue
		_changePasswordOnNextLogon.Nullable = False
		_datePasswordChanged.CurrentValue = MyDateTime.MinValue
		_datePasswordChanged.OriginalValue = _datePasswordChanged.CurrentValue
		' A PasswordRenewAfter of 0 passes validation, because Integer fields are not checked for
		' content.
		_passwordRenewAfter.CurrentValue = 0
		_passwordRenewAfter.OriginalValue = _passwordRenewAfter.CurrentValue
		_passwordRenewAfter.Nullable = False
		_accountExpiryDate.CurrentValue = MyDateTime.MinValue
		_accountExpiryDate.OriginalValue = _accountExpiryDate.CurrentValue
		_dateLastModified.CurrentValue = MyDateTime.MinValue
		_dateLastModified.OriginalValue = _dateLastModified.CurrentValue
		_modifiedBy.CurrentValue = String.Empty
		_modifiedBy.OriginalValue = _modifiedBy.CurrentValue
		_modifiedBy.MaxLength = 30
		_dateCreated.CurrentValue = MyDateTime.MinValue
		_dateCreated.OriginalValue = _dateCreated.CurrentValue
		_dateCreated.Nullable = False
		_notes.CurrentValue = String.Empty
		_notes.OriginalValue = _notes.CurrentValue
		_notes.Nullable = False
		_notes.MaxLength = 255
		_sysNotes.CurrentValue = String.Empty
		_sysNotes.OriginalValue = _sysNotes.CurrentValue
		_sysNotes.MaxLength = 255
		' Local time at construction. Populate replaces it whenever the column is not NULL.
		_recordTimeStamp.CurrentValue = DateTime.Now
		' Unlike the other defaults, this value differs between instances. syslogin_Insert
		' receives a fresh DateTime.Now regardless.
		_recordTimeStamp.OriginalValue = _recordTimeStamp.CurrentValue
	End Sub


	''' <summary>
	''' Parameter names and sizes must match syslogin_Insert. Each VarChar size equals the field's
	''' MaxLength, so a longer value is caught by ValidateField rather than reaching the database.
	''' </summary>
	Private Sub InitAddParameters(ByVal cmd As SqlCommand)
		cmd.Parameters.Add(FIELD_SYSUSERID, System.Data.SqlDbType.BigInt)
		cmd.Parameters(FIELD_SYSUSERID).Value = _sysUserID.CurrentValue
		cmd.Parameters.Add(FIELD_LOGINNAME, System.Data.SqlDbType.VarChar, 30)
		cmd.Parameters(FIELD_LOGINNAME).Value = _loginName.CurrentValue
		cmd.Parameters.Add(FIELD_PASSWORD, System.Data.SqlDbType.VarChar, 50)
		cmd.Parameters(FIELD_PASSWORD).Value = _password.CurrentValue
		cmd.Parameters.Add(FIELD_PINNO, System.Data.SqlDbType.VarChar, 15)
		cmd.Parameters(FIELD_PINNO).Value = _pinNo.CurrentValue
		cmd.Parameters.Add(FIELD_DISABLED, System.Data.SqlDbType.Bit)
		cmd.Parameters(FIELD_DISABLED).Value = _disabled.CurrentValue
		cmd.Parameters.Add(FIELD_LOGGEDIN, System.Data.SqlDbType.Bit)
		cmd.Parameters(FIELD_LOGGEDIN).Value = _loggedIn.CurrentValue
		cmd.Parameters.Add(FIELD_WORKSTATIONNAME, System.Data.SqlDbType.VarChar, 50)
		cmd.Parameters(FIELD_WORKSTATIONNAME).Value = _workStationName.CurrentValue
		cmd.Parameters.Add(FIELD_BUILTIN, System.Data.SqlDbType.Bit)
		cmd.Parameters(FIELD_BUILTIN).Value = _builtIn.CurrentValue
		cmd.Parameters.Add(FIELD_DATELOGGEDIN, System.Data.SqlDbType.DateTime)
		' An unset date goes out as MyDateTime.MinValue, not DBNull, so the procedure receives the
		' marker value as an ordinary date.
		cmd.Parameters(FIELD_DATELOGGEDIN).Value = _dateLoggedIn.CurrentValue
		cmd.Parameters.Add(FIELD_DATELOGGEDOUT, System.Data.SqlDbType.DateTime)
		cmd.Parameters(FIELD_DATELOGGEDOUT).Value = _dateLoggedOut.CurrentValue
		cmd.Parameters.Add(FIELD_ALLOWPASSWORDCHANGE, System.Data.SqlDbType.Bit)
		cmd.Parameters(FIELD_ALLOWPASSWORDCHANGE).Value = _allowPasswordChange.CurrentValue
		cmd.Parameters.Add(FIELD_PASSWORDNEVEREXPIRES, System.Data.SqlDbType.Bit)
		cmd.Parameters(FIELD_PASSWORDNEVEREXPIRES).Value = _passwordNeverExpires.CurrentValue
		cmd.Parameters.Add(FIELD_CHANGEPASSWORDONNEXTLOGON, System.Data.SqlDbType.Bit)
		cmd.Parameters(FIELD_CHANGEPASSWORDONNEXTLOGON).Value = _changePasswordOnNextLogon.CurrentValue
		cmd.Parameters.Add(FIELD_DATEPASSWORDCHANGED, System.Data.SqlDbType.DateTime)
		cmd.Parameters(FIELD_DATEPASSWORDCHANGED).Value = _datePasswordChanged.CurrentValue
		cmd.Parameters.Add(FIELD_PASSWORDRENEWAFTER, System.Data.SqlDbType.Int)
		cmd.Parameters(FIELD_PASSWORDRENEWAFTER).Value = _passwordRenewAfter.CurrentValue
		cmd.Parameters.Add(FIELD_ACCOUNTEXPIRYDATE, System.Data.SqlDbType.DateTime)
		cmd.Parameters(FIELD_ACCOUNTEXPIRYDATE).Value = _accountExpiryDate.CurrentValue
		cmd.Parameters.Add(FIELD_DATELASTMODIFIED, System.Data.SqlDbType.DateTime)
		cmd.Parameters(FIELD_DATELASTMODIFIED).Value = _dateLastModified.CurrentValue
		cmd.Parameters.Add(FIELD_MODIFIEDBY, System.Data.SqlDbType.VarChar, 30)
		cmd.Parameters(FIELD_MODIFIEDBY).Value = _modifiedBy.CurrentValue
		' Because ValidateField runs before this method in the Added branch, syslogin_Insert never
		' receives MyDateTime.MinValue for DateCreated.
		cmd.Parameters.Add(FIELD_DATECREATED, System.Data.SqlDbType.DateTime)
		cmd.Parameters(FIELD_DATECREATED).Value = _dateCreated.CurrentValue
		' Notes reaches this point non-blank and at most 255 characters long, because
		' ValidateField ran first.
		cmd.Parameters.Add(FIELD_NOTES, System.Data.SqlDbType.VarChar, 255)
		cmd.Parameters(FIELD_NOTES).Value = _notes.CurrentValue
		cmd.Parameters.Add(FIELD_SYSNOTES, System.Data.SqlDbType.VarChar, 255)
		cmd.Parameters(FIELD_SYSNOTES).Value = _sysNotes.CurrentValue
		cmd.Parameters.Add(FIELD_RECORDTIMESTAMP, System.Data.SqlDbType.DateTime)
		' The insert sends the current time, not the field's value, so RecordTimeStamp as set on
		' the object is not what gets stored.
		cmd.Parameters(FIELD_RECORDTIMESTAMP).Value = DateTime.Now()
		' Declared as a return value, so the procedure's RETURN result can be read from this
		' parameter after ExecuteNonQuery.
		cmd.Parameters.Add("ReturnValue", SqlDbType.Int)
		cmd.Parameters("ReturnValue").Direction = ParameterDirection.ReturnValue
	End Sub

	''' <summary>
	''' Parameters for syslogin_Update, matching those of the insert except that RecordTimeStamp and
	''' ReturnValue are not sent.
	''' </summary>
	Private Sub InitUpdateParameters(ByVal cmd As SqlCommand)
		' Bound from the current SysUserID, as in the insert. The names and sizes here mirror
		' InitAddParameters, so any size change has to be made in both methods.
		cmd.Parameters.Add(FIELD_SYSUSERID, System.Data.SqlDbType.BigInt)
		cmd.Parameters(FIELD_SYSUSERID).Value = _sysUserID.CurrentValue
		cmd.Parameters.Add(FIELD_LOGINNAME, System.Data.SqlDbType.VarChar, 30)
		cmd.Parameters(FIELD_LOGINNAME).Value = _loginName.CurrentValue
		cmd.Parameters.Add(FIELD_PASSWORD, System.Data.SqlDbType.VarChar, 50)
		cmd.Parameters(FIELD_PASSWORD).Value = _password.CurrentValue
		cmd.Parameters.Add(FIELD_PINNO, System.Data.SqlDbType.VarChar, 15)
		cmd.Parameters(FIELD_PINNO).Value = _pinNo.CurrentValue
		cmd.Parameters.Add(FIELD_DISABLED, System.Data.SqlDbType.Bit)
		cmd.Parameters(FIELD_DISABLED).Value = _disabled.CurrentValue
		cmd.Parameters.Add(FIELD_LOGGEDIN, System.Data.SqlDbType.Bit)
		cmd.Parameters(FIELD_LOGGEDIN).Value = _loggedIn.CurrentValue
		cmd.Parameters.Add(FIELD_WORKSTATIONNAME, System.Data.SqlDbType.VarChar, 50)
		cmd.Parameters(FIELD_WORKSTATIONNAME).Value = _workStationName.CurrentValue
		cmd.Parameters.Add(FIELD_BUILTIN, System.Data.SqlDbType.Bit)
		cmd.Parameters(FIELD_BUILTIN).Value = _builtIn.CurrentValue
		cmd.Parameters.Add(FIELD_DATELOGGEDIN, System.Data.SqlDbType.DateTime)
		cmd.Parameters(FIELD_DATELOGGEDIN).Value = _dateLoggedIn.CurrentValue
		cmd.Parameters.Add(FIELD_DATELOGGEDOUT, System.Data.SqlDbType.DateTime)
		cmd.Parameters(FIELD_DATELOGGEDOUT).Value = _dateLoggedOut.CurrentValue
		cmd.Parameters.Add(FIELD_ALLOWPASSWORDCHANGE, System.Data.SqlDbType.Bit)
		cmd.Parameters(FIELD_ALLOWPASSWORDCHANGE).Value = _allowPasswordChange.CurrentValue
		cmd.Parameters.Add(FIELD_PASSWORDNEVEREXPIRES, System.Data.SqlDbType.Bit)
		cmd.Parameters(FIELD_PASSWORDNEVEREXPIRES).Value = _passwordNeverExpires.CurrentValue
		cmd.Parameters.Add(FIELD_CHANGEPASSWORDONNEXTLOGON, System.Data.SqlDbType.Bit)
		cmd.Parameters(FIELD_CHANGEPASSWORDONNEXTLOGON).Value = _changePasswordOnNextLogon.CurrentValue
		cmd.Parameters.Add(FIELD_DATEPASSWORDCHANGED, System.Data.SqlDbType.DateTime)
		cmd.Parameters(FIELD_DATEPASSWORDCHANGED).Value = _datePasswordChanged.CurrentValue
		cmd.Parameters.Add(FIELD_PASSWORDRENEWAFTER, System.Data.SqlDbType.Int)
		cmd.Parameters(FIELD_PASSWORDRENEWAFTER).Value = _passwordRenewAfter.CurrentValue
		cmd.Parameters.Add(FIELD_ACCOUNTEXPIRYDATE, System.Data.SqlDbType.DateTime)
		cmd.Parameters(FIELD_ACCOUNTEXPIRYDATE).Value = _accountExpiryDate.CurrentValue
		cmd.Parameters.Add(FIELD_DATELASTMODIFIED, System.Data.SqlDbType.DateTime)
		cmd.Parameters(FIELD_DATELASTMODIFIED).Value = _dateLastModified.CurrentValue
		cmd.Parameters.Add(FIELD_MODIFIEDBY, System.Data.SqlDbType.VarChar, 30)
		cmd.Parameters(FIELD_MODIFIEDBY).Value = _modifiedBy.CurrentValue
		cmd.Parameters.Add(FIELD_DATECREATED, System.Data.SqlDbType.DateTime)
		cmd.Parameters(FIELD_DATECREATED).Value = _dateCreated.CurrentValue
		cmd.Parameters.Add(FIELD_NOTES, System.Data.SqlDbType.VarChar, 255)
		cmd.Parameters(FIELD_NOTES).Value = _notes.CurrentValue
		cmd.Parameters.Add(FIELD_SYSNOTES, System.Data.SqlDbType.VarChar, 255)
		cmd.Parameters(FIELD_SYSNOTES).Value = _sysNotes.CurrentValue
	End Sub


	''' <summary>
	''' syslogin_DeleteByDbKey identifies the row by SysUserID alone.
	''' </summary>
	Private Sub InitDeleteParameters(ByVal cmd As SqlCommand)
		cmd.Parameters.Add(FIELD_SYSUSERID, System.Data.SqlDbType.BigInt)
		cmd.Parameters(FIELD_SYSUSERID).Value = _sysUserID.CurrentValue
	End Sub

#End Region

End Class
End Namespace
