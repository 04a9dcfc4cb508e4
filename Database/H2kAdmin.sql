-- The H2kAdmin database (MariaDB dialect): the tables and procedures that the code reaches, written from its callers.
CREATE DATABASE IF NOT EXISTS H2kAdmin;
USE H2kAdmin;

-- Login control: an organisation (GUID) with a row here may not log in; Message says why.
CREATE TABLE Login_Control (
  GUID INT NOT NULL PRIMARY KEY,
  Message VARCHAR(60) NOT NULL
);

-- PC users (the desktop product's users) by name per organisation.
CREATE TABLE PC_Users (
  PCUSER_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  PC_UserNm VARCHAR(256) NOT NULL,
  GUID INT NOT NULL
);

DELIMITER //
-- Login step 4: MSG is the reason the organisation may not log in, '' when it may.
CREATE PROCEDURE SP_LoginControl_Check(IN GUID INT, INOUT MSG VARCHAR(60))
BEGIN
  SET MSG = IFNULL((SELECT c.Message FROM Login_Control c WHERE c.GUID = GUID), '');
END //

-- Default.aspx: the PC user of that name in the organisation.
CREATE PROCEDURE SP_Web_GetPCUserId(IN PC_UserNm VARCHAR(256), IN GUID INT)
BEGIN
  SELECT p.PCUSER_Id FROM PC_Users p WHERE p.PC_UserNm = PC_UserNm AND p.GUID = GUID;
END //
DELIMITER ;

-- ---- The module pages' tables and procedures ----
USE H2kAdmin;

-- Work-flow transactions of approved documents (a work order's approval): the token of the approved lines and the
-- file written for the transaction.
CREATE DATABASE IF NOT EXISTS H2kAdmin;
CREATE TABLE IF NOT EXISTS H2kAdmin.WorkFlow_Transaction (
  TransID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Ref_Type VARCHAR(20) NOT NULL DEFAULT '',
  Ref_Id INT NOT NULL DEFAULT 0,
  Token_Id INT NOT NULL DEFAULT 0,
  User_Name VARCHAR(100) NULL,
  Trans_Date DATETIME NULL,
  Filename1 VARCHAR(500) NULL
);

-- Work order browse
USE H2kAdmin;
-- workorderbrowse.aspx: procedures in H2kAdmin.
CREATE DATABASE IF NOT EXISTS H2kAdmin;
DELIMITER //

-- The file written for a work-flow transaction.
DROP PROCEDURE IF EXISTS H2kAdmin.SP_UpdateTokenFileName1 //
CREATE PROCEDURE H2kAdmin.SP_UpdateTokenFileName1(IN TransID INT, IN Filename1 VARCHAR(500))
BEGIN
  UPDATE H2kAdmin.WorkFlow_Transaction t SET t.Filename1 = Filename1 WHERE t.TransID = TransID;
END //

DELIMITER ;
