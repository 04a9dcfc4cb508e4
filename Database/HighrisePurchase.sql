-- The HighrisePurchase database (MariaDB dialect): the tables and procedures that the code reaches, written from its callers.
CREATE DATABASE IF NOT EXISTS HighrisePurchase;
USE HighrisePurchase;

-- ---- The module pages' tables and procedures ----
USE HighrisePurchase;

-- Libraries (labour/material rate libraries) of an organisation.
CREATE DATABASE IF NOT EXISTS HighrisePurchase;
CREATE TABLE IF NOT EXISTS HighrisePurchase.Library (
  Lib_No INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  GUID INT NOT NULL DEFAULT 0,
  Lib_Name VARCHAR(200) NOT NULL
);

-- Purchase/work order settings per project (PO_AMENDMENT 2 or 3: quantities and rates of pending lines may be amended).
CREATE DATABASE IF NOT EXISTS HighrisePurchase;
CREATE TABLE IF NOT EXISTS HighrisePurchase.Purchase_Config (
  Project_Id INT NOT NULL PRIMARY KEY,
  PO_AMENDMENT INT NOT NULL DEFAULT 0
);

-- Report staging of the labour requisition print (SP_Rpt_Procurenment_Insert; report Labour_Req_Report selects on GUID, user_name, Start_dt - Lead_Time).
CREATE DATABASE IF NOT EXISTS HighrisePurchase;
CREATE TABLE IF NOT EXISTS HighrisePurchase.Rpt_Procurenment (
  Rpt_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Mat_No INT NOT NULL DEFAULT 0,
  Task_No INT NOT NULL DEFAULT 0,
  Start_dt DATETIME NULL,
  Lead_Time INT NOT NULL DEFAULT 0,
  Qty DOUBLE NOT NULL DEFAULT 0,
  Unit VARCHAR(50) NOT NULL DEFAULT '',
  Brand INT NOT NULL DEFAULT 0,
  Specification VARCHAR(1000) NOT NULL DEFAULT '',
  Remark VARCHAR(1000) NOT NULL DEFAULT '',
  Req_Id INT NOT NULL DEFAULT 0,
  user_name VARCHAR(100) NOT NULL DEFAULT '',
  Comp_Name VARCHAR(100) NOT NULL DEFAULT '',
  GUID INT NOT NULL DEFAULT 0
);

-- GST registration numbers per state of a contractor/supplier (Ref_Type says which, Ref_Id its id).
CREATE DATABASE IF NOT EXISTS HighrisePurchase;
CREATE TABLE IF NOT EXISTS HighrisePurchase.Statewise_RegNos (
  Ref_Id INT NOT NULL,
  Ref_Type INT NOT NULL,
  State_Id INT NOT NULL,
  Registered INT NOT NULL DEFAULT 0,
  Composit INT NOT NULL DEFAULT 0,
  Reg_No VARCHAR(50) NULL,
  Reg_date DATETIME NULL,
  Remark VARCHAR(500) NULL,
  Status INT NOT NULL DEFAULT 1,
  Entry_Date DATETIME NULL,
  User_Name VARCHAR(100) NULL,
  Address VARCHAR(500) NULL,
  PRIMARY KEY (Ref_Id, Ref_Type, State_Id)
);

CREATE DATABASE IF NOT EXISTS HighrisePurchase;
CREATE TABLE IF NOT EXISTS HighrisePurchase.Supplier (
  suppno INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  GUID INT NOT NULL DEFAULT 0,
  suppnm VARCHAR(200) NOT NULL
);

-- Tax schemes: up to eight tax heads, each a percentage of the basic amount.
CREATE DATABASE IF NOT EXISTS HighrisePurchase;
CREATE TABLE IF NOT EXISTS HighrisePurchase.Tax_Scheme (
  Tax_Scheme_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  GUID INT NOT NULL DEFAULT 0,
  Tax_Scheme_Name VARCHAR(200) NOT NULL DEFAULT '',
  TaxHeadName1 VARCHAR(50) NOT NULL DEFAULT '0', TaxHeadName2 VARCHAR(50) NOT NULL DEFAULT '0',
  TaxHeadName3 VARCHAR(50) NOT NULL DEFAULT '0', TaxHeadName4 VARCHAR(50) NOT NULL DEFAULT '0',
  TaxHeadName5 VARCHAR(50) NOT NULL DEFAULT '0', TaxHeadName6 VARCHAR(50) NOT NULL DEFAULT '0',
  TaxHeadName7 VARCHAR(50) NOT NULL DEFAULT '0', TaxHeadName8 VARCHAR(50) NOT NULL DEFAULT '0',
  Tax1_Per DOUBLE NOT NULL DEFAULT 0, Tax2_Per DOUBLE NOT NULL DEFAULT 0, Tax3_Per DOUBLE NOT NULL DEFAULT 0,
  Tax4_Per DOUBLE NOT NULL DEFAULT 0, Tax5_Per DOUBLE NOT NULL DEFAULT 0, Tax6_Per DOUBLE NOT NULL DEFAULT 0,
  Tax7_Per DOUBLE NOT NULL DEFAULT 0, Tax8_Per DOUBLE NOT NULL DEFAULT 0,
  Receiver_Per DOUBLE NOT NULL DEFAULT 0
);

