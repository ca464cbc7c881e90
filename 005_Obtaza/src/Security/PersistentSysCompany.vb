Imports System.Data.SqlClient

Imports Obtaza.Data.Core
Imports Obtaza.CodeBase

Namespace Security

  ''' <summary>
  ''' Maps one row of the SysCompany table to an object. Each column is a DataField holding a
  ''' current and an original value. Populate fills them from a SqlDataReader, the property setters
  ''' record edits, and Update sends the pending insert, update or delete through stored procedures.
  ''' </summary>
  Public Class PersistentSysCompany
    Inherits Obtaza.Data.Core.BaseDataObject

#Region " TABLE_NAME constant "

    ''' <summary>
    ''' Bracketed table name; in this class it is used only to label the AvValidationException
    ''' thrown by ValidateField.
    ''' </summary>
    Public Const TABLE_NAME As String = "[SysCompany]"

#End Region

#Region " FIELD_XXXXX constants "

    ''' <summary>
    ''' Each column-name constant serves as the DataField name, the SqlDataReader column read in
    ''' Populate and the stored procedure parameter name at once. Renaming one must therefore match
    ''' both the table and the procedures.
    ''' </summary>
    Public Const FIELD_SYSCOMPANYID As String = "SysCompanyID"
    Public Const FIELD_COMPANYNAME As String = "CompanyName"
    Public Const FIELD_PASSWORD As String = "Password"
    Public Const FIELD_ISENABLED As String = "IsEnabled"
    Public Const FIELD_ISCONFIGURED As String = "IsConfigured"
    Public Const FIELD_ADDRESSLINE1 As String = "AddressLine1"
    Public Const FIELD_ADDRESSLINE2 As String = "AddressLine2"
    Public Const FIELD_ADDRESSLINE3 As String = "AddressLine3"
    Public Const FIELD_ADDRESSLINE4 As String = "AddressLine4"
    Public Const FIELD_PHONENO As String = "PhoneNo"
    Public Const FIELD_FAXNO As String = "FaxNo"
    Public Const FIELD_EMAIL As String = "Email"
    Public Const FIELD_WEBURL As String = "WebUrl"
    Public Const FIELD_RECORDTIMESTAMP As String = "RecordTimeStamp"

#End Region

#Region " Class Member Declarations "

    ''' <summary>
    ''' One DataField per column, each built with its column name and CLR type; only the key passes
    ''' True as the third argument. The properties, Populate, ValidateField and the Init*Parameters
    ''' methods all read and write these same instances, and InitializeDataFieldCollection also puts
    ''' them in _fields.
    ''' </summary>
    Protected _sysCompanyID As New DataField(FIELD_SYSCOMPANYID, GetType(Int32), True)
    Protected _companyName As New DataField(FIELD_COMPANYNAME, GetType(String), False)
    Protected _password As New DataField(FIELD_PASSWORD, GetType(String), False)
    Protected _isEnabled As New DataField(FIELD_ISENABLED, GetType(Boolean), False)
    Protected _isConfigured As New DataField(FIELD_ISCONFIGURED, GetType(Boolean), False)
    Protected _addressLine1 As New DataField(FIELD_ADDRESSLINE1, GetType(String), False)
    Protected _addressLine2 As New DataField(FIELD_ADDRESSLINE2, GetType(String), False)
    Protected _addressLine3 As New DataField(FIELD_ADDRESSLINE3, GetType(String), False)
    Protected _addressLine4 As New DataField(FIELD_ADDRESSLINE4, GetType(String), False)
    Protected _phoneNo As New DataField(FIELD_PHONENO, GetType(String), False)
    Protected _faxNo As New DataField(FIELD_FAXNO, GetType(String), False)
    Protected _email As New DataField(FIELD_EMAIL, GetType(String), False)
    Protected _webUrl As New DataField(FIELD_WEBURL, GetType(String), False)
    Protected _recordTimeStamp As New DataField(FIELD_RECORDTIMESTAMP, GetType(DateTime), False)

#End Region

