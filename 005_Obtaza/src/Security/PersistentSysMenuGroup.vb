' Maps one SysMenuGroup row to an object whose six columns each live in a DataField that holds
' current and original values, a dirty flag, nullability and a maximum length. The constructor
' registers the fields in _fields and applies defaults. Populate copies a reader row into the
' fields and marks the object Unchanged. Property setters record a Modified state through
' DataStateChanged when a value differs. Update then picks the insert, update or delete procedure
' from that state, validates the fields first for insert and update, and resets the state to
' Unchanged once the command succeeds.
Imports Obtaza.Data.Core
Imports Obtaza.CodeBase
Namespace Security
Public Class PersistentSysMenuGroup

    Inherits BaseDataObject

#Region " Table and Field Constants "
    Public Const TABLE_NAME As String = "[SysMenuGroup]"

    Public Const FIELD_SYSMENUGROUPNO As String = "SysMenuGroupNo"
    Public Const FIELD_MENUNAME As String = "MenuName"
    Public Const FIELD_MENUTEXT As String = "MenuText"
    Public Const FIELD_TOOLTIPTEXT As String = "ToolTipText"
    Public Const FIELD_ORDERNO As String = "OrderNo"
    Public Const FIELD_IMAGEINDEX As String = "ImageIndex"
#End Region

#Region " Data Fields "
    Protected _sysMenuGroupNo As New DataField(FIELD_SYSMENUGROUPNO, GetType(System.Int32), True)
    Protected _menuName As New DataField(FIELD_MENUNAME, GetType(System.String), False)
    Protected _menuText As New DataField(FIELD_MENUTEXT, GetType(System.String), False)
    Protected _toolTipText As New DataField(FIELD_TOOLTIPTEXT, GetType(System.String), False)
    Protected _orderNo As New DataField(FIELD_ORDERNO, GetType(System.Int32), False)
    Protected _imageIndex As New DataField(FIELD_IMAGEINDEX, GetType(System.Int32), False)
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Registration must happen so that ValidateField, which walks _fields, sees all six columns,
    ''' and SetDefaults gives every field a non-Nothing value so the ToString calls in ValidateField
    ''' have something to work on.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Initialize the data field list
        InitializeDataFieldCollection()

        'Set default values for data fields
        SetDefaults()
    End Sub

#End Region

