-- Database of the Obtaza library (security console, event log, field settings, scheduled programs, mail
-- services): every table it reads or writes, every stored procedure it calls (parameters in the order the
-- code sends them) and the rows a first start needs. Plain T-SQL; run it once on an empty database.

CREATE TABLE SysUser (
  SysUserId int IDENTITY(1,1) PRIMARY KEY, Username varchar(30) NOT NULL, FirstName varchar(50) NOT NULL,
  LastName varchar(50) NOT NULL, MiddleName varchar(50), ShortName varchar(20), DisplayName varchar(50),
  Description varchar(100), Gender varchar(1), PhoneNo varchar(30), MobileNo varchar(30), FaxNo varchar(30),
  WebUrl varchar(100), EmailAddress varchar(60), JobTitle varchar(60), Department varchar(50),
  CompanyName varchar(50), ManagerId int, DateCreated datetime, CreatedBy varchar(30), DateModified datetime,
  ModifiedBy varchar(30), Notes varchar(100), SysNotes varchar(100));

CREATE TABLE SysLogin (
  SysUserID bigint NOT NULL PRIMARY KEY, LoginName varchar(30) NOT NULL, Password varchar(50), PinNo varchar(15),
  Disabled bit, LoggedIn bit, WorkStationName varchar(50), BuiltIn bit, DateLoggedIn datetime,
  DateLoggedOut datetime, AllowPasswordChange bit, PasswordNeverExpires bit, ChangePasswordOnNextLogon bit,
  DatePasswordChanged datetime, PasswordRenewAfter int, AccountExpiryDate datetime, DateLastModified datetime,
  ModifiedBy varchar(30), DateCreated datetime, Notes varchar(255), SysNotes varchar(255), RecordTimeStamp datetime);

CREATE TABLE SysRole (
  SysRoleID int IDENTITY(1,1) PRIMARY KEY, RoleName varchar(30) NOT NULL, Description varchar(100), BuiltIn bit,
  Enabled bit, DateCreated datetime, CreatedBy varchar(30), RecordTimeStamp datetime);

CREATE TABLE SysUserRole (
  SysUserID int NOT NULL, SysRoleID int NOT NULL, BuiltIn bit, DateAdded datetime, LoginName varchar(30),
  RecordTimeStamp datetime, PRIMARY KEY (SysUserID, SysRoleID));

CREATE TABLE SysMenuGroup (
  SysMenuGroupNo int NOT NULL PRIMARY KEY, MenuName varchar(30), MenuText varchar(50), ToolTipText varchar(100),
  OrderNo int, ImageIndex int);

CREATE TABLE SysMenuGroupItem (
  SysMenuGroupNo int NOT NULL, SysMenuGroupItemNo int NOT NULL, MenuName varchar(30), MenuText varchar(50),
  ToolTipText varchar(100), OrderNo int, MenuLevel int, ImageIndex int, PRIMARY KEY (SysMenuGroupNo, SysMenuGroupItemNo));

CREATE TABLE SysRoleMenuGroup (
  SysRoleId int NOT NULL, SysMenuGroupNo int NOT NULL, AddedBy varchar(30), DateAdded datetime,
  PRIMARY KEY (SysRoleId, SysMenuGroupNo));

CREATE TABLE SysRoleMenuGroupItem (
  SysRoleId int NOT NULL, SysMenuGroupNo int NOT NULL, SysMenuGroupItemNo int NOT NULL, AddedBy varchar(30),
  DateAdded datetime, PRIMARY KEY (SysRoleId, SysMenuGroupNo, SysMenuGroupItemNo));

CREATE TABLE SysRoleMenuItem (
  SysRoleId int NOT NULL, SysMenuGroupNo int NOT NULL, SysMenuItemNo int NOT NULL,
  PRIMARY KEY (SysRoleId, SysMenuGroupNo, SysMenuItemNo));

CREATE TABLE SysCompany (
  SysCompanyID int IDENTITY(1,1) PRIMARY KEY, CompanyName varchar(50) NOT NULL, Password varchar(30), IsEnabled bit,
  IsConfigured bit, AddressLine1 varchar(50), AddressLine2 varchar(50), AddressLine3 varchar(50),
  AddressLine4 varchar(50), PhoneNo varchar(50), FaxNo varchar(50), Email varchar(50), WebUrl varchar(50),
  RecordTimeStamp datetime);

CREATE TABLE SysInfo (
  SystemId int NOT NULL PRIMARY KEY, ProductName varchar(50), RegisteredCompanyName varchar(50),
  RegisteredUserName varchar(30), ProductDescription varchar(255), MinorVersion int, MajorVersion int,
  BuildVersion int, DateLastUpdated datetime, ErrorReporting bit, SupportEmailAddress varchar(50), IsOffline bit,
  Message varchar(255), InstanceCounter int, Notes varchar(50));

CREATE TABLE SysEventEntry (
  SysEventID int IDENTITY(1,1) PRIMARY KEY, EventType varchar(20) NOT NULL, EventDate datetime NOT NULL,
  Source varchar(50) NOT NULL, ProcessName varchar(50), UserName varchar(30), ComputerName varchar(50),
  Description varchar(8000), TechnicalInfo varchar(8000), CustomInfo1 varchar(50), CustomInfo2 varchar(50),
  CustomInfo3 varchar(50), CustomInfo4 varchar(50), IsReported bit, DateReported datetime, ReportedBy varchar(30),
  DateViewed datetime, LastViewedBy varchar(30), ScreenState image, RecordTimeStamp datetime);

CREATE TABLE SysFieldSetting (
  SysFieldSettingID bigint IDENTITY(1,1) PRIMARY KEY, TableName varchar(30) NOT NULL, FieldName varchar(30) NOT NULL,
  UserLabel varchar(50), PreferredWidth int, VisibleIndex int, RecordTimeStamp datetime);

CREATE TABLE SysProgram (
  SysProgramID int IDENTITY(1,1) PRIMARY KEY, SysProgramName varchar(30) NOT NULL, ProgramDescription varchar(200),
  ExecutablePath varchar(200), LogDir varchar(250), ScheduleInfo varchar(100), LastRunTime datetime,
  LastRunStatus varchar(50), NextRunTime datetime, Creator varchar(15), IsErrorReporting bit, IsConfigured bit,
  Message varchar(255), RecordTimeStamp datetime);

CREATE TABLE AvMailService (
  MailServiceID int IDENTITY(1,1) PRIMARY KEY, ServiceName varchar(50) NOT NULL, DomainName varchar(50),
  ServerName varchar(50), UseNetworkCredential bit, UserName varchar(30), Password varchar(100), PortNumber int,
  DeliveryMethod int, PickUpLocation varchar(200), SSLEnabled bit, IsEnabled bit, FromAddress varchar(300),
  ToAddresss varchar(300), CcAddress varchar(300), SubjectTemplate varchar(200), BodyTemplate varchar(max),
  IsHtmlBody bit, LoginName varchar(30), RecordTimeStamp datetime);
