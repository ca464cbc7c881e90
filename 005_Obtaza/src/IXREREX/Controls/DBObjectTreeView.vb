' Lists the tables of the active OLE DB connection under a "Tables" root node, with an empty
' "Queries" root beside it. InitializeTree must run before RefreshTree, because it creates both
' roots. RefreshTree then empties the roots, attaches them to the tree if needed, and rebuilds the
' table children from the connection's "Tables" schema.
Imports Obtaza
Imports IXREREX.DBObject
Imports System.Data.OleDb
Imports System.Data

Namespace Global.IXREREX.Controls
Class DBObjectTreeView
    Inherits TreeView

    Dim _tables As DBObjectTreeNode
    Dim _queries As DBObjectTreeNode

    ''' <summary>
    ''' Hides the base property to return the typed node, so the cast assumes every node in the tree
    ''' is a DBObjectTreeNode.
    ''' </summary>
    Public Shadows ReadOnly Property SelectedNode() As DBObjectTreeNode
        Get
            If MyBase.SelectedNode Is Nothing Then
                Return Nothing
            End If

            Return DirectCast(MyBase.SelectedNode, DBObjectTreeNode)
        End Get
    End Property

    Public Sub InitializeTree()
        Me._tables = New DBObjectTreeNode(DBOjectTreeNodeTypeEnum.ObjectRoot, "Tables", 0)
        Me._queries = New DBObjectTreeNode(DBOjectTreeNodeTypeEnum.ObjectRoot, "Queries", 0)
    End Sub

    Public Sub RefreshTree()
        '-- First clear the tree
        Me._tables.Nodes.Clear()
        Me._queries.Nodes.Clear()

        ' The Contains checks let RefreshTree run repeatedly without adding the same root twice.
        If Not Me.Nodes.Contains(Me._tables) Then
            Me.Nodes.Add(Me._tables)
        End If

        If Not Me.Nodes.Contains(Me._queries) Then
            Me.Nodes.Add(Me._queries)
        End If

        Dim schema As DataTable = DirectCast(ComponentManager.DataServer.ActiveConnection(), OleDbConnection).GetSchema("Tables")

        Dim row As DataRow
        For Each row In schema.Rows
            ' The TABLE_TYPE match ignores case, and rows of other types, such as views, get no
            ' node.
            If row("TABLE_TYPE").ToString().ToLower = "table" Then
                Dim table As New Table(row)

                Me._tables.Nodes.Add(New DBObjectTreeNode(table))
            End If
        Next row

        Me._tables.Expand()
        Me._queries.Expand()
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub
End Class

End Namespace
