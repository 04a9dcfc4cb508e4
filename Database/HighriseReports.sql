-- The HighriseReports database (MariaDB dialect): the tables and procedures that the code reaches, written from its callers.
CREATE DATABASE IF NOT EXISTS HighriseReports;
USE HighriseReports;

-- ---- The module pages' tables and procedures ----
USE HighriseReports;

-- Contractors
USE HighriseReports;
-- Excel export of ContractorInsurance.aspx (ContractorDL.ExpRpt_InsuranceDetails), shape of the
-- SP_Cont_ExpRpt_* procedures: T0 {Total_Pages, ReportFileName, LogoFilePath}, T1 heading lines, T2 rows (1000 a page).
-- Filters as the page's print formula: Policy_Start in From_Date..To_Date; Work_Status -1 = all;
-- Policy_Status -1 all, 0 live (end on or after today), 1 expired (end before today), 2 no end date.
CREATE DATABASE IF NOT EXISTS HighriseReports;
USE HighriseReports;
DELIMITER //

DROP PROCEDURE IF EXISTS SP_Cont_ExpRpt_InsuPolicyDet //
CREATE PROCEDURE SP_Cont_ExpRpt_InsuPolicyDet(IN Cont_no INT, IN Proj_no INT, IN PolicyType_Id INT, IN From_Date DATETIME,
  IN To_Date DATETIME, IN Work_Status INT, IN Policy_Status INT, IN Guid INT, IN rptContractor VARCHAR(200),
  IN rptProject VARCHAR(200), IN rptPolicyStatus VARCHAR(100), IN rptWorkStatus VARCHAR(100), IN PageIndex INT)
BEGIN
  DECLARE total INT DEFAULT 0;
  DECLARE skipRows INT DEFAULT 0;
  DROP TEMPORARY TABLE IF EXISTS tmpInsu;
  CREATE TEMPORARY TABLE tmpInsu AS
    SELECT d.Doc_Id, d.policy_no, IFNULL(t.Policy_Type, '') AS Policy_Type, d.Policy_Start, d.Policy_End, d.Persons,
           IFNULL(d.Location, '') AS Location, d.Work_Status, IFNULL(d.Remark, '') AS Remark
    FROM HighriseContracting.Insurance_Details d
    JOIN HighriseContracting.Contractor c ON c.contno = d.Cont_no
    LEFT JOIN HighriseContracting.Policy_Type t ON t.PolicyType_Id = d.PolicyType_Id
    WHERE c.GUID = Guid AND d.Cont_no = Cont_no AND d.Proj_no = Proj_no AND d.PolicyType_Id = PolicyType_Id
      AND DATE(d.Policy_Start) BETWEEN DATE(From_Date) AND DATE(To_Date)
      AND (IFNULL(Work_Status, -1) = -1 OR d.Work_Status = Work_Status)
      AND (IFNULL(Policy_Status, -1) = -1
           OR (Policy_Status = 0 AND d.Policy_End IS NOT NULL AND DATE(d.Policy_End) >= CURDATE())
           OR (Policy_Status = 1 AND d.Policy_End IS NOT NULL AND DATE(d.Policy_End) < CURDATE())
           OR (Policy_Status = 2 AND d.Policy_End IS NULL));
  SELECT COUNT(*) INTO total FROM tmpInsu;
  SET skipRows = (GREATEST(IFNULL(PageIndex, 1), 1) - 1) * 1000;
  SELECT GREATEST(CEIL(total / 1000), 1) AS Total_Pages, 'ContractorInsurance' AS ReportFileName, '' AS LogoFilePath;
  SELECT CONCAT('Insurance Details: ', IFNULL(rptContractor, ''), ' / ', IFNULL(rptProject, '')) AS Heading
  UNION ALL SELECT CONCAT('Policy Status: ', IFNULL(rptPolicyStatus, ''), '  Work Status: ', IFNULL(rptWorkStatus, ''),
         '  From ', DATE_FORMAT(From_Date, '%d/%m/%Y'), ' To ', DATE_FORMAT(To_Date, '%d/%m/%Y'));
  SELECT i.policy_no AS `Policy No`, i.Policy_Type AS `Policy Type`, i.Policy_Start AS `Policy Start`, i.Policy_End AS `Policy End`,
         i.Persons, i.Location, CASE i.Work_Status WHEN 0 THEN 'Working' ELSE 'Not Working' END AS `Work Status`, i.Remark
  FROM tmpInsu i ORDER BY i.Policy_Start, i.Doc_Id
  LIMIT skipRows, 1000;
  DROP TEMPORARY TABLE IF EXISTS tmpInsu;
END //

DELIMITER ;

-- Labour
USE HighriseReports;
-- Labour: Excel export procedures in HighriseReports (shape: T0 Total_Pages, ReportFileName,
-- LogoFilePath; T1 heading lines; T2 the rows of page PageIndex, 1-based).
CREATE DATABASE IF NOT EXISTS HighriseReports;
DELIMITER //

-- SearchDL.ExpRpt_LabRateMast (LabourRateMaster.aspx Excel): the rate lines of list LRM_Id (Detail_Status 0:
-- every status), optionally of one labour and contractor, 1000 rows a page.
DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_LabRateMast //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_LabRateMast(IN GUID INT, IN LRM_Id INT, IN Detail_Status INT,
  IN Labour_Id INT, IN Contractor_Id INT, IN PageIndex INT)
BEGIN
  DECLARE total INT DEFAULT 0;
  DECLARE skipRows INT DEFAULT 0;
  SELECT COUNT(*) INTO total FROM HighriseContracting.LRM_Detail d
   WHERE d.LRM_Id = LRM_Id AND (IFNULL(Detail_Status, 0) = 0 OR d.Detail_Status = Detail_Status)
     AND (IFNULL(Labour_Id, 0) = 0 OR d.Labour_Id = Labour_Id) AND (IFNULL(Contractor_Id, 0) = 0 OR d.Contractor_Id = Contractor_Id);
  SET skipRows = (GREATEST(IFNULL(PageIndex, 1), 1) - 1) * 1000;
  SELECT GREATEST(CEIL(total / 1000), 1) AS Total_Pages, 'LabourRateMaster' AS ReportFileName, '' AS LogoFilePath;
  SELECT CONCAT('Labour Rate Master: ', IFNULL((SELECT h.LRM_Name FROM HighriseContracting.LRM_Header h WHERE h.LRM_Id = LRM_Id), '')) AS Heading;
  SELECT l.Labour_Name AS Labour, IFNULL(c.contnm, '') AS Contractor, d.Net_Rate AS Rate, d.Mat_Rate AS `Material Rate`,
         d.Discount, d.Credit AS `Credit Days`, IFNULL(s.Tax_Scheme_Name, '') AS `Tax Scheme`,
         CASE d.Detail_Status WHEN 1 THEN 'Invalid' WHEN 3 THEN 'Approved' ELSE 'Valid' END AS Status,
         IFNULL(d.LRM_Remark, '') AS Remark, d.LRMDetail_Date AS `Entry Date`
  FROM HighriseContracting.LRM_Detail d
  JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_Id
  LEFT JOIN HighriseContracting.Contractor c ON c.contno = d.Contractor_Id
  LEFT JOIN HighrisePurchase.Tax_Scheme s ON s.Tax_Scheme_Id = d.Tax_Scheme_id
  WHERE d.LRM_Id = LRM_Id AND (IFNULL(Detail_Status, 0) = 0 OR d.Detail_Status = Detail_Status)
    AND (IFNULL(Labour_Id, 0) = 0 OR d.Labour_Id = Labour_Id) AND (IFNULL(Contractor_Id, 0) = 0 OR d.Contractor_Id = Contractor_Id)
  ORDER BY l.Labour_Name, d.Detail_Id
  LIMIT skipRows, 1000;
END //

DELIMITER ;

-- Labour requisition
USE HighriseReports;
-- Excel exports of the labour requisition pages (T0 {Total_Pages, ReportFileName, LogoFilePath}, T1 heading, T2 rows; 1000 rows a page).
USE HighriseReports;
DELIMITER //

