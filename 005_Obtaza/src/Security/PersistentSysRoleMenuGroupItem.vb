' Maps one row of the [SysRoleMenuGroupItem] table, keyed by role, menu group and menu group item
' numbers, to an object and writes changes back through stored procedures. Each column lives in a
' DataField holding a current and an original value. The constructor registers the fields in
' _fields and then sets defaults, and Populate fills them from a reader and marks the row
' Unchanged. Property setters move the row to Modified, and Update picks insert, update or delete
' from the row state, validating before insert and update. The generic collection loads rows
' either all at once or by the three-part key, and can delete by key directly.
#Region "Generated Code 22-11 (Thu) 2007"

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports Obtaza.Data.Core
Imports Obtaza.CodeBase

Namespace Security
    Public Class PersistentSysRoleMenuGroupItem
        Inherits BaseDataObject

#Region "Table Constants"
        ''' <summary>
        ''' Used by the collection as _tableName, named in validation errors, and placed directly
        ''' into the text query that Load builds when a default order is set.
        ''' </summary>
        Public Const TABLE_NAME As String = "[SysRoleMenuGroupItem]"
        Public Const FIELD_SYSROLEID As String = "SysRoleId"
        Public Const FIELD_SYSMENUGROUPNO As String = "SysMenuGroupNo"
        Public Const FIELD_SYSMENUGROUPITEMNO As String = "SysMenuGroupItemNo"
        Public Const FIELD_ADDEDBY As String = "AddedBy"
        Public Const FIELD_DATEADDED As String = "DateAdded"
#End Region

#Region "Variable Declarations"
        ''' <summary>
        ''' These three Int32 fields make up the key that the delete and select-by-key procedures
        ''' take.
        ''' </summary>
        Protected _sysRoleId As New DataField(FIELD_SYSROLEID, GetType(Int32), True)
        Protected _sysMenuGroupNo As New DataField(FIELD_SYSMENUGROUPNO, GetType(Int32), True)
        Protected _sysMenuGroupItemNo As New DataField(FIELD_SYSMENUGROUPITEMNO, GetType(Int32), True)
        Protected _addedBy As New DataField(FIELD_ADDEDBY, GetType(String), False)
        Protected _dateAdded As New DataField(FIELD_DATEADDED, GetType(DateTime), False)
#End Region