#Region " Constructor "

    ''' <summary>
    ''' InitializeDataFieldCollection runs first, so _fields holds every field before SetDefaults
    ''' gives each one its starting value, nullability and length limit.
    ''' OnAddingDataFieldToCollection is overridable, so an override runs here, before any
    ''' derived-class constructor body and before the defaults are applied.
    ''' </summary>
    Sub New()
      InitializeDataFieldCollection()
      SetDefaults()
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Every setter follows the same pattern. When the new value differs from the current one, it
    ''' reports a Modified state with the field name through DataStateChanged. It then stores the
    ''' value and sets IsDirty, even when the value is the same. SysCompanyID is normally filled by
    ''' Populate, or by Update after an insert.
    ''' </summary>
    Public Property SysCompanyID() As Int32
      Get
        Return CType(_sysCompanyID.CurrentValue, Int32)
      End Get
      Set(ByVal Value As Int32)
        If _sysCompanyID.CurrentValue <> Value Then
          DataStateChanged(DataRowState.Modified, FIELD_SYSCOMPANYID)
        End If
        _sysCompanyID.CurrentValue = Value
        _sysCompanyID.IsDirty = True
      End Set
    End Property

    ''' <summary>
    ''' CompanyName is the one string field that SetDefaults marks non-nullable, so an empty or
    ''' blank value fails ValidateField on both insert and update.
    ''' </summary>
    Public Property CompanyName() As String
      Get
        Return CType(_companyName.CurrentValue, String)
      End Get
      Set(ByVal Value As String)
        If _companyName.CurrentValue <> Value Then
          DataStateChanged(DataRowState.Modified, FIELD_COMPANYNAME)
        End If
        _companyName.CurrentValue = Value
        _companyName.IsDirty = True
      End Set
    End Property

    ''' <summary>
    ''' Password is limited to 30 characters by SetDefaults and by the VarChar(30) parameters,
    ''' unlike the 50 allowed for the other text columns.
    ''' </summary>
    Public Property Password() As String
      Get
        Return CType(_password.CurrentValue, String)
      End Get
      Set(ByVal Value As String)
        If _password.CurrentValue <> Value Then
          DataStateChanged(DataRowState.Modified, FIELD_PASSWORD)
        End If
        _password.CurrentValue = Value
        _password.IsDirty = True
      End Set
    End Property

    ''' <summary>
    ''' Boolean getters cast CurrentValue, which SetDefaults sets to False, so a new object reads
    ''' False until it is set or loaded.
    ''' </summary>
    Public Property IsEnabled() As Boolean
      Get
        Return CType(_isEnabled.CurrentValue, Boolean)
      End Get
      Set(ByVal Value As Boolean)
        If _isEnabled.CurrentValue <> Value Then
          DataStateChanged(DataRowState.Modified, FIELD_ISENABLED)
        End If
        _isEnabled.CurrentValue = Value
        _isEnabled.IsDirty = True
      End Set
    End Property

    Public Property IsConfigured() As Boolean
      Get
        Return CType(_isConfigured.CurrentValue, Boolean)
      End Get
      Set(ByVal Value As Boolean)
        If _isConfigured.CurrentValue <> Value Then
          DataStateChanged(DataRowState.Modified, FIELD_ISCONFIGURED)
        End If
        _isConfigured.CurrentValue = Value
        _isConfigured.IsDirty = True
      End Set
    End Property

    Public Property AddressLine1() As String
      Get
        Return CType(_addressLine1.CurrentValue, String)
      End Get
      Set(ByVal Value As String)
        If _addressLine1.CurrentValue <> Value Then
          DataStateChanged(DataRowState.Modified, FIELD_ADDRESSLINE1)
        End If
        _addressLine1.CurrentValue = Value
        _addressLine1.IsDirty = True
      End Set
    End Property

    Public Property AddressLine2() As String
      Get
        Return CType(_addressLine2.CurrentValue, String)
      End Get
      Set(ByVal Value As String)
        If _addressLine2.CurrentValue <> Value Then
          DataStateChanged(DataRowState.Modified, FIELD_ADDRESSLINE2)
        End If
        _addressLine2.CurrentValue = Value
        _addressLine2.IsDirty = True
      End Set
    End Property

    Public Property AddressLine3() As String
      Get
        Return CType(_addressLine3.CurrentValue, String)
      End Get
      Set(ByVal Value As String)
        If _addressLine3.CurrentValue <> Value Then
          DataStateChanged(DataRowState.Modified, FIELD_ADDRESSLINE3)
        End If
        _addressLine3.CurrentValue = Value
        _addressLine3.IsDirty = True
      End Set
    End Property

    Public Property AddressLine4() As String
      Get
        Return CType(_addressLine4.CurrentValue, String)
      End Get
      Set(ByVal Value As String)
        If _addressLine4.CurrentValue <> Value Then
          DataStateChanged(DataRowState.Modified, FIELD_ADDRESSLINE4)
        End If
        _addressLine4.CurrentValue = Value
        _addressLine4.IsDirty = True
      End Set
    End Property

    Public Property PhoneNo() As String
      Get
        Return CType(_phoneNo.CurrentValue, String)
      End Get
      Set(ByVal Value As String)
        If _phoneNo.CurrentValue <> Value Then
          DataStateChanged(DataRowState.Modified, FIELD_PHONENO)
        End If
        _phoneNo.CurrentValue = Value
        _phoneNo.IsDirty = True
      End Set
    End Property

    Public Property FaxNo() As String
      Get
        Return CType(_faxNo.CurrentValue, String)
      End Get
      Set(ByVal Value As String)
        If _faxNo.CurrentValue <> Value Then
          DataStateChanged(DataRowState.Modified, FIELD_FAXNO)
        End If
        _faxNo.CurrentValue = Value
        _faxNo.IsDirty = True
      End Set
    End Property

    Public Property Email() As String
      Get
        Return CType(_email.CurrentValue, String)
      End Get
      Set(ByVal Value As String)
        If _email.CurrentValue <> Value Then
          DataStateChanged(DataRowState.Modified, FIELD_EMAIL)
        End If
        _email.CurrentValue = Value
        _email.IsDirty = True
      End Set
    End Property

    Public Property WebUrl() As String
      Get
        Return CType(_webUrl.CurrentValue, String)
      End Get
      Set(ByVal Value As String)
        If _webUrl.CurrentValue <> Value Then
          DataStateChanged(DataRowState.Modified, FIELD_WEBURL)
        End If
        _webUrl.CurrentValue = Value
        _webUrl.IsDirty = True
      End Set
    End Property

    ''' <summary>
    ''' RecordTimeStamp starts as the construction time from SetDefaults. A value set here is not
    ''' what gets inserted, because InitAddParameters sends DateTime.Now, and updates leave the
    ''' column out.
    ''' </summary>
    Public Property RecordTimeStamp() As DateTime
      Get
        Return CType(_recordTimeStamp.CurrentValue, DateTime)
      End Get
      Set(ByVal Value As DateTime)
        If _recordTimeStamp.CurrentValue <> Value Then
          DataStateChanged(DataRowState.Modified, FIELD_RECORDTIMESTAMP)
        End If
        _recordTimeStamp.CurrentValue = Value
        _recordTimeStamp.IsDirty = True
      End Set
    End Property

#End Region

#Region " Populate "

    ''' <summary>
    ''' Loads one row. For each column that is not DBNull, both CurrentValue and OriginalValue
    ''' receive the reader value, so the field starts out unmodified. A DBNull column keeps whatever
    ''' SetDefaults put there; for example, a NULL AddressLine2 reads back as an empty string.
    ''' Reading by name requires every listed column to be in the result set, otherwise the reader
    ''' throws IndexOutOfRangeException.
    ''' </summary>
    Protected Overrides Sub Populate(ByVal reader As SqlDataReader)
      If Not IsDBNull(reader.Item(FIELD_SYSCOMPANYID)) Then
        _sysCompanyID.CurrentValue = reader.Item(FIELD_SYSCOMPANYID)
        _sysCompanyID.OriginalValue = reader.Item(FIELD_SYSCOMPANYID)
      End If
      If Not IsDBNull(reader.Item(FIELD_COMPANYNAME)) Then
        _companyName.CurrentValue = reader.Item(FIELD_COMPANYNAME)
        _companyName.OriginalValue = reader.Item(FIELD_COMPANYNAME)
      End If
      If Not IsDBNull(reader.Item(FIELD_PASSWORD)) Then
        _password.CurrentValue = reader.Item(FIELD_PASSWORD)
        _password.OriginalValue = reader.Item(FIELD_PASSWORD)
      End If
      If Not IsDBNull(reader.Item(FIELD_ISENABLED)) Then
        _isEnabled.CurrentValue = reader.Item(FIELD_ISENABLED)
        _isEnabled.OriginalValue = reader.Item(FIELD_ISENABLED)
      End If
      If Not IsDBNull(reader.Item(FIELD_ISCONFIGURED)) Then
        _isConfigured.CurrentValue = reader.Item(FIELD_ISCONFIGURED)
        _isConfigured.OriginalValue = reader.Item(FIELD_ISCONFIGURED)
      End If
      If Not IsDBNull(reader.Item(FIELD_ADDRESSLINE1)) Then
        _addressLine1.CurrentValue = reader.Item(FIELD_ADDRESSLINE1)
        _addressLine1.OriginalValue = reader.Item(FIELD_ADDRESSLINE1)
      End If
      If Not IsDBNull(reader.Item(FIELD_ADDRESSLINE2)) Then
        _addressLine2.CurrentValue = reader.Item(FIELD_ADDRESSLINE2)
        _addressLine2.OriginalValue = reader.Item(FIELD_ADDRESSLINE2)
      End If
      If Not IsDBNull(reader.Item(FIELD_ADDRESSLINE3)) Then
        _addressLine3.CurrentValue = reader.Item(FIELD_ADDRESSLINE3)
        _addressLine3.OriginalValue = reader.Item(FIELD_ADDRESSLINE3)
      End If
      If Not IsDBNull(reader.Item(FIELD_ADDRESSLINE4)) Then
        _addressLine4.CurrentValue = reader.Item(FIELD_ADDRESSLINE4)
        _addressLine4.OriginalValue = reader.Item(FIELD_ADDRESSLINE4)
      End If
      If Not IsDBNull(reader.Item(FIELD_PHONENO)) Then
        _phoneNo.CurrentValue = reader.Item(FIELD_PHONENO)
        _phoneNo.OriginalValue = reader.Item(FIELD_PHONENO)
      End If
      If Not IsDBNull(reader.Item(FIELD_FAXNO)) Then
        _faxNo.CurrentValue = reader.Item(FIELD_FAXNO)
        _faxNo.OriginalValue = reader.Item(FIELD_FAXNO)
      End If
      If Not IsDBNull(reader.Item(FIELD_EMAIL)) Then
        _email.CurrentValue = reader.Item(FIELD_EMAIL)
        _email.OriginalValue = reader.Item(FIELD_EMAIL)
      End If
      If Not IsDBNull(reader.Item(FIELD_WEBURL)) Then
        _webUrl.CurrentValue = reader.Item(FIELD_WEBURL)
        _webUrl.OriginalValue = reader.Item(FIELD_WEBURL)
      End If
      If Not IsDBNull(reader.Item(FIELD_RECORDTIMESTAMP)) Then
        _recordTimeStamp.CurrentValue = reader.Item(FIELD_RECORDTIMESTAMP)
        _recordTimeStamp.OriginalValue = reader.Item(FIELD_RECORDTIMESTAMP)
      End If

      ' Set only after all columns are copied, so the loaded object counts as matching the
      ' database. A following Update then does nothing until the state is changed again.
      _dataRowState = DataRowState.Unchanged
    End Sub

