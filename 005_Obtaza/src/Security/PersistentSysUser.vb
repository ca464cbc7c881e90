' Maps one row of the [SysUser] table onto an object that holds one DataField per column and
' exposes each column as a typed property. The constructor registers every field in the inherited
' _fields collection and then applies defaults, nullability and maximum lengths. Populate loads a
' row from a SqlDataReader and marks the object Unchanged. Property setters report changes through
' DataStateChanged and mark fields dirty. Update reads _dataRowState to pick the insert, update or
' delete stored procedure, validates first when inserting or updating, runs it on the shared
' connection and transaction, and returns the object to Unchanged. The column names, the lengths
' in SetDefaults and the parameter sizes in the Init*Parameters methods must stay in agreement.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data
Imports Obtaza.Common
Imports Obtaza.Data.Core
Imports Obtaza.Data.Common
Imports Obtaza.CodeBase
Imports Obtaza.CodeBase.Attributes


Namespace Security
Public Class PersistentSysUser
	Inherits BaseDataObject

	''' <summary>
	''' Only used here as the table label passed to AvValidationException when ValidateField fails.
	''' </summary>
	Public Const TABLE_NAME As String = "[SysUser]"

#Region "Constant Fields"

	''' <summary>
	''' Each name is used three ways: as the DataField name, as the reader column looked up in
	''' Populate, and as the stored procedure parameter name. Renaming one therefore changes all
	''' three uses.
	''' </summary>
	Public Const FIELD_SYSUSERID As String = "SysUserId" 'Primary Key
	Public Const FIELD_USERNAME As String = "Username"
	Public Const FIELD_FIRSTNAME As String = "FirstName"
	Public Const FIELD_LASTNAME As String = "LastName"
	Public Const FIELD_MIDDLENAME As String = "MiddleName"
	Public Const FIELD_SHORTNAME As String = "ShortName"
	Public Const FIELD_DISPLAYNAME As String = "DisplayName"
	Public Const FIELD_DESCRIPTION As String = "Description"
	Public Const FIELD_GENDER As String = "Gender"
	Public Const FIELD_PHONENO As String = "PhoneNo"
	Public Const FIELD_MOBILENO As String = "MobileNo"
	Public Const FIELD_FAXNO As String = "FaxNo"
	Public Const FIELD_WEBURL As String = "WebUrl"
	Public Const FIELD_EMAILADDRESS As String = "EmailAddress"
	Public Const FIELD_JOBTITLE As String = "JobTitle"
	Public Const FIELD_DEPARTMENT As String = "Department"
	Public Const FIELD_COMPANYNAME As String = "CompanyName"
	Public Const FIELD_MANAGERID As String = "ManagerId"
	Public Const FIELD_DATECREATED As String = "DateCreated"
	Public Const FIELD_CREATEDBY As String = "CreatedBy"
	Public Const FIELD_DATEMODIFIED As String = "DateModified"
	Public Const FIELD_MODIFIEDBY As String = "ModifiedBy"
	Public Const FIELD_NOTES As String = "Notes"
	Public Const FIELD_SYSNOTES As String = "SysNotes"

#End Region

