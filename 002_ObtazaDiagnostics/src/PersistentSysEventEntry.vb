' Maps one row of the SysEventEntry table to an object that holds each of its twenty columns in a
' DataField with a current and an original value. The constructor first registers every field in
' the shared _fields collection and then sets defaults, nullability and length limits. Populate
' loads the fields from a SqlDataReader row and sets the state to Unchanged, and the property
' setters report edits through DataStateChanged. Update validates the row and writes it through
' one of three stored procedures, chosen by _dataRowState, on the connection and transaction held
' in _serverConnection. ValidateField reads the Nullable and MaxLength values that SetDefaults
' assigns, so construction must finish before any Update.
Imports System.Data.SqlClient
Imports Obtaza.CodeBase
Imports Obtaza.Data.Core

''' <summary>
''' The class uses _dataRowState, _fields, _serverConnection and DataStateChanged without declaring
''' them, and its methods share them as the row state, the registered field list, the database
''' connection and the change notification.
''' </summary>
Public Class PersistentSysEventEntry
    Inherits BaseDataObject

#Region " Class Members "

    ''' <summary>
    ''' The bracketed table name is used here only to label the AvValidationException that
    ''' ValidateField throws.
    ''' </summary>
    Public Const TABLE_NAME As String = "[SysEventEntry]"
    ''' <summary>
    ''' Each FIELD_ constant has three uses: the DataField name, the column that Populate reads from
    ''' the reader, and the stored-procedure parameter name, so renaming one changes all three.
    ''' </summary>
    Public Const FIELD_SYSEVENTID As String = "SysEventID"
    Public Const FIELD_EVENTTYPE As String = "EventType"
    Public Const FIELD_EVENTDATE As String = "EventDate"
    Public Const FIELD_SOURCE As String = "Source"
    Public Const FIELD_PROCESSNAME As String = "ProcessName"
    Public Const FIELD_USERNAME As String = "UserName"
    Public Const FIELD_COMPUTERNAME As String = "ComputerName"
    Public Const FIELD_DESCRIPTION As String = "Description"
    Public Const FIELD_TECHNICALINFO As String = "TechnicalInfo"
    Public Const FIELD_CUSTOMINFO1 As String = "CustomInfo1"
    Public Const FIELD_CUSTOMINFO2 As String = "CustomInfo2"
    Public Const FIELD_CUSTOMINFO3 As String = "CustomInfo3"
    Public Const FIELD_CUSTOMINFO4 As String = "CustomInfo4"
    Public Const FIELD_ISREPORTED As String = "IsReported"
    Public Const FIELD_DATEREPORTED As String = "DateReported"
    Public Const FIELD_REPORTEDBY As String = "ReportedBy"
    Public Const FIELD_DATEVIEWED As String = "DateViewed"
    Public Const FIELD_LASTVIEWEDBY As String = "LastViewedBy"
    Public Const FIELD_SCREENSTATE As String = "ScreenState"
    Public Const FIELD_RECORDTIMESTAMP As String = "RecordTimeStamp"

#End Region ' Class Members

#Region " Private Fields collection "

    ''' <summary>
    ''' Only the key field passes True as the third constructor argument; SetDefaults then marks it
    ''' non-nullable and an identity, and the insert never sends it.
    ''' </summary>
    Protected _sysEventID As DataField = New DataField(FIELD_SYSEVENTID, GetType(Integer), True)
    Protected _eventType As DataField = New DataField(FIELD_EVENTTYPE, GetType(String), False)
    Protected _eventDate As DataField = New DataField(FIELD_EVENTDATE, GetType(DateTime), False)
    Protected _source As DataField = New DataField(FIELD_SOURCE, GetType(String), False)
    Protected _processName As DataField = New DataField(FIELD_PROCESSNAME, GetType(String), False)
    Protected _userName As DataField = New DataField(FIELD_USERNAME, GetType(String), False)
    Protected _computerName As DataField = New DataField(FIELD_COMPUTERNAME, GetType(String), False)
    Protected _description As DataField = New DataField(FIELD_DESCRIPTION, GetType(String), False)
    Protected _technicalInfo As DataField = New DataField(FIELD_TECHNICALINFO, GetType(String), False)
    Protected _customInfo1 As DataField = New DataField(FIELD_CUSTOMINFO1, GetType(String), False)
    Protected _customInfo2 As DataField = New DataField(FIELD_CUSTOMINFO2, GetType(String), False)
    Protected _customInfo3 As DataField = New DataField(FIELD_CUSTOMINFO3, GetType(String), False)
    Protected _customInfo4 As DataField = New DataField(FIELD_CUSTOMINFO4, GetType(String), False)
    Protected _isReported As DataField = New DataField(FIELD_ISREPORTED, GetType(Boolean), False)
    Protected _dateReported As DataField = New DataField(FIELD_DATEREPORTED, GetType(DateTime), False)
    Protected _reportedBy As DataField = New DataField(FIELD_REPORTEDBY, GetType(String), False)
    Protected _dateViewed As DataField = New DataField(FIELD_DATEVIEWED, GetType(DateTime), False)
    Protected _lastViewedBy As DataField = New DataField(FIELD_LASTVIEWEDBY, GetType(String), False)
    ''' <summary>
    ''' The value is typed as Object, not as a byte array; it is written as SqlDbType.Image and
    ''' compared with Object.Equals in its setter.
    ''' </summary>
    Protected _screenState As DataField = New DataField(FIELD_SCREENSTATE, GetType(Object), False)
    ''' <summary>
    ''' The value defaults to the construction time, but the insert sends the clock reading taken at
    ''' Update time instead, and the update procedure does not receive it at all.
    ''' </summary>
    Protected _recordTimeStamp As DataField = New DataField(FIELD_RECORDTIMESTAMP, GetType(DateTime), False)

#End Region ' Private Variables 

#Region " Constructor "

    ''' <summary>
    ''' The field initializers above run before this body, so the DataField objects already exist
    ''' when they are registered and configured.
    ''' </summary>
    Public Sub New()
        ' Both calls act on the same DataField objects and must finish before Populate or Update.
        ' OnAddingDataFieldToCollection is overridable, so a subclass override runs during this
        ' call, before that subclass's own field initializers have run.
        InitializeDataFieldCollection()
        SetDefaults()
    End Sub

#End Region ' Constructor

#Region " Public Changed Members "

    ''' <summary>
    ''' The key is 0 until Populate loads it or an insert through Update stores the procedure's
    ''' return value.
    ''' </summary>
    Public Property SysEventID() As Integer
        Get
            Return _sysEventID.CurrentValue
        End Get
        Set(ByVal newVal As Integer)
            ' Each setter calls DataStateChanged only when the value differs, but it marks the
            ' field dirty on every assignment; for example, setting the key to 5 when it is
            ' already 5 skips DataStateChanged but still sets IsDirty to True.
            If _sysEventID.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_SYSEVENTID)
            End If

            _sysEventID.CurrentValue = newVal
            _sysEventID.IsDirty = True
        End Set
    End Property

    Public Property EventType() As String
        Get
            Return _eventType.CurrentValue
        End Get
        Set(ByVal newVal As String)
            ' The <> string comparison treats Nothing and an empty string as equal, so assigning
            ' Nothing over the default String.Empty reports no change, even though the stored
            ' value becomes Nothing.
            If _eventType.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_EVENTTYPE)
            End If

            _eventType.CurrentValue = newVal
            _eventType.IsDirty = True
        End Set
    End Property

    Public Property EventDate() As DateTime
        Get
            Return _eventDate.CurrentValue
        End Get
        Set(ByVal newVal As DateTime)
            ' DateTime values are compared by value, so assigning the same instant again is not
            ' reported as a change.
            If _eventDate.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_EVENTDATE)
            End If

            _eventDate.CurrentValue = newVal
            _eventDate.IsDirty = True
        End Set
    End Property

    Public Property Source() As String
        Get
            Return _source.CurrentValue
        End Get
        Set(ByVal newVal As String)
            If _source.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_SOURCE)
            End If

            _source.CurrentValue = newVal
            _source.IsDirty = True
        End Set
    End Property

    Public Property ProcessName() As String
        Get
            Return _processName.CurrentValue
        End Get
        Set(ByVal newVal As String)
            If _processName.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_PROCESSNAME)
            End If

            _processName.CurrentValue = newVal
            _processName.IsDirty = True
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return _userName.CurrentValue
        End Get
        Set(ByVal newVal As String)
            If _userName.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_USERNAME)
            End If

            _userName.CurrentValue = newVal
            _userName.IsDirty = True
        End Set
    End Property

    Public Property ComputerName() As String
        Get
            Return _computerName.CurrentValue
        End Get
        Set(ByVal newVal As String)
            If _computerName.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_COMPUTERNAME)
            End If

            _computerName.CurrentValue = newVal
            _computerName.IsDirty = True
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _description.CurrentValue
        End Get
        Set(ByVal newVal As String)
            If _description.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_DESCRIPTION)
            End If

            _description.CurrentValue = newVal
            _description.IsDirty = True
        End Set
    End Property

    Public Property TechnicalInfo() As String
        Get
            Return _technicalInfo.CurrentValue
        End Get
        Set(ByVal newVal As String)
            If _technicalInfo.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_TECHNICALINFO)
            End If

            _technicalInfo.CurrentValue = newVal
            _technicalInfo.IsDirty = True
        End Set
    End Property

    Public Property CustomInfo1() As String
        Get
            Return _customInfo1.CurrentValue
        End Get
        Set(ByVal newVal As String)
            If _customInfo1.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_CUSTOMINFO1)
            End If

            _customInfo1.CurrentValue = newVal
            _customInfo1.IsDirty = True
        End Set
    End Property

    Public Property CustomInfo2() As String
        Get
            Return _customInfo2.CurrentValue
        End Get
        Set(ByVal newVal As String)
            If _customInfo2.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_CUSTOMINFO2)
            End If

            _customInfo2.CurrentValue = newVal
            _customInfo2.IsDirty = True
        End Set
    End Property

    Public Property CustomInfo3() As String
        Get
            Return _customInfo3.CurrentValue
        End Get
        Set(ByVal newVal As String)
            If _customInfo3.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_CUSTOMINFO3)
            End If

            _customInfo3.CurrentValue = newVal
            _customInfo3.IsDirty = True
        End Set
    End Property

    Public Property CustomInfo4() As String
        Get
            Return _customInfo4.CurrentValue
        End Get
        Set(ByVal newVal As String)
            If _customInfo4.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_CUSTOMINFO4)
            End If

            _customInfo4.CurrentValue = newVal
            _customInfo4.IsDirty = True
        End Set
    End Property

    Public Property IsReported() As Boolean
        Get
            Return _isReported.CurrentValue
        End Get
        Set(ByVal newVal As Boolean)
            If _isReported.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_ISREPORTED)
            End If

            _isReported.CurrentValue = newVal
            _isReported.IsDirty = True
        End Set
    End Property

    Public Property DateReported() As DateTime
        Get
            Return _dateReported.CurrentValue
        End Get
        Set(ByVal newVal As DateTime)
            If _dateReported.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_DATEREPORTED)
            End If

            _dateReported.CurrentValue = newVal
            _dateReported.IsDirty = True
        End Set
    End Property

    Public Property ReportedBy() As String
        Get
            Return _reportedBy.CurrentValue
        End Get
        Set(ByVal newVal As String)
            If _reportedBy.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_REPORTEDBY)
            End If

            _reportedBy.CurrentValue = newVal
            _reportedBy.IsDirty = True
        End Set
    End Property

    Public Property DateViewed() As DateTime
        Get
            Return _dateViewed.CurrentValue
        End Get
        Set(ByVal newVal As DateTime)
            If _dateViewed.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_DATEVIEWED)
            End If

            _dateViewed.CurrentValue = newVal
            _dateViewed.IsDirty = True
        End Set
    End Property

    Public Property LastViewedBy() As String
        Get
            Return _lastViewedBy.CurrentValue
        End Get
        Set(ByVal newVal As String)
            If _lastViewedBy.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_LASTVIEWEDBY)
            End If

            _lastViewedBy.CurrentValue = newVal
            _lastViewedBy.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Object.Equals returns True when both values are Nothing and otherwise calls the value's own
    ''' Equals; for arrays that is reference equality, so a new array holding the same bytes still
    ''' counts as a change.
    ''' </summary>
    Public Property ScreenState() As Object
        Get
            Return _screenState.CurrentValue
        End Get
        Set(ByVal newVal As Object)
            ' Like the other setters, a changed screen capture is reported through
            ' DataStateChanged, so Update writes the new capture even when nothing else changed.
            If Not Object.Equals(_screenState.CurrentValue, newVal) Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_SCREENSTATE)
            End If

            _screenState.CurrentValue = newVal
            _screenState.IsDirty = True
        End Set
    End Property

    Public Property RecordTimeStamp() As DateTime
        Get
            Return _recordTimeStamp.CurrentValue
        End Get
        Set(ByVal newVal As DateTime)
            If _recordTimeStamp.CurrentValue <> newVal Then
                DataStateChanged(DataRowState.Modified, PersistentSysEventEntry.FIELD_RECORDTIMESTAMP)
            End If

            _recordTimeStamp.CurrentValue = newVal
            _recordTimeStamp.IsDirty = True
        End Set
    End Property
