' Maps one row of the [SysMenuGroupItem] table to an object whose eight columns live in DataField
' entries, and supplies a generic collection that loads and deletes those rows through stored
' procedures. The constructor registers every field in _fields and then sets defaults, property
' setters report a Modified state and flag the field dirty, and Populate copies a reader row into
' both current and original values before resetting the state to Unchanged. Update then chooses
' the insert, update or delete procedure from _dataRowState and runs it on the shared connection
' and transaction.
Imports System.Data.SqlClient

Imports Obtaza.Data.Core
Imports Obtaza.CodeBase


Namespace Security
Public Class PersistentSysMenuGroupItem
    Inherits Obtaza.Data.Core.BaseDataObject

    ''' <summary>
    ''' The collection constructor repeats this bracketed name as a literal, so a rename must change
    ''' both places.
    ''' </summary>
    Public Const TABLE_NAME As String = "[SysMenuGroupItem]"

    ''' <summary>
    ''' Each name serves as both the reader column name in Populate and the stored procedure
    ''' parameter name, so it must match the table column and the procedure parameter exactly.
    ''' </summary>
    Public Const FIELD_SYSMENUGROUPNO As String = "SysMenuGroupNo"
    Public Const FIELD_SYSMENUGROUPITEMNO As String = "SysMenuGroupItemNo"
    Public Const FIELD_MENUNAME As String = "MenuName"
    Public Const FIELD_MENUTEXT As String = "MenuText"
    Public Const FIELD_TOOLTIPTEXT As String = "ToolTipText"
    Public Const FIELD_ORDERNO As String = "OrderNo"
    Public Const FIELD_MENULEVEL As String = "MenuLevel"
    Public Const FIELD_IMAGEINDEX As String = "ImageIndex"

    ''' <summary>
    ''' Only these first two fields are sent to the delete procedure, and they are the two values
    ''' the keyed Load and Delete of the collection take.
    ''' </summary>
    Protected _sysMenuGroupNo As DataField = New DataField(FIELD_SYSMENUGROUPNO, GetType(Integer), True)
    Protected _sysMenuGroupItemNo As DataField = New DataField(FIELD_SYSMENUGROUPITEMNO, GetType(Integer), True)
    Protected _menuName As DataField = New DataField(FIELD_MENUNAME, GetType(String), False)
    Protected _menuText As DataField = New DataField(FIELD_MENUTEXT, GetType(String), False)
    Protected _toolTipText As DataField = New DataField(FIELD_TOOLTIPTEXT, GetType(String), False)
    Protected _orderNo As DataField = New DataField(FIELD_ORDERNO, GetType(Integer), False)
    Protected _menuLevel As DataField = New DataField(FIELD_MENULEVEL, GetType(Integer), False)
    Protected _imageIndex As DataField = New DataField(FIELD_IMAGEINDEX, GetType(Integer), False)



    ''' <summary>
    ''' Fields must be in _fields before anything calls ValidateField, because validation only walks
    ''' that collection; a field left unregistered is never checked.
    ''' </summary>
    Public Sub New()
        InitializeDataFieldCollection()
        SetDefaults()
    End Sub

    Public Property SysMenuGroupNo() As Integer
        Get
            Return _sysMenuGroupNo.CurrentValue
        End Get
        Set(ByVal Value As Integer)
            ' The state change is reported only when the value differs, but IsDirty is set on
            ' every assignment, so assigning OrderNo 3 over 3 marks the field dirty without making
            ' the row Modified.
            If (_sysMenuGroupNo.CurrentValue <> Value) Then DataStateChanged(DataRowState.Modified, FIELD_SYSMENUGROUPNO)
            _sysMenuGroupNo.CurrentValue = Value
            _sysMenuGroupNo.IsDirty = True
        End Set
    End Property

    Public Property SysMenuGroupItemNo() As Integer
        Get
            Return _sysMenuGroupItemNo.CurrentValue
        End Get
        Set(ByVal Value As Integer)
            If (_sysMenuGroupItemNo.CurrentValue <> Value) Then DataStateChanged(DataRowState.Modified, FIELD_SYSMENUGROUPITEMNO)
            _sysMenuGroupItemNo.CurrentValue = Value
            _sysMenuGroupItemNo.IsDirty = True
        End Set
    End Property

    Public Property MenuName() As String
        Get
            Return _menuName.CurrentValue
        End Get
        Set(ByVal Value As String)
            If (_menuName.CurrentValue <> Value) Then DataStateChanged(DataRowState.Modified, FIELD_MENUNAME)
            _menuName.CurrentValue = Value
            _menuName.IsDirty = True
        End Set
    End Property

    Public Property MenuText() As String
        Get
            Return _menuText.CurrentValue
        End Get
        Set(ByVal Value As String)
            If (_menuText.CurrentValue <> Value) Then DataStateChanged(DataRowState.Modified, FIELD_MENUTEXT)
            _menuText.CurrentValue = Value
            _menuText.IsDirty = True
        End Set
    End Property

    Public Property ToolTipText() As String
        Get
            Return _toolTipText.CurrentValue
        End Get
        Set(ByVal Value As String)
            If (_toolTipText.CurrentValue <> Value) Then DataStateChanged(DataRowState.Modified, FIELD_TOOLTIPTEXT)
            _toolTipText.CurrentValue = Value
            _toolTipText.IsDirty = True
        End Set
    End Property

    Public Property OrderNo() As Integer
        Get
            Return _orderNo.CurrentValue
        End Get
        Set(ByVal Value As Integer)
            If (_orderNo.CurrentValue <> Value) Then DataStateChanged(DataRowState.Modified, FIELD_ORDERNO)
            _orderNo.CurrentValue = Value
            _orderNo.IsDirty = True
        End Set
    End Property

    Public Property MenuLevel() As Integer
        Get
            Return _menuLevel.CurrentValue
        End Get
        Set(ByVal Value As Integer)
            If (_menuLevel.CurrentValue <> Value) Then DataStateChanged(DataRowState.Modified, FIELD_MENULEVEL)
            _menuLevel.CurrentValue = Value
            _menuLevel.IsDirty = True
        End Set
    End Property

    Public Property ImageIndex() As Integer
        Get
            Return _imageIndex.CurrentValue
        End Get
        Set(ByVal Value As Integer)
            If (_imageIndex.CurrentValue <> Value) Then DataStateChanged(DataRowState.Modified, FIELD_IMAGEINDEX)
            _imageIndex.CurrentValue = Value
            _imageIndex.IsDirty = True
        End Set
    End Property


    ''' <summary>
    ''' A column that is DBNull leaves its field untouched, so on a fresh object it keeps the
    ''' SetDefaults value, for example 0 for ImageIndex; IsDirty is not reset here.
    ''' </summary>
    Protected Overloads Overrides Sub Populate(ByVal reader As SqlDataReader)

        If (Not IsDBNull(reader(FIELD_SYSMENUGROUPNO))) Then
            _sysMenuGroupNo.CurrentValue = reader(FIELD_SYSMENUGROUPNO)
            _sysMenuGroupNo.OriginalValue = reader(FIELD_SYSMENUGROUPNO)
        End If

        If (Not IsDBNull(reader(FIELD_SYSMENUGROUPITEMNO))) Then
            _sysMenuGroupItemNo.CurrentValue = reader(FIELD_SYSMENUGROUPITEMNO)
            _sysMenuGroupItemNo.OriginalValue = reader(FIELD_SYSMENUGROUPITEMNO)
        End If

        If (Not IsDBNull(reader(FIELD_MENUNAME))) Then
            _menuName.CurrentValue = reader(FIELD_MENUNAME)
            _menuName.OriginalValue = reader(FIELD_MENUNAME)
        End If

        If (Not IsDBNull(reader(FIELD_MENUTEXT))) Then
            _menuText.CurrentValue = reader(FIELD_MENUTEXT)
            _menuText.OriginalValue = reader(FIELD_MENUTEXT)
        End If

        If (Not IsDBNull(reader(FIELD_TOOLTIPTEXT))) Then
            _toolTipText.CurrentValue = reader(FIELD_TOOLTIPTEXT)
            _toolTipText.OriginalValue = reader(FIELD_TOOLTIPTEXT)
        End If

        If (Not IsDBNull(reader(FIELD_ORDERNO))) Then
            _orderNo.CurrentValue = reader(FIELD_ORDERNO)
            _orderNo.OriginalValue = reader(FIELD_ORDERNO)
        End If

        If (Not IsDBNull(reader(FIELD_MENULEVEL))) Then
            _menuLevel.CurrentValue = reader(FIELD_MENULEVEL)
            _menuLevel.OriginalValue = reader(FIELD_MENULEVEL)
        End If

        If (Not IsDBNull(reader(FIELD_IMAGEINDEX))) Then
            _imageIndex.CurrentValue = reader(FIELD_IMAGEINDEX)
            _imageIndex.OriginalValue = reader(FIELD_IMAGEINDEX)
        End If

        ' The state is set directly instead of through DataStateChanged, so a freshly loaded row
        ' is skipped by Update until a setter changes a value.
        _dataRowState = DataRowState.Unchanged

    End Sub


    Public Overrides Sub Update()
        ' An unchanged row returns before any command is built, so calling Update repeatedly after
        ' a save sends nothing to the server.
        If (_dataRowState = DataRowState.Unchanged) Then Return
        Dim cmd As SqlCommand = New SqlCommand
        ' Taking the connection and transaction from _serverConnection lets the command join
        ' whatever transaction that object currently holds.
        cmd.Connection = _serverConnection.ActiveConnection
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Transaction = _serverConnection.ActiveTransaction

        ' Only insert and update validate; a Deleted row goes straight to the delete procedure, so
        ' blank required text never blocks a delete.
        If (_dataRowState = DataRowState.Added) Then
            ValidateField()
            cmd.CommandText = "sysmenugroupitem_Insert"
            InitAddParameters(cmd)
        ElseIf (_dataRowState = DataRowState.Modified) Then
            ValidateField()
            cmd.CommandText = "sysmenugroupitem_Update"
            InitUpdateParameters(cmd)
        ElseIf (_dataRowState = DataRowState.Deleted) Then
            cmd.CommandText = "sysmenugroupitem_DeleteByDbKey"
            InitDeleteParameters(cmd)
        End If
        cmd.ExecuteNonQuery()
        ' The reset happens only after ExecuteNonQuery returns, so if the procedure throws the row
        ' keeps its Added, Modified or Deleted state and a later Update sends the same command
        ' again.
        _dataRowState = DataRowState.Unchanged

    End Sub

    ''' <summary>
    ''' Overriding this lets a subclass filter or add fields; because the constructor calls it, an
    ''' override runs before the subclass's own field initializers.
    ''' </summary>
    Protected Overridable Sub OnAddingDataFieldToCollection(ByVal field As DataField)
        _fields.Add(field)
    End Sub

    Protected Sub InitializeDataFieldCollection()
        OnAddingDataFieldToCollection(_sysMenuGroupNo)
        OnAddingDataFieldToCollection(_sysMenuGroupItemNo)
        OnAddingDataFieldToCollection(_menuName)
        OnAddingDataFieldToCollection(_menuText)
        OnAddingDataFieldToCollection(_toolTipText)
        OnAddingDataFieldToCollection(_orderNo)
        OnAddingDataFieldToCollection(_menuLevel)
        OnAddingDataFieldToCollection(_imageIndex)
    End Sub

    ''' <summary>
    ''' Every field is checked before anything is thrown, so the caller receives one
    ''' AvValidationException listing all failing fields; a MenuText of three spaces trims to empty
    ''' and adds AvMissingDataException, and a 101-character ToolTipText adds
    ''' AvDataOverflowException in the same pass.
    ''' </summary>
    Protected Overridable Sub ValidateField()
        Dim exceptionFound As Boolean = False
        Dim exceptionList As New List(Of AvDataException)
        For Each field As DataField In _fields
            ' Integer fields are never checked for content, so a non-nullable OrderNo of 0 passes;
            ' the DateTime branch cannot fire for this class because it has no DateTime field.
            If Not field.Nullable Then
                If (field.DataType Is GetType(String)) Then
                    If (field.CurrentValue.ToString().Trim = String.Empty) Then
                        exceptionFound = True
                        exceptionList.Add(New AvMissingDataException(field))
                    End If
                ElseIf (field.DataType Is GetType(DateTime)) AndAlso (field.CurrentValue = MyDateTime.MinValue) Then
                    exceptionFound = True
                    exceptionList.Add(New AvInvalidDataException(field))
                End If
            End If
            ' The length check ignores Nullable, so it also applies to MenuName, whose Nullable
            ' flag SetDefaults leaves as DataField sets it; a 31-character MenuName exceeds its
            ' limit of 30.
            If (field.DataType Is GetType(String)) AndAlso field.CurrentValue.ToString().Length > field.MaxLength Then
                exceptionFound = True
                exceptionList.Add(New AvDataOverflowException(field))
            End If
        Next
        If exceptionFound Then
            Throw New AvValidationException("Update", TABLE_NAME, exceptionList)
        End If

    End Sub


    ''' <summary>
    ''' Setting OriginalValue equal to CurrentValue makes a new object start with no difference
    ''' between the two, and the MaxLength values 30, 50 and 100 match the VarChar sizes used for
    ''' the command parameters.
    ''' </summary>
    Private Sub SetDefaults()
        _sysMenuGroupNo.CurrentValue = 0
        _sysMenuGroupNo.OriginalValue = _sysMenuGroupNo.CurrentValue
        _sysMenuGroupNo.Nullable = False

        _sysMenuGroupItemNo.CurrentValue = 0
        _sysMenuGroupItemNo.OriginalValue = _sysMenuGroupItemNo.CurrentValue
        _sysMenuGroupItemNo.Nullable = False

        _menuName.CurrentValue = String.Empty
        _menuName.OriginalValue = _menuName.CurrentValue
        _menuName.MaxLength = 30

        _menuText.CurrentValue = String.Empty
        _menuText.OriginalValue = _menuText.CurrentValue
        _menuText.Nullable = False
        _menuText.MaxLength = 50

        _toolTipText.CurrentValue = String.Empty
        _toolTipText.OriginalValue = _toolTipText.CurrentValue
        _toolTipText.Nullable = False
        _toolTipText.MaxLength = 100

        _orderNo.CurrentValue = 0
        _orderNo.OriginalValue = _orderNo.CurrentValue
        _orderNo.Nullable = False

        _menuLevel.CurrentValue = 0
        _menuLevel.OriginalValue = _menuLevel.CurrentValue
        _menuLevel.Nullable = False

        _imageIndex.CurrentValue = 0
        _imageIndex.OriginalValue = _imageIndex.CurrentValue

    End Sub

    ''' <summary>
    ''' Insert sends all eight columns, key fields included, so the caller must set both key numbers
    ''' before calling Update on an Added row.
    ''' </summary>
    Private Sub InitAddParameters(ByVal cmd As SqlCommand)
        cmd.Parameters.Add(FIELD_SYSMENUGROUPNO, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSMENUGROUPNO).Value = _sysMenuGroupNo.CurrentValue
        cmd.Parameters.Add(FIELD_SYSMENUGROUPITEMNO, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSMENUGROUPITEMNO).Value = _sysMenuGroupItemNo.CurrentValue
        cmd.Parameters.Add(FIELD_MENUNAME, SqlDbType.VarChar, 30)
        cmd.Parameters(FIELD_MENUNAME).Value = _menuName.CurrentValue
        cmd.Parameters.Add(FIELD_MENUTEXT, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_MENUTEXT).Value = _menuText.CurrentValue
        cmd.Parameters.Add(FIELD_TOOLTIPTEXT, SqlDbType.VarChar, 100)
        cmd.Parameters(FIELD_TOOLTIPTEXT).Value = _toolTipText.CurrentValue
        cmd.Parameters.Add(FIELD_ORDERNO, SqlDbType.Int)
        cmd.Parameters(FIELD_ORDERNO).Value = _orderNo.CurrentValue
        cmd.Parameters.Add(FIELD_MENULEVEL, SqlDbType.Int)
        cmd.Parameters(FIELD_MENULEVEL).Value = _menuLevel.CurrentValue
        cmd.Parameters.Add(FIELD_IMAGEINDEX, SqlDbType.Int)
        cmd.Parameters(FIELD_IMAGEINDEX).Value = _imageIndex.CurrentValue
        ' The return value parameter is declared only for insert; Update does not read it after
        ' execution.
        cmd.Parameters.Add("ReturnValue", SqlDbType.Int)
        cmd.Parameters("ReturnValue").Direction = ParameterDirection.ReturnValue
    End Sub

    ''' <summary>
    ''' Same columns as insert, with the two key fields identifying the row; changing a key through
    ''' its setter therefore targets the row with the new key numbers.
    ''' </summary>
    Private Sub InitUpdateParameters(ByVal cmd As SqlCommand)
        cmd.Parameters.Add(FIELD_SYSMENUGROUPNO, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSMENUGROUPNO).Value = _sysMenuGroupNo.CurrentValue
        cmd.Parameters.Add(FIELD_SYSMENUGROUPITEMNO, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSMENUGROUPITEMNO).Value = _sysMenuGroupItemNo.CurrentValue
        cmd.Parameters.Add(FIELD_MENUNAME, SqlDbType.VarChar, 30)
        cmd.Parameters(FIELD_MENUNAME).Value = _menuName.CurrentValue
        cmd.Parameters.Add(FIELD_MENUTEXT, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_MENUTEXT).Value = _menuText.CurrentValue
        cmd.Parameters.Add(FIELD_TOOLTIPTEXT, SqlDbType.VarChar, 100)
        cmd.Parameters(FIELD_TOOLTIPTEXT).Value = _toolTipText.CurrentValue
        cmd.Parameters.Add(FIELD_ORDERNO, SqlDbType.Int)
        cmd.Parameters(FIELD_ORDERNO).Value = _orderNo.CurrentValue
        cmd.Parameters.Add(FIELD_MENULEVEL, SqlDbType.Int)
        cmd.Parameters(FIELD_MENULEVEL).Value = _menuLevel.CurrentValue
        cmd.Parameters.Add(FIELD_IMAGEINDEX, SqlDbType.Int)
        cmd.Parameters(FIELD_IMAGEINDEX).Value = _imageIndex.CurrentValue

    End Sub

    ''' <summary>
    ''' Only the key fields are sent, taken from CurrentValue rather than OriginalValue.
    ''' </summary>
    Private Sub InitDeleteParameters(ByVal cmd As SqlCommand)
        cmd.Parameters.Add(FIELD_SYSMENUGROUPNO, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSMENUGROUPNO).Value = _sysMenuGroupNo.CurrentValue
        cmd.Parameters.Add(FIELD_SYSMENUGROUPITEMNO, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSMENUGROUPITEMNO).Value = _sysMenuGroupItemNo.CurrentValue
    End Sub

