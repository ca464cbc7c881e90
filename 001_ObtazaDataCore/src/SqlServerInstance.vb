Imports Microsoft.SqlServer.Management.Smo
''' <summary>
''' List wrapper over SQLServerInstance. The type parameter T is not used by any member.
''' </summary>
Public Class SQLServerInstances(Of T)
    Implements IList(Of SQLServerInstance)
    ''' <summary>
    ''' Backing list for the collection; every IList member below passes straight through to it, so
    ''' order, duplicates and the exceptions for bad indexes are those of List(Of T).
    ''' </summary>
    Private _instances As List(Of SQLServerInstance)
    Public Sub New()
        _instances = New List(Of SQLServerInstance)
    End Sub
    'sql supported contructor
    Public Sub New(ByVal serverList As DataTable)

        ' Chaining to the parameterless constructor must come first, because it creates the list
        ' that the loop adds to.
        Me.New()
        ' Columns are read by position: 0 is Name, 1 is ServerName, 2 is Instance, 4 is Version
        ' and 5 is IsLocal, while column 3 is never read. A DBNull in column 0, 1 or 5 fails the
        ' implicit conversion and throws. An empty table yields an empty collection.
        For Each row As DataRow In serverList.Rows
            Dim instance As New SQLServerInstance
            instance.Name = row(0)
            instance.ServerName = row(1)

            ' Instance and Version stay Nothing when the table holds DBNull there.
            If Not IsDBNull(row(2)) Then
                instance.Instance = row(2)
            End If

            If Not IsDBNull(row(4)) Then
                instance.Version = row(4)
            End If

            ' Column 5 is converted implicitly to Boolean.
            instance.IsLocal = row(5)
            _instances.Add(instance)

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
        _instances.CopyTo(array, arrayIndex)
    End Sub

    Public ReadOnly Property Count() As Integer Implements System.Collections.Generic.ICollection(Of SQLServerInstance).Count
        Get
            Return _instances.Count
        End Get
    End Property

    ''' <summary>
    ''' Returning False tells IList callers they may use Add, Insert, Remove and the setter freely.
    ''' </summary>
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

    ''' <summary>
    ''' The integer indexer throws ArgumentOutOfRangeException for an index outside 0 to Count - 1,
    ''' as List does.
    ''' </summary>
    Default Public Overloads Property Item(ByVal index As Integer) As SQLServerInstance Implements System.Collections.Generic.IList(Of SQLServerInstance).Item
        Get
            Return _instances(index)
        End Get
        Set(ByVal value As SQLServerInstance)
            _instances(index) = value
        End Set
    End Property
    ''' <summary>
    ''' Matches Name with whitespace trimmed on both sides, case-sensitive, and the first match
    ''' wins. No match throws instead of returning Nothing.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal name As String) As SQLServerInstance
        Get
            For Each info As SQLServerInstance In _instances
                ' With a stored Name of " SRV1 ", lookups for "SRV1" and "SRV1  " both match, but
                ' "srv1" does not. A stored Name of Nothing, or a name argument of Nothing, throws
                ' NullReferenceException here before the not-found exception is reached.
                If info.Name.Trim = name.Trim Then
                    Return info
                End If
            Next
            Throw New Exception(String.Format("Instance with the name {0} could not be found in the server collection ", _
                                               name))

        End Get

    End Property
    Public Sub RemoveAt(ByVal index As Integer) Implements System.Collections.Generic.IList(Of SQLServerInstance).RemoveAt
        _instances.RemoveAt(index)
    End Sub

    ''' <summary>
    ''' The non-generic IEnumerable.GetEnumerator walks the same list, so For Each over the
    ''' collection as an untyped IEnumerable sees the same items in the same order.
    ''' </summary>
    Public Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return _instances.GetEnumerator
    End Function


End Class
''' <summary>
''' Plain data holder for one row of a server listing; only Databases does any work, contacting the
''' server named by Name.
''' </summary>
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
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property
    Public Property Instance() As String
        Get
            Return _instance
        End Get
        Set(ByVal value As String)
            _instance = value
        End Set
    End Property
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
    ''' <summary>
    ''' Returning Name lets list controls and string formatting show the instance by its name; this
    ''' gives Nothing when Name was never set.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function

    ''' <summary>
    ''' Each read connects a new SMO Server by Name and enumerates every database. Results are not
    ''' cached, so repeated reads query the server again. System databases are excluded.
    ''' </summary>
    Public ReadOnly Property Databases()
        Get
            ' Server(Name) connects with Windows authentication, not with the login of any
            ' ServerConnection.
            Dim smoServer As New Server(Name)
            ' Starts empty on each read, so a server with only system databases gives an empty
            ' list rather than Nothing.
            Dim databaseList As New SQLDatabases(Of SQLDatabase)
            Dim db As Database
            Dim sqlDb As SQLDatabase
            ' Reaching the server happens as this loop runs, so an unreachable or unknown Name
            ' surfaces as an exception from the loop and not from the Server constructor.
            For Each db In smoServer.Databases
                If db.IsSystemObject = False Then

                    sqlDb = New SQLDatabase
                    ' ActiveConnections is a snapshot taken at the time of this read and is not
                    ' refreshed afterwards.
                    sqlDb.ActiveConnections = db.ActiveConnections
                    sqlDb.Name = db.Name
                    ' CStr on the Status enum gives its numeric value, not its name.
                    sqlDb.Status = CStr(db.Status)
                    databaseList.Add(sqlDb)
                End If


            Next
            ' The property has no As clause, so callers receive Object and must cast it to
            ' SQLDatabases(Of SQLDatabase) to use the list members.
            Return databaseList

        End Get
    End Property

End Class
