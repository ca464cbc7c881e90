' Maps one row of the SysRole table onto a persistent object that holds each of its eight columns
' in a DataField with a current and an original value. Populate fills the fields from a data
' reader and marks the object Unchanged. Property setters change current values and report a
' Modified state. Update then picks the insert, update or delete stored procedure from the row
' state, and validates first for insert and update. The constructor registers the fields in the
' _fields collection that ValidateField walks, then applies defaults. Commands run on the active
' connection and transaction of _serverConnection.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Reflection

Imports Obtaza.Data.Core
Imports Obtaza.CodeBase

Namespace Security

    Public Class PersistentSysRole
        Inherits BaseDataObject

#Region " DAL Class "

        ''' <summary>
        ''' Copies each non-null column of the reader's current row into both the current and
        ''' original value of its field, so a freshly loaded object has no field-level differences.
        ''' A DBNull column keeps the value SetDefaults gave it, for example an empty string for
        ''' RoleName. Every column named by the FIELD_ constants must be present in the reader, or
        ''' the lookup by name throws.
        ''' </summary>
        Protected Overrides Sub Populate(ByVal reader As System.Data.SqlClient.SqlDataReader)
            If Not IsDBNull(reader.Item(FIELD_SYSROLEID)) Then
                With _sysRoleID
                    .CurrentValue = reader.Item(FIELD_SYSROLEID)
                    .OriginalValue = reader.Item(FIELD_SYSROLEID)
                End With
            End If

            If Not IsDBNull(reader.Item(FIELD_ROLENAME)) Then
                With _roleName
                    .CurrentValue = reader.Item(FIELD_ROLENAME)
                    .OriginalValue = reader.Item(FIELD_ROLENAME)
                End With
            End If

            If Not IsDBNull(reader.Item(FIELD_DESCRIPTION)) Then
                With _description
                    .CurrentValue = reader.Item(FIELD_DESCRIPTION)
                    .OriginalValue = reader.Item(FIELD_DESCRIPTION)
                End With
            End If

            If Not IsDBNull(reader.Item(FIELD_BUILTIN)) Then
                With _builtIn
                    .CurrentValue = reader.Item(FIELD_BUILTIN)
                    .OriginalValue = reader.Item(FIELD_BUILTIN)
                End With
            End If

            If Not IsDBNull(reader.Item(FIELD_ENABLED)) Then
                With _enabled
                    .CurrentValue = reader.Item(FIELD_ENABLED)
                    .OriginalValue = reader.Item(FIELD_ENABLED)
                End With
            End If

            If Not IsDBNull(reader.Item(FIELD_DATECREATED)) Then
                With _dateCreated
                    .CurrentValue = reader.Item(FIELD_DATECREATED)
                    .OriginalValue = reader.Item(FIELD_DATECREATED)
                End With
            End If

            If Not IsDBNull(reader.Item(FIELD_CREATEDBY)) Then
                With _createdBy
                    .CurrentValue = reader.Item(FIELD_CREATEDBY)
                    .OriginalValue = reader.Item(FIELD_CREATEDBY)
                End With
            End If

            If Not IsDBNull(reader.Item(FIELD_RECORDTIMESTAMP)) Then
                With _recordTimeStamp
                    .CurrentValue = reader.Item(FIELD_RECORDTIMESTAMP)
                    .OriginalValue = reader.Item(FIELD_RECORDTIMESTAMP)
                End With
            End If

            ' Set last, after all fields are loaded, so Update treats the loaded row as needing no
            ' write until a setter changes it.
            _dataRowState = DataRowState.Unchanged

        End Sub


        ''' <summary>
        ''' Writes pending changes through one stored procedure chosen by the row state. Added runs
        ''' sysrole_Insert, Modified runs sysrole_Update and Deleted runs sysrole_DeleteByDbKey. The
        ''' delete skips validation because it sends only the key.
        ''' </summary>
        Public Overrides Sub Update()

            ' An unchanged object makes no round trip to the server.
            If _dataRowState = System.Data.DataRowState.Unchanged Then Exit Sub

            Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand

            cmd.Connection = _serverConnection.ActiveConnection
            cmd.CommandType = CommandType.StoredProcedure
            ' Joining the active transaction lets this write commit or roll back together with
            ' other work on the same server connection.
            cmd.Transaction = _serverConnection.ActiveTransaction

            If _dataRowState = DataRowState.Added Then
                ' Validation runs before any parameter is built. A validation exception therefore
                ' leaves the row state as it was, and nothing is sent to the database.
                ValidateField()
                cmd.CommandText = "sysrole_Insert"
                InitAddParameters(cmd)

            ElseIf _dataRowState = DataRowState.Modified Then
                ValidateField()
                cmd.CommandText = "sysrole_Update"
                InitUpdateParameters(cmd)

            ElseIf _dataRowState = DataRowState.Deleted Then
                cmd.CommandText = "sysrole_DeleteByDbKey"
                InitDeleteParameters(cmd)

            End If

            ' If the procedure throws, the exception escapes before the state reset below. The
            ' object stays Added, Modified or Deleted, so Update can be called again.
            cmd.ExecuteNonQuery()

            If _dataRowState = DataRowState.Added Then
                ' The insert procedure's return value becomes the new key, and copying it to the
                ' original value keeps the key from looking changed. Example: a return value of 12
                ' makes SysRoleID 12 for later updates and deletes.
                _sysRoleID.CurrentValue = cmd.Parameters("ReturnValue").Value
                _sysRoleID.OriginalValue = _sysRoleID.CurrentValue
            End If

            ' Reached only after a successful execute. A deleted object also ends up Unchanged
            ' here.
            _dataRowState = DataRowState.Unchanged

        End Sub

        '* Name: OnAddingDataFieldToCollection
        '* Inputs: DataField field
        '* Returns: Void
        '* Description:  A method to add a field to the collection
        '* Logic:  Does a simple collection add

        Protected Overridable Sub OnAddingDataFieldToCollection(ByVal field As DataField)
            ' Overridable hook, so a subclass can act on each field as it is registered.
            _fields.Add(field)
        End Sub

        '* Name: InitializeDataFieldCollection
        '* Inputs: None
        '* Returns: Void
        '* Description:  A method to populate the collection
        '* Logic:  A method to populate the collection
        '* Maintenance:
        '- Add new fields to the end of the list

        Protected Sub InitializeDataFieldCollection()
            ' ValidateField walks the fields in this registration order, so its exceptions are
            ' listed in this order too.
            OnAddingDataFieldToCollection(_sysRoleID)
            OnAddingDataFieldToCollection(_roleName)
            OnAddingDataFieldToCollection(_description)
            OnAddingDataFieldToCollection(_builtIn)
            OnAddingDataFieldToCollection(_enabled)
            OnAddingDataFieldToCollection(_dateCreated)
            OnAddingDataFieldToCollection(_createdBy)
            OnAddingDataFieldToCollection(_recordTimeStamp)
        End Sub

        '* Name: ValidateField
        '* Inputs: None
        '* Returns: None
        '* Description:  Checks for nulls and data overflows
        '* Algorithm: A generic algorithm to traverse the collection and report any missing or 
        '* over sized fields

        Protected Overridable Sub ValidateField()
            ' Collects every problem instead of stopping at the first, so the caller gets all
            ' failing fields in one exception.
            Dim errorDetected As Boolean = False
            Dim dataExceptions As New System.Collections.Generic.List(Of AvDataException)

            For Each field As DataField In _fields
                If Not field.Nullable Then
                    If field.DataType Is GetType(System.String) Then
                        ' Convert.ToString turns Nothing into an empty string, and Trim removes
                        ' whitespace. Nothing, an empty string and a string of spaces therefore
                        ' all count as missing.
                        If Convert.ToString(field.CurrentValue).Trim = String.Empty Then
                            errorDetected = True
                            dataExceptions.Add(New AvMissingDataException(field))
                        End If
                    ElseIf field.DataType Is GetType(System.DateTime) Then
                        ' MinValue is the default that SetDefaults gives DateCreated, so a new
                        ' role whose DateCreated was never set fails here.
                        If MyDateTime.IsMinValue(CDate(field.CurrentValue)) Then
                            errorDetected = True
                            dataExceptions.Add(New AvInvalidDataException(field))
                        End If
                    End If
                End If

                ' The length check applies to every string field, nullable or not. Example: a
                ' 31-character RoleName exceeds MaxLength 30 and is reported as an overflow. A
                ' RoleName of 31 spaces is reported both as missing and as an overflow.
                If field.DataType Is GetType(System.String) Then
                    If Convert.ToString(field.CurrentValue).Length > field.MaxLength Then
                        errorDetected = True
                        dataExceptions.Add(New AvDataOverflowException(field))
                    End If
                End If
            Next

            If errorDetected Then
                ' Boolean and integer fields are never checked, so BuiltIn, Enabled and SysRoleID
                ' cannot cause this exception.
                Throw New AvValidationException("Update", TABLE_NAME, dataExceptions)
            End If

        End Sub

        '* Name: SetDefaults
        '* Inputs: None
        '* Returns: None
        '* Description:  Initializes a new persistent object with default values
        '* Maintenance: 
        '- Please respect the order of the fields

        Private Sub SetDefaults()

            ' Parent SysRole
            With _sysRoleID
                ' Zero marks an unsaved row. After a successful insert, Update replaces it with
                ' the returned key.
                .CurrentValue = 0
                ' Each default sets the current and original values equal, so a new object starts
                ' with no field-level differences.
                .OriginalValue = .CurrentValue
                .Nullable = False
                .IsIdentity = True

            End With

            ' Parent SysRole
            With _roleName
                ' The empty defaults for RoleName, Description and CreatedBy all fail
                ' ValidateField, as does the MinValue DateCreated. Each of these must be assigned
                ' before a new role can be inserted.
                .CurrentValue = String.Empty
                .OriginalValue = .CurrentValue
                .Nullable = False

                ' Keep this limit equal to the VarChar size of 30 used for RoleName in
                ' InitAddParameters and InitUpdateParameters.
                .MaxLength = 30

            End With

            ' Parent SysRole
            With _description
                .CurrentValue = String.Empty
                .OriginalValue = .CurrentValue
                .Nullable = False

                ' Keep this limit equal to the VarChar size of 100 used for Description in both
                ' parameter builders.
                .MaxLength = 100

            End With

            ' Parent SysRole
            With _builtIn
                .CurrentValue = False
                .OriginalValue = .CurrentValue
                .Nullable = False

            End With

            ' Parent SysRole
            With _enabled
                .CurrentValue = False
                .OriginalValue = .CurrentValue
                .Nullable = False

            End With

            ' Parent SysRole
            With _dateCreated
                .CurrentValue = MyDateTime.MinValue
                .OriginalValue = .CurrentValue
                .Nullable = False

            End With

            ' Parent SysRole
            With _createdBy
                .CurrentValue = String.Empty
                .OriginalValue = .CurrentValue
                .Nullable = False

                .MaxLength = 30

            End With

            ' Parent SysRole
            With _recordTimeStamp
                ' Taken at construction. The insert ignores it and sends its own Date.Now, and the
                ' update does not send it at all.
                .CurrentValue = Date.Now
                .OriginalValue = .CurrentValue

            End With


        End Sub

        '* Name: InitAddParameters
        '* Inputs: command
        '* Returns: None
        '* Description: Initializes parameters for the insert stored procedure
        '* Maintenance: 
        '- Please respect the order of the fields

        Private Sub InitAddParameters(ByVal cmd As SqlClient.SqlCommand)

            ' Parent SysRole

            cmd.Parameters.Add(FIELD_ROLENAME, SqlDbType.VarChar, 30)
            ' No SysRoleID parameter is added, because the key comes back from the procedure's
            ' return value.
            cmd.Parameters(FIELD_ROLENAME).Value = _roleName.CurrentValue

            cmd.Parameters.Add(FIELD_DESCRIPTION, SqlDbType.VarChar, 100)
            cmd.Parameters(FIELD_DESCRIPTION).Value = _description.CurrentValue

            cmd.Parameters.Add(FIELD_BUILTIN, SqlDbType.Bit)
            cmd.Parameters(FIELD_BUILTIN).Value = _builtIn.CurrentValue

            cmd.Parameters.Add(FIELD_ENABLED, SqlDbType.Bit)
            cmd.Parameters(FIELD_ENABLED).Value = _enabled.CurrentValue

            cmd.Parameters.Add(FIELD_DATECREATED, SqlDbType.DateTime)
            cmd.Parameters(FIELD_DATECREATED).Value = _dateCreated.CurrentValue

            cmd.Parameters.Add(FIELD_CREATEDBY, SqlDbType.VarChar, 30)
            cmd.Parameters(FIELD_CREATEDBY).Value = _createdBy.CurrentValue

            cmd.Parameters.Add(FIELD_RECORDTIMESTAMP, SqlDbType.DateTime)
            ' The field's value is not used here; the parameter gets the time of the insert
            ' itself.
            cmd.Parameters(FIELD_RECORDTIMESTAMP).Value = Date.Now

            cmd.Parameters.Add("ReturnValue", SqlDbType.Int)
            ' A ReturnValue parameter receives the procedure's RETURN value, which Update reads
            ' back as the new SysRoleID.
            cmd.Parameters("ReturnValue").Direction = ParameterDirection.ReturnValue

        End Sub

        '* Name: InitUpdateParameters
        '* Inputs: command
        '* Returns: None
        '* Description:  Initializes parameters for the update stored procedure
        '* Maintenance: 
        '- Please respect the order of the fields

        Private Sub InitUpdateParameters(ByVal cmd As SqlClient.SqlCommand)
            ' Parent SysRole

            cmd.Parameters.Add(FIELD_SYSROLEID, SqlDbType.Int)
            ' The key identifies the row to update. RecordTimeStamp is not among these parameters.
            cmd.Parameters(FIELD_SYSROLEID).Value = _sysRoleID.CurrentValue

            cmd.Parameters.Add(FIELD_ROLENAME, SqlDbType.VarChar, 30)
            cmd.Parameters(FIELD_ROLENAME).Value = _roleName.CurrentValue

            cmd.Parameters.Add(FIELD_DESCRIPTION, SqlDbType.VarChar, 100)
            cmd.Parameters(FIELD_DESCRIPTION).Value = _description.CurrentValue

            cmd.Parameters.Add(FIELD_BUILTIN, SqlDbType.Bit)
            cmd.Parameters(FIELD_BUILTIN).Value = _builtIn.CurrentValue

            cmd.Parameters.Add(FIELD_ENABLED, SqlDbType.Bit)
            cmd.Parameters(FIELD_ENABLED).Value = _enabled.CurrentValue

            cmd.Parameters.Add(FIELD_DATECREATED, SqlDbType.DateTime)
            cmd.Parameters(FIELD_DATECREATED).Value = _dateCreated.CurrentValue

            cmd.Parameters.Add(FIELD_CREATEDBY, SqlDbType.VarChar, 30)
            cmd.Parameters(FIELD_CREATEDBY).Value = _createdBy.CurrentValue

        End Sub

        '* Name: InitDeleteParameters
        '* Inputs: command
        '* Returns: None
        '* Description: Initializes parameters for the delete stored procedure
        '* Maintenance: 
        '- Please respect the order of the fields

        Private Sub InitDeleteParameters(ByVal cmd As SqlClient.SqlCommand)
            ' Parent SysRole

            cmd.Parameters.Add(FIELD_SYSROLEID, SqlDbType.Int)
            ' Only the key is sent, matching the collection's Delete, which calls the same
            ' procedure with the same parameter name.
            cmd.Parameters(FIELD_SYSROLEID).Value = _sysRoleID.CurrentValue

        End Sub

