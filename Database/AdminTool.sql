-- The AdminTool database (MariaDB dialect): the tables and procedures that the code reaches, written from its callers.
CREATE DATABASE IF NOT EXISTS AdminTool;
USE AdminTool;

-- Modules (SP_Web_GetModules, AdminConfigService). Each module is its own application: the admin module (101: login,
-- session-ended and change-password pages) under /Highrise/, Contracting (106) at the site root (".").
-- Landing pages as Constants names them; the encrypted hand-over follows the "?".
CREATE TABLE Modules (
  Module_Id INT NOT NULL PRIMARY KEY,
  Module_Name VARCHAR(100) NOT NULL,
  Virtual_Directory VARCHAR(200) NOT NULL,
  Landing_Page VARCHAR(200) NULL
);
INSERT INTO Modules (Module_Id, Module_Name, Virtual_Directory, Landing_Page) VALUES
  (101, 'Admin Tool', 'Highrise', 'Home.aspx?'),
  (106, 'Contracting', '.', 'Default.aspx?');

-- Organisations (GUID): Group_Code is the organisation code typed at login.
CREATE TABLE User_Groups (
  GUID INT NOT NULL PRIMARY KEY,
  Group_Code VARCHAR(50) NOT NULL,
  Group_Name VARCHAR(200) NULL,
  Installation_Id VARCHAR(100) NULL,
  Currency VARCHAR(20) NULL
);

-- Users (ASP.NET membership tables, touched columns only, plus the organisation, licence key and agreement flag).
-- Password holds what login sends: the Base64 of the typed password.
CREATE TABLE aspnet_Users (
  UserId CHAR(36) NOT NULL PRIMARY KEY,
  UserName VARCHAR(256) NOT NULL UNIQUE,
  LastActivityDate DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);
