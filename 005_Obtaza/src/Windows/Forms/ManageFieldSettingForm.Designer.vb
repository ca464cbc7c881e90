Namespace Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManageFieldSettingForm
    Inherits Obtaza.Windows.Forms.BaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.xgrid = New Obtaza.Windows.Forms.XGrid.XGridControl()
        Me.colSysFieldSettingID = New Xceed.Grid.DataBoundColumn()
        Me.colTableName = New Xceed.Grid.DataBoundColumn()
        Me.colFieldName = New Xceed.Grid.DataBoundColumn()
        Me.colUserLabel = New Xceed.Grid.DataBoundColumn()
        Me.colPreferredWidth = New Xceed.Grid.DataBoundColumn()
        Me.colVisibleIndex = New Xceed.Grid.DataBoundColumn()
        Me.colRecordTimeStamp = New Xceed.Grid.DataBoundColumn()
        Me.colFields = New Xceed.Grid.DataBoundColumn()
        Me.colRulesWereBroken = New Xceed.Grid.DataBoundColumn()
        Me.colBrokenRules = New Xceed.Grid.DataBoundColumn()
        Me.dataRowTemplate1 = New Xceed.Grid.DataRow()
        Me.celldataRowTemplate1SysFieldSettingID = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1TableName = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1FieldName = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1UserLabel = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1PreferredWidth = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1VisibleIndex = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1RecordTimeStamp = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1Fields = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1RulesWereBroken = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1BrokenRules = New Xceed.Grid.DataCell()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.ColumnManagerRow1 = New Xceed.Grid.ColumnManagerRow()
        Me.cellColumnManagerRow1SysFieldSettingID = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1TableName = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1FieldName = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1UserLabel = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1PreferredWidth = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1VisibleIndex = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1RecordTimeStamp = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1Fields = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1RulesWereBroken = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1BrokenRules = New Xceed.Grid.ColumnManagerCell()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.cboCatalogs = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.xgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.cboCatalogs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'xgrid
        '
        Me.xgrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.xgrid.Columns.Add(Me.colSysFieldSettingID)
        Me.xgrid.Columns.Add(Me.colTableName)
        Me.xgrid.Columns.Add(Me.colFieldName)
        Me.xgrid.Columns.Add(Me.colUserLabel)
        Me.xgrid.Columns.Add(Me.colPreferredWidth)
        Me.xgrid.Columns.Add(Me.colVisibleIndex)
        Me.xgrid.Columns.Add(Me.colRecordTimeStamp)
        Me.xgrid.Columns.Add(Me.colFields)
        Me.xgrid.Columns.Add(Me.colRulesWereBroken)
        Me.xgrid.Columns.Add(Me.colBrokenRules)
        Me.xgrid.DataRowTemplate = Me.dataRowTemplate1
        Me.xgrid.DataSource = Me.BindingSource1
        Me.xgrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xgrid.FixedHeaderRows.Add(Me.ColumnManagerRow1)
        Me.xgrid.InsertionRow = Nothing
        Me.xgrid.Location = New System.Drawing.Point(0, 40)
        Me.xgrid.Name = "xgrid"
        Me.xgrid.ReadOnly = False
        Me.xgrid.Size = New System.Drawing.Size(593, 404)
        Me.xgrid.TabIndex = 1
        '
        'colSysFieldSettingID
        '
        Me.colSysFieldSettingID.Title = "SysFieldSettingID"
        Me.colSysFieldSettingID.VisibleIndex = 0
        '
        'colSysFieldSettingID
        '
        Me.colSysFieldSettingID.Initialize("SysFieldSettingID")
        '
        'colTableName
        '
        Me.colTableName.Title = "TableName"
        Me.colTableName.VisibleIndex = 1
        '
        'colTableName
        '
        Me.colTableName.Initialize("TableName")
        '
        'colFieldName
        '
        Me.colFieldName.Title = "FieldName"
        Me.colFieldName.VisibleIndex = 2
        '
        'colFieldName
        '
        Me.colFieldName.Initialize("FieldName")
        '
        'colUserLabel
        '
        Me.colUserLabel.Title = "UserLabel"
        Me.colUserLabel.VisibleIndex = 3
        '
        'colUserLabel
        '
        Me.colUserLabel.Initialize("UserLabel")
        '
        'colPreferredWidth
        '
        Me.colPreferredWidth.Title = "PreferredWidth"
        Me.colPreferredWidth.VisibleIndex = 4
        '
        'colPreferredWidth
        '
        Me.colPreferredWidth.Initialize("PreferredWidth")
        '
        'colVisibleIndex
        '
        Me.colVisibleIndex.Title = "VisibleIndex"
        Me.colVisibleIndex.VisibleIndex = 5
        '
        'colVisibleIndex
        '
        Me.colVisibleIndex.Initialize("VisibleIndex")
        '
        'colRecordTimeStamp
        '
        Me.colRecordTimeStamp.Title = "RecordTimeStamp"
        Me.colRecordTimeStamp.VisibleIndex = 6
        '
        'colRecordTimeStamp
        '
        Me.colRecordTimeStamp.Initialize("RecordTimeStamp")
        '
        'colFields
        '
        Me.colFields.Title = "Fields"
        Me.colFields.VisibleIndex = 7
        '
        'colFields
        '
        Me.colFields.Initialize("Fields")
        '
        'colRulesWereBroken
        '
        Me.colRulesWereBroken.Title = "RulesWereBroken"
        Me.colRulesWereBroken.VisibleIndex = 8
        '
        'colRulesWereBroken
        '
        Me.colRulesWereBroken.Initialize("RulesWereBroken")
        '
        'colBrokenRules
        '
        Me.colBrokenRules.Title = "BrokenRules"
        Me.colBrokenRules.VisibleIndex = 9
        '
        'colBrokenRules
        '
        Me.colBrokenRules.Initialize("BrokenRules")
        '
        'dataRowTemplate1
        '
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1SysFieldSettingID)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1TableName)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1FieldName)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1UserLabel)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1PreferredWidth)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1VisibleIndex)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1RecordTimeStamp)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Fields)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1RulesWereBroken)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1BrokenRules)
        '
        'celldataRowTemplate1SysFieldSettingID
        '
        Me.celldataRowTemplate1SysFieldSettingID.Initialize("SysFieldSettingID")
        '
        'celldataRowTemplate1TableName
        '
        Me.celldataRowTemplate1TableName.Initialize("TableName")
        '
        'celldataRowTemplate1FieldName
        '
        Me.celldataRowTemplate1FieldName.Initialize("FieldName")
        '
        'celldataRowTemplate1UserLabel
        '
        Me.celldataRowTemplate1UserLabel.Initialize("UserLabel")
        '
        'celldataRowTemplate1PreferredWidth
        '
        Me.celldataRowTemplate1PreferredWidth.Initialize("PreferredWidth")
        '
        'celldataRowTemplate1VisibleIndex
        '
        Me.celldataRowTemplate1VisibleIndex.Initialize("VisibleIndex")
        '
        'celldataRowTemplate1RecordTimeStamp
        '
        Me.celldataRowTemplate1RecordTimeStamp.Initialize("RecordTimeStamp")
        '
        'celldataRowTemplate1Fields
        '
        Me.celldataRowTemplate1Fields.Initialize("Fields")
        '
        'celldataRowTemplate1RulesWereBroken
        '
        Me.celldataRowTemplate1RulesWereBroken.Initialize("RulesWereBroken")
        '
        'celldataRowTemplate1BrokenRules
        '
        Me.celldataRowTemplate1BrokenRules.Initialize("BrokenRules")
        '
        'BindingSource1
        '
        Me.BindingSource1.DataSource = GetType(FieldSettings)
        '
        'ColumnManagerRow1
        '
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1SysFieldSettingID)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1TableName)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1FieldName)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1UserLabel)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1PreferredWidth)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1VisibleIndex)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1RecordTimeStamp)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Fields)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1RulesWereBroken)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1BrokenRules)
        '
        'cellColumnManagerRow1SysFieldSettingID
        '
        Me.cellColumnManagerRow1SysFieldSettingID.Initialize("SysFieldSettingID")
        '
        'cellColumnManagerRow1TableName
        '
        Me.cellColumnManagerRow1TableName.Initialize("TableName")
        '
        'cellColumnManagerRow1FieldName
        '
        Me.cellColumnManagerRow1FieldName.Initialize("FieldName")
        '
        'cellColumnManagerRow1UserLabel
        '
        Me.cellColumnManagerRow1UserLabel.Initialize("UserLabel")
        '
        'cellColumnManagerRow1PreferredWidth
        '
        Me.cellColumnManagerRow1PreferredWidth.Initialize("PreferredWidth")
        '
        'cellColumnManagerRow1VisibleIndex
        '
        Me.cellColumnManagerRow1VisibleIndex.Initialize("VisibleIndex")
        '
        'cellColumnManagerRow1RecordTimeStamp
        '
        Me.cellColumnManagerRow1RecordTimeStamp.Initialize("RecordTimeStamp")
        '
        'cellColumnManagerRow1Fields
        '
        Me.cellColumnManagerRow1Fields.Initialize("Fields")
        '
        'cellColumnManagerRow1RulesWereBroken
        '
        Me.cellColumnManagerRow1RulesWereBroken.Initialize("RulesWereBroken")
        '
        'cellColumnManagerRow1BrokenRules
        '
        Me.cellColumnManagerRow1BrokenRules.Initialize("BrokenRules")
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.cboCatalogs)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(593, 40)
        Me.PanelControl1.TabIndex = 2
        '
        'cboCatalogs
        '
        Me.cboCatalogs.Location = New System.Drawing.Point(91, 9)
        Me.cboCatalogs.Name = "cboCatalogs"
        Me.cboCatalogs.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCatalogs.Size = New System.Drawing.Size(280, 20)
        Me.cboCatalogs.TabIndex = 1
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(12, 12)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(73, 13)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Select Catalog:"
        '
        'ManageFieldSettingForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(593, 444)
        Me.Controls.Add(Me.xgrid)
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "ManageFieldSettingForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Specify field labels to display"
        CType(Me.xgrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.cboCatalogs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents xgrid As Obtaza.Windows.Forms.XGrid.XGridControl
    Friend WithEvents dataRowTemplate1 As Xceed.Grid.DataRow
    Friend WithEvents ColumnManagerRow1 As Xceed.Grid.ColumnManagerRow
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboCatalogs As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents colSysFieldSettingID As Xceed.Grid.DataBoundColumn
    Friend WithEvents colTableName As Xceed.Grid.DataBoundColumn
    Friend WithEvents colFieldName As Xceed.Grid.DataBoundColumn
    Friend WithEvents colUserLabel As Xceed.Grid.DataBoundColumn
    Friend WithEvents colPreferredWidth As Xceed.Grid.DataBoundColumn
    Friend WithEvents colVisibleIndex As Xceed.Grid.DataBoundColumn
    Friend WithEvents colRecordTimeStamp As Xceed.Grid.DataBoundColumn
    Friend WithEvents colFields As Xceed.Grid.DataBoundColumn
    Friend WithEvents colRulesWereBroken As Xceed.Grid.DataBoundColumn
    Friend WithEvents colBrokenRules As Xceed.Grid.DataBoundColumn
    Friend WithEvents celldataRowTemplate1SysFieldSettingID As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1TableName As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1FieldName As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1UserLabel As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1PreferredWidth As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1VisibleIndex As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1RecordTimeStamp As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Fields As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1RulesWereBroken As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1BrokenRules As Xceed.Grid.DataCell
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents cellColumnManagerRow1SysFieldSettingID As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1TableName As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1FieldName As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1UserLabel As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1PreferredWidth As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1VisibleIndex As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1RecordTimeStamp As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Fields As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1RulesWereBroken As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1BrokenRules As Xceed.Grid.ColumnManagerCell
End Class
End Namespace
