Imports Obtaza.Data.Core


Namespace Diagnostics
    ''' <summary>
    ''' Typed collection over the [SysEventEntry] table that loads and deletes rows through the base
    ''' collection's command helpers and the server connection given to the constructor.
    ''' </summary>
    Public Class PersistentSysEventEntryCollection(Of T)
        Inherits Obtaza.Data.Core.BaseDataObjectCollection(Of T)

        Public Sub New(ByVal serverConnection As Obtaza.Data.Core.ServerConnection)
            MyBase.New(serverConnection)
            ' The bracketed name is used verbatim in the text query built by the parameterless
            ' Load and in the load-failure exception.
            _tableName = "[SysEventEntry]"
        End Sub

        Public Overloads Function Load() As Boolean

            Dim reader As System.Data.SqlClient.SqlDataReader

            ' With no default ordering the stored procedure supplies the rows; otherwise a text
            ' query is built, e.g. _defaultOrderBy "Order By SysEventID" gives "Select * From
            ' [SysEventEntry] Order By SysEventID".
            If _defaultOrderBy = String.Empty Then
                reader = _server.ExecuteProcAndReturnReader("sysevententry_SelectAll")
            Else
                Dim c As System.Data.SqlClient.SqlCommand = CType(PrepareTextCommand(String.Format("Select * From {0} {1}", _tableName, _defaultOrderBy)), SqlClient.SqlCommand)
                reader = c.ExecuteReader
            End If

            Return ProcessReader(reader)

        End Function

        ''' <summary>
        ''' Wraps ProcessReader so that an incomplete load either raises AvLoadFailedException or
        ''' returns False, as chosen by _throwNoDataException.
        ''' </summary>
        Private Function ProcessDataReader(ByVal reader As System.Data.SqlClient.SqlDataReader) As Boolean
            If Not ProcessReader(reader) Then
                'load failed to complete
                If _throwNoDataException Then
                    Throw New AvLoadFailedException(_tableName)
                Else
                    Return False
                End If
            End If
            Return True
        End Function

        Public Overloads Function Load(ByVal sysEventID As Integer) As Boolean

            Dim cmd As System.Data.SqlClient.SqlCommand = CType(Me.PrepareSpCommand("sysevententry_SelectByDbKey"), SqlClient.SqlCommand)

            ' The parameter name has to match the stored procedure's argument name.
            cmd.Parameters.Add("SysEventID", SqlDbType.Int)
            cmd.Parameters("SysEventID").Value = sysEventID
            Return Me.ProcessDataReader(cmd.ExecuteReader)

        End Function

        Public Sub Delete(ByVal sysEventID As Integer)

            Dim cmd As System.Data.SqlClient.SqlCommand = CType(Me.PrepareSpCommand("sysevententry_DeleteByDbKey"), SqlClient.SqlCommand)

            cmd.Parameters.Add("SysEventID", SqlDbType.Int)
            cmd.Parameters("SysEventID").Value = sysEventID
            Dim i As Integer
            i = cmd.ExecuteNonQuery

        End Sub

        ''' <summary>
        ''' Each item created through the collection receives the collection's server, so it can
        ''' later persist itself on the same connection.
        ''' </summary>
        Protected Overrides Function AddNewCore() As Object

            Dim e As IPersistentObject = CType(MyBase.AddNewCore, IPersistentObject)
            e.DBServer = _server
            Return e
        End Function

    End Class


End Namespace