#Region "Constructors"

        ''' <summary>
        ''' Fields are registered first so that ValidateField, which walks _fields, sees all five.
        ''' SetDefaults then gives every field a non-Nothing value, so the getter casts and the
        ''' ToString calls in ValidateField work on a new object.
        ''' </summary>
        Public Sub New()
            InitializeDataFieldCollection()
            SetDefaults()
        End Sub

#End Region

#Region "Public Properties"
        Public Property SysRoleId() As Int32
            Get
                Return CType(_sysRoleId.CurrentValue, Int32)
            End Get
            Set(ByVal Value As Int32)
                ' The state is marked Modified only when the value really differs. IsDirty is set
                ' either way, so assigning 5 over an existing 5 leaves the row state alone but
                ' still flags the field.
                If _sysRoleId.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_SYSROLEID)
                _sysRoleId.CurrentValue = Value
                _sysRoleId.IsDirty = True
            End Set
        End Property
        Public Property SysMenuGroupNo() As Int32
            Get
                Return CType(_sysMenuGroupNo.CurrentValue, Int32)
            End Get
            Set(ByVal Value As Int32)
                ' Same pattern as SysRoleId.
                If _sysMenuGroupNo.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_SYSMENUGROUPNO)
                _sysMenuGroupNo.CurrentValue = Value
                _sysMenuGroupNo.IsDirty = True
            End Set
        End Property
        Public Property SysMenuGroupItemNo() As Int32
            Get
                Return CType(_sysMenuGroupItemNo.CurrentValue, Int32)
            End Get
            Set(ByVal Value As Int32)
                If _sysMenuGroupItemNo.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_SYSMENUGROUPITEMNO)
                _sysMenuGroupItemNo.CurrentValue = Value
                _sysMenuGroupItemNo.IsDirty = True
            End Set
        End Property
        Public Property AddedBy() As String
            Get
                Return CType(_addedBy.CurrentValue, String)
            End Get
            Set(ByVal Value As String)
                ' Same pattern as SysRoleId. The value should fit MaxLength 30, or ValidateField
                ' rejects it on insert or update.
                If _addedBy.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_ADDEDBY)
                _addedBy.CurrentValue = Value
                _addedBy.IsDirty = True
            End Set
        End Property
        Public Property DateAdded() As DateTime
            Get
                Return CType(_dateAdded.CurrentValue, DateTime)
            End Get
            Set(ByVal Value As DateTime)
                If _dateAdded.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_DATEADDED)
                _dateAdded.CurrentValue = Value
                _dateAdded.IsDirty = True
            End Set
        End Property
#End Region

#Region "Public Methods"
        ''' <summary>
        ''' A column that is NULL in the reader leaves the field at its SetDefaults value, for
        ''' example 0 or String.Empty. Current and Original both take the read value, so a freshly
        ''' loaded object reports no change.
        ''' </summary>
        Protected Overrides Sub Populate(ByVal reader As SqlDataReader)
            If Not IsDBNull(reader.Item(FIELD_SYSROLEID)) Then
                _sysRoleId.CurrentValue = reader.Item(FIELD_SYSROLEID)
                _sysRoleId.OriginalValue = reader.Item(FIELD_SYSROLEID)
            End If
            If Not IsDBNull(reader.Item(FIELD_SYSMENUGROUPNO)) Then
                _sysMenuGroupNo.CurrentValue = reader.Item(FIELD_SYSMENUGROUPNO)
                _sysMenuGroupNo.OriginalValue = reader.Item(FIELD_SYSMENUGROUPNO)
            End If
            If Not IsDBNull(reader.Item(FIELD_SYSMENUGROUPITEMNO)) Then
                _sysMenuGroupItemNo.CurrentValue = reader.Item(FIELD_SYSMENUGROUPITEMNO)
                _sysMenuGroupItemNo.OriginalValue = reader.Item(FIELD_SYSMENUGROUPITEMNO)
            End If
            If Not IsDBNull(reader.Item(FIELD_ADDEDBY)) Then
                _addedBy.CurrentValue = reader.Item(FIELD_ADDEDBY)
                _addedBy.OriginalValue = reader.Item(FIELD_ADDEDBY)
            End If
            If Not IsDBNull(reader.Item(FIELD_DATEADDED)) Then
                _dateAdded.CurrentValue = reader.Item(FIELD_DATEADDED)
                _dateAdded.OriginalValue = reader.Item(FIELD_DATEADDED)
            End If
            ' Resetting to Unchanged makes a later Update a no-op until a setter changes
            ' something.
            _dataRowState = DataRowState.Unchanged
        End Sub

        ''' <summary>
        ''' The row state chooses the procedure. Added runs the insert with all five values and a
        ''' return-value slot. Modified runs the update with all five values. Deleted runs the
        ''' delete with only the key. Insert and update are validated first.
        ''' </summary>
        Public Overrides Sub Update()
            ' If record has not been modified, then nothing to update.
            If _dataRowState = DataRowState.Unchanged Then Return

            Dim cmd As New SqlCommand

            ' Taking both the connection and the transaction from _serverConnection lets this
            ' write commit or roll back together with other work on the same connection.
            cmd.Connection = _serverConnection.ActiveConnection
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Transaction = _serverConnection.ActiveTransaction

            If _dataRowState = DataRowState.Added Then
                ' ValidateField throws before the command runs, so a rejected row keeps its Added
                ' or Modified state and can be corrected and saved again.
                ValidateField()
                cmd.CommandText = "sysrolemenugroupitem_Insert"
                InitAddParameters(cmd)
            ElseIf _dataRowState = DataRowState.Modified Then
                ValidateField()
                cmd.CommandText = "sysrolemenugroupitem_Update"
                InitUpdateParameters(cmd)
            ElseIf _dataRowState = DataRowState.Deleted Then
                ' A delete sends only the three key values, so it skips validation.
                cmd.CommandText = "sysrolemenugroupitem_DeleteByDbKey"
                InitDeleteParameters(cmd)
            End If
            cmd.ExecuteNonQuery()
            ' Reached only if ExecuteNonQuery did not throw. A failed write therefore keeps its
            ' pending state.
            _dataRowState = DataRowState.Unchanged
        End Sub
#End Region

#Region "Protected Methods"
        ''' <summary>
        ''' Overridable hook through which each field enters _fields, letting a subclass act on or
        ''' wrap each registration.
        ''' </summary>
        Protected Overridable Sub OnAddingDataFieldToCollection(ByVal field As DataField)
            _fields.Add(field)
        End Sub
        Protected Sub InitializeDataFieldCollection()
            OnAddingDataFieldToCollection(_sysRoleId)
            OnAddingDataFieldToCollection(_sysMenuGroupNo)
            OnAddingDataFieldToCollection(_sysMenuGroupItemNo)
            OnAddingDataFieldToCollection(_addedBy)
            OnAddingDataFieldToCollection(_dateAdded)
        End Sub
        ''' <summary>
        ''' Collects every problem across all fields before throwing, so one exception reports them
        ''' all. A non-nullable string that is blank after trimming counts as missing. A
        ''' non-nullable DateTime still at MyDateTime.MinValue counts as invalid. Any string longer
        ''' than its MaxLength counts as overflow. Int32 fields are not checked.
        ''' </summary>
        Protected Overridable Sub ValidateField()
            Dim hasErrors As Boolean = False
            Dim errors As List(Of AvDataException) = New List(Of AvDataException)

            For Each field As DataField In _fields
                If Not field.Nullable Then
                    If field.DataType Is GetType(String) Then
                        If field.CurrentValue.ToString().Trim() = String.Empty Then
                            hasErrors = True
                            errors.Add(New AvMissingDataException(field))
                        End If
                    ElseIf field.DataType Is GetType(DateTime) Then
                        If field.CurrentValue = MyDateTime.MinValue Then
                            hasErrors = True
                            errors.Add(New AvInvalidDataException(field))
                        End If
                    End If
                End If
                ' The length check runs whether or not the field is nullable. With MaxLength 30, a
                ' 31-character AddedBy adds an AvDataOverflowException.
                If field.DataType Is GetType(String) Then
                    If field.CurrentValue.ToString().Length > field.MaxLength Then
                        hasErrors = True
                        errors.Add(New AvDataOverflowException(field))
                    End If
                End If
            Next
            If hasErrors Then
                ' The thrown AvValidationException carries the table name and the full error list.
                Throw New AvValidationException("Update", TABLE_NAME, errors)
            End If
        End Sub

#End Region

#Region "Private Methods"
        ''' <summary>
        ''' Only the three key fields are made non-nullable here. AddedBy and DateAdded keep
        ''' whatever nullability their DataField constructor gave them, and that decides whether
        ''' ValidateField checks them as required.
        ''' </summary>
        Private Sub SetDefaults()
            _sysRoleId.CurrentValue = 0
            _sysRoleId.OriginalValue = _sysRoleId.CurrentValue
            _sysRoleId.Nullable = False
            _sysMenuGroupNo.CurrentValue = 0
            _sysMenuGroupNo.OriginalValue = _sysMenuGroupNo.CurrentValue
            _sysMenuGroupNo.Nullable = False
            _sysMenuGroupItemNo.CurrentValue = 0
            _sysMenuGroupItemNo.OriginalValue = _sysMenuGroupItemNo.CurrentValue
            _sysMenuGroupItemNo.Nullable = False
            _addedBy.CurrentValue = String.Empty
            _addedBy.OriginalValue = _addedBy.CurrentValue
            ' Matches the VarChar size of 30 used for the AddedBy parameter in the insert and
            ' update commands.
            _addedBy.MaxLength = 30
            ' MyDateTime.MinValue is the "not set" marker that ValidateField tests for.
            _dateAdded.CurrentValue = MyDateTime.MinValue
            _dateAdded.OriginalValue = _dateAdded.CurrentValue
        End Sub
        ''' <summary>
        ''' Parameter names equal the column constants, so each is expected to match a parameter of
        ''' the insert procedure. The ReturnValue parameter receives the procedure's return code on
        ''' the command.
        ''' </summary>
        Private Sub InitAddParameters(ByVal cmd As SqlCommand)
            cmd.Parameters.Add(FIELD_SYSROLEID, SqlDbType.Int)
            cmd.Parameters(FIELD_SYSROLEID).Value = _sysRoleId.CurrentValue
            cmd.Parameters.Add(FIELD_SYSMENUGROUPNO, SqlDbType.Int)
            cmd.Parameters(FIELD_SYSMENUGROUPNO).Value = _sysMenuGroupNo.CurrentValue
            cmd.Parameters.Add(FIELD_SYSMENUGROUPITEMNO, SqlDbType.Int)
            cmd.Parameters(FIELD_SYSMENUGROUPITEMNO).Value = _sysMenuGroupItemNo.CurrentValue
            cmd.Parameters.Add(FIELD_ADDEDBY, SqlDbType.VarChar, 30)
            cmd.Parameters(FIELD_ADDEDBY).Value = _addedBy.CurrentValue
            cmd.Parameters.Add(FIELD_DATEADDED, SqlDbType.DateTime)
            cmd.Parameters(FIELD_DATEADDED).Value = _dateAdded.CurrentValue
            cmd.Parameters.Add("ReturnValue", SqlDbType.Int)
            cmd.Parameters("ReturnValue").Direction = ParameterDirection.ReturnValue
        End Sub
        ''' <summary>
        ''' Sends current values only. OriginalValue is never passed, so the update procedure finds
        ''' the row from the current key values.
        ''' </summary>
        Private Sub InitUpdateParameters(ByVal cmd As SqlCommand)
            cmd.Parameters.Add(FIELD_SYSROLEID, SqlDbType.Int)
            cmd.Parameters(FIELD_SYSROLEID).Value = _sysRoleId.CurrentValue
            cmd.Parameters.Add(FIELD_SYSMENUGROUPNO, SqlDbType.Int)
            cmd.Parameters(FIELD_SYSMENUGROUPNO).Value = _sysMenuGroupNo.CurrentValue
            cmd.Parameters.Add(FIELD_SYSMENUGROUPITEMNO, SqlDbType.Int)
            cmd.Parameters(FIELD_SYSMENUGROUPITEMNO).Value = _sysMenuGroupItemNo.CurrentValue
            cmd.Parameters.Add(FIELD_ADDEDBY, SqlDbType.VarChar, 30)
            cmd.Parameters(FIELD_ADDEDBY).Value = _addedBy.CurrentValue
            cmd.Parameters.Add(FIELD_DATEADDED, SqlDbType.DateTime)
            cmd.Parameters(FIELD_DATEADDED).Value = _dateAdded.CurrentValue
        End Sub
        ''' <summary>
        ''' Only the key is needed to identify the row to delete.
        ''' </summary>
        Private Sub InitDeleteParameters(ByVal cmd As SqlCommand)
            cmd.Parameters.Add(FIELD_SYSROLEID, SqlDbType.Int)
            cmd.Parameters(FIELD_SYSROLEID).Value = _sysRoleId.CurrentValue
            cmd.Parameters.Add(FIELD_SYSMENUGROUPNO, SqlDbType.Int)
            cmd.Parameters(FIELD_SYSMENUGROUPNO).Value = _sysMenuGroupNo.CurrentValue
            cmd.Parameters.Add(FIELD_SYSMENUGROUPITEMNO, SqlDbType.Int)
            cmd.Parameters(FIELD_SYSMENUGROUPITEMNO).Value = _sysMenuGroupItemNo.CurrentValue
        End Sub