#End Region

#Region " Update "

    ''' <summary>
    ''' Sends the single pending change for this row according to _dataRowState. Added runs the
    ''' insert procedure, Modified the update procedure and Deleted the delete-by-key procedure.
    ''' Each runs on the active connection and transaction held by _serverConnection, so the command
    ''' joins whatever transaction is open there.
    ''' </summary>
    Public Overrides Sub Update()
      ' An Unchanged row returns before any command is built, so no database call is made.
      If _dataRowState = DataRowState.Unchanged Then Return 'no need to update

      Dim sqlCommand As New SqlCommand

      sqlCommand.Connection = CType(_serverConnection.ActiveConnection, SqlConnection)
      sqlCommand.CommandType = CommandType.StoredProcedure
      sqlCommand.Transaction = _serverConnection.ActiveTransaction

      If _dataRowState = DataRowState.Added Then

        ' Validation comes before the parameters are built and the command runs. When it throws,
        ' nothing is sent and _dataRowState stays Added, so the same insert is attempted on the
        ' next Update.
        ValidateField()
        sqlCommand.CommandText = "syscompany_Insert"
        InitAddParameters(sqlCommand)

      ElseIf _dataRowState = DataRowState.Modified Then

        ValidateField()
        sqlCommand.CommandText = "syscompany_Update"
        InitUpdateParameters(sqlCommand)

      ElseIf _dataRowState = DataRowState.Deleted Then

        ' Deletes skip ValidateField, since only the key is sent.
        sqlCommand.CommandText = "syscompany_DeleteByDbKey"
        InitDeleteParameters(sqlCommand)

      End If

      ' If execution throws, the state reset below is skipped and the row keeps its pending state.
      sqlCommand.ExecuteNonQuery()

      ' For inserts, the procedure's return value, captured by the ReturnValue parameter from
      ' InitAddParameters, becomes the new key. Copying it into OriginalValue as well means the
      ' key no longer reads as changed. Example: a new object has SysCompanyID 0 from SetDefaults;
      ' if the procedure returns 17, both values become 17.
      If _dataRowState = DataRowState.Added Then
        _sysCompanyID.CurrentValue = sqlCommand.Parameters.Item("ReturnValue").Value
        _sysCompanyID.OriginalValue = _sysCompanyID.CurrentValue
      End If

      ' After a successful command the row is treated as in sync. Only the key's OriginalValue is
      ' refreshed here; the other fields keep the originals set by Populate or SetDefaults.
      _dataRowState = DataRowState.Unchanged
    End Sub

