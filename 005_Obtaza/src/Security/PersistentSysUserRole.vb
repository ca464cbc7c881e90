' Maps one SysUserRole row, keyed by user id and role id together, to an object that keeps a
' current and an original value per field plus a row state. Property setters report changes,
' Populate fills the fields from a data reader and marks the row unchanged, and Update picks the
' insert, update or delete stored procedure from the row state. Every field is registered in
' _fields at construction, and ValidateField walks that list before an insert or update. It
' rejects blank required strings, unset dates and strings longer than their maximum.
Imports Obtaza.CodeBase
Imports Obtaza.Data.Core

Namespace Security
Public Class PersistentSysUserRole
    Inherits BaseDataObject

    ''' <summary>
    ''' The field names double as reader column names in Populate and as stored procedure parameter
    ''' names, so renaming one changes both.
    ''' </summary>
    Public Const TABLE_NAME As String = "[SysUserRole]"
    Public Const FIELD_SYSUSERID As String = "SysUserID"
    Public Const FIELD_SYSROLEID As String = "SysRoleID"
    Public Const FIELD_BUILTIN As String = "BuiltIn"
    Public Const FIELD_DATEADDED As String = "DateAdded"
    Public Const FIELD_LOGINNAME As String = "LoginName"
    Public Const FIELD_RECORDTIMESTAMP As String = "RecordTimeStamp"


    ''' <summary>
    ''' SetDefaults later sets Nullable, and MaxLength for LoginName, on these same DataField
    ''' objects.
    ''' </summary>
    Protected _sysUserID As New DataField(FIELD_SYSUSERID, GetType(Integer), True)
    Protected _sysRoleID As New DataField(FIELD_SYSROLEID, GetType(Integer), True)
    Protected _builtIn As New DataField(FIELD_BUILTIN, GetType(Boolean), False)
    Protected _dateAdded As New DataField(FIELD_DATEADDED, GetType(DateTime), False)
    Protected _loginName As New DataField(FIELD_LOGINNAME, GetType(String), False)
    Protected _recordTimeStamp As New DataField(FIELD_RECORDTIMESTAMP, GetType(DateTime), False)

    ''' <summary>
    ''' Registration comes first so _fields holds every field. SetDefaults then marks every field
    ''' non-nullable and caps LoginName at 30, which ValidateField relies on.
    ''' </summary>
    Public Sub New()
        ' Initialize the Collection
        InitializeDataFieldCollection()
        Me.SetDefaults()
    End Sub

#Region " Public Properties "

    Public Property SysUserID() As Integer
        Get
            Return _sysUserID.CurrentValue
        End Get

        Set(ByVal value As Integer)
            ' The change is reported only when the value really differs, but IsDirty is set on
            ' every assignment. Writing the same value therefore marks the field dirty without
            ' reporting a modification.
            If _sysUserID.CurrentValue <> value Then
                DataStateChanged(DataRowState.Modified, FIELD_SYSUSERID)
            End If

            _sysUserID.CurrentValue = value

            _sysUserID.IsDirty = True
        End Set
    End Property


    Public Property SysRoleID() As Integer
        Get
            Return _sysRoleID.CurrentValue
        End Get

        Set(ByVal value As Integer)
            If _sysRoleID.CurrentValue <> value Then
                DataStateChanged(DataRowState.Modified, FIELD_SYSROLEID)
            End If

            _sysRoleID.CurrentValue = value

            _sysRoleID.IsDirty = True
        End Set
    End Property


    Public Property BuiltIn() As Boolean
        Get
            Return _builtIn.CurrentValue
        End Get

        Set(ByVal value As Boolean)
            If _builtIn.CurrentValue <> value Then
                DataStateChanged(DataRowState.Modified, FIELD_BUILTIN)
            End If

            _builtIn.CurrentValue = value

            _builtIn.IsDirty = True
        End Set
    End Property


    Public Property DateAdded() As Date
        Get
            Return _dateAdded.CurrentValue
        End Get

        Set(ByVal value As Date)
            If _dateAdded.CurrentValue <> value Then
                DataStateChanged(DataRowState.Modified, FIELD_DATEADDED)
            End If

            _dateAdded.CurrentValue = value

            _dateAdded.IsDirty = True
        End Set
    End Property


    Public Property LoginName() As String
        Get
            Return _loginName.CurrentValue
        End Get

        Set(ByVal value As String)
            ' VB string comparison treats Nothing and an empty string as equal, so replacing one
            ' with the other reports no change.
            If _loginName.CurrentValue <> value Then
                DataStateChanged(DataRowState.Modified, FIELD_LOGINNAME)
            End If

            _loginName.CurrentValue = value

            _loginName.IsDirty = True
        End Set
    End Property


    Public Property RecordTimeStamp() As Date
        Get
            Return _recordTimeStamp.CurrentValue
        End Get

        Set(ByVal value As Date)
            If _recordTimeStamp.CurrentValue <> value Then
                DataStateChanged(DataRowState.Modified, FIELD_RECORDTIMESTAMP)
            End If

            _recordTimeStamp.CurrentValue = value

            _recordTimeStamp.IsDirty = True
        End Set
    End Property


