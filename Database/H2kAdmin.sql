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