-- LabourRequisition.aspx: the staged lines (SP_Rpt_Procurenment_Insert) of the user and organisation for the project's tasks whose start less lead time
-- falls between FromDate and ToDate.
DROP PROCEDURE IF EXISTS SP_Cont_ExpRpt_LabReq //
CREATE PROCEDURE SP_Cont_ExpRpt_LabReq(IN ProjNo INT, IN User_Name VARCHAR(100), IN FromDate DATETIME, IN ToDate DATETIME, IN GUID INT, IN PageIndex INT)
BEGIN
  DECLARE total INT DEFAULT 0;
  DECLARE skipRows INT DEFAULT 0;
  DROP TEMPORARY TABLE IF EXISTS tmpExpLabReq;
  CREATE TEMPORARY TABLE tmpExpLabReq AS
    SELECT s.Rpt_Id, t.tasknm AS Task, l.Labour_Name AS Labour, s.Start_dt AS `Start Date`, s.Lead_Time AS `Lead Time`,
           s.Start_dt - INTERVAL s.Lead_Time DAY AS `Requisition By`, s.Qty, s.Unit, s.Specification, s.Remark
    FROM HighrisePurchase.Rpt_Procurenment s
    JOIN SyroTec.Task t ON t.taskno = s.Task_No
    JOIN SyroTec.Labour l ON l.Labour_No = s.Mat_No
    WHERE s.GUID = GUID AND s.user_name = IFNULL(User_Name, '') AND t.ProjNO = ProjNo
      AND DATE(s.Start_dt - INTERVAL s.Lead_Time DAY) BETWEEN DATE(FromDate) AND DATE(ToDate);
  SELECT COUNT(*) INTO total FROM tmpExpLabReq;
  SET skipRows = (GREATEST(IFNULL(PageIndex, 1), 1) - 1) * 1000;
  SELECT GREATEST(CEIL(total / 1000), 1) AS Total_Pages, 'LabourRequisition' AS ReportFileName, '' AS LogoFilePath;
  SELECT CONCAT('Labour Requisition: ', IFNULL((SELECT p.Projnm FROM SyroTec.Project p WHERE p.Projno = ProjNo), ''), ', ',
                DATE_FORMAT(FromDate, '%d/%m/%Y'), ' - ', DATE_FORMAT(ToDate, '%d/%m/%Y')) AS Heading;
  SELECT a.Task, a.Labour, a.`Start Date`, a.`Lead Time`, a.`Requisition By`, a.Qty, a.Unit, a.Specification, a.Remark
    FROM tmpExpLabReq a ORDER BY a.Rpt_Id LIMIT skipRows, 1000;
  DROP TEMPORARY TABLE IF EXISTS tmpExpLabReq;
END //

-- labourrequisitionbrowse.aspx: the requisitions staged by SP_RptLabourRequisition_Insert for the user and host; ProjName, Req_Date and Labour_Name are the filters' text.
DROP PROCEDURE IF EXISTS SP_Cont_ExpRpt_LabReqBrowse //
CREATE PROCEDURE SP_Cont_ExpRpt_LabReqBrowse(IN ProjName VARCHAR(300), IN Req_Date VARCHAR(300), IN Labour_Name VARCHAR(300), IN User_Name VARCHAR(100),
  IN Host_Name VARCHAR(100), IN GUID INT, IN PageIndex INT)
BEGIN
  DECLARE total INT DEFAULT 0;
  DECLARE skipRows INT DEFAULT 0;
  SELECT COUNT(*) INTO total FROM HighriseContracting.Rpt_LabourRequisition s
   WHERE s.GUID = GUID AND s.UserName = IFNULL(User_Name, '') AND s.HostName = IFNULL(Host_Name, '');
  SET skipRows = (GREATEST(IFNULL(PageIndex, 1), 1) - 1) * 1000;
  SELECT GREATEST(CEIL(total / 1000), 1) AS Total_Pages, 'LabourRequisitionBrowse' AS ReportFileName, '' AS LogoFilePath;
  SELECT CONCAT_WS(', ', NULLIF(ProjName, ''), NULLIF(Req_Date, ''), NULLIF(Labour_Name, '')) AS Heading;
  SELECT s.Requisition_Id AS `Requisition No`, s.Requisition_Date AS `Requisition Date`, s.Requirement_Date AS `Requirement Date`,
         s.Labour_Name AS Labour, s.Tasknm AS Task, s.Qty, s.Approved_Qty AS `Approved Qty`, s.ReqStatus AS Status,
         s.Approval_Date AS `Approval Date`, IFNULL(s.Approved_by, '') AS `Approved By`, IFNULL(s.Specifications, '') AS Specifications, IFNULL(s.Remark, '') AS Remark
  FROM HighriseContracting.Rpt_LabourRequisition s
  WHERE s.GUID = GUID AND s.UserName = IFNULL(User_Name, '') AND s.HostName = IFNULL(Host_Name, '')
  ORDER BY s.Requisition_Id LIMIT skipRows, 1000;
END //

DELIMITER ;

-- Work order browse
USE HighriseReports;
-- workorderbrowse.aspx Excel summary: export procedures in HighriseReports (shape: T0 Total_Pages,
-- ReportFileName, LogoFilePath; T1 heading lines; T2 the rows of page PageIndex, 1-based, 1000 rows a page).
CREATE DATABASE IF NOT EXISTS HighriseReports;
DELIMITER //

-- The work order lines of the browse filters (0 / -999 status / '' = any; dates on the order's date, To_Date
-- included), ordered by Grouping (Project, Labour or Contractor first).
DROP PROCEDURE IF EXISTS HighriseReports.WOBrowse_Export //
CREATE PROCEDURE HighriseReports.WOBrowse_Export(IN Grouping VARCHAR(20), IN ReportName VARCHAR(50), IN ProjNo INT, IN Contractor_id INT,
  IN Labour_No INT, IN WO_No INT, IN From_Date DATETIME, IN To_Date DATETIME, IN Revision INT, IN Tree_Id VARCHAR(100), IN WOdetail_Status INT,
  IN PageIndex INT)
BEGIN
  DECLARE skipRows INT DEFAULT (GREATEST(IFNULL(PageIndex, 1), 1) - 1) * 1000;
  DROP TEMPORARY TABLE IF EXISTS wox_rows;
  CREATE TEMPORARY TABLE wox_rows AS
    SELECT IFNULL(p.Projnm, '') AS Project, IFNULL(c.contnm, '') AS Contractor, h.WO_SrNo AS `WO No`, h.Wo_Date AS `WO Date`,
           d.Revision, IFNULL(t.tasknm, '') AS Task, IFNULL(l.Labour_Name, '') AS Labour, d.Qty, d.Rate,
           ROUND(d.Qty * d.Rate, 2) AS Amount,
           CASE d.WODetail_Status WHEN 0 THEN 'Approved' WHEN 1 THEN 'Cancelled' WHEN 2 THEN 'Un-Approved' WHEN -2 THEN 'Token'
                WHEN 3 THEN 'Completed' WHEN 4 THEN 'Foreclose' ELSE '' END AS Status, d.WODetail_Id
      FROM HighriseContracting.WO_Detail d
      JOIN HighriseContracting.WO_Header h ON h.WO_No = d.WO_No
      LEFT JOIN HighriseContracting.Contractor c ON c.contno = h.Contractor_Id
      LEFT JOIN SyroTec.Project p ON p.Projno = h.Project_Id
      LEFT JOIN SyroTec.Task t ON t.taskno = d.Task_No
      LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_No
     WHERE (IFNULL(ProjNo, 0) = 0 OR h.Project_Id = ProjNo)
       AND (IFNULL(Contractor_id, 0) = 0 OR h.Contractor_Id = Contractor_id)
       AND (IFNULL(Labour_No, 0) = 0 OR d.Labour_No = Labour_No)
       AND (IFNULL(WO_No, 0) = 0 OR h.WO_No = WO_No)
       AND (From_Date IS NULL OR h.Wo_Date >= From_Date) AND (To_Date IS NULL OR h.Wo_Date < DATE_ADD(DATE(To_Date), INTERVAL 1 DAY))
       AND (IFNULL(Revision, 0) = 0 OR d.Revision = Revision)
       AND (IFNULL(Tree_Id, '') = '' OR t.Tree_Id = Tree_Id OR t.Tree_Id LIKE CONCAT(Tree_Id, '.%'))
       AND (IFNULL(WOdetail_Status, -999) = -999 OR d.WODetail_Status = WOdetail_Status);
  SELECT GREATEST(CEIL((SELECT COUNT(*) FROM wox_rows) / 1000), 1) AS Total_Pages, ReportName AS ReportFileName, '' AS LogoFilePath;
  SELECT CONCAT('Work Order Browse (', Grouping, ' wise)') AS Heading;
  SELECT r.Project, r.Contractor, r.`WO No`, r.`WO Date`, r.Revision, r.Task, r.Labour, r.Qty, r.Rate, r.Amount, r.Status FROM wox_rows r
   ORDER BY CASE Grouping WHEN 'Labour' THEN r.Labour WHEN 'Contractor' THEN r.Contractor ELSE r.Project END, r.`WO No`, r.WODetail_Id
   LIMIT skipRows, 1000;
