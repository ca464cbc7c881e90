' Represents one row of the [AvMailService] table, holding each column in a DataField that keeps a
' current value, an original value, a dirty flag and validation limits. The constructor first
' registers every field in _fields and then gives each one its default, nullability and maximum
' length, which ValidateField later reads. Populate fills the fields from a SqlDataReader and
' marks the object unchanged, and the property setters record edits through DataStateChanged.
' Update then reads _dataRowState to pick the insert, update or delete stored procedure,
' validating first for insert and update. After an insert, the new key comes back through the
' procedure's return value.
Imports System.Data
Imports System.Data.SqlClient
Imports Obtaza.Data
Imports Obtaza.Data.Core
Imports Obtaza.CodeBase

Namespace Windows.Forms
''' <summary>
''' Works through three pieces of shared state: _fields lists the DataField objects that validation
''' walks, _dataRowState holds the pending change that Update acts on, and _serverConnection
''' supplies the connection and transaction for every write.
''' </summary>
Public Class PersistentAvMailService : Inherits BaseDataObject
    ''' <summary>
    ''' Both calls run after the field initializers below, so every DataField already exists.
    ''' SetDefaults works on the same objects that were just registered, so an object built here
    ''' holds its defaults in each registered field.
    ''' </summary>
    Public Sub New()
        ' InitializeDataFieldCollection calls an Overridable method, so a subclass override runs
        ' during this constructor, before the subclass's own field initializers and constructor
        ' body.
        InitializeDataFieldCollection()
        SetDefaults()
    End Sub

    '==============================================================================
    ' TABLE, FIELD NAMES
    '==============================================================================
    Public Const TABLE_NAME As String = "[AvMailService]"
    ''' <summary>
    ''' Each constant names both a column read by Populate and a parameter passed to the stored
    ''' procedures. Both lookups are by name, so the text must match the database names exactly,
    ''' spelling included.
    ''' </summary>
    Public Const FIELD_MAILSERVICEID As String = "MailServiceID"
    Public Const FIELD_SERVICENAME As String = "ServiceName"
    Public Const FIELD_DOMAINNAME As String = "DomainName"
    Public Const FIELD_SERVERNAME As String = "ServerName"
    Public Const FIELD_USENETWORKCREDENTIAL As String = "UseNetworkCredential"
    Public Const FIELD_USERNAME As String = "UserName"
    Public Const FIELD_PASSWORD As String = "Password"
    Public Const FIELD_PORTNUMBER As String = "PortNumber"
    Public Const FIELD_DELIVERYMETHOD As String = "DeliveryMethod"
    Public Const FIELD_PICKUPLOCATION As String = "PickUpLocation"
    Public Const FIELD_SSLENABLED As String = "SSLEnabled"
    Public Const FIELD_ISENABLED As String = "IsEnabled"
    Public Const FIELD_FROMADDRESS As String = "FromAddress"
    Public Const FIELD_TOADDRESSS As String = "ToAddresss"
    Public Const FIELD_CCADDRESS As String = "CcAddress"
    Public Const FIELD_SUBJECTTEMPLATE As String = "SubjectTemplate"
    Public Const FIELD_BODYTEMPLATE As String = "BodyTemplate"
    Public Const FIELD_ISHTMLBODY As String = "IsHtmlBody"
    Public Const FIELD_LOGINNAME As String = "LoginName"
    Public Const FIELD_RECORDTIMESTAMP As String = "RecordTimeStamp"

    '==============================================================================
    ' DECLARE TABLE FIELDS
    '==============================================================================
    Protected _mailServiceID As New DataField(FIELD_MAILSERVICEID, GetType(Integer), True)
    ''' <summary>
    ''' Initializers create the field objects, so they exist before the constructor body registers
    ''' them. The type given here decides which of ValidateField's checks apply: blank string,
    ''' minimum date, or string length.
    ''' </summary>
    Protected _serviceName As New DataField(FIELD_SERVICENAME, GetType(String), False)
    Protected _domainName As New DataField(FIELD_DOMAINNAME, GetType(String), False)
    Protected _serverName As New DataField(FIELD_SERVERNAME, GetType(String), False)
    Protected _useNetworkCredential As New DataField(FIELD_USENETWORKCREDENTIAL, GetType(Boolean), False)
    Protected _userName As New DataField(FIELD_USERNAME, GetType(String), False)
    Protected _password As New DataField(FIELD_PASSWORD, GetType(String), False)
    Protected _portNumber As New DataField(FIELD_PORTNUMBER, GetType(Integer), False)
    Protected _deliveryMethod As New DataField(FIELD_DELIVERYMETHOD, GetType(Integer), False)
    Protected _pickUpLocation As New DataField(FIELD_PICKUPLOCATION, GetType(String), False)
    Protected _sSLEnabled As New DataField(FIELD_SSLENABLED, GetType(Boolean), False)
    Protected _isEnabled As New DataField(FIELD_ISENABLED, GetType(Boolean), False)
    Protected _fromAddress As New DataField(FIELD_FROMADDRESS, GetType(String), False)
    Protected _toAddresss As New DataField(FIELD_TOADDRESSS, GetType(String), False)
    Protected _ccAddress As New DataField(FIELD_CCADDRESS, GetType(String), False)
    Protected _subjectTemplate As New DataField(FIELD_SUBJECTTEMPLATE, GetType(String), False)
    Protected _bodyTemplate As New DataField(FIELD_BODYTEMPLATE, GetType(String), False)
    Protected _isHtmlBody As New DataField(FIELD_ISHTMLBODY, GetType(Boolean), False)
    Protected _loginName As New DataField(FIELD_LOGINNAME, GetType(String), False)
    Protected _recordTimeStamp As New DataField(FIELD_RECORDTIMESTAMP, GetType(Date), False)

    '==============================================================================
    ' PROPERTIES
    '==============================================================================
    ''' <summary>Gets or sets the maile service ID.</summary>
    ''' <value>The maile service ID.</value>
    Public Property MailServiceID() As Integer
        Get
            ' Populate skips NULL columns, so a loaded row whose key is NULL keeps the 0 set by
            ' SetDefaults rather than DBNull.
            Return CInt(_mailServiceID.CurrentValue)
        End Get
        Set(ByVal Value As Integer)
            ' Every setter in this class follows this pattern. DataStateChanged is raised only
            ' when the value differs, so assigning the same value leaves the row state alone, yet
            ' IsDirty is set either way. Changing this key marks the row Modified, and Update then
            ' sends the new value as the key of the update or delete.
            If _mailServiceID.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_MAILSERVICEID)
            _mailServiceID.CurrentValue = Value
            _mailServiceID.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' SetDefaults marks this field non-nullable with a limit of 50, so ValidateField rejects it
    ''' when it is blank after trimming or longer than 50 characters.
    ''' </summary>
    Public Property ServiceName() As String
        Get
            Return CStr(_serviceName.CurrentValue)
        End Get
        Set(ByVal Value As String)
            If _serviceName.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_SERVICENAME)
            _serviceName.CurrentValue = Value
            _serviceName.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Limited to 50 characters, matching its VarChar(50) parameter. SetDefaults does not change
    ''' its Nullable setting.
    ''' </summary>
    Public Property DomainName() As String
        Get
            Return CStr(_domainName.CurrentValue)
        End Get
        Set(ByVal Value As String)
            If _domainName.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_DOMAINNAME)
            _domainName.CurrentValue = Value
            _domainName.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' SetDefaults marks it non-nullable, so it must be non-blank after trimming before an insert
    ''' or update will run.
    ''' </summary>
    Public Property ServerName() As String
        Get
            Return CStr(_serverName.CurrentValue)
        End Get
        Set(ByVal Value As String)
            If _serverName.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_SERVERNAME)
            _serverName.CurrentValue = Value
            _serverName.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Sent as a Bit parameter. ValidateField does not check Boolean fields, so marking this one
    ''' non-nullable has no effect there.
    ''' </summary>
    Public Property UseNetworkCredential() As Boolean
        Get
            Return CBool(_useNetworkCredential.CurrentValue)
        End Get
        Set(ByVal Value As Boolean)
            If _useNetworkCredential.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_USENETWORKCREDENTIAL)
            _useNetworkCredential.CurrentValue = Value
            _useNetworkCredential.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Capped at 30 characters, matching the VarChar(30) parameter used for both insert and update.
    ''' </summary>
    Public Property UserName() As String
        Get
            Return CStr(_userName.CurrentValue)
        End Get
        Set(ByVal Value As String)
            If _userName.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_USERNAME)
            _userName.CurrentValue = Value
            _userName.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Loaded from the reader and passed to the parameters as the CurrentValue, up to 100
    ''' characters, matching its VarChar(100) parameter.
    ''' </summary>
    Public Property Password() As String
        Get
            Return CStr(_password.CurrentValue)
        End Get
        Set(ByVal Value As String)
            If _password.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_PASSWORD)
            _password.CurrentValue = Value
            _password.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Non-nullable Integer defaulting to 0. ValidateField does not check integers, so a row saves
    ''' with 0 unless the caller sets a port.
    ''' </summary>
    Public Property PortNumber() As Integer
        Get
            Return CInt(_portNumber.CurrentValue)
        End Get
        Set(ByVal Value As Integer)
            If _portNumber.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_PORTNUMBER)
            _portNumber.CurrentValue = Value
            _portNumber.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Held as a plain Integer with default 0 and sent as an Int parameter. This class enforces no
    ''' range on it.
    ''' </summary>
    Public Property DeliveryMethod() As Integer
        Get
            Return CInt(_deliveryMethod.CurrentValue)
        End Get
        Set(ByVal Value As Integer)
            If _deliveryMethod.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_DELIVERYMETHOD)
            _deliveryMethod.CurrentValue = Value
            _deliveryMethod.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Limited to 200 characters in both SetDefaults and its parameter size.
    ''' </summary>
    Public Property PickUpLocation() As String
        Get
            Return CStr(_pickUpLocation.CurrentValue)
        End Get
        Set(ByVal Value As String)
            If _pickUpLocation.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_PICKUPLOCATION)
            _pickUpLocation.CurrentValue = Value
            _pickUpLocation.IsDirty = True
        End Set
    End Property

    Public Property SSLEnabled() As Boolean
        Get
            Return CBool(_sSLEnabled.CurrentValue)
        End Get
        Set(ByVal Value As Boolean)
            If _sSLEnabled.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_SSLENABLED)
            _sSLEnabled.CurrentValue = Value
            _sSLEnabled.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False, so a newly created row is saved disabled unless the caller sets it.
    ''' </summary>
    Public Property IsEnabled() As Boolean
        Get
            Return CBool(_isEnabled.CurrentValue)
        End Get
        Set(ByVal Value As Boolean)
            If _isEnabled.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_ISENABLED)
            _isEnabled.CurrentValue = Value
            _isEnabled.IsDirty = True
        End Set
    End Property

    Public Property FromAddress() As String
        Get
            Return CStr(_fromAddress.CurrentValue)
        End Get
        Set(ByVal Value As String)
            If _fromAddress.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_FROMADDRESS)
            _fromAddress.CurrentValue = Value
            _fromAddress.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The property, field, constant and column all use the spelling ToAddresss. Renaming any one
    ''' of them breaks the name-based reader and parameter lookups.
    ''' </summary>
    Public Property ToAddresss() As String
        Get
            Return CStr(_toAddresss.CurrentValue)
        End Get
        Set(ByVal Value As String)
            If _toAddresss.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_TOADDRESSS)
            _toAddresss.CurrentValue = Value
            _toAddresss.IsDirty = True
        End Set
    End Property

    Public Property CcAddress() As String
        Get
            Return CStr(_ccAddress.CurrentValue)
        End Get
        Set(ByVal Value As String)
            If _ccAddress.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_CCADDRESS)
            _ccAddress.CurrentValue = Value
            _ccAddress.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Limited to 200 characters, the same as its VarChar(200) parameter.
    ''' </summary>
    Public Property SubjectTemplate() As String
        Get
            Return CStr(_subjectTemplate.CurrentValue)
        End Get
        Set(ByVal Value As String)
            If _subjectTemplate.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_SUBJECTTEMPLATE)
            _subjectTemplate.CurrentValue = Value
            _subjectTemplate.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' SetDefaults sets no MaxLength for this field, and its parameter is added without a size,
    ''' unlike the other VarChar parameters.
    ''' </summary>
    Public Property BodyTemplate() As String
        Get
            Return CStr(_bodyTemplate.CurrentValue)
        End Get
        Set(ByVal Value As String)
            If _bodyTemplate.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_BODYTEMPLATE)
            _bodyTemplate.CurrentValue = Value
            _bodyTemplate.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other Boolean fields, SetDefaults does not mark this one non-nullable. It is
    ''' stored as a Bit.
    ''' </summary>
    Public Property IsHtmlBody() As Boolean
        Get
            Return CBool(_isHtmlBody.CurrentValue)
        End Get
        Set(ByVal Value As Boolean)
            If _isHtmlBody.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_ISHTMLBODY)
            _isHtmlBody.CurrentValue = Value
            _isHtmlBody.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Limited to 30 characters, matching its parameter.
    ''' </summary>
    Public Property LoginName() As String
        Get
            Return CStr(_loginName.CurrentValue)
        End Get
        Set(ByVal Value As String)
            If _loginName.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_LOGINNAME)
            _loginName.CurrentValue = Value
            _loginName.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Non-nullable Date, so ValidateField rejects the minimum date value. The insert sends the
    ''' current clock time instead of this value, and the update does not send it at all, so a value
    ''' set here is not written by Update.
    ''' </summary>
    Public Property RecordTimeStamp() As Date
        Get
            Return CDate(_recordTimeStamp.CurrentValue)
        End Get
        Set(ByVal Value As Date)
            If _recordTimeStamp.CurrentValue <> Value Then DataStateChanged(DataRowState.Modified, FIELD_RECORDTIMESTAMP)
            _recordTimeStamp.CurrentValue = Value
            _recordTimeStamp.IsDirty = True
        End Set
    End Property

    '==============================================================================
    ' OVERRIDES
    '==============================================================================
    Protected Overloads Overrides Sub Populate(ByVal reader As SqlClient.SqlDataReader)
        ' Each column is copied into both CurrentValue and OriginalValue, so a freshly loaded
        ' object has no difference to save. NULL columns are skipped and keep their SetDefaults
        ' value. The reader must be positioned on a row and expose all twenty columns by these
        ' names, because looking up a missing name on a SqlDataReader throws
        ' IndexOutOfRangeException.
        If Not IsDBNull(reader(FIELD_MAILSERVICEID)) Then
            _mailServiceID.CurrentValue = reader(FIELD_MAILSERVICEID)
            _mailServiceID.OriginalValue = reader(FIELD_MAILSERVICEID)
        End If

        If Not IsDBNull(reader(FIELD_SERVICENAME)) Then
            _serviceName.CurrentValue = reader(FIELD_SERVICENAME)
            _serviceName.OriginalValue = reader(FIELD_SERVICENAME)
        End If

        If Not IsDBNull(reader(FIELD_DOMAINNAME)) Then
            _domainName.CurrentValue = reader(FIELD_DOMAINNAME)
            _domainName.OriginalValue = reader(FIELD_DOMAINNAME)
        End If

        If Not IsDBNull(reader(FIELD_SERVERNAME)) Then
            _serverName.CurrentValue = reader(FIELD_SERVERNAME)
            _serverName.OriginalValue = reader(FIELD_SERVERNAME)
        End If

        If Not IsDBNull(reader(FIELD_USENETWORKCREDENTIAL)) Then
            _useNetworkCredential.CurrentValue = reader(FIELD_USENETWORKCREDENTIAL)
            _useNetworkCredential.OriginalValue = reader(FIELD_USENETWORKCREDENTIAL)
        End If

        If Not IsDBNull(reader(FIELD_USERNAME)) Then
            _userName.CurrentValue = reader(FIELD_USERNAME)
            _userName.OriginalValue = reader(FIELD_USERNAME)
        End If

        If Not IsDBNull(reader(FIELD_PASSWORD)) Then
            _password.CurrentValue = reader(FIELD_PASSWORD)
            _password.OriginalValue = reader(FIELD_PASSWORD)
        End If

        If Not IsDBNull(reader(FIELD_PORTNUMBER)) Then
            _portNumber.CurrentValue = reader(FIELD_PORTNUMBER)
            _portNumber.OriginalValue = reader(FIELD_PORTNUMBER)
        End If

        If Not IsDBNull(reader(FIELD_DELIVERYMETHOD)) Then
            _deliveryMethod.CurrentValue = reader(FIELD_DELIVERYMETHOD)
            _deliveryMethod.OriginalValue = reader(FIELD_DELIVERYMETHOD)
        End If

        If Not IsDBNull(reader(FIELD_PICKUPLOCATION)) Then
            _pickUpLocation.CurrentValue = reader(FIELD_PICKUPLOCATION)
            _pickUpLocation.OriginalValue = reader(FIELD_PICKUPLOCATION)
        End If

        If Not IsDBNull(reader(FIELD_SSLENABLED)) Then
            _sSLEnabled.CurrentValue = reader(FIELD_SSLENABLED)
            _sSLEnabled.OriginalValue = reader(FIELD_SSLENABLED)
        End If

        If Not IsDBNull(reader(FIELD_ISENABLED)) Then
            _isEnabled.CurrentValue = reader(FIELD_ISENABLED)
            _isEnabled.OriginalValue = reader(FIELD_ISENABLED)
        End If

        If Not IsDBNull(reader(FIELD_FROMADDRESS)) Then
            _fromAddress.CurrentValue = reader(FIELD_FROMADDRESS)
            _fromAddress.OriginalValue = reader(FIELD_FROMADDRESS)
        End If

        If Not IsDBNull(reader(FIELD_TOADDRESSS)) Then
            _toAddresss.CurrentValue = reader(FIELD_TOADDRESSS)
            _toAddresss.OriginalValue = reader(FIELD_TOADDRESSS)
        End If

        If Not IsDBNull(reader(FIELD_CCADDRESS)) Then
            _ccAddress.CurrentValue = reader(FIELD_CCADDRESS)
            _ccAddress.OriginalValue = reader(FIELD_CCADDRESS)
        End If

        If Not IsDBNull(reader(FIELD_SUBJECTTEMPLATE)) Then
            _subjectTemplate.CurrentValue = reader(FIELD_SUBJECTTEMPLATE)
            _subjectTemplate.OriginalValue = reader(FIELD_SUBJECTTEMPLATE)
        End If

        If Not IsDBNull(reader(FIELD_BODYTEMPLATE)) Then
            _bodyTemplate.CurrentValue = reader(FIELD_BODYTEMPLATE)
            _bodyTemplate.OriginalValue = reader(FIELD_BODYTEMPLATE)
        End If

        If Not IsDBNull(reader(FIELD_ISHTMLBODY)) Then
            _isHtmlBody.CurrentValue = reader(FIELD_ISHTMLBODY)
            _isHtmlBody.OriginalValue = reader(FIELD_ISHTMLBODY)
        End If

        If Not IsDBNull(reader(FIELD_LOGINNAME)) Then
            _loginName.CurrentValue = reader(FIELD_LOGINNAME)
            _loginName.OriginalValue = reader(FIELD_LOGINNAME)
        End If

        ' A NULL timestamp leaves the Date.Now value set at construction, which still passes the
        ' minimum-date check in ValidateField.
        If Not IsDBNull(reader(FIELD_RECORDTIMESTAMP)) Then
            _recordTimeStamp.CurrentValue = reader(FIELD_RECORDTIMESTAMP)
            _recordTimeStamp.OriginalValue = reader(FIELD_RECORDTIMESTAMP)
        End If

        '/ RESET DATAROWSTATE TO UNCHANGED
        _dataRowState = DataRowState.Unchanged
    End Sub

    ''' <summary>
    ''' Writes the pending change in one stored-procedure call chosen by _dataRowState: Added runs
    ''' avmailservice_Insert, Modified runs avmailservice_Update, and Deleted runs
    ''' avmailservice_DeleteByDbKey. Validation runs only for insert and update, so a delete
    ''' proceeds even when fields are blank or too long.
    ''' </summary>
    Public Overrides Sub Update()
        ' An unchanged row returns at once with no database call, so a second Update after a
        ' successful one does nothing.
        If _dataRowState = DataRowState.Unchanged Then Exit Sub

        ' The command is built fresh on each call, so parameters from an earlier Update never
        ' carry over.
        Dim cmd As New SqlClient.SqlCommand

        With cmd
            ' Using the active connection and transaction lets this write commit or roll back
            ' together with other work on the same _serverConnection.
            .Connection = _serverConnection.ActiveConnection
            .CommandType = CommandType.StoredProcedure
            .Transaction = _serverConnection.ActiveTransaction

            ' For Added and Modified rows, ValidateField throws before any parameter is added or
            ' the command runs. An invalid row therefore leaves both the database and
            ' _dataRowState untouched.
            If _dataRowState = DataRowState.Added Then
                '/ CHECK FOR NULL VALUES
                Call ValidateField()
                '/ INITIALIZE COMMAND PARAMETERS
                .CommandText = "avmailservice_Insert"
                ' The insert parameters leave out MailServiceID, which the database assigns. They
                ' add a ReturnValue parameter that receives the procedure's return value.
                Call InitAddParameters(cmd)
            ElseIf _dataRowState = DataRowState.Modified Then
                '/ CHECK FOR NULL VALUES
                Call ValidateField()
                .CommandText = "avmailservice_Update"
                ' The update parameters include MailServiceID as the key and every editable column
                ' except RecordTimeStamp.
                Call InitUpdateParameters(cmd)
            ElseIf _dataRowState = DataRowState.Deleted Then
                .CommandText = "avmailservice_DeleteByDbKey"
                ' A delete needs only the key, which is why it skips validation.
                Call InitDeleteParameters(cmd)
            End If

            '/ EXECUTE THE COMMAND
            .ExecuteNonQuery()

            '/ POPULATE CURRENT VALUES WITH ID CREATED ON THE DATABASE
            If _dataRowState = DataRowState.Added Then
                ' After an insert, the value returned by avmailservice_Insert becomes both the
                ' current and the original key, so a later update or delete targets the new row.
                ' If ExecuteNonQuery throws, this step and the state reset are skipped, and the
                ' row stays Added, Modified or Deleted for another attempt.
                _mailServiceID.CurrentValue = cmd.Parameters("ReturnValue").Value
                _mailServiceID.OriginalValue = _mailServiceID.CurrentValue
            End If

            '/ RESET DATAROWSTATE TO UNCHANGED
            _dataRowState = DataRowState.Unchanged

        End With
    End Sub

    '==============================================================================
    ' METHODS
    '==============================================================================
    Protected Overridable Sub OnAddingDataFieldToCollection(ByVal field As DataField)
        ' Overridable hook called once per field during registration. An override that does not
        ' call this base method keeps the field out of _fields, and ValidateField then never
        ' checks it.
        _fields.Add(field)
    End Sub

    Protected Sub InitializeDataFieldCollection()
        ' Registration order sets the order in which ValidateField reports errors. A new DataField
        ' must be added here, in SetDefaults, in Populate and in the parameter methods to take
        ' part in loading, validation and saving.
        OnAddingDataFieldToCollection(_mailServiceID)
        OnAddingDataFieldToCollection(_serviceName)
        OnAddingDataFieldToCollection(_domainName)
        OnAddingDataFieldToCollection(_serverName)
        OnAddingDataFieldToCollection(_useNetworkCredential)
        OnAddingDataFieldToCollection(_userName)
        OnAddingDataFieldToCollection(_password)
        OnAddingDataFieldToCollection(_portNumber)
        OnAddingDataFieldToCollection(_deliveryMethod)
        OnAddingDataFieldToCollection(_pickUpLocation)
        OnAddingDataFieldToCollection(_sSLEnabled)
        OnAddingDataFieldToCollection(_isEnabled)
        OnAddingDataFieldToCollection(_fromAddress)
        OnAddingDataFieldToCollection(_toAddresss)
        OnAddingDataFieldToCollection(_ccAddress)
        OnAddingDataFieldToCollection(_subjectTemplate)
        OnAddingDataFieldToCollection(_bodyTemplate)
        OnAddingDataFieldToCollection(_isHtmlBody)
        OnAddingDataFieldToCollection(_loginName)
        OnAddingDataFieldToCollection(_recordTimeStamp)
    End Sub

    ''' <summary>
    ''' Checks every registered field before throwing, so the caller receives one
    ''' AvValidationException listing all problems rather than only the first.
    ''' </summary>
    Protected Overridable Sub ValidateField()
        Dim _hasException As Boolean = False
        Dim _errors As New List(Of AvDataException)

        For Each _field As DataField In _fields
            '/ VALIDATE MISSING DATA FOR NONNULLABLE FIELDS
            If Not _field.Nullable Then
                If _field.DataType Is GetType(String) Then
                    ' Trimming makes whitespace count as empty, so a ServiceName of three spaces
                    ' is reported as missing.
                    If _field.CurrentValue.ToString.Trim = String.Empty Then
                        _hasException = True
                        _errors.Add(New AvMissingDataException(_field))
                    End If
                ElseIf _field.DataType Is GetType(Date) Then
                    ' A non-nullable date at its minimum value is reported as invalid data rather
                    ' than missing. The Date.Now default from SetDefaults passes this check.
                    If MyDateTime.IsMinValue(CDate(_field.CurrentValue)) Then
                        _hasException = True
                        _errors.Add(New AvInvalidDataException(_field))
                    End If
                End If
            End If

            '/ VALIDATES DATA OVERFLOW FOR STRING DATATYPE
            If _field.DataType Is GetType(String) Then
                ' The length check applies to every String field, nullable or not, and a MaxLength
                ' of -1 skips it. For example, a ServiceName of 60 spaces against a limit of 50
                ' fails here and also fails the blank check above, so it adds two errors.
                If _field.CurrentValue.ToString.Length > _field.MaxLength And _field.MaxLength <> -1 Then
                    _hasException = True
                    _errors.Add(New AvDataOverflowException(_field))
                End If
            End If
        Next

        If _hasException Then
            ' The exception carries the operation name, TABLE_NAME and the collected errors. The
            ' operation name reads Update for inserts as well.
            Throw New AvValidationException("Update", TABLE_NAME, _errors)
        End If
    End Sub

    ''' <summary>
    ''' Set fields to defaults
    ''' </summary>
    Private Sub SetDefaults()

        ' Key 0 holds the place until an insert returns the real ID. IsIdentity marks it as
        ' assigned by the database, and InitAddParameters does not send it.
        _mailServiceID.CurrentValue = 0
        _mailServiceID.OriginalValue = _mailServiceID.CurrentValue
        _mailServiceID.Nullable = False
        _mailServiceID.IsIdentity = True

        ' Each field's OriginalValue is set equal to its CurrentValue, so a new object starts with
        ' no recorded difference between the two. The MaxLength values set here match the VarChar
        ' sizes used in the parameter methods.
        _serviceName.CurrentValue = String.Empty
        _serviceName.OriginalValue = _serviceName.CurrentValue
        _serviceName.Nullable = False
        _serviceName.MaxLength = 50

        _domainName.CurrentValue = String.Empty
        _domainName.OriginalValue = _domainName.CurrentValue
        _domainName.MaxLength = 50

        _serverName.CurrentValue = String.Empty
        _serverName.OriginalValue = _serverName.CurrentValue
        _serverName.Nullable = False
        _serverName.MaxLength = 50

        _useNetworkCredential.CurrentValue = False
        _useNetworkCredential.OriginalValue = _useNetworkCredential.CurrentValue
        _useNetworkCredential.Nullable = False

        _userName.CurrentValue = String.Empty
        _userName.OriginalValue = _userName.CurrentValue
        _userName.MaxLength = 30

        _password.CurrentValue = String.Empty
        _password.OriginalValue = _password.CurrentValue
        _password.MaxLength = 100

        _portNumber.CurrentValue = 0
        _portNumber.OriginalValue = _portNumber.CurrentValue
        _portNumber.Nullable = False

        _deliveryMethod.CurrentValue = 0
        _deliveryMethod.OriginalValue = _deliveryMethod.CurrentValue
        _deliveryMethod.Nullable = False

        _pickUpLocation.CurrentValue = String.Empty
        _pickUpLocation.OriginalValue = _pickUpLocation.CurrentValue
        _pickUpLocation.MaxLength = 200

        _sSLEnabled.CurrentValue = False
        _sSLEnabled.OriginalValue = _sSLEnabled.CurrentValue
        _sSLEnabled.Nullable = False

        _isEnabled.CurrentValue = False
        _isEnabled.OriginalValue = _isEnabled.CurrentValue
        _isEnabled.Nullable = False

        _fromAddress.CurrentValue = String.Empty
        _fromAddress.OriginalValue = _fromAddress.CurrentValue
        _fromAddress.MaxLength = 300

        _toAddresss.CurrentValue = String.Empty
        _toAddresss.OriginalValue = _toAddresss.CurrentValue
        _toAddresss.MaxLength = 300

        _ccAddress.CurrentValue = String.Empty
        _ccAddress.OriginalValue = _ccAddress.CurrentValue
        _ccAddress.MaxLength = 300

        _subjectTemplate.CurrentValue = String.Empty
        _subjectTemplate.OriginalValue = _subjectTemplate.CurrentValue
        _subjectTemplate.MaxLength = 200

        _bodyTemplate.CurrentValue = String.Empty
        _bodyTemplate.OriginalValue = _bodyTemplate.CurrentValue

        _isHtmlBody.CurrentValue = False
        _isHtmlBody.OriginalValue = _isHtmlBody.CurrentValue

        _loginName.CurrentValue = String.Empty
        _loginName.OriginalValue = _loginName.CurrentValue
        _loginName.MaxLength = 30

        ' Date.Now keeps a new object from failing the minimum-date check in ValidateField.
        _recordTimeStamp.CurrentValue = Date.Now
        _recordTimeStamp.OriginalValue = _recordTimeStamp.CurrentValue
        _recordTimeStamp.Nullable = False

    End Sub


    ''' <summary>
    ''' Adds one parameter per column except MailServiceID, named by the FIELD_ constants and sized
    ''' like the MaxLength values in SetDefaults. A SqlParameter's Size caps how much of a VarChar
    ''' input is sent, so keeping the two limits equal lets ValidateField reject what would
    ''' otherwise be cut short.
    ''' </summary>
    Private Sub InitAddParameters(ByVal cmd As SqlClient.SqlCommand)
        cmd.Parameters.Add(FIELD_SERVICENAME, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_SERVICENAME).Value = _serviceName.CurrentValue
        cmd.Parameters.Add(FIELD_DOMAINNAME, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_DOMAINNAME).Value = _domainName.CurrentValue
        cmd.Parameters.Add(FIELD_SERVERNAME, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_SERVERNAME).Value = _serverName.CurrentValue
        cmd.Parameters.Add(FIELD_USENETWORKCREDENTIAL, SqlDbType.Bit)
        cmd.Parameters(FIELD_USENETWORKCREDENTIAL).Value = _useNetworkCredential.CurrentValue
        cmd.Parameters.Add(FIELD_USERNAME, SqlDbType.VarChar, 30)
        cmd.Parameters(FIELD_USERNAME).Value = _userName.CurrentValue
        cmd.Parameters.Add(FIELD_PASSWORD, SqlDbType.VarChar, 100)
        cmd.Parameters(FIELD_PASSWORD).Value = _password.CurrentValue
        cmd.Parameters.Add(FIELD_PORTNUMBER, SqlDbType.Int)
        cmd.Parameters(FIELD_PORTNUMBER).Value = _portNumber.CurrentValue
        cmd.Parameters.Add(FIELD_DELIVERYMETHOD, SqlDbType.Int)
        cmd.Parameters(FIELD_DELIVERYMETHOD).Value = _deliveryMethod.CurrentValue
        cmd.Parameters.Add(FIELD_PICKUPLOCATION, SqlDbType.VarChar, 200)
        cmd.Parameters(FIELD_PICKUPLOCATION).Value = _pickUpLocation.CurrentValue
        cmd.Parameters.Add(FIELD_SSLENABLED, SqlDbType.Bit)
        cmd.Parameters(FIELD_SSLENABLED).Value = _sSLEnabled.CurrentValue
        cmd.Parameters.Add(FIELD_ISENABLED, SqlDbType.Bit)
        cmd.Parameters(FIELD_ISENABLED).Value = _isEnabled.CurrentValue
        cmd.Parameters.Add(FIELD_FROMADDRESS, SqlDbType.VarChar, 300)
        cmd.Parameters(FIELD_FROMADDRESS).Value = _fromAddress.CurrentValue
        cmd.Parameters.Add(FIELD_TOADDRESSS, SqlDbType.VarChar, 300)
        cmd.Parameters(FIELD_TOADDRESSS).Value = _toAddresss.CurrentValue
        cmd.Parameters.Add(FIELD_CCADDRESS, SqlDbType.VarChar, 300)
        cmd.Parameters(FIELD_CCADDRESS).Value = _ccAddress.CurrentValue
        cmd.Parameters.Add(FIELD_SUBJECTTEMPLATE, SqlDbType.VarChar, 200)
        cmd.Parameters(FIELD_SUBJECTTEMPLATE).Value = _subjectTemplate.CurrentValue
        cmd.Parameters.Add(FIELD_BODYTEMPLATE, SqlDbType.VarChar)
        cmd.Parameters(FIELD_BODYTEMPLATE).Value = _bodyTemplate.CurrentValue
        cmd.Parameters.Add(FIELD_ISHTMLBODY, SqlDbType.Bit)
        cmd.Parameters(FIELD_ISHTMLBODY).Value = _isHtmlBody.CurrentValue
        cmd.Parameters.Add(FIELD_LOGINNAME, SqlDbType.VarChar, 30)
        cmd.Parameters(FIELD_LOGINNAME).Value = _loginName.CurrentValue
        cmd.Parameters.Add(FIELD_RECORDTIMESTAMP, SqlDbType.DateTime)
        ' The timestamp sent is the clock time at insert, not _recordTimeStamp, and the field is
        ' not updated afterwards.
        cmd.Parameters(FIELD_RECORDTIMESTAMP).Value = Date.Now
        ' ParameterDirection.ReturnValue receives the procedure's RETURN value, which Update reads
        ' back as the new key.
        cmd.Parameters.Add("ReturnValue", SqlDbType.Int)
        cmd.Parameters("ReturnValue").Direction = ParameterDirection.ReturnValue
    End Sub

    ''' <summary>
    ''' Sends the same columns and sizes as the insert, plus MailServiceID to identify the row.
    ''' RecordTimeStamp and ReturnValue are not sent.
    ''' </summary>
    Private Sub InitUpdateParameters(ByVal cmd As SqlClient.SqlCommand)
        cmd.Parameters.Add(FIELD_MAILSERVICEID, SqlDbType.Int)
        cmd.Parameters(FIELD_MAILSERVICEID).Value = _mailServiceID.CurrentValue
        cmd.Parameters.Add(FIELD_SERVICENAME, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_SERVICENAME).Value = _serviceName.CurrentValue
        cmd.Parameters.Add(FIELD_DOMAINNAME, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_DOMAINNAME).Value = _domainName.CurrentValue
        cmd.Parameters.Add(FIELD_SERVERNAME, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_SERVERNAME).Value = _serverName.CurrentValue
        cmd.Parameters.Add(FIELD_USENETWORKCREDENTIAL, SqlDbType.Bit)
        cmd.Parameters(FIELD_USENETWORKCREDENTIAL).Value = _useNetworkCredential.CurrentValue
        cmd.Parameters.Add(FIELD_USERNAME, SqlDbType.VarChar, 30)
        cmd.Parameters(FIELD_USERNAME).Value = _userName.CurrentValue
        cmd.Parameters.Add(FIELD_PASSWORD, SqlDbType.VarChar, 100)
        cmd.Parameters(FIELD_PASSWORD).Value = _password.CurrentValue
        cmd.Parameters.Add(FIELD_PORTNUMBER, SqlDbType.Int)
        cmd.Parameters(FIELD_PORTNUMBER).Value = _portNumber.CurrentValue
        cmd.Parameters.Add(FIELD_DELIVERYMETHOD, SqlDbType.Int)
        cmd.Parameters(FIELD_DELIVERYMETHOD).Value = _deliveryMethod.CurrentValue
        cmd.Parameters.Add(FIELD_PICKUPLOCATION, SqlDbType.VarChar, 200)
        cmd.Parameters(FIELD_PICKUPLOCATION).Value = _pickUpLocation.CurrentValue
        cmd.Parameters.Add(FIELD_SSLENABLED, SqlDbType.Bit)
        cmd.Parameters(FIELD_SSLENABLED).Value = _sSLEnabled.CurrentValue
        cmd.Parameters.Add(FIELD_ISENABLED, SqlDbType.Bit)
        cmd.Parameters(FIELD_ISENABLED).Value = _isEnabled.CurrentValue
        cmd.Parameters.Add(FIELD_FROMADDRESS, SqlDbType.VarChar, 300)
        cmd.Parameters(FIELD_FROMADDRESS).Value = _fromAddress.CurrentValue
        cmd.Parameters.Add(FIELD_TOADDRESSS, SqlDbType.VarChar, 300)
        cmd.Parameters(FIELD_TOADDRESSS).Value = _toAddresss.CurrentValue
        cmd.Parameters.Add(FIELD_CCADDRESS, SqlDbType.VarChar, 300)
        cmd.Parameters(FIELD_CCADDRESS).Value = _ccAddress.CurrentValue
        cmd.Parameters.Add(FIELD_SUBJECTTEMPLATE, SqlDbType.VarChar, 200)
        cmd.Parameters(FIELD_SUBJECTTEMPLATE).Value = _subjectTemplate.CurrentValue
        cmd.Parameters.Add(FIELD_BODYTEMPLATE, SqlDbType.VarChar)
        cmd.Parameters(FIELD_BODYTEMPLATE).Value = _bodyTemplate.CurrentValue
        cmd.Parameters.Add(FIELD_ISHTMLBODY, SqlDbType.Bit)
        cmd.Parameters(FIELD_ISHTMLBODY).Value = _isHtmlBody.CurrentValue
        cmd.Parameters.Add(FIELD_LOGINNAME, SqlDbType.VarChar, 30)
        cmd.Parameters(FIELD_LOGINNAME).Value = _loginName.CurrentValue
    End Sub

    ''' <summary>
    ''' Deleting needs only the key, so all other field values are ignored.
    ''' </summary>
    Private Sub InitDeleteParameters(ByVal cmd As SqlClient.SqlCommand)
        cmd.Parameters.Add(FIELD_MAILSERVICEID, SqlDbType.Int)
        cmd.Parameters(FIELD_MAILSERVICEID).Value = _mailServiceID.CurrentValue
    End Sub
End Class
End Namespace