-- Contractors
USE HighrisePurchase;
-- Counts that accountslinkages.aspx's lookup WebMethods compare their cached lists with (SearchBL, LabourControlBL, RateMasterDL).
CREATE DATABASE IF NOT EXISTS HighrisePurchase;
USE HighrisePurchase;
DELIMITER //

DROP PROCEDURE IF EXISTS SP_Web_GetLibraryListCount //
CREATE PROCEDURE SP_Web_GetLibraryListCount(IN GUID INT)
BEGIN
  SELECT COUNT(*) AS RecordCount FROM Library l WHERE l.GUID = GUID;
END //

DROP PROCEDURE IF EXISTS SP_Web_GetProjectList_LibraryWiseCount //
CREATE PROCEDURE SP_Web_GetProjectList_LibraryWiseCount(IN lib_no INT, IN Role_ID VARCHAR(50), IN GUID INT, IN UserId VARCHAR(50))
BEGIN
  SELECT COUNT(*) AS RecordCount FROM SyroTec.Project p WHERE p.Lib_No = lib_no AND p.GUID = GUID;
END //

DROP PROCEDURE IF EXISTS SP_Web_GetTaxSchemeCount //
CREATE PROCEDURE SP_Web_GetTaxSchemeCount(IN GUID INT)
BEGIN
  SELECT COUNT(*) AS RecordCount FROM Tax_Scheme s WHERE s.GUID = GUID;
END //

DELIMITER ;

-- Contractors
USE HighrisePurchase;
-- Contractors: procedures of the HighrisePurchase database that the contractor pages reach.
CREATE DATABASE IF NOT EXISTS HighrisePurchase;
USE HighrisePurchase;
DELIMITER //

-- Libraries of the organisation (Lib_No, Lib_Name).
DROP PROCEDURE IF EXISTS SP_Web_GetLibraryList //
CREATE PROCEDURE SP_Web_GetLibraryList(IN GUID INT)
BEGIN
  SELECT l.Lib_No, l.Lib_Name FROM Library l WHERE l.GUID = GUID ORDER BY l.Lib_Name;
END //

-- Contractor.aspx account set-up: companies, account groups, and (third set, read by the page) fixed groups.
DROP PROCEDURE IF EXISTS SP_Web_GetCreateAccountDetails //
CREATE PROCEDURE SP_Web_GetCreateAccountDetails(IN GUID INT)
BEGIN
  SELECT c.Company_No, c.Name FROM Accounts.Company c WHERE c.GUID = GUID ORDER BY c.Company_No;
  SELECT g.Group_No AS group_no, g.Group_Name, g.Company_No FROM Accounts.Account_Group g
    JOIN Accounts.Company c ON c.Company_No = g.Company_No WHERE c.GUID = GUID ORDER BY g.Group_Name;
  SELECT f.Group_No AS group_no, f.Group_Name FROM Accounts.Fixed_Group f WHERE f.GUID = GUID ORDER BY f.Group_Name;
END //

-- A fixed account group by number.
DROP PROCEDURE IF EXISTS SP_Web_GetFixedAccount_GroupWise //
CREATE PROCEDURE SP_Web_GetFixedAccount_GroupWise(IN Group_no INT, IN GUID INT)
BEGIN
  SELECT f.Group_No, f.Group_Name FROM Accounts.Fixed_Group f WHERE f.Group_No = Group_no;
END //