End Class

''' <summary>
''' T is the item type the base collection creates; AddNewCore requires it to be castable to
''' IPersistentObject.
''' </summary>
Public Class PersistentSysMenuGroupItemCollection(Of T)
    Inherits Obtaza.Data.Core.BaseDataObjectCollection(Of T)

    Public Sub New(ByVal serverConnection As ServerConnection)
        MyBase.New(serverConnection)
        _tableName = "[SysMenuGroupItem]"

    End Sub

    ''' <summary>
    ''' With no default ordering the select-all procedure is used; otherwise a text command is
    ''' built, so a _defaultOrderBy of "Order By OrderNo" produces "Select * From [SysMenuGroupItem]
    ''' Order By OrderNo".
    ''' </summary>
    Public Overloads Function Load() As Boolean

        Dim reader As SqlDataReader

        If (_defaultOrderBy = String.Empty) Then
            reader = _server.ExecuteProcAndReturnReader("sysmenugroupitem_SelectAll")
        Else
            Dim cmd As SqlCommand = CType(PrepareTextCommand(String.Format("Select * From {0} {1}", _tableName, _defaultOrderBy)), SqlCommand)
            reader = cmd.ExecuteReader()
        End If

        ' The ProcessReader result is returned as is, so this overload never raises
        ' AvLoadFailedException even when _throwNoDataException is set, unlike the keyed Load.
        Return ProcessReader(reader)

    End Function

    ''' <summary>
    ''' Turns a False from ProcessReader into AvLoadFailedException when _throwNoDataException is
    ''' set, or passes False back otherwise; True passes through unchanged.
    ''' </summary>
    Private Function ProcessDataReader(ByVal reader As SqlDataReader) As Boolean
        If Not ProcessReader(reader) Then
            If _throwNoDataException Then
                Throw New AvLoadFailedException(_tableName)
            Else
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Loads the single row matching both key numbers; an empty result goes through
    ''' ProcessDataReader and may throw depending on _throwNoDataException.
    ''' </summary>
    Public Overloads Function Load(ByVal sysMenuGroupNo As Integer, ByVal sysMenuGroupItemNo As Integer) As Boolean
        Dim cmd As SqlCommand = CType(PrepareSpCommand("sysmenugroupitem_SelectByDbKey"), SqlCommand)
        cmd.Parameters.Add("SysMenuGroupNo", SqlDbType.Int)
        cmd.Parameters("SysMenuGroupNo").Value = sysMenuGroupNo
        cmd.Parameters.Add("SysMenuGroupItemNo", SqlDbType.Int)
        cmd.Parameters("SysMenuGroupItemNo").Value = sysMenuGroupItemNo

        Return ProcessDataReader(cmd.ExecuteReader())

    End Function

    ''' <summary>
    ''' Deletes straight from the table without loading an object, so any items already in the
    ''' collection still hold the deleted row.
    ''' </summary>
    Public Sub Delete(ByVal sysMenuGroupNo As Integer, ByVal sysMenuGroupItemNo As Integer)
        Dim cmd As SqlCommand = CType(PrepareSpCommand("sysmenugroupitem_DeleteByDbKey"), SqlCommand)
        cmd.Parameters.Add("SysMenuGroupNo", SqlDbType.Int)
        cmd.Parameters("SysMenuGroupNo").Value = sysMenuGroupNo
        cmd.Parameters.Add("SysMenuGroupItemNo", SqlDbType.Int)
        cmd.Parameters("SysMenuGroupItemNo").Value = sysMenuGroupItemNo

        ' The affected row count is not checked, so a key that matches no row returns normally
        ' unless the procedure itself raises an error.
        Dim rowsAffected As Integer = cmd.ExecuteNonQuery()

    End Sub

    ''' <summary>
    ''' The new item receives the collection's _server so that its own Update can later run on the
    ''' same server; the cast throws InvalidCastException if T does not implement IPersistentObject.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim obj As Obtaza.Data.Core.IPersistentObject = CType(MyBase.AddNewCore(), Obtaza.Data.Core.IPersistentObject)
        obj.DBServer = _server
        Return obj
    End Function

End Class
End Namespace