#End Region

    End Class

#Region "Persistent Class Collection Code"

    ''' <summary>
    ''' Collection of rows for the same table. It shares the server connection with its items and
    ''' hands that connection to each new item.
    ''' </summary>
    Public Class PersistentSysRoleMenuGroupItemCollection(Of T)
        Inherits BaseDataObjectCollection(Of T)

        Public Sub New(ByVal serverConnection As ServerConnection)
            MyBase.New(serverConnection)
            _tableName = PersistentSysRoleMenuGroupItem.TABLE_NAME
        End Sub

        ''' <summary>
        ''' With no default order, the select-all procedure is used. Otherwise a text query is
        ''' built, and _defaultOrderBy is appended verbatim, so it must hold the whole clause. For
        ''' example, "Order By SysRoleId" gives "Select * From [SysRoleMenuGroupItem] Order By
        ''' SysRoleId". The ProcessReader result is returned as is, so an empty result gives its
        ''' value rather than an exception.
        ''' </summary>
        Public Overloads Function Load() As Boolean
            Dim reader As SqlDataReader
            If _defaultOrderBy = String.Empty Then
                reader = _server.ExecuteProcAndReturnReader("sysrolemenugroupitem_SelectAll")
            Else
                ' Cast the Command object from the prepared command
                Dim cmd As SqlCommand
                cmd = CType(PrepareTextCommand(String.Format("Select * From {0} {1}", _tableName, _defaultOrderBy)), SqlCommand)
                reader = cmd.ExecuteReader()
            End If
            Return ProcessReader(reader)
        End Function

        ''' <summary>
        ''' Wraps ProcessReader. When loading finds nothing, it throws AvLoadFailedException if
        ''' _throwNoDataException is set, and otherwise returns False.
        ''' </summary>
        Private Function ProcessDataReader(ByVal reader As SqlDataReader) As Boolean
            If Not ProcessReader(reader) Then
                If _throwNoDataException Then
                    Throw New AvLoadFailedException(_tableName)
                Else
                    Return False
                End If
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Loads at most the row matching the three-part key. Because it goes through
        ''' ProcessDataReader, an empty result may throw depending on _throwNoDataException.
        ''' </summary>
        Public Overloads Function Load(ByVal sysRoleId As Int32, ByVal sysMenuGroupNo As Int32, ByVal sysMenuGroupItemNo As Int32) As Boolean
            Dim cmd As SqlCommand = CType(PrepareSpCommand("sysrolemenugroupitem_SelectByDbKey"), SqlCommand)

            cmd.Parameters.Add("SysRoleId", SqlDbType.Int)
            cmd.Parameters("SysRoleId").Value = sysRoleId
            cmd.Parameters.Add("SysMenuGroupNo", SqlDbType.Int)
            cmd.Parameters("SysMenuGroupNo").Value = sysMenuGroupNo
            cmd.Parameters.Add("SysMenuGroupItemNo", SqlDbType.Int)
            cmd.Parameters("SysMenuGroupItemNo").Value = sysMenuGroupItemNo
            Return ProcessDataReader(CType(cmd.ExecuteReader(), SqlDataReader))
        End Function

        ''' <summary>
        ''' Deletes straight from the database by key, without loading an object or changing any
        ''' item's row state in this collection.
        ''' </summary>
        Public Sub Delete(ByVal sysRoleId As Int32, ByVal sysMenuGroupNo As Int32, ByVal sysMenuGroupItemNo As Int32)
            Dim cmd As SqlCommand = CType(PrepareSpCommand("sysrolemenugroupitem_DeleteByDbKey"), SqlCommand)

            cmd.Parameters.Add("SysRoleId", SqlDbType.Int)
            cmd.Parameters("SysRoleId").Value = sysRoleId
            cmd.Parameters.Add("SysMenuGroupNo", SqlDbType.Int)
            cmd.Parameters("SysMenuGroupNo").Value = sysMenuGroupNo
            cmd.Parameters.Add("SysMenuGroupItemNo", SqlDbType.Int)
            cmd.Parameters("SysMenuGroupItemNo").Value = sysMenuGroupItemNo

            Dim rowsAffected As Integer = cmd.ExecuteNonQuery()
        End Sub

        ''' <summary>
        ''' New items get the collection's _server as DBServer, so they can persist over the same
        ''' connection and transaction.
        ''' </summary>
        Protected Overrides Function AddNewCore() As Object
            Dim obj As IPersistentObject = CType(MyBase.AddNewCore(), IPersistentObject)
            obj.DBServer = _server
            Return obj
        End Function
    End Class
#End Region

End Namespace

#End Region
