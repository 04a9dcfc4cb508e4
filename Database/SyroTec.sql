-- The SyroTec database (MariaDB dialect): the tables and procedures that the code reaches, written from its callers.
CREATE DATABASE IF NOT EXISTS SyroTec;
USE SyroTec;

-- ---- The module pages' tables and procedures ----
USE SyroTec;

CREATE DATABASE IF NOT EXISTS SyroTec;
CREATE TABLE IF NOT EXISTS SyroTec.Budget_CompanyConfig (
  Company_No INT NOT NULL PRIMARY KEY,
  Use_BudgetLock INT NOT NULL DEFAULT 0
);

CREATE DATABASE IF NOT EXISTS SyroTec;
CREATE TABLE IF NOT EXISTS SyroTec.Budget_Config (
  ProjNo INT NOT NULL PRIMARY KEY,
  Use_BudgetLock INT NOT NULL DEFAULT 0
);

CREATE DATABASE IF NOT EXISTS SyroTec;
CREATE TABLE IF NOT EXISTS SyroTec.Budget_Consume (
  Consume_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  WB_Id INT NOT NULL,
  TaskNo INT NULL,
  Ref_Type INT NULL,
  Ref_Id INT NULL,
  Amount DECIMAL(19,4) NOT NULL,
  Remark VARCHAR(500) NULL,
  UserName VARCHAR(100) NULL,
  CompName VARCHAR(100) NULL,
  Created_On DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE DATABASE IF NOT EXISTS SyroTec;
CREATE TABLE IF NOT EXISTS SyroTec.Budget_Header (
  WB_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ProjNo INT NOT NULL,
  TaskNo INT NOT NULL,
  Released_Budget DECIMAL(19,4) NOT NULL DEFAULT 0,
  ValidTill_Date DATE NOT NULL
);

-- Labour library: the labour items of a library (Labour_No; Cat1 = its labour category, Labour_Category.Category_code).
CREATE DATABASE IF NOT EXISTS SyroTec;
CREATE TABLE IF NOT EXISTS SyroTec.Labour (
  Labour_No INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Lib_No INT NOT NULL,
  Labour_Name VARCHAR(200) NOT NULL DEFAULT '',
  Tree_ID VARCHAR(50) NOT NULL DEFAULT '',
  Unit_No INT NOT NULL DEFAULT 0,
  Cat1 INT NOT NULL DEFAULT 0,
  Cat2 INT NOT NULL DEFAULT 0
);

-- Labour categories of a library.
CREATE DATABASE IF NOT EXISTS SyroTec;
CREATE TABLE IF NOT EXISTS SyroTec.Labour_Category (
  Category_code INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Lib_No INT NOT NULL,
  Category_name VARCHAR(200) NOT NULL
);

-- Material library: the material items of a library (Mat_No).
CREATE DATABASE IF NOT EXISTS SyroTec;
CREATE TABLE IF NOT EXISTS SyroTec.Material (
  Mat_No INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Lib_No INT NOT NULL DEFAULT 0,
  Material_Name VARCHAR(200) NOT NULL DEFAULT ''
);

-- Projects (Projno) of an organisation; Lib_No = its labour/material library, Company_No = the company keeping its accounts.
CREATE DATABASE IF NOT EXISTS SyroTec;
CREATE TABLE IF NOT EXISTS SyroTec.Project (
  Projno INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  GUID INT NOT NULL DEFAULT 0,
  Projnm VARCHAR(200) NOT NULL DEFAULT '',
  Lib_No INT NOT NULL DEFAULT 0,
  Company_No INT NOT NULL DEFAULT 0
);

-- WBS tasks of a project (the task tree of WBSTreePopup; labour requirements hang on tasks).
CREATE DATABASE IF NOT EXISTS SyroTec;
CREATE TABLE IF NOT EXISTS SyroTec.Task (
  taskno INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ProjNO INT NOT NULL,
  Parent_TaskNo INT NOT NULL DEFAULT 0,
  tasknm VARCHAR(200) NOT NULL DEFAULT '',
  Tree_Id VARCHAR(50) NOT NULL DEFAULT '',
  Task_Type INT NOT NULL DEFAULT 0,
  TASK_VolOfWork DOUBLE NOT NULL DEFAULT 0,
  UnitOfWork VARCHAR(50) NOT NULL DEFAULT '',
  Status INT NOT NULL DEFAULT 0,
  Start_dt DATETIME NULL,
  Finish_dt DATETIME NULL
);

-- Labour required by a WBS task (the task's labour requirement).
CREATE DATABASE IF NOT EXISTS SyroTec;
CREATE TABLE IF NOT EXISTS SyroTec.Task_Labour (
  Task_No INT NOT NULL,
  Labour_No INT NOT NULL,
  Qty_Required DOUBLE NOT NULL DEFAULT 0,
  PRIMARY KEY (Task_No, Labour_No)
);

-- Units of measure of a library (labour estimate and commercial units).
CREATE DATABASE IF NOT EXISTS SyroTec;
CREATE TABLE IF NOT EXISTS SyroTec.Unit (
  Unit_No INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Lib_No INT NOT NULL DEFAULT 0,
  Unit_Name VARCHAR(50) NOT NULL DEFAULT ''
);

-- Contractors
USE SyroTec;
-- Labour of a library category (SearchBL.LabourListCategoryAndProjectWiseUC: accountslinkages.aspx
-- GetLabourListFromLibCat, SearchModalPopup type 35/44) with its count, and the project list count (GetProjectList).
CREATE DATABASE IF NOT EXISTS SyroTec;
USE SyroTec;
DELIMITER //

DROP PROCEDURE IF EXISTS Sp_Web_GetLabourListFromLabourCategory //
CREATE PROCEDURE Sp_Web_GetLabourListFromLabourCategory(IN LibNo INT, IN CatNo INT, IN labour_Name VARCHAR(200))
BEGIN
  SELECT l.Labour_No AS Id, l.Labour_Name AS Name FROM Labour l
  WHERE l.Lib_No = LibNo AND (IFNULL(CatNo, 0) = 0 OR l.Cat1 = CatNo)
    AND l.Labour_Name LIKE CONCAT('%', IFNULL(labour_Name, ''), '%')
  ORDER BY l.Labour_Name;
END //

DROP PROCEDURE IF EXISTS Sp_Web_GetLabourListFromLabourCategoryCount //
CREATE PROCEDURE Sp_Web_GetLabourListFromLabourCategoryCount(IN LibNo INT, IN CatNo INT, IN labour_Name VARCHAR(200))
BEGIN
  SELECT COUNT(*) AS RecordCount FROM Labour l
  WHERE l.Lib_No = LibNo AND (IFNULL(CatNo, 0) = 0 OR l.Cat1 = CatNo)
    AND l.Labour_Name LIKE CONCAT('%', IFNULL(labour_Name, ''), '%');
END //

DROP PROCEDURE IF EXISTS SP_Web_GetProjectListFromNameCount //
CREATE PROCEDURE SP_Web_GetProjectListFromNameCount(IN Project_Name VARCHAR(200), IN UserName VARCHAR(100), IN GUID INT)
BEGIN
  SELECT COUNT(*) AS RecordCount FROM Project p WHERE p.GUID = GUID AND p.Projnm LIKE CONCAT('%', IFNULL(Project_Name, ''), '%');
END //

DELIMITER ;

-- Masters and contractor reports
USE SyroTec;
-- Masters and contractor reports: procedures of the SyroTec database.
CREATE DATABASE IF NOT EXISTS SyroTec;
USE SyroTec;
DELIMITER //

-- The labour (contractor) categories of a library (ContractorListReport chkContList).
DROP PROCEDURE IF EXISTS SP_Web_GetCategoryList_LibraryWise //
CREATE PROCEDURE SP_Web_GetCategoryList_LibraryWise(IN Lib_no INT)
BEGIN
  SELECT c.Category_code AS Category_Code, c.Category_name AS Category_Name FROM Labour_Category c
   WHERE c.Lib_No = Lib_no ORDER BY c.Category_name;
END //

DELIMITER ;

-- Labour
USE SyroTec;
-- Labour: procedures in SyroTec.
-- The labour library is a tree by Tree_ID: each level adds three characters to its parent's Tree_ID
-- ('001' top level, '001002' under it); a labour with children is a group.
DELIMITER //

-- LabourLibraryDL.GetLabourNodeListFromLabourLib (LabourLibraryBL.GetLabourNodeList, the labour tree of
-- LabourControl.aspx): the labours of library Lib_No directly under labour Lib_Type_No (0: the top level),
-- with their number of children.
DROP PROCEDURE IF EXISTS SyroTec.SP_Web_GetLabourLib //
CREATE PROCEDURE SyroTec.SP_Web_GetLabourLib(IN Lib_No INT, IN Lib_Type_No INT)
BEGIN
  DECLARE parentTree VARCHAR(50) DEFAULT '';
  IF IFNULL(Lib_Type_No, 0) <> 0 THEN
    SELECT p.Tree_ID INTO parentTree FROM SyroTec.Labour p WHERE p.Labour_No = Lib_Type_No;
  END IF;
  SELECT l.Labour_No, l.Labour_Name AS Labour_name, l.Tree_ID,
         (SELECT COUNT(*) FROM SyroTec.Labour c WHERE c.Lib_No = l.Lib_No AND c.Tree_ID LIKE CONCAT(l.Tree_ID, '___')) AS Lib_Child_No
  FROM SyroTec.Labour l
  WHERE l.Lib_No = Lib_No AND l.Tree_ID LIKE CONCAT(parentTree, '___')
  ORDER BY l.Tree_ID;
END //

-- SearchDL.GetLabourListUC (LabourControl.aspx's labour list): the labours of library LibNo whose name
-- contains labour_Name (Id, Name for the search pickers; Tree_id selects the labour in the tree).
DROP PROCEDURE IF EXISTS SyroTec.Sp_Web_GetLabourList //
CREATE PROCEDURE SyroTec.Sp_Web_GetLabourList(IN LibNo INT, IN labour_Name VARCHAR(200))
BEGIN
  SELECT l.Labour_No AS Id, l.Labour_Name AS Name, l.Tree_ID AS Tree_id
  FROM SyroTec.Labour l
  WHERE l.Lib_No = LibNo AND l.Labour_Name LIKE CONCAT('%', IFNULL(labour_Name, ''), '%')
  ORDER BY l.Labour_Name;
END //

-- RateMasterDL.GetUnitLibrary (LabourRateMaster.aspx's units, WebMethod GetUnitFromLibID): a library's units.
DROP PROCEDURE IF EXISTS SyroTec.SP_Web_GetUnitLibrary //
CREATE PROCEDURE SyroTec.SP_Web_GetUnitLibrary(IN Lib_No INT)
BEGIN
  SELECT u.Unit_No, u.Unit_Name FROM SyroTec.Unit u WHERE u.Lib_No = Lib_No ORDER BY u.Unit_Name;
END //

DELIMITER ;

-- Work orders
USE SyroTec;
-- Work orders: procedures in SyroTec.
CREATE DATABASE IF NOT EXISTS SyroTec;
DELIMITER //

-- One level of a project's WBS (WBSTreePopup): the tasks under parentTaskNo (0 = the top level).
-- Task_Type 31 = a group (opened on demand), 4 = a task.
DROP PROCEDURE IF EXISTS SyroTec.SP_Web_GetTaskListFromTaskTbl //
CREATE PROCEDURE SyroTec.SP_Web_GetTaskListFromTaskTbl(IN projectNo INT, IN parentTaskNo INT)
BEGIN
  SELECT t.taskno, t.tasknm, t.Task_Type, t.TASK_VolOfWork, t.UnitOfWork, t.Status, t.Tree_Id
    FROM SyroTec.Task t
   WHERE t.ProjNO = projectNo AND t.Parent_TaskNo = IFNULL(parentTaskNo, 0)
   ORDER BY t.Tree_Id, t.taskno;
END //
DELIMITER ;

-- Work completion
USE SyroTec;
-- Lookups for WorkCompletionBrowse.aspx.
DELIMITER //

-- SearchDL.GetAllLabourListUC: the labour items of the library (of the project's library when LibNo is 0) whose name
-- contains LabourName (Id, Name for the pickers).
DROP PROCEDURE IF EXISTS SyroTec.Sp_Web_GetAllLabourList //
CREATE PROCEDURE SyroTec.Sp_Web_GetAllLabourList(IN ProjNo INT, IN LibNo INT, IN LabourName VARCHAR(200), IN GUID INT)
BEGIN
  SELECT l.Labour_No AS Id, l.Labour_Name AS Name, l.Labour_No, l.Labour_Name
  FROM SyroTec.Labour l
  WHERE l.Lib_No = IF(IFNULL(LibNo, 0) = 0, (SELECT p.Lib_No FROM SyroTec.Project p WHERE p.Projno = ProjNo AND p.GUID = GUID), LibNo)
    AND (IFNULL(LabourName, '') = '' OR l.Labour_Name LIKE CONCAT('%', LabourName, '%'))
  ORDER BY l.Labour_Name;
END //

DELIMITER ;

-- RA bills
USE SyroTec;
-- RA bills: SyroTec procedures.
DELIMITER //

-- A project's budget lock setting (0: none configured).
DROP PROCEDURE IF EXISTS SyroTec.SP_Web_UseBudgetLock //
CREATE PROCEDURE SyroTec.SP_Web_UseBudgetLock(IN ProjNo INT)
BEGIN
  SELECT IFNULL((SELECT c.Use_BudgetLock FROM SyroTec.Budget_Config c WHERE c.ProjNo = ProjNo), 0) AS Use_BudgetLock;
END //

DELIMITER ;

-- RA-bill reports
USE SyroTec;
-- RA-bill reports, reports by category, browse-report viewer: SyroTec procedures.
DELIMITER //

-- SearchDL.GetProjectistUC / GetProjectistUCWithoutRights (SearchPopup.ascx, SearchModalPopup.ascx): the
-- organisation's projects whose name holds Project_Name, as Id/Name for the picker.
DROP PROCEDURE IF EXISTS SyroTec.SP_Web_GetProjectListFromName //
CREATE PROCEDURE SyroTec.SP_Web_GetProjectListFromName(IN Project_Name VARCHAR(200), IN UserName VARCHAR(100), IN GUID INT, IN IsRight INT)
BEGIN
  SELECT p.Projno AS Id, p.Projnm AS Name, p.Lib_No
  FROM SyroTec.Project p
  WHERE p.GUID = GUID AND p.Projnm LIKE CONCAT('%', IFNULL(Project_Name, ''), '%')
  ORDER BY p.Projnm;
END //

-- SearchDL.GetLibraryNo: the project's library.
DROP PROCEDURE IF EXISTS SyroTec.SP_Web_GetLibraryNoForProject //
CREATE PROCEDURE SyroTec.SP_Web_GetLibraryNoForProject(IN Projno INT, IN GUID INT)
BEGIN
  SELECT p.Lib_No FROM SyroTec.Project p WHERE p.Projno = Projno AND p.GUID = GUID;
END //

DELIMITER ;