#End Region ' Properties & Fields

#Region " Populate fields from Database "

    ''' <summary>
    ''' The reader must already be positioned on a row that has every FIELD_ column by name; a
    ''' missing column makes reader.Item throw IndexOutOfRangeException. Values go straight into the
    ''' DataFields without passing through the setters, so no change is reported and IsDirty keeps
    ''' its previous value.
    ''' </summary>
    Protected Overrides Sub Populate(ByVal reader As SqlDataReader)

        ' A DBNull column is skipped, so its field keeps its previous value: the SetDefaults value
        ' on a new object, such as 0 for the key or String.Empty for text, or the earlier row's
        ' value if the object is reused.
        If Not IsDBNull(reader.Item(FIELD_SYSEVENTID)) Then
            _sysEventID.CurrentValue = reader.Item(FIELD_SYSEVENTID)
            ' CurrentValue and OriginalValue are set to the same value, so the loaded row becomes
            ' the baseline for later edits.
            _sysEventID.OriginalValue = reader.Item(FIELD_SYSEVENTID)
        End If
        If Not IsDBNull(reader.Item(FIELD_EVENTTYPE)) Then
            _eventType.CurrentValue = reader.Item(FIELD_EVENTTYPE)
            _eventType.OriginalValue = reader.Item(FIELD_EVENTTYPE)
        End If
        If Not IsDBNull(reader.Item(FIELD_EVENTDATE)) Then
            _eventDate.CurrentValue = reader.Item(FIELD_EVENTDATE)
            _eventDate.OriginalValue = reader.Item(FIELD_EVENTDATE)
        End If
        If Not IsDBNull(reader.Item(FIELD_SOURCE)) Then
            _source.CurrentValue = reader.Item(FIELD_SOURCE)
            _source.OriginalValue = reader.Item(FIELD_SOURCE)
        End If
        If Not IsDBNull(reader.Item(FIELD_PROCESSNAME)) Then
            _processName.CurrentValue = reader.Item(FIELD_PROCESSNAME)
            _processName.OriginalValue = reader.Item(FIELD_PROCESSNAME)
        End If
        If Not IsDBNull(reader.Item(FIELD_USERNAME)) Then
            _userName.CurrentValue = reader.Item(FIELD_USERNAME)
            _userName.OriginalValue = reader.Item(FIELD_USERNAME)
        End If
        If Not IsDBNull(reader.Item(FIELD_COMPUTERNAME)) Then
            _computerName.CurrentValue = reader.Item(FIELD_COMPUTERNAME)
            _computerName.OriginalValue = reader.Item(FIELD_COMPUTERNAME)
        End If
        If Not IsDBNull(reader.Item(FIELD_DESCRIPTION)) Then
            _description.CurrentValue = reader.Item(FIELD_DESCRIPTION)
            _description.OriginalValue = reader.Item(FIELD_DESCRIPTION)
        End If
        If Not IsDBNull(reader.Item(FIELD_TECHNICALINFO)) Then
            _technicalInfo.CurrentValue = reader.Item(FIELD_TECHNICALINFO)
            _technicalInfo.OriginalValue = reader.Item(FIELD_TECHNICALINFO)
        End If
        If Not IsDBNull(reader.Item(FIELD_CUSTOMINFO1)) Then
            _customInfo1.CurrentValue = reader.Item(FIELD_CUSTOMINFO1)
            _customInfo1.OriginalValue = reader.Item(FIELD_CUSTOMINFO1)
        End If
        If Not IsDBNull(reader.Item(FIELD_CUSTOMINFO2)) Then
            _customInfo2.CurrentValue = reader.Item(FIELD_CUSTOMINFO2)
            _customInfo2.OriginalValue = reader.Item(FIELD_CUSTOMINFO2)
        End If
        If Not IsDBNull(reader.Item(FIELD_CUSTOMINFO3)) Then
            _customInfo3.CurrentValue = reader.Item(FIELD_CUSTOMINFO3)
            _customInfo3.OriginalValue = reader.Item(FIELD_CUSTOMINFO3)
        End If
        If Not IsDBNull(reader.Item(FIELD_CUSTOMINFO4)) Then
            _customInfo4.CurrentValue = reader.Item(FIELD_CUSTOMINFO4)
            _customInfo4.OriginalValue = reader.Item(FIELD_CUSTOMINFO4)
        End If
        If Not IsDBNull(reader.Item(FIELD_ISREPORTED)) Then
            _isReported.CurrentValue = reader.Item(FIELD_ISREPORTED)
            _isReported.OriginalValue = reader.Item(FIELD_ISREPORTED)
        End If
        If Not IsDBNull(reader.Item(FIELD_DATEREPORTED)) Then
            _dateReported.CurrentValue = reader.Item(FIELD_DATEREPORTED)
            _dateReported.OriginalValue = reader.Item(FIELD_DATEREPORTED)
        End If
        If Not IsDBNull(reader.Item(FIELD_REPORTEDBY)) Then
            _reportedBy.CurrentValue = reader.Item(FIELD_REPORTEDBY)
            _reportedBy.OriginalValue = reader.Item(FIELD_REPORTEDBY)
        End If
        If Not IsDBNull(reader.Item(FIELD_DATEVIEWED)) Then
            _dateViewed.CurrentValue = reader.Item(FIELD_DATEVIEWED)
            _dateViewed.OriginalValue = reader.Item(FIELD_DATEVIEWED)
        End If
        If Not IsDBNull(reader.Item(FIELD_LASTVIEWEDBY)) Then
            _lastViewedBy.CurrentValue = reader.Item(FIELD_LASTVIEWEDBY)
            _lastViewedBy.OriginalValue = reader.Item(FIELD_LASTVIEWEDBY)
        End If
        If Not IsDBNull(reader.Item(FIELD_SCREENSTATE)) Then
            _screenState.CurrentValue = reader.Item(FIELD_SCREENSTATE)
            _screenState.OriginalValue = reader.Item(FIELD_SCREENSTATE)
        End If
        If Not IsDBNull(reader.Item(FIELD_RECORDTIMESTAMP)) Then
            _recordTimeStamp.CurrentValue = reader.Item(FIELD_RECORDTIMESTAMP)
            _recordTimeStamp.OriginalValue = reader.Item(FIELD_RECORDTIMESTAMP)
        End If

        ' Setting the state to Unchanged after loading makes a following Update do nothing until a
        ' setter or other code changes the state.
        _dataRowState = DataRowState.Unchanged
    End Sub

