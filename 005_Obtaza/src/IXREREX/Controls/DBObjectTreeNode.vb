' Tree node that stands for a database table or one of its fields, or for a plain labelled node
' such as the root, and turns script requests into calls on the table or field it wraps. A table
' node builds one child node per field when it is constructed, so the whole table subtree exists
' up front. Each script method chooses what to do from the node's Type and casts the stored object
' to match. The image indices point into the owning tree's ImageList.
Imports Obtaza
Imports System.Windows.Forms
Imports Microsoft.SqlServer.Management.Smo

Namespace Global.IXREREX.Controls

Class DBObjectTreeNode
    Inherits TreeNode

    ''' <summary>
    ''' Holds the Table or TableField given to the constructor, and stays Nothing for nodes made
    ''' with the text-only constructor; the casts in the script methods depend on _type matching
    ''' what is stored here.
    ''' </summary>
    Private _dbObject As Object
    ''' <summary>
    ''' ObjectRoot-->Table-->Field
    ''' </summary>
    Private _type As DBOjectTreeNodeTypeEnum
    Public ReadOnly Property Type() As DBOjectTreeNodeTypeEnum
        Get
            Return _type
        End Get
    End Property

    ''' <summary>
    ''' Builds a node with no database object behind it. Use it only with ObjectRoot-style types,
    ''' because the script methods cast _dbObject for Table and Field and would find Nothing.
    ''' </summary>
    Public Sub New(ByVal type As DBOjectTreeNodeTypeEnum, ByVal text As String, ByVal imageIdx As Integer)
        MyBase.New(text)

        _type = type
        ImageIndex = imageIdx
        SelectedImageIndex = imageIdx
    End Sub

    ''' <summary>
    ''' Table node, shown with image 1; the text is set after the base constructor because this
    ''' overload calls the parameterless TreeNode constructor.
    ''' </summary>
    Public Sub New(ByVal table As IXREREX.DBObject.Table)
        _type = DBOjectTreeNodeTypeEnum.Table
        MyBase.Text = table.Name
        _dbObject = table
        ImageIndex = 1
        SelectedImageIndex = 1
        ' Builds the children eagerly and in the table's field order, each through the field
        ' constructor below.
        For Each f As IXREREX.DBObject.TableField In table.Fields
            Nodes.Add(New DBObjectTreeNode(f))
        Next
    End Sub

    Public Sub New(ByVal field As IXREREX.DBObject.TableField)
        _type = DBOjectTreeNodeTypeEnum.Field
        MyBase.Text = field.Name
        _dbObject = field
        ' Primary-key fields use image 3 and all other fields use image 4, so the tree can tell
        ' key columns apart.
        If field.IsPrimaryKey Then
            ImageIndex = 3
            SelectedImageIndex = 3
        Else
            ImageIndex = 4
            SelectedImageIndex = 4
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string for the root so callers can treat it as nothing to run.
    ''' </summary>
    Public Function SelectTop1000() As String
        Select Case Type
            Case DBOjectTreeNodeTypeEnum.ObjectRoot
                Return String.Empty
            Case DBOjectTreeNodeTypeEnum.Table
                Return CType(_dbObject, IXREREX.DBObject.Table).SelectTop1000
            Case DBOjectTreeNodeTypeEnum.View
                Throw New System.NotImplementedException
            Case DBOjectTreeNodeTypeEnum.Query
                Throw New System.NotImplementedException
            Case DBOjectTreeNodeTypeEnum.Field
                ' A field node has no query of its own, so it uses its owning table's: picking any
                ' column gives the same top-1000 query as picking the table.
                Return CType(_dbObject, IXREREX.DBObject.TableField).Table.SelectTop1000
            Case Else
                Throw New System.NotImplementedException
        End Select
    End Function

    Public Function ScriptSelect() As String
        Select Case Type
            Case DBOjectTreeNodeTypeEnum.ObjectRoot
                Return String.Empty
            Case DBOjectTreeNodeTypeEnum.Table
                Return CType(_dbObject, IXREREX.DBObject.Table).ScriptSelect
            Case DBOjectTreeNodeTypeEnum.View
                Throw New System.NotImplementedException
            Case DBOjectTreeNodeTypeEnum.Query
                Throw New System.NotImplementedException
            Case DBOjectTreeNodeTypeEnum.Field
                ' Unlike SelectTop1000, the field case here asks the field itself for its script.
                Return CType(_dbObject, IXREREX.DBObject.TableField).ScriptSelect
            Case Else
                Throw New System.NotImplementedException
        End Select
    End Function

    Public Function ScriptInsert() As String
        Select Case Type
            Case DBOjectTreeNodeTypeEnum.ObjectRoot
                Return String.Empty
            Case DBOjectTreeNodeTypeEnum.Table
                Return CType(_dbObject, IXREREX.DBObject.Table).ScriptInsert
            Case DBOjectTreeNodeTypeEnum.View
                Throw New System.NotImplementedException
            Case DBOjectTreeNodeTypeEnum.Query
                Throw New System.NotImplementedException
            Case DBOjectTreeNodeTypeEnum.Field
                Return CType(_dbObject, IXREREX.DBObject.TableField).ScriptInsert
            Case Else
                Throw New System.NotImplementedException
        End Select
    End Function

    Public Function ScriptUpdate() As String
        Select Case Type
            Case DBOjectTreeNodeTypeEnum.ObjectRoot
                Return String.Empty
            Case DBOjectTreeNodeTypeEnum.Table
                Return CType(_dbObject, IXREREX.DBObject.Table).ScriptUpdate
            Case DBOjectTreeNodeTypeEnum.View
                Throw New System.NotImplementedException
            Case DBOjectTreeNodeTypeEnum.Query
                Throw New System.NotImplementedException
            Case DBOjectTreeNodeTypeEnum.Field
                Return CType(_dbObject, IXREREX.DBObject.TableField).ScriptUpdate
            Case Else
                Throw New System.NotImplementedException
        End Select
    End Function

End Class

End Namespace
