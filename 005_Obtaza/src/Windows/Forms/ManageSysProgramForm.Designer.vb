Namespace Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManageSysProgramForm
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
        Me.components = New System.ComponentModel.Container
        Me.xgrid = New Obtaza.Windows.Forms.XGrid.XGridControl
        Me.colSysProgramID = New Xceed.Grid.DataBoundColumn
        Me.colSysProgramName = New Xceed.Grid.DataBoundColumn
        Me.colProgramDescription = New Xceed.Grid.DataBoundColumn
        Me.colExecutablePath = New Xceed.Grid.DataBoundColumn
        Me.colLogDir = New Xceed.Grid.DataBoundColumn
        Me.colScheduleInfo = New Xceed.Grid.DataBoundColumn
        Me.colLastRunTime = New Xceed.Grid.DataBoundColumn
        Me.colLastRunStatus = New Xceed.Grid.DataBoundColumn
        Me.colNextRunTime = New Xceed.Grid.DataBoundColumn
        Me.colCreator = New Xceed.Grid.DataBoundColumn
        Me.colIsErrorReporting = New Xceed.Grid.DataBoundColumn
        Me.colIsConfigured = New Xceed.Grid.DataBoundColumn
        Me.colMessage = New Xceed.Grid.DataBoundColumn
        Me.colRecordTimeStamp = New Xceed.Grid.DataBoundColumn
        Me.colFields = New Xceed.Grid.DataBoundColumn
        Me.dataRowTemplate1 = New Xceed.Grid.DataRow
        Me.celldataRowTemplate1SysProgramID = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1SysProgramName = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1ProgramDescription = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1ExecutablePath = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1LogDir = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1ScheduleInfo = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1LastRunTime = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1LastRunStatus = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1NextRunTime = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1Creator = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1IsErrorReporting = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1IsConfigured = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1Message = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1RecordTimeStamp = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1Fields = New Xceed.Grid.DataCell
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.ColumnManagerRow1 = New Xceed.Grid.ColumnManagerRow
        Me.cellColumnManagerRow1SysProgramID = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1SysProgramName = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1ProgramDescription = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1ExecutablePath = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1LogDir = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1ScheduleInfo = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1LastRunTime = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1LastRunStatus = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1NextRunTime = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1Creator = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1IsErrorReporting = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1IsConfigured = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1Message = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1RecordTimeStamp = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1Fields = New Xceed.Grid.ColumnManagerCell
        Me.colRulesWereBroken = New Xceed.Grid.DataBoundColumn
        Me.cellColumnManagerRow1RulesWereBroken = New Xceed.Grid.ColumnManagerCell
        Me.celldataRowTemplate1RulesWereBroken = New Xceed.Grid.DataCell
        Me.colBrokenRules = New Xceed.Grid.DataBoundColumn
        Me.cellColumnManagerRow1BrokenRules = New Xceed.Grid.ColumnManagerCell
        Me.celldataRowTemplate1BrokenRules = New Xceed.Grid.DataCell
        CType(Me.xgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'xgrid
        '
        Me.xgrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.xgrid.Columns.Add(Me.colSysProgramID)
        Me.xgrid.Columns.Add(Me.colSysProgramName)
        Me.xgrid.Columns.Add(Me.colProgramDescription)
        Me.xgrid.Columns.Add(Me.colExecutablePath)
        Me.xgrid.Columns.Add(Me.colLogDir)
        Me.xgrid.Columns.Add(Me.colScheduleInfo)
        Me.xgrid.Columns.Add(Me.colLastRunTime)
        Me.xgrid.Columns.Add(Me.colLastRunStatus)
        Me.xgrid.Columns.Add(Me.colNextRunTime)
        Me.xgrid.Columns.Add(Me.colCreator)
        Me.xgrid.Columns.Add(Me.colIsErrorReporting)
        Me.xgrid.Columns.Add(Me.colIsConfigured)
        Me.xgrid.Columns.Add(Me.colMessage)
        Me.xgrid.Columns.Add(Me.colRecordTimeStamp)
        Me.xgrid.Columns.Add(Me.colFields)
        Me.xgrid.Columns.Add(Me.colRulesWereBroken)
        Me.xgrid.Columns.Add(Me.colBrokenRules)
        Me.xgrid.DataRowTemplate = Me.dataRowTemplate1
        Me.xgrid.DataSource = Me.BindingSource1
        Me.xgrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xgrid.FixedHeaderRows.Add(Me.ColumnManagerRow1)
        Me.xgrid.InsertionRow = Nothing
        Me.xgrid.Location = New System.Drawing.Point(0, 0)
        Me.xgrid.Name = "xgrid"
        Me.xgrid.ReadOnly = True
        Me.xgrid.Size = New System.Drawing.Size(737, 428)
        Me.xgrid.TabIndex = 0
        '
        'colSysProgramID
        '
        Me.colSysProgramID.Title = "SysProgramID"
        Me.colSysProgramID.VisibleIndex = 0
        Me.colSysProgramID.Initialize("SysProgramID")
        '
        'colSysProgramName
        '
        Me.colSysProgramName.Title = "SysProgramName"
        Me.colSysProgramName.VisibleIndex = 1
        Me.colSysProgramName.Initialize("SysProgramName")
        '
        'colProgramDescription
        '
        Me.colProgramDescription.Title = "ProgramDescription"
        Me.colProgramDescription.VisibleIndex = 2
        Me.colProgramDescription.Initialize("ProgramDescription")
        '
        'colExecutablePath
        '
        Me.colExecutablePath.Title = "ExecutablePath"
        Me.colExecutablePath.VisibleIndex = 3
        Me.colExecutablePath.Initialize("ExecutablePath")
        '
        'colLogDir
        '
        Me.colLogDir.Title = "LogDir"
        Me.colLogDir.VisibleIndex = 4
        Me.colLogDir.Initialize("LogDir")
        '
        'colScheduleInfo
        '
        Me.colScheduleInfo.Title = "ScheduleInfo"
        Me.colScheduleInfo.VisibleIndex = 5
        Me.colScheduleInfo.Initialize("ScheduleInfo")
        '
        'colLastRunTime
        '
        Me.colLastRunTime.Title = "LastRunTime"
        Me.colLastRunTime.VisibleIndex = 6
        Me.colLastRunTime.Initialize("LastRunTime")
        '
        'colLastRunStatus
        '
        Me.colLastRunStatus.Title = "LastRunStatus"
        Me.colLastRunStatus.VisibleIndex = 7
        Me.colLastRunStatus.Initialize("LastRunStatus")
        '
        'colNextRunTime
        '
        Me.colNextRunTime.Title = "NextRunTime"
        Me.colNextRunTime.VisibleIndex = 8
        Me.colNextRunTime.Initialize("NextRunTime")
        '
        'colCreator
        '
        Me.colCreator.Title = "Creator"
        Me.colCreator.VisibleIndex = 9
        Me.colCreator.Initialize("Creator")
        '
        'colIsErrorReporting
        '
        Me.colIsErrorReporting.Title = "IsErrorReporting"
        Me.colIsErrorReporting.VisibleIndex = 10
        Me.colIsErrorReporting.Initialize("IsErrorReporting")
        '
        'colIsConfigured
        '
        Me.colIsConfigured.Title = "IsConfigured"
        Me.colIsConfigured.VisibleIndex = 11
        Me.colIsConfigured.Initialize("IsConfigured")
        '
        'colMessage
        '
        Me.colMessage.Title = "Message"
        Me.colMessage.VisibleIndex = 12
        Me.colMessage.Initialize("Message")
        '
        'colRecordTimeStamp
        '
        Me.colRecordTimeStamp.Title = "RecordTimeStamp"
        Me.colRecordTimeStamp.VisibleIndex = 13
        Me.colRecordTimeStamp.Initialize("RecordTimeStamp")
        '
        'colFields
        '
        Me.colFields.Title = "Fields"
        Me.colFields.VisibleIndex = 14
        Me.colFields.Initialize("Fields")
        '
        'dataRowTemplate1
        '
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1SysProgramID)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1SysProgramName)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1ProgramDescription)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1ExecutablePath)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1LogDir)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1ScheduleInfo)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1LastRunTime)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1LastRunStatus)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1NextRunTime)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Creator)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1IsErrorReporting)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1IsConfigured)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Message)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1RecordTimeStamp)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Fields)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1RulesWereBroken)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1BrokenRules)
        '
        'celldataRowTemplate1SysProgramID
        '
        Me.celldataRowTemplate1SysProgramID.Initialize("SysProgramID")
        '
        'celldataRowTemplate1SysProgramName
        '
        Me.celldataRowTemplate1SysProgramName.Initialize("SysProgramName")
        '
        'celldataRowTemplate1ProgramDescription
        '
        Me.celldataRowTemplate1ProgramDescription.Initialize("ProgramDescription")
        '
        'celldataRowTemplate1ExecutablePath
        '
        Me.celldataRowTemplate1ExecutablePath.Initialize("ExecutablePath")
        '
        'celldataRowTemplate1LogDir
        '
        Me.celldataRowTemplate1LogDir.Initialize("LogDir")
        '
        'celldataRowTemplate1ScheduleInfo
        '
        Me.celldataRowTemplate1ScheduleInfo.Initialize("ScheduleInfo")
        '
        'celldataRowTemplate1LastRunTime
        '
        Me.celldataRowTemplate1LastRunTime.Initialize("LastRunTime")
        '
        'celldataRowTemplate1LastRunStatus
        '
        Me.celldataRowTemplate1LastRunStatus.Initialize("LastRunStatus")
        '
        'celldataRowTemplate1NextRunTime
        '
        Me.celldataRowTemplate1NextRunTime.Initialize("NextRunTime")
        '
        'celldataRowTemplate1Creator
        '
        Me.celldataRowTemplate1Creator.Initialize("Creator")
        '
        'celldataRowTemplate1IsErrorReporting
        '
        Me.celldataRowTemplate1IsErrorReporting.Initialize("IsErrorReporting")
        '
        'celldataRowTemplate1IsConfigured
        '
        Me.celldataRowTemplate1IsConfigured.Initialize("IsConfigured")
        '
        'celldataRowTemplate1Message
        '
        Me.celldataRowTemplate1Message.Initialize("Message")
        '
        'celldataRowTemplate1RecordTimeStamp
        '
        Me.celldataRowTemplate1RecordTimeStamp.Initialize("RecordTimeStamp")
        '
        'celldataRowTemplate1Fields
        '
        Me.celldataRowTemplate1Fields.Initialize("Fields")
        '
        'BindingSource1
        '
        Me.BindingSource1.DataSource = GetType(SysPrograms)
        '
        'ColumnManagerRow1
        '
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1SysProgramID)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1SysProgramName)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1ProgramDescription)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1ExecutablePath)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1LogDir)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1ScheduleInfo)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1LastRunTime)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1LastRunStatus)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1NextRunTime)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Creator)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1IsErrorReporting)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1IsConfigured)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Message)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1RecordTimeStamp)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Fields)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1RulesWereBroken)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1BrokenRules)
        '
        'cellColumnManagerRow1SysProgramID
        '
        Me.cellColumnManagerRow1SysProgramID.Initialize("SysProgramID")
        '
        'cellColumnManagerRow1SysProgramName
        '
        Me.cellColumnManagerRow1SysProgramName.Initialize("SysProgramName")
        '
        'cellColumnManagerRow1ProgramDescription
        '
        Me.cellColumnManagerRow1ProgramDescription.Initialize("ProgramDescription")
        '
        'cellColumnManagerRow1ExecutablePath
        '
        Me.cellColumnManagerRow1ExecutablePath.Initialize("ExecutablePath")
        '
        'cellColumnManagerRow1LogDir
        '
        Me.cellColumnManagerRow1LogDir.Initialize("LogDir")
        '
        'cellColumnManagerRow1ScheduleInfo
        '
        Me.cellColumnManagerRow1ScheduleInfo.Initialize("ScheduleInfo")
        '
        'cellColumnManagerRow1LastRunTime
        '
        Me.cellColumnManagerRow1LastRunTime.Initialize("LastRunTime")
        '
        'cellColumnManagerRow1LastRunStatus
        '
        Me.cellColumnManagerRow1LastRunStatus.Initialize("LastRunStatus")
        '
        'cellColumnManagerRow1NextRunTime
        '
        Me.cellColumnManagerRow1NextRunTime.Initialize("NextRunTime")
        '
        'cellColumnManagerRow1Creator
        '
        Me.cellColumnManagerRow1Creator.Initialize("Creator")
        '
        'cellColumnManagerRow1IsErrorReporting
        '
        Me.cellColumnManagerRow1IsErrorReporting.Initialize("IsErrorReporting")
        '
        'cellColumnManagerRow1IsConfigured
        '
        Me.cellColumnManagerRow1IsConfigured.Initialize("IsConfigured")
        '
        'cellColumnManagerRow1Message
        '
        Me.cellColumnManagerRow1Message.Initialize("Message")
        '
        'cellColumnManagerRow1RecordTimeStamp
        '
        Me.cellColumnManagerRow1RecordTimeStamp.Initialize("RecordTimeStamp")
        '
        'cellColumnManagerRow1Fields
        '
        Me.cellColumnManagerRow1Fields.Initialize("Fields")
        '
        'colRulesWereBroken
        '
        Me.colRulesWereBroken.Title = "RulesWereBroken"
        Me.colRulesWereBroken.VisibleIndex = 15
        Me.colRulesWereBroken.Initialize("RulesWereBroken")
        '
        'cellColumnManagerRow1RulesWereBroken
        '
        Me.cellColumnManagerRow1RulesWereBroken.Initialize("RulesWereBroken")
        '
        'celldataRowTemplate1RulesWereBroken
        '
        Me.celldataRowTemplate1RulesWereBroken.Initialize("RulesWereBroken")
        '
        'colBrokenRules
        '
        Me.colBrokenRules.Title = "BrokenRules"
        Me.colBrokenRules.VisibleIndex = 16
        Me.colBrokenRules.Initialize("BrokenRules")
        '
        'cellColumnManagerRow1BrokenRules
        '
        Me.cellColumnManagerRow1BrokenRules.Initialize("BrokenRules")
        '
        'celldataRowTemplate1BrokenRules
        '
        Me.celldataRowTemplate1BrokenRules.Initialize("BrokenRules")
        '
        'ManageSysProgramForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(737, 428)
        Me.Controls.Add(Me.xgrid)
        Me.Name = "ManageSysProgramForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "System Programs"
        CType(Me.xgrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents xgrid As Obtaza.Windows.Forms.XGrid.XGridControl
    Friend WithEvents dataRowTemplate1 As Xceed.Grid.DataRow
    Friend WithEvents ColumnManagerRow1 As Xceed.Grid.ColumnManagerRow
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents colSysProgramID As Xceed.Grid.DataBoundColumn
    Friend WithEvents colSysProgramName As Xceed.Grid.DataBoundColumn
    Friend WithEvents colProgramDescription As Xceed.Grid.DataBoundColumn
    Friend WithEvents colExecutablePath As Xceed.Grid.DataBoundColumn
    Friend WithEvents colLogDir As Xceed.Grid.DataBoundColumn
    Friend WithEvents colScheduleInfo As Xceed.Grid.DataBoundColumn
    Friend WithEvents colLastRunTime As Xceed.Grid.DataBoundColumn
    Friend WithEvents colLastRunStatus As Xceed.Grid.DataBoundColumn
    Friend WithEvents colNextRunTime As Xceed.Grid.DataBoundColumn
    Friend WithEvents colCreator As Xceed.Grid.DataBoundColumn
    Friend WithEvents colIsErrorReporting As Xceed.Grid.DataBoundColumn
    Friend WithEvents colIsConfigured As Xceed.Grid.DataBoundColumn
    Friend WithEvents colMessage As Xceed.Grid.DataBoundColumn
    Friend WithEvents colRecordTimeStamp As Xceed.Grid.DataBoundColumn
    Friend WithEvents colFields As Xceed.Grid.DataBoundColumn
    Friend WithEvents celldataRowTemplate1SysProgramID As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1SysProgramName As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1ProgramDescription As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1ExecutablePath As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1LogDir As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1ScheduleInfo As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1LastRunTime As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1LastRunStatus As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1NextRunTime As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Creator As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1IsErrorReporting As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1IsConfigured As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Message As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1RecordTimeStamp As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Fields As Xceed.Grid.DataCell
    Friend WithEvents cellColumnManagerRow1SysProgramID As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1SysProgramName As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1ProgramDescription As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1ExecutablePath As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1LogDir As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1ScheduleInfo As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1LastRunTime As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1LastRunStatus As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1NextRunTime As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Creator As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1IsErrorReporting As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1IsConfigured As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Message As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1RecordTimeStamp As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Fields As Xceed.Grid.ColumnManagerCell
    Friend WithEvents colRulesWereBroken As Xceed.Grid.DataBoundColumn
    Friend WithEvents colBrokenRules As Xceed.Grid.DataBoundColumn
    Friend WithEvents celldataRowTemplate1RulesWereBroken As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1BrokenRules As Xceed.Grid.DataCell
    Friend WithEvents cellColumnManagerRow1RulesWereBroken As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1BrokenRules As Xceed.Grid.ColumnManagerCell
End Class
End Namespace