GO

-- Users
CREATE PROCEDURE sysuser_SelectAll AS SELECT * FROM SysUser;
GO
CREATE PROCEDURE sysuser_SelectByDbKey @SysUserId int AS SELECT * FROM SysUser WHERE SysUserId = @SysUserId;
GO
CREATE PROCEDURE sysuser_DeleteByDbKey @SysUserId int AS DELETE FROM SysUser WHERE SysUserId = @SysUserId;
GO
CREATE PROCEDURE sysuser_Insert @Username varchar(30), @FirstName varchar(50), @LastName varchar(50),
  @MiddleName varchar(50), @ShortName varchar(20), @DisplayName varchar(50), @Description varchar(100),
  @Gender varchar(1), @PhoneNo varchar(30), @MobileNo varchar(30), @FaxNo varchar(30), @WebUrl varchar(100),
  @EmailAddress varchar(60), @JobTitle varchar(60), @Department varchar(50), @CompanyName varchar(50),
  @ManagerId int, @DateCreated datetime, @CreatedBy varchar(30), @DateModified datetime, @ModifiedBy varchar(30),
  @Notes varchar(100), @SysNotes varchar(100)
AS
BEGIN
  INSERT INTO SysUser (Username, FirstName, LastName, MiddleName, ShortName, DisplayName, Description, Gender,
    PhoneNo, MobileNo, FaxNo, WebUrl, EmailAddress, JobTitle, Department, CompanyName, ManagerId, DateCreated,
    CreatedBy, DateModified, ModifiedBy, Notes, SysNotes)
  VALUES (@Username, @FirstName, @LastName, @MiddleName, @ShortName, @DisplayName, @Description, @Gender,
    @PhoneNo, @MobileNo, @FaxNo, @WebUrl, @EmailAddress, @JobTitle, @Department, @CompanyName, @ManagerId,
    @DateCreated, @CreatedBy, @DateModified, @ModifiedBy, @Notes, @SysNotes);
  RETURN SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE sysuser_Update @SysUserId int, @Username varchar(30), @FirstName varchar(50), @LastName varchar(50),
  @MiddleName varchar(50), @ShortName varchar(20), @DisplayName varchar(50), @Description varchar(100),
  @Gender varchar(1), @PhoneNo varchar(30), @MobileNo varchar(30), @FaxNo varchar(30), @WebUrl varchar(100),
  @EmailAddress varchar(60), @JobTitle varchar(60), @Department varchar(50), @CompanyName varchar(50),
  @ManagerId int, @DateCreated datetime, @CreatedBy varchar(30), @DateModified datetime, @ModifiedBy varchar(30),
  @Notes varchar(100), @SysNotes varchar(100)
AS
UPDATE SysUser SET Username = @Username, FirstName = @FirstName, LastName = @LastName, MiddleName = @MiddleName,
  ShortName = @ShortName, DisplayName = @DisplayName, Description = @Description, Gender = @Gender,
  PhoneNo = @PhoneNo, MobileNo = @MobileNo, FaxNo = @FaxNo, WebUrl = @WebUrl, EmailAddress = @EmailAddress,
  JobTitle = @JobTitle, Department = @Department, CompanyName = @CompanyName, ManagerId = @ManagerId,
  DateCreated = @DateCreated, CreatedBy = @CreatedBy, DateModified = @DateModified, ModifiedBy = @ModifiedBy,
  Notes = @Notes, SysNotes = @SysNotes
WHERE SysUserId = @SysUserId;
GO
-- The menu groups and items granted to any role of a user
CREATE PROCEDURE sysuser_SelectMenuGroup @UserId int AS
SELECT g.*, m.MenuName, m.MenuText, m.ToolTipText, m.OrderNo, m.ImageIndex
FROM SysRoleMenuGroup g INNER JOIN SysMenuGroup m ON m.SysMenuGroupNo = g.SysMenuGroupNo
  INNER JOIN SysUserRole u ON u.SysRoleID = g.SysRoleId
WHERE u.SysUserID = @UserId ORDER BY m.OrderNo;
GO
CREATE PROCEDURE sysuser_SelectMenuGroupItem @UserId int, @MenuGroupNo int AS
SELECT i.*, m.MenuName, m.MenuText, m.ToolTipText, m.OrderNo, m.MenuLevel, m.ImageIndex
FROM SysRoleMenuGroupItem i INNER JOIN SysMenuGroupItem m
  ON m.SysMenuGroupNo = i.SysMenuGroupNo AND m.SysMenuGroupItemNo = i.SysMenuGroupItemNo
  INNER JOIN SysUserRole u ON u.SysRoleID = i.SysRoleId
WHERE u.SysUserID = @UserId AND i.SysMenuGroupNo = @MenuGroupNo ORDER BY m.OrderNo;
GO

-- Logins
CREATE PROCEDURE syslogin_SelectAll AS SELECT * FROM SysLogin;
GO
CREATE PROCEDURE syslogin_SelectByDbKey @SysUserID bigint AS SELECT * FROM SysLogin WHERE SysUserID = @SysUserID;
GO
CREATE PROCEDURE syslogin_DeleteByDbKey @SysUserID bigint AS DELETE FROM SysLogin WHERE SysUserID = @SysUserID;
GO
CREATE PROCEDURE syslogin_SelectByName @LoginName varchar(30) AS SELECT * FROM SysLogin WHERE LoginName = @LoginName;
GO
CREATE PROCEDURE syslogin_SelectAllLoggedInUsers AS SELECT * FROM SysLogin WHERE LoggedIn = 1;
GO
CREATE PROCEDURE syslogin_Insert @SysUserID bigint, @LoginName varchar(30), @Password varchar(50), @PinNo varchar(15),
  @Disabled bit, @LoggedIn bit, @WorkStationName varchar(50), @BuiltIn bit, @DateLoggedIn datetime,
  @DateLoggedOut datetime, @AllowPasswordChange bit, @PasswordNeverExpires bit, @ChangePasswordOnNextLogon bit,
  @DatePasswordChanged datetime, @PasswordRenewAfter int, @AccountExpiryDate datetime, @DateLastModified datetime,
  @ModifiedBy varchar(30), @DateCreated datetime, @Notes varchar(255), @SysNotes varchar(255), @RecordTimeStamp datetime
AS
INSERT INTO SysLogin (SysUserID, LoginName, Password, PinNo, Disabled, LoggedIn, WorkStationName, BuiltIn,
  DateLoggedIn, DateLoggedOut, AllowPasswordChange, PasswordNeverExpires, ChangePasswordOnNextLogon,
  DatePasswordChanged, PasswordRenewAfter, AccountExpiryDate, DateLastModified, ModifiedBy, DateCreated, Notes,
  SysNotes, RecordTimeStamp)