-- Account groups of one company.
DROP PROCEDURE IF EXISTS SP_Web_GetAccountGroup_CompanyWise //
CREATE PROCEDURE SP_Web_GetAccountGroup_CompanyWise(IN company_no INT)
BEGIN
  SELECT g.Group_No AS group_no, g.Group_Name FROM Accounts.Account_Group g WHERE g.Company_No = company_no ORDER BY g.Group_Name;
END //

-- GST registration control: every state with the party's registration there (Ref_Id 0 = none saved yet).
DROP PROCEDURE IF EXISTS Sp_Get_Statewise_RegNos //
CREATE PROCEDURE Sp_Get_Statewise_RegNos(IN Ref_Id INT, IN Ref_Type INT)
BEGIN
  SELECT s.State_Id, s.State_Name, IFNULL(r.Ref_Id, 0) AS Ref_Id, IFNULL(r.Registered, 0) AS Registered, IFNULL(r.Composit, 0) AS Composit,
    IFNULL(r.Reg_No, '') AS Reg_No, r.Reg_date, IFNULL(r.Remark, '') AS Remark, IFNULL(r.Address, '') AS Address
  FROM Accounts.State s LEFT JOIN Statewise_RegNos r ON r.State_Id = s.State_Id AND r.Ref_Id = Ref_Id AND r.Ref_Type = Ref_Type
  ORDER BY s.State_Name;
END //

-- Saves one state's registration of a party (contractor: Ref_Type 2).
DROP PROCEDURE IF EXISTS Sp_Statewise_RegNos_InsertUpdate //
CREATE PROCEDURE Sp_Statewise_RegNos_InsertUpdate(IN Ref_Id INT, IN Ref_Type INT, IN State_Id INT, IN Registered INT, IN Composit INT,
  IN Reg_No VARCHAR(50), IN Reg_date DATETIME, IN Remark VARCHAR(500), IN Status INT, IN Entry_Date DATETIME, IN User_Name VARCHAR(100),
  IN Address VARCHAR(500))
BEGIN
  INSERT INTO Statewise_RegNos (Ref_Id, Ref_Type, State_Id, Registered, Composit, Reg_No, Reg_date, Remark, Status, Entry_Date, User_Name, Address)
  VALUES (Ref_Id, Ref_Type, State_Id, IFNULL(Registered, 0), IFNULL(Composit, 0), Reg_No, Reg_date, Remark, IFNULL(Status, 0), Entry_Date, User_Name, Address)
  ON DUPLICATE KEY UPDATE Registered = VALUES(Registered), Composit = VALUES(Composit), Reg_No = VALUES(Reg_No), Reg_date = VALUES(Reg_date),
    Remark = VALUES(Remark), Status = VALUES(Status), Entry_Date = VALUES(Entry_Date), User_Name = VALUES(User_Name), Address = VALUES(Address);
END //

DELIMITER ;

-- Masters and contractor reports
USE HighrisePurchase;
-- Masters and contractor reports: procedures of the HighrisePurchase database.
CREATE DATABASE IF NOT EXISTS HighrisePurchase;
USE HighrisePurchase;
DELIMITER //

-- The organisation's projects (ContractorPaymentReport chklistProjectList).
DROP PROCEDURE IF EXISTS SP_Web_GetProjectList //
CREATE PROCEDURE SP_Web_GetProjectList(IN RoleId VARCHAR(50), IN GUID INT, IN UserId VARCHAR(50))
BEGIN
  SELECT p.Projno AS ProjNo, p.Projnm AS ProjNM FROM SyroTec.Project p WHERE p.GUID = GUID ORDER BY p.Projnm;
END //

DELIMITER ;

-- Labour
USE HighrisePurchase;
-- Labour: procedures in HighrisePurchase.
DELIMITER //

-- LabourControlDL.GetProjectistLibraryWise: the organisation's projects on library lib_no.
DROP PROCEDURE IF EXISTS HighrisePurchase.SP_Web_GetProjectList_LibraryWise //
CREATE PROCEDURE HighrisePurchase.SP_Web_GetProjectList_LibraryWise(IN lib_no INT, IN Role_ID VARCHAR(50), IN GUID INT, IN UserId VARCHAR(50))
BEGIN
  SELECT p.Projno AS ProjNo, p.Projnm AS ProjNM
  FROM SyroTec.Project p
  WHERE p.Lib_No = lib_no AND p.GUID = GUID
  ORDER BY p.Projnm;
END //

