Namespace Security
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RoleListControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.btnPermission = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.xgrid = New Obtaza.Windows.Forms.XGrid.XGridControl()
        Me.colMenuGroups = New Xceed.Grid.DataBoundColumn()
        Me.colRoleName = New Xceed.Grid.DataBoundColumn()
        Me.colDescription = New Xceed.Grid.DataBoundColumn()
        Me.colBuiltIn = New Xceed.Grid.DataBoundColumn()
        Me.colEnabled = New Xceed.Grid.DataBoundColumn()
        Me.colDateCreated = New Xceed.Grid.DataBoundColumn()
        Me.colCreatedBy = New Xceed.Grid.DataBoundColumn()
        Me.colFields = New Xceed.Grid.DataBoundColumn()
        Me.colRulesWereBroken = New Xceed.Grid.DataBoundColumn()
        Me.colBrokenRules = New Xceed.Grid.DataBoundColumn()
        Me.dataRowTemplate1 = New Xceed.Grid.DataRow()
        Me.celldataRowTemplate1MenuGroups = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1RoleName = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1Description = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1BuiltIn = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1Enabled = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1DateCreated = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1CreatedBy = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1Fields = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1RulesWereBroken = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1BrokenRules = New Xceed.Grid.DataCell()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.ColumnManagerRow1 = New Xceed.Grid.ColumnManagerRow()
        Me.cellColumnManagerRow1MenuGroups = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1RoleName = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1Description = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1BuiltIn = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1Enabled = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1DateCreated = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1CreatedBy = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1Fields = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1RulesWereBroken = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1BrokenRules = New Xceed.Grid.ColumnManagerCell()
        Me.colSysRoleID = New Xceed.Grid.DataBoundColumn()
        Me.cellColumnManagerRow1SysRoleID = New Xceed.Grid.ColumnManagerCell()
        Me.celldataRowTemplate1SysRoleID = New Xceed.Grid.DataCell()
        Me.colRecordTimeStamp = New Xceed.Grid.DataBoundColumn()
        Me.cellColumnManagerRow1RecordTimeStamp = New Xceed.Grid.ColumnManagerCell()
        Me.celldataRowTemplate1RecordTimeStamp = New Xceed.Grid.DataCell()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.xgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.btnPermission)
        Me.PanelControl1.Controls.Add(Me.btnDelete)
        Me.PanelControl1.Controls.Add(Me.btnAdd)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl1.Location = New System.Drawing.Point(0, 431)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(631, 33)
        Me.PanelControl1.TabIndex = 2
        '
        'btnPermission
        '
        Me.btnPermission.Location = New System.Drawing.Point(167, 5)
        Me.btnPermission.Name = "btnPermission"
        Me.btnPermission.Size = New System.Drawing.Size(75, 23)
        Me.btnPermission.TabIndex = 2
        Me.btnPermission.Text = "Permissions"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(86, 5)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.Text = "Delete Role"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(5, 5)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "Add Role"
        '
        'xgrid
        '
        Me.xgrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.xgrid.Columns.Add(Me.colMenuGroups)
        Me.xgrid.Columns.Add(Me.colRoleName)
        Me.xgrid.Columns.Add(Me.colDescription)
        Me.xgrid.Columns.Add(Me.colBuiltIn)
        Me.xgrid.Columns.Add(Me.colEnabled)
        Me.xgrid.Columns.Add(Me.colDateCreated)
        Me.xgrid.Columns.Add(Me.colCreatedBy)
        Me.xgrid.Columns.Add(Me.colFields)
        Me.xgrid.Columns.Add(Me.colRulesWereBroken)
        Me.xgrid.Columns.Add(Me.colBrokenRules)
        Me.xgrid.Columns.Add(Me.colSysRoleID)
        Me.xgrid.Columns.Add(Me.colRecordTimeStamp)
        Me.xgrid.DataRowTemplate = Me.dataRowTemplate1
        Me.xgrid.DataSource = Me.BindingSource1
        Me.xgrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xgrid.FixedHeaderRows.Add(Me.ColumnManagerRow1)
        Me.xgrid.InsertionRow = Nothing
        Me.xgrid.Location = New System.Drawing.Point(0, 0)
        Me.xgrid.Name = "xgrid"
        Me.xgrid.Size = New System.Drawing.Size(631, 431)
        Me.xgrid.TabIndex = 3
        '
        'colMenuGroups
        '
        Me.colMenuGroups.Title = "MenuGroups"
        Me.colMenuGroups.VisibleIndex = 0
        Me.colMenuGroups.Initialize("MenuGroups")
        '
        'colRoleName
        '
        Me.colRoleName.Title = "RoleName"
        Me.colRoleName.VisibleIndex = 1
        Me.colRoleName.Initialize("RoleName")
        '
        'colDescription
        '
        Me.colDescription.Title = "Description"
        Me.colDescription.VisibleIndex = 2
        Me.colDescription.Initialize("Description")
        '
        'colBuiltIn
        '
        Me.colBuiltIn.Title = "BuiltIn"
        Me.colBuiltIn.VisibleIndex = 3
        Me.colBuiltIn.Initialize("BuiltIn")
        '
        'colEnabled
        '
        Me.colEnabled.Title = "Enabled"
        Me.colEnabled.VisibleIndex = 4
        Me.colEnabled.Initialize("Enabled")
        '
        'colDateCreated
        '
        Me.colDateCreated.Title = "DateCreated"
        Me.colDateCreated.VisibleIndex = 5
        Me.colDateCreated.Initialize("DateCreated")
        '
        'colCreatedBy
        '
        Me.colCreatedBy.Title = "CreatedBy"
        Me.colCreatedBy.VisibleIndex = 6
        Me.colCreatedBy.Initialize("CreatedBy")
        '
        'colFields
        '
        Me.colFields.Title = "Fields"
        Me.colFields.VisibleIndex = 7
        Me.colFields.Initialize("Fields")
        '
        'colRulesWereBroken
        '
        Me.colRulesWereBroken.Title = "RulesWereBroken"
        Me.colRulesWereBroken.VisibleIndex = 8
        Me.colRulesWereBroken.Initialize("RulesWereBroken")
        '
        'colBrokenRules
        '
        Me.colBrokenRules.Title = "BrokenRules"
        Me.colBrokenRules.VisibleIndex = 9
        Me.colBrokenRules.Initialize("BrokenRules")
        '
        'dataRowTemplate1
        '
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1MenuGroups)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1RoleName)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Description)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1BuiltIn)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Enabled)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1DateCreated)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1CreatedBy)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Fields)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1RulesWereBroken)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1BrokenRules)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1SysRoleID)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1RecordTimeStamp)
        '
        'celldataRowTemplate1MenuGroups
        '
        Me.celldataRowTemplate1MenuGroups.Initialize("MenuGroups")
        '
        'celldataRowTemplate1RoleName
        '
        Me.celldataRowTemplate1RoleName.Initialize("RoleName")
        '
        'celldataRowTemplate1Description
        '
        Me.celldataRowTemplate1Description.Initialize("Description")
        '
        'celldataRowTemplate1BuiltIn
        '
        Me.celldataRowTemplate1BuiltIn.Initialize("BuiltIn")
        '
        'celldataRowTemplate1Enabled
        '
        Me.celldataRowTemplate1Enabled.Initialize("Enabled")
        '
        'celldataRowTemplate1DateCreated
        '
        Me.celldataRowTemplate1DateCreated.Initialize("DateCreated")
        '
        'celldataRowTemplate1CreatedBy
        '
        Me.celldataRowTemplate1CreatedBy.Initialize("CreatedBy")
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
        Me.BindingSource1.DataSource = GetType(SysRoles)
        '
        'ColumnManagerRow1
        '
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1MenuGroups)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1RoleName)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Description)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1BuiltIn)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Enabled)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1DateCreated)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1CreatedBy)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Fields)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1RulesWereBroken)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1BrokenRules)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1SysRoleID)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1RecordTimeStamp)
        '
        'cellColumnManagerRow1MenuGroups
        '
        Me.cellColumnManagerRow1MenuGroups.Initialize("MenuGroups")
        '
        'cellColumnManagerRow1RoleName
        '
        Me.cellColumnManagerRow1RoleName.Initialize("RoleName")
        '
        'cellColumnManagerRow1Description
        '
        Me.cellColumnManagerRow1Description.Initialize("Description")
        '
        'cellColumnManagerRow1BuiltIn
        '
        Me.cellColumnManagerRow1BuiltIn.Initialize("BuiltIn")
        '
        'cellColumnManagerRow1Enabled
        '
        Me.cellColumnManagerRow1Enabled.Initialize("Enabled")
        '
        'cellColumnManagerRow1DateCreated
        '
        Me.cellColumnManagerRow1DateCreated.Initialize("DateCreated")
        '
        'cellColumnManagerRow1CreatedBy
        '
        Me.cellColumnManagerRow1CreatedBy.Initialize("CreatedBy")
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
        'colSysRoleID
        '
        Me.colSysRoleID.Title = "SysRoleID"
        Me.colSysRoleID.VisibleIndex = 10
        Me.colSysRoleID.Initialize("SysRoleID")
        '
        'cellColumnManagerRow1SysRoleID
        '
        Me.cellColumnManagerRow1SysRoleID.Initialize("SysRoleID")
        '
        'celldataRowTemplate1SysRoleID
        '
        Me.celldataRowTemplate1SysRoleID.Initialize("SysRoleID")
        '
        'colRecordTimeStamp
        '
        Me.colRecordTimeStamp.Title = "RecordTimeStamp"
        Me.colRecordTimeStamp.VisibleIndex = 11
        Me.colRecordTimeStamp.Initialize("RecordTimeStamp")
        '
        'cellColumnManagerRow1RecordTimeStamp
        '
        Me.cellColumnManagerRow1RecordTimeStamp.Initialize("RecordTimeStamp")
        '
        'celldataRowTemplate1RecordTimeStamp
        '
        Me.celldataRowTemplate1RecordTimeStamp.Initialize("RecordTimeStamp")
        '
        'RoleListControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.xgrid)
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "RoleListControl"
        Me.Size = New System.Drawing.Size(631, 464)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.xgrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnPermission As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents xgrid As Obtaza.Windows.Forms.XGrid.XGridControl
    Friend WithEvents dataRowTemplate1 As Xceed.Grid.DataRow
    Friend WithEvents ColumnManagerRow1 As Xceed.Grid.ColumnManagerRow
    Friend WithEvents colMenuGroups As Xceed.Grid.DataBoundColumn
    Friend WithEvents colRoleName As Xceed.Grid.DataBoundColumn
    Friend WithEvents colDescription As Xceed.Grid.DataBoundColumn
    Friend WithEvents colBuiltIn As Xceed.Grid.DataBoundColumn
    Friend WithEvents colEnabled As Xceed.Grid.DataBoundColumn
    Friend WithEvents colDateCreated As Xceed.Grid.DataBoundColumn
    Friend WithEvents colCreatedBy As Xceed.Grid.DataBoundColumn
    Friend WithEvents colFields As Xceed.Grid.DataBoundColumn
    Friend WithEvents colRulesWereBroken As Xceed.Grid.DataBoundColumn
    Friend WithEvents colBrokenRules As Xceed.Grid.DataBoundColumn
    Friend WithEvents celldataRowTemplate1MenuGroups As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1RoleName As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Description As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1BuiltIn As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Enabled As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1DateCreated As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1CreatedBy As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Fields As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1RulesWereBroken As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1BrokenRules As Xceed.Grid.DataCell
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents cellColumnManagerRow1MenuGroups As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1RoleName As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Description As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1BuiltIn As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Enabled As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1DateCreated As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1CreatedBy As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Fields As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1RulesWereBroken As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1BrokenRules As Xceed.Grid.ColumnManagerCell
    Friend WithEvents colSysRoleID As Xceed.Grid.DataBoundColumn
    Friend WithEvents colRecordTimeStamp As Xceed.Grid.DataBoundColumn
    Friend WithEvents celldataRowTemplate1SysRoleID As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1RecordTimeStamp As Xceed.Grid.DataCell
    Friend WithEvents cellColumnManagerRow1SysRoleID As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1RecordTimeStamp As Xceed.Grid.ColumnManagerCell
End Class
End Namespace
