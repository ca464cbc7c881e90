Imports System.Data.Sql
Imports System.Data

''' <summary>
''' The type parameter is named SQLDatabase and hides the class of the same name inside this class.
''' That is why the class is always written with its full namespace here.
''' </summary>
Public Class SQLDatabases(Of SQLDatabase)
    Implements IList(Of Obtaza.Data.Core.SQLDatabase)

    Private _databases As List(Of Obtaza.Data.Core.SQLDatabase)

    Public Sub New()
        _databases = New List(Of Obtaza.Data.Core.SQLDatabase)
    End Sub

    Public Sub Add(ByVal item As Obtaza.Data.Core.SQLDatabase) Implements System.Collections.Generic.ICollection(Of Obtaza.Data.Core.SQLDatabase).Add
        _databases.Add(item)
    End Sub

    Public Sub Clear() Implements System.Collections.Generic.ICollection(Of Obtaza.Data.Core.SQLDatabase).Clear
        _databases.Clear()
    End Sub

    Public Function Contains(ByVal item As Obtaza.Data.Core.SQLDatabase) As Boolean Implements System.Collections.Generic.ICollection(Of Obtaza.Data.Core.SQLDatabase).Contains
        Return _databases.Contains(item)
    End Function

    Public Sub CopyTo(ByVal array() As Obtaza.Data.Core.SQLDatabase, ByVal arrayIndex As Integer) Implements System.Collections.Generic.ICollection(Of Obtaza.Data.Core.SQLDatabase).CopyTo

    End Sub

    Public ReadOnly Property Count() As Integer Implements System.Collections.Generic.ICollection(Of Obtaza.Data.Core.SQLDatabase).Count
        Get
            Return _databases.Count
        End Get
    End Property

    Public ReadOnly Property IsReadOnly() As Boolean Implements System.Collections.Generic.ICollection(Of Obtaza.Data.Core.SQLDatabase).IsReadOnly
        Get
            Return False
        End Get
    End Property

    Public Function Remove(ByVal item As Obtaza.Data.Core.SQLDatabase) As Boolean Implements System.Collections.Generic.ICollection(Of Obtaza.Data.Core.SQLDatabase).Remove
        Return _databases.Remove(item)
    End Function

    Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of Obtaza.Data.Core.SQLDatabase) Implements System.Collections.Generic.IEnumerable(Of Obtaza.Data.Core.SQLDatabase).GetEnumerator
        Return _databases.GetEnumerator
    End Function

    Public Function IndexOf(ByVal item As Obtaza.Data.Core.SQLDatabase) As Integer Implements System.Collections.Generic.IList(Of Obtaza.Data.Core.SQLDatabase).IndexOf
        Return _databases.IndexOf(item)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal item As Obtaza.Data.Core.SQLDatabase) Implements System.Collections.Generic.IList(Of Obtaza.Data.Core.SQLDatabase).Insert
        _databases.Insert(index, item)
    End Sub


    Default Public Property Item(ByVal index As Integer) As Obtaza.Data.Core.SQLDatabase Implements System.Collections.Generic.IList(Of Obtaza.Data.Core.SQLDatabase).Item
        Get
            Return _databases(index)
        End Get
        Set(ByVal value As Obtaza.Data.Core.SQLDatabase)
            _databases(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Indexes the collection based on database name
    ''' </summary>
    ''' <param name="name">instance name (string)</param>
    ''' <value>SQLDatabase</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property Item(ByVal name As String) As Obtaza.Data.Core.SQLDatabase
        Get
            For Each database As Obtaza.Data.Core.SQLDatabase In _databases
                ' Same rule as the instance lookup: trimmed, case-sensitive, first match. Neither
                ' name nor any stored Name may be Nothing.
                If database.Name.Trim = name.Trim Then
                    Return database
                End If
            Next
            ' A missing database raises an exception rather than returning Nothing.
            Throw New Exception(String.Format("Database with the name {0} could not be found in the database collection for this server", name))
        End Get
    End Property

    Public Sub RemoveAt(ByVal index As Integer) Implements System.Collections.Generic.IList(Of Obtaza.Data.Core.SQLDatabase).RemoveAt
        _databases.RemoveAt(index)

    End Sub

    Public Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return _databases.GetEnumerator
    End Function

End Class

''' <summary>
''' Plain holder filled from SMO by SQLServerInstance.Databases; it keeps no link back to the server
''' it came from.
''' </summary>
Public Class SQLDatabase

    Private _name As String
    Private _status As String
    Private _activeConnections As Integer

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property Status() As String
        Get
            Return _status
        End Get
        Set(ByVal value As String)
            _status = value
        End Set
    End Property

    Public Property ActiveConnections() As Integer
        Get
            Return _activeConnections
        End Get
        Set(ByVal value As Integer)
            _activeConnections = value
        End Set
    End Property

End Class