VALUES (@SysUserID, @LoginName, @Password, @PinNo, @Disabled, @LoggedIn, @WorkStationName, @BuiltIn, @DateLoggedIn,
  @DateLoggedOut, @AllowPasswordChange, @PasswordNeverExpires, @ChangePasswordOnNextLogon, @DatePasswordChanged,
  @PasswordRenewAfter, @AccountExpiryDate, @DateLastModified, @ModifiedBy, @DateCreated, @Notes, @SysNotes,
  @RecordTimeStamp);
GO
CREATE PROCEDURE syslogin_Update @SysUserID bigint, @LoginName varchar(30), @Password varchar(50), @PinNo varchar(15),
  @Disabled bit, @LoggedIn bit, @WorkStationName varchar(50), @BuiltIn bit, @DateLoggedIn datetime,
  @DateLoggedOut datetime, @AllowPasswordChange bit, @PasswordNeverExpires bit, @ChangePasswordOnNextLogon bit,
  @DatePasswordChanged datetime, @PasswordRenewAfter int, @AccountExpiryDate datetime, @DateLastModified datetime,
  @ModifiedBy varchar(30), @DateCreated datetime, @Notes varchar(255), @SysNotes varchar(255)
AS
UPDATE SysLogin SET LoginName = @LoginName, Password = @Password, PinNo = @PinNo, Disabled = @Disabled,
  LoggedIn = @LoggedIn, WorkStationName = @WorkStationName, BuiltIn = @BuiltIn, DateLoggedIn = @DateLoggedIn,
  DateLoggedOut = @DateLoggedOut, AllowPasswordChange = @AllowPasswordChange,
  PasswordNeverExpires = @PasswordNeverExpires, ChangePasswordOnNextLogon = @ChangePasswordOnNextLogon,
  DatePasswordChanged = @DatePasswordChanged, PasswordRenewAfter = @PasswordRenewAfter,
  AccountExpiryDate = @AccountExpiryDate, DateLastModified = @DateLastModified, ModifiedBy = @ModifiedBy,
  DateCreated = @DateCreated, Notes = @Notes, SysNotes = @SysNotes, RecordTimeStamp = GETDATE()
WHERE SysUserID = @SysUserID;
GO
CREATE PROCEDURE syslogin_EnableAccount @UserId int, @ModifiedBy varchar(30) AS
UPDATE SysLogin SET Disabled = 0, ModifiedBy = @ModifiedBy, DateLastModified = GETDATE() WHERE SysUserID = @UserId;
GO
CREATE PROCEDURE syslogin_DisableAccount @UserId int, @ModifiedBy varchar(30), @Notes varchar(255) AS
UPDATE SysLogin SET Disabled = 1, ModifiedBy = @ModifiedBy, Notes = @Notes, DateLastModified = GETDATE()
WHERE SysUserID = @UserId;
GO
CREATE PROCEDURE syslogin_ChangePassword @UserId int, @ModifiedBy varchar(30), @PassChars varchar(50) AS
UPDATE SysLogin SET Password = @PassChars, ChangePasswordOnNextLogon = 0, DatePasswordChanged = GETDATE(),
  ModifiedBy = @ModifiedBy, DateLastModified = GETDATE()
WHERE SysUserID = @UserId;
GO
CREATE PROCEDURE syslogin_LoginUser @WorkStationId varchar(50), @UserId int AS
UPDATE SysLogin SET LoggedIn = 1, WorkStationName = @WorkStationId, DateLoggedIn = GETDATE() WHERE SysUserID = @UserId;
GO
CREATE PROCEDURE syslogin_LogOutUser @UserId int AS
UPDATE SysLogin SET LoggedIn = 0, DateLoggedOut = GETDATE() WHERE SysUserID = @UserId;
GO

-- Roles
CREATE PROCEDURE sysrole_SelectAll AS SELECT * FROM SysRole;
GO
CREATE PROCEDURE sysrole_SelectByDbKey @SysRoleID int AS SELECT * FROM SysRole WHERE SysRoleID = @SysRoleID;
GO
CREATE PROCEDURE sysrole_DeleteByDbKey @SysRoleID int AS DELETE FROM SysRole WHERE SysRoleID = @SysRoleID;
GO
CREATE PROCEDURE sysrole_Insert @RoleName varchar(30), @Description varchar(100), @BuiltIn bit, @Enabled bit,
  @DateCreated datetime, @CreatedBy varchar(30), @RecordTimeStamp datetime
AS
BEGIN
  INSERT INTO SysRole (RoleName, Description, BuiltIn, Enabled, DateCreated, CreatedBy, RecordTimeStamp)
  VALUES (@RoleName, @Description, @BuiltIn, @Enabled, @DateCreated, @CreatedBy, @RecordTimeStamp);
  RETURN SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE sysrole_Update @SysRoleID int, @RoleName varchar(30), @Description varchar(100), @BuiltIn bit,
  @Enabled bit, @DateCreated datetime, @CreatedBy varchar(30)
AS
UPDATE SysRole SET RoleName = @RoleName, Description = @Description, BuiltIn = @BuiltIn, Enabled = @Enabled,
  DateCreated = @DateCreated, CreatedBy = @CreatedBy, RecordTimeStamp = GETDATE()
WHERE SysRoleID = @SysRoleID;
GO

-- Users in roles
CREATE PROCEDURE sysuserrole_SelectAll AS SELECT * FROM SysUserRole;
GO
CREATE PROCEDURE sysuserrole_SelectByDbKey @SysUserID int, @SysRoleID int AS
SELECT * FROM SysUserRole WHERE SysUserID = @SysUserID AND SysRoleID = @SysRoleID;
GO
CREATE PROCEDURE sysuserrole_DeleteByDbKey @SysUserID int, @SysRoleID int AS
DELETE FROM SysUserRole WHERE SysUserID = @SysUserID AND SysRoleID = @SysRoleID;
GO
CREATE PROCEDURE sysuserrole_Insert @SysUserID int, @SysRoleID int, @BuiltIn bit, @DateAdded datetime,
  @LoginName varchar(30), @RecordTimeStamp datetime
AS
INSERT INTO SysUserRole (SysUserID, SysRoleID, BuiltIn, DateAdded, LoginName, RecordTimeStamp)
VALUES (@SysUserID, @SysRoleID, @BuiltIn, @DateAdded, @LoginName, @RecordTimeStamp);
GO
CREATE PROCEDURE sysuserrole_Update @SysUserID int, @SysRoleID int, @BuiltIn bit, @DateAdded datetime,
  @LoginName varchar(30)
