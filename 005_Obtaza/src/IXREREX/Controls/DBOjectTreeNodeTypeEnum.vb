' Friend enum of tree node kinds: object root, table, view, query and field.
Imports Obtaza
Namespace Global.IXREREX.Controls
    Friend Enum DBOjectTreeNodeTypeEnum
        ObjectRoot
        Table
        View
        Query
        Field
    End Enum
End Namespace