#End Region ' Populate

#Region " Methods: Update "

    ''' <summary>
    ''' The stored procedure is chosen from _dataRowState: Added inserts, Modified updates, and
    ''' Deleted deletes by key. The command runs on the connection and transaction that
    ''' _serverConnection currently holds, so the caller must have opened them; nothing here
    ''' commits.
    ''' </summary>
    Public Overrides Sub Update()

        ' Nothing is sent when no change was recorded.
        If _dataRowState = DataRowState.Unchanged Then Return

        Dim cmd As SqlCommand = New SqlCommand()
        cmd.Connection = _serverConnection.ActiveConnection
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Transaction = _serverConnection.ActiveTransaction

        ' Validation runs before any parameter is built, so a failing insert or update throws
        ' AvValidationException without reaching the database and leaves the state unchanged.
        If _dataRowState = DataRowState.Added Then
            ValidateField()
            cmd.CommandText = "sysevententry_Insert"
            InitAddParameters(cmd)
        ElseIf _dataRowState = DataRowState.Modified Then
            ValidateField()
            cmd.CommandText = "sysevententry_Update"
            InitUpdateParameters(cmd)
        ElseIf _dataRowState = DataRowState.Deleted Then
            ' Deletes are not validated because only the key is sent, so a row with empty required
            ' text can still be deleted.
            cmd.CommandText = "sysevententry_DeleteByDbKey"
            InitDeleteParameters(cmd)
        End If

        ' If the procedure raises an error, the exception leaves the method before the state reset
        ' below, so the object stays Added, Modified or Deleted and Update can be called again. A
        ' state other than these three leaves CommandText empty, and SqlCommand will not execute a
        ' command without text.
        cmd.ExecuteNonQuery()

        If _dataRowState = DataRowState.Added Then
            ' Update local dbkey value for new inserts
            _sysEventID.CurrentValue = cmd.Parameters.Item("ReturnValue").Value
            ' Setting the original value to the new key makes that key the baseline; for example,
            ' a procedure that returns 42 leaves SysEventID at 42, and a later Modified update
            ' targets row 42.
            _sysEventID.OriginalValue = _sysEventID.CurrentValue
        End If
        ' The state is reset after every successful command, deletes included, so a second Update
        ' call sends nothing. The OriginalValue and IsDirty of the other fields are not touched
        ' here.
        _dataRowState = DataRowState.Unchanged

    End Sub