END //

DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_WOBrowseProjwise //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_WOBrowseProjwise(IN ProjNo INT, IN Contractor_id INT, IN Labour_No INT, IN WO_No INT,
  IN From_Date DATETIME, IN To_Date DATETIME, IN Revision INT, IN Tree_Id VARCHAR(100), IN WOdetail_Status INT, IN PageIndex INT)
BEGIN
  CALL HighriseReports.WOBrowse_Export('Project', 'WOBrowseProjwise', ProjNo, Contractor_id, Labour_No, WO_No, From_Date, To_Date, Revision, Tree_Id, WOdetail_Status, PageIndex);
END //

DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_WOBrowseLabourwise //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_WOBrowseLabourwise(IN ProjNo INT, IN Contractor_id INT, IN Labour_No INT, IN WO_No INT,
  IN From_Date DATETIME, IN To_Date DATETIME, IN Revision INT, IN Tree_Id VARCHAR(100), IN WOdetail_Status INT, IN PageIndex INT)
BEGIN
  CALL HighriseReports.WOBrowse_Export('Labour', 'WOBrowseLabourwise', ProjNo, Contractor_id, Labour_No, WO_No, From_Date, To_Date, Revision, Tree_Id, WOdetail_Status, PageIndex);
END //

DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_WOBrowseContwise //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_WOBrowseContwise(IN ProjNo INT, IN Contractor_id INT, IN Labour_No INT, IN WO_No INT,
  IN From_Date DATETIME, IN To_Date DATETIME, IN Revision INT, IN Tree_Id VARCHAR(100), IN WOdetail_Status INT, IN PageIndex INT)
BEGIN
  CALL HighriseReports.WOBrowse_Export('Contractor', 'WOBrowseContwise', ProjNo, Contractor_id, Labour_No, WO_No, From_Date, To_Date, Revision, Tree_Id, WOdetail_Status, PageIndex);
END //

DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_WOBrowseProjwiseSel //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_WOBrowseProjwiseSel(IN ProjNo INT, IN Contractor_id INT, IN Labour_No INT, IN WO_No INT,
  IN From_Date DATETIME, IN To_Date DATETIME, IN Revision INT, IN Tree_Id VARCHAR(100), IN WOdetail_Status INT, IN PageIndex INT)
BEGIN
  CALL HighriseReports.WOBrowse_Export('Project', 'WOBrowseProjwiseSel', ProjNo, Contractor_id, Labour_No, WO_No, From_Date, To_Date, Revision, Tree_Id, WOdetail_Status, PageIndex);
END //

DELIMITER ;

-- Work completion
USE HighriseReports;
-- Excel export of WorkCompletionBrowse.aspx.
DELIMITER //

-- WCBrowseBL.ExpRpt_WCDebitBrowse: the filtered completions (as the browse filters them) with the debit and credit
-- notes raised on each, 1000 rows a page: T0 pages and file name, T1 heading, T2 rows. Filter values come as text.
DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_WCDebitBrowse //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_WCDebitBrowse(IN ProjNo VARCHAR(50), IN LabourNo VARCHAR(50), IN ContractorId VARCHAR(50),
  IN WONO VARCHAR(50), IN WoRevNo VARCHAR(50), IN SuppId VARCHAR(50), IN Approved VARCHAR(50), IN Billed VARCHAR(50),
  IN FromDate DATETIME, IN ToDate DATETIME, IN PageIndex VARCHAR(50))
BEGIN
  DECLARE pProj INT DEFAULT CAST(IFNULL(NULLIF(ProjNo, ''), '0') AS SIGNED);
  DECLARE pLabour INT DEFAULT CAST(IFNULL(NULLIF(LabourNo, ''), '0') AS SIGNED);
  DECLARE pCont INT DEFAULT CAST(IFNULL(NULLIF(ContractorId, ''), '0') AS SIGNED);
  DECLARE pWo INT DEFAULT CAST(IFNULL(NULLIF(WONO, ''), '0') AS SIGNED);
  DECLARE pRev INT DEFAULT CAST(IFNULL(NULLIF(WoRevNo, ''), '0') AS SIGNED);
  DECLARE pSupp INT DEFAULT CAST(IFNULL(NULLIF(SuppId, ''), '0') AS SIGNED);
  DECLARE pApproved INT DEFAULT CAST(IFNULL(NULLIF(Approved, ''), '0') AS SIGNED);
  DECLARE pBilled INT DEFAULT CAST(IFNULL(NULLIF(Billed, ''), '2') AS SIGNED);
  DECLARE skipRows INT DEFAULT (GREATEST(CAST(IFNULL(NULLIF(PageIndex, ''), '1') AS SIGNED), 1) - 1) * 1000;
  DECLARE total INT DEFAULT 0;
  DROP TEMPORARY TABLE IF EXISTS wc_export;
  CREATE TEMPORARY TABLE wc_export AS
  SELECT w.WC_Id AS `WC Id`, DATE_FORMAT(w.WC_Date, '%d/%m/%Y') AS `Date`, h.WO_SrNo AS `WO No`, IFNULL(p.Projnm, '') AS Project,
         IFNULL(c.contnm, '') AS Contractor, IFNULL(l.Labour_Name, '') AS Labour, IFNULL(s.PS_Description, '') AS `Payment Stage`,
         IFNULL(s.PS_Percent, 0) AS `Stage %`, d.Rate, w.Qty_Completed AS Qty,
         ROUND(w.Qty_Completed * d.Rate * IFNULL(s.PS_Percent, 0) / 100, 2) AS Amount,
         (SELECT IFNULL(SUM(v.Amount), 0) FROM HighriseContracting.Cont_Voucher v WHERE v.WC_Id = w.WC_Id AND v.CVoucher_Type = 1) AS Debit,
         (SELECT IFNULL(SUM(v.Amount), 0) FROM HighriseContracting.Cont_Voucher v WHERE v.WC_Id = w.WC_Id AND v.CVoucher_Type = 2) AS Credit,
         CASE w.Status WHEN 1 THEN 'Approved' ELSE 'Unapproved' END AS Status, w.WC_Date AS sortDate
  FROM HighriseContracting.Work_Completion w
  JOIN HighriseContracting.WO_Detail d ON d.WODetail_Id = w.WODetail_Id
  JOIN HighriseContracting.WO_Header h ON h.WO_No = d.WO_No
  LEFT JOIN SyroTec.Project p ON p.Projno = h.Project_Id
  LEFT JOIN HighriseContracting.Payment_Schedule s ON s.PS_Id = w.PS_Id
  LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_No
  LEFT JOIN HighriseContracting.Contractor c ON c.contno = h.Contractor_Id
  WHERE (pProj = 0 OR h.Project_Id = pProj) AND (pLabour = 0 OR d.Labour_No = pLabour)
    AND (pCont = 0 OR h.Contractor_Id = pCont) AND (pWo = 0 OR h.WO_No = pWo) AND (pRev = 0 OR d.Revision <= pRev)
    AND (pSupp = 0 OR w.Exec_by = pSupp)
    AND (pApproved = 0 OR (pApproved = 1 AND w.Status = 1) OR (pApproved = 2 AND w.Status <> 1))
    AND (pBilled = 2 OR (pBilled = 1 AND w.RABill_Id > 0) OR (pBilled = 0 AND w.RABill_Id = 0))
    AND (FromDate IS NULL OR w.WC_Date >= DATE(FromDate))
    AND (ToDate IS NULL OR w.WC_Date < DATE(ToDate) + INTERVAL 1 DAY);
  SELECT COUNT(*) INTO total FROM wc_export;
  SELECT GREATEST(CEIL(total / 1000), 1) AS Total_Pages, 'WorkCompletionBrowse' AS ReportFileName, '' AS LogoFilePath;
  SELECT 'Work Completion Browse' AS Heading;
  SELECT `WC Id`, `Date`, `WO No`, Project, Contractor, Labour, `Payment Stage`, `Stage %`, Rate, Qty, Amount, Debit, Credit, Status
  FROM wc_export ORDER BY sortDate, `WC Id` LIMIT skipRows, 1000;
  DROP TEMPORARY TABLE wc_export;