#End Region

#Region " OnAddingDataFieldToCollection "

    ''' <summary>
    ''' This method is called when a field is being added to the
    ''' fields collection. Can be used by property interception.
    ''' </summary>
    Protected Overridable Sub OnAddingDataFieldToCollection(ByVal field As DataField)
      ' Appends the field to the inherited _fields collection, which ValidateField iterates. An
      ' override that neither calls this base method nor adds the field itself leaves that field
      ' out of validation.
      _fields.Add(field)
    End Sub

#End Region

#Region " InitializeDataFieldCollection "

    ''' <summary>
    ''' Add all the fields to the _fields container,
    ''' called in the class constructor.
    ''' </summary>
    Protected Sub InitializeDataFieldCollection()
      ' Fields are added in column order, so ValidateField checks them, and lists their
      ' exceptions, in this same order.
      OnAddingDataFieldToCollection(_sysCompanyID)
      OnAddingDataFieldToCollection(_companyName)
      OnAddingDataFieldToCollection(_password)
      OnAddingDataFieldToCollection(_isEnabled)
      OnAddingDataFieldToCollection(_isConfigured)
      OnAddingDataFieldToCollection(_addressLine1)
      OnAddingDataFieldToCollection(_addressLine2)
      OnAddingDataFieldToCollection(_addressLine3)
      OnAddingDataFieldToCollection(_addressLine4)
      OnAddingDataFieldToCollection(_phoneNo)
      OnAddingDataFieldToCollection(_faxNo)
      OnAddingDataFieldToCollection(_email)
      OnAddingDataFieldToCollection(_webUrl)
      OnAddingDataFieldToCollection(_recordTimeStamp)
    End Sub