AS
UPDATE SysUserRole SET BuiltIn = @BuiltIn, DateAdded = @DateAdded, LoginName = @LoginName, RecordTimeStamp = GETDATE()
WHERE SysUserID = @SysUserID AND SysRoleID = @SysRoleID;
GO
-- The roles of a user, with their names
CREATE PROCEDURE sysuserrole_Select @UserId int AS
SELECT ur.*, r.RoleName FROM SysUserRole ur INNER JOIN SysRole r ON r.SysRoleID = ur.SysRoleID
WHERE ur.SysUserID = @UserId ORDER BY r.RoleName;
GO
CREATE PROCEDURE sysuserrole_DeleteAllRoles @UserId int AS DELETE FROM SysUserRole WHERE SysUserID = @UserId;
GO
CREATE PROCEDURE sysuserrole_RemoveAllUserFromRole @RoleId int AS DELETE FROM SysUserRole WHERE SysRoleID = @RoleId;
GO

-- Menu groups and items
CREATE PROCEDURE sysmenugroup_SelectAll AS SELECT * FROM SysMenuGroup ORDER BY OrderNo;
GO
CREATE PROCEDURE sysmenugroup_SelectByDbKey @SysMenuGroupNo int AS
SELECT * FROM SysMenuGroup WHERE SysMenuGroupNo = @SysMenuGroupNo;
GO
CREATE PROCEDURE sysmenugroup_DeleteByDbKey @SysMenuGroupNo int AS
DELETE FROM SysMenuGroup WHERE SysMenuGroupNo = @SysMenuGroupNo;
GO
CREATE PROCEDURE sysmenugroup_Insert @SysMenuGroupNo int, @MenuName varchar(30), @MenuText varchar(50),
  @ToolTipText varchar(100), @OrderNo int, @ImageIndex int
AS
INSERT INTO SysMenuGroup (SysMenuGroupNo, MenuName, MenuText, ToolTipText, OrderNo, ImageIndex)
VALUES (@SysMenuGroupNo, @MenuName, @MenuText, @ToolTipText, @OrderNo, @ImageIndex);
GO
CREATE PROCEDURE sysmenugroup_Update @SysMenuGroupNo int, @MenuName varchar(30), @MenuText varchar(50),
  @ToolTipText varchar(100), @OrderNo int, @ImageIndex int
AS
UPDATE SysMenuGroup SET MenuName = @MenuName, MenuText = @MenuText, ToolTipText = @ToolTipText, OrderNo = @OrderNo,
  ImageIndex = @ImageIndex
WHERE SysMenuGroupNo = @SysMenuGroupNo;
GO
CREATE PROCEDURE sysmenugroupitem_SelectAll AS SELECT * FROM SysMenuGroupItem ORDER BY SysMenuGroupNo, OrderNo;
GO
CREATE PROCEDURE sysmenugroupitem_SelectByDbKey @SysMenuGroupNo int, @SysMenuGroupItemNo int AS
SELECT * FROM SysMenuGroupItem WHERE SysMenuGroupNo = @SysMenuGroupNo AND SysMenuGroupItemNo = @SysMenuGroupItemNo;
GO
CREATE PROCEDURE sysmenugroupitem_DeleteByDbKey @SysMenuGroupNo int, @SysMenuGroupItemNo int AS
DELETE FROM SysMenuGroupItem WHERE SysMenuGroupNo = @SysMenuGroupNo AND SysMenuGroupItemNo = @SysMenuGroupItemNo;
GO
CREATE PROCEDURE sysmenugroupitem_Select @SysMenuGroupNo int AS
SELECT * FROM SysMenuGroupItem WHERE SysMenuGroupNo = @SysMenuGroupNo ORDER BY OrderNo;
GO
CREATE PROCEDURE sysmenugroupitem_Insert @SysMenuGroupNo int, @SysMenuGroupItemNo int, @MenuName varchar(30),
  @MenuText varchar(50), @ToolTipText varchar(100), @OrderNo int, @MenuLevel int, @ImageIndex int
AS
INSERT INTO SysMenuGroupItem (SysMenuGroupNo, SysMenuGroupItemNo, MenuName, MenuText, ToolTipText, OrderNo,
  MenuLevel, ImageIndex)
VALUES (@SysMenuGroupNo, @SysMenuGroupItemNo, @MenuName, @MenuText, @ToolTipText, @OrderNo, @MenuLevel, @ImageIndex);
GO
CREATE PROCEDURE sysmenugroupitem_Update @SysMenuGroupNo int, @SysMenuGroupItemNo int, @MenuName varchar(30),
  @MenuText varchar(50), @ToolTipText varchar(100), @OrderNo int, @MenuLevel int, @ImageIndex int
AS
UPDATE SysMenuGroupItem SET MenuName = @MenuName, MenuText = @MenuText, ToolTipText = @ToolTipText,
  OrderNo = @OrderNo, MenuLevel = @MenuLevel, ImageIndex = @ImageIndex
WHERE SysMenuGroupNo = @SysMenuGroupNo AND SysMenuGroupItemNo = @SysMenuGroupItemNo;
GO

-- Menu groups and items granted to roles
CREATE PROCEDURE sysrolemenugroup_SelectAll AS SELECT * FROM SysRoleMenuGroup;
GO
CREATE PROCEDURE sysrolemenugroup_SelectByDbKey @SysRoleId int, @SysMenuGroupNo int AS
SELECT * FROM SysRoleMenuGroup WHERE SysRoleId = @SysRoleId AND SysMenuGroupNo = @SysMenuGroupNo;
GO
CREATE PROCEDURE sysrolemenugroup_DeleteByDbKey @SysRoleId int, @SysMenuGroupNo int AS
DELETE FROM SysRoleMenuGroup WHERE SysRoleId = @SysRoleId AND SysMenuGroupNo = @SysMenuGroupNo;
GO
CREATE PROCEDURE sysrolemenugroup_Insert @SysRoleId int, @SysMenuGroupNo int, @AddedBy varchar(30), @DateAdded datetime
AS
INSERT INTO SysRoleMenuGroup (SysRoleId, SysMenuGroupNo, AddedBy, DateAdded)
VALUES (@SysRoleId, @SysMenuGroupNo, @AddedBy, @DateAdded);
GO
CREATE PROCEDURE sysrolemenugroup_Update @SysRoleId int, @SysMenuGroupNo int, @AddedBy varchar(30), @DateAdded datetime
AS
UPDATE SysRoleMenuGroup SET AddedBy = @AddedBy, DateAdded = @DateAdded
WHERE SysRoleId = @SysRoleId AND SysMenuGroupNo = @SysMenuGroupNo;
GO
-- The menu groups of a role, with their texts
CREATE PROCEDURE sysrolemenugroup_Select @RoleId int AS
SELECT g.*, m.MenuName, m.MenuText, m.ToolTipText, m.OrderNo, m.ImageIndex
FROM SysRoleMenuGroup g INNER JOIN SysMenuGroup m ON m.SysMenuGroupNo = g.SysMenuGroupNo
WHERE g.SysRoleId = @RoleId ORDER BY m.OrderNo;
GO
-- Takes the role's menu items with its groups
CREATE PROCEDURE sysrolemenugroup_DeleteAll @SysRoleId int AS
BEGIN
  DELETE FROM SysRoleMenuGroupItem WHERE SysRoleId = @SysRoleId;
  DELETE FROM SysRoleMenuGroup WHERE SysRoleId = @SysRoleId;
