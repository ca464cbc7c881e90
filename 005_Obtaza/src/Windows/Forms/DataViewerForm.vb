Namespace Windows.Forms
''' <summary>
''' Shows the data a process hands out (ISupportProgress.GetDataSource) in a read-only grid.
''' </summary>
Public Class DataViewerForm
    Inherits Obtaza.Windows.Forms.BaseForm

    Friend WithEvents xgrid As XGrid.XGridControl

    Public Sub New()
        xgrid = New XGrid.XGridControl
        xgrid.Name = "xgrid"
        xgrid.Dock = DockStyle.Fill
        xgrid.ReadOnly = True
        Me.ClientSize = New Size(600, 400)
        Me.Controls.Add(xgrid)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "View Data"
    End Sub

    Public Sub InitializeForm(ByVal dataSource As Object)
        xgrid.DataSource = dataSource
    End Sub

End Class
End Namespace