#Region "Data Fields"

	''' <summary>
	''' The type given to each DataField is what ValidateField inspects to choose its checks. String
	''' fields get the empty and length tests, and DateTime fields get the MyDateTime.MinValue test.
	''' Integer fields are not checked at all.
	''' </summary>
	Protected _sysUserId As DataField = New DataField(FIELD_SYSUSERID, GetType(Integer), True)
	Protected _username As DataField = New DataField(FIELD_USERNAME, GetType(String))
	Protected _firstName As DataField = New DataField(FIELD_FIRSTNAME, GetType(String))
	Protected _lastName As DataField = New DataField(FIELD_LASTNAME, GetType(String))
	Protected _middleName As DataField = New DataField(FIELD_MIDDLENAME, GetType(String))
	Protected _shortName As DataField = New DataField(FIELD_SHORTNAME, GetType(String))
	Protected _displayName As DataField = New DataField(FIELD_DISPLAYNAME, GetType(String))
	Protected _description As DataField = New DataField(FIELD_DESCRIPTION, GetType(String))
	Protected _gender As DataField = New DataField(FIELD_GENDER, GetType(String))
	Protected _phoneNo As DataField = New DataField(FIELD_PHONENO, GetType(String))
	Protected _mobileNo As DataField = New DataField(FIELD_MOBILENO, GetType(String))
	Protected _faxNo As DataField = New DataField(FIELD_FAXNO, GetType(String))
	Protected _webUrl As DataField = New DataField(FIELD_WEBURL, GetType(String))
	Protected _emailAddress As DataField = New DataField(FIELD_EMAILADDRESS, GetType(String))
	Protected _jobTitle As DataField = New DataField(FIELD_JOBTITLE, GetType(String))
	Protected _department As DataField = New DataField(FIELD_DEPARTMENT, GetType(String))
	Protected _companyName As DataField = New DataField(FIELD_COMPANYNAME, GetType(String))
	Protected _managerId As DataField = New DataField(FIELD_MANAGERID, GetType(Integer))
	Protected _dateCreated As DataField = New DataField(FIELD_DATECREATED, GetType(DateTime))
	Protected _createdBy As DataField = New DataField(FIELD_CREATEDBY, GetType(String))
	Protected _dateModified As DataField = New DataField(FIELD_DATEMODIFIED, GetType(DateTime))
	Protected _modifiedBy As DataField = New DataField(FIELD_MODIFIEDBY, GetType(String))
	Protected _notes As DataField = New DataField(FIELD_NOTES, GetType(String))
	Protected _sysNotes As DataField = New DataField(FIELD_SYSNOTES, GetType(String))

#End Region

#Region "Constructors"

	''' <summary>
	''' Registration runs before SetDefaults. An override of OnAddingDataFieldToCollection therefore
	''' sees each field before its defaults, Nullable flag and MaxLength are applied.
	''' </summary>
	Public Sub New()
		MyBase.New()
		InitializeDataFieldCollection()
		SetDefaults()
	End Sub

#End Region

#Region "Properties"

	<PrimaryKey()>
	Public Property SysUserId() As Integer
		Get
			Return _sysUserId.CurrentValue
		End Get
		Set(ByVal value As Integer)
			' The same pattern repeats in every setter below. DataStateChanged is called only when
			' the new value differs, but IsDirty is set on every assignment, including one that
			' repeats the current value. After an insert, Update writes the new key straight into
			' _sysUserId, bypassing this setter, so no change is reported then.
			If (_sysUserId.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_SYSUSERID)
			End If
			_sysUserId.CurrentValue = value
			_sysUserId.IsDirty = True
		End Set
	End Property

	Public Property Username() As String
		Get
			Return _username.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_username.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_USERNAME)
			End If
			_username.CurrentValue = value
			_username.IsDirty = True
		End Set
	End Property

	Public Property FirstName() As String
		Get
			Return _firstName.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_firstName.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_FIRSTNAME)
			End If
			_firstName.CurrentValue = value
			_firstName.IsDirty = True
		End Set
	End Property

	Public Property LastName() As String
		Get
			Return _lastName.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_lastName.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_LASTNAME)
			End If
			_lastName.CurrentValue = value
			_lastName.IsDirty = True
		End Set
	End Property

	Public Property MiddleName() As String
		Get
			Return _middleName.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_middleName.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_MIDDLENAME)
			End If
			_middleName.CurrentValue = value
			_middleName.IsDirty = True
		End Set
	End Property

	Public Property ShortName() As String
		Get
			Return _shortName.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_shortName.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_SHORTNAME)
			End If
			_shortName.CurrentValue = value
			_shortName.IsDirty = True
		End Set
	End Property

	Public Property DisplayName() As String
		Get
			Return _displayName.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_displayName.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_DISPLAYNAME)
			End If
			_displayName.CurrentValue = value
			_displayName.IsDirty = True
		End Set
	End Property

	Public Property Description() As String
		Get
			Return _description.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_description.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_DESCRIPTION)
			End If
			_description.CurrentValue = value
			_description.IsDirty = True
		End Set
	End Property

	''' <summary>
	''' SetDefaults gives this field a MaxLength of 1. Assigning "MF" is accepted here but makes
	''' ValidateField add an AvDataOverflowException on the next insert or update.
	''' </summary>
	Public Property Gender() As String
		Get
			Return _gender.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_gender.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_GENDER)
			End If
			_gender.CurrentValue = value
			_gender.IsDirty = True
		End Set
	End Property

	Public Property PhoneNo() As String
		Get
			Return _phoneNo.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_phoneNo.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_PHONENO)
			End If
			_phoneNo.CurrentValue = value
			_phoneNo.IsDirty = True
		End Set
	End Property

	Public Property MobileNo() As String
		Get
			Return _mobileNo.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_mobileNo.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_MOBILENO)
			End If
			_mobileNo.CurrentValue = value
			_mobileNo.IsDirty = True
		End Set
	End Property

	Public Property FaxNo() As String
		Get
			Return _faxNo.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_faxNo.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_FAXNO)
			End If
			_faxNo.CurrentValue = value
			_faxNo.IsDirty = True
		End Set
	End Property

	Public Property WebUrl() As String
		Get
			Return _webUrl.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_webUrl.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_WEBURL)
			End If
			_webUrl.CurrentValue = value
			_webUrl.IsDirty = True
		End Set
	End Property

	Public Property EmailAddress() As String
		Get
			Return _emailAddress.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_emailAddress.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_EMAILADDRESS)
			End If
			_emailAddress.CurrentValue = value
			_emailAddress.IsDirty = True
		End Set
	End Property

	Public Property JobTitle() As String
		Get
			Return _jobTitle.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_jobTitle.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_JOBTITLE)
			End If
			_jobTitle.CurrentValue = value
			_jobTitle.IsDirty = True
		End Set
	End Property

	Public Property Department() As String
		Get
			Return _department.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_department.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_DEPARTMENT)
			End If
			_department.CurrentValue = value
			_department.IsDirty = True
		End Set
	End Property

	Public Property CompanyName() As String
		Get
			Return _companyName.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_companyName.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_COMPANYNAME)
			End If
			_companyName.CurrentValue = value
			_companyName.IsDirty = True
		End Set
	End Property

	''' <summary>
	''' Defaults to 0, and Update sends 0 as an ordinary Int parameter rather than DBNull.
	''' </summary>
	Public Property ManagerId() As Integer
		Get
			Return _managerId.CurrentValue
		End Get
		Set(ByVal value As Integer)
			If (_managerId.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_MANAGERID)
			End If
			_managerId.CurrentValue = value
			_managerId.IsDirty = True
		End Set
	End Property

	''' <summary>
	''' Stays at MyDateTime.MinValue unless it is assigned or loaded. That value is then passed
	''' unchanged to the insert or update procedure.
	''' </summary>
	Public Property DateCreated() As DateTime
		Get
			Return _dateCreated.CurrentValue
		End Get
		Set(ByVal value As DateTime)
			If (_dateCreated.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_DATECREATED)
			End If
			_dateCreated.CurrentValue = value
			_dateCreated.IsDirty = True
		End Set
	End Property

	Public Property CreatedBy() As String
		Get
			Return _createdBy.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_createdBy.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_CREATEDBY)
			End If
			_createdBy.CurrentValue = value
			_createdBy.IsDirty = True
		End Set
	End Property

	Public Property DateModified() As DateTime
		Get
			Return _dateModified.CurrentValue
		End Get
		Set(ByVal value As DateTime)
			If (_dateModified.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_DATEMODIFIED)
			End If
			_dateModified.CurrentValue = value
			_dateModified.IsDirty = True
		End Set
	End Property

	Public Property ModifiedBy() As String
		Get
			Return _modifiedBy.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_modifiedBy.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_MODIFIEDBY)
			End If
			_modifiedBy.CurrentValue = value
			_modifiedBy.IsDirty = True
		End Set
	End Property

	Public Property Notes() As String
		Get
			Return _notes.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_notes.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_NOTES)
			End If
			_notes.CurrentValue = value
			_notes.IsDirty = True
		End Set
	End Property

	Public Property SysNotes() As String
		Get
			Return _sysNotes.CurrentValue
		End Get
		Set(ByVal value As String)
			If (_sysNotes.CurrentValue <> value) Then
				DataStateChanged(DataRowState.Modified, FIELD_SYSNOTES)
			End If
			_sysNotes.CurrentValue = value
			_sysNotes.IsDirty = True
		End Set
	End Property