#End Region ' Update

#Region " Populate Data Field Collection "

    ''' <summary>
    ''' This overridable hook runs once per field, so a subclass can wrap or filter fields; whatever
    ''' ends up in _fields is what ValidateField iterates.
    ''' </summary>
    Protected Overridable Sub OnAddingDataFieldToCollection(ByVal field As DataField)
        _fields.Add(field)
    End Sub

    ''' <summary>
    ''' All twenty fields are registered in declaration order, and ValidateField walks _fields in
    ''' that same order, so validation errors are collected in this order.
    ''' </summary>
    Protected Sub InitializeDataFieldCollection()
        OnAddingDataFieldToCollection(_sysEventID)
        OnAddingDataFieldToCollection(_eventType)
        OnAddingDataFieldToCollection(_eventDate)
        OnAddingDataFieldToCollection(_source)
        OnAddingDataFieldToCollection(_processName)
        OnAddingDataFieldToCollection(_userName)
        OnAddingDataFieldToCollection(_computerName)
        OnAddingDataFieldToCollection(_description)
        OnAddingDataFieldToCollection(_technicalInfo)
        OnAddingDataFieldToCollection(_customInfo1)
        OnAddingDataFieldToCollection(_customInfo2)
        OnAddingDataFieldToCollection(_customInfo3)
        OnAddingDataFieldToCollection(_customInfo4)
        OnAddingDataFieldToCollection(_isReported)
        OnAddingDataFieldToCollection(_dateReported)
        OnAddingDataFieldToCollection(_reportedBy)
        OnAddingDataFieldToCollection(_dateViewed)
        OnAddingDataFieldToCollection(_lastViewedBy)
        OnAddingDataFieldToCollection(_screenState)
        OnAddingDataFieldToCollection(_recordTimeStamp)

    End Sub

