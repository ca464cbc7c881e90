' Maps one row of the [SysFieldSetting] table to an object with typed properties, tracking each
' column in a DataField that keeps current and original values, a dirty flag, nullability and a
' maximum length. The constructor registers the fields in _fields and then applies defaults.
' Populate fills them from a reader and marks the row Unchanged, while each setter that changes a
' value marks the row Modified. Update then picks the insert, update or delete stored procedure
' from the row state, validates first for insert and update, and runs the command on the shared
' connection and transaction.
Namespace Windows.Forms

    Public Class PersistentSysFieldSetting
        Inherits Obtaza.Data.Core.BaseDataObject

        ''' <summary>
        ''' Also used as the collection's table name and in validation exceptions.
        ''' </summary>
        Public Const TABLE_NAME As String = "[SysFieldSetting]"
        ''' <summary>
        ''' These column names double as reader column names and as stored procedure parameter
        ''' names, so a rename here must match the database.
        ''' </summary>
        Public Const FIELD_SYSFIELDSETTINGID As String = "SysFieldSettingID"
        Public Const FIELD_TABLENAME As String = "TableName"
        Public Const FIELD_FIELDNAME As String = "FieldName"
        Public Const FIELD_USERLABEL As String = "UserLabel"
        Public Const FIELD_PREFERREDWIDTH As String = "PreferredWidth"
        Public Const FIELD_VISIBLEINDEX As String = "VisibleIndex"
        Public Const FIELD_RECORDTIMESTAMP As String = "RecordTimeStamp"

        ''' <summary>
        ''' The DataType given to each field decides which ValidateField checks apply: String and
        ''' DateTime fields are checked, while the Int64 and Int32 fields are not.
        ''' </summary>
        Protected _sysFieldSettingID As New Obtaza.Data.Core.DataField(FIELD_SYSFIELDSETTINGID, GetType(Int64), True)
        Protected _tableName As New Obtaza.Data.Core.DataField(FIELD_TABLENAME, GetType(String), False)
        Protected _fieldName As New Obtaza.Data.Core.DataField(FIELD_FIELDNAME, GetType(String), False)
        Protected _userLabel As New Obtaza.Data.Core.DataField(FIELD_USERLABEL, GetType(String), False)
        Protected _preferredWidth As New Obtaza.Data.Core.DataField(FIELD_PREFERREDWIDTH, GetType(Int32), False)
        Protected _visibleIndex As New Obtaza.Data.Core.DataField(FIELD_VISIBLEINDEX, GetType(Int32), False)
        Protected _recordTimeStamp As New Obtaza.Data.Core.DataField(FIELD_RECORDTIMESTAMP, GetType(DateTime), False)

        ''' <summary>
        ''' Initializes a new instance of PersistentSysFieldSetting.
        ''' </summary>
        Public Sub New()
            ' Fields are registered before defaults are applied; ValidateField walks _fields, so a
            ' field left out of InitializeDataFieldCollection is never validated.
            InitializeDataFieldCollection()
            SetDefaults()
        End Sub
        

        Public Property SysFieldSettingID() As Int64
            Get
                Return CType(_sysFieldSettingID.CurrentValue, Int64)
            End Get
            Set(ByVal Value As Int64)
                ' The row is marked Modified only when the value differs, but IsDirty is set on
                ' every assignment, so writing back the same value dirties the field without
                ' changing the row state.
                If _sysFieldSettingID.CurrentValue <> value Then DataStateChanged(DataRowState.Modified, FIELD_SYSFIELDSETTINGID)
                _sysFieldSettingID.CurrentValue = value
                _sysFieldSettingID.IsDirty = True
            End Set
        End Property
        Public Property TableName() As String
            Get
                Return CType(_tableName.CurrentValue, String)
            End Get
            Set(ByVal Value As String)
                If _tableName.CurrentValue <> value Then DataStateChanged(DataRowState.Modified, FIELD_TABLENAME)
                _tableName.CurrentValue = value
                _tableName.IsDirty = True
            End Set
        End Property
        Public Property FieldName() As String
            Get
                Return CType(_fieldName.CurrentValue, String)
            End Get
            Set(ByVal Value As String)
                If _fieldName.CurrentValue <> value Then DataStateChanged(DataRowState.Modified, FIELD_FIELDNAME)
                _fieldName.CurrentValue = value
                _fieldName.IsDirty = True
            End Set
        End Property
        Public Property UserLabel() As String
            Get
                Return CType(_userLabel.CurrentValue, String)
            End Get
            Set(ByVal Value As String)
                If _userLabel.CurrentValue <> value Then DataStateChanged(DataRowState.Modified, FIELD_USERLABEL)
                _userLabel.CurrentValue = value
                _userLabel.IsDirty = True
            End Set
        End Property
        Public Property PreferredWidth() As Int32
            Get
                Return CType(_preferredWidth.CurrentValue, Int32)
            End Get
            Set(ByVal Value As Int32)
                If _preferredWidth.CurrentValue <> value Then DataStateChanged(DataRowState.Modified, FIELD_PREFERREDWIDTH)
                _preferredWidth.CurrentValue = value
                _preferredWidth.IsDirty = True
            End Set
        End Property
        Public Property VisibleIndex() As Int32
            Get
                Return CType(_visibleIndex.CurrentValue, Int32)
            End Get
            Set(ByVal Value As Int32)
                If _visibleIndex.CurrentValue <> value Then DataStateChanged(DataRowState.Modified, FIELD_VISIBLEINDEX)
                _visibleIndex.CurrentValue = value
                _visibleIndex.IsDirty = True
            End Set
        End Property
        Public Property RecordTimeStamp() As DateTime
            Get
                Return CType(_recordTimeStamp.CurrentValue, DateTime)
            End Get
            Set(ByVal Value As DateTime)
                If _recordTimeStamp.CurrentValue <> value Then DataStateChanged(DataRowState.Modified, FIELD_RECORDTIMESTAMP)
                _recordTimeStamp.CurrentValue = value
                _recordTimeStamp.IsDirty = True
            End Set
        End Property

        ''' <summary>
        ''' Only non-null columns overwrite a field, and each such column sets current and original
        ''' together. A NULL column leaves the field at its previous value, which for a new object
        ''' is the value from SetDefaults. Every column must be present in the reader, since
        ''' indexing a SqlDataReader by a missing name throws.
        ''' </summary>
        Protected Overrides Sub Populate(ByVal reader As System.Data.SqlClient.SqlDataReader)

            If Not IsDBNull(reader(FIELD_SYSFIELDSETTINGID)) Then
                _sysFieldSettingID.CurrentValue = reader(FIELD_SYSFIELDSETTINGID)
                _sysFieldSettingID.OriginalValue = reader(FIELD_SYSFIELDSETTINGID)
            End If
            If Not IsDBNull(reader(FIELD_TABLENAME)) Then
                _tableName.CurrentValue = reader(FIELD_TABLENAME)
                _tableName.OriginalValue = reader(FIELD_TABLENAME)
            End If
            If Not IsDBNull(reader(FIELD_FIELDNAME)) Then
                _fieldName.CurrentValue = reader(FIELD_FIELDNAME)
                _fieldName.OriginalValue = reader(FIELD_FIELDNAME)
            End If
            If Not IsDBNull(reader(FIELD_USERLABEL)) Then
                _userLabel.CurrentValue = reader(FIELD_USERLABEL)
                _userLabel.OriginalValue = reader(FIELD_USERLABEL)
            End If
            If Not IsDBNull(reader(FIELD_PREFERREDWIDTH)) Then
                _preferredWidth.CurrentValue = reader(FIELD_PREFERREDWIDTH)
                _preferredWidth.OriginalValue = reader(FIELD_PREFERREDWIDTH)
            End If
            If Not IsDBNull(reader(FIELD_VISIBLEINDEX)) Then
                _visibleIndex.CurrentValue = reader(FIELD_VISIBLEINDEX)
                _visibleIndex.OriginalValue = reader(FIELD_VISIBLEINDEX)
            End If
            If Not IsDBNull(reader(FIELD_RECORDTIMESTAMP)) Then
                _recordTimeStamp.CurrentValue = reader(FIELD_RECORDTIMESTAMP)
                _recordTimeStamp.OriginalValue = reader(FIELD_RECORDTIMESTAMP)
            End If

            ' Set last so that the assignments above, which bypass the setters, leave the row
            ' clean and Update skips it until a property changes.
            _dataRowState = DataRowState.Unchanged
        End Sub

        ''' <summary>
        ''' Updates the database using the row state to determine the
        ''' appropriate stored procedure to call.
        ''' </summary>
        Public Overrides Sub Update()
            Dim command As SqlClient.SqlCommand

            ' A clean row issues no command at all.
            If _dataRowState = DataRowState.Unchanged Then Exit Sub

            command = New SqlClient.SqlCommand
            ' Runs on the shared connection's active connection and transaction, so the write
            ' commits or rolls back together with anything else using that transaction.
            command.Connection = DirectCast(_serverConnection.ActiveConnection, SqlClient.SqlConnection)
            command.CommandType = CommandType.StoredProcedure
            command.Transaction = _serverConnection.ActiveTransaction

            If _dataRowState = DataRowState.Added Then
                ' Validation runs before the command is built; if it throws, the row state is
                ' untouched and the caller can correct the values and call Update again.
                Me.ValidateField()
                command.CommandText = "sysfieldsetting_Insert"
                Me.InitAddParameters(command)
            ElseIf _dataRowState = DataRowState.Modified Then
                Me.ValidateField()
                command.CommandText = "sysfieldsetting_Update"
                Me.InitUpdateParameters(command)
            ElseIf _dataRowState = DataRowState.Deleted Then
                ' Deletion skips validation, since only the key is sent.
                command.CommandText = "sysfieldsetting_DeleteByDbKey"
                Me.InitDeleteParameters(command)
            End If
            command.ExecuteNonQuery()

            ' Reached only after ExecuteNonQuery returns; a database error leaves the row state as
            ' it was.
            _dataRowState = DataRowState.Unchanged

        End Sub

        ''' <summary>
        ''' Overridable hook between declaring a field and adding it to _fields; an override that
        ''' does not add the field leaves it out of validation.
        ''' </summary>
        Protected Overridable Sub OnAddingDataFieldToCollection(ByVal [field] As Obtaza.Data.Core.DataField)
            _fields.Add([field])
        End Sub

        Protected Sub InitializeDataFieldCollection()

            OnAddingDataFieldToCollection(_sysFieldSettingID)
            OnAddingDataFieldToCollection(_tableName)
            OnAddingDataFieldToCollection(_fieldName)
            OnAddingDataFieldToCollection(_userLabel)
            OnAddingDataFieldToCollection(_preferredWidth)
            OnAddingDataFieldToCollection(_visibleIndex)
            OnAddingDataFieldToCollection(_recordTimeStamp)
        End Sub

        Protected Overridable Sub ValidateField()

            Dim exceptions As System.Collections.Generic.List(Of Obtaza.Data.Core.AvDataException)
            Dim bExceptionFound As Boolean = False
            Dim field As Obtaza.Data.Core.DataField

            'Collect all exceptions - don't throw exception until all field
            'are tested. (Don't want to put user in loop of Fix Field Value-Try Again-Error-Fix Field-Try Again...)
            exceptions = New System.Collections.Generic.List(Of Obtaza.Data.Core.AvDataException)
            For Each field In _fields
                ' Non-nullable strings fail when empty after trimming, and non-nullable DateTime
                ' fields fail at the minimum date; other types pass. For example, a TableName of
                ' 31 spaces yields both an AvMissingDataException here and an
                ' AvDataOverflowException below, because trimming applies only to the emptiness
                ' test.
                If Not field.Nullable Then
                    If field.DataType Is GetType(String) Then
                        If field.CurrentValue.ToString.Trim = String.Empty Then
                            bExceptionFound = True
                            exceptions.Add(New Obtaza.Data.Core.AvMissingDataException(field))
                        End If
                    ElseIf field.DataType Is GetType(DateTime) Then
                        If Obtaza.CodeBase.MyDateTime.IsMinValue(CDate(field.CurrentValue)) Then
                            bExceptionFound = True
                            exceptions.Add(New Obtaza.Data.Core.AvInvalidDataException(field))
                        End If
                    End If
                End If
                ' The length check applies to every string field, nullable or not, against the
                ' MaxLength set in SetDefaults: a 51-character UserLabel exceeds 50 and is
                ' rejected.
                If field.DataType Is GetType(String) AndAlso field.CurrentValue.ToString.Length > field.MaxLength Then
                    bExceptionFound = True
                    exceptions.Add(New Obtaza.Data.Core.AvDataOverflowException(field))
                End If
            Next
            If bExceptionFound Then
                ' The operation name passed is "Update" for inserts as well as updates.
                Throw New Obtaza.Data.Core.AvValidationException("Update", TABLE_NAME, exceptions)
            End If

        End Sub

        Private Sub SetDefaults()
            ' The key starts as Nothing; ValidateField does not check Int64 fields, so an insert
            ' proceeds with whatever key value is current.
            _sysFieldSettingID.CurrentValue = Nothing
            _sysFieldSettingID.OriginalValue = _sysFieldSettingID.CurrentValue
            _sysFieldSettingID.Nullable = False

            _tableName.CurrentValue = String.Empty
            _tableName.OriginalValue = _tableName.CurrentValue
            _tableName.Nullable = False
            ' These lengths match the VarChar sizes given to the parameters in InitAddParameters
            ' and InitUpdateParameters (30, 30, 50), so change them together.
            _tableName.MaxLength = 30

            _fieldName.CurrentValue = String.Empty
            _fieldName.OriginalValue = _fieldName.CurrentValue
            _fieldName.Nullable = False
            _fieldName.MaxLength = 30

            _userLabel.CurrentValue = String.Empty
            _userLabel.OriginalValue = _userLabel.CurrentValue
            _userLabel.Nullable = False
            _userLabel.MaxLength = 50

            _preferredWidth.CurrentValue = 0
            _preferredWidth.OriginalValue = _preferredWidth.CurrentValue
            _preferredWidth.Nullable = False

            _visibleIndex.CurrentValue = 0
            _visibleIndex.OriginalValue = _visibleIndex.CurrentValue
            _visibleIndex.Nullable = False

            ' Defaulting to the construction time keeps a new object clear of the DateTime
            ' minimum-value check in ValidateField.
            _recordTimeStamp.CurrentValue = DateTime.Now
            _recordTimeStamp.OriginalValue = _recordTimeStamp.CurrentValue
            _recordTimeStamp.Nullable = False

        End Sub
        ''' <summary>
        ''' Sends every column, including the key as currently held, and declares a ReturnValue
        ''' parameter for the procedure's return code.
        ''' </summary>
        Private Sub InitAddParameters(ByVal cmd As SqlClient.SqlCommand)

            cmd.Parameters.Add(FIELD_SYSFIELDSETTINGID, SqlDbType.BigInt)
            cmd.Parameters(FIELD_SYSFIELDSETTINGID).Value = _sysFieldSettingID.CurrentValue

            cmd.Parameters.Add(FIELD_TABLENAME, SqlDbType.VarChar, 30)
            cmd.Parameters(FIELD_TABLENAME).Value = _tableName.CurrentValue

            cmd.Parameters.Add(FIELD_FIELDNAME, SqlDbType.VarChar, 30)
            cmd.Parameters(FIELD_FIELDNAME).Value = _fieldName.CurrentValue

            cmd.Parameters.Add(FIELD_USERLABEL, SqlDbType.VarChar, 50)
            cmd.Parameters(FIELD_USERLABEL).Value = _userLabel.CurrentValue

            cmd.Parameters.Add(FIELD_PREFERREDWIDTH, SqlDbType.Int)
            cmd.Parameters(FIELD_PREFERREDWIDTH).Value = _preferredWidth.CurrentValue

            cmd.Parameters.Add(FIELD_VISIBLEINDEX, SqlDbType.Int)
            cmd.Parameters(FIELD_VISIBLEINDEX).Value = _visibleIndex.CurrentValue

            cmd.Parameters.Add(FIELD_RECORDTIMESTAMP, SqlDbType.DateTime)
            ' The timestamp parameter gets the clock time at the moment of insert, not the value
            ' held in _recordTimeStamp.
            cmd.Parameters(FIELD_RECORDTIMESTAMP).Value = DateTime.Now

            cmd.Parameters.Add("ReturnValue", SqlDbType.Int)
            cmd.Parameters("ReturnValue").Direction = ParameterDirection.ReturnValue
        End Sub
        ''' <summary>
        ''' Sends the key and the five editable columns; updates add no timestamp or return-value
        ''' parameter.
        ''' </summary>
        Private Sub InitUpdateParameters(ByVal cmd As SqlClient.SqlCommand)

            cmd.Parameters.Add(FIELD_SYSFIELDSETTINGID, SqlDbType.BigInt)
            cmd.Parameters(FIELD_SYSFIELDSETTINGID).Value = _sysFieldSettingID.CurrentValue

            cmd.Parameters.Add(FIELD_TABLENAME, SqlDbType.VarChar, 30)
            cmd.Parameters(FIELD_TABLENAME).Value = _tableName.CurrentValue

            cmd.Parameters.Add(FIELD_FIELDNAME, SqlDbType.VarChar, 30)
            cmd.Parameters(FIELD_FIELDNAME).Value = _fieldName.CurrentValue

            cmd.Parameters.Add(FIELD_USERLABEL, SqlDbType.VarChar, 50)
            cmd.Parameters(FIELD_USERLABEL).Value = _userLabel.CurrentValue

            cmd.Parameters.Add(FIELD_PREFERREDWIDTH, SqlDbType.Int)
            cmd.Parameters(FIELD_PREFERREDWIDTH).Value = _preferredWidth.CurrentValue

            cmd.Parameters.Add(FIELD_VISIBLEINDEX, SqlDbType.Int)
            cmd.Parameters(FIELD_VISIBLEINDEX).Value = _visibleIndex.CurrentValue

        End Sub
        ''' <summary>
        ''' Only the key identifies the row to delete.
        ''' </summary>
        Private Sub InitDeleteParameters(ByVal cmd As SqlClient.SqlCommand)
            cmd.Parameters.Add(FIELD_SYSFIELDSETTINGID, SqlDbType.BigInt)
            cmd.Parameters(FIELD_SYSFIELDSETTINGID).Value = _sysFieldSettingID.CurrentValue

        End Sub
    End Class
End Namespace