END //

DELIMITER ;

-- RA bills
USE HighriseReports;
-- RA bills: the Excel summaries of RABillBrowse.aspx (ExcelSummary): the work-order, labour, contractor
-- and project-wise lists of the filtered RA bills, 1000 rows a page (PageIndex from 1).
DELIMITER //

DROP PROCEDURE IF EXISTS HighriseReports.RABill_Export //
CREATE PROCEDURE HighriseReports.RABill_Export(IN ReportName VARCHAR(100), IN Heading VARCHAR(200), IN ByLabour INT, IN FromDate DATETIME,
  IN ToDate DATETIME, IN rabill_id INT, IN Contno INT, IN project_id INT, IN labour_no INT, IN WO_No INT, IN TreeId VARCHAR(100),
  IN Is_Approved INT, IN Revision INT, IN PageIndex INT)
BEGIN
  DECLARE total INT DEFAULT 0;
  DECLARE skipRows INT DEFAULT (GREATEST(IFNULL(PageIndex, 1), 1) - 1) * 1000;
  CALL HighriseContracting.RABill_Select(FromDate, ToDate, rabill_id, Contno, project_id, labour_no, WO_No, TreeId, Is_Approved, Revision, 0, '');
  IF ByLabour = 1 THEN
    SELECT COUNT(*) INTO total FROM HighriseContracting.rab_sel x JOIN HighriseContracting.Work_Completion w ON w.RABill_Id = x.RA_BillNo;
  ELSE
    SELECT COUNT(*) INTO total FROM HighriseContracting.rab_sel;
  END IF;
  SELECT GREATEST(CEIL(total / 1000), 1) AS Total_Pages, ReportName AS ReportFileName, '' AS LogoFilePath;
  SELECT Heading AS Heading;
  IF ByLabour = 1 THEN
    SELECT l.Labour_Name AS Labour, b.RABill_SrNo AS `RA Bill`, b.`Date`, h.WO_SrNo AS `WO No`, c.contnm AS Contractor, p.Projnm AS Project,
           t.tasknm AS Task, ps.PS_Description AS Stage, w.Qty_Completed AS Qty, d.Rate,
           ROUND(w.Qty_Completed * d.Rate * IFNULL(ps.PS_Percent, 0) / 100, 2) AS Amount
      FROM HighriseContracting.rab_sel x JOIN HighriseContracting.RABills b ON b.RA_BillNo = x.RA_BillNo
      JOIN HighriseContracting.Work_Completion w ON w.RABill_Id = b.RA_BillNo
      JOIN HighriseContracting.WO_Detail d ON d.WODetail_Id = w.WODetail_Id
      JOIN HighriseContracting.WO_Header h ON h.WO_No = b.WO_No
      LEFT JOIN HighriseContracting.Payment_Schedule ps ON ps.PS_Id = w.PS_Id
      LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_No LEFT JOIN SyroTec.Task t ON t.taskno = d.Task_No
      LEFT JOIN SyroTec.Project p ON p.Projno = b.Proj_No LEFT JOIN HighriseContracting.Contractor c ON c.contno = b.Cont_No
     ORDER BY l.Labour_Name, b.RA_BillNo, w.WC_Id LIMIT skipRows, 1000;
  ELSE
    SELECT p.Projnm AS Project, c.contnm AS Contractor, h.WO_SrNo AS `WO No`, b.RABill_SrNo AS `RA Bill`, b.`Date`, b.Due_Date AS `Due Date`,
           IFNULL(b.ContBill_No, '') AS `Contractor Bill No`, b.Tot_Amt AS Amount, b.Ret_Amt AS Retention, b.Debits, b.Credits,
           b.Advance_Recovery AS `Advance Recovery`, b.Others, b.TDS_Amt AS TDS,
           IF(b.Is_Approved = 1, 'Approved', 'UnApproved') AS Status
      FROM HighriseContracting.rab_sel x JOIN HighriseContracting.RABills b ON b.RA_BillNo = x.RA_BillNo
      JOIN HighriseContracting.WO_Header h ON h.WO_No = b.WO_No
      LEFT JOIN SyroTec.Project p ON p.Projno = b.Proj_No LEFT JOIN HighriseContracting.Contractor c ON c.contno = b.Cont_No
     ORDER BY p.Projnm, c.contnm, h.WO_SrNo, b.RABill_SrNo LIMIT skipRows, 1000;
  END IF;
  DROP TEMPORARY TABLE IF EXISTS HighriseContracting.rab_sel;
END //

DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_RABillBrowse_WOwise //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_RABillBrowse_WOwise(IN FromDate DATETIME, IN ToDate DATETIME, IN rabill_id INT, IN Contno INT,
  IN project_id INT, IN labour_no INT, IN WO_No INT, IN TreeId VARCHAR(100), IN Is_Approved INT, IN Revision INT, IN PageIndex INT)
BEGIN
  CALL HighriseReports.RABill_Export('WORABills', CONCAT('RA Bills of work order ',
       IFNULL((SELECT h.WO_SrNo FROM HighriseContracting.WO_Header h WHERE h.WO_No = WO_No), '')), 0,
       FromDate, ToDate, rabill_id, Contno, project_id, labour_no, WO_No, TreeId, Is_Approved, Revision, PageIndex);
END //

DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_RABillBrowse_Labourwise //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_RABillBrowse_Labourwise(IN FromDate DATETIME, IN ToDate DATETIME, IN rabill_id INT, IN Contno INT,
  IN project_id INT, IN labour_no INT, IN WO_No INT, IN TreeId VARCHAR(100), IN Is_Approved INT, IN Revision INT, IN PageIndex INT)
BEGIN
  CALL HighriseReports.RABill_Export('LabourRABills', CONCAT('RA Bills of labour item ',
       IFNULL((SELECT l.Labour_Name FROM SyroTec.Labour l WHERE l.Labour_No = labour_no), '')), 1,
       FromDate, ToDate, rabill_id, Contno, project_id, labour_no, WO_No, TreeId, Is_Approved, Revision, PageIndex);
END //

DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_RABillBrowse_Contwise //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_RABillBrowse_Contwise(IN FromDate DATETIME, IN ToDate DATETIME, IN rabill_id INT, IN Contno INT,
  IN project_id INT, IN labour_no INT, IN WO_No INT, IN TreeId VARCHAR(100), IN Is_Approved INT, IN Revision INT, IN PageIndex INT)
BEGIN
  CALL HighriseReports.RABill_Export('ContractorRABills', CONCAT('RA Bills of contractor ',
       IFNULL((SELECT c.contnm FROM HighriseContracting.Contractor c WHERE c.contno = Contno), '')), 0,
       FromDate, ToDate, rabill_id, Contno, project_id, labour_no, WO_No, TreeId, Is_Approved, Revision, PageIndex);
END //

DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_RABillBrowse_Projwise //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_RABillBrowse_Projwise(IN FromDate DATETIME, IN ToDate DATETIME, IN rabill_id INT, IN Contno INT,
  IN project_id INT, IN labour_no INT, IN WO_No INT, IN TreeId VARCHAR(100), IN Is_Approved INT, IN Revision INT, IN PageIndex INT)
BEGIN
  CALL HighriseReports.RABill_Export('ProjectRABills', CONCAT('RA Bills of project ',
       IFNULL((SELECT p.Projnm FROM SyroTec.Project p WHERE p.Projno = project_id), '')), 0,
       FromDate, ToDate, rabill_id, Contno, project_id, labour_no, WO_No, TreeId, Is_Approved, Revision, PageIndex);
END //

DELIMITER ;

DELIMITER //