-- LabourControlDL.GetProjectNameFromProjectNo: a project's name.
DROP PROCEDURE IF EXISTS HighrisePurchase.SP_Web_GetProjectNameFromNo //
CREATE PROCEDURE HighrisePurchase.SP_Web_GetProjectNameFromNo(IN ProjectNo INT)
BEGIN
  SELECT p.Projnm FROM SyroTec.Project p WHERE p.Projno = ProjectNo;
END //

-- RateMasterDL.GetTaxScheme: the organisation's tax schemes.
DROP PROCEDURE IF EXISTS HighrisePurchase.SP_Web_GetTaxScheme //
CREATE PROCEDURE HighrisePurchase.SP_Web_GetTaxScheme(IN GUID INT)
BEGIN
  SELECT s.Tax_Scheme_Id, s.Tax_Scheme_Name FROM HighrisePurchase.Tax_Scheme s WHERE s.GUID = GUID ORDER BY s.Tax_Scheme_Name;
END //

-- RateMasterDL.GetTaxSchemeIdWise: a tax scheme with the names of its eight heads.
DROP PROCEDURE IF EXISTS HighrisePurchase.SP_Web_GetTaxSchemeIdWise //
CREATE PROCEDURE HighrisePurchase.SP_Web_GetTaxSchemeIdWise(IN TaxSchemeId INT)
BEGIN
  SELECT s.Tax_Scheme_Id, s.Tax_Scheme_Name, s.TaxHeadName1, s.TaxHeadName2, s.TaxHeadName3, s.TaxHeadName4,
         s.TaxHeadName5, s.TaxHeadName6, s.TaxHeadName7, s.TaxHeadName8
  FROM HighrisePurchase.Tax_Scheme s WHERE s.Tax_Scheme_Id = TaxSchemeId;
END //

DELIMITER ;

-- Labour requisition
USE HighrisePurchase;
-- Report staging of the labour requisition print (LabourRequisition.aspx).
USE HighrisePurchase;
DELIMITER //

-- Clears the user's staged lines (user, host, organisation).
DROP PROCEDURE IF EXISTS SP_Web_Rpt_Procurenment_Delete //
CREATE PROCEDURE SP_Web_Rpt_Procurenment_Delete(IN usrname VARCHAR(100), IN Compname VARCHAR(100), IN GUID INT)
BEGIN
  DELETE s FROM Rpt_Procurenment s WHERE s.user_name = IFNULL(usrname, '') AND s.Comp_Name = IFNULL(Compname, '') AND s.GUID = GUID;
END //

-- Stages one line (MatNo = the labour item).
DROP PROCEDURE IF EXISTS SP_Rpt_Procurenment_Insert //
CREATE PROCEDURE SP_Rpt_Procurenment_Insert(IN MatNo INT, IN TaskNo INT, IN stdate DATETIME, IN Lead_time INT, IN Qty DOUBLE, IN unit VARCHAR(50),
  IN brand INT, IN spec VARCHAR(1000), IN remark VARCHAR(1000), IN ReqId INT, IN usrname VARCHAR(100), IN Compname VARCHAR(100), IN GUID INT)
BEGIN
  INSERT INTO Rpt_Procurenment (Mat_No, Task_No, Start_dt, Lead_Time, Qty, Unit, Brand, Specification, Remark, Req_Id, user_name, Comp_Name, GUID)
    VALUES (IFNULL(MatNo, 0), IFNULL(TaskNo, 0), stdate, IFNULL(Lead_time, 0), IFNULL(Qty, 0), IFNULL(unit, ''), IFNULL(brand, 0), IFNULL(spec, ''),
            IFNULL(remark, ''), IFNULL(ReqId, 0), IFNULL(usrname, ''), IFNULL(Compname, ''), GUID);
END //

DELIMITER ;

-- Work orders
USE HighrisePurchase;
-- Work orders: procedures in HighrisePurchase.
CREATE DATABASE IF NOT EXISTS HighrisePurchase;
DELIMITER //

