-- The Accounts database (MariaDB dialect): the tables and procedures that the code reaches, written from its callers.
CREATE DATABASE IF NOT EXISTS Accounts;
USE Accounts;

-- ---- The module pages' tables and procedures ----
USE Accounts;

-- Ledger accounts per company and group.
CREATE DATABASE IF NOT EXISTS Accounts;
CREATE TABLE IF NOT EXISTS Accounts.Account (
  Account_NO INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Company_No INT NOT NULL,
  Group_No INT NOT NULL DEFAULT 0,
  Account_Name VARCHAR(200) NOT NULL
);

-- Account groups per company; Fixed_Group_No = the fixed (chart) group it belongs to (Accounts.Fixed_Group).
CREATE DATABASE IF NOT EXISTS Accounts;
CREATE TABLE IF NOT EXISTS Accounts.Account_Group (
  Group_No INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Company_No INT NOT NULL,
  Group_Name VARCHAR(200) NOT NULL,
  Fixed_Group_No INT NOT NULL DEFAULT 0
);

-- Companies of the organisation (GUID) that keep accounts.
CREATE DATABASE IF NOT EXISTS Accounts;
CREATE TABLE IF NOT EXISTS Accounts.Company (
  Company_No INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  GUID INT NOT NULL DEFAULT 0,
  Name VARCHAR(200) NOT NULL,
  Company_Short_Name VARCHAR(50) NULL,
  State_Id INT NOT NULL DEFAULT 0
);

-- Fixed (chart-level) account groups of an organisation.
CREATE DATABASE IF NOT EXISTS Accounts;
CREATE TABLE IF NOT EXISTS Accounts.Fixed_Group (
  Group_No INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  GUID INT NOT NULL DEFAULT 0,
  Group_Name VARCHAR(200) NOT NULL
);

CREATE DATABASE IF NOT EXISTS Accounts;
CREATE TABLE IF NOT EXISTS Accounts.State (
  State_Id INT NOT NULL PRIMARY KEY,
  State_Name VARCHAR(100) NOT NULL
);

-- Contractors
USE Accounts;
-- Contractors: procedures of the Accounts database that the contractor pages reach.
CREATE DATABASE IF NOT EXISTS Accounts;
USE Accounts;
DELIMITER //

-- Accounts of a company, narrowed to an account group and/or a fixed group when those are not 0.
DROP PROCEDURE IF EXISTS SP_WEB_GetAccounts //
CREATE PROCEDURE SP_WEB_GetAccounts(IN Company_No INT, IN Fixed_Group_No INT, IN Group_No INT)
BEGIN
  SELECT a.Account_NO, a.Account_Name FROM Account a JOIN Account_Group g ON g.Group_No = a.Group_No
  WHERE a.Company_No = Company_No AND (IFNULL(Group_No, 0) = 0 OR a.Group_No = Group_No)
    AND (IFNULL(Fixed_Group_No, 0) = 0 OR g.Fixed_Group_No = Fixed_Group_No)
  ORDER BY a.Account_Name;
END //

DELIMITER ;

-- Masters and contractor reports
USE Accounts;
-- Masters and contractor reports: procedures of the Accounts database.
CREATE DATABASE IF NOT EXISTS Accounts;
USE Accounts;
DELIMITER //

-- The organisation's companies (taxschemes ddlCompany).
DROP PROCEDURE IF EXISTS SP_Web_Acc_CompanyNames //
CREATE PROCEDURE SP_Web_Acc_CompanyNames(IN GUID INT)
BEGIN
  SELECT c.Company_No AS company_no, c.Name AS name FROM Company c WHERE c.GUID = GUID ORDER BY c.Name;
END //

-- The accounts of a company as Id / Name.
DROP PROCEDURE IF EXISTS SP_Web_GetAccountList //
CREATE PROCEDURE SP_Web_GetAccountList(IN CompanyNo INT)
BEGIN
  SELECT a.Account_NO AS Id, a.Account_Name AS Name FROM Account a WHERE a.Company_No = CompanyNo ORDER BY a.Account_Name;
END //

DELIMITER ;

-- RA bills
USE Accounts;
-- RA bills: Accounts changes.
-- The percentage a TDS or WCT account deducts (RABillGeneration's GetTDSAccountDetails / GetWCTPercent).
ALTER TABLE Accounts.Account ADD COLUMN IF NOT EXISTS Tax_Per DOUBLE NOT NULL DEFAULT 0;