#End Region

#Region "Функциональность"

	''' <summary>
	''' A NULL column is skipped, which leaves whatever the field already held. On a freshly
	''' constructed object that is the SetDefaults value, so a NULL MiddleName reads back as
	''' String.Empty. Both CurrentValue and OriginalValue are set, so loaded values start out
	''' matching. IsDirty is not touched here.
	''' </summary>
	Protected Overrides Sub Populate(ByVal reader As SqlDataReader)

		' reader.Item(name) and reader(name) are the same default-property lookup. A column
		' missing from the result set makes the reader throw rather than being skipped.
		If Not IsDBNull(reader.Item(FIELD_SYSUSERID)) Then
			_sysUserId.CurrentValue = reader.Item(FIELD_SYSUSERID)
			_sysUserId.OriginalValue = reader.Item(FIELD_SYSUSERID)
		End If
		If Not IsDBNull(reader(FIELD_USERNAME)) Then
			_username.CurrentValue = reader(FIELD_USERNAME)
			_username.OriginalValue = reader(FIELD_USERNAME)
		End If
		If Not IsDBNull(reader(FIELD_FIRSTNAME)) Then
			_firstName.CurrentValue = reader(FIELD_FIRSTNAME)
			_firstName.OriginalValue = reader(FIELD_FIRSTNAME)
		End If
		If Not IsDBNull(reader(FIELD_LASTNAME)) Then
			_lastName.CurrentValue = reader(FIELD_LASTNAME)
			_lastName.OriginalValue = reader(FIELD_LASTNAME)
		End If
		If Not IsDBNull(reader(FIELD_MIDDLENAME)) Then
			_middleName.CurrentValue = reader(FIELD_MIDDLENAME)
			_middleName.OriginalValue = reader(FIELD_MIDDLENAME)
		End If
		If Not IsDBNull(reader(FIELD_SHORTNAME)) Then
			_shortName.CurrentValue = reader(FIELD_SHORTNAME)
			_shortName.OriginalValue = reader(FIELD_SHORTNAME)
		End If
		If Not IsDBNull(reader(FIELD_DISPLAYNAME)) Then
			_displayName.CurrentValue = reader(FIELD_DISPLAYNAME)
			_displayName.OriginalValue = reader(FIELD_DISPLAYNAME)
		End If
		If Not IsDBNull(reader(FIELD_DESCRIPTION)) Then
			_description.CurrentValue = reader(FIELD_DESCRIPTION)
			_description.OriginalValue = reader(FIELD_DESCRIPTION)
		End If
		If Not IsDBNull(reader(FIELD_GENDER)) Then
			_gender.CurrentValue = reader(FIELD_GENDER)
			_gender.OriginalValue = reader(FIELD_GENDER)
		End If
		If Not IsDBNull(reader(FIELD_PHONENO)) Then
			_phoneNo.CurrentValue = reader(FIELD_PHONENO)
			_phoneNo.OriginalValue = reader(FIELD_PHONENO)
		End If
		If Not IsDBNull(reader(FIELD_MOBILENO)) Then
			_mobileNo.CurrentValue = reader(FIELD_MOBILENO)
			_mobileNo.OriginalValue = reader(FIELD_MOBILENO)
		End If
		If Not IsDBNull(reader(FIELD_FAXNO)) Then
			_faxNo.CurrentValue = reader(FIELD_FAXNO)
			_faxNo.OriginalValue = reader(FIELD_FAXNO)
		End If
		If Not IsDBNull(reader(FIELD_WEBURL)) Then
			_webUrl.CurrentValue = reader(FIELD_WEBURL)
			_webUrl.OriginalValue = reader(FIELD_WEBURL)
		End If
		If Not IsDBNull(reader(FIELD_EMAILADDRESS)) Then
			_emailAddress.CurrentValue = reader(FIELD_EMAILADDRESS)
			_emailAddress.OriginalValue = reader(FIELD_EMAILADDRESS)
		End If
		If Not IsDBNull(reader(FIELD_JOBTITLE)) Then
			_jobTitle.CurrentValue = reader(FIELD_JOBTITLE)
			_jobTitle.OriginalValue = reader(FIELD_JOBTITLE)
		End If
		If Not IsDBNull(reader(FIELD_DEPARTMENT)) Then
			_department.CurrentValue = reader(FIELD_DEPARTMENT)
			_department.OriginalValue = reader(FIELD_DEPARTMENT)
		End If
		If Not IsDBNull(reader(FIELD_COMPANYNAME)) Then
			_companyName.CurrentValue = reader(FIELD_COMPANYNAME)
			_companyName.OriginalValue = reader(FIELD_COMPANYNAME)
		End If
		If Not IsDBNull(reader(FIELD_MANAGERID)) Then
			_managerId.CurrentValue = reader(FIELD_MANAGERID)
			_managerId.OriginalValue = reader(FIELD_MANAGERID)
		End If
		If Not IsDBNull(reader(FIELD_DATECREATED)) Then
			_dateCreated.CurrentValue = reader(FIELD_DATECREATED)
			_dateCreated.OriginalValue = reader(FIELD_DATECREATED)
		End If
		If Not IsDBNull(reader(FIELD_CREATEDBY)) Then
			_createdBy.CurrentValue = reader(FIELD_CREATEDBY)
			_createdBy.OriginalValue = reader(FIELD_CREATEDBY)
		End If
		If Not IsDBNull(reader(FIELD_DATEMODIFIED)) Then
			_dateModified.CurrentValue = reader(FIELD_DATEMODIFIED)
			_dateModified.OriginalValue = reader(FIELD_DATEMODIFIED)
		End If
		If Not IsDBNull(reader(FIELD_MODIFIEDBY)) Then
			_modifiedBy.CurrentValue = reader(FIELD_MODIFIEDBY)
			_modifiedBy.OriginalValue = reader(FIELD_MODIFIEDBY)
		End If
		If Not IsDBNull(reader(FIELD_NOTES)) Then
			_notes.CurrentValue = reader(FIELD_NOTES)
			_notes.OriginalValue = reader(FIELD_NOTES)
		End If
		If Not IsDBNull(reader(FIELD_SYSNOTES)) Then
			_sysNotes.CurrentValue = reader(FIELD_SYSNOTES)
			_sysNotes.OriginalValue = reader(FIELD_SYSNOTES)
		End If

		' The state is assigned directly rather than through DataStateChanged. A freshly loaded
		' object therefore makes Update a no-op until a setter changes a value.
		_dataRowState = DataRowState.Unchanged
	End Sub

	''' <summary>
	''' Which stored procedure runs depends only on _dataRowState as it stands when this method is
	''' called. Parameters are built from CurrentValue of every field, not just the dirty ones.
	''' </summary>
	Public Overrides Sub Update()

		' Returns before any command is created, so an unchanged object never touches the
		' connection.
		If _dataRowState = DataRowState.Unchanged Then
			Return
		End If
		' Using disposes the command even when validation or execution throws.
		Using cmd As SqlCommand = New SqlCommand

		' The command runs on whatever connection and transaction _serverConnection currently
		' exposes. That connection has to be open before Update is called.
		cmd.Connection = _serverConnection.ActiveConnection
		cmd.CommandType = CommandType.StoredProcedure
		cmd.Transaction = _serverConnection.ActiveTransaction

		If _dataRowState = DataRowState.Added Then
			' Validation runs before the command text or parameters are set. An invalid object
			' throws AvValidationException before anything reaches the database, and its state
			' stays Added so it can be corrected and saved again.
			Me.ValidateField()
			cmd.CommandText = "sysuser_Insert"
			InitAddParameters(cmd)
		ElseIf _dataRowState = DataRowState.Modified Then
			' Same rule as for inserts: a modified record must pass ValidateField before the
			' update procedure is prepared.
			Me.ValidateField()
			cmd.CommandText = "sysuser_Update"
			InitUpdateParameters(cmd)
		ElseIf _dataRowState = DataRowState.Deleted Then
			' Deletes skip validation; only the key is sent.
			cmd.CommandText = "sysuser_DeleteByDbKey"
			InitDeleteParameters(cmd)
		End If

		' If execution throws, the state reset below is never reached, so the object still reports
		' its pending change.
		cmd.ExecuteNonQuery()

		'Get the return value (primary key).
		If _dataRowState = DataRowState.Added Then
			' The key comes from the procedure's RETURN value. The "ReturnValue" parameter is
			' added only by InitAddParameters, so this read must stay tied to the Added branch,
			' and it must run before the state is reset below. For example, if the procedure
			' returns 42, SysUserId becomes 42 and OriginalValue becomes 42.
			_sysUserId.CurrentValue = cmd.Parameters("ReturnValue").Value
			_sysUserId.OriginalValue = _sysUserId.CurrentValue
		End If

		' Every successful write ends here, a delete included, so a deleted object also reports
		' Unchanged afterwards.
		_dataRowState = DataRowState.Unchanged
		End Using
	End Sub