#End Region 'Populate

#Region " Validate Field "

    ''' <summary>
    ''' Failures are collected across all fields before a single throw, so the caller sees every
    ''' problem together in one AvValidationException.
    ''' </summary>
    Protected Overridable Sub ValidateField()

        Dim validationFailed As Boolean = False
        Dim exceptionCollection As List(Of AvDataException) = New List(Of AvDataException)
        Dim field As DataField

        For Each field In _fields

            ' Only non-nullable String and DateTime fields get the required-value check;
            ' non-nullable Integer and Boolean fields, such as the key and IsReported, are never
            ' rejected here.
            If Not field.Nullable Then
                If field.DataType Is GetType(String) Then
                    ' Text that is only whitespace counts as missing; a Nothing value makes
                    ' ToString throw NullReferenceException before any error is collected.
                    If field.CurrentValue.ToString.Trim = String.Empty Then
                        validationFailed = True
                        exceptionCollection.Add(New AvMissingDataException(field))
                    End If
                ElseIf field.DataType Is GetType(DateTime) Then
                    ' MyDateTime.MinValue marks an unset date. EventDate starts there, so a new
                    ' entry fails until EventDate is assigned, while RecordTimeStamp starts at the
                    ' current time and passes.
                    If field.CurrentValue = MyDateTime.MinValue Then
                        validationFailed = True
                        exceptionCollection.Add(New AvInvalidDataException(field))
                    End If
                End If
            End If

            ' Length is checked for every String field, nullable or not, on the untrimmed text;
            ' for example, a 25-character EventType exceeds its limit of 20 and adds an
            ' AvDataOverflowException. A whitespace-only required value longer than its limit adds
            ' both a missing and an overflow error.
            If field.DataType Is GetType(String) Then
                If field.CurrentValue.ToString.Length > field.MaxLength Then
                    validationFailed = True
                    exceptionCollection.Add(New AvDataOverflowException(field))
                End If
            End If

        Next

        ' For example, a new entry with only EventType set collects at least the invalid EventDate
        ' and the missing Source, UserName and Description before this single throw.
        If validationFailed Then
            Throw New AvValidationException("Update", PersistentSysEventEntry.TABLE_NAME, exceptionCollection)
        End If
    End Sub

