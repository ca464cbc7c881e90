Imports System.Data.Sql
Imports System.Data

Namespace Data.Core
''' <summary>
''' Strongly typed collection of SQLServer Instance objects
''' </summary>
''' <remarks>The collection exposes some standard helper methods
''' to sort the collection, add delete items etc.
''' 
''' </remarks>
Public Class SQLServerInstances(Of T)
    Implements IList(Of SQLServerInstance)

    ''' <summary>
    ''' Every member delegates to this list. Order is insertion order, and duplicates are not
    ''' rejected.
    ''' </summary>
    Private _instances As List(Of SQLServerInstance)

    Public Sub New()
        _instances = New List(Of SQLServerInstance)
    End Sub

    ''' <summary>
    ''' We will use this constructor to populate a new SQLServerInstance
    ''' object in the collection
    ''' </summary>
    ''' <remarks>The Collection internally calls a default constructor to 
    ''' initialize the list prior to population process
    ''' </remarks>
    Public Sub New(ByVal serverList As DataTable)
        ' Chaining to the parameterless constructor creates the list before any rows are added.
        Me.New()            'initialize collection

        ' Columns are read by position: 0 name, 1 server name, 2 instance, 4 version and 5 local
        ' flag, while column 3 is ignored. The table must have at least six columns in that order.
        For Each drN As DataRow In serverList.Rows
            Dim sInstance As New SQLServerInstance
            ' Name, server name and the local flag must not be null, because converting a database
            ' null to String or Boolean throws. Instance and version stay Nothing when their
            ' columns are null.
            sInstance.Name = CType(drN(0), String)
            sInstance.ServerName = CType(drN(1), String)
            If Not IsDBNull(drN(2)) Then
                sInstance.Instance = CType(drN(2), String)
            End If
            If Not IsDBNull(drN(4)) Then
                sInstance.Version = CType(drN(4), String)
            End If
            sInstance.IsLocal = CType(drN(5), Boolean)
            _instances.Add(sInstance)
        Next
    End Sub

    Public Sub Add(ByVal item As SQLServerInstance) Implements System.Collections.Generic.ICollection(Of SQLServerInstance).Add
        _instances.Add(item)
    End Sub

    Public Sub Clear() Implements System.Collections.Generic.ICollection(Of SQLServerInstance).Clear
        _instances.Clear()
    End Sub

    Public Function Contains(ByVal item As SQLServerInstance) As Boolean Implements System.Collections.Generic.ICollection(Of SQLServerInstance).Contains
        Return _instances.Contains(item)
    End Function

    Public Sub CopyTo(ByVal array() As SQLServerInstance, ByVal arrayIndex As Integer) Implements System.Collections.Generic.ICollection(Of SQLServerInstance).CopyTo

    End Sub

    Public ReadOnly Property Count() As Integer Implements System.Collections.Generic.ICollection(Of SQLServerInstance).Count
        Get
            Return _instances.Count()
        End Get
    End Property

    Public ReadOnly Property IsReadOnly() As Boolean Implements System.Collections.Generic.ICollection(Of SQLServerInstance).IsReadOnly
        Get
            Return False
        End Get
    End Property

    Public Function Remove(ByVal item As SQLServerInstance) As Boolean Implements System.Collections.Generic.ICollection(Of SQLServerInstance).Remove
        Return _instances.Remove(item)
    End Function

    Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of SQLServerInstance) Implements System.Collections.Generic.IEnumerable(Of SQLServerInstance).GetEnumerator
        Return _instances.GetEnumerator
    End Function


    Public Function IndexOf(ByVal item As SQLServerInstance) As Integer Implements System.Collections.Generic.IList(Of SQLServerInstance).IndexOf
        Return _instances.IndexOf(item)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal item As SQLServerInstance) Implements System.Collections.Generic.IList(Of SQLServerInstance).Insert
        _instances.Insert(index, item)
    End Sub

    Default Public Property Item(ByVal index As Integer) As SQLServerInstance Implements System.Collections.Generic.IList(Of SQLServerInstance).Item
        Get
            Return _instances(index)
        End Get
        Set(ByVal value As SQLServerInstance)
            _instances(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Indexes the collection based on instance name
    ''' </summary>
    ''' <param name="name">instance name (string)</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property Item(ByVal name As String) As SQLServerInstance
        Get
            For Each instance As SQLServerInstance In _instances
                ' Both sides are trimmed and compared case-sensitively, and the first match wins.
                ' Neither name nor any stored Name may be Nothing.
                If instance.Name.Trim = name.Trim Then
                    Return instance
                End If
            Next
            ' An unknown name raises an exception rather than returning Nothing, so callers must
            ' catch it or check the list first.
            Throw New Exception(String.Format("Instance with the name {0} could not be found in the server collection ", name))
        End Get
    End Property

    Public Sub RemoveAt(ByVal index As Integer) Implements System.Collections.Generic.IList(Of SQLServerInstance).RemoveAt
        _instances.RemoveAt(index)

    End Sub

    Public Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return _instances.GetEnumerator
    End Function

End Class
''' <summary>
''' SQLServerinstance class is used to store information about individual 
''' instance on a SQLServer
''' </summary>
''' <remarks> 1. We need to always get the Full name to instance
''' even default instance will have a name which is equal to ServerName\Instance
''' 2. Clustered Machine will have the name as Server1[\clusternode] MSSQLSERVER
''' Instance
''' Non clustered environment empty 
''' 3. If the machine has SQL Server Express Edition it registers itself by 
''' default on SQLEXPRESS instance.
''' 4. Instance names are uinque per machine
''' </remarks>
Public Class SQLServerInstance

    Private _servername As String
    Private _name As String
    Private _instance As String
    Private _isLocal As Boolean
    Private _version As String

    Public Property ServerName() As String
        Get
            Return _servername
        End Get
        Set(ByVal value As String)
            _servername = value
        End Set
    End Property
    ''' <summary>
    ''' Name of the Server\Instance
    ''' </summary>
    ''' <value></value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    ''' <summary>
    ''' name of the instance on the server
    ''' For example Server\MSSQLServer can have
    ''' its instance as default
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Property Instance() As String
        Get
            Return _instance
        End Get
        Set(ByVal value As String)
            _instance = value
        End Set
    End Property
    ''' <summary>
    ''' Flag denotes if the server 
    ''' instance is on the same machine
    ''' </summary>
    ''' <value></value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Property IsLocal() As Boolean
        Get
            Return _isLocal
        End Get
        Set(ByVal value As Boolean)
            _isLocal = value
        End Set
    End Property

    Public Property Version() As String
        Get
            Return _version
        End Get
        Set(ByVal value As String)
            _version = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return Name
    End Function

    ''' <summary>
    ''' Returns the database collection
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Databases() As Object
        Get
            'returns a data collection object containing the list of databases 
            Dim server As New Microsoft.SqlServer.Management.Smo.Server(Name)
            ' A new SMO Server object is built from Name each time this property is read, and each
            ' read queries the server again. Callers that need the list more than once should keep
            ' the result.
            Dim databaseList As New SQLDatabases(Of SQLDatabase)()
                ' SMO connects when the database list is first enumerated, so an unreachable or
                ' unknown server throws at this point, not at construction.
                For Each dbase As Microsoft.SqlServer.Management.Smo.Database In server.Databases
                    'add only the non-system databases to the collection
                    If Not dbase.IsSystemObject Then
                        'create and add a sqldatabase instance for the current database 
                        'in the server database collection object
                        Dim sdb As New SQLDatabase
                        ' Values are copied when read, so the returned list is a snapshot and does
                        ' not follow later changes on the server.
                        sdb.ActiveConnections = dbase.ActiveConnections
                        sdb.Name = dbase.Name
                        sdb.Status = dbase.Status
                        databaseList.Add(sdb)
                    End If
                Next
                Return databaseList
        End Get
        End Property
End Class


End Namespace