#End Region


#Region " Class Members "

        ''' <summary>
        ''' The brackets let the name go straight into SQL text, as the collection's Select does. It
        ''' is also the table name that ValidateField reports.
        ''' </summary>
        Public Const TABLE_NAME As String = "[SysRole]"

        ''' <summary>
        ''' Each FIELD_ constant serves as the reader column name, the stored procedure parameter
        ''' name and the DataField name. Renaming one affects all three.
        ''' </summary>
        Public Const FIELD_SYSROLEID As String = "SysRoleID"
        Public Const FIELD_ROLENAME As String = "RoleName"
        Public Const FIELD_DESCRIPTION As String = "Description"
        Public Const FIELD_BUILTIN As String = "BuiltIn"
        Public Const FIELD_ENABLED As String = "Enabled"
        Public Const FIELD_DATECREATED As String = "DateCreated"
        Public Const FIELD_CREATEDBY As String = "CreatedBy"
        Public Const FIELD_RECORDTIMESTAMP As String = "RecordTimeStamp"

        ''' <summary>
        ''' Each field is built with its column name and .NET type. ValidateField branches on that
        ''' type, so only the String and DateTime fields are validated.
        ''' </summary>
        Protected _sysRoleID As New DataField(FIELD_SYSROLEID, GetType(System.Int32), True)
        Protected _roleName As New DataField(FIELD_ROLENAME, GetType(System.String), False)
        Protected _description As New DataField(FIELD_DESCRIPTION, GetType(System.String), False)
        Protected _builtIn As New DataField(FIELD_BUILTIN, GetType(System.Boolean), False)
        Protected _enabled As New DataField(FIELD_ENABLED, GetType(System.Boolean), False)
        Protected _dateCreated As New DataField(FIELD_DATECREATED, GetType(System.DateTime), False)
        Protected _createdBy As New DataField(FIELD_CREATEDBY, GetType(System.String), False)
        Protected _recordTimeStamp As New DataField(FIELD_RECORDTIMESTAMP, GetType(System.DateTime), False)