CREATE TABLE aspnet_Membership (
  UserId CHAR(36) NOT NULL PRIMARY KEY,
  GUID INT NOT NULL,
  Password VARCHAR(128) NOT NULL,
  LicenseKey VARCHAR(100) NULL,
  IsApproved BOOLEAN NOT NULL DEFAULT 1,
  IsLockedOut BOOLEAN NOT NULL DEFAULT 0,
  TermsConditions BOOLEAN NOT NULL DEFAULT 1,
  CreateDate DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  LastLoginDate DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  LastPasswordChangedDate DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

-- AdminConfigService: organisation subscriptions and logins
CREATE TABLE Module_Subscription (
  GUID INT NOT NULL,
  Module_Id INT NOT NULL,
  PRIMARY KEY (GUID, Module_Id)
);
-- Operating_System holds what login passes there: the browser fingerprint key.
CREATE TABLE User_Logs (
  Log_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  UserId CHAR(36) NOT NULL,
  GUID INT NOT NULL,
  Module_Id INT NULL,
  IP_Address VARCHAR(50) NULL,
  Machine_Name VARCHAR(100) NULL,
  Browser VARCHAR(200) NULL,
  Operating_System VARCHAR(500) NULL,
  Remarks VARCHAR(200) NULL,
  Login_Time DATETIME NOT NULL,
  Logout_Time DATETIME NULL,
  Login_Status TINYINT NOT NULL,
  KEY (UserId)
);

-- UserRightService: roles, rights, menus
CREATE TABLE aspnet_Roles (
  RoleId CHAR(36) NOT NULL PRIMARY KEY,
  RoleName VARCHAR(256) NOT NULL
);
CREATE TABLE aspnet_UsersInRoles (
  UserId CHAR(36) NOT NULL,
  RoleId CHAR(36) NOT NULL,
  PRIMARY KEY (UserId, RoleId)
);
-- RightType 1 = module right (RightId = Module_Id); RightType = a Module_Id = menu/page right
-- (RightId = Menus.Menu_Id); other types are process rights (e.g. 14 per project in RefId, 2).
CREATE TABLE User_Rights (
  RoleId CHAR(36) NOT NULL,
  RightType INT NOT NULL,
  RefId INT NOT NULL DEFAULT 0,
  RightId INT NOT NULL,
  RightValue INT NOT NULL DEFAULT 1,
  PRIMARY KEY (RoleId, RightType, RefId, RightId)
);
-- Menu_Url is the page's file name (what PageBase compares: the last part of SCRIPT_NAME).
CREATE TABLE Menus (
  Menu_Id INT NOT NULL PRIMARY KEY,
  Module_Id INT NOT NULL,
  Parent_Id INT NULL,
  Menu_Name VARCHAR(100) NOT NULL,
  Menu_Url VARCHAR(200) NULL,
  Menu_Type INT NULL
);

-- ErrorLogService
CREATE TABLE Error_Log (
  ErrorMessageID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ErrorHostAddress VARCHAR(50) NULL,
  ErrorMessageDate DATETIME NOT NULL,
  ErrorMessageDescription TEXT NULL,
  ModuleName VARCHAR(100) NULL,
  ModuleVersion VARCHAR(50) NULL,
  ProductName VARCHAR(100) NULL,
  ProductVersion VARCHAR(50) NULL
);

-- AlertService: who gets which event (Alert_Type 3 = pop-up, Constants.Alert_PopUp), and the alerts
CREATE TABLE Alert_Event (
  GUID INT NOT NULL,
  Event_Id INT NOT NULL,
  Event_Name VARCHAR(200) NOT NULL,
  User_Name VARCHAR(256) NOT NULL,
  Alert_Type INT NOT NULL,
  PRIMARY KEY (GUID, Event_Id, User_Name, Alert_Type)
);
CREATE TABLE Alert_Log (
  Alert_Log_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  GUID INT NOT NULL,
  User_Name VARCHAR(256) NOT NULL,
  Alert_Type INT NOT NULL,
  Event_Id INT NOT NULL,
  Proj_No INT NULL,
  Ref_Id VARCHAR(50) NULL,
  Sent_By VARCHAR(50) NULL,
  Alert_Message VARCHAR(500) NULL,
  Alert_Date DATETIME NOT NULL,
  Is_Read TINYINT NOT NULL DEFAULT 0
);

DELIMITER //
-- The login page's module list (DataAccess.GetModules).
CREATE PROCEDURE SP_Web_GetModules()
BEGIN
  SELECT m.Module_Id, m.Module_Name, m.Virtual_Directory, m.Landing_Page FROM Modules m ORDER BY m.Module_Id;
END //

-- Login step 1: the user of that organisation, if any.
CREATE PROCEDURE SP_Web_ValidateUser(IN UserName VARCHAR(256), IN OrgCode VARCHAR(50))
BEGIN
  SELECT m.IsLockedOut FROM aspnet_Users u JOIN aspnet_Membership m ON m.UserId = u.UserId
    JOIN User_Groups g ON g.GUID = m.GUID
  WHERE u.UserName = UserName AND g.Group_Code = OrgCode;
END //

-- Login step 2: a new login from a session that is still logged in closes that session's login record.
CREATE PROCEDURE SP_Web_CheckLoggedInUser(IN UserID VARCHAR(50), IN LogID INT, IN IPAddress VARCHAR(50), IN MachineName VARCHAR(100),
  IN Browser VARCHAR(200), IN UserName VARCHAR(256), IN Password VARCHAR(128), IN OrgCode VARCHAR(50))
BEGIN
  UPDATE User_Logs l SET l.Login_Status = 0, l.Logout_Time = NOW(), l.Remarks = 'Logged in again'
  WHERE l.Log_Id = LogID AND l.UserId = UserID AND l.Login_Status = 1;
END //

-- Login step 3: the user's details when name, password (Base64) and organisation code match.
CREATE PROCEDURE SP_Web_ValidateLogin(IN UserName VARCHAR(256), IN Password VARCHAR(128), IN OrgCode VARCHAR(50))
BEGIN
  SELECT u.UserId, m.GUID, m.LicenseKey, m.IsApproved, ur.RoleId, r.RoleName, g.Installation_Id AS InstallationId,
         g.Currency, m.TermsConditions, m.LastPasswordChangedDate
  FROM aspnet_Users u JOIN aspnet_Membership m ON m.UserId = u.UserId
    JOIN User_Groups g ON g.GUID = m.GUID
    LEFT JOIN aspnet_UsersInRoles ur ON ur.UserId = u.UserId
    LEFT JOIN aspnet_Roles r ON r.RoleId = ur.RoleId
  WHERE u.UserName = UserName AND m.Password = Password AND g.Group_Code = OrgCode
  LIMIT 1;
END //

-- Login, licence type 1: how many users of the organisation hold the key.
CREATE PROCEDURE SP_Web_CheckDuplicateKeys(IN LicenseKey VARCHAR(100), IN GUID INT)
BEGIN
  SELECT COUNT(*) AS KeyCount FROM aspnet_Membership m WHERE m.LicenseKey = LicenseKey AND m.GUID = GUID;
END //

-- Every MainMaster page: a licence key in use elsewhere. Table 0: open logins of other users holding the key;
-- table 1: the user's open logins from another IP address. Any row logs the user out. (Login's paths write different
-- values in Operating_System: the fingerprint on a plain login, the platform after the agreement or the old-session
-- prompt; so that column is not compared.)
CREATE PROCEDURE SP_Web_License_Usage_Type1(IN License_Key VARCHAR(100), IN User_Name VARCHAR(256), IN IPAddress VARCHAR(50),
  IN BrowserFingerPrintKey VARCHAR(500))