-- Taxes of a scheme on a basic amount: head n = BasicAmt0 x its percentage; the receiver's share
-- (Receiver_Per of each head) goes to _Rec, the rest to _Pro. TaxHead_n gives the head's name.
DROP PROCEDURE IF EXISTS HighrisePurchase.SP_CalculateTaxProvRec //
CREATE PROCEDURE HighrisePurchase.SP_CalculateTaxProvRec(IN Tax_Scheme_Id INT,
  IN BasicAmt0 DOUBLE, IN BasicAmt1 DOUBLE, IN BasicAmt2 DOUBLE, IN BasicAmt3 DOUBLE, IN BasicAmt4 DOUBLE,
  IN BasicAmt5 DOUBLE, IN BasicAmt6 DOUBLE, IN BasicAmt7 DOUBLE, IN BasicAmt8 DOUBLE,
  INOUT Tax1 DOUBLE, INOUT Tax2 DOUBLE, INOUT Tax3 DOUBLE, INOUT Tax4 DOUBLE, INOUT Tax5 DOUBLE, INOUT Tax6 DOUBLE, INOUT Tax7 DOUBLE, INOUT Tax8 DOUBLE,
  INOUT Tax1_Pro DOUBLE, INOUT Tax2_Pro DOUBLE, INOUT Tax3_Pro DOUBLE, INOUT Tax4_Pro DOUBLE, INOUT Tax5_Pro DOUBLE, INOUT Tax6_Pro DOUBLE, INOUT Tax7_Pro DOUBLE, INOUT Tax8_Pro DOUBLE,
  INOUT Tax1_Rec DOUBLE, INOUT Tax2_Rec DOUBLE, INOUT Tax3_Rec DOUBLE, INOUT Tax4_Rec DOUBLE, INOUT Tax5_Rec DOUBLE, INOUT Tax6_Rec DOUBLE, INOUT Tax7_Rec DOUBLE, INOUT Tax8_Rec DOUBLE,
  INOUT Tax1Basis DOUBLE, INOUT Tax2Basis DOUBLE, INOUT Tax3Basis DOUBLE, INOUT Tax4Basis DOUBLE, INOUT Tax5Basis DOUBLE, INOUT Tax6Basis DOUBLE, INOUT Tax7Basis DOUBLE, INOUT Tax8Basis DOUBLE,
  INOUT TaxHead_1 VARCHAR(50), INOUT TaxHead_2 VARCHAR(50), INOUT TaxHead_3 VARCHAR(50), INOUT TaxHead_4 VARCHAR(50),
  INOUT TaxHead_5 VARCHAR(50), INOUT TaxHead_6 VARCHAR(50), INOUT TaxHead_7 VARCHAR(50), INOUT TaxHead_8 VARCHAR(50))
BEGIN
  DECLARE p1, p2, p3, p4, p5, p6, p7, p8, r DOUBLE DEFAULT 0;
  DECLARE b DOUBLE DEFAULT IFNULL(BasicAmt0, 0);
  SELECT s.Tax1_Per, s.Tax2_Per, s.Tax3_Per, s.Tax4_Per, s.Tax5_Per, s.Tax6_Per, s.Tax7_Per, s.Tax8_Per, s.Receiver_Per / 100,
         s.TaxHeadName1, s.TaxHeadName2, s.TaxHeadName3, s.TaxHeadName4, s.TaxHeadName5, s.TaxHeadName6, s.TaxHeadName7, s.TaxHeadName8
    INTO p1, p2, p3, p4, p5, p6, p7, p8, r, TaxHead_1, TaxHead_2, TaxHead_3, TaxHead_4, TaxHead_5, TaxHead_6, TaxHead_7, TaxHead_8
    FROM HighrisePurchase.Tax_Scheme s WHERE s.Tax_Scheme_Id = Tax_Scheme_Id;
  SET Tax1 = b * p1 / 100, Tax2 = b * p2 / 100, Tax3 = b * p3 / 100, Tax4 = b * p4 / 100,
      Tax5 = b * p5 / 100, Tax6 = b * p6 / 100, Tax7 = b * p7 / 100, Tax8 = b * p8 / 100;
  SET Tax1_Rec = Tax1 * r, Tax2_Rec = Tax2 * r, Tax3_Rec = Tax3 * r, Tax4_Rec = Tax4 * r,
      Tax5_Rec = Tax5 * r, Tax6_Rec = Tax6 * r, Tax7_Rec = Tax7 * r, Tax8_Rec = Tax8 * r;
  SET Tax1_Pro = Tax1 - Tax1_Rec, Tax2_Pro = Tax2 - Tax2_Rec, Tax3_Pro = Tax3 - Tax3_Rec, Tax4_Pro = Tax4 - Tax4_Rec,
      Tax5_Pro = Tax5 - Tax5_Rec, Tax6_Pro = Tax6 - Tax6_Rec, Tax7_Pro = Tax7 - Tax7_Rec, Tax8_Pro = Tax8 - Tax8_Rec;
  SET Tax1Basis = b, Tax2Basis = b, Tax3Basis = b, Tax4Basis = b, Tax5Basis = b, Tax6Basis = b, Tax7Basis = b, Tax8Basis = b;