-- The lines (by labour item) of one RA bill.
DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_RABillBrowse //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_RABillBrowse(IN PrintSelectedItemWise VARCHAR(10), IN ProjNo INT, IN From_Date VARCHAR(100),
  IN To_Date VARCHAR(100), IN LabourNo INT, IN WONo INT, IN RevisionID INT, IN RaBillsNo INT, IN dtFromDate DATETIME, IN dtToDate DATETIME,
  IN Status INT, IN PageIndex INT)
BEGIN
  CALL HighriseReports.RABill_Export('RABill', CONCAT('RA Bill ',
       IFNULL((SELECT CONCAT(h.WO_SrNo, ' / ', b.RABill_SrNo) FROM HighriseContracting.RABills b JOIN HighriseContracting.WO_Header h ON h.WO_No = b.WO_No
                WHERE b.RA_BillNo = RaBillsNo), '')), 1,
       NULL, NULL, RaBillsNo, 0, 0, LabourNo, WONo, '', 0, RevisionID, PageIndex);
END //

DELIMITER ;

-- RA-bill reports
USE HighriseReports;
-- RA-bill reports, reports by category, browse-report viewer: HighriseReports export procedures.
DELIMITER //

-- ContractorDL.ExpRpt_ContractorsList (ReportsbyCategory.aspx excelAll): the organisation's contractors,
-- 1000 rows a page.
DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_ContList //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_ContList(IN GUID INT, IN PageIndex INT)
BEGIN
  DECLARE total INT DEFAULT 0;
  DECLARE skipRows INT DEFAULT 0;
  SELECT COUNT(*) INTO total FROM HighriseContracting.Contractor c WHERE c.GUID = GUID;
  SET skipRows = (GREATEST(IFNULL(PageIndex, 1), 1) - 1) * 1000;
  SELECT GREATEST(CEIL(total / 1000), 1) AS Total_Pages, 'ContractorsList' AS ReportFileName, '' AS LogoFilePath;
  SELECT 'Contractors List' AS Heading;
  SELECT c.contnm AS Contractor, IFNULL(c.addressoff, '') AS Address, IFNULL(c.phoneoff, '') AS Phone,
         IFNULL(c.mobile, '') AS Mobile, IFNULL(c.email, '') AS Email, IFNULL(c.PANNo, '') AS PAN
  FROM HighriseContracting.Contractor c WHERE c.GUID = GUID
  ORDER BY c.contnm, c.contno
  LIMIT skipRows, 1000;
END //

-- ContractorDL.ExpRpt_ContractorsListCategory (ReportsbyCategory.aspx excel "Contractors_List_Category"): the
-- organisation's contractors working in the labour categories of Category_Code (a comma list; empty = all).
DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_ContListCat //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_ContListCat(IN GUID INT, IN Category_Code VARCHAR(1000), IN PageIndex INT)
BEGIN
  DECLARE total INT DEFAULT 0;
  DECLARE skipRows INT DEFAULT 0;
  SELECT COUNT(*) INTO total FROM HighriseContracting.Contractor c
    JOIN HighriseContracting.Contractor_Category cc ON cc.contno = c.contno
   WHERE c.GUID = GUID AND (IFNULL(Category_Code, '') = '' OR FIND_IN_SET(cc.Category_Code, REPLACE(Category_Code, ' ', '')) > 0);
  SET skipRows = (GREATEST(IFNULL(PageIndex, 1), 1) - 1) * 1000;
  SELECT GREATEST(CEIL(total / 1000), 1) AS Total_Pages, 'ContractorsListCategory' AS ReportFileName, '' AS LogoFilePath;
  SELECT 'Contractors List (Category wise)' AS Heading;
  SELECT IFNULL(lc.Category_name, '') AS Category, c.contnm AS Contractor, IFNULL(c.phoneoff, '') AS Phone,
         IFNULL(c.mobile, '') AS Mobile, IFNULL(c.email, '') AS Email
  FROM HighriseContracting.Contractor c
  JOIN HighriseContracting.Contractor_Category cc ON cc.contno = c.contno
  LEFT JOIN SyroTec.Labour_Category lc ON lc.Category_code = cc.Category_Code
  WHERE c.GUID = GUID AND (IFNULL(Category_Code, '') = '' OR FIND_IN_SET(cc.Category_Code, REPLACE(Category_Code, ' ', '')) > 0)
  ORDER BY lc.Category_name, c.contnm
  LIMIT skipRows, 1000;
END //

-- ContractorDL.ExpRpt_LabSummary (ReportsbyCategory.aspx excel "Labour_Summary"): per labour item of the project's
-- work orders (or of work order WO_No when given): quantity ordered, its amount, quantity completed and billed.
DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_LabSummary //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_LabSummary(IN WO_No VARCHAR(20), IN ProjNo VARCHAR(20), IN PageIndex INT)
BEGIN
  DECLARE wo INT DEFAULT IFNULL(CAST(NULLIF(TRIM(WO_No), '') AS SIGNED), 0);
  DECLARE proj INT DEFAULT IFNULL(CAST(NULLIF(TRIM(ProjNo), '') AS SIGNED), 0);
  DECLARE total INT DEFAULT 0;
  DECLARE skipRows INT DEFAULT 0;
  SELECT COUNT(DISTINCT d.Labour_No) INTO total FROM HighriseContracting.WO_Detail d JOIN HighriseContracting.WO_Header h ON h.WO_No = d.WO_No
   WHERE h.Project_Id = proj AND (wo = 0 OR d.WO_No = wo);
  SET skipRows = (GREATEST(IFNULL(PageIndex, 1), 1) - 1) * 1000;
  SELECT GREATEST(CEIL(total / 1000), 1) AS Total_Pages, 'LabourSummary' AS ReportFileName, '' AS LogoFilePath;
  SELECT CONCAT('Labour Summary: ', IFNULL((SELECT p.Projnm FROM SyroTec.Project p WHERE p.Projno = proj), '')) AS Heading;
  SELECT IFNULL(l.Labour_Name, '') AS Labour, SUM(d.Qty) AS `Ordered Qty`, ROUND(SUM(d.Qty * d.Rate), 2) AS `Ordered Amount`,
         IFNULL(SUM((SELECT SUM(w.Qty_Completed) FROM HighriseContracting.Work_Completion w WHERE w.WODetail_Id = d.WODetail_Id)), 0) AS `Completed Qty`,
         IFNULL(SUM((SELECT SUM(w.Qty_Completed) FROM HighriseContracting.Work_Completion w WHERE w.WODetail_Id = d.WODetail_Id AND w.RABill_Id > 0)), 0) AS `Billed Qty`
  FROM HighriseContracting.WO_Detail d JOIN HighriseContracting.WO_Header h ON h.WO_No = d.WO_No
  LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_No
  WHERE h.Project_Id = proj AND (wo = 0 OR d.WO_No = wo)
  GROUP BY d.Labour_No, l.Labour_Name ORDER BY l.Labour_Name
  LIMIT skipRows, 1000;
END //

-- ReportsDL.ExpRpt_LabSummWOwise (excel "Labour_Summary_WOwise"): the lines of work order WO_No of the project up to
-- revision Revision (empty = all), with quantity ordered, rate, amount and quantity completed.
DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_LabSummWOwise //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_LabSummWOwise(IN WO_No VARCHAR(20), IN ProjNo VARCHAR(20), IN Revision VARCHAR(20), IN PageIndex INT)
BEGIN
  DECLARE wo INT DEFAULT IFNULL(CAST(NULLIF(TRIM(WO_No), '') AS SIGNED), 0);
  DECLARE proj INT DEFAULT IFNULL(CAST(NULLIF(TRIM(ProjNo), '') AS SIGNED), 0);
  DECLARE rev INT DEFAULT CAST(NULLIF(TRIM(Revision), '') AS SIGNED);
  DECLARE total INT DEFAULT 0;
  DECLARE skipRows INT DEFAULT 0;
  SELECT COUNT(*) INTO total FROM HighriseContracting.WO_Detail d JOIN HighriseContracting.WO_Header h ON h.WO_No = d.WO_No
   WHERE d.WO_No = wo AND (proj = 0 OR h.Project_Id = proj) AND (rev IS NULL OR d.Revision <= rev);
  SET skipRows = (GREATEST(IFNULL(PageIndex, 1), 1) - 1) * 1000;
  SELECT GREATEST(CEIL(total / 1000), 1) AS Total_Pages, 'LabourSummaryWOwise' AS ReportFileName, '' AS LogoFilePath;
  SELECT CONCAT('Labour Summary of work order ', IFNULL((SELECT h.WO_SrNo FROM HighriseContracting.WO_Header h WHERE h.WO_No = wo), '')) AS Heading;
  SELECT IFNULL(l.Labour_Name, '') AS Labour, d.Revision, d.Qty AS `Ordered Qty`, d.Rate, ROUND(d.Qty * d.Rate, 2) AS Amount,
         IFNULL((SELECT SUM(w.Qty_Completed) FROM HighriseContracting.Work_Completion w WHERE w.WODetail_Id = d.WODetail_Id), 0) AS `Completed Qty`
  FROM HighriseContracting.WO_Detail d JOIN HighriseContracting.WO_Header h ON h.WO_No = d.WO_No
  LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_No
  WHERE d.WO_No = wo AND (proj = 0 OR h.Project_Id = proj) AND (rev IS NULL OR d.Revision <= rev)
  ORDER BY l.Labour_Name, d.WODetail_Id
  LIMIT skipRows, 1000;