END
GO
CREATE PROCEDURE sysrolemenugroupitem_SelectAll AS SELECT * FROM SysRoleMenuGroupItem;
GO
CREATE PROCEDURE sysrolemenugroupitem_SelectByDbKey @SysRoleId int, @SysMenuGroupNo int, @SysMenuGroupItemNo int AS
SELECT * FROM SysRoleMenuGroupItem
WHERE SysRoleId = @SysRoleId AND SysMenuGroupNo = @SysMenuGroupNo AND SysMenuGroupItemNo = @SysMenuGroupItemNo;
GO
CREATE PROCEDURE sysrolemenugroupitem_DeleteByDbKey @SysRoleId int, @SysMenuGroupNo int, @SysMenuGroupItemNo int AS
DELETE FROM SysRoleMenuGroupItem
WHERE SysRoleId = @SysRoleId AND SysMenuGroupNo = @SysMenuGroupNo AND SysMenuGroupItemNo = @SysMenuGroupItemNo;
GO
CREATE PROCEDURE sysrolemenugroupitem_Insert @SysRoleId int, @SysMenuGroupNo int, @SysMenuGroupItemNo int,
  @AddedBy varchar(30), @DateAdded datetime
AS
INSERT INTO SysRoleMenuGroupItem (SysRoleId, SysMenuGroupNo, SysMenuGroupItemNo, AddedBy, DateAdded)
VALUES (@SysRoleId, @SysMenuGroupNo, @SysMenuGroupItemNo, @AddedBy, @DateAdded);
GO
CREATE PROCEDURE sysrolemenugroupitem_Update @SysRoleId int, @SysMenuGroupNo int, @SysMenuGroupItemNo int,
  @AddedBy varchar(30), @DateAdded datetime
AS
UPDATE SysRoleMenuGroupItem SET AddedBy = @AddedBy, DateAdded = @DateAdded
WHERE SysRoleId = @SysRoleId AND SysMenuGroupNo = @SysMenuGroupNo AND SysMenuGroupItemNo = @SysMenuGroupItemNo;
GO
-- The menu items of one group granted to a role, with their texts
CREATE PROCEDURE sysrolemenugroupitem_Select @RoleId int, @MenuGroupNo int AS
SELECT i.*, m.MenuName, m.MenuText, m.ToolTipText, m.OrderNo, m.MenuLevel, m.ImageIndex
FROM SysRoleMenuGroupItem i INNER JOIN SysMenuGroupItem m
  ON m.SysMenuGroupNo = i.SysMenuGroupNo AND m.SysMenuGroupItemNo = i.SysMenuGroupItemNo
WHERE i.SysRoleId = @RoleId AND i.SysMenuGroupNo = @MenuGroupNo ORDER BY m.OrderNo;
GO
CREATE PROCEDURE sysrolemenuitem_SelectAll AS SELECT * FROM SysRoleMenuItem;
GO
CREATE PROCEDURE sysrolemenuitem_SelectByDbKey @SysRoleId int, @SysMenuGroupNo int, @SysMenuItemNo int AS
SELECT * FROM SysRoleMenuItem
WHERE SysRoleId = @SysRoleId AND SysMenuGroupNo = @SysMenuGroupNo AND SysMenuItemNo = @SysMenuItemNo;
GO
CREATE PROCEDURE sysrolemenuitem_DeleteByDbKey @SysRoleId int, @SysMenuGroupNo int, @SysMenuItemNo int AS
DELETE FROM SysRoleMenuItem
WHERE SysRoleId = @SysRoleId AND SysMenuGroupNo = @SysMenuGroupNo AND SysMenuItemNo = @SysMenuItemNo;
GO

-- Companies
CREATE PROCEDURE syscompany_SelectAll AS SELECT * FROM SysCompany;
GO
CREATE PROCEDURE syscompany_SelectByDbKey @SysCompanyID int AS SELECT * FROM SysCompany WHERE SysCompanyID = @SysCompanyID;
GO
CREATE PROCEDURE syscompany_DeleteByDbKey @SysCompanyID int AS DELETE FROM SysCompany WHERE SysCompanyID = @SysCompanyID;
GO
CREATE PROCEDURE syscompany_Insert @CompanyName varchar(50), @Password varchar(30), @IsEnabled bit, @IsConfigured bit,
  @AddressLine1 varchar(50), @AddressLine2 varchar(50), @AddressLine3 varchar(50), @AddressLine4 varchar(50),
  @PhoneNo varchar(50), @FaxNo varchar(50), @Email varchar(50), @WebUrl varchar(50), @RecordTimeStamp datetime
AS
BEGIN
  INSERT INTO SysCompany (CompanyName, Password, IsEnabled, IsConfigured, AddressLine1, AddressLine2, AddressLine3,
    AddressLine4, PhoneNo, FaxNo, Email, WebUrl, RecordTimeStamp)
  VALUES (@CompanyName, @Password, @IsEnabled, @IsConfigured, @AddressLine1, @AddressLine2, @AddressLine3,
    @AddressLine4, @PhoneNo, @FaxNo, @Email, @WebUrl, @RecordTimeStamp);
  RETURN SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE syscompany_Update @SysCompanyID int, @CompanyName varchar(50), @Password varchar(30), @IsEnabled bit,
  @IsConfigured bit, @AddressLine1 varchar(50), @AddressLine2 varchar(50), @AddressLine3 varchar(50),
  @AddressLine4 varchar(50), @PhoneNo varchar(50), @FaxNo varchar(50), @Email varchar(50), @WebUrl varchar(50)
AS
UPDATE SysCompany SET CompanyName = @CompanyName, Password = @Password, IsEnabled = @IsEnabled,
  IsConfigured = @IsConfigured, AddressLine1 = @AddressLine1, AddressLine2 = @AddressLine2,
  AddressLine3 = @AddressLine3, AddressLine4 = @AddressLine4, PhoneNo = @PhoneNo, FaxNo = @FaxNo, Email = @Email,
  WebUrl = @WebUrl, RecordTimeStamp = GETDATE()
WHERE SysCompanyID = @SysCompanyID;
GO