END //

-- GST registrations of a contractor (Ref_Type 2) per state, for the work order's state list.
DROP PROCEDURE IF EXISTS HighrisePurchase.Sp_Web_GetStatewiseRegNos //
CREATE PROCEDURE HighrisePurchase.Sp_Web_GetStatewiseRegNos(IN Ref_Id INT, IN Ref_Type INT)
BEGIN
  SELECT r.State_Id, s.State_Name AS State, s.State_Name, r.Reg_No, r.Registered, r.Composit
    FROM HighrisePurchase.Statewise_RegNos r LEFT JOIN Accounts.State s ON s.State_Id = r.State_Id
   WHERE r.Ref_Id = Ref_Id AND r.Ref_Type = Ref_Type AND r.Status = 1
   ORDER BY s.State_Name;
END //

-- A project's purchase settings (PO_AMENDMENT); no row when it has none.
DROP PROCEDURE IF EXISTS HighrisePurchase.SP_WebGetPurchaseConfig //
CREATE PROCEDURE HighrisePurchase.SP_WebGetPurchaseConfig(IN Project_Id INT)
BEGIN
  SELECT c.PO_AMENDMENT FROM HighrisePurchase.Purchase_Config c WHERE c.Project_Id = Project_Id;
END //
DELIMITER ;

-- Work order browse
USE HighrisePurchase;
-- workorderbrowse.aspx: procedures in HighrisePurchase.
CREATE DATABASE IF NOT EXISTS HighrisePurchase;
DELIMITER //

-- The revisions of a work order of a project (RABillDL.GetWORevisionNo).
DROP PROCEDURE IF EXISTS HighrisePurchase.SP_Web_GetWORevisionNo //
CREATE PROCEDURE HighrisePurchase.SP_Web_GetWORevisionNo(IN ProjectId INT, IN WONO INT)
BEGIN
  SELECT DISTINCT d.Revision FROM HighriseContracting.WO_Detail d JOIN HighriseContracting.WO_Header h ON h.WO_No = d.WO_No
   WHERE d.WO_No = WONO AND (IFNULL(ProjectId, 0) = 0 OR h.Project_Id = ProjectId) ORDER BY d.Revision;
END //

DELIMITER ;

-- RA bills
USE HighrisePurchase;
-- RA bills: HighrisePurchase procedures.
DELIMITER //

-- A contractor's (Ref_Type 2) GST registration in a state.
DROP PROCEDURE IF EXISTS HighrisePurchase.SP_Web_GetContractorReqStatus //
CREATE PROCEDURE HighrisePurchase.SP_Web_GetContractorReqStatus(IN ContractorId INT, IN StateId INT)
BEGIN
  SELECT r.Registered, r.Composit, IFNULL(r.Reg_No, '') AS Reg_No FROM HighrisePurchase.Statewise_RegNos r
   WHERE r.Ref_Id = ContractorId AND r.Ref_Type = 2 AND r.State_Id = StateId;
END //

DELIMITER ;

DELIMITER //

-- Whether the organisation runs RA bills through a work flow (1) or not (0).
DROP PROCEDURE IF EXISTS HighrisePurchase.SP_web_CheckworkflowExits //
CREATE PROCEDURE HighrisePurchase.SP_web_CheckworkflowExits(IN GUID INT)
BEGIN
  SELECT IFNULL((SELECT c.WorkFlow FROM HighriseContracting.WorkFlow_Config c WHERE c.GUID = GUID), 0) AS WorkFlow;
END //

DELIMITER ;

-- RA-bill reports
USE HighrisePurchase;
-- RA-bill reports, reports by category, browse-report viewer: HighrisePurchase procedures.
DELIMITER //

-- ReportsDL.GetAllSuppliers (ReportsbyCategory.aspx GetSupplier / GetMenu): every supplier.
DROP PROCEDURE IF EXISTS HighrisePurchase.SP_Web_GetAllSuppliers //
CREATE PROCEDURE HighrisePurchase.SP_Web_GetAllSuppliers()
BEGIN
  SELECT s.suppno, s.suppnm FROM HighrisePurchase.Supplier s ORDER BY s.suppnm;
END //

DELIMITER ;