#End Region

#Region " ValidateField "

    ''' <summary>
    ''' Throws an AvValidationException when invalid data is detected.
    ''' Checks for missing values, invalid dates and string overflow.
    ''' </summary>
    Protected Overridable Sub ValidateField()
      ' Collects every problem across all fields before throwing once, so the caller sees all
      ' failures together rather than only the first.
      Dim validationExceptionFound As Boolean = False
      Dim validationExceptions As New List(Of AvDataException)
      Dim field As DataField

      For Each field In _fields
        ' Check for nullability and empty strings
        If Not field.Nullable Then
          If field.DataType Is GetType(String) Then
            ' Whitespace counts as missing: a CompanyName of three spaces trims to an empty string
            ' and yields an AvMissingDataException.
            If field.CurrentValue.ToString.Trim = String.Empty Then
              validationExceptionFound = True
              validationExceptions.Add(New AvMissingDataException(field))
            End If
          ElseIf field.DataType Is GetType(DateTime) Then
            ' A non-nullable DateTime equal to MyDateTime.MinValue is reported as invalid rather
            ' than missing.
            If field.CurrentValue = MyDateTime.MinValue Then
              validationExceptionFound = True
              validationExceptions.Add(New AvInvalidDataException(field))
            End If
          End If
        End If
        ' Check for string overflow
        If field.DataType Is GetType(String) Then
          ' Applies to every String field, nullable or not, measuring the untrimmed length against
          ' the MaxLength from SetDefaults. With CompanyName limited to 50, a 50-character name
          ' passes and a 51-character name gives an AvDataOverflowException. A CompanyName of 51
          ' spaces gets both a missing and an overflow exception.
          If field.CurrentValue.ToString.Length > field.MaxLength Then
            validationExceptionFound = True
            validationExceptions.Add(New AvDataOverflowException(field))
          End If
        End If
      Next

      If validationExceptionFound Then
        ' Thrown with the operation label "Update" and the table name for both inserts and
        ' updates, carrying the collected list.
        Throw New AvValidationException("Update", TABLE_NAME, validationExceptions)
      End If
    End Sub