BEGIN
  SELECT l.Log_Id, u.UserName, l.IP_Address FROM User_Logs l JOIN aspnet_Users u ON u.UserId = l.UserId
    JOIN aspnet_Membership m ON m.UserId = u.UserId
  WHERE l.Login_Status = 1 AND m.LicenseKey = License_Key AND u.UserName <> User_Name;
  SELECT l.Log_Id, u.UserName, l.IP_Address FROM User_Logs l JOIN aspnet_Users u ON u.UserId = l.UserId
  WHERE l.Login_Status = 1 AND u.UserName = User_Name AND l.IP_Address <> IPAddress;
END //

-- Reset password: the password becomes the default one that appSettings ResetPassword shows (Base64 as login sends it).
CREATE PROCEDURE SP_Web_ResetPassword(IN UserName VARCHAR(256))
BEGIN
  UPDATE aspnet_Membership m JOIN aspnet_Users u ON u.UserId = m.UserId
  SET m.Password = 'V2VsY29tZUAxMjM=', m.LastPasswordChangedDate = NOW()
  WHERE u.UserName = UserName;
END //

-- Old-session prompt: closes the user's open logins from that IP address.
CREATE PROCEDURE SP_Web_UserLogs_Close(IN UserName VARCHAR(256), IN IPAddress VARCHAR(50))
BEGIN
  UPDATE User_Logs l JOIN aspnet_Users u ON u.UserId = l.UserId
  SET l.Login_Status = 0, l.Logout_Time = NOW(), l.Remarks = 'Old session closed'
  WHERE u.UserName = UserName AND l.IP_Address = IPAddress AND l.Login_Status = 1;
END //

-- Support desk mail: the organisation.
CREATE PROCEDURE SP_Web_GetUserGroupInfo(IN GUID INT)
BEGIN
  SELECT g.GUID, g.Group_Code, g.Group_Name, g.Installation_Id FROM User_Groups g WHERE g.GUID = GUID;
END //

-- The ASP.NET membership procedures that Membership (SqlMembershipProvider, connection ApplicationServices)
-- and LicenseSubscriptionDL call. One application: ApplicationName selects nothing.
CREATE PROCEDURE aspnet_CheckSchemaVersion(IN Feature VARCHAR(128), IN CompatibleSchemaVersion VARCHAR(128))
BEGIN
END //

-- Columns by position as the provider reads them (Email ... LastLockoutDate).
CREATE PROCEDURE aspnet_Membership_GetUserByName(IN ApplicationName VARCHAR(256), IN UserName VARCHAR(256),
  IN CurrentTimeUtc DATETIME, IN UpdateLastActivity BOOLEAN)
BEGIN
  DECLARE never DATETIME DEFAULT '1754-01-01';
  IF UpdateLastActivity THEN
    UPDATE aspnet_Users u SET u.LastActivityDate = CurrentTimeUtc WHERE u.UserName = UserName;
  END IF;
  SELECT '' AS Email, NULL AS PasswordQuestion, NULL AS Comment, m.IsApproved, m.CreateDate, m.LastLoginDate,
         u.LastActivityDate, m.LastPasswordChangedDate, u.UserId, m.IsLockedOut, never AS LastLockoutDate
  FROM aspnet_Users u JOIN aspnet_Membership m ON m.UserId = u.UserId WHERE u.UserName = UserName;
END //

CREATE PROCEDURE aspnet_Membership_UpdateUser(IN ApplicationName VARCHAR(256), IN UserName VARCHAR(256), IN Email VARCHAR(256),
  IN Comment TEXT, IN IsApproved BOOLEAN, IN LastLoginDate DATETIME, IN LastActivityDate DATETIME, IN UniqueEmail INT,
  IN CurrentTimeUtc DATETIME)
BEGIN
  UPDATE aspnet_Users u JOIN aspnet_Membership m ON m.UserId = u.UserId
  SET u.LastActivityDate = LastActivityDate, m.LastLoginDate = LastLoginDate, m.IsApproved = IsApproved
  WHERE u.UserName = UserName;
END //