#End Region


    ''' <summary>
    ''' A non-null column sets both the current and the original value. A null column leaves the
    ''' field as it was, e.g. at the SetDefaults value of 0, False, empty string or
    ''' MyDateTime.MinValue. Each column named here must be present in the result set.
    ''' </summary>
    Protected Overrides Sub Populate(ByVal reader As System.Data.SqlClient.SqlDataReader)

        If Not IsDBNull(reader(FIELD_SYSUSERID)) Then
            _sysUserID.CurrentValue = reader(FIELD_SYSUSERID)
            _sysUserID.OriginalValue = reader(FIELD_SYSUSERID)
        End If
        If Not IsDBNull(reader(FIELD_SYSROLEID)) Then
            _sysRoleID.CurrentValue = reader(FIELD_SYSROLEID)
            _sysRoleID.OriginalValue = reader(FIELD_SYSROLEID)
        End If
        If Not IsDBNull(reader(FIELD_BUILTIN)) Then
            _builtIn.CurrentValue = reader(FIELD_BUILTIN)
            _builtIn.OriginalValue = reader(FIELD_BUILTIN)
        End If
        If Not IsDBNull(reader(FIELD_DATEADDED)) Then
            _dateAdded.CurrentValue = reader(FIELD_DATEADDED)
            _dateAdded.OriginalValue = reader(FIELD_DATEADDED)
        End If
        If Not IsDBNull(reader(FIELD_LOGINNAME)) Then
            _loginName.CurrentValue = reader(FIELD_LOGINNAME)
            _loginName.OriginalValue = reader(FIELD_LOGINNAME)
        End If
        If Not IsDBNull(reader(FIELD_RECORDTIMESTAMP)) Then
            _recordTimeStamp.CurrentValue = reader(FIELD_RECORDTIMESTAMP)
            _recordTimeStamp.OriginalValue = reader(FIELD_RECORDTIMESTAMP)
        End If

        ' Marking the row unchanged means a freshly loaded object does nothing on Update until a
        ' setter reports a change.
        _dataRowState = DataRowState.Unchanged

    End Sub

    Public Overrides Sub Update()
        If _dataRowState = DataRowState.Unchanged Then Return    ' not changed - do nothing

        ' The command uses the active connection and any active transaction, so the write commits
        ' or rolls back with the rest of that transaction.
        Dim cmd As New SqlClient.SqlCommand
        cmd.Connection = _serverConnection.ActiveConnection
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Transaction = _serverConnection.ActiveTransaction  ' add the active transaction if any

        ' Added and Modified rows are validated first, so a validation failure throws before any
        ' SQL runs. Deleted rows skip validation because only the two keys are sent.
        If _dataRowState = DataRowState.Added Then
            ValidateField()
            cmd.CommandText = "sysuserrole_Insert"
            InitAddParameters(cmd)
        ElseIf _dataRowState = DataRowState.Modified Then
            ValidateField()
            cmd.CommandText = "sysuserrole_Update"
            InitUpdateParameters(cmd)
        ElseIf _dataRowState = DataRowState.Deleted Then
            cmd.CommandText = "sysuserrole_DeleteByDbKey"
            InitDeleteParameters(cmd)
        End If

        cmd.ExecuteNonQuery()
        ' Resetting to Unchanged makes a second Update call return at once. If ExecuteNonQuery
        ' throws, this line is never reached and the row keeps its state.
        _dataRowState = DataRowState.Unchanged
    End Sub


#Region " Metadata Collection "

    ''' <summary>
    ''' This is overridable so a subclass can change what is registered. Only fields that reach
    ''' _fields are validated.
    ''' </summary>
    Protected Overridable Sub OnAddingDataFieldToCollection(ByVal field As DataField)
        _fields.Add(field)
    End Sub

    Protected Sub InitializeDataFieldCollection()

        OnAddingDataFieldToCollection(_sysUserID)
        OnAddingDataFieldToCollection(_sysRoleID)
        OnAddingDataFieldToCollection(_builtIn)
        OnAddingDataFieldToCollection(_dateAdded)
        OnAddingDataFieldToCollection(_loginName)
        OnAddingDataFieldToCollection(_recordTimeStamp)
    End Sub

#End Region

#Region " Validation "

    ''' <summary>
    ''' Every field is checked and every problem is collected before one AvValidationException is
    ''' thrown. Example: a new row with only SysUserID and SysRoleID set keeps DateAdded at
    ''' MyDateTime.MinValue and LoginName empty, so the exception carries one AvInvalidDataException
    ''' and one AvMissingDataException.
    ''' </summary>
    Protected Overridable Sub ValidateField()
        Dim invalid As Boolean = False
        Dim errors As New List(Of AvDataException)

        ' Check for data fields with required values - NOT NULL
        For Each Field As DataField In _fields

            ' check for missing data
            If Not Field.Nullable AndAlso Field.DataType Is GetType(String) Then

                ' Because of the trim, a value made only of spaces, e.g. "   ", counts as missing.
                If Field.CurrentValue.ToString().Trim() = String.Empty Then
                    invalid = True
                    errors.Add(New AvMissingDataException(Field))
                End If

            ElseIf Not Field.Nullable AndAlso Field.DataType Is GetType(DateTime) Then

                ' RecordTimeStamp passes this check on a new object because SetDefaults gives it
                ' DateTime.Now.
                If MyDateTime.IsMinValue(Field.CurrentValue) Then
                    invalid = True
                    errors.Add(New AvInvalidDataException(Field))
                End If
            End If

            ' Now, check for data that is too long
            If Field.DataType Is GetType(String) Then
                ' The length is taken before any trim. With LoginName capped at 30, a 31-character
                ' name adds an AvDataOverflowException, and 31 spaces adds both that and a
                ' missing-data error.
                If Field.CurrentValue.ToString().Length > Field.MaxLength Then
                    invalid = True
                    errors.Add(New AvDataOverflowException(Field))
                End If
            End If
        Next

        If invalid Then
            Throw New AvValidationException("Update", TABLE_NAME, errors)

        End If
    End Sub

#End Region


    ''' <summary>
    ''' Each field starts with its original value equal to its current value, so nothing reads as
    ''' changed until a setter runs.
    ''' </summary>
    Private Sub SetDefaults()
        _sysUserID.CurrentValue = 0
        _sysUserID.OriginalValue = _sysUserID.CurrentValue

        _sysUserID.Nullable = False
        _sysRoleID.CurrentValue = 0
        _sysRoleID.OriginalValue = _sysRoleID.CurrentValue

        _sysRoleID.Nullable = False
        _builtIn.CurrentValue = False
        _builtIn.OriginalValue = _builtIn.CurrentValue

        _builtIn.Nullable = False
        _dateAdded.CurrentValue = MyDateTime.MinValue
        _dateAdded.OriginalValue = _dateAdded.CurrentValue

        _dateAdded.Nullable = False
        _loginName.CurrentValue = String.Empty
        _loginName.OriginalValue = _loginName.CurrentValue

        _loginName.Nullable = False
        _loginName.MaxLength = 30
        ' The default timestamp is the moment the object is constructed.
        _recordTimeStamp.CurrentValue = DateTime.Now
        _recordTimeStamp.OriginalValue = _recordTimeStamp.CurrentValue

        _recordTimeStamp.Nullable = False
    End Sub


    ' add parameters to INSERT command
    Private Sub InitAddParameters(ByVal cmd As SqlClient.SqlCommand)

        ' Each parameter is named after its field constant and typed to match the field, with
        ' LoginName limited to 30 characters as in SetDefaults.
        cmd.Parameters.Add(FIELD_SYSUSERID, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSUSERID).Value = _sysUserID.CurrentValue

        cmd.Parameters.Add(FIELD_SYSROLEID, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSROLEID).Value = _sysRoleID.CurrentValue

        cmd.Parameters.Add(FIELD_BUILTIN, SqlDbType.Bit)
        cmd.Parameters(FIELD_BUILTIN).Value = _builtIn.CurrentValue

        cmd.Parameters.Add(FIELD_DATEADDED, SqlDbType.DateTime)
        cmd.Parameters(FIELD_DATEADDED).Value = _dateAdded.CurrentValue

        cmd.Parameters.Add(FIELD_LOGINNAME, SqlDbType.VarChar, 30)
        cmd.Parameters(FIELD_LOGINNAME).Value = _loginName.CurrentValue

        cmd.Parameters.Add(FIELD_RECORDTIMESTAMP, SqlDbType.DateTime)
        ' The insert sends the time of the call, not the value held in _recordTimeStamp.
        cmd.Parameters(FIELD_RECORDTIMESTAMP).Value = DateTime.Now
        ' Add parameter for the return value
        cmd.Parameters.Add("ReturnValue", SqlDbType.Int)
        ' The return value parameter is registered, but Update does not read it.
        cmd.Parameters("ReturnValue").Direction = ParameterDirection.ReturnValue

    End Sub

    ' add parameters to the UPDATE command
    Private Sub InitUpdateParameters(ByVal cmd As SqlClient.SqlCommand)

        ' The update sends the two key fields and three data fields; RecordTimeStamp is not
        ' passed.
        cmd.Parameters.Add(FIELD_SYSUSERID, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSUSERID).Value = _sysUserID.CurrentValue

        cmd.Parameters.Add(FIELD_SYSROLEID, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSROLEID).Value = _sysRoleID.CurrentValue

        cmd.Parameters.Add(FIELD_BUILTIN, SqlDbType.Bit)
        cmd.Parameters(FIELD_BUILTIN).Value = _builtIn.CurrentValue

        cmd.Parameters.Add(FIELD_DATEADDED, SqlDbType.DateTime)
        cmd.Parameters(FIELD_DATEADDED).Value = _dateAdded.CurrentValue

        cmd.Parameters.Add(FIELD_LOGINNAME, SqlDbType.VarChar, 30)
        cmd.Parameters(FIELD_LOGINNAME).Value = _loginName.CurrentValue

    End Sub

    ' add parameters to the DELETE command
    Private Sub InitDeleteParameters(ByVal cmd As SqlClient.SqlCommand)


        ' The delete identifies the row by both keys together.
        cmd.Parameters.Add(FIELD_SYSUSERID, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSUSERID).Value = _sysUserID.CurrentValue

        cmd.Parameters.Add(FIELD_SYSROLEID, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSROLEID).Value = _sysRoleID.CurrentValue

    End Sub

End Class

End Namespace
