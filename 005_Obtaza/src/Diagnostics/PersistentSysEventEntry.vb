' Maps one row of the SysEventEntry table to an in-memory object and saves it through stored
' procedures. Each column is held in a DataField that keeps a current value, an original value and
' a dirty flag. The constructor registers every field with the base class collection and then
' fills in defaults and limits. Property setters report changes to the base class through
' DataStateChanged, and Populate loads a row from a data reader and marks the object Unchanged.
' Update chooses the insert, update or delete procedure from the row state, and validation runs
' before inserts and updates, gathering every problem into one exception.
Imports System.Data.SqlClient

Namespace Diagnostics
Public Class PersistentSysEventEntry
    Inherits Obtaza.Data.Core.BaseDataObject

#Region " Constants "

    ''' <summary>
    ''' The bracketed table name is used here only as the table reported by the validation exception
    ''' that ValidateField throws.
    ''' </summary>
    Public Const TABLE_NAME As String = "[SysEventEntry]"

    ''' <summary>
    ''' Each FIELD_ name is used three ways: as the DataField name, as the column name Populate
    ''' reads, and as the stored procedure parameter name. Renaming one must therefore match the
    ''' table and all three procedures.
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

#End Region

    ''' <summary>
    ''' Every column gets its own DataField with its name and .NET type. The type decides which
    ''' ValidateField checks apply: String fields get the blank and length checks, and DateTime
    ''' fields get the unset-date check. Only SysEventID passes True as the third argument.
    ''' </summary>
    Protected _sysEventID As New Obtaza.Data.Core.DataField(FIELD_SYSEVENTID, GetType(Integer), True)
    Protected _eventType As New Obtaza.Data.Core.DataField(FIELD_EVENTTYPE, GetType(String), False)
    Protected _eventDate As New Obtaza.Data.Core.DataField(FIELD_EVENTDATE, GetType(DateTime), False)
    Protected _source As New Obtaza.Data.Core.DataField(FIELD_SOURCE, GetType(String), False)
    Protected _processName As New Obtaza.Data.Core.DataField(FIELD_PROCESSNAME, GetType(String), False)
    Protected _userName As New Obtaza.Data.Core.DataField(FIELD_USERNAME, GetType(String), False)
    Protected _computerName As New Obtaza.Data.Core.DataField(FIELD_COMPUTERNAME, GetType(String), False)
    Protected _description As New Obtaza.Data.Core.DataField(FIELD_DESCRIPTION, GetType(String), False)
    Protected _technicalInfo As New Obtaza.Data.Core.DataField(FIELD_TECHNICALINFO, GetType(String), False)
    Protected _customInfo1 As New Obtaza.Data.Core.DataField(FIELD_CUSTOMINFO1, GetType(String), False)
    Protected _customInfo2 As New Obtaza.Data.Core.DataField(FIELD_CUSTOMINFO2, GetType(String), False)
    Protected _customInfo3 As New Obtaza.Data.Core.DataField(FIELD_CUSTOMINFO3, GetType(String), False)
    Protected _customInfo4 As New Obtaza.Data.Core.DataField(FIELD_CUSTOMINFO4, GetType(String), False)
    Protected _isReported As New Obtaza.Data.Core.DataField(FIELD_ISREPORTED, GetType(Boolean), False)
    Protected _dateReported As New Obtaza.Data.Core.DataField(FIELD_DATEREPORTED, GetType(DateTime), False)
    Protected _reportedBy As New Obtaza.Data.Core.DataField(FIELD_REPORTEDBY, GetType(String), False)
    Protected _dateViewed As New Obtaza.Data.Core.DataField(FIELD_DATEVIEWED, GetType(DateTime), False)
    Protected _lastViewedBy As New Obtaza.Data.Core.DataField(FIELD_LASTVIEWEDBY, GetType(String), False)
    ''' <summary>
    ''' ScreenState is typed Object and sent as an Image parameter, so ValidateField's String and
    ''' DateTime branches never touch it. Its default is Nothing.
    ''' </summary>
    Protected _screenState As New Obtaza.Data.Core.DataField(FIELD_SCREENSTATE, GetType(Object), False)
    Protected _recordTimeStamp As New Obtaza.Data.Core.DataField(FIELD_RECORDTIMESTAMP, GetType(DateTime), False)


#Region " Constructors "

    ''' <summary>
    ''' Creates a new instance of PersistentSysEventEntry 
    ''' </summary>
    Public Sub New()
        ' Registering fills the collection that ValidateField walks. SetDefaults then gives each
        ' registered field its starting value, nullability and maximum length.
        InitializeDataFieldCollection()
        SetDefaults()
    End Sub