-- System information
CREATE PROCEDURE sysinfo_SelectAll AS SELECT * FROM SysInfo;
GO
CREATE PROCEDURE sysinfo_SelectByDbKey @SystemId int AS SELECT * FROM SysInfo WHERE SystemId = @SystemId;
GO
CREATE PROCEDURE sysinfo_DeleteByDbKey @SystemId int AS DELETE FROM SysInfo WHERE SystemId = @SystemId;
GO
CREATE PROCEDURE sysinfo_Insert @SystemId int, @ProductName varchar(50), @RegisteredCompanyName varchar(50),
  @RegisteredUserName varchar(30), @ProductDescription varchar(255), @MinorVersion int, @MajorVersion int,
  @BuildVersion int, @DateLastUpdated datetime, @ErrorReporting bit, @SupportEmailAddress varchar(50), @IsOffline bit,
  @Message varchar(255), @InstanceCounter int, @Notes varchar(50)
AS
INSERT INTO SysInfo (SystemId, ProductName, RegisteredCompanyName, RegisteredUserName, ProductDescription,
  MinorVersion, MajorVersion, BuildVersion, DateLastUpdated, ErrorReporting, SupportEmailAddress, IsOffline, Message,
  InstanceCounter, Notes)
VALUES (@SystemId, @ProductName, @RegisteredCompanyName, @RegisteredUserName, @ProductDescription, @MinorVersion,
  @MajorVersion, @BuildVersion, @DateLastUpdated, @ErrorReporting, @SupportEmailAddress, @IsOffline, @Message,
  @InstanceCounter, @Notes);
GO
CREATE PROCEDURE sysinfo_Update @SystemId int, @ProductName varchar(50), @RegisteredCompanyName varchar(50),
  @RegisteredUserName varchar(30), @ProductDescription varchar(255), @MinorVersion int, @MajorVersion int,
  @BuildVersion int, @DateLastUpdated datetime, @ErrorReporting bit, @SupportEmailAddress varchar(50), @IsOffline bit,
  @Message varchar(255), @InstanceCounter int, @Notes varchar(50)
AS
UPDATE SysInfo SET ProductName = @ProductName, RegisteredCompanyName = @RegisteredCompanyName,
  RegisteredUserName = @RegisteredUserName, ProductDescription = @ProductDescription, MinorVersion = @MinorVersion,
  MajorVersion = @MajorVersion, BuildVersion = @BuildVersion, DateLastUpdated = @DateLastUpdated,
  ErrorReporting = @ErrorReporting, SupportEmailAddress = @SupportEmailAddress, IsOffline = @IsOffline,
  Message = @Message, InstanceCounter = @InstanceCounter, Notes = @Notes
WHERE SystemId = @SystemId;
GO

-- Event log
CREATE PROCEDURE sysevententry_SelectAll AS SELECT * FROM SysEventEntry ORDER BY EventDate DESC;
GO
CREATE PROCEDURE sysevententry_SelectByDbKey @SysEventID int AS SELECT * FROM SysEventEntry WHERE SysEventID = @SysEventID;
GO
CREATE PROCEDURE sysevententry_DeleteByDbKey @SysEventID int AS DELETE FROM SysEventEntry WHERE SysEventID = @SysEventID;
GO
-- One row per day that has events, newest first, as yyyy-mm-dd
CREATE PROCEDURE sysevententry_SelectEventDates AS
SELECT DISTINCT CONVERT(varchar(10), EventDate, 120) AS EventDates FROM SysEventEntry ORDER BY EventDates DESC;
GO
CREATE PROCEDURE sysevententry_SelectEventForDates @Date datetime AS
SELECT * FROM SysEventEntry WHERE CONVERT(varchar(10), EventDate, 120) = CONVERT(varchar(10), @Date, 120)
ORDER BY EventDate DESC;
GO
CREATE PROCEDURE sysevententry_Insert @EventType varchar(20), @EventDate datetime, @Source varchar(50),
  @ProcessName varchar(50), @UserName varchar(30), @ComputerName varchar(50), @Description varchar(8000),
  @TechnicalInfo varchar(8000), @CustomInfo1 varchar(50), @CustomInfo2 varchar(50), @CustomInfo3 varchar(50),
  @CustomInfo4 varchar(50), @IsReported bit, @DateReported datetime, @ReportedBy varchar(30), @DateViewed datetime,
  @LastViewedBy varchar(30), @ScreenState image = NULL, @RecordTimeStamp datetime
AS
BEGIN
  INSERT INTO SysEventEntry (EventType, EventDate, Source, ProcessName, UserName, ComputerName, Description,
    TechnicalInfo, CustomInfo1, CustomInfo2, CustomInfo3, CustomInfo4, IsReported, DateReported, ReportedBy,
    DateViewed, LastViewedBy, ScreenState, RecordTimeStamp)
  VALUES (@EventType, @EventDate, @Source, @ProcessName, @UserName, @ComputerName, @Description, @TechnicalInfo,
    @CustomInfo1, @CustomInfo2, @CustomInfo3, @CustomInfo4, @IsReported, @DateReported, @ReportedBy, @DateViewed,
    @LastViewedBy, @ScreenState, @RecordTimeStamp);
  RETURN SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE sysevententry_Update @SysEventID int, @EventType varchar(20), @EventDate datetime, @Source varchar(50),
  @ProcessName varchar(50), @UserName varchar(30), @ComputerName varchar(50), @Description varchar(8000),
  @TechnicalInfo varchar(8000), @CustomInfo1 varchar(50), @CustomInfo2 varchar(50), @CustomInfo3 varchar(50),
  @CustomInfo4 varchar(50), @IsReported bit, @DateReported datetime, @ReportedBy varchar(30), @DateViewed datetime,
  @LastViewedBy varchar(30), @ScreenState image = NULL
AS
UPDATE SysEventEntry SET EventType = @EventType, EventDate = @EventDate, Source = @Source, ProcessName = @ProcessName,
  UserName = @UserName, ComputerName = @ComputerName, Description = @Description, TechnicalInfo = @TechnicalInfo,
  CustomInfo1 = @CustomInfo1, CustomInfo2 = @CustomInfo2, CustomInfo3 = @CustomInfo3, CustomInfo4 = @CustomInfo4,
  IsReported = @IsReported, DateReported = @DateReported, ReportedBy = @ReportedBy, DateViewed = @DateViewed,
  LastViewedBy = @LastViewedBy, ScreenState = @ScreenState, RecordTimeStamp = GETDATE()
WHERE SysEventID = @SysEventID;
GO