-- The stored password in the provider's layout (Password, PasswordFormat 0, PasswordSalt, the two failure counts,
-- IsApproved, LastLoginDate, LastActivityDate).
CREATE PROCEDURE aspnet_Membership_GetPasswordWithFormat(IN ApplicationName VARCHAR(256), IN UserName VARCHAR(256),
  IN UpdateLastLoginActivityDate BOOLEAN, IN CurrentTimeUtc DATETIME)
BEGIN
  DECLARE zero INT DEFAULT 0;
  SELECT m.Password, zero AS PasswordFormat, '' AS PasswordSalt, zero AS FailedPasswordAttemptCount,
         zero AS FailedPasswordAnswerAttemptCount, m.IsApproved, m.LastLoginDate, u.LastActivityDate
  FROM aspnet_Users u JOIN aspnet_Membership m ON m.UserId = u.UserId WHERE u.UserName = UserName;
END //

-- After a correct password: the last login and activity dates. A wrong one is not counted: the provider's own check
-- (the Login control runs it after login's code) compares the typed password with the stored Base64 and never matches.
CREATE PROCEDURE aspnet_Membership_UpdateUserInfo(IN ApplicationName VARCHAR(256), IN UserName VARCHAR(256),
  IN IsPasswordCorrect BOOLEAN, IN UpdateLastLoginActivityDate BOOLEAN, IN MaxInvalidPasswordAttempts INT,
  IN PasswordAttemptWindow INT, IN CurrentTimeUtc DATETIME, IN LastLoginDate DATETIME, IN LastActivityDate DATETIME)
BEGIN
  IF IsPasswordCorrect AND UpdateLastLoginActivityDate THEN
    UPDATE aspnet_Users u JOIN aspnet_Membership m ON m.UserId = u.UserId
    SET m.LastLoginDate = LastLoginDate, u.LastActivityDate = LastActivityDate
    WHERE u.UserName = UserName;
  END IF;
END //
DELIMITER ;

-- ---- The module pages' tables and procedures ----
USE AdminTool;

-- Per organisation (GUID): whether a page control must be filled.
CREATE DATABASE IF NOT EXISTS AdminTool;
CREATE TABLE IF NOT EXISTS AdminTool.Page_Control_Mandatory (
  GUID INT NOT NULL,
  CId INT NOT NULL,
  IsMandatory TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (GUID, CId)
);

-- Controls of a page (Page_Id = AdminTool.Menus.Menu_Id) whose entry an organisation may make mandatory.
CREATE DATABASE IF NOT EXISTS AdminTool;
CREATE TABLE IF NOT EXISTS AdminTool.Page_Controls (
  CId INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Page_Id INT NOT NULL,
  Control_Name VARCHAR(100) NOT NULL,
  Control_Label VARCHAR(200) NULL
);

-- Contractors
USE AdminTool;
-- Contractors: AdminTool procedures of the mandatory-field settings on Contractor.aspx.
CREATE DATABASE IF NOT EXISTS AdminTool;
USE AdminTool;
DELIMITER //

-- Pages of a module (menu entries with a page).
DROP PROCEDURE IF EXISTS SP_Web_GetPageList //
CREATE PROCEDURE SP_Web_GetPageList(IN ModuleId INT)
BEGIN
  SELECT m.Menu_Id AS Page_Id, m.Menu_Name AS Page_Name, m.Menu_Url FROM Menus m
  WHERE m.Module_Id = ModuleId AND IFNULL(m.Menu_Url, '') <> '' ORDER BY m.Menu_Name;
END //

-- Controls of a page with the organisation's mandatory flag.
DROP PROCEDURE IF EXISTS SP_Web_GetControlsList //
CREATE PROCEDURE SP_Web_GetControlsList(IN PageId INT, IN GUID INT)
BEGIN
  SELECT p.CId, p.Control_Name, p.Control_Label, IFNULL(m.IsMandatory, 0) AS IsMandatory FROM Page_Controls p
  LEFT JOIN Page_Control_Mandatory m ON m.CId = p.CId AND m.GUID = GUID
  WHERE p.Page_Id = PageId ORDER BY p.CId;
END //

-- dt: the table-valued parameter (columns c1 = CId, c2 = IsMandatory, as the stand-in names them).
DROP PROCEDURE IF EXISTS SP_Web_SaveControls //
CREATE PROCEDURE SP_Web_SaveControls(IN GUID INT)
BEGIN
  INSERT INTO Page_Control_Mandatory (GUID, CId, IsMandatory) SELECT GUID, d.c1, d.c2 FROM dt d
  ON DUPLICATE KEY UPDATE IsMandatory = VALUES(IsMandatory);
END //

DELIMITER ;
