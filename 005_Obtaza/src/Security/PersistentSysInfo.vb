' Maps one row of the SysInfo table to an object with fifteen typed properties, each backed by a
' DataField that holds a current value and an original value. The constructor creates the fields,
' registers them in the base class's _fields collection and assigns defaults. Populate then fills
' them from a SqlDataReader and marks the row Unchanged. Property setters report a Modified change
' to the base class, and Update turns the row state into one call to an insert, update or delete
' stored procedure, using the connection and transaction held by the base class. Insert and update
' first pass through ValidateField, which gathers every missing, invalid or over-long value and
' throws them all together.
#Region " Option Statements "

Option Explicit On 

#End Region

#Region " Imports Statements "

Imports System.Data.SqlClient
Imports Obtaza.Data.Core
Imports Obtaza.CodeBase

#End Region

Namespace Security
''' <summary>
''' Relies on _fields, _dataRowState and _serverConnection, which it uses but which are declared in
''' BaseDataObject.
''' </summary>
Public Class PersistentSysInfo
    Inherits BaseDataObject

    ''' <summary>
    ''' Within this class the table name is used only to label the AvValidationException thrown by
    ''' ValidateField; the stored procedures name their own table.
    ''' </summary>
    Public Const TABLE_NAME As String = "[SysInfo]"
    ''' <summary>
    ''' Each FIELD_ constant has three jobs: it names the DataField, it names the column Populate
    ''' reads, and it names the stored procedure parameter in the Init*Parameters methods. Renaming
    ''' one must therefore match both the result set and the procedures.
    ''' </summary>
    Public Const FIELD_SYSTEMID As String = "SystemId"
    Public Const FIELD_PRODUCTNAME As String = "ProductName"
    Public Const FIELD_REGISTEREDCOMPANYNAME As String = "RegisteredCompanyName"
    Public Const FIELD_REGISTEREDUSERNAME As String = "RegisteredUserName"
    Public Const FIELD_PRODUCTDESCRIPTION As String = "ProductDescription"
    Public Const FIELD_MINORVERSION As String = "MinorVersion"
    Public Const FIELD_MAJORVERSION As String = "MajorVersion"
    Public Const FIELD_BUILDVERSION As String = "BuildVersion"
    Public Const FIELD_DATELASTUPDATED As String = "DateLastUpdated"
    Public Const FIELD_ERRORREPORTING As String = "ErrorReporting"
    Public Const FIELD_SUPPORTEMAILADDRESS As String = "SupportEmailAddress"
    Public Const FIELD_ISOFFLINE As String = "IsOffline"
    Public Const FIELD_MESSAGE As String = "Message"
    Public Const FIELD_INSTANCECOUNTER As String = "InstanceCounter"
    Public Const FIELD_NOTES As String = "Notes"

    #Region " Class Member Declarations "
    ''' <summary>
    ''' One DataField per column. Each carries its value type, current and original values, a dirty
    ''' flag, nullability and, for strings, a maximum length that ValidateField enforces.
    ''' </summary>
    Protected _systemId, _productName, _registeredCompanyName, _registeredUserName, _productDescription, _minorVersion, _majorVersion, _buildVersion, _dateLastUpdated, _errorReporting, _supportEmailAddress, _isOffline, _message, _instanceCounter, _notes As DataField
    #End Region

    #Region " Constructors "
    Public Sub New()

        ' Runs the base constructor before any field is built, so the inherited state that
        ' InitializeDataFieldCollection and the setters use is in place first.
        MyBase.New()

        ' Every field must exist before InitializeDataFieldCollection runs, because that method
        ' registers these exact references. A field created afterwards would not be in _fields and
        ' ValidateField would never check it. SystemId is the only field created with True as its
        ' third argument.
        _systemId = New DataField(FIELD_SYSTEMID, GetType(System.Int32), True)
        _productName = New DataField(FIELD_PRODUCTNAME, GetType(System.String), False)
        _registeredCompanyName = New DataField(FIELD_REGISTEREDCOMPANYNAME, GetType(System.String), False)
        _registeredUserName = New DataField(FIELD_REGISTEREDUSERNAME, GetType(System.String), False)
        _productDescription = New DataField(FIELD_PRODUCTDESCRIPTION, GetType(System.String), False)
        _minorVersion = New DataField(FIELD_MINORVERSION, GetType(System.Int32), False)
        _majorVersion = New DataField(FIELD_MAJORVERSION, GetType(System.Int32), False)
        _buildVersion = New DataField(FIELD_BUILDVERSION, GetType(System.Int32), False)
        _dateLastUpdated = New DataField(FIELD_DATELASTUPDATED, GetType(System.DateTime), False)
        _errorReporting = New DataField(FIELD_ERRORREPORTING, GetType(System.Boolean), False)
        _supportEmailAddress = New DataField(FIELD_SUPPORTEMAILADDRESS, GetType(System.String), False)
        _isOffline = New DataField(FIELD_ISOFFLINE, GetType(System.Boolean), False)
        _message = New DataField(FIELD_MESSAGE, GetType(System.String), False)
        _instanceCounter = New DataField(FIELD_INSTANCECOUNTER, GetType(System.Int32), False)
        _notes = New DataField(FIELD_NOTES, GetType(System.String), False)

        ' SetDefaults runs last, so a fresh object holds the default values until Populate or the
        ' setters replace them.
        InitializeDataFieldCollection()
        SetDefaults()

    End Sub

    #End Region

    #Region " Public Properties "
    ''' <summary>
    ''' SystemId is the only value sent by InitDeleteParameters, and it is the single field
    ''' SetDefaults marks non-nullable.
    ''' </summary>
    Public Property SystemId() As Int32
        Get
            Return CType(_systemId.CurrentValue, Int32)
        End Get
        Set(ByVal Value As Int32)
            ' Only a real change reports Modified to the base class, but IsDirty is set on every
            ' assignment. For example, writing 3 over a stored 3 leaves the row state alone yet
            ' still marks the field dirty. The <> is a late-bound comparison against the stored
            ' Object value.
            If (_systemId.CurrentValue <> Value) Then
                DataStateChanged(DataRowState.Modified, FIELD_SYSTEMID)
            End If
            _systemId.CurrentValue = Value
            _systemId.IsDirty = true
        End Set
    End Property

    Public Property ProductName() As String
        Get
            Return CType(_productName.CurrentValue, String)
        End Get
        Set(ByVal Value As String)
            ' Same pattern as SystemId. The string comparison decides whether the row is reported
            ' as Modified, and the new value is stored either way.
            If (_productName.CurrentValue <> Value) Then
                DataStateChanged(DataRowState.Modified, FIELD_PRODUCTNAME)
            End If
            _productName.CurrentValue = Value
            _productName.IsDirty = true
        End Set
    End Property

    Public Property RegisteredCompanyName() As String
        Get
            Return CType(_registeredCompanyName.CurrentValue, String)
        End Get
        Set(ByVal Value As String)
            If (_registeredCompanyName.CurrentValue <> Value) Then
                DataStateChanged(DataRowState.Modified, FIELD_REGISTEREDCOMPANYNAME)
            End If
            _registeredCompanyName.CurrentValue = Value
            _registeredCompanyName.IsDirty = true
        End Set
    End Property

    ''' <summary>
    ''' Length is not checked on assignment. A 31-character name is accepted here and only rejected
    ''' by ValidateField when Update runs, because MaxLength for this field is 30.
    ''' </summary>
    Public Property RegisteredUserName() As String
        Get
            Return CType(_registeredUserName.CurrentValue, String)
        End Get
        Set(ByVal Value As String)
            If (_registeredUserName.CurrentValue <> Value) Then
                DataStateChanged(DataRowState.Modified, FIELD_REGISTEREDUSERNAME)
            End If
            _registeredUserName.CurrentValue = Value
            _registeredUserName.IsDirty = true
        End Set
    End Property

    Public Property ProductDescription() As String
        Get
            Return CType(_productDescription.CurrentValue, String)
        End Get
        Set(ByVal Value As String)
            If (_productDescription.CurrentValue <> Value) Then
                DataStateChanged(DataRowState.Modified, FIELD_PRODUCTDESCRIPTION)
            End If
            _productDescription.CurrentValue = Value
            _productDescription.IsDirty = true
        End Set
    End Property

    ''' <summary>
    ''' MinorVersion, MajorVersion and BuildVersion are independent Int32 fields with no cross-check
    ''' between them. Any value, including 0 or a negative number, passes validation.
    ''' </summary>
    Public Property MinorVersion() As Int32
        Get
            Return CType(_minorVersion.CurrentValue, Int32)
        End Get
        Set(ByVal Value As Int32)
            If (_minorVersion.CurrentValue <> Value) Then
                DataStateChanged(DataRowState.Modified, FIELD_MINORVERSION)
            End If
            _minorVersion.CurrentValue = Value
            _minorVersion.IsDirty = true
        End Set
    End Property

    Public Property MajorVersion() As Int32
        Get
            Return CType(_majorVersion.CurrentValue, Int32)
        End Get
        Set(ByVal Value As Int32)
            If (_majorVersion.CurrentValue <> Value) Then
                DataStateChanged(DataRowState.Modified, FIELD_MAJORVERSION)
            End If
            _majorVersion.CurrentValue = Value
            _majorVersion.IsDirty = true
        End Set
    End Property

    Public Property BuildVersion() As Int32
        Get
            Return CType(_buildVersion.CurrentValue, Int32)
        End Get
        Set(ByVal Value As Int32)
            If (_buildVersion.CurrentValue <> Value) Then
                DataStateChanged(DataRowState.Modified, FIELD_BUILDVERSION)
            End If
            _buildVersion.CurrentValue = Value
            _buildVersion.IsDirty = true
        End Set
    End Property

    ''' <summary>
    ''' The default is MyDateTime.MinValue, which ValidateField treats as "not set" when the field
    ''' is non-nullable. A record must get a real date from this setter or from Populate before an
    ''' insert or update can pass.
    ''' </summary>
    Public Property DateLastUpdated() As DateTime
        Get
            Return CType(_dateLastUpdated.CurrentValue, DateTime)
        End Get
        Set(ByVal Value As DateTime)
            If (_dateLastUpdated.CurrentValue <> Value) Then
                DataStateChanged(DataRowState.Modified, FIELD_DATELASTUPDATED)
            End If
            _dateLastUpdated.CurrentValue = Value
            _dateLastUpdated.IsDirty = true
        End Set
    End Property

    ''' <summary>
    ''' Booleans have no emptiness check in ValidateField, so the default False is always a valid
    ''' value to send as a Bit parameter.
    ''' </summary>
    Public Property ErrorReporting() As Boolean
        Get
            Return CType(_errorReporting.CurrentValue, Boolean)
        End Get
        Set(ByVal Value As Boolean)
            If (_errorReporting.CurrentValue <> Value) Then
                DataStateChanged(DataRowState.Modified, FIELD_ERRORREPORTING)
            End If
            _errorReporting.CurrentValue = Value
            _errorReporting.IsDirty = true
        End Set
    End Property

    Public Property SupportEmailAddress() As String
        Get
            Return CType(_supportEmailAddress.CurrentValue, String)
        End Get
        Set(ByVal Value As String)
            If (_supportEmailAddress.CurrentValue <> Value) Then
                DataStateChanged(DataRowState.Modified, FIELD_SUPPORTEMAILADDRESS)
            End If
            _supportEmailAddress.CurrentValue = Value
            _supportEmailAddress.IsDirty = true
        End Set
    End Property

    Public Property IsOffline() As Boolean
        Get
            Return CType(_isOffline.CurrentValue, Boolean)
        End Get
        Set(ByVal Value As Boolean)
            If (_isOffline.CurrentValue <> Value) Then
                DataStateChanged(DataRowState.Modified, FIELD_ISOFFLINE)
            End If
            _isOffline.CurrentValue = Value
            _isOffline.IsDirty = true
        End Set
    End Property

    Public Property Message() As String
        Get
            Return CType(_message.CurrentValue, String)
        End Get
        Set(ByVal Value As String)
            If (_message.CurrentValue <> Value) Then
                DataStateChanged(DataRowState.Modified, FIELD_MESSAGE)
            End If
            _message.CurrentValue = Value
            _message.IsDirty = true
        End Set
    End Property

    ''' <summary>
    ''' The setter only stores the value; this class never increments InstanceCounter itself, so any
    ''' counting is up to the caller.
    ''' </summary>
    Public Property InstanceCounter() As Int32
        Get
            Return CType(_instanceCounter.CurrentValue, Int32)
        End Get
        Set(ByVal Value As Int32)
            If (_instanceCounter.CurrentValue <> Value) Then
                DataStateChanged(DataRowState.Modified, FIELD_INSTANCECOUNTER)
            End If
            _instanceCounter.CurrentValue = Value
            _instanceCounter.IsDirty = true
        End Set
    End Property

    ''' <summary>
    ''' Notes has a MaxLength of 50, the same as the VarChar size used for its parameter.
    ''' </summary>
    Public Property Notes() As String
        Get
            Return CType(_notes.CurrentValue, String)
        End Get
        Set(ByVal Value As String)
            If (_notes.CurrentValue <> Value) Then
                DataStateChanged(DataRowState.Modified, FIELD_NOTES)
            End If
            _notes.CurrentValue = Value
            _notes.IsDirty = true
        End Set
    End Property
    #End Region

    #Region " BaseObject Methods "

    ''' <summary>
    ''' Reads each column by name from the reader's current row. The caller must have already
    ''' advanced the reader to a row, and the result set must include all fifteen columns, because
    ''' reading a missing name throws.
    ''' </summary>
    Protected Overloads Overrides Sub Populate(ByVal reader As SqlDataReader)

        ' A null column is skipped, so the field keeps its previous value. On a fresh object that
        ' is the SetDefaults value, for example an empty string for ProductName or 0 for
        ' MinorVersion.
        If Not IsDBNull(reader.Item(FIELD_SYSTEMID)) Then
            ' Writing the same column to both current and original makes them agree right after a
            ' load. This path bypasses the property setters, so no Modified change is reported and
            ' IsDirty is not touched.
            _systemId.CurrentValue = reader.Item(FIELD_SYSTEMID)
            _systemId.OriginalValue = reader.Item(FIELD_SYSTEMID)
        End If

        If Not IsDBNull(reader.Item(FIELD_PRODUCTNAME)) Then
            _productName.CurrentValue = reader.Item(FIELD_PRODUCTNAME)
            _productName.OriginalValue = reader.Item(FIELD_PRODUCTNAME)
        End If

        If Not IsDBNull(reader.Item(FIELD_REGISTEREDCOMPANYNAME)) Then
            _registeredCompanyName.CurrentValue = reader.Item(FIELD_REGISTEREDCOMPANYNAME)
            _registeredCompanyName.OriginalValue = reader.Item(FIELD_REGISTEREDCOMPANYNAME)
        End If

        If Not IsDBNull(reader.Item(FIELD_REGISTEREDUSERNAME)) Then
            _registeredUserName.CurrentValue = reader.Item(FIELD_REGISTEREDUSERNAME)
            _registeredUserName.OriginalValue = reader.Item(FIELD_REGISTEREDUSERNAME)
        End If

        If Not IsDBNull(reader.Item(FIELD_PRODUCTDESCRIPTION)) Then
            _productDescription.CurrentValue = reader.Item(FIELD_PRODUCTDESCRIPTION)
            _productDescription.OriginalValue = reader.Item(FIELD_PRODUCTDESCRIPTION)
        End If

        If Not IsDBNull(reader.Item(FIELD_MINORVERSION)) Then
            _minorVersion.CurrentValue = reader.Item(FIELD_MINORVERSION)
            _minorVersion.OriginalValue = reader.Item(FIELD_MINORVERSION)
        End If

        If Not IsDBNull(reader.Item(FIELD_MAJORVERSION)) Then
            _majorVersion.CurrentValue = reader.Item(FIELD_MAJORVERSION)
            _majorVersion.OriginalValue = reader.Item(FIELD_MAJORVERSION)
        End If

        If Not IsDBNull(reader.Item(FIELD_BUILDVERSION)) Then
            _buildVersion.CurrentValue = reader.Item(FIELD_BUILDVERSION)
            _buildVersion.OriginalValue = reader.Item(FIELD_BUILDVERSION)
        End If

        ' DateLastUpdated follows the same null rule. A null date keeps the MyDateTime.MinValue
        ' default, which ValidateField later rejects if the field is non-nullable.
        If Not IsDbNull(reader.Item(FIELD_DATELASTUPDATED)) Then
            _dateLastUpdated.CurrentValue = reader.Item(FIELD_DATELASTUPDATED)
            _dateLastUpdated.OriginalValue = reader.Item(FIELD_DATELASTUPDATED)
        End If

        If Not IsDBNull(reader.Item(FIELD_ERRORREPORTING)) Then
            _errorReporting.CurrentValue = reader.Item(FIELD_ERRORREPORTING)
            _errorReporting.OriginalValue = reader.Item(FIELD_ERRORREPORTING)
        End If

        If Not IsDBNull(reader.Item(FIELD_SUPPORTEMAILADDRESS)) Then
            _supportEmailAddress.CurrentValue = reader.Item(FIELD_SUPPORTEMAILADDRESS)
            _supportEmailAddress.OriginalValue = reader.Item(FIELD_SUPPORTEMAILADDRESS)
        End If

        If Not IsDBNull(reader.Item(FIELD_ISOFFLINE)) Then
            _isOffline.CurrentValue = reader.Item(FIELD_ISOFFLINE)
            _isOffline.OriginalValue = reader.Item(FIELD_ISOFFLINE)
        End If

        If Not IsDBNull(reader.Item(FIELD_MESSAGE)) Then
            _message.CurrentValue = reader.Item(FIELD_MESSAGE)
            _message.OriginalValue = reader.Item(FIELD_MESSAGE)
        End If

        If Not IsDBNull(reader.Item(FIELD_INSTANCECOUNTER)) Then
            _instanceCounter.CurrentValue = reader.Item(FIELD_INSTANCECOUNTER)
            _instanceCounter.OriginalValue = reader.Item(FIELD_INSTANCECOUNTER)
        End If

        If Not IsDBNull(reader.Item(FIELD_NOTES)) Then
            _notes.CurrentValue = reader.Item(FIELD_NOTES)
            _notes.OriginalValue = reader.Item(FIELD_NOTES)
        End If


        ' Set only after every field is filled, so a freshly loaded row is not left as Added or
        ' Modified. Without this, the next Update would write back the row that was just read.
        _dataRowState = DataRowState.Unchanged

    End Sub

    ''' <summary>
    ''' Runs exactly one stored procedure chosen by _dataRowState, or none at all.
    ''' </summary>
    Public Overrides Sub Update()

        ' An unchanged row returns before any command is built, so repeated Update calls on a
        ' clean object never reach the database.
        If (_dataRowState = DataRowState.Unchanged) Then
            Return
        End If

        Dim cmd As New SqlCommand

        ' Uses the shared connection and transaction of _serverConnection, so this call joins
        ' whatever transaction the caller has open. The cast requires the active connection to be
        ' a SqlConnection.
        cmd.Connection = CType(_serverConnection.ActiveConnection, SqlClient.SqlConnection)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Transaction = _serverConnection.ActiveTransaction

        If (_dataRowState = DataRowState.Added) Then

            ' Validation runs before any parameter is added. If it throws, nothing is executed and
            ' the row stays Added, so a later Update can retry after the values are corrected.
            ValidateField()
            cmd.CommandText = "sysinfo_Insert"
            InitAddParameters(cmd)

        ElseIf (_dataRowState = DataRowState.Modified) Then

            ' Modified rows go through the same validation, so an update cannot write a value that
            ' an insert would reject.
            ValidateField()
            cmd.CommandText = "sysinfo_Update"
            InitUpdateParameters(cmd)

        ElseIf (_dataRowState = DataRowState.Deleted) Then

            ' Delete skips ValidateField because only SystemId is sent. A row with empty or
            ' over-long strings can still be deleted.
            cmd.CommandText = "sysinfo_DeleteByDbKey"
            InitDeleteParameters(cmd)

        End If

        ' If the procedure throws, the exception propagates before the state reset below, leaving
        ' the row marked as pending.
        cmd.ExecuteNonQuery()
        ' After success the row reads Unchanged, so a second Update does nothing until a setter
        ' reports a new change. Field IsDirty flags and original values are not reset here.
        _dataRowState = DataRowState.Unchanged

    End Sub

    ''' <summary>
    ''' An overridable hook, so a subclass can skip, wrap or record fields as they are registered.
    ''' Any field it leaves out of _fields is ignored by ValidateField.
    ''' </summary>
    Protected Overridable Sub OnAddingDataFieldToCollection(ByVal field As DataField)
        _fields.Add(field)
    End Sub

    Protected Sub InitializeDataFieldCollection()

        ' Registration order sets the iteration order in ValidateField, and therefore the order of
        ' exceptions in the list it throws.
        OnAddingDataFieldToCollection(_systemId)
        OnAddingDataFieldToCollection(_productName)
        OnAddingDataFieldToCollection(_registeredCompanyName)
        OnAddingDataFieldToCollection(_registeredUserName)
        OnAddingDataFieldToCollection(_productDescription)
        OnAddingDataFieldToCollection(_minorVersion)
        OnAddingDataFieldToCollection(_majorVersion)
        OnAddingDataFieldToCollection(_buildVersion)
        OnAddingDataFieldToCollection(_dateLastUpdated)
        OnAddingDataFieldToCollection(_errorReporting)
        OnAddingDataFieldToCollection(_supportEmailAddress)
        OnAddingDataFieldToCollection(_isOffline)
        OnAddingDataFieldToCollection(_message)
        OnAddingDataFieldToCollection(_instanceCounter)
        OnAddingDataFieldToCollection(_notes)

    End Sub

    ''' <summary>
    ''' Collects every problem before throwing, instead of stopping at the first, so one
    ''' AvValidationException can report all bad fields at once.
    ''' </summary>
    Protected Overridable Sub ValidateField()

        Dim invalidFieldFound As Boolean = False
        Dim exceptions As New List(Of AvDataException)

        For Each field As DataField In _fields
            ' Non-nullable checks differ by type. A string fails if it trims to empty, so "   "
            ' raises AvMissingDataException. A DateTime fails if it equals MyDateTime.MinValue,
            ' which raises AvInvalidDataException. Int32 and Boolean fields have no such check, so
            ' 0 and False always pass.
            If Not field.Nullable Then
                If field.DataType Is GetType(System.String) Then
                    If field.CurrentValue.ToString.Trim = String.Empty Then
                        invalidFieldFound = True
                        exceptions.Add(New AvMissingDataException(field))
                    End If
                ElseIf field.DataType Is GetType(DateTime) Then
                    If field.CurrentValue = MyDateTime.MinValue Then
                        invalidFieldFound = True
                        exceptions.Add(New AvInvalidDataException(field))
                    End If
                End If
            End If

            ' The length check applies to every string field whether or not it is nullable, and it
            ' uses the untrimmed length. A non-nullable RegisteredUserName of 31 spaces would add
            ' both a missing-data and an overflow exception.
            If field.DataType Is GetType(System.String) Then
                If field.CurrentValue.ToString.Length > field.MaxLength Then
                    invalidFieldFound = True
                    exceptions.Add(New AvDataOverflowException(field))
                End If
            End If
        Next

        ' A single throw carries the whole list, labelled with "Update" and TABLE_NAME. Update
        ' catches nothing, so this ends the call before any SQL runs.
        If invalidFieldFound Then
            Throw New AvValidationException("Update", TABLE_NAME, exceptions)
        End If

    End Sub

    ''' <summary>
    ''' Gives every field a starting value and copies it into OriginalValue, so current and original
    ''' agree on a new object. Only SystemId is explicitly marked non-nullable here.
    ''' </summary>
    Private Sub SetDefaults()
        _systemId.CurrentValue = 0
        _systemId.OriginalValue = _systemId.CurrentValue
        _systemId.Nullable = False


        _productName.CurrentValue = String.Empty
        _productName.OriginalValue = _productName.CurrentValue

        ' The MaxLength values set in this method (50, 50, 30, 255, 50, 255, 50) mirror the
        ' VarChar sizes in InitAddParameters and InitUpdateParameters. Change the two together so
        ' validation and the parameter sizes agree.
        _productName.MaxLength = 50


        _registeredCompanyName.CurrentValue = String.Empty
        _registeredCompanyName.OriginalValue = _registeredCompanyName.CurrentValue

        _registeredCompanyName.MaxLength = 50


        _registeredUserName.CurrentValue = String.Empty
        _registeredUserName.OriginalValue = _registeredUserName.CurrentValue

        _registeredUserName.MaxLength = 30


        _productDescription.CurrentValue = String.Empty
        _productDescription.OriginalValue = _productDescription.CurrentValue

        _productDescription.MaxLength = 255


        _minorVersion.CurrentValue = 0
        _minorVersion.OriginalValue = _minorVersion.CurrentValue


        _majorVersion.CurrentValue = 0
        _majorVersion.OriginalValue = _majorVersion.CurrentValue


        _buildVersion.CurrentValue = 0
        _buildVersion.OriginalValue = _buildVersion.CurrentValue


        ' MinValue is the "no date yet" marker that ValidateField compares against, so replacing
        ' this default also changes what counts as missing.
        _dateLastUpdated.CurrentValue = MyDateTime.MinValue
        _dateLastUpdated.OriginalValue = _dateLastUpdated.CurrentValue


        _errorReporting.CurrentValue = False
        _errorReporting.OriginalValue = _errorReporting.CurrentValue


        _supportEmailAddress.CurrentValue = String.Empty
        _supportEmailAddress.OriginalValue = _supportEmailAddress.CurrentValue

        _supportEmailAddress.MaxLength = 50


        _isOffline.CurrentValue = False
        _isOffline.OriginalValue = _isOffline.CurrentValue


        _message.CurrentValue = String.Empty
        _message.OriginalValue = _message.CurrentValue

        _message.MaxLength = 255


        ' InstanceCounter starts at 0 and, like the other Int32 fields, has no MaxLength, because
        ' the length check only applies to strings.
        _instanceCounter.CurrentValue = 0
        _instanceCounter.OriginalValue = _instanceCounter.CurrentValue


        _notes.CurrentValue = String.Empty
        _notes.OriginalValue = _notes.CurrentValue

        _notes.MaxLength = 50

    End Sub

    ''' <summary>
    ''' Sends all fifteen columns, including SystemId, as the insert procedure's parameters. The
    ''' names carry no @ prefix and are matched to the procedure by name.
    ''' </summary>
    Private Sub InitAddParameters(ByVal cmd As SqlCommand)
        cmd.Parameters.Add(FIELD_SYSTEMID, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSTEMID).Value = _systemId.CurrentValue
        ' The sizes given here match the MaxLength that ValidateField has already enforced. For
        ' example, a 50-character ProductName passes both.
        cmd.Parameters.Add(FIELD_PRODUCTNAME, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_PRODUCTNAME).Value = _productName.CurrentValue
        cmd.Parameters.Add(FIELD_REGISTEREDCOMPANYNAME, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_REGISTEREDCOMPANYNAME).Value = _registeredCompanyName.CurrentValue
        cmd.Parameters.Add(FIELD_REGISTEREDUSERNAME, SqlDbType.VarChar, 30)
        cmd.Parameters(FIELD_REGISTEREDUSERNAME).Value = _registeredUserName.CurrentValue
        cmd.Parameters.Add(FIELD_PRODUCTDESCRIPTION, SqlDbType.VarChar, 255)
        cmd.Parameters(FIELD_PRODUCTDESCRIPTION).Value = _productDescription.CurrentValue
        cmd.Parameters.Add(FIELD_MINORVERSION, SqlDbType.Int)
        cmd.Parameters(FIELD_MINORVERSION).Value = _minorVersion.CurrentValue
        cmd.Parameters.Add(FIELD_MAJORVERSION, SqlDbType.Int)
        cmd.Parameters(FIELD_MAJORVERSION).Value = _majorVersion.CurrentValue
        cmd.Parameters.Add(FIELD_BUILDVERSION, SqlDbType.Int)
        cmd.Parameters(FIELD_BUILDVERSION).Value = _buildVersion.CurrentValue
        ' The DateTime value is passed as-is. Because ValidateField has run, a non-nullable date
        ' here is never MyDateTime.MinValue.
        cmd.Parameters.Add(FIELD_DATELASTUPDATED, SqlDbType.DateTime)
        cmd.Parameters(FIELD_DATELASTUPDATED).Value = _dateLastUpdated.CurrentValue
        cmd.Parameters.Add(FIELD_ERRORREPORTING, SqlDbType.Bit)
        cmd.Parameters(FIELD_ERRORREPORTING).Value = _errorReporting.CurrentValue
        cmd.Parameters.Add(FIELD_SUPPORTEMAILADDRESS, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_SUPPORTEMAILADDRESS).Value = _supportEmailAddress.CurrentValue
        cmd.Parameters.Add(FIELD_ISOFFLINE, SqlDbType.Bit)
        cmd.Parameters(FIELD_ISOFFLINE).Value = _isOffline.CurrentValue
        cmd.Parameters.Add(FIELD_MESSAGE, SqlDbType.VarChar, 255)
        cmd.Parameters(FIELD_MESSAGE).Value = _message.CurrentValue
        cmd.Parameters.Add(FIELD_INSTANCECOUNTER, SqlDbType.Int)
        cmd.Parameters(FIELD_INSTANCECOUNTER).Value = _instanceCounter.CurrentValue
        cmd.Parameters.Add(FIELD_NOTES, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_NOTES).Value = _notes.CurrentValue
        ' Declared with ReturnValue direction, so after ExecuteNonQuery the procedure's integer
        ' return code sits in this parameter's Value.
        cmd.Parameters.Add("ReturnValue", SqlDbType.Int)
        cmd.Parameters("ReturnValue").Direction = ParameterDirection.ReturnValue
    End Sub

    ''' <summary>
    ''' Sends the same fifteen values as the insert, without the return-value parameter. Which row
    ''' changes is decided inside the procedure, from the SystemId sent alongside the other columns.
    ''' </summary>
    Private Sub InitUpdateParameters(ByVal cmd As SqlCommand)
        cmd.Parameters.Add(FIELD_SYSTEMID, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSTEMID).Value = _systemId.CurrentValue
        cmd.Parameters.Add(FIELD_PRODUCTNAME, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_PRODUCTNAME).Value = _productName.CurrentValue
        cmd.Parameters.Add(FIELD_REGISTEREDCOMPANYNAME, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_REGISTEREDCOMPANYNAME).Value = _registeredCompanyName.CurrentValue
        cmd.Parameters.Add(FIELD_REGISTEREDUSERNAME, SqlDbType.VarChar, 30)
        cmd.Parameters(FIELD_REGISTEREDUSERNAME).Value = _registeredUserName.CurrentValue
        cmd.Parameters.Add(FIELD_PRODUCTDESCRIPTION, SqlDbType.VarChar, 255)
        cmd.Parameters(FIELD_PRODUCTDESCRIPTION).Value = _productDescription.CurrentValue
        cmd.Parameters.Add(FIELD_MINORVERSION, SqlDbType.Int)
        cmd.Parameters(FIELD_MINORVERSION).Value = _minorVersion.CurrentValue
        cmd.Parameters.Add(FIELD_MAJORVERSION, SqlDbType.Int)
        cmd.Parameters(FIELD_MAJORVERSION).Value = _majorVersion.CurrentValue
        cmd.Parameters.Add(FIELD_BUILDVERSION, SqlDbType.Int)
        cmd.Parameters(FIELD_BUILDVERSION).Value = _buildVersion.CurrentValue
        cmd.Parameters.Add(FIELD_DATELASTUPDATED, SqlDbType.DateTime)
        cmd.Parameters(FIELD_DATELASTUPDATED).Value = _dateLastUpdated.CurrentValue
        cmd.Parameters.Add(FIELD_ERRORREPORTING, SqlDbType.Bit)
        cmd.Parameters(FIELD_ERRORREPORTING).Value = _errorReporting.CurrentValue
        cmd.Parameters.Add(FIELD_SUPPORTEMAILADDRESS, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_SUPPORTEMAILADDRESS).Value = _supportEmailAddress.CurrentValue
        cmd.Parameters.Add(FIELD_ISOFFLINE, SqlDbType.Bit)
        cmd.Parameters(FIELD_ISOFFLINE).Value = _isOffline.CurrentValue
        cmd.Parameters.Add(FIELD_MESSAGE, SqlDbType.VarChar, 255)
        cmd.Parameters(FIELD_MESSAGE).Value = _message.CurrentValue
        cmd.Parameters.Add(FIELD_INSTANCECOUNTER, SqlDbType.Int)
        cmd.Parameters(FIELD_INSTANCECOUNTER).Value = _instanceCounter.CurrentValue
        cmd.Parameters.Add(FIELD_NOTES, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_NOTES).Value = _notes.CurrentValue
    End Sub

    ''' <summary>
    ''' Delete needs only the key, so just SystemId is sent. Its value is the current one, which a
    ''' setter may have changed since the row was loaded.
    ''' </summary>
    Private Sub InitDeleteParameters(ByVal cmd As SqlCommand)
        cmd.Parameters.Add(FIELD_SYSTEMID, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSTEMID).Value = _systemId.CurrentValue

    End Sub

    #End Region

End Class
End Namespace