-- Field settings
CREATE PROCEDURE sysfieldsetting_SelectAll AS SELECT * FROM SysFieldSetting;
GO
CREATE PROCEDURE sysfieldsetting_SelectByDbKey @SysFieldSettingID bigint AS
SELECT * FROM SysFieldSetting WHERE SysFieldSettingID = @SysFieldSettingID;
GO
CREATE PROCEDURE sysfieldsetting_DeleteByDbKey @SysFieldSettingID bigint AS
DELETE FROM SysFieldSetting WHERE SysFieldSettingID = @SysFieldSettingID;
GO
-- The key sent is not stored: the table numbers its rows
CREATE PROCEDURE sysfieldsetting_Insert @SysFieldSettingID bigint, @TableName varchar(30), @FieldName varchar(30),
  @UserLabel varchar(50), @PreferredWidth int, @VisibleIndex int, @RecordTimeStamp datetime
AS
BEGIN
  INSERT INTO SysFieldSetting (TableName, FieldName, UserLabel, PreferredWidth, VisibleIndex, RecordTimeStamp)
  VALUES (@TableName, @FieldName, @UserLabel, @PreferredWidth, @VisibleIndex, @RecordTimeStamp);
  RETURN SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE sysfieldsetting_Update @SysFieldSettingID bigint, @TableName varchar(30), @FieldName varchar(30),
  @UserLabel varchar(50), @PreferredWidth int, @VisibleIndex int
AS
UPDATE SysFieldSetting SET TableName = @TableName, FieldName = @FieldName, UserLabel = @UserLabel,
  PreferredWidth = @PreferredWidth, VisibleIndex = @VisibleIndex, RecordTimeStamp = GETDATE()
WHERE SysFieldSettingID = @SysFieldSettingID;
GO

-- Scheduled programs
CREATE PROCEDURE sysprogram_SelectAll AS SELECT * FROM SysProgram;
GO
CREATE PROCEDURE sysprogram_SelectByDbKey @SysProgramID int AS SELECT * FROM SysProgram WHERE SysProgramID = @SysProgramID;
GO
CREATE PROCEDURE sysprogram_DeleteByDbKey @SysProgramID int AS DELETE FROM SysProgram WHERE SysProgramID = @SysProgramID;
GO
CREATE PROCEDURE sysprogram_Insert @SysProgramName varchar(30), @ProgramDescription varchar(200),
  @ExecutablePath varchar(200), @LogDir varchar(250), @ScheduleInfo varchar(100), @LastRunTime datetime,
  @LastRunStatus varchar(50), @NextRunTime datetime, @Creator varchar(15), @IsErrorReporting bit, @IsConfigured bit,
  @Message varchar(255), @RecordTimeStamp datetime
AS
BEGIN
  INSERT INTO SysProgram (SysProgramName, ProgramDescription, ExecutablePath, LogDir, ScheduleInfo, LastRunTime,
    LastRunStatus, NextRunTime, Creator, IsErrorReporting, IsConfigured, Message, RecordTimeStamp)
  VALUES (@SysProgramName, @ProgramDescription, @ExecutablePath, @LogDir, @ScheduleInfo, @LastRunTime,
    @LastRunStatus, @NextRunTime, @Creator, @IsErrorReporting, @IsConfigured, @Message, @RecordTimeStamp);
  RETURN SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE sysprogram_Update @SysProgramID int, @SysProgramName varchar(30), @ProgramDescription varchar(200),
  @ExecutablePath varchar(200), @LogDir varchar(250), @ScheduleInfo varchar(100), @LastRunTime datetime,
  @LastRunStatus varchar(50), @NextRunTime datetime, @Creator varchar(15), @IsErrorReporting bit, @IsConfigured bit,
  @Message varchar(255)
AS
UPDATE SysProgram SET SysProgramName = @SysProgramName, ProgramDescription = @ProgramDescription,
  ExecutablePath = @ExecutablePath, LogDir = @LogDir, ScheduleInfo = @ScheduleInfo, LastRunTime = @LastRunTime,
  LastRunStatus = @LastRunStatus, NextRunTime = @NextRunTime, Creator = @Creator,
  IsErrorReporting = @IsErrorReporting, IsConfigured = @IsConfigured, Message = @Message, RecordTimeStamp = GETDATE()
WHERE SysProgramID = @SysProgramID;
GO

-- Mail services
CREATE PROCEDURE avmailservice_SelectAll AS SELECT * FROM AvMailService;
GO
CREATE PROCEDURE avmailservice_SelectByDbKey @MailServiceID int AS SELECT * FROM AvMailService WHERE MailServiceID = @MailServiceID;
GO
CREATE PROCEDURE avmailservice_DeleteByDbKey @MailServiceID int AS DELETE FROM AvMailService WHERE MailServiceID = @MailServiceID;
GO
CREATE PROCEDURE avmailservice_Insert @ServiceName varchar(50), @DomainName varchar(50), @ServerName varchar(50),
  @UseNetworkCredential bit, @UserName varchar(30), @Password varchar(100), @PortNumber int, @DeliveryMethod int,
  @PickUpLocation varchar(200), @SSLEnabled bit, @IsEnabled bit, @FromAddress varchar(300), @ToAddresss varchar(300),
  @CcAddress varchar(300), @SubjectTemplate varchar(200), @BodyTemplate varchar(max), @IsHtmlBody bit,
  @LoginName varchar(30), @RecordTimeStamp datetime
AS
BEGIN
  INSERT INTO AvMailService (ServiceName, DomainName, ServerName, UseNetworkCredential, UserName, Password, PortNumber,
    DeliveryMethod, PickUpLocation, SSLEnabled, IsEnabled, FromAddress, ToAddresss, CcAddress, SubjectTemplate,
    BodyTemplate, IsHtmlBody, LoginName, RecordTimeStamp)
  VALUES (@ServiceName, @DomainName, @ServerName, @UseNetworkCredential, @UserName, @Password, @PortNumber,
    @DeliveryMethod, @PickUpLocation, @SSLEnabled, @IsEnabled, @FromAddress, @ToAddresss, @CcAddress,
    @SubjectTemplate, @BodyTemplate, @IsHtmlBody, @LoginName, @RecordTimeStamp);
  RETURN SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE avmailservice_Update @MailServiceID int, @ServiceName varchar(50), @DomainName varchar(50),
  @ServerName varchar(50), @UseNetworkCredential bit, @UserName varchar(30), @Password varchar(100), @PortNumber int,
  @DeliveryMethod int, @PickUpLocation varchar(200), @SSLEnabled bit, @IsEnabled bit, @FromAddress varchar(300),
  @ToAddresss varchar(300), @CcAddress varchar(300), @SubjectTemplate varchar(200), @BodyTemplate varchar(max),
  @IsHtmlBody bit, @LoginName varchar(30)