#End Region

#Region " Construction "

        ''' <summary>
        ''' Fields are registered first and then given defaults. Both steps act on the same
        ''' DataField instances, so the collection sees the default values.
        ''' </summary>
        Public Sub New()
            InitializeDataFieldCollection()
            SetDefaults()
        End Sub

#End Region

#Region " Public Properties "

        Public Property SysRoleID() As Integer
            Get
                Return _sysRoleID.CurrentValue
            End Get
            Set(ByVal Value As Integer)

                ' The state change is reported only when the value differs, but IsDirty is set on
                ' every assignment, even one that repeats the current value. Changing the key of a
                ' loaded row marks it Modified, and sysrole_Update then receives the new key
                ' value.
                If _sysRoleID.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_SYSROLEID)

                _sysRoleID.CurrentValue = Value
                _sysRoleID.IsDirty = True
            End Set
        End Property

        Public Property RoleName() As String
            Get
                Return _roleName.CurrentValue
            End Get
            Set(ByVal Value As String)

                ' CurrentValue is an Object, so this comparison and the getter's return rely on
                ' late-bound conversion to String.
                If _roleName.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_ROLENAME)

                _roleName.CurrentValue = Value
                _roleName.IsDirty = True
            End Set
        End Property

        Public Property Description() As String
            Get
                Return _description.CurrentValue
            End Get
            Set(ByVal Value As String)

                If _description.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_DESCRIPTION)

                _description.CurrentValue = Value
                _description.IsDirty = True
            End Set
        End Property

        Public Property BuiltIn() As Boolean
            Get
                Return _builtIn.CurrentValue
            End Get
            Set(ByVal Value As Boolean)

                ' Setting BuiltIn to its current value leaves the row state alone but still marks
                ' the field dirty.
                If _builtIn.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_BUILTIN)

                _builtIn.CurrentValue = Value
                _builtIn.IsDirty = True
            End Set
        End Property

        Public Property Enabled() As Boolean
            Get
                Return _enabled.CurrentValue
            End Get
            Set(ByVal Value As Boolean)

                If _enabled.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_ENABLED)

                _enabled.CurrentValue = Value
                _enabled.IsDirty = True
            End Set
        End Property

        Public Property DateCreated() As Date
            Get
                Return _dateCreated.CurrentValue
            End Get
            Set(ByVal Value As Date)

                ' DateCreated must hold a value other than MinValue before Update, or validation
                ' fails.
                If _dateCreated.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_DATECREATED)

                _dateCreated.CurrentValue = Value
                _dateCreated.IsDirty = True
            End Set
        End Property

        Public Property CreatedBy() As String
            Get
                Return _createdBy.CurrentValue
            End Get
            Set(ByVal Value As String)

                If _createdBy.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_CREATEDBY)

                _createdBy.CurrentValue = Value
                _createdBy.IsDirty = True
            End Set
        End Property

        Public Property RecordTimeStamp() As Date
            Get
                Return _recordTimeStamp.CurrentValue
            End Get
            Set(ByVal Value As Date)

                ' RecordTimeStamp can be set and then marks the row Modified, yet neither the
                ' insert nor the update sends its value.
                If _recordTimeStamp.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_RECORDTIMESTAMP)

                _recordTimeStamp.CurrentValue = Value
                _recordTimeStamp.IsDirty = True
            End Set
        End Property

#End Region


    End Class

End Namespace