END //

-- ReportsDL.ExpRpt_LabSummRABillwise (excel "Labour_Summary_RABillwise"): per labour item, the quantity and amount
-- that RA bill RA_billNo takes.
DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_LabSummRABillwise //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_LabSummRABillwise(IN RA_billNo VARCHAR(20), IN PageIndex INT)
BEGIN
  DECLARE bill INT DEFAULT IFNULL(CAST(NULLIF(TRIM(RA_billNo), '') AS SIGNED), 0);
  DECLARE total INT DEFAULT 0;
  DECLARE skipRows INT DEFAULT 0;
  SELECT COUNT(DISTINCT d.Labour_No) INTO total FROM HighriseContracting.Work_Completion w
    JOIN HighriseContracting.WO_Detail d ON d.WODetail_Id = w.WODetail_Id WHERE w.RABill_Id = bill;
  SET skipRows = (GREATEST(IFNULL(PageIndex, 1), 1) - 1) * 1000;
  SELECT GREATEST(CEIL(total / 1000), 1) AS Total_Pages, 'LabourSummaryRABillwise' AS ReportFileName, '' AS LogoFilePath;
  SELECT CONCAT('Labour Summary of RA bill ', IFNULL((SELECT r.RABill_SrNo FROM HighriseContracting.RABills r WHERE r.RA_BillNo = bill), '')) AS Heading;
  SELECT IFNULL(l.Labour_Name, '') AS Labour, SUM(w.Qty_Completed) AS Qty, ROUND(SUM(w.Qty_Completed * d.Rate), 2) AS Amount
  FROM HighriseContracting.Work_Completion w
  JOIN HighriseContracting.WO_Detail d ON d.WODetail_Id = w.WODetail_Id
  LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_No
  WHERE w.RABill_Id = bill
  GROUP BY d.Labour_No, l.Labour_Name ORDER BY l.Labour_Name
  LIMIT skipRows, 1000;
END //

-- The payment reports of ReportsbyCategory.aspx (excel "PaymentSummery", "PaymentDetail", "DateTracking",
-- "AgingDetails", "AgingSummery"): RA bills dated FromDate..ToDate of the projects ProjNos (a comma list; empty = all)
-- and contractor ContNo (empty or 0 = all); paid = approved payment release vouchers (type 7) against the bill.
DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_RABillPaySumm //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_RABillPaySumm(IN ProjNos VARCHAR(1000), IN ContNo VARCHAR(20), IN FromDate DATETIME, IN ToDate DATETIME, IN PageIndex INT)
BEGIN
  DECLARE total INT DEFAULT 0;
  DECLARE skipRows INT DEFAULT 0;
  SET skipRows = (GREATEST(IFNULL(PageIndex, 1), 1) - 1) * 1000;
  SELECT COUNT(DISTINCT r.Cont_No) INTO total FROM HighriseContracting.RABills r WHERE r.`Date` >= DATE(FromDate) AND r.`Date` < DATE(ToDate) + INTERVAL 1 DAY
    AND (IFNULL(ProjNos, '') IN ('', '0') OR FIND_IN_SET(r.Proj_No, REPLACE(ProjNos, ' ', '')) > 0)
    AND (IFNULL(ContNo, '') IN ('', '0') OR r.Cont_No = CAST(ContNo AS SIGNED));
  SELECT GREATEST(CEIL(total / 1000), 1) AS Total_Pages, 'PaymentSummary' AS ReportFileName, '' AS LogoFilePath;
  SELECT CONCAT('Contractors Payment Summary ', DATE_FORMAT(FromDate, '%d/%m/%Y'), ' - ', DATE_FORMAT(ToDate, '%d/%m/%Y')) AS Heading;
  SELECT IFNULL(c.contnm, '') AS Contractor, COUNT(*) AS Bills, ROUND(SUM(r.Tot_Amt), 2) AS Billed,
         ROUND(SUM(IFNULL((SELECT SUM(v.Amount) FROM HighriseContracting.Cont_Voucher v WHERE v.RABill_Id = r.RA_BillNo AND v.CVoucher_Type = 7 AND v.Is_Approved = 1), 0)), 2) AS Paid, ROUND(SUM(r.Tot_Amt - IFNULL((SELECT SUM(v.Amount) FROM HighriseContracting.Cont_Voucher v WHERE v.RABill_Id = r.RA_BillNo AND v.CVoucher_Type = 7 AND v.Is_Approved = 1), 0)), 2) AS Balance
  FROM HighriseContracting.RABills r LEFT JOIN HighriseContracting.Contractor c ON c.contno = r.Cont_No
  WHERE r.`Date` >= DATE(FromDate) AND r.`Date` < DATE(ToDate) + INTERVAL 1 DAY
    AND (IFNULL(ProjNos, '') IN ('', '0') OR FIND_IN_SET(r.Proj_No, REPLACE(ProjNos, ' ', '')) > 0)
    AND (IFNULL(ContNo, '') IN ('', '0') OR r.Cont_No = CAST(ContNo AS SIGNED))
  GROUP BY r.Cont_No, c.contnm ORDER BY c.contnm
  LIMIT skipRows, 1000;
END //

DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_RABillPayDet //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_RABillPayDet(IN ProjNos VARCHAR(1000), IN ContNo VARCHAR(20), IN FromDate DATETIME, IN ToDate DATETIME, IN PageIndex INT)
BEGIN
  DECLARE total INT DEFAULT 0;
  DECLARE skipRows INT DEFAULT 0;
  SET skipRows = (GREATEST(IFNULL(PageIndex, 1), 1) - 1) * 1000;
  SELECT COUNT(*) INTO total FROM HighriseContracting.RABills r WHERE r.`Date` >= DATE(FromDate) AND r.`Date` < DATE(ToDate) + INTERVAL 1 DAY
    AND (IFNULL(ProjNos, '') IN ('', '0') OR FIND_IN_SET(r.Proj_No, REPLACE(ProjNos, ' ', '')) > 0)
    AND (IFNULL(ContNo, '') IN ('', '0') OR r.Cont_No = CAST(ContNo AS SIGNED));
  SELECT GREATEST(CEIL(total / 1000), 1) AS Total_Pages, 'PaymentDetail' AS ReportFileName, '' AS LogoFilePath;
  SELECT CONCAT('Contractors Payment Detail ', DATE_FORMAT(FromDate, '%d/%m/%Y'), ' - ', DATE_FORMAT(ToDate, '%d/%m/%Y')) AS Heading;
  SELECT IFNULL(c.contnm, '') AS Contractor, IFNULL(p.Projnm, '') AS Project, IFNULL(h.WO_SrNo, '') AS `Work Order`,
         r.RABill_SrNo AS `RA Bill`, r.`Date`, ROUND(r.Tot_Amt, 2) AS Billed, ROUND(IFNULL((SELECT SUM(v.Amount) FROM HighriseContracting.Cont_Voucher v WHERE v.RABill_Id = r.RA_BillNo AND v.CVoucher_Type = 7 AND v.Is_Approved = 1), 0), 2) AS Paid,
         ROUND(r.Tot_Amt - IFNULL((SELECT SUM(v.Amount) FROM HighriseContracting.Cont_Voucher v WHERE v.RABill_Id = r.RA_BillNo AND v.CVoucher_Type = 7 AND v.Is_Approved = 1), 0), 2) AS Balance
  FROM HighriseContracting.RABills r LEFT JOIN HighriseContracting.Contractor c ON c.contno = r.Cont_No
  LEFT JOIN SyroTec.Project p ON p.Projno = r.Proj_No LEFT JOIN HighriseContracting.WO_Header h ON h.WO_No = r.WO_No
  WHERE r.`Date` >= DATE(FromDate) AND r.`Date` < DATE(ToDate) + INTERVAL 1 DAY
    AND (IFNULL(ProjNos, '') IN ('', '0') OR FIND_IN_SET(r.Proj_No, REPLACE(ProjNos, ' ', '')) > 0)
    AND (IFNULL(ContNo, '') IN ('', '0') OR r.Cont_No = CAST(ContNo AS SIGNED))
  ORDER BY c.contnm, r.`Date`, r.RA_BillNo
  LIMIT skipRows, 1000;