#Region " Properties "

    Public Property SysMenuGroupNo() As Integer
        Get
            Return _sysMenuGroupNo.CurrentValue
        End Get
        Set(ByVal Value As Integer)
            ' The state change fires only when the value differs, but IsDirty is set on every
            ' assignment, even an equal one; each setter below follows the same pattern.
            If _sysMenuGroupNo.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_SYSMENUGROUPNO)
            _sysMenuGroupNo.CurrentValue = Value
            _sysMenuGroupNo.IsDirty = True
        End Set
    End Property

    Public Property MenuName() As String
        Get
            Return _menuName.CurrentValue
        End Get
        Set(ByVal Value As String)
            If _menuName.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_MENUNAME)
            _menuName.CurrentValue = Value
            _menuName.IsDirty = True
        End Set
    End Property

    Public Property MenuText() As String
        Get
            Return _menuText.CurrentValue
        End Get
        Set(ByVal Value As String)
            If _menuText.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_MENUTEXT)
            _menuText.CurrentValue = Value
            _menuText.IsDirty = True
        End Set
    End Property

    Public Property ToolTipText() As String
        Get
            Return _toolTipText.CurrentValue
        End Get
        Set(ByVal Value As String)
            If _toolTipText.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_TOOLTIPTEXT)
            _toolTipText.CurrentValue = Value
            _toolTipText.IsDirty = True
        End Set
    End Property

    Public Property OrderNo() As Integer
        Get
            Return _orderNo.CurrentValue
        End Get
        Set(ByVal Value As Integer)
            If _orderNo.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_ORDERNO)
            _orderNo.CurrentValue = Value
            _orderNo.IsDirty = True
        End Set
    End Property

    Public Property ImageIndex() As Integer
        Get
            Return _imageIndex.CurrentValue
        End Get
        Set(ByVal Value As Integer)
            If _imageIndex.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_IMAGEINDEX)
            _imageIndex.CurrentValue = Value
            _imageIndex.IsDirty = True
        End Set
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' A column read as DBNull is skipped, so its field keeps its previous value, which for a new
    ''' object is the SetDefaults value. Current and original values are both set from the row, so a
    ''' freshly loaded field shows no difference from its original.
    ''' </summary>
    Protected Overrides Sub Populate(ByVal reader As System.Data.SqlClient.SqlDataReader)
        If Not IsDBNull(reader(FIELD_SYSMENUGROUPNO)) Then
            _sysMenuGroupNo.CurrentValue = reader(FIELD_SYSMENUGROUPNO)
            _sysMenuGroupNo.OriginalValue = reader(FIELD_SYSMENUGROUPNO)
        End If
        If Not IsDBNull(reader(FIELD_MENUNAME)) Then
            _menuName.CurrentValue = reader(FIELD_MENUNAME)
            _menuName.OriginalValue = reader(FIELD_MENUNAME)
        End If
        If Not IsDBNull(reader(FIELD_MENUTEXT)) Then
            _menuText.CurrentValue = reader(FIELD_MENUTEXT)
            _menuText.OriginalValue = reader(FIELD_MENUTEXT)
        End If
        If Not IsDBNull(reader(FIELD_TOOLTIPTEXT)) Then
            _toolTipText.CurrentValue = reader(FIELD_TOOLTIPTEXT)
            _toolTipText.OriginalValue = reader(FIELD_TOOLTIPTEXT)
        End If
        If Not IsDBNull(reader(FIELD_ORDERNO)) Then
            _orderNo.CurrentValue = reader(FIELD_ORDERNO)
            _orderNo.OriginalValue = reader(FIELD_ORDERNO)
        End If
        If Not IsDBNull(reader(FIELD_IMAGEINDEX)) Then
            _imageIndex.CurrentValue = reader(FIELD_IMAGEINDEX)
            _imageIndex.OriginalValue = reader(FIELD_IMAGEINDEX)
        End If

        ' A loaded object counts as clean, so calling Update on it before any setter runs returns
        ' without touching the database.
        _dataRowState = DataRowState.Unchanged

    End Sub

    ''' <summary>
    ''' The command uses the connection and transaction held by _serverConnection, so the write
    ''' joins any transaction already open there.
    ''' </summary>
    Public Overrides Sub Update()
        If _dataRowState = DataRowState.Unchanged Then Return

        Dim cmd As New SqlClient.SqlCommand
        cmd.Connection = _serverConnection.ActiveConnection
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Transaction = _serverConnection.ActiveTransaction

        ' Only Added and Modified are validated; Deleted sends just the key, so the other fields
        ' are not checked.
        If _dataRowState = DataRowState.Added Then
            ValidateField()
            cmd.CommandText = "sysmenugroup_Insert"
            InitAddParameters(cmd)

        ElseIf _dataRowState = DataRowState.Modified Then
            ValidateField()
            cmd.CommandText = "sysmenugroup_Update"
            InitUpdateParameters(cmd)

        ElseIf _dataRowState = DataRowState.Deleted Then

            cmd.CommandText = "sysmenugroup_DeleteByDbKey"
            InitDeleteParameters(cmd)
        End If

        ' If the procedure raises an error, the exception leaves before the reset below, so the
        ' object keeps its pending state and Update can be called again.
        cmd.ExecuteNonQuery()

        _dataRowState = DataRowState.Unchanged

    End Sub

#End Region

#Region " Private Methods "


    ''' <summary>
    ''' Overridable so a subclass can change how each field joins _fields, and with it what
    ''' ValidateField checks.
    ''' </summary>
    Protected Overridable Sub OnAddingDataFieldToCollection(ByVal field As DataField)
        _fields.Add(field)
    End Sub


    Protected Sub InitializeDataFieldCollection()
        OnAddingDataFieldToCollection(_sysMenuGroupNo)
        OnAddingDataFieldToCollection(_menuName)
        OnAddingDataFieldToCollection(_menuText)
        OnAddingDataFieldToCollection(_toolTipText)
        OnAddingDataFieldToCollection(_orderNo)
        OnAddingDataFieldToCollection(_imageIndex)
    End Sub


    ''' <summary>
    ''' Gathers every problem instead of stopping at the first one, then throws a single
    ''' AvValidationException carrying the whole list. A non-nullable string must be non-blank after
    ''' trimming, and a non-nullable DateTime must differ from MyDateTime.MinValue. Integer fields
    ''' match neither branch, so marking SysMenuGroupNo non-nullable adds no check. Example: a
    ''' MenuText of three spaces trims to empty and adds an AvMissingDataException.
    ''' </summary>
    Protected Overridable Sub ValidateField()
        Dim hasErrors As Boolean = False
        Dim exceptions As New List(Of AvDataException)

        Dim field As DataField
        For Each field In _fields
            If Not field.Nullable Then
                If field.DataType Is GetType(System.String) Then
                    If field.CurrentValue.ToString.Trim = String.Empty Then
                        hasErrors = True
                        exceptions.Add(New AvMissingDataException(field))
                    End If
                ElseIf field.DataType Is GetType(System.DateTime) Then
                    If field.CurrentValue = MyDateTime.MinValue Then
                        hasErrors = True
                        exceptions.Add(New AvInvalidDataException(field))
                    End If
                End If
            End If

            ' The length check applies to every string field, nullable or not, and uses the
            ' untrimmed text, so trailing spaces count. Example: a 31-character MenuName exceeds
            ' its limit of 30 and adds an AvDataOverflowException.
            If field.DataType Is GetType(System.String) Then
                If field.CurrentValue.ToString.Length > field.MaxLength Then
                    hasErrors = True
                    exceptions.Add(New AvDataOverflowException(field))
                End If
            End If
        Next

        If hasErrors Then
            Throw New AvValidationException("Update", TABLE_NAME, exceptions)
        End If
    End Sub

    ''' <summary>
    ''' Copying each default into OriginalValue means a new object starts with no field differing
    ''' from its original. The MaxLength values of 30, 50 and 100 match the VarChar sizes in
    ''' InitAddParameters and InitUpdateParameters, so text that passes validation fits its
    ''' parameter.
    ''' </summary>
    Private Sub SetDefaults()

        _sysMenuGroupNo.CurrentValue = 0
        _sysMenuGroupNo.OriginalValue = _sysMenuGroupNo.CurrentValue
        _sysMenuGroupNo.Nullable = False
        _menuName.CurrentValue = String.Empty
        _menuName.OriginalValue = _menuName.CurrentValue
        _menuName.MaxLength = 30
        _menuText.CurrentValue = String.Empty
        _menuText.OriginalValue = _menuText.CurrentValue
        _menuText.Nullable = False
        _menuText.MaxLength = 50
        _toolTipText.CurrentValue = String.Empty
        _toolTipText.OriginalValue = _toolTipText.CurrentValue
        _toolTipText.MaxLength = 100
        _orderNo.CurrentValue = 0
        _orderNo.OriginalValue = _orderNo.CurrentValue
        _imageIndex.CurrentValue = 0
        _imageIndex.OriginalValue = _imageIndex.CurrentValue
    End Sub

    ''' <summary>
    ''' The insert sends every column, including SysMenuGroupNo as currently set, and adds a
    ''' ReturnValue parameter that receives the procedure's return code after execution.
    ''' </summary>
    Private Sub InitAddParameters(ByVal cmd As SqlClient.SqlCommand)

        cmd.Parameters.Add(FIELD_SYSMENUGROUPNO, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSMENUGROUPNO).Value = _sysMenuGroupNo.CurrentValue
        cmd.Parameters.Add(FIELD_MENUNAME, SqlDbType.VarChar, 30)
        cmd.Parameters(FIELD_MENUNAME).Value = _menuName.CurrentValue
        cmd.Parameters.Add(FIELD_MENUTEXT, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_MENUTEXT).Value = _menuText.CurrentValue
        cmd.Parameters.Add(FIELD_TOOLTIPTEXT, SqlDbType.VarChar, 100)
        cmd.Parameters(FIELD_TOOLTIPTEXT).Value = _toolTipText.CurrentValue
        cmd.Parameters.Add(FIELD_ORDERNO, SqlDbType.Int)
        cmd.Parameters(FIELD_ORDERNO).Value = _orderNo.CurrentValue
        cmd.Parameters.Add(FIELD_IMAGEINDEX, SqlDbType.Int)
        cmd.Parameters(FIELD_IMAGEINDEX).Value = _imageIndex.CurrentValue

        cmd.Parameters.Add("ReturnValue", SqlDbType.Int)
        cmd.Parameters("ReturnValue").Direction = ParameterDirection.ReturnValue

    End Sub

    ''' <summary>
    ''' Same columns, types and sizes as the insert, without the ReturnValue parameter.
    ''' </summary>
    Private Sub InitUpdateParameters(ByVal cmd As SqlClient.SqlCommand)

        cmd.Parameters.Add(FIELD_SYSMENUGROUPNO, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSMENUGROUPNO).Value = _sysMenuGroupNo.CurrentValue
        cmd.Parameters.Add(FIELD_MENUNAME, SqlDbType.VarChar, 30)
        cmd.Parameters(FIELD_MENUNAME).Value = _menuName.CurrentValue
        cmd.Parameters.Add(FIELD_MENUTEXT, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_MENUTEXT).Value = _menuText.CurrentValue
        cmd.Parameters.Add(FIELD_TOOLTIPTEXT, SqlDbType.VarChar, 100)
        cmd.Parameters(FIELD_TOOLTIPTEXT).Value = _toolTipText.CurrentValue
        cmd.Parameters.Add(FIELD_ORDERNO, SqlDbType.Int)
        cmd.Parameters(FIELD_ORDERNO).Value = _orderNo.CurrentValue
        cmd.Parameters.Add(FIELD_IMAGEINDEX, SqlDbType.Int)
        cmd.Parameters(FIELD_IMAGEINDEX).Value = _imageIndex.CurrentValue

    End Sub

    ''' <summary>
    ''' Only the key column is sent, so the other field values do not affect the delete.
    ''' </summary>
    Private Sub InitDeleteParameters(ByVal cmd As SqlClient.SqlCommand)

        cmd.Parameters.Add(FIELD_SYSMENUGROUPNO, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSMENUGROUPNO).Value = _sysMenuGroupNo.CurrentValue

    End Sub
#End Region

End Class
End Namespace
