' Loads menu groups and adds each one, with its menu items beneath it, under the tree view's first
' node, then expands that node.
Namespace Security
Public Class FeatureListControl

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub InitializeControl()
        Dim menuGroups As New MenuGroups
        menuGroups.Load()

        ' The tree must already hold a node here, because an empty tree makes Nodes(0) throw.
        Dim rootNode = TreeView1.Nodes(0)

        For Each menuGroup As MenuGroup In menuGroups
            ' Group and item nodes are keyed by their numbers as strings.
            Dim rootGroupNode = rootNode.Nodes.Add(menuGroup.SysMenuGroupNo.ToString(), menuGroup.MenuText, ADD_NODE_IMAGE_INDEX)
            For Each groupItem As MenuItem In menuGroup.MenuItems
                rootGroupNode.Nodes.Add(groupItem.SysMenuGroupItemNo.ToString(), groupItem.MenuText, ADD_NODE_IMAGE_INDEX)
            Next
        Next
        rootNode.Expand()
       
    End Sub

    Const ADD_NODE_IMAGE_INDEX As Integer = 0
End Class
End Namespace