#End Region ' Validate Field

#Region " Set Defaults "

    ''' <summary>
    ''' SetDefaults assigns the starting values, nullability and length limits that ValidateField
    ''' enforces. Each OriginalValue is copied from CurrentValue, so a new object starts with no
    ''' difference between the two.
    ''' </summary>
    Private Sub SetDefaults()
        _sysEventID.CurrentValue = 0
        _sysEventID.OriginalValue = _sysEventID.CurrentValue
        _sysEventID.Nullable = False
        ' The key starts at 0 and is marked as an identity; the insert procedure supplies the real
        ' value.
        _sysEventID.IsIdentity = True

        _eventType.CurrentValue = String.Empty
        _eventType.OriginalValue = _eventType.CurrentValue
        _eventType.Nullable = False
        ' The MaxLength values match the VarChar sizes in the parameter methods below, so change
        ' both together or ValidateField and the commands will disagree.
        _eventType.MaxLength = 20

        _eventDate.CurrentValue = MyDateTime.MinValue
        _eventDate.OriginalValue = _eventDate.CurrentValue
        _eventDate.Nullable = False

        _source.CurrentValue = String.Empty
        _source.OriginalValue = _source.CurrentValue
        _source.Nullable = False
        _source.MaxLength = 50

        _processName.CurrentValue = String.Empty
        _processName.OriginalValue = _processName.CurrentValue
        ' ProcessName, ComputerName, TechnicalInfo, the four CustomInfo fields, ReportedBy and
        ' LastViewedBy get no Nullable setting here, so they keep whatever the DataField gives
        ' them.
        _processName.MaxLength = 50

        _userName.CurrentValue = String.Empty
        _userName.OriginalValue = _userName.CurrentValue
        _userName.Nullable = False
        _userName.MaxLength = 30

        _computerName.CurrentValue = String.Empty
        _computerName.OriginalValue = _computerName.CurrentValue
        _computerName.MaxLength = 50

        _description.CurrentValue = String.Empty
        _description.OriginalValue = _description.CurrentValue
        _description.Nullable = False
        _description.MaxLength = 8000

        _technicalInfo.CurrentValue = String.Empty
        _technicalInfo.OriginalValue = _technicalInfo.CurrentValue
        _technicalInfo.MaxLength = 8000

        _customInfo1.CurrentValue = String.Empty
        _customInfo1.OriginalValue = _customInfo1.CurrentValue
        _customInfo1.MaxLength = 50

        _customInfo2.CurrentValue = String.Empty
        _customInfo2.OriginalValue = _customInfo2.CurrentValue
        _customInfo2.MaxLength = 50

        _customInfo3.CurrentValue = String.Empty
        _customInfo3.OriginalValue = _customInfo3.CurrentValue
        _customInfo3.MaxLength = 50

        _customInfo4.CurrentValue = String.Empty
        _customInfo4.OriginalValue = _customInfo4.CurrentValue
        _customInfo4.MaxLength = 50

        _isReported.CurrentValue = False
        _isReported.OriginalValue = _isReported.CurrentValue
        _isReported.Nullable = False

        ' DateReported and DateViewed stay at MyDateTime.MinValue until set, and both the insert
        ' and the update send that value unchanged.
        _dateReported.CurrentValue = MyDateTime.MinValue
        _dateReported.OriginalValue = _dateReported.CurrentValue

        _reportedBy.CurrentValue = String.Empty
        _reportedBy.OriginalValue = _reportedBy.CurrentValue
        _reportedBy.MaxLength = 30

        _dateViewed.CurrentValue = MyDateTime.MinValue
        _dateViewed.OriginalValue = _dateViewed.CurrentValue

        _lastViewedBy.CurrentValue = String.Empty
        _lastViewedBy.OriginalValue = _lastViewedBy.CurrentValue
        _lastViewedBy.MaxLength = 30

        ' ScreenState starts as Nothing; the comment in InitAddParameters describes how that value
        ' is sent.
        _screenState.CurrentValue = Nothing
        _screenState.OriginalValue = _screenState.CurrentValue

        ' The value is captured when the object is built, but it only affects validation, because
        ' the parameter methods never send this field's value.
        _recordTimeStamp.CurrentValue = DateTime.Now
        _recordTimeStamp.OriginalValue = _recordTimeStamp.CurrentValue
        _recordTimeStamp.Nullable = False
    End Sub

#End Region ' Populate with default values

#Region " Add/Update/Delete Parameters "

    ''' <summary>
    ''' The insert parameters cover every column except the key, which the procedure returns through
    ''' the ReturnValue parameter that Update reads back.
    ''' </summary>
    Private Sub InitAddParameters(ByVal cmd As SqlCommand)

        ' Sizes match the MaxLength values from SetDefaults, and this class's ValidateField
        ' rejects longer text before these parameters are built.
        cmd.Parameters.Add(FIELD_EVENTTYPE, SqlDbType.VarChar, 20)
        cmd.Parameters(FIELD_EVENTTYPE).Value = _eventType.CurrentValue
        cmd.Parameters.Add(FIELD_EVENTDATE, SqlDbType.DateTime)
        cmd.Parameters(FIELD_EVENTDATE).Value = _eventDate.CurrentValue
        cmd.Parameters.Add(FIELD_SOURCE, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_SOURCE).Value = _source.CurrentValue
        cmd.Parameters.Add(FIELD_PROCESSNAME, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_PROCESSNAME).Value = _processName.CurrentValue
        cmd.Parameters.Add(FIELD_USERNAME, SqlDbType.VarChar, 30)
        cmd.Parameters(FIELD_USERNAME).Value = _userName.CurrentValue
        cmd.Parameters.Add(FIELD_COMPUTERNAME, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_COMPUTERNAME).Value = _computerName.CurrentValue
        cmd.Parameters.Add(FIELD_DESCRIPTION, SqlDbType.VarChar, 8000)
        cmd.Parameters(FIELD_DESCRIPTION).Value = _description.CurrentValue
        cmd.Parameters.Add(FIELD_TECHNICALINFO, SqlDbType.VarChar, 8000)
        cmd.Parameters(FIELD_TECHNICALINFO).Value = _technicalInfo.CurrentValue
        cmd.Parameters.Add(FIELD_CUSTOMINFO1, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_CUSTOMINFO1).Value = _customInfo1.CurrentValue
        cmd.Parameters.Add(FIELD_CUSTOMINFO2, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_CUSTOMINFO2).Value = _customInfo2.CurrentValue
        cmd.Parameters.Add(FIELD_CUSTOMINFO3, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_CUSTOMINFO3).Value = _customInfo3.CurrentValue
        cmd.Parameters.Add(FIELD_CUSTOMINFO4, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_CUSTOMINFO4).Value = _customInfo4.CurrentValue
        cmd.Parameters.Add(FIELD_ISREPORTED, SqlDbType.Bit)
        cmd.Parameters(FIELD_ISREPORTED).Value = _isReported.CurrentValue
        cmd.Parameters.Add(FIELD_DATEREPORTED, SqlDbType.DateTime)
        cmd.Parameters(FIELD_DATEREPORTED).Value = _dateReported.CurrentValue
        cmd.Parameters.Add(FIELD_REPORTEDBY, SqlDbType.VarChar, 30)
        cmd.Parameters(FIELD_REPORTEDBY).Value = _reportedBy.CurrentValue
        cmd.Parameters.Add(FIELD_DATEVIEWED, SqlDbType.DateTime)
        cmd.Parameters(FIELD_DATEVIEWED).Value = _dateViewed.CurrentValue
        cmd.Parameters.Add(FIELD_LASTVIEWEDBY, SqlDbType.VarChar, 30)
        cmd.Parameters(FIELD_LASTVIEWEDBY).Value = _lastViewedBy.CurrentValue
        cmd.Parameters.Add(FIELD_SCREENSTATE, SqlDbType.Image)
        ' A ScreenState of Nothing is assigned as Nothing, not as DBNull.Value; SqlClient treats a
        ' parameter with a null Value as not supplied, so the procedure's default for it applies.
        cmd.Parameters(FIELD_SCREENSTATE).Value = _screenState.CurrentValue
        cmd.Parameters.Add(FIELD_RECORDTIMESTAMP, SqlDbType.DateTime)
        ' The insert time is sent instead of RecordTimeStamp's stored value, and the local field
        ' is not updated to match.
        cmd.Parameters(FIELD_RECORDTIMESTAMP).Value = DateTime.Now
        cmd.Parameters.Add("ReturnValue", SqlDbType.Int)
        ' This parameter receives the stored procedure's RETURN value, which Update stores as the
        ' new SysEventID.
        cmd.Parameters("ReturnValue").Direction = ParameterDirection.ReturnValue

    End Sub

    ''' <summary>
    ''' The update sends the key to identify the row and every other column at its current value,
    ''' changed or not, except RecordTimeStamp, which is not passed; no return value is read.
    ''' </summary>
    Private Sub InitUpdateParameters(ByVal cmd As SqlCommand)

        cmd.Parameters.Add(FIELD_SYSEVENTID, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSEVENTID).Value = _sysEventID.CurrentValue
        cmd.Parameters.Add(FIELD_EVENTTYPE, SqlDbType.VarChar, 20)
        cmd.Parameters(FIELD_EVENTTYPE).Value = _eventType.CurrentValue
        cmd.Parameters.Add(FIELD_EVENTDATE, SqlDbType.DateTime)
        cmd.Parameters(FIELD_EVENTDATE).Value = _eventDate.CurrentValue
        cmd.Parameters.Add(FIELD_SOURCE, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_SOURCE).Value = _source.CurrentValue
        cmd.Parameters.Add(FIELD_PROCESSNAME, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_PROCESSNAME).Value = _processName.CurrentValue
        cmd.Parameters.Add(FIELD_USERNAME, SqlDbType.VarChar, 30)
        cmd.Parameters(FIELD_USERNAME).Value = _userName.CurrentValue
        cmd.Parameters.Add(FIELD_COMPUTERNAME, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_COMPUTERNAME).Value = _computerName.CurrentValue
        cmd.Parameters.Add(FIELD_DESCRIPTION, SqlDbType.VarChar, 8000)
        cmd.Parameters(FIELD_DESCRIPTION).Value = _description.CurrentValue
        cmd.Parameters.Add(FIELD_TECHNICALINFO, SqlDbType.VarChar, 8000)
        cmd.Parameters(FIELD_TECHNICALINFO).Value = _technicalInfo.CurrentValue
        cmd.Parameters.Add(FIELD_CUSTOMINFO1, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_CUSTOMINFO1).Value = _customInfo1.CurrentValue
        cmd.Parameters.Add(FIELD_CUSTOMINFO2, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_CUSTOMINFO2).Value = _customInfo2.CurrentValue
        cmd.Parameters.Add(FIELD_CUSTOMINFO3, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_CUSTOMINFO3).Value = _customInfo3.CurrentValue
        cmd.Parameters.Add(FIELD_CUSTOMINFO4, SqlDbType.VarChar, 50)
        cmd.Parameters(FIELD_CUSTOMINFO4).Value = _customInfo4.CurrentValue
        cmd.Parameters.Add(FIELD_ISREPORTED, SqlDbType.Bit)
        cmd.Parameters(FIELD_ISREPORTED).Value = _isReported.CurrentValue
        cmd.Parameters.Add(FIELD_DATEREPORTED, SqlDbType.DateTime)
        cmd.Parameters(FIELD_DATEREPORTED).Value = _dateReported.CurrentValue
        cmd.Parameters.Add(FIELD_REPORTEDBY, SqlDbType.VarChar, 30)
        cmd.Parameters(FIELD_REPORTEDBY).Value = _reportedBy.CurrentValue
        cmd.Parameters.Add(FIELD_DATEVIEWED, SqlDbType.DateTime)
        cmd.Parameters(FIELD_DATEVIEWED).Value = _dateViewed.CurrentValue
        cmd.Parameters.Add(FIELD_LASTVIEWEDBY, SqlDbType.VarChar, 30)
        cmd.Parameters(FIELD_LASTVIEWEDBY).Value = _lastViewedBy.CurrentValue
        cmd.Parameters.Add(FIELD_SCREENSTATE, SqlDbType.Image)
        cmd.Parameters(FIELD_SCREENSTATE).Value = _screenState.CurrentValue
    End Sub

    ''' <summary>
    ''' A delete needs only the key; an object whose key was never loaded or inserted sends 0.
    ''' </summary>
    Private Sub InitDeleteParameters(ByVal cmd As SqlCommand)

        cmd.Parameters.Add(FIELD_SYSEVENTID, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSEVENTID).Value = _sysEventID.CurrentValue
    End Sub

#End Region ' Add/Update/Delete Parameters

End Class