#End Region

#Region " SetDefaults "

    ''' <summary>
    ''' This sub is to be called by the constructor. 
    ''' </summary>
    Private Sub SetDefaults()
      ' The key starts at 0 and is flagged as an identity. It stays 0 on a new object until an
      ' insert reads the generated value back in Update.
      _sysCompanyID.CurrentValue = 0
      ' Each default is copied into OriginalValue as well, so a freshly built object shows no
      ' difference between current and original values.
      _sysCompanyID.OriginalValue = _sysCompanyID.CurrentValue
      _sysCompanyID.Nullable = False
      _sysCompanyID.IsIdentity = True

      _companyName.CurrentValue = String.Empty
      _companyName.OriginalValue = _companyName.CurrentValue
      _companyName.Nullable = False
      ' These MaxLength values match the VarChar sizes in InitAddParameters and
      ' InitUpdateParameters; changing one without the other lets the validation limit and the
      ' parameter size disagree.
      _companyName.MaxLength = 50

      _password.CurrentValue = String.Empty
      _password.OriginalValue = _password.CurrentValue
      ' Unlike CompanyName, Password gets no Nullable setting here. Whether ValidateField rejects
      ' an empty password therefore depends on the flag the field already has.
      _password.MaxLength = 30

      _isEnabled.CurrentValue = False
      _isEnabled.OriginalValue = _isEnabled.CurrentValue
      _isEnabled.Nullable = False

      _isConfigured.CurrentValue = False
      _isConfigured.OriginalValue = _isConfigured.CurrentValue
      _isConfigured.Nullable = False

      _addressLine1.CurrentValue = String.Empty
      _addressLine1.OriginalValue = _addressLine1.CurrentValue
      _addressLine1.MaxLength = 50

      _addressLine2.CurrentValue = String.Empty
      _addressLine2.OriginalValue = _addressLine2.CurrentValue
      _addressLine2.MaxLength = 50

      _addressLine3.CurrentValue = String.Empty
      _addressLine3.OriginalValue = _addressLine3.CurrentValue
      _addressLine3.MaxLength = 50

      _addressLine4.CurrentValue = String.Empty
      _addressLine4.OriginalValue = _addressLine4.CurrentValue
      _addressLine4.MaxLength = 50

      _phoneNo.CurrentValue = String.Empty
      _phoneNo.OriginalValue = _phoneNo.CurrentValue
      _phoneNo.MaxLength = 50

      _faxNo.CurrentValue = String.Empty
      _faxNo.OriginalValue = _faxNo.CurrentValue
      _faxNo.MaxLength = 50

      _email.CurrentValue = String.Empty
      _email.OriginalValue = _email.CurrentValue
      _email.MaxLength = 50

      _webUrl.CurrentValue = String.Empty
      _webUrl.OriginalValue = _webUrl.CurrentValue
      _webUrl.MaxLength = 50

      ' The default is the construction time rather than a minimum date; ValidateField compares
      ' this field against MyDateTime.MinValue.
      _recordTimeStamp.CurrentValue = DateTime.Now
      _recordTimeStamp.OriginalValue = _recordTimeStamp.CurrentValue
      _recordTimeStamp.Nullable = False

    End Sub

#End Region

#Region " Initialize Add Parameters "

    ''' <summary>
    ''' InitAddParameters is called when the DataState = DataRowState.Added
    ''' and the dbkey is set to zero or DBNull.
    ''' </summary>
    ''' <param name="cmd"></param>
    ''' <remarks></remarks>
    Private Sub InitAddParameters(ByVal cmd As SqlCommand)
      ' The order of the parameters are very important.

      cmd.Parameters.Add(FIELD_COMPANYNAME, SqlDbType.VarChar, 50)
      ' No key parameter is added, since the key comes back through ReturnValue. Each text
      ' parameter's size matches the field's MaxLength.
      cmd.Parameters.Item(FIELD_COMPANYNAME).Value = _companyName.CurrentValue

      cmd.Parameters.Add(FIELD_PASSWORD, SqlDbType.VarChar, 30)
      cmd.Parameters.Item(FIELD_PASSWORD).Value = _password.CurrentValue

      cmd.Parameters.Add(FIELD_ISENABLED, SqlDbType.Bit)
      cmd.Parameters.Item(FIELD_ISENABLED).Value = _isEnabled.CurrentValue

      cmd.Parameters.Add(FIELD_ISCONFIGURED, SqlDbType.Bit)
      cmd.Parameters.Item(FIELD_ISCONFIGURED).Value = _isConfigured.CurrentValue

      cmd.Parameters.Add(FIELD_ADDRESSLINE1, SqlDbType.VarChar, 50)
      cmd.Parameters.Item(FIELD_ADDRESSLINE1).Value = _addressLine1.CurrentValue

      cmd.Parameters.Add(FIELD_ADDRESSLINE2, SqlDbType.VarChar, 50)
      cmd.Parameters.Item(FIELD_ADDRESSLINE2).Value = _addressLine2.CurrentValue

      cmd.Parameters.Add(FIELD_ADDRESSLINE3, SqlDbType.VarChar, 50)
      cmd.Parameters.Item(FIELD_ADDRESSLINE3).Value = _addressLine3.CurrentValue

      cmd.Parameters.Add(FIELD_ADDRESSLINE4, SqlDbType.VarChar, 50)
      cmd.Parameters.Item(FIELD_ADDRESSLINE4).Value = _addressLine4.CurrentValue

      cmd.Parameters.Add(FIELD_PHONENO, SqlDbType.VarChar, 50)
      cmd.Parameters.Item(FIELD_PHONENO).Value = _phoneNo.CurrentValue

      cmd.Parameters.Add(FIELD_FAXNO, SqlDbType.VarChar, 50)
      cmd.Parameters.Item(FIELD_FAXNO).Value = _faxNo.CurrentValue

      cmd.Parameters.Add(FIELD_EMAIL, SqlDbType.VarChar, 50)
      cmd.Parameters.Item(FIELD_EMAIL).Value = _email.CurrentValue

      cmd.Parameters.Add(FIELD_WEBURL, SqlDbType.VarChar, 50)
      cmd.Parameters.Item(FIELD_WEBURL).Value = _webUrl.CurrentValue

      cmd.Parameters.Add(FIELD_RECORDTIMESTAMP, SqlDbType.DateTime)
      ' The insert stamps the time of this call, not the value held in _recordTimeStamp.
      cmd.Parameters.Item(FIELD_RECORDTIMESTAMP).Value = DateTime.Now

      ' Receives the procedure's RETURN value. After ExecuteNonQuery, Update reads it by this name
      ' as the new SysCompanyID.
      cmd.Parameters.Add("ReturnValue", SqlDbType.Int)
      cmd.Parameters.Item("ReturnValue").Direction = ParameterDirection.ReturnValue

    End Sub
#End Region

#Region " Initialize Update Parameters "

    ''' <summary>
    ''' InitUpdateParameters is called when the DataState = DataRowState.Modified
    ''' and the dbkey is not null/empty/zero.
    ''' </summary>
    ''' <param name="cmd"></param>
    ''' <remarks></remarks>
    Private Sub InitUpdateParameters(ByVal cmd As SqlCommand)
      ' The order of the parameters are very important.

      cmd.Parameters.Add(FIELD_SYSCOMPANYID, SqlDbType.Int)
      ' The key comes first and is taken from CurrentValue. Changing SysCompanyID on a loaded
      ' object therefore makes the update target the new key rather than the one read by Populate.
      cmd.Parameters.Item(FIELD_SYSCOMPANYID).Value = _sysCompanyID.CurrentValue

      cmd.Parameters.Add(FIELD_COMPANYNAME, SqlDbType.VarChar, 50)
      cmd.Parameters.Item(FIELD_COMPANYNAME).Value = _companyName.CurrentValue

      cmd.Parameters.Add(FIELD_PASSWORD, SqlDbType.VarChar, 30)
      cmd.Parameters.Item(FIELD_PASSWORD).Value = _password.CurrentValue

      cmd.Parameters.Add(FIELD_ISENABLED, SqlDbType.Bit)
      cmd.Parameters.Item(FIELD_ISENABLED).Value = _isEnabled.CurrentValue

      cmd.Parameters.Add(FIELD_ISCONFIGURED, SqlDbType.Bit)
      cmd.Parameters.Item(FIELD_ISCONFIGURED).Value = _isConfigured.CurrentValue

      cmd.Parameters.Add(FIELD_ADDRESSLINE1, SqlDbType.VarChar, 50)
      cmd.Parameters.Item(FIELD_ADDRESSLINE1).Value = _addressLine1.CurrentValue

      cmd.Parameters.Add(FIELD_ADDRESSLINE2, SqlDbType.VarChar, 50)
      cmd.Parameters.Item(FIELD_ADDRESSLINE2).Value = _addressLine2.CurrentValue

      cmd.Parameters.Add(FIELD_ADDRESSLINE3, SqlDbType.VarChar, 50)
      cmd.Parameters.Item(FIELD_ADDRESSLINE3).Value = _addressLine3.CurrentValue

      cmd.Parameters.Add(FIELD_ADDRESSLINE4, SqlDbType.VarChar, 50)
      cmd.Parameters.Item(FIELD_ADDRESSLINE4).Value = _addressLine4.CurrentValue

      cmd.Parameters.Add(FIELD_PHONENO, SqlDbType.VarChar, 50)
      cmd.Parameters.Item(FIELD_PHONENO).Value = _phoneNo.CurrentValue

      cmd.Parameters.Add(FIELD_FAXNO, SqlDbType.VarChar, 50)
      cmd.Parameters.Item(FIELD_FAXNO).Value = _faxNo.CurrentValue

      cmd.Parameters.Add(FIELD_EMAIL, SqlDbType.VarChar, 50)
      cmd.Parameters.Item(FIELD_EMAIL).Value = _email.CurrentValue

      cmd.Parameters.Add(FIELD_WEBURL, SqlDbType.VarChar, 50)
      cmd.Parameters.Item(FIELD_WEBURL).Value = _webUrl.CurrentValue

      'The RecordTimeStamp field is not included for Update as it should not be updated
    End Sub

#End Region

#Region " Initialize Delete Parameters "

    ''' <summary>
    ''' InitDeleteParameters handles deletes.
    ''' This is invoked when DataState = DataRowState.Deleted,
    ''' and the only parameter going out is the dbkey.
    ''' </summary>
    ''' <param name="cmd"></param>
    ''' <remarks></remarks>
    Private Sub InitDeleteParameters(ByVal cmd As SqlCommand)
      ' The order of the parameters are very important.

      cmd.Parameters.Add(FIELD_SYSCOMPANYID, SqlDbType.Int)
      ' Uses the key's CurrentValue, so a new object still holding the default 0 sends 0 as the
      ' key.
      cmd.Parameters.Item(FIELD_SYSCOMPANYID).Value = _sysCompanyID.CurrentValue

    End Sub

#End Region

  End Class

End Namespace
