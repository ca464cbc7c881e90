Imports Obtaza.Data.Core
Imports System.Data.SqlClient

Namespace Diagnostics
Public Class SysEventEntries
    Inherits PersistentSysEventEntryCollection(Of SysEventEntry)

    ''' <summary>
    ''' Marks each entry created through AddNew with RowState Added, so it is flagged as a new row.
    ''' EventManager.NewEvent depends on this for every event it creates.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object


        Dim value As SysEventEntry = CType(MyBase.AddNewCore(), SysEventEntry)
        value.RowState = DataRowState.Added
        Return value

    End Function

    ''' <summary>
    ''' Takes the shared connection from Application.DataServer, which throws if it has not been
    ''' set.
    ''' </summary>
    Public Sub New()
        MyBase.New(Application.DataServer)
    End Sub

    ''' <summary>
    ''' Returns the stored procedure's raw result set as a DataTable instead of loading entries into
    ''' this collection.
    ''' </summary>
    Public Function GetEventDates() As DataTable

        Dim dt As New DataTable
        Dim cmd As SqlCommand = PrepareSpCommand("sysevententry_SelectEventDates")
        Dim adapter As New SqlDataAdapter
        adapter.SelectCommand = cmd
        adapter.Fill(dt)
        Return dt

    End Function

    ''' <summary>
    ''' Loads the entries the stored procedure returns for the given date through the base
    ''' Load(SqlCommand) and returns its result.
    ''' </summary>
    Public Function LoadEvents(ByVal eventDate As Date) As Boolean

        Dim dt As New DataTable
        Dim cmd As SqlCommand = PrepareSpCommand("sysevententry_SelectEventForDates")

        'Add required parameters 
        cmd.Parameters.Add("@Date", SqlDbType.DateTime)

        cmd.Parameters("@Date").Value = eventDate

        Return Load(cmd)

    End Function

    ''' <summary>
    ''' whereClause is inserted into the SQL text as-is, so it must be a complete condition, for
    ''' example EventType = 'Error'; the rows come back as a DataTable, not as entries.
    ''' </summary>
    Public Function SearchEvents(ByVal whereClause As String) As DataTable

        Dim dt As New DataTable
        Dim sql As String = String.Format("Select * from SysEventEntry Where {0} ", whereClause)
        Dim cmd As SqlCommand = PrepareTextCommand(sql)
        Dim adapter As New SqlDataAdapter
        adapter.SelectCommand = cmd
        adapter.Fill(dt)
        Return dt

    End Function

    ''' <summary>
    ''' The field name is quoted as an identifier by SqlCommandBuilder, and the value is sent as a
    ''' parameter, with Nothing treated as an empty string. Matching rows are loaded newest first by
    ''' RecordTimeStamp.
    ''' </summary>
    Public Overloads Function Load(ByVal fieldName As String, ByVal value As String) As Boolean
        Dim quotedFieldName As String
        Using builder As New SqlCommandBuilder()
            quotedFieldName = builder.QuoteIdentifier(fieldName)
        End Using
        Dim query As String = String.Format("SELECT * FROM SysEventEntry WHERE {0}=@Value ORDER BY RecordTimeStamp DESC", quotedFieldName)
        Dim cmd As SqlCommand = PrepareTextCommand(query)
        cmd.Parameters.AddWithValue("@Value", If(value, String.Empty))
        Return Load(cmd)

    End Function
End Class

''' <summary>
''' Concrete entry type for the collection; its fields and Update come from PersistentSysEventEntry.
''' </summary>
Public Class SysEventEntry
    Inherits PersistentSysEventEntry

End Class
End Namespace