AS
UPDATE AvMailService SET ServiceName = @ServiceName, DomainName = @DomainName, ServerName = @ServerName,
  UseNetworkCredential = @UseNetworkCredential, UserName = @UserName, Password = @Password, PortNumber = @PortNumber,
  DeliveryMethod = @DeliveryMethod, PickUpLocation = @PickUpLocation, SSLEnabled = @SSLEnabled,
  IsEnabled = @IsEnabled, FromAddress = @FromAddress, ToAddresss = @ToAddresss, CcAddress = @CcAddress,
  SubjectTemplate = @SubjectTemplate, BodyTemplate = @BodyTemplate, IsHtmlBody = @IsHtmlBody,
  LoginName = @LoginName, RecordTimeStamp = GETDATE()
WHERE MailServiceID = @MailServiceID;
GO

-- First start: the system row, the built-in administrator (login admin, password admin: stored plain, the login
-- saves it encoded) in the built-in Administrators role, the menu of the library's screens granted to it, and the
-- field labels of the users list.
INSERT INTO SysInfo (SystemId, ProductName, ProductDescription, MinorVersion, MajorVersion, BuildVersion,
  DateLastUpdated, ErrorReporting, IsOffline, InstanceCounter)
VALUES (1, 'Obtaza', 'Obtaza security and event log', 0, 1, 0, GETDATE(), 0, 0, 0);
INSERT INTO SysUser (Username, FirstName, LastName, DisplayName, Description, DateCreated, CreatedBy, DateModified,
  ModifiedBy)
VALUES ('admin', 'System', 'Administrator', 'Administrator', 'Built-in administrator', GETDATE(), 'admin', GETDATE(),
  'admin');
INSERT INTO SysLogin (SysUserID, LoginName, Password, PinNo, Disabled, LoggedIn, BuiltIn, AllowPasswordChange,
  PasswordNeverExpires, ChangePasswordOnNextLogon, PasswordRenewAfter, DateLoggedIn, DateLoggedOut,
  DatePasswordChanged, AccountExpiryDate, DateLastModified, ModifiedBy, DateCreated, Notes, RecordTimeStamp)
VALUES (1, 'admin', 'admin', '', 0, 0, 1, 1, 1, 0, 0, '1901-01-01', '1901-01-01', '1901-01-01', '1901-01-01',
  GETDATE(), 'admin', GETDATE(), 'Built-in administrator', GETDATE());
INSERT INTO SysRole (RoleName, Description, BuiltIn, Enabled, DateCreated, CreatedBy, RecordTimeStamp)
VALUES ('Administrators', 'Full access', 1, 1, GETDATE(), 'admin', GETDATE());
INSERT INTO SysUserRole (SysUserID, SysRoleID, BuiltIn, DateAdded, LoginName, RecordTimeStamp)
VALUES (1, 1, 1, GETDATE(), 'admin', GETDATE());
INSERT INTO SysMenuGroup (SysMenuGroupNo, MenuName, MenuText, ToolTipText, OrderNo, ImageIndex)
VALUES (1, 'mnuSecurity', 'Security', 'Users, roles and logins', 1, 0);
INSERT INTO SysMenuGroup (SysMenuGroupNo, MenuName, MenuText, ToolTipText, OrderNo, ImageIndex)
VALUES (2, 'mnuSystem', 'System', 'Event log and settings', 2, 0);
INSERT INTO SysMenuGroupItem (SysMenuGroupNo, SysMenuGroupItemNo, MenuName, MenuText, ToolTipText, OrderNo, MenuLevel, ImageIndex)
VALUES (1, 101, 'mnuUsers', 'Users', 'Add and edit users', 1, 1, 0);
INSERT INTO SysMenuGroupItem (SysMenuGroupNo, SysMenuGroupItemNo, MenuName, MenuText, ToolTipText, OrderNo, MenuLevel, ImageIndex)
VALUES (1, 102, 'mnuRoles', 'Roles', 'Add, edit and delete roles', 2, 1, 0);
INSERT INTO SysMenuGroupItem (SysMenuGroupNo, SysMenuGroupItemNo, MenuName, MenuText, ToolTipText, OrderNo, MenuLevel, ImageIndex)
VALUES (1, 103, 'mnuMenuSetup', 'Menu setup', 'Grant menus to a role', 3, 1, 0);
INSERT INTO SysMenuGroupItem (SysMenuGroupNo, SysMenuGroupItemNo, MenuName, MenuText, ToolTipText, OrderNo, MenuLevel, ImageIndex)
VALUES (1, 104, 'mnuLoggedInUsers', 'Logged-in users', 'See and log out logged-in users', 4, 1, 0);
INSERT INTO SysMenuGroupItem (SysMenuGroupNo, SysMenuGroupItemNo, MenuName, MenuText, ToolTipText, OrderNo, MenuLevel, ImageIndex)
VALUES (2, 201, 'mnuEventViewer', 'Event viewer', 'Events logged by the programs', 1, 1, 0);
INSERT INTO SysMenuGroupItem (SysMenuGroupNo, SysMenuGroupItemNo, MenuName, MenuText, ToolTipText, OrderNo, MenuLevel, ImageIndex)
VALUES (2, 202, 'mnuMailService', 'Mail service', 'Mail server settings', 2, 1, 0);
INSERT INTO SysMenuGroupItem (SysMenuGroupNo, SysMenuGroupItemNo, MenuName, MenuText, ToolTipText, OrderNo, MenuLevel, ImageIndex)
VALUES (2, 203, 'mnuFieldSettings', 'Field settings', 'Field labels per table', 3, 1, 0);
INSERT INTO SysMenuGroupItem (SysMenuGroupNo, SysMenuGroupItemNo, MenuName, MenuText, ToolTipText, OrderNo, MenuLevel, ImageIndex)
VALUES (2, 204, 'mnuPrograms', 'Scheduled programs', 'Programs run on a schedule', 4, 1, 0);
INSERT INTO SysFieldSetting (TableName, FieldName, UserLabel, PreferredWidth, VisibleIndex, RecordTimeStamp)
VALUES ('SysUser', 'Username', 'User name', 100, 0, GETDATE());
INSERT INTO SysFieldSetting (TableName, FieldName, UserLabel, PreferredWidth, VisibleIndex, RecordTimeStamp)
VALUES ('SysUser', 'FirstName', 'First name', 100, 1, GETDATE());
INSERT INTO SysFieldSetting (TableName, FieldName, UserLabel, PreferredWidth, VisibleIndex, RecordTimeStamp)
VALUES ('SysUser', 'LastName', 'Last name', 100, 2, GETDATE());
INSERT INTO SysRoleMenuGroup (SysRoleId, SysMenuGroupNo, AddedBy, DateAdded)
SELECT 1, SysMenuGroupNo, 'admin', GETDATE() FROM SysMenuGroup;
INSERT INTO SysRoleMenuGroupItem (SysRoleId, SysMenuGroupNo, SysMenuGroupItemNo, AddedBy, DateAdded)
SELECT 1, SysMenuGroupNo, SysMenuGroupItemNo, 'admin', GETDATE() FROM SysMenuGroupItem;
GO