#End Region

#Region " Property Accessors "

    ''' <summary>
    ''' Update fills SysEventID from the insert procedure's return value, and the update and delete
    ''' parameter builders use it to identify the row, so assigning it by hand changes which row
    ''' those commands target.
    ''' </summary>
    Public Property SysEventID() As Integer
        Get
            Return _sysEventID.CurrentValue
        End Get
        Set(ByVal Value As Integer)
            ' Every setter follows this pattern. DataStateChanged is called only when the new
            ' value differs from the current one, but IsDirty is set on every assignment. Writing
            ' back the same value therefore marks the field dirty without any DataStateChanged
            ' call, and Update looks only at _dataRowState, never at IsDirty.
            If _sysEventID.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_SYSEVENTID)
            End If
            _sysEventID.CurrentValue = Value
            _sysEventID.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' EventType, Source, UserName and Description are marked non-nullable in SetDefaults and start
    ''' as String.Empty, so a new entry fails validation until each holds non-blank text.
    ''' </summary>
    Public Property EventType() As String
        Get
            Return _eventType.CurrentValue
        End Get
        Set(ByVal Value As String)
            If _eventType.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_EVENTTYPE)
            End If
            _eventType.CurrentValue = Value
            _eventType.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' EventDate defaults to MyDateTime.MinValue, which ValidateField rejects for this non-nullable
    ''' field, so a new entry must set it before calling Update.
    ''' </summary>
    Public Property EventDate() As DateTime
        Get
            Return _eventDate.CurrentValue
        End Get
        Set(ByVal Value As DateTime)
            If _eventDate.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_EVENTDATE)
            End If
            _eventDate.CurrentValue = Value
            _eventDate.IsDirty = True
        End Set
    End Property

    Public Property Source() As String
        Get
            Return _source.CurrentValue
        End Get
        Set(ByVal Value As String)
            If _source.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_SOURCE)
            End If
            _source.CurrentValue = Value
            _source.IsDirty = True
        End Set
    End Property

    Public Property ProcessName() As String
        Get
            Return _processName.CurrentValue
        End Get
        Set(ByVal Value As String)
            If _processName.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_PROCESSNAME)
            End If
            _processName.CurrentValue = Value
            _processName.IsDirty = True
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return _userName.CurrentValue
        End Get
        Set(ByVal Value As String)
            If _userName.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_USERNAME)
            End If
            _userName.CurrentValue = Value
            _userName.IsDirty = True
        End Set
    End Property

    Public Property ComputerName() As String
        Get
            Return _computerName.CurrentValue
        End Get
        Set(ByVal Value As String)
            If _computerName.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_COMPUTERNAME)
            End If
            _computerName.CurrentValue = Value
            _computerName.IsDirty = True
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _description.CurrentValue
        End Get
        Set(ByVal Value As String)
            If _description.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_DESCRIPTION)
            End If
            _description.CurrentValue = Value
            _description.IsDirty = True
        End Set
    End Property

    Public Property TechnicalInfo() As String
        Get
            Return _technicalInfo.CurrentValue
        End Get
        Set(ByVal Value As String)
            If _technicalInfo.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_TECHNICALINFO)
            End If
            _technicalInfo.CurrentValue = Value
            _technicalInfo.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The four CustomInfo fields each carry a 50-character limit, and SetDefaults does not mark
    ''' them non-nullable.
    ''' </summary>
    Public Property CustomInfo1() As String
        Get
            Return _customInfo1.CurrentValue
        End Get
        Set(ByVal Value As String)
            If _customInfo1.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_CUSTOMINFO1)
            End If
            _customInfo1.CurrentValue = Value
            _customInfo1.IsDirty = True
        End Set
    End Property

    Public Property CustomInfo2() As String
        Get
            Return _customInfo2.CurrentValue
        End Get
        Set(ByVal Value As String)
            If _customInfo2.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_CUSTOMINFO2)
            End If
            _customInfo2.CurrentValue = Value
            _customInfo2.IsDirty = True
        End Set
    End Property

    Public Property CustomInfo3() As String
        Get
            Return _customInfo3.CurrentValue
        End Get
        Set(ByVal Value As String)
            If _customInfo3.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_CUSTOMINFO3)
            End If
            _customInfo3.CurrentValue = Value
            _customInfo3.IsDirty = True
        End Set
    End Property

    Public Property CustomInfo4() As String
        Get
            Return _customInfo4.CurrentValue
        End Get
        Set(ByVal Value As String)
            If _customInfo4.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_CUSTOMINFO4)
            End If
            _customInfo4.CurrentValue = Value
            _customInfo4.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' This field is Boolean, so neither ValidateField branch checks it even though SetDefaults
    ''' marks it non-nullable. It starts as False.
    ''' </summary>
    Public Property IsReported() As Boolean
        Get
            Return _isReported.CurrentValue
        End Get
        Set(ByVal Value As Boolean)
            If _isReported.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_ISREPORTED)
            End If
            _isReported.CurrentValue = Value
            _isReported.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Unlike EventDate, SetDefaults does not mark DateReported or DateViewed non-nullable.
    ''' Whatever date they hold, including the MinValue default, is passed to both the insert and
    ''' update procedures.
    ''' </summary>
    Public Property DateReported() As DateTime
        Get
            Return _dateReported.CurrentValue
        End Get
        Set(ByVal Value As DateTime)
            If _dateReported.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_DATEREPORTED)
            End If
            _dateReported.CurrentValue = Value
            _dateReported.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' ReportedBy and LastViewedBy share the 30-character limit used for UserName.
    ''' </summary>
    Public Property ReportedBy() As String
        Get
            Return _reportedBy.CurrentValue
        End Get
        Set(ByVal Value As String)
            If _reportedBy.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_REPORTEDBY)
            End If
            _reportedBy.CurrentValue = Value
            _reportedBy.IsDirty = True
        End Set
    End Property

    Public Property DateViewed() As DateTime
        Get
            Return _dateViewed.CurrentValue
        End Get
        Set(ByVal Value As DateTime)
            If _dateViewed.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_DATEVIEWED)
            End If
            _dateViewed.CurrentValue = Value
            _dateViewed.IsDirty = True
        End Set
    End Property

    Public Property LastViewedBy() As String
        Get
            Return _lastViewedBy.CurrentValue
        End Get
        Set(ByVal Value As String)
            If _lastViewedBy.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_LASTVIEWEDBY)
            End If
            _lastViewedBy.CurrentValue = Value
            _lastViewedBy.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Object.Equals compares arrays by reference. Assigning a new array with the same bytes
    ''' therefore still counts as a change and calls DataStateChanged.
    ''' </summary>
    Public Property ScreenState() As Object
        Get
            Return _screenState.CurrentValue
        End Get
        Set(ByVal Value As Object)
            ' The value is an Object, so it is compared with Object.Equals rather than <>.
            If Not Object.Equals(_screenState.CurrentValue, Value) Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_SCREENSTATE)
            End If
            _screenState.CurrentValue = Value
            _screenState.IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The value set here is not what gets saved. InitAddParameters sends Date.Now in its place and
    ''' InitUpdateParameters leaves the column out, so only Populate brings in the stored timestamp.
    ''' </summary>
    Public Property RecordTimeStamp() As DateTime
        Get
            Return _recordTimeStamp.CurrentValue
        End Get
        Set(ByVal Value As DateTime)
            If _recordTimeStamp.CurrentValue <> Value Then
                Me.DataStateChanged(DataRowState.Modified, FIELD_RECORDTIMESTAMP)
            End If
            _recordTimeStamp.CurrentValue = Value
            _recordTimeStamp.IsDirty = True
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Populates the object's data from the result of a SelectByDbKey procedure
    ''' </summary>
    ''' <param name="reader">An open SqlDataReader</param>
    Protected Overrides Sub Populate(ByVal reader As SqlClient.SqlDataReader)
        ' Each column is read by name, so the reader must contain all twenty columns;
        ' SqlDataReader throws IndexOutOfRangeException for a missing name. A DBNull column is
        ' skipped, leaving both values at the SetDefaults default. For example, a null DateViewed
        ' stays MyDateTime.MinValue and a null ScreenState stays Nothing.
        If Not IsDBNull(reader.Item(FIELD_SYSEVENTID)) Then
            ' Both values are written directly rather than through the property. Loading therefore
            ' makes no DataStateChanged call and records the database value as the original.
            _sysEventID.CurrentValue = reader.Item(FIELD_SYSEVENTID)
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

        ' Marking the object Unchanged last means a following Update sends nothing until the row
        ' state changes again.
        _dataRowState = DataRowState.Unchanged
    End Sub

    ''' <summary>
    ''' Inserts, updates or deletes the current object's state into the database
    ''' </summary>
    Public Overrides Sub Update()
        ' An Unchanged object costs no database call, so calling Update again after a save does
        ' nothing.
        If _dataRowState = DataRowState.Unchanged Then Exit Sub

        Dim cmd As New SqlCommand
        ' The command uses the connection and transaction held by _serverConnection. The
        ' connection must already be open, and the write joins whatever transaction is active.
        cmd.Connection = CType(_serverConnection.ActiveConnection, SqlConnection)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Transaction = _serverConnection.ActiveTransaction

        If _dataRowState = DataRowState.Added Then
            ' Validation runs before any parameters are built. A failing check throws
            ' AvValidationException with nothing sent, and the row state stays Added.
            Me.ValidateField()

            cmd.CommandText = "sysevententry_Insert"
            InitAddParameters(cmd)
        ElseIf _dataRowState = DataRowState.Modified Then
            ' The same validation guards updates, so a loaded row whose non-nullable text was
            ' blanked cannot be saved.
            Me.ValidateField()

            cmd.CommandText = "sysevententry_Update"
            InitUpdateParameters(cmd)
        ElseIf _dataRowState = DataRowState.Deleted Then
            ' Deletion skips validation because only the SysEventID key is sent.
            cmd.CommandText = "sysevententry_DeleteByDbKey"
            InitDeleteParameters(cmd)
        End If

        ' If the procedure throws, the lines below never run. _dataRowState keeps its Added,
        ' Modified or Deleted value, so the same call can be repeated once the cause is dealt
        ' with.
        cmd.ExecuteNonQuery()

        If _dataRowState = DataRowState.Added Then
            ' The insert procedure returns the new identity through the ReturnValue parameter.
            ' Copying it into both values directly gives the object its key without a
            ' DataStateChanged call. For example, if the procedure returns 42, SysEventID becomes
            ' 42 and a later update or delete sends 42.
            _sysEventID.CurrentValue = cmd.Parameters("ReturnValue").Value
            _sysEventID.OriginalValue = _sysEventID.CurrentValue

        End If
        ' The state is reset only after ExecuteNonQuery returns, and every successful path ends
        ' here, deletes included.
        _dataRowState = DataRowState.Unchanged
    End Sub

    ''' <summary>
    ''' Adds the supplied DataField object into the DataFieldCollection for this data object
    ''' </summary>
    ''' <param name="field">The DataField object that will be added</param>
    Protected Overridable Sub OnAddingDataFieldToCollection(ByVal field As Obtaza.Data.Core.DataField)
        ' This is overridable so a subclass can intercept fields as they are registered. A field
        ' that is not added to _fields is skipped by ValidateField.
        _fields.Add(field)
    End Sub

    ''' <summary>
    ''' Initializes this object's DataFieldCollection with its DataField objects
    ''' </summary>
    Protected Sub InitializeDataFieldCollection()
        ' Registration order sets the order in which ValidateField walks the fields, and so the
        ' order of entries in its exception list.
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

    ''' <summary>
    ''' throws composite exception 
    ''' </summary>
    Protected Overridable Sub ValidateField()
        ' Every check runs for every field before anything is thrown, so one call reports all
        ' problems together rather than only the first.
        Dim hasErrors As Boolean = False
        Dim ExceptionList As New List(Of Obtaza.Data.Core.AvDataException)
        For Each field As Obtaza.Data.Core.DataField In _fields

            ' Only fields marked non-nullable get the blank and unset-date checks. SetDefaults
            ' marks EventType, Source, UserName, Description, EventDate and RecordTimeStamp this
            ' way. It also marks SysEventID and IsReported, but those are Integer and Boolean and
            ' match neither branch.
            If Not field.Nullable Then
                If field.DataType Is GetType(String) Then
                    ' Trimming makes whitespace-only text count as missing, so a Source of three
                    ' spaces adds AvMissingDataException. ToString is called on the value
                    ' directly, so string fields are expected never to hold Nothing.
                    If field.CurrentValue.ToString().Trim() = String.Empty Then
                        hasErrors = True
                        ExceptionList.Add(New Obtaza.Data.Core.AvMissingDataException(field))
                    End If

                ElseIf field.DataType Is GetType(DateTime) Then
                    ' MyDateTime.MinValue is the placeholder SetDefaults assigns, so a
                    ' non-nullable date still at that value is treated as never set.
                    ' RecordTimeStamp starts at Date.Now and passes.
                    If (field.CurrentValue = Obtaza.CodeBase.MyDateTime.MinValue) Then
                        hasErrors = True
                        ExceptionList.Add(New Obtaza.Data.Core.AvInvalidDataException(field))
                    End If

                End If
            End If

            ' The length check applies to every string field, nullable or not, using the MaxLength
            ' set in SetDefaults. For example, an EventType of 21 characters exceeds its limit of
            ' 20 and adds AvDataOverflowException.
            If (field.DataType Is GetType(String)) Then
                If (field.CurrentValue.ToString().Length > field.MaxLength) Then
                    hasErrors = True
                    ExceptionList.Add(New Obtaza.Data.Core.AvDataOverflowException(field))
                End If
            End If
        Next

        If hasErrors = True Then
            ' The single exception carries the operation text, the table name and the collected
            ' list. It reads "Update" for inserts as well, since both paths call this method.
            Throw New Obtaza.Data.Core.AvValidationException("Update", TABLE_NAME, ExceptionList)
        End If
    End Sub

    ''' <summary>
    ''' Sets the DataFields object to their desired default values
    ''' </summary>
    Private Sub SetDefaults()
        _sysEventID.CurrentValue = 0
        ' Each OriginalValue is copied from its default, so a fresh object starts with no
        ' difference between current and original values.
        _sysEventID.OriginalValue = _sysEventID.CurrentValue
        _sysEventID.Nullable = False
        ' SysEventID stays 0 until an insert returns the identity the database assigned.
        _sysEventID.IsIdentity = True
        _eventType.CurrentValue = String.Empty
        _eventType.OriginalValue = _eventType.CurrentValue
        _eventType.Nullable = False
        ' These MaxLength values match the VarChar sizes in InitAddParameters and
        ' InitUpdateParameters, such as 20 for EventType and 8000 for Description. Changing one
        ' side alone makes validation and the parameter limits disagree.
        _eventType.MaxLength = 20
        _eventDate.CurrentValue = Obtaza.CodeBase.MyDateTime.MinValue
        _eventDate.OriginalValue = _eventDate.CurrentValue
        _eventDate.Nullable = False
        _source.CurrentValue = String.Empty
        _source.OriginalValue = _source.CurrentValue
        _source.Nullable = False
        _source.MaxLength = 50
        _processName.CurrentValue = String.Empty
        _processName.OriginalValue = _processName.CurrentValue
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
        _dateReported.CurrentValue = Obtaza.CodeBase.MyDateTime.MinValue
        _dateReported.OriginalValue = _dateReported.CurrentValue
        _reportedBy.CurrentValue = String.Empty
        _reportedBy.OriginalValue = _reportedBy.CurrentValue
        _reportedBy.MaxLength = 30
        _dateViewed.CurrentValue = Obtaza.CodeBase.MyDateTime.MinValue
        _dateViewed.OriginalValue = _dateViewed.CurrentValue
        _lastViewedBy.CurrentValue = String.Empty
        _lastViewedBy.OriginalValue = _lastViewedBy.CurrentValue
        _lastViewedBy.MaxLength = 30
        _screenState.CurrentValue = Nothing
        _screenState.OriginalValue = _screenState.CurrentValue
        ' This default is taken when the object is constructed, not when it is saved.
        _recordTimeStamp.CurrentValue = Date.Now
        _recordTimeStamp.OriginalValue = _recordTimeStamp.CurrentValue
        _recordTimeStamp.Nullable = False
    End Sub

    ''' <summary>
    ''' Builds the insert parameters for every column except SysEventID, which the database
    ''' supplies. Each value is read from CurrentValue at the moment Update runs.
    ''' </summary>
    Private Sub InitAddParameters(ByVal cmd As SqlClient.SqlCommand)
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
        cmd.Parameters.Add(FIELD_RECORDTIMESTAMP, SqlDbType.DateTime)
        ' The insert stamps the time of the Update call rather than the RecordTimeStamp property.
        ' The field is not refreshed afterwards, so it keeps its constructor time until the row is
        ' reloaded.
        cmd.Parameters(FIELD_RECORDTIMESTAMP).Value = Date.Now
        ' This parameter is added last and read back by name in Update to obtain the new identity,
        ' so its name must match that lookup.
        cmd.Parameters.Add("ReturnValue", SqlDbType.Int)
        cmd.Parameters("ReturnValue").Direction = ParameterDirection.ReturnValue
    End Sub

    ''' <summary>
    ''' Sends the key plus every editable column regardless of IsDirty. RecordTimeStamp is not among
    ''' them, so this procedure never receives it.
    ''' </summary>
    Private Sub InitUpdateParameters(ByVal cmd As SqlClient.SqlCommand)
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
    ''' The row is identified by SysEventID alone, so an object that was never inserted or loaded
    ''' sends its default key of 0.
    ''' </summary>
    Private Sub InitDeleteParameters(ByVal cmd As SqlClient.SqlCommand)
        cmd.Parameters.Add(FIELD_SYSEVENTID, SqlDbType.Int)
        cmd.Parameters(FIELD_SYSEVENTID).Value = _sysEventID.CurrentValue
    End Sub

#End Region

End Class
End Namespace