#End Region

#Region "Helper methods"

	''' <summary>
	''' Overridable hook through which every field enters the inherited _fields collection. A
	''' subclass can override it to observe or alter each field as it is registered.
	''' </summary>
	Protected Overridable Sub OnAddingDataFieldToCollection(ByVal field As DataField)
		_fields.Add(field)
	End Sub

	''' <summary>
	''' The registration order here is the order in which ValidateField visits fields. It is
	''' therefore also the order of errors in the list passed to AvValidationException.
	''' </summary>
	Protected Sub InitializeDataFieldCollection()
		OnAddingDataFieldToCollection(_sysUserId)
		OnAddingDataFieldToCollection(_username)
		OnAddingDataFieldToCollection(_firstName)
		OnAddingDataFieldToCollection(_lastName)
		OnAddingDataFieldToCollection(_middleName)
		OnAddingDataFieldToCollection(_shortName)
		OnAddingDataFieldToCollection(_displayName)
		OnAddingDataFieldToCollection(_description)
		OnAddingDataFieldToCollection(_gender)
		OnAddingDataFieldToCollection(_phoneNo)
		OnAddingDataFieldToCollection(_mobileNo)
		OnAddingDataFieldToCollection(_faxNo)
		OnAddingDataFieldToCollection(_webUrl)
		OnAddingDataFieldToCollection(_emailAddress)
		OnAddingDataFieldToCollection(_jobTitle)
		OnAddingDataFieldToCollection(_department)
		OnAddingDataFieldToCollection(_companyName)
		OnAddingDataFieldToCollection(_managerId)
		OnAddingDataFieldToCollection(_dateCreated)
		OnAddingDataFieldToCollection(_createdBy)
		OnAddingDataFieldToCollection(_dateModified)
		OnAddingDataFieldToCollection(_modifiedBy)
		OnAddingDataFieldToCollection(_notes)
		OnAddingDataFieldToCollection(_sysNotes)
	End Sub

	''' <summary>
	''' Collects every problem across all fields before throwing, so one exception reports all of
	''' them together. Nullable decides only the empty or unset checks. The length check applies to
	''' every string field, nullable or not.
	''' </summary>
	Protected Overridable Sub ValidateField()

		Dim hasError As Boolean = False
		Dim errorList As List(Of AvDataException) = New List(Of AvDataException)()

		For Each f As DataField In _fields
			If Not f.Nullable Then

				' Convert.ToString turns Nothing into String.Empty. The value is trimmed before
				' comparing, so a Username of "   " counts as missing in the same way as an empty
				' one.
				If f.DataType Is GetType(String) Then
                    If Convert.ToString(f.CurrentValue).Trim() = String.Empty Then
                        hasError = True
                        errorList.Add(New AvMissingDataException(f))
                    End If
                ElseIf f.DataType Is GetType(DateTime) Then
                    ' MyDateTime.MinValue is the default written by SetDefaults, so a non-nullable
                    ' date that was never set or loaded is reported as invalid.
                    If f.CurrentValue = MyDateTime.MinValue Then
                        hasError = True
                        errorList.Add(New AvInvalidDataException(f))
                    End If
                End If

            End If

			If (f.DataType Is GetType(String)) Then
                ' Length is measured without trimming. With MaxLength 30, a 31-character Username
                ' fails, and so does a 28-character one padded with three spaces.
                If (Convert.ToString(f.CurrentValue).Length > f.MaxLength) Then
                    hasError = True
                    errorList.Add(New AvDataOverflowException(f))
                End If
            End If
		Next

		' Thrown only after the loop, carrying the full list. In Update this happens before the
		' command is executed.
		If hasError Then
			Throw New AvValidationException("Update", TABLE_NAME, errorList)
		End If
	End Sub

	''' <summary>
	''' Each field's OriginalValue is set equal to CurrentValue, so a new object starts with
	''' matching values. Only SysUserId, Username, FirstName and LastName are marked non-nullable
	''' here. The MaxLength values mirror the VarChar sizes used in InitAddParameters and
	''' InitUpdateParameters, and both places must be changed together.
	''' </summary>
	Private Sub SetDefaults()
		_sysUserId.CurrentValue = 0
		_sysUserId.OriginalValue = _sysUserId.CurrentValue
		_sysUserId.Nullable = False
		' With IsIdentity set, the key is not sent on insert. The database assigns it and Update
		' reads it back from the return value.
		_sysUserId.IsIdentity = True

		' A non-nullable string whose default is String.Empty fails ValidateField until a real
		' value is assigned or loaded.
		_username.CurrentValue = String.Empty
		_username.OriginalValue = _username.CurrentValue
		_username.Nullable = False
		_username.MaxLength = 30

		_firstName.CurrentValue = String.Empty
		_firstName.OriginalValue = _firstName.CurrentValue
		_firstName.Nullable = False
		_firstName.MaxLength = 50

		_lastName.CurrentValue = String.Empty
		_lastName.OriginalValue = _lastName.CurrentValue
		_lastName.Nullable = False
		_lastName.MaxLength = 50

		_middleName.CurrentValue = String.Empty
		_middleName.OriginalValue = _middleName.CurrentValue
		_middleName.MaxLength = 50

		_shortName.CurrentValue = String.Empty
		_shortName.OriginalValue = _shortName.CurrentValue
		_shortName.MaxLength = 20

		_displayName.CurrentValue = String.Empty
		_displayName.OriginalValue = _displayName.CurrentValue
		_displayName.MaxLength = 50

		_description.CurrentValue = String.Empty
		_description.OriginalValue = _description.CurrentValue
		_description.MaxLength = 100

		_gender.CurrentValue = String.Empty
		_gender.OriginalValue = _gender.CurrentValue
		' The only single-character field; any longer value fails the length check.
		_gender.MaxLength = 1

		_phoneNo.CurrentValue = String.Empty
		_phoneNo.OriginalValue = _phoneNo.CurrentValue
		_phoneNo.MaxLength = 30

		_mobileNo.CurrentValue = String.Empty
		_mobileNo.OriginalValue = _mobileNo.CurrentValue
		_mobileNo.MaxLength = 30

		_faxNo.CurrentValue = String.Empty
		_faxNo.OriginalValue = _faxNo.CurrentValue
		_faxNo.MaxLength = 30

		_webUrl.CurrentValue = String.Empty
		_webUrl.OriginalValue = _webUrl.CurrentValue
		_webUrl.MaxLength = 100

		_emailAddress.CurrentValue = String.Empty
		_emailAddress.OriginalValue = _emailAddress.CurrentValue
		_emailAddress.MaxLength = 60

		_jobTitle.CurrentValue = String.Empty
		_jobTitle.OriginalValue = _jobTitle.CurrentValue
		_jobTitle.MaxLength = 60

		_department.CurrentValue = String.Empty
		_department.OriginalValue = _department.CurrentValue
		_department.MaxLength = 50

		_companyName.CurrentValue = String.Empty
		_companyName.OriginalValue = _companyName.CurrentValue
		_companyName.MaxLength = 50

		' ManagerId gets no MaxLength or Nullable setting. Because it is an Integer field,
		' ValidateField never checks it.
		_managerId.CurrentValue = 0
		_managerId.OriginalValue = _managerId.CurrentValue

		' This sentinel ties to the MinValue check in ValidateField; no Nullable flag is set for
		' it here.
		_dateCreated.CurrentValue = MyDateTime.MinValue
		_dateCreated.OriginalValue = _dateCreated.CurrentValue

		_createdBy.CurrentValue = String.Empty
		_createdBy.OriginalValue = _createdBy.CurrentValue
		_createdBy.MaxLength = 30

		_dateModified.CurrentValue = MyDateTime.MinValue
		_dateModified.OriginalValue = _dateModified.CurrentValue

		_modifiedBy.CurrentValue = String.Empty
		_modifiedBy.OriginalValue = _modifiedBy.CurrentValue
		_modifiedBy.MaxLength = 30

		_notes.CurrentValue = String.Empty
		_notes.OriginalValue = _notes.CurrentValue
		_notes.MaxLength = 100

		_sysNotes.CurrentValue = String.Empty
		_sysNotes.OriginalValue = _sysNotes.CurrentValue
		_sysNotes.MaxLength = 100
	End Sub

	''' <summary>
	''' Builds the insert parameters from every column except SysUserId, which the database assigns.
	''' Each VarChar size matches the MaxLength the same field gets in SetDefaults.
	''' </summary>
	Private Sub InitAddParameters(ByVal cmd As SqlCommand)
		cmd.Parameters.Add(FIELD_USERNAME, SqlDbType.VarChar, 30)
		cmd.Parameters(FIELD_USERNAME).Value = _username.CurrentValue
		cmd.Parameters.Add(FIELD_FIRSTNAME, SqlDbType.VarChar, 50)
		cmd.Parameters(FIELD_FIRSTNAME).Value = _firstName.CurrentValue
		cmd.Parameters.Add(FIELD_LASTNAME, SqlDbType.VarChar, 50)
		cmd.Parameters(FIELD_LASTNAME).Value = _lastName.CurrentValue
		cmd.Parameters.Add(FIELD_MIDDLENAME, SqlDbType.VarChar, 50)
		cmd.Parameters(FIELD_MIDDLENAME).Value = _middleName.CurrentValue
		cmd.Parameters.Add(FIELD_SHORTNAME, SqlDbType.VarChar, 20)
		cmd.Parameters(FIELD_SHORTNAME).Value = _shortName.CurrentValue
		cmd.Parameters.Add(FIELD_DISPLAYNAME, SqlDbType.VarChar, 50)
		cmd.Parameters(FIELD_DISPLAYNAME).Value = _displayName.CurrentValue
		cmd.Parameters.Add(FIELD_DESCRIPTION, SqlDbType.VarChar, 100)
		cmd.Parameters(FIELD_DESCRIPTION).Value = _description.CurrentValue
		cmd.Parameters.Add(FIELD_GENDER, SqlDbType.VarChar, 1)
		cmd.Parameters(FIELD_GENDER).Value = _gender.CurrentValue
		cmd.Parameters.Add(FIELD_PHONENO, SqlDbType.VarChar, 30)
		cmd.Parameters(FIELD_PHONENO).Value = _phoneNo.CurrentValue
		cmd.Parameters.Add(FIELD_MOBILENO, SqlDbType.VarChar, 30)
		cmd.Parameters(FIELD_MOBILENO).Value = _mobileNo.CurrentValue
		cmd.Parameters.Add(FIELD_FAXNO, SqlDbType.VarChar, 30)
		cmd.Parameters(FIELD_FAXNO).Value = _faxNo.CurrentValue
		cmd.Parameters.Add(FIELD_WEBURL, SqlDbType.VarChar, 100)
		cmd.Parameters(FIELD_WEBURL).Value = _webUrl.CurrentValue
		cmd.Parameters.Add(FIELD_EMAILADDRESS, SqlDbType.VarChar, 60)
		cmd.Parameters(FIELD_EMAILADDRESS).Value = _emailAddress.CurrentValue
		cmd.Parameters.Add(FIELD_JOBTITLE, SqlDbType.VarChar, 60)
		cmd.Parameters(FIELD_JOBTITLE).Value = _jobTitle.CurrentValue
		cmd.Parameters.Add(FIELD_DEPARTMENT, SqlDbType.VarChar, 50)
		cmd.Parameters(FIELD_DEPARTMENT).Value = _department.CurrentValue
		cmd.Parameters.Add(FIELD_COMPANYNAME, SqlDbType.VarChar, 50)
		cmd.Parameters(FIELD_COMPANYNAME).Value = _companyName.CurrentValue
		cmd.Parameters.Add(FIELD_MANAGERID, SqlDbType.Int)
		cmd.Parameters(FIELD_MANAGERID).Value = _managerId.CurrentValue
		cmd.Parameters.Add(FIELD_DATECREATED, SqlDbType.DateTime)
		cmd.Parameters(FIELD_DATECREATED).Value = _dateCreated.CurrentValue
		cmd.Parameters.Add(FIELD_CREATEDBY, SqlDbType.VarChar, 30)
		cmd.Parameters(FIELD_CREATEDBY).Value = _createdBy.CurrentValue
		cmd.Parameters.Add(FIELD_DATEMODIFIED, SqlDbType.DateTime)
		cmd.Parameters(FIELD_DATEMODIFIED).Value = _dateModified.CurrentValue
		cmd.Parameters.Add(FIELD_MODIFIEDBY, SqlDbType.VarChar, 30)
		cmd.Parameters(FIELD_MODIFIEDBY).Value = _modifiedBy.CurrentValue
		cmd.Parameters.Add(FIELD_NOTES, SqlDbType.VarChar, 100)
		cmd.Parameters(FIELD_NOTES).Value = _notes.CurrentValue
		cmd.Parameters.Add(FIELD_SYSNOTES, SqlDbType.VarChar, 100)
		cmd.Parameters(FIELD_SYSNOTES).Value = _sysNotes.CurrentValue

		' Receives the stored procedure's RETURN value. Update copies it into SysUserId after
		' execution.
		cmd.Parameters.Add("ReturnValue", SqlDbType.Int)
		cmd.Parameters("ReturnValue").Direction = ParameterDirection.ReturnValue
	End Sub

	''' <summary>
	''' Same column list and sizes as InitAddParameters, plus the key, which identifies the row to
	''' change. No return value is read for updates.
	''' </summary>
	Private Sub InitUpdateParameters(ByVal cmd As SqlCommand)
		cmd.Parameters.Add(FIELD_SYSUSERID, SqlDbType.Int)
		cmd.Parameters(FIELD_SYSUSERID).Value = _sysUserId.CurrentValue
		cmd.Parameters.Add(FIELD_USERNAME, SqlDbType.VarChar, 30)
		cmd.Parameters(FIELD_USERNAME).Value = _username.CurrentValue
		cmd.Parameters.Add(FIELD_FIRSTNAME, SqlDbType.VarChar, 50)
		cmd.Parameters(FIELD_FIRSTNAME).Value = _firstName.CurrentValue
		cmd.Parameters.Add(FIELD_LASTNAME, SqlDbType.VarChar, 50)
		cmd.Parameters(FIELD_LASTNAME).Value = _lastName.CurrentValue
		cmd.Parameters.Add(FIELD_MIDDLENAME, SqlDbType.VarChar, 50)
		cmd.Parameters(FIELD_MIDDLENAME).Value = _middleName.CurrentValue
		cmd.Parameters.Add(FIELD_SHORTNAME, SqlDbType.VarChar, 20)
		cmd.Parameters(FIELD_SHORTNAME).Value = _shortName.CurrentValue
		cmd.Parameters.Add(FIELD_DISPLAYNAME, SqlDbType.VarChar, 50)
		cmd.Parameters(FIELD_DISPLAYNAME).Value = _displayName.CurrentValue
		cmd.Parameters.Add(FIELD_DESCRIPTION, SqlDbType.VarChar, 100)
		cmd.Parameters(FIELD_DESCRIPTION).Value = _description.CurrentValue
		cmd.Parameters.Add(FIELD_GENDER, SqlDbType.VarChar, 1)
		cmd.Parameters(FIELD_GENDER).Value = _gender.CurrentValue
		cmd.Parameters.Add(FIELD_PHONENO, SqlDbType.VarChar, 30)
		cmd.Parameters(FIELD_PHONENO).Value = _phoneNo.CurrentValue
		cmd.Parameters.Add(FIELD_MOBILENO, SqlDbType.VarChar, 30)
		cmd.Parameters(FIELD_MOBILENO).Value = _mobileNo.CurrentValue
		cmd.Parameters.Add(FIELD_FAXNO, SqlDbType.VarChar, 30)
		cmd.Parameters(FIELD_FAXNO).Value = _faxNo.CurrentValue
		cmd.Parameters.Add(FIELD_WEBURL, SqlDbType.VarChar, 100)
		cmd.Parameters(FIELD_WEBURL).Value = _webUrl.CurrentValue
		cmd.Parameters.Add(FIELD_EMAILADDRESS, SqlDbType.VarChar, 60)
		cmd.Parameters(FIELD_EMAILADDRESS).Value = _emailAddress.CurrentValue
		cmd.Parameters.Add(FIELD_JOBTITLE, SqlDbType.VarChar, 60)
		cmd.Parameters(FIELD_JOBTITLE).Value = _jobTitle.CurrentValue
		cmd.Parameters.Add(FIELD_DEPARTMENT, SqlDbType.VarChar, 50)
		cmd.Parameters(FIELD_DEPARTMENT).Value = _department.CurrentValue
		cmd.Parameters.Add(FIELD_COMPANYNAME, SqlDbType.VarChar, 50)
		cmd.Parameters(FIELD_COMPANYNAME).Value = _companyName.CurrentValue
		cmd.Parameters.Add(FIELD_MANAGERID, SqlDbType.Int)
		cmd.Parameters(FIELD_MANAGERID).Value = _managerId.CurrentValue
		cmd.Parameters.Add(FIELD_DATECREATED, SqlDbType.DateTime)
		cmd.Parameters(FIELD_DATECREATED).Value = _dateCreated.CurrentValue
		cmd.Parameters.Add(FIELD_CREATEDBY, SqlDbType.VarChar, 30)
		cmd.Parameters(FIELD_CREATEDBY).Value = _createdBy.CurrentValue
		cmd.Parameters.Add(FIELD_DATEMODIFIED, SqlDbType.DateTime)
		cmd.Parameters(FIELD_DATEMODIFIED).Value = _dateModified.CurrentValue
		cmd.Parameters.Add(FIELD_MODIFIEDBY, SqlDbType.VarChar, 30)
		cmd.Parameters(FIELD_MODIFIEDBY).Value = _modifiedBy.CurrentValue
		cmd.Parameters.Add(FIELD_NOTES, SqlDbType.VarChar, 100)
		cmd.Parameters(FIELD_NOTES).Value = _notes.CurrentValue
		cmd.Parameters.Add(FIELD_SYSNOTES, SqlDbType.VarChar, 100)
		cmd.Parameters(FIELD_SYSNOTES).Value = _sysNotes.CurrentValue
	End Sub

	''' <summary>
	''' A delete needs only the key. For an object that was never inserted, that key is still the
	''' default 0.
	''' </summary>
	Private Sub InitDeleteParameters(ByVal cmd As SqlCommand)
		cmd.Parameters.Add(FIELD_SYSUSERID, SqlDbType.Int)
		cmd.Parameters(FIELD_SYSUSERID).Value = _sysUserId.CurrentValue
	End Sub

#End Region
End Class 'end of PersistentSysUser

End Namespace