END //

DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_RABillDateTracking //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_RABillDateTracking(IN ProjNos VARCHAR(1000), IN ContNo VARCHAR(20), IN FromDate DATETIME, IN ToDate DATETIME, IN PageIndex INT)
BEGIN
  DECLARE total INT DEFAULT 0;
  DECLARE skipRows INT DEFAULT 0;
  SET skipRows = (GREATEST(IFNULL(PageIndex, 1), 1) - 1) * 1000;
  SELECT COUNT(*) INTO total FROM HighriseContracting.RABills r WHERE r.`Date` >= DATE(FromDate) AND r.`Date` < DATE(ToDate) + INTERVAL 1 DAY
    AND (IFNULL(ProjNos, '') IN ('', '0') OR FIND_IN_SET(r.Proj_No, REPLACE(ProjNos, ' ', '')) > 0)
    AND (IFNULL(ContNo, '') IN ('', '0') OR r.Cont_No = CAST(ContNo AS SIGNED));
  SELECT GREATEST(CEIL(total / 1000), 1) AS Total_Pages, 'DateTracking' AS ReportFileName, '' AS LogoFilePath;
  SELECT CONCAT('RA Bill Date Tracking ', DATE_FORMAT(FromDate, '%d/%m/%Y'), ' - ', DATE_FORMAT(ToDate, '%d/%m/%Y')) AS Heading;
  SELECT IFNULL(c.contnm, '') AS Contractor, IFNULL(h.WO_SrNo, '') AS `Work Order`, r.RABill_SrNo AS `RA Bill`,
         IFNULL(r.ContBill_No, '') AS `Contractor Bill`, r.ContBill_Date AS `Contractor Bill Date`, r.Site_Inward_Date AS `Site Inward`,
         r.Office_Inward_Date AS `Office Inward`, r.`Date` AS `Bill Date`, r.Approved_Date AS Approved,
         (SELECT MAX(v.CVoucher_Date) FROM HighriseContracting.Cont_Voucher v WHERE v.RABill_Id = r.RA_BillNo AND v.CVoucher_Type = 7 AND v.Is_Approved = 1) AS Paid
  FROM HighriseContracting.RABills r LEFT JOIN HighriseContracting.Contractor c ON c.contno = r.Cont_No
  LEFT JOIN HighriseContracting.WO_Header h ON h.WO_No = r.WO_No
  WHERE r.`Date` >= DATE(FromDate) AND r.`Date` < DATE(ToDate) + INTERVAL 1 DAY
    AND (IFNULL(ProjNos, '') IN ('', '0') OR FIND_IN_SET(r.Proj_No, REPLACE(ProjNos, ' ', '')) > 0)
    AND (IFNULL(ContNo, '') IN ('', '0') OR r.Cont_No = CAST(ContNo AS SIGNED))
  ORDER BY c.contnm, r.`Date`, r.RA_BillNo
  LIMIT skipRows, 1000;
END //

DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_RABillPayAgeDet //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_RABillPayAgeDet(IN ProjNos VARCHAR(1000), IN ContNo VARCHAR(20), IN FromDate DATETIME, IN ToDate DATETIME, IN P1 INT, IN P2 INT, IN P3 INT, IN PageIndex INT)
BEGIN
  DECLARE total INT DEFAULT 0;
  DECLARE skipRows INT DEFAULT 0;
  SET skipRows = (GREATEST(IFNULL(PageIndex, 1), 1) - 1) * 1000;
  SELECT COUNT(*) INTO total FROM HighriseContracting.RABills r WHERE r.`Date` >= DATE(FromDate) AND r.`Date` < DATE(ToDate) + INTERVAL 1 DAY
    AND (IFNULL(ProjNos, '') IN ('', '0') OR FIND_IN_SET(r.Proj_No, REPLACE(ProjNos, ' ', '')) > 0)
    AND (IFNULL(ContNo, '') IN ('', '0') OR r.Cont_No = CAST(ContNo AS SIGNED)) AND r.Tot_Amt - IFNULL((SELECT SUM(v.Amount) FROM HighriseContracting.Cont_Voucher v WHERE v.RABill_Id = r.RA_BillNo AND v.CVoucher_Type = 7 AND v.Is_Approved = 1), 0) > 0;
  SELECT GREATEST(CEIL(total / 1000), 1) AS Total_Pages, 'PaymentAgeingDetails' AS ReportFileName, '' AS LogoFilePath;
  SELECT CONCAT('Contractors Payment Ageing as on ', DATE_FORMAT(ToDate, '%d/%m/%Y')) AS Heading;
  SELECT IFNULL(c.contnm, '') AS Contractor, r.RABill_SrNo AS `RA Bill`, r.`Date`, DATEDIFF(ToDate, r.`Date`) AS Days,
         ROUND(r.Tot_Amt - IFNULL((SELECT SUM(v.Amount) FROM HighriseContracting.Cont_Voucher v WHERE v.RABill_Id = r.RA_BillNo AND v.CVoucher_Type = 7 AND v.Is_Approved = 1), 0), 2) AS Balance
  FROM HighriseContracting.RABills r LEFT JOIN HighriseContracting.Contractor c ON c.contno = r.Cont_No
  WHERE r.`Date` >= DATE(FromDate) AND r.`Date` < DATE(ToDate) + INTERVAL 1 DAY
    AND (IFNULL(ProjNos, '') IN ('', '0') OR FIND_IN_SET(r.Proj_No, REPLACE(ProjNos, ' ', '')) > 0)
    AND (IFNULL(ContNo, '') IN ('', '0') OR r.Cont_No = CAST(ContNo AS SIGNED)) AND r.Tot_Amt - IFNULL((SELECT SUM(v.Amount) FROM HighriseContracting.Cont_Voucher v WHERE v.RABill_Id = r.RA_BillNo AND v.CVoucher_Type = 7 AND v.Is_Approved = 1), 0) > 0
  ORDER BY c.contnm, r.`Date`, r.RA_BillNo
  LIMIT skipRows, 1000;
END //

DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_RABillPayAgeSumm //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_RABillPayAgeSumm(IN ProjNos VARCHAR(1000), IN ContNo VARCHAR(20), IN FromDate DATETIME, IN ToDate DATETIME, IN P1 INT, IN P2 INT, IN P3 INT, IN PageIndex INT)
BEGIN
  DECLARE total INT DEFAULT 0;
  DECLARE skipRows INT DEFAULT 0;
  SET skipRows = (GREATEST(IFNULL(PageIndex, 1), 1) - 1) * 1000;
  SELECT COUNT(DISTINCT r.Cont_No) INTO total FROM HighriseContracting.RABills r WHERE r.`Date` >= DATE(FromDate) AND r.`Date` < DATE(ToDate) + INTERVAL 1 DAY
    AND (IFNULL(ProjNos, '') IN ('', '0') OR FIND_IN_SET(r.Proj_No, REPLACE(ProjNos, ' ', '')) > 0)
    AND (IFNULL(ContNo, '') IN ('', '0') OR r.Cont_No = CAST(ContNo AS SIGNED)) AND r.Tot_Amt - IFNULL((SELECT SUM(v.Amount) FROM HighriseContracting.Cont_Voucher v WHERE v.RABill_Id = r.RA_BillNo AND v.CVoucher_Type = 7 AND v.Is_Approved = 1), 0) > 0;
  SELECT GREATEST(CEIL(total / 1000), 1) AS Total_Pages, 'PaymentAgeingSummary' AS ReportFileName, '' AS LogoFilePath;
  SELECT CONCAT('Contractors Payment Ageing Summary as on ', DATE_FORMAT(ToDate, '%d/%m/%Y')) AS Heading;
  SELECT IFNULL(c.contnm, '') AS Contractor,
         ROUND(SUM(IF(DATEDIFF(ToDate, r.`Date`) <= P1, r.Tot_Amt - IFNULL((SELECT SUM(v.Amount) FROM HighriseContracting.Cont_Voucher v WHERE v.RABill_Id = r.RA_BillNo AND v.CVoucher_Type = 7 AND v.Is_Approved = 1), 0), 0)), 2) AS `Period 1`,
         ROUND(SUM(IF(DATEDIFF(ToDate, r.`Date`) > P1 AND DATEDIFF(ToDate, r.`Date`) <= P2, r.Tot_Amt - IFNULL((SELECT SUM(v.Amount) FROM HighriseContracting.Cont_Voucher v WHERE v.RABill_Id = r.RA_BillNo AND v.CVoucher_Type = 7 AND v.Is_Approved = 1), 0), 0)), 2) AS `Period 2`,
         ROUND(SUM(IF(DATEDIFF(ToDate, r.`Date`) > P2 AND DATEDIFF(ToDate, r.`Date`) <= P3, r.Tot_Amt - IFNULL((SELECT SUM(v.Amount) FROM HighriseContracting.Cont_Voucher v WHERE v.RABill_Id = r.RA_BillNo AND v.CVoucher_Type = 7 AND v.Is_Approved = 1), 0), 0)), 2) AS `Period 3`,
         ROUND(SUM(IF(DATEDIFF(ToDate, r.`Date`) > P3, r.Tot_Amt - IFNULL((SELECT SUM(v.Amount) FROM HighriseContracting.Cont_Voucher v WHERE v.RABill_Id = r.RA_BillNo AND v.CVoucher_Type = 7 AND v.Is_Approved = 1), 0), 0)), 2) AS `Beyond Period 3`,
         ROUND(SUM(r.Tot_Amt - IFNULL((SELECT SUM(v.Amount) FROM HighriseContracting.Cont_Voucher v WHERE v.RABill_Id = r.RA_BillNo AND v.CVoucher_Type = 7 AND v.Is_Approved = 1), 0)), 2) AS Balance
  FROM HighriseContracting.RABills r LEFT JOIN HighriseContracting.Contractor c ON c.contno = r.Cont_No
  WHERE r.`Date` >= DATE(FromDate) AND r.`Date` < DATE(ToDate) + INTERVAL 1 DAY
    AND (IFNULL(ProjNos, '') IN ('', '0') OR FIND_IN_SET(r.Proj_No, REPLACE(ProjNos, ' ', '')) > 0)
    AND (IFNULL(ContNo, '') IN ('', '0') OR r.Cont_No = CAST(ContNo AS SIGNED)) AND r.Tot_Amt - IFNULL((SELECT SUM(v.Amount) FROM HighriseContracting.Cont_Voucher v WHERE v.RABill_Id = r.RA_BillNo AND v.CVoucher_Type = 7 AND v.Is_Approved = 1), 0) > 0
  GROUP BY r.Cont_No, c.contnm ORDER BY c.contnm
  LIMIT skipRows, 1000;
END //

DELIMITER ;

-- Advances, debits and credits
USE HighriseReports;
-- The Excel export of AdvanceAndDebit.aspx.
CREATE DATABASE IF NOT EXISTS HighriseReports;
DELIMITER //

-- AdvanceAndDebitDL.ExpRpt_AdvAndDebitBrowse: the browse's vouchers (filters as sp_web_GetAdvanceAndDebitsBrowse),
-- 1000 rows a page: T0 {Total_Pages, ReportFileName, LogoFilePath}, T1 heading, T2 the page's rows.
DROP PROCEDURE IF EXISTS HighriseReports.SP_Cont_ExpRpt_AdvAndDebitBrowse //
CREATE PROCEDURE HighriseReports.SP_Cont_ExpRpt_AdvAndDebitBrowse(IN proj_no INT, IN cont_no INT, IN wo_no INT, IN FromDate DATETIME,
  IN ToDate DATETIME, IN UnbilledOnly INT, IN NormalOnly INT, IN is_Approved INT, IN CVoucher_Type INT, IN PageIndex INT)
BEGIN
  DECLARE total INT DEFAULT 0;
  DECLARE skipRows INT DEFAULT 0;
  DROP TEMPORARY TABLE IF EXISTS tmpAdvDebit;
  CREATE TEMPORARY TABLE tmpAdvDebit AS
  SELECT v.CVoucher_Id,
         CASE v.CVoucher_Type WHEN 1 THEN 'Debit Note' WHEN 2 THEN 'Credit Note' WHEN 3 THEN 'Advance'
           WHEN 4 THEN 'Advance Recovered' WHEN 5 THEN 'Retention Release' WHEN 6 THEN 'Other Securities'
           WHEN 7 THEN 'Payment Release Advice' WHEN 11 THEN 'Material Debit Note' WHEN 12 THEN 'Material Credit Note'
           WHEN 13 THEN 'Material Advance' WHEN 14 THEN 'Material Advance Recovery' WHEN 15 THEN 'Material Retention Release'
           WHEN 16 THEN 'Contractor Invoice' ELSE '' END AS `Type`,
         v.CVoucher_No AS `Voucher No`, v.CVoucher_Date AS `Date`, IFNULL(c.contnm, '') AS Contractor, IFNULL(h.WO_SrNo, '') AS `WO No`,
         v.Amount, IFNULL(v.Narration, '') AS Narration,
         IF(v.Status = 1, 'Deleted', IF(v.Is_Approved = 1, 'Approved', 'Pending')) AS Status,
         IFNULL(v.Approved_By, '') AS `Approved By`, v.Approved_Date AS `Approved On`
    FROM HighriseContracting.Cont_Voucher v
    LEFT JOIN HighriseContracting.Contractor c ON c.contno = v.Cont_No
    LEFT JOIN HighriseContracting.WO_Header h ON h.WO_No = v.WO_No
   WHERE (FromDate IS NULL OR v.CVoucher_Date >= DATE(FromDate)) AND (ToDate IS NULL OR v.CVoucher_Date < DATE(ToDate) + INTERVAL 1 DAY)
     AND (IFNULL(cont_no, 0) = 0 OR v.Cont_No = cont_no) AND (IFNULL(CVoucher_Type, 0) = 0 OR v.CVoucher_Type = CVoucher_Type)
     AND (IFNULL(wo_no, 0) = 0 OR v.WO_No = wo_no) AND (IFNULL(proj_no, 0) = 0 OR v.Proj_no = proj_no)
     AND (IFNULL(is_Approved, 0) = 0 OR (is_Approved = 1 AND v.Is_Approved = 1 AND v.Status = 0)
          OR (is_Approved = 2 AND v.Is_Approved = 0 AND v.Status = 0) OR (is_Approved = 3 AND v.Status = 1))
     AND (IFNULL(UnbilledOnly, 0) = 0 OR v.RABill_Id = 0) AND (IFNULL(NormalOnly, 0) = 0 OR v.Status = 0);
  SELECT COUNT(*) INTO total FROM tmpAdvDebit;
  SET skipRows = (GREATEST(IFNULL(PageIndex, 1), 1) - 1) * 1000;
  SELECT GREATEST(CEIL(total / 1000), 1) AS Total_Pages, 'AdvanceAndDebit' AS ReportFileName, '' AS LogoFilePath;
  SELECT 'Advances, Debits and Credits' AS Heading;
  SELECT `Type`, `Voucher No`, `Date`, Contractor, `WO No`, Amount, Narration, Status, `Approved By`, `Approved On`
    FROM tmpAdvDebit ORDER BY `Date` DESC, CVoucher_Id DESC LIMIT 1000 OFFSET skipRows;
  DROP TEMPORARY TABLE IF EXISTS tmpAdvDebit;
END //

DELIMITER ;
