' Generic bindable list that keeps a parallel Hashtable from string key to item, so items can be
' fetched by key as well as by index. Subclasses supply GetItemKey. Add and AddNew register the
' key, both removal paths drop it, and ClearItems starts a fresh table. Keys must be unique,
' because Hashtable.Add throws on a duplicate or Nothing key.
Imports System.ComponentModel

Namespace CodeBase
    Public MustInherit Class CollectionBase(Of T) : Inherits BindingList(Of T)

#Region "Protected Class Members"
        Private _allKeys As New Hashtable
#End Region


#Region "Constructor"
        Protected Sub New()
            MyBase.New()
        End Sub
#End Region

        ''' <summary>
        ''' Returns the lookup key for an item. The item arrives as Object, so implementations cast
        ''' it.
        ''' </summary>
        Protected MustOverride Function GetItemKey(ByVal e As Object) As String

        Protected Overrides Sub OnAddingNew(ByVal e As System.ComponentModel.AddingNewEventArgs)
            MyBase.OnAddingNew(e)
            If e.NewObject Is Nothing Then Return
            Try
                ' A duplicate or Nothing key makes Hashtable.Add throw here, before the base list
                ' adds the new object.
                _allKeys.Add(GetItemKey(e.NewObject), e.NewObject)
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _allKeys = New Hashtable
        End Sub

        Public Overloads Sub Add(ByVal item As T)
            Dim key As String = GetItemKey(item)

            '// check if item with same is already present
            Try
                ' The key is registered before MyBase.Add, so a duplicate key throws here and
                ' leaves the list unchanged.
                _allKeys.Add(key, item)
            Catch ex As Exception
                Throw ex
            End Try
            MyBase.Add(item)
        End Sub

        Public Overloads Function Item(ByVal key As String) As T
            ' The Hashtable indexer returns Nothing for an unknown key, so this gives Nothing (the
            ' default of T) instead of throwing.
            Return CType(_allKeys(key), T)
        End Function

        Public Overloads Function Item(ByVal index As Integer) As T
            Return Me.Items(index)
        End Function

        Public Overloads Sub RemoveItem(ByVal item As T)
            ' MyBase.Remove goes through the RemoveItem(index) override below, which removes the
            ' same key again. Hashtable.Remove ignores an absent key, so that second removal does
            ' nothing.
            _allKeys.Remove(Me.GetItemKey(item))
            MyBase.Remove(item)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim mItem As T = Me.Items(index)
            _allKeys.Remove(Me.GetItemKey(mItem))
            MyBase.RemoveItem(index)
        End Sub
    End Class
End Namespace
