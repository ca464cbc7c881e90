Namespace Windows.Forms.v2
''' <summary>
''' Base of the grids that the export tools read: an XGridControl with its columns, rows, groups
''' and footer rows.
''' </summary>
Public Class XGridBase
    Inherits XGrid.XGridControl
End Class
End Namespace
