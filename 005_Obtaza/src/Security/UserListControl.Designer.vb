Namespace Security
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserListControl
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
        Me.components = New System.ComponentModel.Container
        Me.xgrid = New Obtaza.Windows.Forms.XGrid.XGridControl
        Me.colLoginDetails = New Xceed.Grid.DataBoundColumn
        Me.colUsername = New Xceed.Grid.DataBoundColumn
        Me.colFirstName = New Xceed.Grid.DataBoundColumn
        Me.colLastName = New Xceed.Grid.DataBoundColumn
        Me.colMiddleName = New Xceed.Grid.DataBoundColumn
        Me.colShortName = New Xceed.Grid.DataBoundColumn
        Me.colDisplayName = New Xceed.Grid.DataBoundColumn
        Me.colGender = New Xceed.Grid.DataBoundColumn
        Me.colPhoneNo = New Xceed.Grid.DataBoundColumn
        Me.colMobileNo = New Xceed.Grid.DataBoundColumn
        Me.colFaxNo = New Xceed.Grid.DataBoundColumn
        Me.colWebUrl = New Xceed.Grid.DataBoundColumn
        Me.colEmailAddress = New Xceed.Grid.DataBoundColumn
        Me.colJobTitle = New Xceed.Grid.DataBoundColumn
        Me.colDepartment = New Xceed.Grid.DataBoundColumn
        Me.colCompanyName = New Xceed.Grid.DataBoundColumn
        Me.colDateCreated = New Xceed.Grid.DataBoundColumn
        Me.colCreatedBy = New Xceed.Grid.DataBoundColumn
        Me.colDateModified = New Xceed.Grid.DataBoundColumn
        Me.colModifiedBy = New Xceed.Grid.DataBoundColumn
        Me.colNotes = New Xceed.Grid.DataBoundColumn
        Me.colSysNotes = New Xceed.Grid.DataBoundColumn
        Me.colFields = New Xceed.Grid.DataBoundColumn
        Me.colRulesWereBroken = New Xceed.Grid.DataBoundColumn
        Me.colBrokenRules = New Xceed.Grid.DataBoundColumn
        Me.dataRowTemplate1 = New Xceed.Grid.DataRow
        Me.celldataRowTemplate1LoginDetails = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1Username = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1FirstName = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1LastName = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1MiddleName = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1ShortName = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1DisplayName = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1Gender = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1PhoneNo = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1MobileNo = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1FaxNo = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1WebUrl = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1EmailAddress = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1JobTitle = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1Department = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1CompanyName = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1DateCreated = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1CreatedBy = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1DateModified = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1ModifiedBy = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1Notes = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1SysNotes = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1Fields = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1RulesWereBroken = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1BrokenRules = New Xceed.Grid.DataCell
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.ColumnManagerRow1 = New Xceed.Grid.ColumnManagerRow
        Me.cellColumnManagerRow1LoginDetails = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1Username = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1FirstName = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1LastName = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1MiddleName = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1ShortName = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1DisplayName = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1Gender = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1PhoneNo = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1MobileNo = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1FaxNo = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1WebUrl = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1EmailAddress = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1JobTitle = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1Department = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1CompanyName = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1DateCreated = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1CreatedBy = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1DateModified = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1ModifiedBy = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1Notes = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1SysNotes = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1Fields = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1RulesWereBroken = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1BrokenRules = New Xceed.Grid.ColumnManagerCell
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.btnView = New DevExpress.XtraEditors.SimpleButton
        Me.btnAdd = New DevExpress.XtraEditors.SimpleButton
        Me.colSysUserID = New Xceed.Grid.DataBoundColumn
        Me.cellColumnManagerRow1SysUserID = New Xceed.Grid.ColumnManagerCell
        Me.celldataRowTemplate1SysUserID = New Xceed.Grid.DataCell
        Me.colDateOfBirth = New Xceed.Grid.DataBoundColumn
        Me.cellColumnManagerRow1DateOfBirth = New Xceed.Grid.ColumnManagerCell
        Me.celldataRowTemplate1DateOfBirth = New Xceed.Grid.DataCell
        Me.colManagerID = New Xceed.Grid.DataBoundColumn
        Me.cellColumnManagerRow1ManagerID = New Xceed.Grid.ColumnManagerCell
        Me.celldataRowTemplate1ManagerID = New Xceed.Grid.DataCell
        Me.colRecordTimeStamp = New Xceed.Grid.DataBoundColumn
        Me.cellColumnManagerRow1RecordTimeStamp = New Xceed.Grid.ColumnManagerCell
        Me.celldataRowTemplate1RecordTimeStamp = New Xceed.Grid.DataCell
        CType(Me.xgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'xgrid
        '
        Me.xgrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.xgrid.Columns.Add(Me.colLoginDetails)
        Me.xgrid.Columns.Add(Me.colUsername)
        Me.xgrid.Columns.Add(Me.colFirstName)
        Me.xgrid.Columns.Add(Me.colLastName)
        Me.xgrid.Columns.Add(Me.colMiddleName)
        Me.xgrid.Columns.Add(Me.colShortName)
        Me.xgrid.Columns.Add(Me.colDisplayName)
        Me.xgrid.Columns.Add(Me.colGender)
        Me.xgrid.Columns.Add(Me.colPhoneNo)
        Me.xgrid.Columns.Add(Me.colMobileNo)
        Me.xgrid.Columns.Add(Me.colFaxNo)
        Me.xgrid.Columns.Add(Me.colWebUrl)
        Me.xgrid.Columns.Add(Me.colEmailAddress)
        Me.xgrid.Columns.Add(Me.colJobTitle)
        Me.xgrid.Columns.Add(Me.colDepartment)
        Me.xgrid.Columns.Add(Me.colCompanyName)
        Me.xgrid.Columns.Add(Me.colDateCreated)
        Me.xgrid.Columns.Add(Me.colCreatedBy)
        Me.xgrid.Columns.Add(Me.colDateModified)
        Me.xgrid.Columns.Add(Me.colModifiedBy)
        Me.xgrid.Columns.Add(Me.colNotes)
        Me.xgrid.Columns.Add(Me.colSysNotes)
        Me.xgrid.Columns.Add(Me.colFields)
        Me.xgrid.Columns.Add(Me.colRulesWereBroken)
        Me.xgrid.Columns.Add(Me.colBrokenRules)
        Me.xgrid.Columns.Add(Me.colSysUserID)
        Me.xgrid.Columns.Add(Me.colDateOfBirth)
        Me.xgrid.Columns.Add(Me.colManagerID)
        Me.xgrid.Columns.Add(Me.colRecordTimeStamp)
        Me.xgrid.DataRowTemplate = Me.dataRowTemplate1
        Me.xgrid.DataSource = Me.BindingSource1
        Me.xgrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xgrid.FixedHeaderRows.Add(Me.ColumnManagerRow1)
        Me.xgrid.InsertionRow = Nothing
        Me.xgrid.Location = New System.Drawing.Point(0, 0)
        Me.xgrid.Name = "xgrid"
        Me.xgrid.Size = New System.Drawing.Size(599, 377)
        Me.xgrid.TabIndex = 0
        '
        'colLoginDetails
        '
        Me.colLoginDetails.Title = "LoginDetails"
        Me.colLoginDetails.VisibleIndex = 0
        Me.colLoginDetails.Initialize("LoginDetails")
        '
        'colUsername
        '
        Me.colUsername.Title = "Username"
        Me.colUsername.VisibleIndex = 1
        Me.colUsername.Initialize("Username")
        '
        'colFirstName
        '
        Me.colFirstName.Title = "FirstName"
        Me.colFirstName.VisibleIndex = 2
        Me.colFirstName.Initialize("FirstName")
        '
        'colLastName
        '
        Me.colLastName.Title = "LastName"
        Me.colLastName.VisibleIndex = 3
        Me.colLastName.Initialize("LastName")
        '
        'colMiddleName
        '
        Me.colMiddleName.Title = "MiddleName"
        Me.colMiddleName.VisibleIndex = 4
        Me.colMiddleName.Initialize("MiddleName")
        '
        'colShortName
        '
        Me.colShortName.Title = "ShortName"
        Me.colShortName.VisibleIndex = 5
        Me.colShortName.Initialize("ShortName")
        '
        'colDisplayName
        '
        Me.colDisplayName.Title = "DisplayName"
        Me.colDisplayName.VisibleIndex = 6
        Me.colDisplayName.Initialize("DisplayName")
        '
        'colGender
        '
        Me.colGender.Title = "Gender"
        Me.colGender.VisibleIndex = 7
        Me.colGender.Initialize("Gender")
        '
        'colPhoneNo
        '
        Me.colPhoneNo.Title = "PhoneNo"
        Me.colPhoneNo.VisibleIndex = 8
        Me.colPhoneNo.Initialize("PhoneNo")
        '
        'colMobileNo
        '
        Me.colMobileNo.Title = "MobileNo"
        Me.colMobileNo.VisibleIndex = 9
        Me.colMobileNo.Initialize("MobileNo")
        '
        'colFaxNo
        '
        Me.colFaxNo.Title = "FaxNo"
        Me.colFaxNo.VisibleIndex = 10
        Me.colFaxNo.Initialize("FaxNo")
        '
        'colWebUrl
        '
        Me.colWebUrl.Title = "WebUrl"
        Me.colWebUrl.VisibleIndex = 11
        Me.colWebUrl.Initialize("WebUrl")
        '
        'colEmailAddress
        '
        Me.colEmailAddress.Title = "EmailAddress"
        Me.colEmailAddress.VisibleIndex = 12
        Me.colEmailAddress.Initialize("EmailAddress")
        '
        'colJobTitle
        '
        Me.colJobTitle.Title = "JobTitle"
        Me.colJobTitle.VisibleIndex = 13
        Me.colJobTitle.Initialize("JobTitle")
        '
        'colDepartment
        '
        Me.colDepartment.Title = "Department"
        Me.colDepartment.VisibleIndex = 14
        Me.colDepartment.Initialize("Department")
        '
        'colCompanyName
        '
        Me.colCompanyName.Title = "CompanyName"
        Me.colCompanyName.VisibleIndex = 15
        Me.colCompanyName.Initialize("CompanyName")
        '
        'colDateCreated
        '
        Me.colDateCreated.Title = "DateCreated"
        Me.colDateCreated.VisibleIndex = 16
        Me.colDateCreated.Initialize("DateCreated")
        '
        'colCreatedBy
        '
        Me.colCreatedBy.Title = "CreatedBy"
        Me.colCreatedBy.VisibleIndex = 17
        Me.colCreatedBy.Initialize("CreatedBy")
        '
        'colDateModified
        '
        Me.colDateModified.Title = "DateModified"
        Me.colDateModified.VisibleIndex = 18
        Me.colDateModified.Initialize("DateModified")
        '
        'colModifiedBy
        '
        Me.colModifiedBy.Title = "ModifiedBy"
        Me.colModifiedBy.VisibleIndex = 19
        Me.colModifiedBy.Initialize("ModifiedBy")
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
        'colFields
        '
        Me.colFields.Title = "Fields"
        Me.colFields.VisibleIndex = 22
        Me.colFields.Initialize("Fields")
        '
        'colRulesWereBroken
        '
        Me.colRulesWereBroken.Title = "RulesWereBroken"
        Me.colRulesWereBroken.VisibleIndex = 23
        Me.colRulesWereBroken.Initialize("RulesWereBroken")
        '
        'colBrokenRules
        '
        Me.colBrokenRules.Title = "BrokenRules"
        Me.colBrokenRules.VisibleIndex = 24
        Me.colBrokenRules.Initialize("BrokenRules")
        '
        'dataRowTemplate1
        '
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1LoginDetails)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Username)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1FirstName)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1LastName)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1MiddleName)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1ShortName)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1DisplayName)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Gender)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1PhoneNo)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1MobileNo)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1FaxNo)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1WebUrl)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1EmailAddress)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1JobTitle)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Department)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1CompanyName)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1DateCreated)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1CreatedBy)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1DateModified)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1ModifiedBy)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Notes)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1SysNotes)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Fields)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1RulesWereBroken)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1BrokenRules)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1SysUserID)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1DateOfBirth)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1ManagerID)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1RecordTimeStamp)
        Me.celldataRowTemplate1LoginDetails.Initialize("LoginDetails")
        Me.celldataRowTemplate1Username.Initialize("Username")
        Me.celldataRowTemplate1FirstName.Initialize("FirstName")
        Me.celldataRowTemplate1LastName.Initialize("LastName")
        Me.celldataRowTemplate1MiddleName.Initialize("MiddleName")
        Me.celldataRowTemplate1ShortName.Initialize("ShortName")
        Me.celldataRowTemplate1DisplayName.Initialize("DisplayName")
        Me.celldataRowTemplate1Gender.Initialize("Gender")
        Me.celldataRowTemplate1PhoneNo.Initialize("PhoneNo")
        Me.celldataRowTemplate1MobileNo.Initialize("MobileNo")
        Me.celldataRowTemplate1FaxNo.Initialize("FaxNo")
        Me.celldataRowTemplate1WebUrl.Initialize("WebUrl")
        Me.celldataRowTemplate1EmailAddress.Initialize("EmailAddress")
        Me.celldataRowTemplate1JobTitle.Initialize("JobTitle")
        Me.celldataRowTemplate1Department.Initialize("Department")
        Me.celldataRowTemplate1CompanyName.Initialize("CompanyName")
        Me.celldataRowTemplate1DateCreated.Initialize("DateCreated")
        Me.celldataRowTemplate1CreatedBy.Initialize("CreatedBy")
        Me.celldataRowTemplate1DateModified.Initialize("DateModified")
        Me.celldataRowTemplate1ModifiedBy.Initialize("ModifiedBy")
        Me.celldataRowTemplate1Notes.Initialize("Notes")
        Me.celldataRowTemplate1SysNotes.Initialize("SysNotes")
        Me.celldataRowTemplate1Fields.Initialize("Fields")
        Me.celldataRowTemplate1RulesWereBroken.Initialize("RulesWereBroken")
        Me.celldataRowTemplate1BrokenRules.Initialize("BrokenRules")
        '
        'BindingSource1
        '
        Me.BindingSource1.DataSource = GetType(SysUsers)
        '
        'ColumnManagerRow1
        '
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1LoginDetails)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Username)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1FirstName)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1LastName)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1MiddleName)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1ShortName)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1DisplayName)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Gender)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1PhoneNo)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1MobileNo)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1FaxNo)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1WebUrl)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1EmailAddress)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1JobTitle)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Department)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1CompanyName)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1DateCreated)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1CreatedBy)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1DateModified)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1ModifiedBy)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Notes)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1SysNotes)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Fields)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1RulesWereBroken)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1BrokenRules)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1SysUserID)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1DateOfBirth)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1ManagerID)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1RecordTimeStamp)
        Me.cellColumnManagerRow1LoginDetails.Initialize("LoginDetails")
        Me.cellColumnManagerRow1Username.Initialize("Username")
        Me.cellColumnManagerRow1FirstName.Initialize("FirstName")
        Me.cellColumnManagerRow1LastName.Initialize("LastName")
        Me.cellColumnManagerRow1MiddleName.Initialize("MiddleName")
        Me.cellColumnManagerRow1ShortName.Initialize("ShortName")
        Me.cellColumnManagerRow1DisplayName.Initialize("DisplayName")
        Me.cellColumnManagerRow1Gender.Initialize("Gender")
        Me.cellColumnManagerRow1PhoneNo.Initialize("PhoneNo")
        Me.cellColumnManagerRow1MobileNo.Initialize("MobileNo")
        Me.cellColumnManagerRow1FaxNo.Initialize("FaxNo")
        Me.cellColumnManagerRow1WebUrl.Initialize("WebUrl")
        Me.cellColumnManagerRow1EmailAddress.Initialize("EmailAddress")
        Me.cellColumnManagerRow1JobTitle.Initialize("JobTitle")
        Me.cellColumnManagerRow1Department.Initialize("Department")
        Me.cellColumnManagerRow1CompanyName.Initialize("CompanyName")
        Me.cellColumnManagerRow1DateCreated.Initialize("DateCreated")
        Me.cellColumnManagerRow1CreatedBy.Initialize("CreatedBy")
        Me.cellColumnManagerRow1DateModified.Initialize("DateModified")
        Me.cellColumnManagerRow1ModifiedBy.Initialize("ModifiedBy")
        Me.cellColumnManagerRow1Notes.Initialize("Notes")
        Me.cellColumnManagerRow1SysNotes.Initialize("SysNotes")
        Me.cellColumnManagerRow1Fields.Initialize("Fields")
        Me.cellColumnManagerRow1RulesWereBroken.Initialize("RulesWereBroken")
        Me.cellColumnManagerRow1BrokenRules.Initialize("BrokenRules")
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.btnView)
        Me.PanelControl1.Controls.Add(Me.btnAdd)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl1.Location = New System.Drawing.Point(0, 377)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(599, 33)
        Me.PanelControl1.TabIndex = 1
        '
        'btnView
        '
        Me.btnView.Location = New System.Drawing.Point(5, 5)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(75, 23)
        Me.btnView.TabIndex = 3
        Me.btnView.Text = "View Detail"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(86, 5)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "Add User"
        '
        'colSysUserID
        '
        Me.colSysUserID.Title = "SysUserID"
        Me.colSysUserID.VisibleIndex = 25
        Me.colSysUserID.Initialize("SysUserID")
        '
        'cellColumnManagerRow1SysUserID
        '
        Me.cellColumnManagerRow1SysUserID.Initialize("SysUserID")
        '
        'celldataRowTemplate1SysUserID
        '
        Me.celldataRowTemplate1SysUserID.Initialize("SysUserID")
        '
        'colDateOfBirth
        '
        Me.colDateOfBirth.Title = "DateOfBirth"
        Me.colDateOfBirth.VisibleIndex = 26
        Me.colDateOfBirth.Initialize("DateOfBirth")
        '
        'cellColumnManagerRow1DateOfBirth
        '
        Me.cellColumnManagerRow1DateOfBirth.Initialize("DateOfBirth")
        '
        'celldataRowTemplate1DateOfBirth
        '
        Me.celldataRowTemplate1DateOfBirth.Initialize("DateOfBirth")
        '
        'colManagerID
        '
        Me.colManagerID.Title = "ManagerID"
        Me.colManagerID.VisibleIndex = 27
        Me.colManagerID.Initialize("ManagerID")
        '
        'cellColumnManagerRow1ManagerID
        '
        Me.cellColumnManagerRow1ManagerID.Initialize("ManagerID")
        '
        'celldataRowTemplate1ManagerID
        '
        Me.celldataRowTemplate1ManagerID.Initialize("ManagerID")
        '
        'colRecordTimeStamp
        '
        Me.colRecordTimeStamp.Title = "RecordTimeStamp"
        Me.colRecordTimeStamp.VisibleIndex = 28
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
        'UserListControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.xgrid)
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "UserListControl"
        Me.Size = New System.Drawing.Size(599, 410)
        CType(Me.xgrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents xgrid As Obtaza.Windows.Forms.XGrid.XGridControl
    Friend WithEvents dataRowTemplate1 As Xceed.Grid.DataRow
    Friend WithEvents ColumnManagerRow1 As Xceed.Grid.ColumnManagerRow
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents colLoginDetails As Xceed.Grid.DataBoundColumn
    Friend WithEvents colUsername As Xceed.Grid.DataBoundColumn
    Friend WithEvents colFirstName As Xceed.Grid.DataBoundColumn
    Friend WithEvents colLastName As Xceed.Grid.DataBoundColumn
    Friend WithEvents colMiddleName As Xceed.Grid.DataBoundColumn
    Friend WithEvents colShortName As Xceed.Grid.DataBoundColumn
    Friend WithEvents colDisplayName As Xceed.Grid.DataBoundColumn
    Friend WithEvents colGender As Xceed.Grid.DataBoundColumn
    Friend WithEvents colPhoneNo As Xceed.Grid.DataBoundColumn
    Friend WithEvents colMobileNo As Xceed.Grid.DataBoundColumn
    Friend WithEvents colFaxNo As Xceed.Grid.DataBoundColumn
    Friend WithEvents colWebUrl As Xceed.Grid.DataBoundColumn
    Friend WithEvents colEmailAddress As Xceed.Grid.DataBoundColumn
    Friend WithEvents colJobTitle As Xceed.Grid.DataBoundColumn
    Friend WithEvents colDepartment As Xceed.Grid.DataBoundColumn
    Friend WithEvents colCompanyName As Xceed.Grid.DataBoundColumn
    Friend WithEvents colDateCreated As Xceed.Grid.DataBoundColumn
    Friend WithEvents colCreatedBy As Xceed.Grid.DataBoundColumn
    Friend WithEvents colDateModified As Xceed.Grid.DataBoundColumn
    Friend WithEvents colModifiedBy As Xceed.Grid.DataBoundColumn
    Friend WithEvents colNotes As Xceed.Grid.DataBoundColumn
    Friend WithEvents colSysNotes As Xceed.Grid.DataBoundColumn
    Friend WithEvents colFields As Xceed.Grid.DataBoundColumn
    Friend WithEvents colRulesWereBroken As Xceed.Grid.DataBoundColumn
    Friend WithEvents colBrokenRules As Xceed.Grid.DataBoundColumn
    Friend WithEvents celldataRowTemplate1LoginDetails As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Username As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1FirstName As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1LastName As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1MiddleName As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1ShortName As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1DisplayName As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Gender As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1PhoneNo As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1MobileNo As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1FaxNo As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1WebUrl As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1EmailAddress As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1JobTitle As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Department As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1CompanyName As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1DateCreated As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1CreatedBy As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1DateModified As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1ModifiedBy As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Notes As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1SysNotes As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Fields As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1RulesWereBroken As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1BrokenRules As Xceed.Grid.DataCell
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents cellColumnManagerRow1LoginDetails As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Username As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1FirstName As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1LastName As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1MiddleName As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1ShortName As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1DisplayName As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Gender As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1PhoneNo As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1MobileNo As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1FaxNo As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1WebUrl As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1EmailAddress As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1JobTitle As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Department As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1CompanyName As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1DateCreated As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1CreatedBy As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1DateModified As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1ModifiedBy As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Notes As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1SysNotes As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Fields As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1RulesWereBroken As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1BrokenRules As Xceed.Grid.ColumnManagerCell
    Friend WithEvents btnView As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents colSysUserID As Xceed.Grid.DataBoundColumn
    Friend WithEvents colDateOfBirth As Xceed.Grid.DataBoundColumn
    Friend WithEvents colManagerID As Xceed.Grid.DataBoundColumn
    Friend WithEvents colRecordTimeStamp As Xceed.Grid.DataBoundColumn
    Friend WithEvents celldataRowTemplate1SysUserID As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1DateOfBirth As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1ManagerID As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1RecordTimeStamp As Xceed.Grid.DataCell
    Friend WithEvents cellColumnManagerRow1SysUserID As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1DateOfBirth As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1ManagerID As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1RecordTimeStamp As Xceed.Grid.ColumnManagerCell

End Class
End Namespace
