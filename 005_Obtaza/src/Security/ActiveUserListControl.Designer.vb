Namespace Security
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ActiveUserListControl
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
        Me.btnRefresh = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAmend = New DevExpress.XtraEditors.SimpleButton()
        Me.btnLogout = New DevExpress.XtraEditors.SimpleButton()
        Me.xgrid = New Obtaza.Windows.Forms.XGrid.XGridControl()
        Me.colPasswordRaw = New Xceed.Grid.DataBoundColumn()
        Me.colSysUserID = New Xceed.Grid.DataBoundColumn()
        Me.colLoginName = New Xceed.Grid.DataBoundColumn()
        Me.colPassword = New Xceed.Grid.DataBoundColumn()
        Me.colPinNo = New Xceed.Grid.DataBoundColumn()
        Me.colDisabled = New Xceed.Grid.DataBoundColumn()
        Me.colLoggedIn = New Xceed.Grid.DataBoundColumn()
        Me.colWorkStationName = New Xceed.Grid.DataBoundColumn()
        Me.colBuiltIn = New Xceed.Grid.DataBoundColumn()
        Me.colDateLoggedIn = New Xceed.Grid.DataBoundColumn()
        Me.colDateLoggedOut = New Xceed.Grid.DataBoundColumn()
        Me.colAllowPasswordChange = New Xceed.Grid.DataBoundColumn()
        Me.colPasswordNeverExpires = New Xceed.Grid.DataBoundColumn()
        Me.colChangePasswordOnNextLogon = New Xceed.Grid.DataBoundColumn()
        Me.colDatePasswordChanged = New Xceed.Grid.DataBoundColumn()
        Me.colPasswordRenewAfter = New Xceed.Grid.DataBoundColumn()
        Me.colAccountExpiryDate = New Xceed.Grid.DataBoundColumn()
        Me.colDateLastModified = New Xceed.Grid.DataBoundColumn()
        Me.colModifiedBy = New Xceed.Grid.DataBoundColumn()
        Me.colDateCreated = New Xceed.Grid.DataBoundColumn()
        Me.colNotes = New Xceed.Grid.DataBoundColumn()
        Me.colSysNotes = New Xceed.Grid.DataBoundColumn()
        Me.colRecordTimeStamp = New Xceed.Grid.DataBoundColumn()
        Me.colFields = New Xceed.Grid.DataBoundColumn()
        Me.colRulesWereBroken = New Xceed.Grid.DataBoundColumn()
        Me.colBrokenRules = New Xceed.Grid.DataBoundColumn()
        Me.dataRowTemplate1 = New Xceed.Grid.DataRow()
        Me.celldataRowTemplate1PasswordRaw = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1SysUserID = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1LoginName = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1Password = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1PinNo = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1Disabled = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1LoggedIn = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1WorkStationName = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1BuiltIn = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1DateLoggedIn = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1DateLoggedOut = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1AllowPasswordChange = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1PasswordNeverExpires = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1ChangePasswordOnNextLogon = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1DatePasswordChanged = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1PasswordRenewAfter = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1AccountExpiryDate = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1DateLastModified = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1ModifiedBy = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1DateCreated = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1Notes = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1SysNotes = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1RecordTimeStamp = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1Fields = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1RulesWereBroken = New Xceed.Grid.DataCell()
        Me.celldataRowTemplate1BrokenRules = New Xceed.Grid.DataCell()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.ColumnManagerRow1 = New Xceed.Grid.ColumnManagerRow()
        Me.cellColumnManagerRow1PasswordRaw = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1SysUserID = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1LoginName = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1Password = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1PinNo = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1Disabled = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1LoggedIn = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1WorkStationName = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1BuiltIn = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1DateLoggedIn = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1DateLoggedOut = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1AllowPasswordChange = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1PasswordNeverExpires = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1ChangePasswordOnNextLogon = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1DatePasswordChanged = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1PasswordRenewAfter = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1AccountExpiryDate = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1DateLastModified = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1ModifiedBy = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1DateCreated = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1Notes = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1SysNotes = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1RecordTimeStamp = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1Fields = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1RulesWereBroken = New Xceed.Grid.ColumnManagerCell()
        Me.cellColumnManagerRow1BrokenRules = New Xceed.Grid.ColumnManagerCell()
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
        Me.PanelControl1.Controls.Add(Me.btnRefresh)
        Me.PanelControl1.Controls.Add(Me.btnAmend)
        Me.PanelControl1.Controls.Add(Me.btnLogout)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl1.Location = New System.Drawing.Point(0, 484)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(633, 33)
        Me.PanelControl1.TabIndex = 2
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(86, 5)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(86, 23)
        Me.btnRefresh.TabIndex = 4
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.Visible = False
        '
        'btnAmend
        '
        Me.btnAmend.Location = New System.Drawing.Point(279, 5)
        Me.btnAmend.Name = "btnAmend"
        Me.btnAmend.Size = New System.Drawing.Size(86, 23)
        Me.btnAmend.TabIndex = 1
        Me.btnAmend.Text = "Send Message"
        Me.btnAmend.Visible = False
        '
        'btnLogout
        '
        Me.btnLogout.Location = New System.Drawing.Point(5, 5)
        Me.btnLogout.Name = "btnLogout"
        Me.btnLogout.Size = New System.Drawing.Size(75, 23)
        Me.btnLogout.TabIndex = 0
        Me.btnLogout.Text = "Logout User"
        '
        'xgrid
        '
        Me.xgrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.xgrid.Columns.Add(Me.colPasswordRaw)
        Me.xgrid.Columns.Add(Me.colSysUserID)
        Me.xgrid.Columns.Add(Me.colLoginName)
        Me.xgrid.Columns.Add(Me.colPassword)
        Me.xgrid.Columns.Add(Me.colPinNo)
        Me.xgrid.Columns.Add(Me.colDisabled)
        Me.xgrid.Columns.Add(Me.colLoggedIn)
        Me.xgrid.Columns.Add(Me.colWorkStationName)
        Me.xgrid.Columns.Add(Me.colBuiltIn)
        Me.xgrid.Columns.Add(Me.colDateLoggedIn)
        Me.xgrid.Columns.Add(Me.colDateLoggedOut)
        Me.xgrid.Columns.Add(Me.colAllowPasswordChange)
        Me.xgrid.Columns.Add(Me.colPasswordNeverExpires)
        Me.xgrid.Columns.Add(Me.colChangePasswordOnNextLogon)
        Me.xgrid.Columns.Add(Me.colDatePasswordChanged)
        Me.xgrid.Columns.Add(Me.colPasswordRenewAfter)
        Me.xgrid.Columns.Add(Me.colAccountExpiryDate)
        Me.xgrid.Columns.Add(Me.colDateLastModified)
        Me.xgrid.Columns.Add(Me.colModifiedBy)
        Me.xgrid.Columns.Add(Me.colDateCreated)
        Me.xgrid.Columns.Add(Me.colNotes)
        Me.xgrid.Columns.Add(Me.colSysNotes)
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
        Me.xgrid.Size = New System.Drawing.Size(633, 484)
        Me.xgrid.TabIndex = 3
        '
        'colPasswordRaw
        '
        Me.colPasswordRaw.Title = "PasswordRaw"
        Me.colPasswordRaw.VisibleIndex = 0
        Me.colPasswordRaw.Initialize("PasswordRaw")
        '
        'colSysUserID
        '
        Me.colSysUserID.Title = "SysUserID"
        Me.colSysUserID.VisibleIndex = 1
        Me.colSysUserID.Initialize("SysUserID")
        '
        'colLoginName
        '
        Me.colLoginName.Title = "LoginName"
        Me.colLoginName.VisibleIndex = 2
        Me.colLoginName.Initialize("LoginName")
        '
        'colPassword
        '
        Me.colPassword.Title = "Password"
        Me.colPassword.VisibleIndex = 3
        Me.colPassword.Initialize("Password")
        '
        'colPinNo
        '
        Me.colPinNo.Title = "PinNo"
        Me.colPinNo.VisibleIndex = 4
        Me.colPinNo.Initialize("PinNo")
        '
        'colDisabled
        '
        Me.colDisabled.Title = "Disabled"
        Me.colDisabled.VisibleIndex = 5
        Me.colDisabled.Initialize("Disabled")
        '
        'colLoggedIn
        '
        Me.colLoggedIn.Title = "LoggedIn"
        Me.colLoggedIn.VisibleIndex = 6
        Me.colLoggedIn.Initialize("LoggedIn")
        '
        'colWorkStationName
        '
        Me.colWorkStationName.Title = "WorkStationName"
        Me.colWorkStationName.VisibleIndex = 7
        Me.colWorkStationName.Initialize("WorkStationName")
        '
        'colBuiltIn
        '
        Me.colBuiltIn.Title = "BuiltIn"
        Me.colBuiltIn.VisibleIndex = 8
        Me.colBuiltIn.Initialize("BuiltIn")
        '
        'colDateLoggedIn
        '
        Me.colDateLoggedIn.Title = "DateLoggedIn"
        Me.colDateLoggedIn.VisibleIndex = 9
        Me.colDateLoggedIn.Initialize("DateLoggedIn")
        '
        'colDateLoggedOut
        '
        Me.colDateLoggedOut.Title = "DateLoggedOut"
        Me.colDateLoggedOut.VisibleIndex = 10
        Me.colDateLoggedOut.Initialize("DateLoggedOut")
        '
        'colAllowPasswordChange
        '
        Me.colAllowPasswordChange.Title = "AllowPasswordChange"
        Me.colAllowPasswordChange.VisibleIndex = 11
        Me.colAllowPasswordChange.Initialize("AllowPasswordChange")
        '
        'colPasswordNeverExpires
        '
        Me.colPasswordNeverExpires.Title = "PasswordNeverExpires"
        Me.colPasswordNeverExpires.VisibleIndex = 12
        Me.colPasswordNeverExpires.Initialize("PasswordNeverExpires")
        '
        'colChangePasswordOnNextLogon
        '
        Me.colChangePasswordOnNextLogon.Title = "ChangePasswordOnNextLogon"
        Me.colChangePasswordOnNextLogon.VisibleIndex = 13
        Me.colChangePasswordOnNextLogon.Initialize("ChangePasswordOnNextLogon")
        '
        'colDatePasswordChanged
        '
        Me.colDatePasswordChanged.Title = "DatePasswordChanged"
        Me.colDatePasswordChanged.VisibleIndex = 14
        Me.colDatePasswordChanged.Initialize("DatePasswordChanged")
        '
        'colPasswordRenewAfter
        '
        Me.colPasswordRenewAfter.Title = "PasswordRenewAfter"
        Me.colPasswordRenewAfter.VisibleIndex = 15
        Me.colPasswordRenewAfter.Initialize("PasswordRenewAfter")
        '
        'colAccountExpiryDate
        '
        Me.colAccountExpiryDate.Title = "AccountExpiryDate"
        Me.colAccountExpiryDate.VisibleIndex = 16
        Me.colAccountExpiryDate.Initialize("AccountExpiryDate")
        '
        'colDateLastModified
        '
        Me.colDateLastModified.Title = "DateLastModified"
        Me.colDateLastModified.VisibleIndex = 17
        Me.colDateLastModified.Initialize("DateLastModified")
        '
        'colModifiedBy
        '
        Me.colModifiedBy.Title = "ModifiedBy"
        Me.colModifiedBy.VisibleIndex = 18
        Me.colModifiedBy.Initialize("ModifiedBy")
        '
        'colDateCreated
        '
        Me.colDateCreated.Title = "DateCreated"
        Me.colDateCreated.VisibleIndex = 19
        Me.colDateCreated.Initialize("DateCreated")
        '
        'colNotes
        '
        Me.colNotes.Title = "Notes"
        Me.colNotes.VisibleIndex = 20
        Me.colNotes.Initialize("Notes")
        '
        'colSysNotes
        '
        Me.colSysNotes.Title = "SysNotes"
        Me.colSysNotes.VisibleIndex = 21
        Me.colSysNotes.Initialize("SysNotes")
        '
        'colRecordTimeStamp
        '
        Me.colRecordTimeStamp.Title = "RecordTimeStamp"
        Me.colRecordTimeStamp.VisibleIndex = 22
        Me.colRecordTimeStamp.Initialize("RecordTimeStamp")
        '
        'colFields
        '
        Me.colFields.Title = "Fields"
        Me.colFields.VisibleIndex = 23
        Me.colFields.Initialize("Fields")
        '
        'colRulesWereBroken
        '
        Me.colRulesWereBroken.Title = "RulesWereBroken"
        Me.colRulesWereBroken.VisibleIndex = 24
        Me.colRulesWereBroken.Initialize("RulesWereBroken")
        '
        'colBrokenRules
        '
        Me.colBrokenRules.Title = "BrokenRules"
        Me.colBrokenRules.VisibleIndex = 25
        Me.colBrokenRules.Initialize("BrokenRules")
        '
        'dataRowTemplate1
        '
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1PasswordRaw)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1SysUserID)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1LoginName)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Password)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1PinNo)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Disabled)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1LoggedIn)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1WorkStationName)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1BuiltIn)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1DateLoggedIn)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1DateLoggedOut)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1AllowPasswordChange)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1PasswordNeverExpires)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1ChangePasswordOnNextLogon)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1DatePasswordChanged)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1PasswordRenewAfter)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1AccountExpiryDate)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1DateLastModified)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1ModifiedBy)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1DateCreated)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Notes)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1SysNotes)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1RecordTimeStamp)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Fields)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1RulesWereBroken)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1BrokenRules)
        '
        'celldataRowTemplate1PasswordRaw
        '
        Me.celldataRowTemplate1PasswordRaw.Initialize("PasswordRaw")
        '
        'celldataRowTemplate1SysUserID
        '
        Me.celldataRowTemplate1SysUserID.Initialize("SysUserID")
        '
        'celldataRowTemplate1LoginName
        '
        Me.celldataRowTemplate1LoginName.Initialize("LoginName")
        '
        'celldataRowTemplate1Password
        '
        Me.celldataRowTemplate1Password.Initialize("Password")
        '
        'celldataRowTemplate1PinNo
        '
        Me.celldataRowTemplate1PinNo.Initialize("PinNo")
        '
        'celldataRowTemplate1Disabled
        '
        Me.celldataRowTemplate1Disabled.Initialize("Disabled")
        '
        'celldataRowTemplate1LoggedIn
        '
        Me.celldataRowTemplate1LoggedIn.Initialize("LoggedIn")
        '
        'celldataRowTemplate1WorkStationName
        '
        Me.celldataRowTemplate1WorkStationName.Initialize("WorkStationName")
        '
        'celldataRowTemplate1BuiltIn
        '
        Me.celldataRowTemplate1BuiltIn.Initialize("BuiltIn")
        '
        'celldataRowTemplate1DateLoggedIn
        '
        Me.celldataRowTemplate1DateLoggedIn.Initialize("DateLoggedIn")
        '
        'celldataRowTemplate1DateLoggedOut
        '
        Me.celldataRowTemplate1DateLoggedOut.Initialize("DateLoggedOut")
        '
        'celldataRowTemplate1AllowPasswordChange
        '
        Me.celldataRowTemplate1AllowPasswordChange.Initialize("AllowPasswordChange")
        '
        'celldataRowTemplate1PasswordNeverExpires
        '
        Me.celldataRowTemplate1PasswordNeverExpires.Initialize("PasswordNeverExpires")
        '
        'celldataRowTemplate1ChangePasswordOnNextLogon
        '
        Me.celldataRowTemplate1ChangePasswordOnNextLogon.Initialize("ChangePasswordOnNextLogon")
        '
        'celldataRowTemplate1DatePasswordChanged
        '
        Me.celldataRowTemplate1DatePasswordChanged.Initialize("DatePasswordChanged")
        '
        'celldataRowTemplate1PasswordRenewAfter
        '
        Me.celldataRowTemplate1PasswordRenewAfter.Initialize("PasswordRenewAfter")
        '
        'celldataRowTemplate1AccountExpiryDate
        '
        Me.celldataRowTemplate1AccountExpiryDate.Initialize("AccountExpiryDate")
        '
        'celldataRowTemplate1DateLastModified
        '
        Me.celldataRowTemplate1DateLastModified.Initialize("DateLastModified")
        '
        'celldataRowTemplate1ModifiedBy
        '
        Me.celldataRowTemplate1ModifiedBy.Initialize("ModifiedBy")
        '
        'celldataRowTemplate1DateCreated
        '
        Me.celldataRowTemplate1DateCreated.Initialize("DateCreated")
        '
        'celldataRowTemplate1Notes
        '
        Me.celldataRowTemplate1Notes.Initialize("Notes")
        '
        'celldataRowTemplate1SysNotes
        '
        Me.celldataRowTemplate1SysNotes.Initialize("SysNotes")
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
        Me.BindingSource1.DataSource = GetType(Obtaza.Security.SysLogins)
        '
        'ColumnManagerRow1
        '
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1PasswordRaw)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1SysUserID)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1LoginName)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Password)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1PinNo)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Disabled)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1LoggedIn)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1WorkStationName)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1BuiltIn)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1DateLoggedIn)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1DateLoggedOut)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1AllowPasswordChange)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1PasswordNeverExpires)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1ChangePasswordOnNextLogon)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1DatePasswordChanged)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1PasswordRenewAfter)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1AccountExpiryDate)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1DateLastModified)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1ModifiedBy)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1DateCreated)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Notes)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1SysNotes)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1RecordTimeStamp)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Fields)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1RulesWereBroken)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1BrokenRules)
        '
        'cellColumnManagerRow1PasswordRaw
        '
        Me.cellColumnManagerRow1PasswordRaw.Initialize("PasswordRaw")
        '
        'cellColumnManagerRow1SysUserID
        '
        Me.cellColumnManagerRow1SysUserID.Initialize("SysUserID")
        '
        'cellColumnManagerRow1LoginName
        '
        Me.cellColumnManagerRow1LoginName.Initialize("LoginName")
        '
        'cellColumnManagerRow1Password
        '
        Me.cellColumnManagerRow1Password.Initialize("Password")
        '
        'cellColumnManagerRow1PinNo
        '
        Me.cellColumnManagerRow1PinNo.Initialize("PinNo")
        '
        'cellColumnManagerRow1Disabled
        '
        Me.cellColumnManagerRow1Disabled.Initialize("Disabled")
        '
        'cellColumnManagerRow1LoggedIn
        '
        Me.cellColumnManagerRow1LoggedIn.Initialize("LoggedIn")
        '
        'cellColumnManagerRow1WorkStationName
        '
        Me.cellColumnManagerRow1WorkStationName.Initialize("WorkStationName")
        '
        'cellColumnManagerRow1BuiltIn
        '
        Me.cellColumnManagerRow1BuiltIn.Initialize("BuiltIn")
        '
        'cellColumnManagerRow1DateLoggedIn
        '
        Me.cellColumnManagerRow1DateLoggedIn.Initialize("DateLoggedIn")
        '
        'cellColumnManagerRow1DateLoggedOut
        '
        Me.cellColumnManagerRow1DateLoggedOut.Initialize("DateLoggedOut")
        '
        'cellColumnManagerRow1AllowPasswordChange
        '
        Me.cellColumnManagerRow1AllowPasswordChange.Initialize("AllowPasswordChange")
        '
        'cellColumnManagerRow1PasswordNeverExpires
        '
        Me.cellColumnManagerRow1PasswordNeverExpires.Initialize("PasswordNeverExpires")
        '
        'cellColumnManagerRow1ChangePasswordOnNextLogon
        '
        Me.cellColumnManagerRow1ChangePasswordOnNextLogon.Initialize("ChangePasswordOnNextLogon")
        '
        'cellColumnManagerRow1DatePasswordChanged
        '
        Me.cellColumnManagerRow1DatePasswordChanged.Initialize("DatePasswordChanged")
        '
        'cellColumnManagerRow1PasswordRenewAfter
        '
        Me.cellColumnManagerRow1PasswordRenewAfter.Initialize("PasswordRenewAfter")
        '
        'cellColumnManagerRow1AccountExpiryDate
        '
        Me.cellColumnManagerRow1AccountExpiryDate.Initialize("AccountExpiryDate")
        '
        'cellColumnManagerRow1DateLastModified
        '
        Me.cellColumnManagerRow1DateLastModified.Initialize("DateLastModified")
        '
        'cellColumnManagerRow1ModifiedBy
        '
        Me.cellColumnManagerRow1ModifiedBy.Initialize("ModifiedBy")
        '
        'cellColumnManagerRow1DateCreated
        '
        Me.cellColumnManagerRow1DateCreated.Initialize("DateCreated")
        '
        'cellColumnManagerRow1Notes
        '
        Me.cellColumnManagerRow1Notes.Initialize("Notes")
        '
        'cellColumnManagerRow1SysNotes
        '
        Me.cellColumnManagerRow1SysNotes.Initialize("SysNotes")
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
        'ActiveUserListControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.xgrid)
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "ActiveUserListControl"
        Me.Size = New System.Drawing.Size(633, 517)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.xgrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnAmend As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnLogout As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents xgrid As Obtaza.Windows.Forms.XGrid.XGridControl
    Friend WithEvents dataRowTemplate1 As Xceed.Grid.DataRow
    Friend WithEvents ColumnManagerRow1 As Xceed.Grid.ColumnManagerRow
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents colPasswordRaw As Xceed.Grid.DataBoundColumn
    Friend WithEvents colSysUserID As Xceed.Grid.DataBoundColumn
    Friend WithEvents colLoginName As Xceed.Grid.DataBoundColumn
    Friend WithEvents colPassword As Xceed.Grid.DataBoundColumn
    Friend WithEvents colPinNo As Xceed.Grid.DataBoundColumn
    Friend WithEvents colDisabled As Xceed.Grid.DataBoundColumn
    Friend WithEvents colLoggedIn As Xceed.Grid.DataBoundColumn
    Friend WithEvents colWorkStationName As Xceed.Grid.DataBoundColumn
    Friend WithEvents colBuiltIn As Xceed.Grid.DataBoundColumn
    Friend WithEvents colDateLoggedIn As Xceed.Grid.DataBoundColumn
    Friend WithEvents colDateLoggedOut As Xceed.Grid.DataBoundColumn
    Friend WithEvents colAllowPasswordChange As Xceed.Grid.DataBoundColumn
    Friend WithEvents colPasswordNeverExpires As Xceed.Grid.DataBoundColumn
    Friend WithEvents colChangePasswordOnNextLogon As Xceed.Grid.DataBoundColumn
    Friend WithEvents colDatePasswordChanged As Xceed.Grid.DataBoundColumn
    Friend WithEvents colPasswordRenewAfter As Xceed.Grid.DataBoundColumn
    Friend WithEvents colAccountExpiryDate As Xceed.Grid.DataBoundColumn
    Friend WithEvents colDateLastModified As Xceed.Grid.DataBoundColumn
    Friend WithEvents colModifiedBy As Xceed.Grid.DataBoundColumn
    Friend WithEvents colDateCreated As Xceed.Grid.DataBoundColumn
    Friend WithEvents colNotes As Xceed.Grid.DataBoundColumn
    Friend WithEvents colSysNotes As Xceed.Grid.DataBoundColumn
    Friend WithEvents colRecordTimeStamp As Xceed.Grid.DataBoundColumn
    Friend WithEvents colFields As Xceed.Grid.DataBoundColumn
    Friend WithEvents colRulesWereBroken As Xceed.Grid.DataBoundColumn
    Friend WithEvents colBrokenRules As Xceed.Grid.DataBoundColumn
    Friend WithEvents celldataRowTemplate1PasswordRaw As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1SysUserID As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1LoginName As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Password As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1PinNo As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Disabled As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1LoggedIn As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1WorkStationName As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1BuiltIn As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1DateLoggedIn As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1DateLoggedOut As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1AllowPasswordChange As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1PasswordNeverExpires As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1ChangePasswordOnNextLogon As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1DatePasswordChanged As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1PasswordRenewAfter As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1AccountExpiryDate As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1DateLastModified As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1ModifiedBy As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1DateCreated As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Notes As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1SysNotes As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1RecordTimeStamp As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Fields As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1RulesWereBroken As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1BrokenRules As Xceed.Grid.DataCell
    Friend WithEvents cellColumnManagerRow1PasswordRaw As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1SysUserID As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1LoginName As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Password As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1PinNo As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Disabled As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1LoggedIn As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1WorkStationName As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1BuiltIn As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1DateLoggedIn As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1DateLoggedOut As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1AllowPasswordChange As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1PasswordNeverExpires As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1ChangePasswordOnNextLogon As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1DatePasswordChanged As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1PasswordRenewAfter As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1AccountExpiryDate As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1DateLastModified As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1ModifiedBy As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1DateCreated As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Notes As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1SysNotes As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1RecordTimeStamp As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Fields As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1RulesWereBroken As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1BrokenRules As Xceed.Grid.ColumnManagerCell
    Friend WithEvents btnRefresh As DevExpress.XtraEditors.SimpleButton

End Class
End Namespace
