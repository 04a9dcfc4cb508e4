-- The HighriseContracting database (MariaDB dialect): the tables and procedures that the code reaches, written from its callers.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
USE HighriseContracting;

-- ---- The module pages' tables and procedures ----
USE HighriseContracting;

-- Account linkages (accountslinkages.aspx): per reference (type 2 = contractor, Ref = contno) and project, the debit (Acnt_no),
-- credit (CrAcnt_no), service/excise tax (STACNO/ECACNO), VAT/WCT and retention accounts (Accounts.Account numbers).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.AcntLink (
  type INT NOT NULL,
  Ref INT NOT NULL,
  Proj INT NOT NULL,
  Acnt_no INT NOT NULL DEFAULT 0,
  CrAcnt_no INT NOT NULL DEFAULT 0,
  STACNO INT NOT NULL DEFAULT 0,
  ECACNO INT NOT NULL DEFAULT 0,
  WCT_Account_No INT NOT NULL DEFAULT 0,
  Retaintion_Acnt INT NOT NULL DEFAULT 0,
  PRIMARY KEY (type, Ref, Proj)
);

-- Blood groups offered on the labour form.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Blood_Group (
  Blood_Group VARCHAR(10) NOT NULL PRIMARY KEY
);

-- Lines of a contractor voucher: the amount per work order line.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.CV_Detail (
  CVDetail_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  CV_Id INT NOT NULL DEFAULT 0,
  WODetail_Id INT NOT NULL DEFAULT 0,
  Amount DOUBLE NOT NULL DEFAULT 0,
  Ref_Id INT NOT NULL DEFAULT 0,
  WC_Id INT NOT NULL DEFAULT 0,
  Tax_Scheme_Id INT NOT NULL DEFAULT 0,
  HSNSAC_Code VARCHAR(50) NULL
);

-- Quotation lines: a contractor's rate for an enquiry line (Ref_Id: the quotation line it revises, 0 none).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Cont_Quotation_Detail (
  QuotationDetail_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Quote_Id INT NOT NULL,
  EnquiryDetail_Id INT NOT NULL DEFAULT 0,
  Labour_Id INT NOT NULL,
  Unit_Id INT NOT NULL DEFAULT 0,
  Qty DECIMAL(18,3) NOT NULL DEFAULT 0,
  Rate DECIMAL(18,3) NOT NULL DEFAULT 0,
  Discount DECIMAL(18,3) NOT NULL DEFAULT 0,
  TaxScheme_Id INT NOT NULL DEFAULT 0,
  Tax_Amount DECIMAL(18,3) NOT NULL DEFAULT 0,
  Retaintion DECIMAL(18,3) NOT NULL DEFAULT 0,
  PST_Id INT NOT NULL DEFAULT 0,
  Detail_Status INT NOT NULL DEFAULT 0,
  Specification VARCHAR(1000) NULL,
  Remark VARCHAR(1000) NULL,
  Credit_Days INT NOT NULL DEFAULT 0,
  User_Name VARCHAR(100) NULL,
  Comp_Name VARCHAR(100) NULL,
  Ref_Id INT NOT NULL DEFAULT 0,
  Rev_Date DATETIME NULL
);

-- Contractors' quotations against enquiries (Quotation.aspx).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Cont_Quotation_Header (
  Quote_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Contractor_Id INT NOT NULL,
  Quote_No VARCHAR(50) NOT NULL DEFAULT '',
  Quote_Date DATETIME NULL,
  Valid_Till DATETIME NULL,
  Completion_Date DATETIME NULL,
  Enquiry_id INT NOT NULL DEFAULT 0,
  Header_Status INT NOT NULL DEFAULT 0,
  Advance_Per DECIMAL(18,3) NOT NULL DEFAULT 0,
  Wo_TypeId INT NOT NULL DEFAULT 0,
  Lib_No INT NOT NULL DEFAULT 0,
  Remark VARCHAR(1000) NULL,
  User_Name VARCHAR(100) NULL,
  Comp_Name VARCHAR(100) NULL,
  GUID INT NOT NULL DEFAULT 0
);

CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Cont_Registered_Suppliers (
  Cont_No INT NOT NULL,
  Supp_No INT NOT NULL,
  Status INT NOT NULL DEFAULT 1,
  Remark VARCHAR(500) NULL,
  Entry_Date DATETIME NULL,
  User_Name VARCHAR(100) NULL,
  PRIMARY KEY (Cont_No, Supp_No)
);

-- Contractor vouchers (advances, debit and credit notes, releases): CVoucher_Type = kind, CVoucher_No = its number,
-- Cont_No = contractor, WC_Id = the work completion a debit/credit note is raised on.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Cont_Voucher (
  CVoucher_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  CVoucher_Type SMALLINT NOT NULL DEFAULT 0,
  CVoucher_Date DATETIME NULL,
  Cont_No INT NOT NULL DEFAULT 0,
  CVoucher_No VARCHAR(100) NULL,
  Amount DOUBLE NOT NULL DEFAULT 0,
  Narration VARCHAR(1000) NULL,
  WO_No INT NOT NULL DEFAULT 0,
  Is_Approved INT NOT NULL DEFAULT 0,
  Voucher_No INT NOT NULL DEFAULT 0,
  Remark VARCHAR(1000) NULL,
  RABill_Id INT NOT NULL DEFAULT 0,
  Proj_no INT NOT NULL DEFAULT 0,
  User_Name VARCHAR(100) NULL,
  Status INT NOT NULL DEFAULT 0,
  Approved_By VARCHAR(100) NULL,
  Approved_Date DATETIME NULL,
  Executed_By INT NOT NULL DEFAULT 0,
  DrCrType_Id INT NOT NULL DEFAULT 0,
  Bank_Acc_No INT NOT NULL DEFAULT 0,
  Ref_Id INT NOT NULL DEFAULT 0,
  WC_Id INT NOT NULL DEFAULT 0
);

-- Contractor master (Contractor.aspx; read by every page that names a contractor). contno is the contractor id.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Contractor (
  contno INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  GUID INT NOT NULL DEFAULT 0,
  contnm VARCHAR(200) NOT NULL DEFAULT '',
  phoneoff VARCHAR(50) NULL, faxno VARCHAR(50) NULL, addressoff VARCHAR(500) NULL, addressresi VARCHAR(500) NULL,
  phoneresi VARCHAR(50) NULL, mobile VARCHAR(50) NULL, Website VARCHAR(200) NULL, email VARCHAR(200) NULL,
  cstno VARCHAR(50) NULL, lstno VARCHAR(50) NULL, category_1 INT NOT NULL DEFAULT 0, category_2 INT NOT NULL DEFAULT 0,
  creditcapacity DOUBLE NOT NULL DEFAULT 0, grading VARCHAR(50) NULL, PANNo VARCHAR(50) NULL, regidate DATETIME NULL,
  Contact_Person1 VARCHAR(200) NULL, Contact_Person2 VARCHAR(200) NULL, Phone_No1 VARCHAR(50) NULL, Phone_No2 VARCHAR(50) NULL,
  Group_Id INT NOT NULL DEFAULT 0, WCT_No VARCHAR(50) NULL, Shopact_No VARCHAR(50) NULL, ShopactExp_Date DATETIME NULL,
  Status INT NOT NULL DEFAULT 1, Status_Remarks VARCHAR(500) NULL,
  ExciseCommisionarate VARCHAR(100) NULL, ServiceTaxNature VARCHAR(100) NULL, ServiceTaxType VARCHAR(100) NULL,
  ServiceTaxAssesse VARCHAR(100) NULL, ECCNo VARCHAR(50) NULL, Organization_Type_ID INT NOT NULL DEFAULT 0,
  PF_Code_reg_No VARCHAR(50) NULL, ESIC_No VARCHAR(50) NULL, LBT_No VARCHAR(50) NULL, TAN_No VARCHAR(50) NULL,
  LWF_No VARCHAR(50) NULL, PTRC_No VARCHAR(50) NULL, PTEC_No VARCHAR(50) NULL, Firm_Type INT NOT NULL DEFAULT 0,
  STExmp_Availed INT NOT NULL DEFAULT 0, ST_NotificationNo VARCHAR(100) NULL, ContLab_LicNo VARCHAR(100) NULL,
  BOCW_RegNo VARCHAR(100) NULL, Web INT NOT NULL DEFAULT 1, User_Name VARCHAR(100) NULL
);

-- A contractor's accounts per company (Contractor.aspx account links).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Contractor_Account (
  Contractor_No INT NOT NULL,
  Company_No INT NOT NULL,
  Cr_Account_No INT NOT NULL DEFAULT 0,
  Account_Name VARCHAR(200) NULL,
  Group_No INT NOT NULL DEFAULT 0,
  Ret_Account_No INT NOT NULL DEFAULT 0,
  Ret_Group_No INT NOT NULL DEFAULT 0,
  TDS_Account INT NOT NULL DEFAULT 0,
  User_Name VARCHAR(100) NULL,
  PRIMARY KEY (Contractor_No, Company_No)
);

-- Labour categories a contractor works in (Category_Code = SyroTec.Labour_Category.Category_code).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Contractor_Category (
  contno INT NOT NULL,
  Category_Code INT NOT NULL,
  GUID INT NOT NULL DEFAULT 0,
  User_Name VARCHAR(100) NULL,
  PRIMARY KEY (contno, Category_Code)
);

CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Contractor_Group (
  Cont_GroupID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  GUID INT NOT NULL DEFAULT 0,
  Cont_GroupName VARCHAR(200) NOT NULL,
  User_Name VARCHAR(100) NULL
);

CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Contractor_Status (
  Contractor_StatusId INT NOT NULL PRIMARY KEY,
  Contractor_Status VARCHAR(100) NOT NULL
);
INSERT IGNORE INTO HighriseContracting.Contractor_Status VALUES (1, 'Active'), (2, 'Inactive'), (3, 'Blacklisted');

-- Kinds of debit (Option_Id 1) and credit (Option_Id 2) notes.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.DrCr_Type (
  DrCrType_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  DrCr_Type VARCHAR(200) NOT NULL DEFAULT '',
  Option_Id INT NOT NULL DEFAULT 0
);

-- Labours (employees) of an organisation (GUID): labour_master.aspx browses, opens and saves them.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Employee (
  Emp_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  GUID INT NOT NULL DEFAULT 0,
  Employee_No INT NOT NULL DEFAULT 0,
  Title INT NOT NULL DEFAULT 0,
  Emp_FName VARCHAR(100) NOT NULL DEFAULT '',
  Emp_MName VARCHAR(100) NOT NULL DEFAULT '',
  Emp_LName VARCHAR(100) NOT NULL DEFAULT '',
  Emp_FatherName VARCHAR(100) NOT NULL DEFAULT '',
  Emp_MotherName VARCHAR(100) NOT NULL DEFAULT '',
  Emp_SpouseName VARCHAR(100) NOT NULL DEFAULT '',
  Gender VARCHAR(10) NOT NULL DEFAULT '',
  Birth_date DATETIME NULL,
  Blood_Group VARCHAR(10) NOT NULL DEFAULT '',
  Allergic_To VARCHAR(100) NOT NULL DEFAULT '',
  Identification_Marks VARCHAR(200) NOT NULL DEFAULT '',
  Address_Permanent VARCHAR(500) NOT NULL DEFAULT '',
  Address_Temporary VARCHAR(500) NOT NULL DEFAULT '',
  Tel_Permanent VARCHAR(50) NOT NULL DEFAULT '',
  Tel_Office VARCHAR(50) NOT NULL DEFAULT '',
  Tel_Temporary VARCHAR(50) NOT NULL DEFAULT '',
  Mobile1 VARCHAR(50) NOT NULL DEFAULT '',
  Mobile2 VARCHAR(50) NOT NULL DEFAULT '',
  Email1 VARCHAR(100) NOT NULL DEFAULT '',
  Email2 VARCHAR(100) NOT NULL DEFAULT '',
  Passport_No VARCHAR(50) NOT NULL DEFAULT '',
  Issuin_Authority VARCHAR(100) NOT NULL DEFAULT '',
  PAN_No VARCHAR(20) NOT NULL DEFAULT '',
  Aadhaar_Card_No VARCHAR(20) NOT NULL DEFAULT '',
  UAN VARCHAR(20) NOT NULL DEFAULT '',
  PF_NO VARCHAR(30) NOT NULL DEFAULT '',
  PF_DOJ DATETIME NULL,
  ESI_No VARCHAR(30) NOT NULL DEFAULT '',
  Biometric_RefNo VARCHAR(50) NOT NULL DEFAULT '',
  Employment_Type INT NOT NULL DEFAULT 0,
  Status INT NOT NULL DEFAULT 0,
  DOJ DATETIME NULL,
  DOL DATETIME NULL,
  Reason_Of_Leaving INT NOT NULL DEFAULT 0,
  ACTC VARCHAR(20) NOT NULL DEFAULT ''
);

-- Employment statuses offered on the labour form.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Employee_Status (
  ID INT NOT NULL PRIMARY KEY,
  Status VARCHAR(50) NOT NULL
);

-- Employment types offered on the labour form.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Employment_Type (
  EmpType_Id INT NOT NULL PRIMARY KEY,
  Emp_Type VARCHAR(50) NOT NULL
);

-- What an enquiry line's quantity is made of: Row_Type 0 extra quantity (Row_Id 0), 1 requirement task (Row_Id task no), 2 requisition (Row_Id requisition id).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Enquiry_Detail_Link (
  EnquiryDetail_Id INT NOT NULL,
  Row_Type INT NOT NULL,
  Row_Id INT NOT NULL,
  Qty DOUBLE NOT NULL DEFAULT 0,
  PRIMARY KEY (EnquiryDetail_Id, Row_Type, Row_Id)
);

-- Enquiry lines: one labour item and its quantity.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Enquiry_Detail_Web (
  EnquiryDetail_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Enquiry_Id INT NOT NULL,
  Labour_No INT NOT NULL,
  Qty DOUBLE NOT NULL DEFAULT 0,
  Specifications VARCHAR(1000) NULL
);

-- An enquiry floated to a contractor (EnquiryBrowse.aspx); Quote_Id is the contractor's quotation once entered.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Enquiry_Float_Web (
  Float_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Enquiry_Id INT NOT NULL,
  Contractor_Id INT NOT NULL,
  Float_Date DATETIME NULL,
  SMS_Sent INT NOT NULL DEFAULT 0,
  Email_Sent INT NOT NULL DEFAULT 0,
  Quote_Id INT NOT NULL DEFAULT 0,
  User_Id VARCHAR(100) NULL,
  GUID INT NOT NULL DEFAULT 0
);

-- Labour enquiry headers (EnquiryGeneration.aspx).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Enquiry_Header_Web (
  Enquiry_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Lib_Id INT NOT NULL DEFAULT 0,
  Project_Id INT NOT NULL DEFAULT 0,
  Enquiry_No VARCHAR(50) NOT NULL DEFAULT '',
  Enquiry_Date DATETIME NULL,
  Expiry_Date DATETIME NULL,
  Due_Date DATETIME NULL,
  Status INT NOT NULL DEFAULT 0,
  Remark VARCHAR(1000) NULL
);

-- Insurance policies of a contractor on a project (ContractorInsurance.aspx). Doc_Id is the policy id; the report joins Contractor.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Insurance_Details (
  Doc_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Cont_no INT NOT NULL DEFAULT 0,
  Proj_no INT NOT NULL DEFAULT 0,
  PolicyType_Id INT NOT NULL DEFAULT 0,
  policy_no VARCHAR(100) NOT NULL DEFAULT '',
  Policy_Start DATETIME NULL,
  Policy_End DATETIME NULL,
  Persons INT NOT NULL DEFAULT 0,
  Location VARCHAR(200) NULL,
  Work_Status INT NOT NULL DEFAULT 0,
  Remark VARCHAR(500) NULL
);

-- Rates of a labour rate list per labour and contractor.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.LRM_Detail (
  Detail_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  LRM_Id INT NOT NULL,
  Labour_Id INT NOT NULL,
  Contractor_Id INT NOT NULL DEFAULT 0,
  Net_Rate DOUBLE NOT NULL DEFAULT 0,
  Discount DOUBLE NOT NULL DEFAULT 0,
  Credit INT NOT NULL DEFAULT 0,
  Detail_Status INT NOT NULL DEFAULT 0,
  Control_Type INT NOT NULL DEFAULT 0,
  QuotationDetail_Id INT NOT NULL DEFAULT 0,
  Conversion_Factor DOUBLE NOT NULL DEFAULT 1,
  Unit_Commercial VARCHAR(50) NULL,
  LRM_Remark VARCHAR(500) NULL,
  Mat_Rate DOUBLE NOT NULL DEFAULT 0,
  Tax_Scheme_id INT NOT NULL DEFAULT 0,
  User_Name VARCHAR(100) NULL
);

-- Labour rate lists (LabourRateMaster.aspx).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.LRM_Header (
  LRM_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  LRM_Name VARCHAR(200) NOT NULL DEFAULT '',
  Creation_Date DATETIME NULL,
  LRM_Status INT NOT NULL DEFAULT 1,
  Library_Id INT NOT NULL DEFAULT 0,
  Parent_ID INT NOT NULL DEFAULT 0,
  User_Name VARCHAR(100) NULL
);

-- Lead times (and rate) of a labour item per project (LabourControl.aspx).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Labour_Control (
  Labour_No INT NOT NULL,
  Proj_No INT NOT NULL,
  Lead_Time DOUBLE NOT NULL DEFAULT 0,
  WO_LeadTime DOUBLE NOT NULL DEFAULT 0,
  Rate DOUBLE NOT NULL DEFAULT 0,
  User_Name VARCHAR(100) NULL,
  Comp_Name VARCHAR(100) NULL,
  Edit_Date DATETIME NULL,
  PRIMARY KEY (Labour_No, Proj_No)
);

-- Labour requisitions of a project (Sp_Labour_Requisition_InsertUpdate / Sp_LabourRequisitionApprove).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Labour_Requisition (
  Requisition_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Project_Id INT NOT NULL,
  TaskNo INT NOT NULL DEFAULT 0,
  Labour_id INT NOT NULL,
  Requisition_Date DATETIME NULL,
  Requirement_Date DATETIME NULL,
  Qty DOUBLE NOT NULL DEFAULT 0,
  Specifications VARCHAR(1000) NULL,
  Remark VARCHAR(1000) NULL,
  Priority INT NOT NULL DEFAULT 0,
  ReqStatus_Id INT NOT NULL DEFAULT 0,
  Approved_Qty DOUBLE NOT NULL DEFAULT 0,
  Approval_Date DATETIME NULL,
  Approved_by VARCHAR(100) NULL
);

-- Reasons for leaving offered on the labour form.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Leaving_Reason (
  LeavingReason_No INT NOT NULL PRIMARY KEY,
  LeavingReason_Name VARCHAR(100) NOT NULL
);

-- Measurement book lines of a work completion (No x L x B x D = Qty).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Measurement_Book (
  MB_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  WC_Id INT NOT NULL DEFAULT 0,
  Description VARCHAR(1000) NULL,
  Number DOUBLE NOT NULL DEFAULT 0,
  Length DOUBLE NOT NULL DEFAULT 0,
  Breadth DOUBLE NOT NULL DEFAULT 0,
  Depth DOUBLE NOT NULL DEFAULT 0,
  Qty DOUBLE NOT NULL DEFAULT 0,
  Remark VARCHAR(1000) NULL,
  Status INT NOT NULL DEFAULT 0
);

CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Organization_Type (
  Organization_Type_ID INT NOT NULL PRIMARY KEY,
  Organization_Type VARCHAR(100) NOT NULL
);
INSERT IGNORE INTO HighriseContracting.Organization_Type VALUES (1, 'Individual'), (2, 'Partnership'), (3, 'Company');

-- Payment schedule templates (PSTemplate page) and their stages.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.PS_Template (
  T_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  GUID INT NOT NULL DEFAULT 0,
  T_Name VARCHAR(200) NOT NULL DEFAULT ''
);

CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.PS_Template_Detail (
  T_DETID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  T_Id INT NOT NULL,
  PS_Desc VARCHAR(500) NOT NULL DEFAULT '',
  PS_Percent DOUBLE NOT NULL DEFAULT 0
);

-- Payment stages of a work order line.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Payment_Schedule (
  PS_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  WoDetail_Id INT NOT NULL,
  PS_Description VARCHAR(500) NULL,
  PS_Percent DOUBLE NOT NULL DEFAULT 0,
  User_Name VARCHAR(100) NULL
);

-- Insurance policy types (ContractorInsurance.aspx). RefType 1 = contractor insurance; GUID 0 = offered to every organisation.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Policy_Type (
  PolicyType_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  GUID INT NOT NULL DEFAULT 0,
  RefType INT NOT NULL DEFAULT 1,
  Policy_Type VARCHAR(100) NOT NULL DEFAULT ''
);

-- The quotation lines a comparison holds, one per contractor and labour; Status 1 = approved.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.QuotComp_Detail (
  QuotCompDetail_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  QuotComp_Id INT NOT NULL,
  Contractor_Id INT NOT NULL,
  Labour_Id INT NOT NULL,
  Comparison_Qty DECIMAL(18,3) NOT NULL DEFAULT 0,
  Est_Amt DECIMAL(18,3) NOT NULL DEFAULT 0,
  QuotDetail_Id INT NOT NULL DEFAULT 0,
  Status INT NOT NULL DEFAULT 0,
  Approved_By VARCHAR(100) NULL,
  Approval_Date DATETIME NULL,
  Revision_No INT NOT NULL DEFAULT 0,
  Revision_Date DATETIME NULL,
  Token_Id INT NOT NULL DEFAULT 0,
  Remark VARCHAR(1000) NULL,
  User_Name VARCHAR(100) NULL,
  Comp_Name VARCHAR(100) NULL
);

-- Quotation comparisons of a project (QuotationComparison.aspx).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.QuotComp_Header (
  QuotComp_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Proj_Id INT NOT NULL DEFAULT 0,
  Compare_date DATETIME NULL,
  Status INT NOT NULL DEFAULT 0,
  Remark VARCHAR(1000) NULL,
  User_Name VARCHAR(100) NULL,
  Comp_Name VARCHAR(100) NULL
);

-- Material amounts staged per user for the RA bill being generated (WC_Id: the work completion; RABill_Id set when saved).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.RABill_Mat (
  RABill_Mat_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  WC_Id INT NOT NULL DEFAULT 0,
  Mat_Amt DOUBLE NOT NULL DEFAULT 0,
  RABill_Id INT NOT NULL DEFAULT 0,
  User_Name VARCHAR(100) NULL,
  Comp_Name VARCHAR(100) NULL
);

-- PF/ESI lines of an RA bill: a labourer's attendance, wage and the employee/employer contributions.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.RABill_PFESI (
  RABill_PFESI_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  RABill_Id INT NOT NULL DEFAULT 0,
  Emp_Id INT NOT NULL DEFAULT 0,
  Attended_Days DECIMAL(19,4) NOT NULL DEFAULT 0,
  From_Date DATETIME NULL,
  To_Date DATETIME NULL,
  Rate DECIMAL(19,4) NOT NULL DEFAULT 0,
  Labour_Amount DECIMAL(19,4) NOT NULL DEFAULT 0,
  PF_Empl_Rate DECIMAL(19,4) NOT NULL DEFAULT 0,
  PF_Empl_Amount DECIMAL(19,4) NOT NULL DEFAULT 0,
  PF_Empr_Rate DECIMAL(19,4) NOT NULL DEFAULT 0,
  PF_Empr_Amount DECIMAL(19,4) NOT NULL DEFAULT 0,
  ESI_Empl_Rate DECIMAL(19,4) NOT NULL DEFAULT 0,
  ESI_Empl_Amount DECIMAL(19,4) NOT NULL DEFAULT 0,
  ESI_Empr_Rate DECIMAL(19,4) NOT NULL DEFAULT 0,
  ESI_Empr_Amount DECIMAL(19,4) NOT NULL DEFAULT 0,
  Remark VARCHAR(1000) NULL,
  Status INT NOT NULL DEFAULT 0,
  GUID INT NOT NULL DEFAULT 0,
  Entry_Date DATETIME NULL,
  User_Name VARCHAR(100) NULL,
  Comp_Name VARCHAR(100) NULL
);

-- Lines of an RA bill staged per organisation (GUID) for the RA bill report (RABillNew).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.RABill_Rpt (
  Rpt_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  GUID INT NOT NULL DEFAULT 0,
  RABill_Id INT NOT NULL DEFAULT 0,
  WO_No INT NOT NULL DEFAULT 0,
  WC_Id INT NOT NULL DEFAULT 0,
  Labour_Name VARCHAR(200) NULL,
  Qty DOUBLE NOT NULL DEFAULT 0,
  Rate DOUBLE NOT NULL DEFAULT 0,
  Amount DOUBLE NOT NULL DEFAULT 0
);

-- RA bill types offered for a contractor category (Cat_Id 0: every category).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.RABill_Type (
  RABillType_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  RABillType_Name VARCHAR(100) NOT NULL DEFAULT '',
  Cat_Id INT NOT NULL DEFAULT 0
);

-- RA (running account) bills of a work order: RA_BillNo is the bill id, RABill_SrNo its number within the work order;
-- amounts as RABillGeneration.aspx saves them; Is_Approved 1 once RABillApprove.aspx approves it.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.RABills (
  RA_BillNo INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  RABill_SrNo INT NOT NULL DEFAULT 0,
  `Date` DATETIME NULL,
  Due_Date DATETIME NULL,
  Proj_No INT NOT NULL DEFAULT 0,
  Cont_No INT NOT NULL DEFAULT 0,
  WO_No INT NOT NULL DEFAULT 0,
  Exec_By INT NOT NULL DEFAULT 0,
  Tot_Amt DOUBLE NOT NULL DEFAULT 0,
  Ret_Amt DOUBLE NOT NULL DEFAULT 0,
  Others DOUBLE NOT NULL DEFAULT 0,
  Remark VARCHAR(1000) NULL,
  Credits DOUBLE NOT NULL DEFAULT 0,
  Debits DOUBLE NOT NULL DEFAULT 0,
  Advance_Recovery DOUBLE NOT NULL DEFAULT 0,
  WCT_Amt DOUBLE NOT NULL DEFAULT 0,
  Service_Tax DOUBLE NOT NULL DEFAULT 0,
  TDS_Amt DOUBLE NOT NULL DEFAULT 0,
  Mat_Amt DOUBLE NOT NULL DEFAULT 0,
  mbill_amt DOUBLE NOT NULL DEFAULT 0,
  Service_From DATETIME NULL,
  Service_To DATETIME NULL,
  Service_Tax_Receiver DOUBLE NOT NULL DEFAULT 0,
  STRecvr_Per DOUBLE NOT NULL DEFAULT 0,
  STScheme_Id INT NOT NULL DEFAULT 0,
  WCT_Per DOUBLE NOT NULL DEFAULT 0,
  WCT_On_Per DOUBLE NOT NULL DEFAULT 0,
  WCT_TDS_Amt DOUBLE NOT NULL DEFAULT 0,
  Provider_Tax DOUBLE NOT NULL DEFAULT 0,
  Receiver_Tax DOUBLE NOT NULL DEFAULT 0,
  RABillType_Id INT NOT NULL DEFAULT 0,
  Site_Inward_Date DATETIME NULL,
  Office_Inward_Date DATETIME NULL,
  ContBill_Date DATETIME NULL,
  ContBill_No VARCHAR(100) NULL,
  Ref_No VARCHAR(100) NULL,
  DRCRNote_PostType INT NOT NULL DEFAULT 0,
  State_Id INT NOT NULL DEFAULT 0,
  TDS_AcNo INT NOT NULL DEFAULT 0,
  PF_Empl_Amount DOUBLE NOT NULL DEFAULT 0,
  PF_Empr_Amount DOUBLE NOT NULL DEFAULT 0,
  ESI_Empl_Amount DOUBLE NOT NULL DEFAULT 0,
  ESI_Empr_Amount DOUBLE NOT NULL DEFAULT 0,
  Labour_Cess_OnPer DOUBLE NOT NULL DEFAULT 0,
  Labour_Cess_Per DOUBLE NOT NULL DEFAULT 0,
  Labour_Cess_Amount DOUBLE NOT NULL DEFAULT 0,
  Insurance_Per DOUBLE NOT NULL DEFAULT 0,
  Insurance_Amount DOUBLE NOT NULL DEFAULT 0,
  Is_Approved INT NOT NULL DEFAULT 0,
  Approved_By VARCHAR(100) NULL,
  Approved_Date DATETIME NULL,
  Voucher_No VARCHAR(100) NULL,
  Budget_Consumed INT NOT NULL DEFAULT 0,
  User_Name VARCHAR(100) NULL
);

-- Remarks entered against a record (Ref_ID) of a remark Type under a Remark_Master line.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Remark_Detail (
  Detail_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Header_ID INT NOT NULL,
  Description VARCHAR(1000) NULL,
  Remark_Date DATETIME NULL,
  Type INT NOT NULL,
  Ref_ID INT NOT NULL,
  Status INT NOT NULL DEFAULT 0,
  GUID INT NOT NULL DEFAULT 0,
  User_Name VARCHAR(100) NULL
);

-- Remark headings per remark Type (7 = contractor); Parent_Id 0 = a heading row, else a remark line under it.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Remark_Master (
  Header_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  GUID INT NOT NULL DEFAULT 0,
  Type INT NOT NULL,
  Parent_Id INT NOT NULL DEFAULT 0,
  Header_Name VARCHAR(200) NOT NULL
);

-- Report groups of a module's reports page (ReportsbyCategory.aspx lists those of Module_Id 6);
-- OrganizationById '0' = offered to every organisation.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Report_Group (
  Group_Id INT NOT NULL PRIMARY KEY,
  Group_Name VARCHAR(200) NOT NULL DEFAULT '',
  Module_Id INT NOT NULL DEFAULT 0,
  OrganizationById VARCHAR(50) NOT NULL DEFAULT '0'
);

-- The reports of a report group: Report_Name is the name the page's print and excel code branch on.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Report_Master (
  Report_Id INT NOT NULL PRIMARY KEY,
  Group_Id INT NOT NULL DEFAULT 0,
  Report_Name VARCHAR(100) NOT NULL DEFAULT '',
  Display_Name VARCHAR(200) NOT NULL DEFAULT ''
);

-- Labour control rows staged for the Labour_Control report (ViewWOBudgetReport.aspx FileName LabourControlReport),
-- per user and company name: a labour item of a project with its work-order and PO lead times.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Rpt_LabourControl (
  Row_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ProjNo INT NOT NULL DEFAULT 0,
  ProjNm VARCHAR(200) NULL,
  Labour_No INT NOT NULL DEFAULT 0,
  Labour_Name VARCHAR(200) NULL,
  LeadTime INT NOT NULL DEFAULT 0,
  POLeadTime INT NOT NULL DEFAULT 0,
  User_Name VARCHAR(100) NULL,
  Comp_Name VARCHAR(100) NULL,
  GUID INT NOT NULL DEFAULT 0
);

-- Report staging of the labour requisition browse (SP_RptLabourRequisition_Insert; report rpt_LabourRequisition selects on GUID, UserName, HostName).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Rpt_LabourRequisition (
  Requisition_Id INT NOT NULL,
  Project_Id INT NOT NULL,
  Projnm VARCHAR(200) NOT NULL DEFAULT '',
  Labour_No INT NOT NULL,
  Labour_Name VARCHAR(200) NOT NULL DEFAULT '',
  TaskNo INT NOT NULL DEFAULT 0,
  Tasknm VARCHAR(200) NOT NULL DEFAULT '',
  Requisition_Date DATETIME NULL,
  Requirement_Date DATETIME NULL,
  Qty DOUBLE NOT NULL DEFAULT 0,
  Approved_Qty DOUBLE NOT NULL DEFAULT 0,
  ReqStatus VARCHAR(50) NOT NULL DEFAULT '',
  Approval_Date DATETIME NULL,
  Approved_by VARCHAR(100) NULL,
  Specifications VARCHAR(1000) NULL,
  Remark VARCHAR(1000) NULL,
  GUID INT NOT NULL,
  UserName VARCHAR(100) NOT NULL DEFAULT '',
  HostName VARCHAR(100) NOT NULL DEFAULT ''
);

-- A work order's lines staged for its report (Work Order.rpt): per task, the released budget and what the order
-- commits (lines not cancelled).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Rpt_WOBudget (
  Row_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  WO_No INT NOT NULL,
  Task_No INT NOT NULL DEFAULT 0,
  Task_Name VARCHAR(200) NULL,
  Budget_Amount DOUBLE NOT NULL DEFAULT 0,
  WO_Amount DOUBLE NOT NULL DEFAULT 0
);

-- Work-order summary rows staged for the report (workorderbrowse.aspx summary grid), per user and organisation.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Rpt_WOSummary (
  Row_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  WOS_ID INT NOT NULL DEFAULT 0,
  WO_NO INT NOT NULL DEFAULT 0,
  Project VARCHAR(200) NULL,
  ProjID INT NOT NULL DEFAULT 0,
  ContractNm VARCHAR(200) NULL,
  ContNo INT NOT NULL DEFAULT 0,
  LabourAmt DOUBLE NOT NULL DEFAULT 0,
  Material_mat DOUBLE NOT NULL DEFAULT 0,
  Labour_Bill DOUBLE NOT NULL DEFAULT 0,
  Material_Bill DOUBLE NOT NULL DEFAULT 0,
  Total_DN DOUBLE NOT NULL DEFAULT 0,
  Total_CN DOUBLE NOT NULL DEFAULT 0,
  Total_Advance DOUBLE NOT NULL DEFAULT 0,
  Total_Advance_Rec DOUBLE NOT NULL DEFAULT 0,
  Advance_Balance DOUBLE NOT NULL DEFAULT 0,
  UserNm VARCHAR(100) NULL,
  CompNm VARCHAR(100) NULL,
  GUID INT NOT NULL DEFAULT 0
);

-- Accounts of a company linked to a service tax scheme, per bill type (taxschemes page).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.ServiceTaxSchemes_AccLink (
  Company_No INT NOT NULL,
  ServiceTax_Scheme_ID INT NOT NULL,
  Type INT NOT NULL,
  ServiceTaxAcc_Provider INT NOT NULL DEFAULT 0, ServiceTaxAcc_Receiver INT NOT NULL DEFAULT 0, ServiceTaxAcc_Provision INT NOT NULL DEFAULT 0,
  CessTaxAcc_Provider INT NOT NULL DEFAULT 0, CessTaxAcc_Receiver INT NOT NULL DEFAULT 0, CessTaxAcc_Provision INT NOT NULL DEFAULT 0,
  HCessTaxAcc_Provider INT NOT NULL DEFAULT 0, HCessTaxAcc_Receiver INT NOT NULL DEFAULT 0, HCessTaxAcc_Provision INT NOT NULL DEFAULT 0,
  SBCTaxAcc_Provider INT NOT NULL DEFAULT 0, SBCTaxAcc_Receiver INT NOT NULL DEFAULT 0, SBCTaxAcc_Provision INT NOT NULL DEFAULT 0,
  KKCTaxAcc_Provider INT NOT NULL DEFAULT 0, KKCTaxAcc_Receiver INT NOT NULL DEFAULT 0, KKCTaxAcc_Provision INT NOT NULL DEFAULT 0,
  User_Name VARCHAR(100) NULL, Host_Name VARCHAR(100) NULL,
  PRIMARY KEY (Company_No, ServiceTax_Scheme_ID, Type)
);

-- Service tax schemes per organisation type (contractor's Organization_Type_ID).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.ServiceTax_Scheme (
  ServiceTax_Scheme_ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  GUID INT NOT NULL DEFAULT 0,
  Organization_Type_ID INT NOT NULL DEFAULT 0,
  ServiceTax_Scheme VARCHAR(200) NOT NULL DEFAULT '',
  ServiceProvider_Contribution DOUBLE NOT NULL DEFAULT 0,
  ServiceReceiver_Contribution DOUBLE NOT NULL DEFAULT 0,
  Remark VARCHAR(500) NULL,
  Status INT NOT NULL DEFAULT 1
);

-- Quotation comparison lines staged for the QuotationComparision report (ViewWOBudgetReport.aspx FileName
-- QuotationComparison): per line of a comparison, the contractor, labour, quantity, quoted rate and amount.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.TempQotationComparison (
  Row_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  QuotComp_Id INT NOT NULL DEFAULT 0,
  QuotCompDetail_ID INT NOT NULL DEFAULT 0,
  Proj_Id INT NOT NULL DEFAULT 0,
  Compare_date DATETIME NULL,
  Contractor_Id INT NOT NULL DEFAULT 0,
  Contractor_Name VARCHAR(200) NULL,
  Labour_Id INT NOT NULL DEFAULT 0,
  Labour_Name VARCHAR(200) NULL,
  Comparison_Qty DECIMAL(18,3) NOT NULL DEFAULT 0,
  Rate DECIMAL(18,3) NOT NULL DEFAULT 0,
  Amount DECIMAL(18,3) NOT NULL DEFAULT 0,
  Est_Amt DECIMAL(18,3) NOT NULL DEFAULT 0,
  Status INT NOT NULL DEFAULT 0
);

-- Titles (Mr, Mrs, ...) offered on the labour form.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Title (
  Title_ID INT NOT NULL PRIMARY KEY,
  Title VARCHAR(20) NOT NULL
);

-- Earlier values of a work order line, kept each time its taxes, quantity or rate are edited (WOTaxEdit.aspx).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.WODetail_Trail (
  Trail_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  WODetail_Id INT NOT NULL,
  TrailType INT NOT NULL DEFAULT 0,
  Seq_No VARCHAR(50) NULL,
  Qty DECIMAL(19,4) NOT NULL DEFAULT 0,
  Rate DOUBLE NOT NULL DEFAULT 0,
  RMDetail_Id INT NOT NULL DEFAULT 0,
  Work_Tax DOUBLE NOT NULL DEFAULT 0,
  VAT_ON_Per DOUBLE NOT NULL DEFAULT 0,
  Service_Tax DOUBLE NOT NULL DEFAULT 0,
  ST_ON_Per DOUBLE NOT NULL DEFAULT 0,
  Tax_Scheme_Id INT NOT NULL DEFAULT 0,
  Specifications VARCHAR(1000) NULL,
  User_Name VARCHAR(100) NULL,
  Comp_Name VARCHAR(100) NULL,
  Trail_Date DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  Web INT NOT NULL DEFAULT 0
);

CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.WOHeader_Revisions (
  WORev_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  WO_No INT NOT NULL,
  Revision INT NOT NULL DEFAULT 0,
  WORev_Date DATETIME NULL,
  WORev_Remark VARCHAR(1000) NULL,
  User_Name VARCHAR(100) NULL
);

-- Work order lines: one labour item of one task; Revision = the header's Last_Revision when the line was added.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.WO_Detail (
  WODetail_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  WO_No INT NOT NULL,
  Labour_No INT NOT NULL DEFAULT 0,
  Qty DECIMAL(19,4) NOT NULL DEFAULT 0,
  Rate DOUBLE NOT NULL DEFAULT 0,
  Specifications VARCHAR(1000) NULL,
  Brand_Id INT NOT NULL DEFAULT 0,
  Discount DOUBLE NOT NULL DEFAULT 0,
  RMDetail_Id INT NOT NULL DEFAULT 0,
  WODetail_Status INT NOT NULL DEFAULT 2,
  Task_No INT NOT NULL DEFAULT 0,
  Retaintion DOUBLE NOT NULL DEFAULT 0,
  Work_Tax DOUBLE NOT NULL DEFAULT 0,
  WODetail_Date DATETIME NULL,
  Revision INT NOT NULL DEFAULT 0,
  Start_Date DATETIME NULL,
  Completion_Date DATETIME NULL,
  Original_Qty DECIMAL(19,4) NOT NULL DEFAULT 0,
  Cancel_Revision INT NOT NULL DEFAULT 0,
  Service_Tax DOUBLE NOT NULL DEFAULT 0,
  VAT_ON_Per DOUBLE NOT NULL DEFAULT 0,
  ST_ON_Per DOUBLE NOT NULL DEFAULT 0,
  VAT_On_RateVar INT NOT NULL DEFAULT 1,
  VAT_On_QtyVar INT NOT NULL DEFAULT 1,
  ST_On_RateVar INT NOT NULL DEFAULT 1,
  ST_ON_QtyVar INT NOT NULL DEFAULT 1,
  User_Name VARCHAR(100) NULL,
  Comp_Name VARCHAR(100) NULL,
  Approved_By VARCHAR(100) NULL,
  Approved_Date DATETIME NULL,
  Token_Id INT NOT NULL DEFAULT 0,
  Tax_Scheme_Id INT NOT NULL DEFAULT 0,
  Web INT NOT NULL DEFAULT 0
);

-- Work order headers (RaiseWorkOrder.aspx raises them; WO_SrNo is the number shown).
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.WO_Header (
  WO_No INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  WO_SrNo VARCHAR(50) NULL,
  Contractor_Id INT NOT NULL DEFAULT 0,
  Wo_Date DATETIME NULL,
  ValidTill_Date DATETIME NULL,
  Project_Id INT NOT NULL DEFAULT 0,
  WO_Status INT NOT NULL DEFAULT 0,
  Remark_Print VARCHAR(1000) NULL,
  Remark VARCHAR(1000) NULL,
  Category_Id INT NOT NULL DEFAULT 0,
  Is_Approved INT NOT NULL DEFAULT 0,
  Material_Amount DOUBLE NOT NULL DEFAULT 0,
  Commencement_Date DATETIME NULL,
  Completion_Date DATETIME NULL,
  Last_Revision INT NOT NULL DEFAULT 0,
  Max_Advance_Per DOUBLE NOT NULL DEFAULT 0,
  WO_Title VARCHAR(500) NULL,
  TDS_Account INT NOT NULL DEFAULT 0,
  WOType_Id INT NOT NULL DEFAULT 0,
  Max_Ret DOUBLE NOT NULL DEFAULT 0,
  ServiceTax_Scheme_ID INT NOT NULL DEFAULT 0,
  WCT_AC_No INT NOT NULL DEFAULT 0,
  WCT_On_Per DOUBLE NOT NULL DEFAULT 0,
  State_Id INT NOT NULL DEFAULT 0,
  PF_Empl_Per DOUBLE NOT NULL DEFAULT 0,
  PF_Empr_Per DOUBLE NOT NULL DEFAULT 0,
  ESI_Empl_Per DOUBLE NOT NULL DEFAULT 0,
  ESI_Empr_Per DOUBLE NOT NULL DEFAULT 0,
  Labour_Cess_OnPer DOUBLE NOT NULL DEFAULT 0,
  Labour_Cess_Per DOUBLE NOT NULL DEFAULT 0,
  Insurance_Cess_Per DOUBLE NOT NULL DEFAULT 0,
  User_Name VARCHAR(100) NULL
);

-- Material terms of a work order (workorderbrowse.aspx material details): per material, on one line (WODetail_Id) or
-- on the entire work order (WODetail_Id 0); Supply_Type 1 company / 2 contractor, Rate_Type 1 free / 2 chargeable,
-- Debit_Type 1 debit / 2 no debit, DebitRate_Type 1 issue rate / 2 fixed rate, MatBill_From 1 company / 2 contractor.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.WO_Material (
  WOMat_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  WO_No INT NOT NULL DEFAULT 0,
  WODetail_Id INT NOT NULL DEFAULT 0,
  Mat_No INT NOT NULL DEFAULT 0,
  Supply_Type INT NOT NULL DEFAULT 0,
  Rate_Type INT NOT NULL DEFAULT 0,
  Debit_Type INT NOT NULL DEFAULT 0,
  DebitRate_Type INT NOT NULL DEFAULT 0,
  MatBill_From INT NOT NULL DEFAULT 0,
  Qty DOUBLE NOT NULL DEFAULT 0,
  Rate DOUBLE NOT NULL DEFAULT 0
);

CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.WO_Type (
  WOType_Id INT NOT NULL PRIMARY KEY,
  WOType_Name VARCHAR(100) NOT NULL
);
INSERT IGNORE INTO HighriseContracting.WO_Type VALUES (1, 'Labour'), (2, 'Labour with Material');

-- Staging rows of the work payment certificate report (Rpt_WPCertificate.rpt): Sp_RptWPCReport writes one row per
-- RA bill printed, for the printing user and company; the report selects on User_Name, Comp_Name and RaBill_Id.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.WPC_Report (
  Projno INT NOT NULL DEFAULT 0,
  WO_No INT NOT NULL DEFAULT 0,
  RaBill_Id INT NOT NULL DEFAULT 0,
  RABill_SrNo INT NOT NULL DEFAULT 0,
  Tot_Amt DOUBLE NOT NULL DEFAULT 0,
  User_Name VARCHAR(100) NOT NULL DEFAULT '',
  Comp_Name VARCHAR(100) NOT NULL DEFAULT ''
);

-- Whether an organisation (GUID) runs work orders through a work flow (1) or not.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.WorkFlow_Config (
  GUID INT NOT NULL PRIMARY KEY,
  WorkFlow INT NOT NULL DEFAULT 0
);

-- Work completion entries: quantity completed on a payment stage (PS_Id) of a work order line; Status 1 = approved;
-- RABill_Id > 0 once an RA bill takes it; Exec_by = the executing contractor.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.Work_Completion (
  WC_Id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  WODetail_Id INT NOT NULL DEFAULT 0,
  PS_Id INT NOT NULL DEFAULT 0,
  WC_Date DATETIME NULL,
  Qty_Completed DECIMAL(19,4) NOT NULL DEFAULT 0,
  Remark VARCHAR(1000) NULL,
  RABill_Id INT NOT NULL DEFAULT 0,
  Connectivity_Id INT NOT NULL DEFAULT 0,
  L DOUBLE NOT NULL DEFAULT 0,
  B DOUBLE NOT NULL DEFAULT 0,
  H DOUBLE NOT NULL DEFAULT 0,
  Exec_by INT NOT NULL DEFAULT 0,
  Status INT NOT NULL DEFAULT 0
);

-- RA bill summaries (RABillSummeryReport.aspx): the bills (Bill_id = RABills.RA_BillNo) gathered under one summary
-- number Summ_Id on Summ_Date; Status 0 = in force. raBill_Summarysheet.rpt prints them.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
CREATE TABLE IF NOT EXISTS HighriseContracting.ra_Bill_Summary (
  Summ_Id INT NOT NULL DEFAULT 0,
  Bill_id INT NOT NULL DEFAULT 0,
  Summ_Date DATETIME NULL,
  User_Name VARCHAR(100) NULL,
  Comp_Name VARCHAR(100) NULL,
  Remark VARCHAR(1000) NULL,
  Status INT NOT NULL DEFAULT 0,
  KEY (Summ_Id)
);

-- Contractors
USE HighriseContracting;
-- ContractorInsurance.aspx, accountslinkages.aspx, SearchModalPopup.ascx: procedures of HighriseContracting.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
USE HighriseContracting;
DELIMITER //

-- ContractorInsurance.aspx BindPolicyType (ContractorDL.GetPolicyTypes): tf=Policy_Type vf=PolicyType_Id.
DROP PROCEDURE IF EXISTS SP_WEB_GetPolicyTypes //
CREATE PROCEDURE SP_WEB_GetPolicyTypes(IN RefType INT, IN GUID INT)
BEGIN
  SELECT t.PolicyType_Id, t.Policy_Type FROM Policy_Type t
  WHERE t.RefType = RefType AND (t.GUID = GUID OR t.GUID = 0) ORDER BY t.Policy_Type;
END //

-- ContractorInsurance.aspx (ContractorDL.GetPolicyNo_ContProjWise): with Doc_Id 0 the contractor's policies on the project
-- (tf=policy_no vf=Doc_id); with a Doc_Id that policy's details. PolicyType_id 0 = any type.
DROP PROCEDURE IF EXISTS SP_WEB_GetPolicyNo_ContProjWise //
CREATE PROCEDURE SP_WEB_GetPolicyNo_ContProjWise(IN ContNo INT, IN ProjNo INT, IN PolicyType_id INT, IN Doc_Id INT)
BEGIN
  SELECT d.Doc_Id AS Doc_id, d.policy_no, d.PolicyType_Id, d.Policy_Start, d.Policy_End, d.Persons, d.Location,
         d.Work_Status, d.Remark
  FROM Insurance_Details d
  WHERE d.Cont_no = ContNo AND d.Proj_no = ProjNo
    AND (IFNULL(PolicyType_id, 0) = 0 OR d.PolicyType_Id = PolicyType_id)
    AND (IFNULL(Doc_Id, 0) = 0 OR d.Doc_Id = Doc_Id)
  ORDER BY d.policy_no;
END //

-- ContractorInsurance.aspx save (ContractorDL.Insurance_Details_InsertUpdate): Doc_Id 0 inserts, else updates; Doc_Id out.
DROP PROCEDURE IF EXISTS SP_Insurance_Details_InsertUpdate //
CREATE PROCEDURE SP_Insurance_Details_InsertUpdate(INOUT Doc_Id INT, IN Cont_no INT, IN Proj_no INT, IN policy_no VARCHAR(100),
  IN Policy_Start DATETIME, IN Policy_End DATETIME, IN Persons INT, IN Location VARCHAR(200), IN Work_Status INT,
  IN Remark VARCHAR(500), IN PolicyType_Id INT)
BEGIN
  IF IFNULL(Doc_Id, 0) = 0 THEN
    INSERT INTO Insurance_Details (Cont_no, Proj_no, PolicyType_Id, policy_no, Policy_Start, Policy_End, Persons, Location, Work_Status, Remark)
    VALUES (Cont_no, Proj_no, IFNULL(PolicyType_Id, 0), policy_no, Policy_Start, Policy_End, IFNULL(Persons, 0), Location, IFNULL(Work_Status, 0), Remark);
    SET Doc_Id = LAST_INSERT_ID();
  ELSE
    UPDATE Insurance_Details d SET d.Cont_no = Cont_no, d.Proj_no = Proj_no, d.PolicyType_Id = IFNULL(PolicyType_Id, d.PolicyType_Id),
           d.policy_no = policy_no, d.Policy_Start = Policy_Start, d.Policy_End = Policy_End, d.Persons = IFNULL(Persons, 0),
           d.Location = Location, d.Work_Status = IFNULL(Work_Status, 0), d.Remark = Remark
    WHERE d.Doc_Id = Doc_Id;
  END IF;
END //

-- accountslinkages.aspx save (AccLinkDL.ACNTLINK, type 2 = contractor): the contractor's accounts on the project.
DROP PROCEDURE IF EXISTS SP_Web_ACNTLINK //
CREATE PROCEDURE SP_Web_ACNTLINK(IN type INT, IN Ref INT, IN Acnt_no INT, IN CrAcnt_no INT, IN Proj INT, IN STACNO INT,
  IN ECACNO INT, IN WCT_Account_No INT)
BEGIN
  INSERT INTO AcntLink (type, Ref, Proj, Acnt_no, CrAcnt_no, STACNO, ECACNO, WCT_Account_No)
  VALUES (type, Ref, Proj, IFNULL(Acnt_no, 0), IFNULL(CrAcnt_no, 0), IFNULL(STACNO, 0), IFNULL(ECACNO, 0), IFNULL(WCT_Account_No, 0))
  ON DUPLICATE KEY UPDATE Acnt_no = VALUES(Acnt_no), CrAcnt_no = VALUES(CrAcnt_no), STACNO = VALUES(STACNO),
    ECACNO = VALUES(ECACNO), WCT_Account_No = VALUES(WCT_Account_No);
END //

-- accountslinkages.aspx save (AccLinkDL.ACNTLINKInertUpdate): the contractor's retention account on the project.
DROP PROCEDURE IF EXISTS SP_Web_ContAcnt_InsertUpdate //
CREATE PROCEDURE SP_Web_ContAcnt_InsertUpdate(IN Project_Id INT, IN Retaintion_Acnt INT, IN Contno INT)
BEGIN
  INSERT INTO AcntLink (type, Ref, Proj, Retaintion_Acnt) VALUES (2, Contno, Project_Id, IFNULL(Retaintion_Acnt, 0))
  ON DUPLICATE KEY UPDATE Retaintion_Acnt = VALUES(Retaintion_Acnt);
END //

-- accountslinkages.aspx WebMethod GetAccountNames (AccLinkDL.GetDDListDL): the accounts of the project's company.
DROP PROCEDURE IF EXISTS SP_Web_Get_AccLinkDDL //
CREATE PROCEDURE SP_Web_Get_AccLinkDDL(IN ProjNo INT)
BEGIN
  SELECT a.Account_NO AS Account_No, a.Account_Name FROM Accounts.Account a
  JOIN SyroTec.Project p ON p.Company_No = a.Company_No
  WHERE p.Projno = ProjNo ORDER BY a.Account_Name;
END //

-- accountslinkages.aspx WebMethod SelectDropDownOnCont (AccLinkDL.GetDDList_AsPer_LinkedAccounts): the account linked for
-- action (Db_Account_No, Cr_Account_No, WCT_Account_No, Retention) as Account_No; without action all four.
DROP PROCEDURE IF EXISTS SP_Web_GetLinkAccounts //
CREATE PROCEDURE SP_Web_GetLinkAccounts(IN action VARCHAR(50), IN Proj INT, IN Cont INT)
BEGIN
  IF action IS NULL THEN
    SELECT l.Acnt_no AS Db_Account_No, l.CrAcnt_no AS Cr_Account_No, l.WCT_Account_No, l.Retaintion_Acnt AS Retention
    FROM AcntLink l WHERE l.type = 2 AND l.Ref = Cont AND l.Proj = Proj;
  ELSE
    SELECT CASE action WHEN 'Db_Account_No' THEN l.Acnt_no WHEN 'Cr_Account_No' THEN l.CrAcnt_no
                       WHEN 'WCT_Account_No' THEN l.WCT_Account_No ELSE l.Retaintion_Acnt END AS Account_No
    FROM AcntLink l WHERE l.type = 2 AND l.Ref = Cont AND l.Proj = Proj;
  END IF;
END //

-- Lookup counts (accountslinkages.aspx GetLabourCategoryListFromLib compares its cached list with this).
DROP PROCEDURE IF EXISTS SP_Web_GetLabourCategoryListCount //
CREATE PROCEDURE SP_Web_GetLabourCategoryListCount(IN Lib_No INT)
BEGIN
  SELECT COUNT(*) AS RecordCount FROM SyroTec.Labour_Category c WHERE c.Lib_No = Lib_No;
END //

DELIMITER ;

-- Policy types offered to every organisation.
INSERT IGNORE INTO HighriseContracting.Policy_Type (PolicyType_Id, GUID, RefType, Policy_Type) VALUES
  (1, 0, 1, 'Workmen Compensation'), (2, 0, 1, 'Contractor All Risk');

-- Contractors
USE HighriseContracting;
-- Contractors: procedures of the HighriseContracting database that the contractor pages reach.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
USE HighriseContracting;
DELIMITER //

-- Contractor.aspx browse (ContractorDL.GetContractorList, paged in memory) and pick lists (Contnm/Contno).
DROP PROCEDURE IF EXISTS SP_Web_GetAllContractors //
CREATE PROCEDURE SP_Web_GetAllContractors(IN GUID INT)
BEGIN
  SELECT c.contno AS Contno, c.contnm AS Contnm, IFNULL(c.PANNo, '') AS PANNo, IFNULL(g.Cont_GroupName, '') AS Cont_GroupName,
         IFNULL(c.mobile, '') AS mobile, IFNULL(s.Contractor_Status, '') AS Contractor_Status
  FROM Contractor c LEFT JOIN Contractor_Group g ON g.Cont_GroupID = c.Group_Id
  LEFT JOIN Contractor_Status s ON s.Contractor_StatusId = c.Status
  WHERE c.GUID = GUID ORDER BY c.contnm;
END //

-- Contractor.aspx BindContractor WebMethod (ContractorDL.GetContractorGuidWise): Contno, Contnm first.
DROP PROCEDURE IF EXISTS SP_Web_GetContractors //
CREATE PROCEDURE SP_Web_GetContractors(IN GUID INT)
BEGIN
  SELECT c.contno AS Contno, c.contnm AS Contnm FROM Contractor c WHERE c.GUID = GUID ORDER BY c.contnm;
END //

-- One contractor for the form; integer columns never NULL (the DL converts them).
DROP PROCEDURE IF EXISTS SP_Web_GetContractorDetails //
CREATE PROCEDURE SP_Web_GetContractorDetails(IN ContractorId INT, IN GUID INT)
BEGIN
  SELECT c.contno, c.contnm, IFNULL(c.phoneoff,'') AS phoneoff, IFNULL(c.faxno,'') AS faxno, IFNULL(c.addressoff,'') AS addressoff,
    IFNULL(c.addressresi,'') AS addressresi, IFNULL(c.phoneresi,'') AS phoneresi, IFNULL(c.mobile,'') AS mobile,
    IFNULL(c.Website,'') AS Website, IFNULL(c.cstno,'') AS cstno, IFNULL(c.lstno,'') AS lstno, c.category_1, c.category_2,
    c.creditcapacity, IFNULL(c.grading,'') AS grading, IFNULL(c.PANNo,'') AS PANNo, c.regidate, IFNULL(c.Contact_Person1,'') AS Contact_Person1,
    IFNULL(c.email,'') AS email, c.Group_Id, IFNULL(c.WCT_No,'') AS WCT_No, IFNULL(c.Shopact_No,'') AS Shopact_No, c.ShopactExp_Date,
    c.Status, IFNULL(c.Contact_Person2,'') AS Contact_Person2, IFNULL(c.Phone_No1,'') AS Phone_No1, IFNULL(c.Phone_No2,'') AS Phone_No2,
    IFNULL(c.ExciseCommisionarate,'') AS ExciseCommisionarate, IFNULL(c.ServiceTaxNature,'') AS ServiceTaxNature,
    IFNULL(c.ServiceTaxType,'') AS ServiceTaxType, IFNULL(c.ServiceTaxAssesse,'') AS ServiceTaxAssesse, IFNULL(c.ECCNo,'') AS ECCNo,
    c.Organization_Type_ID, IFNULL(c.LBT_No,'') AS LBT_No, IFNULL(c.TAN_No,'') AS TAN_No, c.STExmp_Availed,
    IFNULL(c.ST_NotificationNo,'') AS ST_NotificationNo, IFNULL(c.PF_Code_reg_No,'') AS PF_code_Reg_No, IFNULL(c.ESIC_No,'') AS ESIC_No,
    IFNULL(c.LWF_No,'') AS LWF_No, IFNULL(c.PTRC_No,'') AS PTRC_No, IFNULL(c.PTEC_No,'') AS PTEC_No, c.Firm_Type,
    IFNULL(c.ContLab_LicNo,'') AS ContLab_LicNo, IFNULL(c.BOCW_RegNo,'') AS BOCW_RegNo, IFNULL(c.Status_Remarks,'') AS Status_Remarks
  FROM Contractor c WHERE c.contno = ContractorId AND c.GUID = GUID;
END //

-- Save a contractor: contno 0 inserts and returns the new number in contno; otherwise updates that contractor.
DROP PROCEDURE IF EXISTS SP_Contractor_InsertUpdate //
CREATE PROCEDURE SP_Contractor_InsertUpdate(INOUT contno INT, IN contnm VARCHAR(200), IN phoneoff VARCHAR(50), IN faxno VARCHAR(50),
  IN addressoff VARCHAR(500), IN addressresi VARCHAR(500), IN phoneresi VARCHAR(50), IN mobile VARCHAR(50), IN Email VARCHAR(200),
  IN cstno VARCHAR(50), IN lstno VARCHAR(50), IN category_1 INT, IN category_2 INT, IN creditcapacity DOUBLE, IN grading VARCHAR(50),
  IN itno VARCHAR(50), IN regidate DATETIME, IN Contact_Person1 VARCHAR(200), IN website VARCHAR(200), IN WCTno VARCHAR(50),
  IN Shopactno VARCHAR(50), IN Shopactexpdate DATETIME, IN group_id INT, IN Contact_Person2 VARCHAR(200), IN Phone_No1 VARCHAR(50),
  IN phone_no2 VARCHAR(50), IN ExciseCommisionarate VARCHAR(100), IN ServiceTaxNature VARCHAR(100), IN ServiceTaxType VARCHAR(100),
  IN ServiceTaxAssesse VARCHAR(100), IN ECCNo VARCHAR(50), IN OrganisationType_id INT, IN Status INT, IN PF_Code_reg_No VARCHAR(50),
  IN ESIC_No VARCHAR(50), IN LBT_No VARCHAR(50), IN TAN_No VARCHAR(50), IN LWF_No VARCHAR(50), IN PTRC_No VARCHAR(50), IN PTEC_No VARCHAR(50),
  IN Firm_Type INT, IN STExmp_Availed INT, IN ST_NotificationNo VARCHAR(100), IN ContLab_LicNo VARCHAR(100), IN BOCW_RegNo VARCHAR(100),
  IN GUID INT, IN User_Name VARCHAR(100), IN Web INT, IN Status_Remarks VARCHAR(500))
BEGIN
  IF IFNULL(contno, 0) = 0 THEN
    INSERT INTO Contractor (GUID, contnm, User_Name) VALUES (GUID, contnm, User_Name);
    SET contno = LAST_INSERT_ID();
  END IF;
  UPDATE Contractor c SET c.contnm = contnm, c.phoneoff = phoneoff, c.faxno = faxno, c.addressoff = addressoff, c.addressresi = addressresi,
    c.phoneresi = phoneresi, c.mobile = mobile, c.email = Email, c.cstno = cstno, c.lstno = lstno, c.category_1 = IFNULL(category_1, 0),
    c.category_2 = IFNULL(category_2, 0), c.creditcapacity = IFNULL(creditcapacity, 0), c.grading = grading, c.PANNo = itno,
    c.regidate = regidate, c.Contact_Person1 = Contact_Person1, c.Website = website, c.WCT_No = WCTno, c.Shopact_No = Shopactno,
    c.ShopactExp_Date = Shopactexpdate, c.Group_Id = IFNULL(group_id, 0), c.Contact_Person2 = Contact_Person2, c.Phone_No1 = Phone_No1,
    c.Phone_No2 = phone_no2, c.ExciseCommisionarate = ExciseCommisionarate, c.ServiceTaxNature = ServiceTaxNature,
    c.ServiceTaxType = ServiceTaxType, c.ServiceTaxAssesse = ServiceTaxAssesse, c.ECCNo = ECCNo,
    c.Organization_Type_ID = IFNULL(OrganisationType_id, 0), c.Status = IFNULL(Status, 1), c.PF_Code_reg_No = PF_Code_reg_No,
    c.ESIC_No = ESIC_No, c.LBT_No = LBT_No, c.TAN_No = TAN_No, c.LWF_No = LWF_No, c.PTRC_No = PTRC_No, c.PTEC_No = PTEC_No,
    c.Firm_Type = IFNULL(Firm_Type, 0), c.STExmp_Availed = IFNULL(STExmp_Availed, 0), c.ST_NotificationNo = ST_NotificationNo,
    c.ContLab_LicNo = ContLab_LicNo, c.BOCW_RegNo = BOCW_RegNo, c.Web = IFNULL(Web, 1), c.User_Name = User_Name,
    c.Status_Remarks = Status_Remarks
  WHERE c.contno = contno;
END //

-- Rows = a contractor of that name already exists (the page refuses a new one; the group editor checks its text here too).
DROP PROCEDURE IF EXISTS SP_Web_CheckContractorIsExists //
CREATE PROCEDURE SP_Web_CheckContractorIsExists(IN ContractorName VARCHAR(200), IN GUID INT)
BEGIN
  SELECT c.contno FROM Contractor c WHERE c.GUID = GUID AND TRIM(c.contnm) = TRIM(ContractorName);
END //

-- Rows = the saved contractor has another organisation type than the one chosen (the change needs confirming).
DROP PROCEDURE IF EXISTS SP_Web_CheckContractorOrganizationType //
CREATE PROCEDURE SP_Web_CheckContractorOrganizationType(IN ContractorID INT, IN OrgTypeId INT, IN GUID INT)
BEGIN
  SELECT c.contno, c.Organization_Type_ID FROM Contractor c
  WHERE c.contno = ContractorID AND c.GUID = GUID AND c.Organization_Type_ID <> 0 AND c.Organization_Type_ID <> OrgTypeId;
END //

DROP PROCEDURE IF EXISTS SP_Contractor_GroupInsertUpdate //
CREATE PROCEDURE SP_Contractor_GroupInsertUpdate(IN Cont_No INT, IN Group_id INT, IN UserName VARCHAR(100))
BEGIN
  UPDATE Contractor c SET c.Group_Id = IFNULL(Group_id, 0), c.User_Name = UserName WHERE c.contno = Cont_No;
END //

-- Called after a save with an organisation type; nothing the pages read depends on it.
DROP PROCEDURE IF EXISTS SP_Web_UpdateContractorServiceTax //
CREATE PROCEDURE SP_Web_UpdateContractorServiceTax(IN ContractorID INT)
BEGIN
  DO ContractorID;
END //

DROP PROCEDURE IF EXISTS SP_Contractor_Delete //
CREATE PROCEDURE SP_Contractor_Delete(IN Cont_no INT, IN UserName VARCHAR(100))
BEGIN
  DELETE FROM Contractor_Category WHERE contno = Cont_no;
  DELETE FROM Contractor_Account WHERE Contractor_No = Cont_no;
  DELETE FROM Contractor WHERE contno = Cont_no;
END //

-- Categories of a library (Contractor.aspx category list, BindCategory WebMethod).
DROP PROCEDURE IF EXISTS SP_Web_GetLibrarywiseCategory //
CREATE PROCEDURE SP_Web_GetLibrarywiseCategory(IN Lib_No INT)
BEGIN
  SELECT l.Category_code, l.Category_name FROM SyroTec.Labour_Category l WHERE l.Lib_No = Lib_No ORDER BY l.Category_name;
END //

DROP PROCEDURE IF EXISTS SP_Web_GetContractorCategory //
CREATE PROCEDURE SP_Web_GetContractorCategory(IN LibNo INT, IN ContractorNo INT)
BEGIN
  SELECT cc.Category_Code AS Category_code, l.Category_name FROM Contractor_Category cc
  JOIN SyroTec.Labour_Category l ON l.Category_code = cc.Category_Code
  WHERE cc.contno = ContractorNo AND l.Lib_No = LibNo;
END //

DROP PROCEDURE IF EXISTS SP_Web_DeleteContractorCategory //
CREATE PROCEDURE SP_Web_DeleteContractorCategory(IN ContNo INT, IN LibNo INT)
BEGIN
  DELETE cc FROM Contractor_Category cc JOIN SyroTec.Labour_Category l ON l.Category_code = cc.Category_Code
  WHERE cc.contno = ContNo AND l.Lib_No = LibNo;
END //

DROP PROCEDURE IF EXISTS SP_ContractorCategory_Insert //
CREATE PROCEDURE SP_ContractorCategory_Insert(IN contno INT, IN Category_Code INT, IN GUID INT, IN UserName VARCHAR(100))
BEGIN
  INSERT INTO Contractor_Category (contno, Category_Code, GUID, User_Name) VALUES (contno, Category_Code, GUID, UserName)
  ON DUPLICATE KEY UPDATE User_Name = VALUES(User_Name);
END //

DROP PROCEDURE IF EXISTS SP_Web_GetContractorGroup //
CREATE PROCEDURE SP_Web_GetContractorGroup(IN GUID INT)
BEGIN
  SELECT g.Cont_GroupID, g.Cont_GroupName FROM Contractor_Group g WHERE g.GUID = GUID ORDER BY g.Cont_GroupName;
END //

-- Cont_GroupId 0 adds a group; the (new) id comes back in Cont_GroupId. A name used by another group is refused.
DROP PROCEDURE IF EXISTS SP_ContractorGroup_InsertUpdate //
CREATE PROCEDURE SP_ContractorGroup_InsertUpdate(INOUT Cont_GroupId INT, IN Cont_GroupName VARCHAR(200), IN GUID INT, IN UserName VARCHAR(100))
BEGIN
  IF EXISTS (SELECT 1 FROM Contractor_Group g WHERE g.GUID = GUID AND TRIM(g.Cont_GroupName) = TRIM(Cont_GroupName)
             AND g.Cont_GroupID <> IFNULL(Cont_GroupId, 0)) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Contractor Group already exists';
  END IF;
  IF IFNULL(Cont_GroupId, 0) = 0 THEN
    INSERT INTO Contractor_Group (GUID, Cont_GroupName, User_Name) VALUES (GUID, TRIM(Cont_GroupName), UserName);
    SET Cont_GroupId = LAST_INSERT_ID();
  ELSE
    UPDATE Contractor_Group g SET g.Cont_GroupName = TRIM(Cont_GroupName), g.User_Name = UserName WHERE g.Cont_GroupID = Cont_GroupId;
  END IF;
END //

DROP PROCEDURE IF EXISTS SP_Web_CheckContractorGroupIsInUse //
CREATE PROCEDURE SP_Web_CheckContractorGroupIsInUse(IN GroupId INT, IN GUID INT)
BEGIN
  SELECT c.contno FROM Contractor c WHERE c.Group_Id = GroupId AND c.GUID = GUID;
END //

DROP PROCEDURE IF EXISTS SP_ContractorGroup_Delete //
CREATE PROCEDURE SP_ContractorGroup_Delete(IN Group_Id INT)
BEGIN
  DELETE FROM Contractor_Group WHERE Cont_GroupID = Group_Id;
END //

DROP PROCEDURE IF EXISTS SP_Web_GetOrganizationType //
CREATE PROCEDURE SP_Web_GetOrganizationType(IN GUID INT)
BEGIN
  SELECT o.Organization_Type_ID, o.Organization_Type FROM Organization_Type o ORDER BY o.Organization_Type_ID;
END //

DROP PROCEDURE IF EXISTS SP_Web_GetContractorStatus //
CREATE PROCEDURE SP_Web_GetContractorStatus()
BEGIN
  SELECT s.Contractor_StatusId, s.Contractor_Status FROM Contractor_Status s ORDER BY s.Contractor_StatusId;
END //

-- Remark lines of a remark type with what was entered for one record (gvRemark: headings have Parent_Id 0).
DROP PROCEDURE IF EXISTS SP_Web_GetRemarkDetails //
CREATE PROCEDURE SP_Web_GetRemarkDetails(IN RemarkType INT, IN ReferenceId INT, IN GUID INT)
BEGIN
  SELECT m.Header_ID, IFNULL(d.Detail_ID, 0) AS Detail_ID, m.Header_Name, m.Parent_Id, IFNULL(d.Description, '') AS Description
  FROM Remark_Master m LEFT JOIN Remark_Detail d ON d.Header_ID = m.Header_ID AND d.Ref_ID = ReferenceId AND d.Type = RemarkType
  WHERE m.Type = RemarkType AND m.GUID = GUID
  ORDER BY IF(m.Parent_Id = 0, m.Header_ID, m.Parent_Id), m.Parent_Id <> 0, m.Header_ID;
END //

-- Detail_ID 0 adds the remark, otherwise updates it.
DROP PROCEDURE IF EXISTS SP_Remark_Detail_InsertUpdate //
CREATE PROCEDURE SP_Remark_Detail_InsertUpdate(IN Header_ID INT, IN Detail_ID INT, IN Description VARCHAR(1000), IN `date` DATETIME,
  IN Type INT, IN Ref_ID INT, IN Status INT, IN UserName VARCHAR(100), IN GUID INT)
BEGIN
  IF IFNULL(Detail_ID, 0) = 0 THEN
    INSERT INTO Remark_Detail (Header_ID, Description, Remark_Date, Type, Ref_ID, Status, GUID, User_Name)
    VALUES (Header_ID, Description, `date`, Type, Ref_ID, IFNULL(Status, 0), IFNULL(GUID, 0), UserName);
  ELSE
    UPDATE Remark_Detail d SET d.Description = Description, d.Remark_Date = `date`, d.Status = IFNULL(Status, 0), d.User_Name = UserName
    WHERE d.Detail_ID = Detail_ID;
  END IF;
END //

-- Companies for the account-link grid (also called without arguments: all companies).
DROP PROCEDURE IF EXISTS SP_Web_GetCompany //
CREATE PROCEDURE SP_Web_GetCompany(IN GUID INT, IN PageIndex INT, IN PageSize INT)
BEGIN
  DECLARE n INT DEFAULT IFNULL(NULLIF(PageSize, 0), 100000);
  DECLARE s INT DEFAULT IFNULL(PageIndex, 0) * n;
  SELECT c.Company_No, c.Name AS Company_Name FROM Accounts.Company c
  WHERE GUID IS NULL OR c.GUID = GUID ORDER BY c.Company_No LIMIT s, n;
END //

-- A contractor's saved account link with one company.
DROP PROCEDURE IF EXISTS SP_Web_GetContractorAccount //
CREATE PROCEDURE SP_Web_GetContractorAccount(IN Reference INT, IN CompanyNo INT)
BEGIN
  SELECT a.Account_Name AS account_name, a.Cr_Account_No, IFNULL(g.Fixed_Group_No, 0) AS FixedGrID, IFNULL(f.Group_Name, '') AS FixedGrName,
    a.Group_No AS group_no, IFNULL(r.Account_Name, '') AS Ret_Account_name, a.Ret_Group_No AS Ret_group_no, a.TDS_Account
  FROM Contractor_Account a LEFT JOIN Accounts.Account_Group g ON g.Group_No = a.Group_No
  LEFT JOIN Accounts.Fixed_Group f ON f.Group_No = g.Fixed_Group_No
  LEFT JOIN Accounts.Account r ON r.Account_NO = a.Ret_Account_No
  WHERE a.Contractor_No = Reference AND a.Company_No = CompanyNo;
END //

-- Links a contractor to a company: the contractor's account (Acc_no 0 = open one named Ac_Name in Group_ID), a
-- retention account when a retention group is given, and the TDS account.
DROP PROCEDURE IF EXISTS SP_Web_AccountLink //
CREATE PROCEDURE SP_Web_AccountLink(IN Acc_no INT, IN Type INT, IN Contractor_No INT, IN Company_No INT, IN Ac_Name VARCHAR(200),
  IN Group_ID INT, IN usrname VARCHAR(100), IN Hostname VARCHAR(100), IN Ret_Acc_No INT, IN Ret_Group_ID INT, IN TDS_AcNo INT)
BEGIN
  DECLARE acc INT DEFAULT IFNULL(Acc_no, 0);
  DECLARE ret INT DEFAULT IFNULL(Ret_Acc_No, 0);
  IF IFNULL(Group_ID, 0) = 0 THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Select Account Group';
  END IF;
  IF acc = 0 THEN
    SELECT IFNULL(MAX(a.Cr_Account_No), 0) INTO acc FROM Contractor_Account a WHERE a.Contractor_No = Contractor_No AND a.Company_No = Company_No;
  END IF;
  IF acc = 0 THEN
    INSERT INTO Accounts.Account (Company_No, Group_No, Account_Name) VALUES (Company_No, Group_ID, Ac_Name);
    SET acc = LAST_INSERT_ID();
  ELSE
    UPDATE Accounts.Account a SET a.Group_No = Group_ID, a.Account_Name = Ac_Name WHERE a.Account_NO = acc;
  END IF;
  IF ret = 0 AND IFNULL(Ret_Group_ID, 0) > 0 THEN
    SELECT IFNULL(MAX(a.Ret_Account_No), 0) INTO ret FROM Contractor_Account a WHERE a.Contractor_No = Contractor_No AND a.Company_No = Company_No;
    IF ret = 0 THEN
      INSERT INTO Accounts.Account (Company_No, Group_No, Account_Name) VALUES (Company_No, Ret_Group_ID, CONCAT(Ac_Name, ' - Retention'));
      SET ret = LAST_INSERT_ID();
    END IF;
  END IF;
  INSERT INTO Contractor_Account (Contractor_No, Company_No, Cr_Account_No, Account_Name, Group_No, Ret_Account_No, Ret_Group_No, TDS_Account, User_Name)
  VALUES (Contractor_No, Company_No, acc, Ac_Name, Group_ID, ret, IFNULL(Ret_Group_ID, 0), IFNULL(TDS_AcNo, 0), usrname)
  ON DUPLICATE KEY UPDATE Cr_Account_No = VALUES(Cr_Account_No), Account_Name = VALUES(Account_Name), Group_No = VALUES(Group_No),
    Ret_Account_No = VALUES(Ret_Account_No), Ret_Group_No = VALUES(Ret_Group_No), TDS_Account = VALUES(TDS_Account), User_Name = VALUES(User_Name);
END //

-- Registered suppliers: Cont_No 0 lists every supplier (suppno, suppnm); a contractor gives its registered Supp_no.
DROP PROCEDURE IF EXISTS SP_Web_GetContRegisteredSuppliers //
CREATE PROCEDURE SP_Web_GetContRegisteredSuppliers(IN Cont_No INT, IN GUID INT)
BEGIN
  IF IFNULL(Cont_No, 0) = 0 THEN
    SELECT s.suppno, s.suppnm FROM HighrisePurchase.Supplier s WHERE s.GUID = GUID ORDER BY s.suppnm;
  ELSE
    SELECT r.Supp_No AS Supp_no FROM Cont_Registered_Suppliers r WHERE r.Cont_No = Cont_No AND r.Status = 1;
  END IF;
END //

DROP PROCEDURE IF EXISTS SP_ContRegisterdSuppliers_InsertUpdate //
CREATE PROCEDURE SP_ContRegisterdSuppliers_InsertUpdate(IN Cont_No INT, IN Supp_No INT, IN Status INT, IN Remark VARCHAR(500),
  IN Entry_Date DATETIME, IN User_Name VARCHAR(100))
BEGIN
  INSERT INTO Cont_Registered_Suppliers (Cont_No, Supp_No, Status, Remark, Entry_Date, User_Name)
  VALUES (Cont_No, Supp_No, Status, Remark, Entry_Date, User_Name)
  ON DUPLICATE KEY UPDATE Status = VALUES(Status), Remark = VALUES(Remark), Entry_Date = VALUES(Entry_Date), User_Name = VALUES(User_Name);
END //

-- GetContPAN WebMethod: other contractors holding the same PAN.
DROP PROCEDURE IF EXISTS SP_Web_GetContPAN //
CREATE PROCEDURE SP_Web_GetContPAN(IN PAN VARCHAR(50), IN Cont_No VARCHAR(20))
BEGIN
  SELECT c.contno, c.contnm, c.PANNo FROM Contractor c
  WHERE TRIM(c.PANNo) = TRIM(PAN) AND TRIM(PAN) <> '' AND c.contno <> CAST(IFNULL(NULLIF(Cont_No, ''), '0') AS INT);
END //

-- Search lists (SearchBL.GetContractorListUC / ...Count; GST registration, search popups): Id, Name.
DROP PROCEDURE IF EXISTS SP_Web_GetContractorList //
CREATE PROCEDURE SP_Web_GetContractorList(IN cont_Name VARCHAR(200), IN GUID INT)
BEGIN
  SELECT c.contno AS Id, c.contnm AS Name FROM Contractor c
  WHERE c.GUID = GUID AND c.contnm LIKE CONCAT('%', IFNULL(cont_Name, ''), '%') ORDER BY c.contnm;
END //

DROP PROCEDURE IF EXISTS SP_Web_GetContractorListCount //
CREATE PROCEDURE SP_Web_GetContractorListCount(IN cont_Name VARCHAR(200), IN GUID INT)
BEGIN
  SELECT COUNT(*) AS RecordCount FROM Contractor c
  WHERE c.GUID = GUID AND c.contnm LIKE CONCAT('%', IFNULL(cont_Name, ''), '%');
END //

-- InsertUpdate WebMethod (ContractorDL.InsertUpdateGSTReg, unqualified): the HighrisePurchase procedure.
DROP PROCEDURE IF EXISTS Sp_Statewise_RegNos_InsertUpdate //
CREATE PROCEDURE Sp_Statewise_RegNos_InsertUpdate(IN Ref_Id INT, IN Ref_Type INT, IN State_Id INT, IN Registered INT, IN Composit INT,
  IN Reg_No VARCHAR(50), IN Reg_date DATETIME, IN Remark VARCHAR(500), IN Status INT, IN Entry_Date DATETIME, IN User_Name VARCHAR(100),
  IN Address VARCHAR(500))
BEGIN
  CALL HighrisePurchase.Sp_Statewise_RegNos_InsertUpdate(Ref_Id, Ref_Type, State_Id, Registered, Composit, Reg_No, Reg_date, Remark,
    Status, Entry_Date, User_Name, Address);
END //

-- contractormerge.aspx (ContractorMergeDL.MergeContractorOffline): moves every row that names the old contractor (categories,
-- accounts, project account links, registered suppliers, GST numbers, remarks, documents (type 45), insurance policies, work
-- orders, RA bills, vouchers, work completions (executed by), rate lines, quotations, comparisons, enquiry floats and the
-- report staging rows) to the new one and removes the old contractor. Rows changed > 0 = merged.
DROP PROCEDURE IF EXISTS SP_Web_ContractorMerge_Offline //
CREATE PROCEDURE SP_Web_ContractorMerge_Offline(IN OldContractor_Id INT, IN NewContractor_Id INT, IN UserName VARCHAR(100), IN HostName VARCHAR(100))
BEGIN
  IF NOT EXISTS (SELECT 1 FROM Contractor c WHERE c.contno = NewContractor_Id) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Contractor to merge into not found';
  END IF;
  INSERT IGNORE INTO Contractor_Category (contno, Category_Code, GUID, User_Name)
    SELECT NewContractor_Id, cc.Category_Code, cc.GUID, UserName FROM Contractor_Category cc WHERE cc.contno = OldContractor_Id;
  DELETE FROM Contractor_Category WHERE contno = OldContractor_Id;
  INSERT IGNORE INTO Contractor_Account (Contractor_No, Company_No, Cr_Account_No, Account_Name, Group_No, Ret_Account_No, Ret_Group_No, TDS_Account, User_Name)
    SELECT NewContractor_Id, a.Company_No, a.Cr_Account_No, a.Account_Name, a.Group_No, a.Ret_Account_No, a.Ret_Group_No, a.TDS_Account, UserName
    FROM Contractor_Account a WHERE a.Contractor_No = OldContractor_Id;
  DELETE FROM Contractor_Account WHERE Contractor_No = OldContractor_Id;
  INSERT IGNORE INTO Cont_Registered_Suppliers (Cont_No, Supp_No, Status, Remark, Entry_Date, User_Name)
    SELECT NewContractor_Id, r.Supp_No, r.Status, r.Remark, r.Entry_Date, UserName FROM Cont_Registered_Suppliers r WHERE r.Cont_No = OldContractor_Id;
  DELETE FROM Cont_Registered_Suppliers WHERE Cont_No = OldContractor_Id;
  INSERT IGNORE INTO HighrisePurchase.Statewise_RegNos (Ref_Id, Ref_Type, State_Id, Registered, Composit, Reg_No, Reg_date, Remark, Status, Entry_Date, User_Name, Address)
    SELECT NewContractor_Id, g.Ref_Type, g.State_Id, g.Registered, g.Composit, g.Reg_No, g.Reg_date, g.Remark, g.Status, g.Entry_Date, UserName, g.Address
    FROM HighrisePurchase.Statewise_RegNos g WHERE g.Ref_Id = OldContractor_Id AND g.Ref_Type = 2;
  DELETE FROM HighrisePurchase.Statewise_RegNos WHERE Ref_Id = OldContractor_Id AND Ref_Type = 2;
  UPDATE Remark_Detail d SET d.Ref_ID = NewContractor_Id WHERE d.Ref_ID = OldContractor_Id AND d.Type = 7;
  UPDATE IGNORE AcntLink l SET l.Ref = NewContractor_Id WHERE l.type = 2 AND l.Ref = OldContractor_Id;
  DELETE FROM AcntLink WHERE type = 2 AND Ref = OldContractor_Id;
  UPDATE TELDAREXAdmin.Documents d SET d.Ref_Id = NewContractor_Id WHERE d.Ref_Id = OldContractor_Id AND d.DocType_Id = 45;
  UPDATE Insurance_Details i SET i.Cont_no = NewContractor_Id WHERE i.Cont_no = OldContractor_Id;
  UPDATE WO_Header h SET h.Contractor_Id = NewContractor_Id WHERE h.Contractor_Id = OldContractor_Id;
  UPDATE RABills b SET b.Cont_No = NewContractor_Id WHERE b.Cont_No = OldContractor_Id;
  UPDATE RABills b SET b.Exec_By = NewContractor_Id WHERE b.Exec_By = OldContractor_Id;
  UPDATE Cont_Voucher v SET v.Cont_No = NewContractor_Id WHERE v.Cont_No = OldContractor_Id;
  UPDATE Cont_Voucher v SET v.Executed_By = NewContractor_Id WHERE v.Executed_By = OldContractor_Id;
  UPDATE Work_Completion w SET w.Exec_by = NewContractor_Id WHERE w.Exec_by = OldContractor_Id;
  UPDATE LRM_Detail r SET r.Contractor_Id = NewContractor_Id WHERE r.Contractor_Id = OldContractor_Id;
  UPDATE Cont_Quotation_Header q SET q.Contractor_Id = NewContractor_Id WHERE q.Contractor_Id = OldContractor_Id;
  UPDATE QuotComp_Detail c SET c.Contractor_Id = NewContractor_Id WHERE c.Contractor_Id = OldContractor_Id;
  UPDATE TempQotationComparison t SET t.Contractor_Id = NewContractor_Id WHERE t.Contractor_Id = OldContractor_Id;
  UPDATE Enquiry_Float_Web f SET f.Contractor_Id = NewContractor_Id WHERE f.Contractor_Id = OldContractor_Id;
  UPDATE Rpt_WOSummary r SET r.ContNo = NewContractor_Id WHERE r.ContNo = OldContractor_Id;
  DELETE FROM Contractor WHERE contno = OldContractor_Id;
END //

DELIMITER ;

-- Masters and contractor reports
USE HighriseContracting;
-- Masters and contractor reports: procedures of the HighriseContracting database.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
USE HighriseContracting;

-- Organisation types of an organisation (GUID 0: the common ones) with their remark.
ALTER TABLE HighriseContracting.Organization_Type ADD COLUMN IF NOT EXISTS GUID INT NOT NULL DEFAULT 0;
ALTER TABLE HighriseContracting.Organization_Type ADD COLUMN IF NOT EXISTS Remark VARCHAR(500) NULL;

DELIMITER //

-- taxschemes tree: Organization_Type_ID 0 = all types of the organisation, else that type (Remark read).
DROP PROCEDURE IF EXISTS SP_Web_GetOrganizationTypes //
CREATE PROCEDURE SP_Web_GetOrganizationTypes(IN Organization_Type_ID INT, IN GUID INT)
BEGIN
  SELECT o.Organization_Type_ID, o.Organization_Type, IFNULL(o.Remark, '') AS Remark FROM Organization_Type o
   WHERE o.GUID IN (0, GUID) AND (IFNULL(Organization_Type_ID, 0) = 0 OR o.Organization_Type_ID = Organization_Type_ID)
   ORDER BY o.Organization_Type_ID;
END //

-- Valid schemes of a type: column 0 id, column 2 name; ServiceTax_Scheme_ID 0 = all of the type.
DROP PROCEDURE IF EXISTS SP_Web_GetServiceTax_Schemes //
CREATE PROCEDURE SP_Web_GetServiceTax_Schemes(IN Organization_Type_ID INT, IN ServiceTax_Scheme_ID INT, IN GUID INT)
BEGIN
  SELECT s.ServiceTax_Scheme_ID, s.Organization_Type_ID, s.ServiceTax_Scheme, s.ServiceProvider_Contribution,
         s.ServiceReceiver_Contribution, IFNULL(s.Remark, '') AS Remark
    FROM ServiceTax_Scheme s
   WHERE s.GUID = GUID AND s.Status = 1 AND s.Organization_Type_ID = Organization_Type_ID
     AND (IFNULL(ServiceTax_Scheme_ID, 0) = 0 OR s.ServiceTax_Scheme_ID = ServiceTax_Scheme_ID)
   ORDER BY s.ServiceTax_Scheme_ID;
END //

-- Organization_Type_ID 0 adds a type for the organisation, else renames it; one row changed.
DROP PROCEDURE IF EXISTS SP_Organization_InsertUpdate //
CREATE PROCEDURE SP_Organization_InsertUpdate(IN Organization_Type_ID INT, IN Organization_Type VARCHAR(100), IN Remark VARCHAR(500),
  IN User_Name VARCHAR(100), IN Host_Name VARCHAR(100), IN GUID INT)
BEGIN
  IF EXISTS (SELECT 1 FROM HighriseContracting.Organization_Type o WHERE o.Organization_Type = Organization_Type AND o.GUID IN (0, GUID)
              AND o.Organization_Type_ID <> IFNULL(Organization_Type_ID, 0)) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Organization Type already exists';
  END IF;
  IF IFNULL(Organization_Type_ID, 0) = 0 THEN
    INSERT INTO HighriseContracting.Organization_Type (Organization_Type_ID, Organization_Type, Remark, GUID)
      SELECT IFNULL(MAX(o.Organization_Type_ID), 0) + 1, Organization_Type, Remark, GUID FROM HighriseContracting.Organization_Type o;
  ELSE
    UPDATE HighriseContracting.Organization_Type o SET o.Organization_Type = Organization_Type, o.Remark = Remark
     WHERE o.Organization_Type_ID = Organization_Type_ID;
  END IF;
END //

-- A type that still has schemes is not deleted.
DROP PROCEDURE IF EXISTS SP_Organisation_Delete //
CREATE PROCEDURE SP_Organisation_Delete(IN Organization_Type_ID INT, IN UserName VARCHAR(100))
BEGIN
  IF EXISTS (SELECT 1 FROM HighriseContracting.ServiceTax_Scheme s WHERE s.Organization_Type_ID = Organization_Type_ID) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Organization Type has Tax Schemes, it cannot be deleted';
  END IF;
  DELETE o FROM HighriseContracting.Organization_Type o WHERE o.Organization_Type_ID = Organization_Type_ID;
END //

-- ServiceTax_Scheme_ID 0 adds a scheme under the type, else updates it; one row changed.
DROP PROCEDURE IF EXISTS SP_STScheme_InsertUpdate //
CREATE PROCEDURE SP_STScheme_InsertUpdate(IN ServiceTax_Scheme_ID INT, IN Organization_Type_ID INT, IN ServiceTax_Scheme VARCHAR(200),
  IN ServiceProvider_Contribution DOUBLE, IN ServiceReceiver_Contribution DOUBLE, IN Remark VARCHAR(500), IN User_Name VARCHAR(100),
  IN Host_Name VARCHAR(100), IN GUID INT)
BEGIN
  IF IFNULL(ServiceTax_Scheme_ID, 0) = 0 THEN
    INSERT INTO HighriseContracting.ServiceTax_Scheme (GUID, Organization_Type_ID, ServiceTax_Scheme, ServiceProvider_Contribution,
      ServiceReceiver_Contribution, Remark, Status)
    VALUES (GUID, Organization_Type_ID, ServiceTax_Scheme, ServiceProvider_Contribution, ServiceReceiver_Contribution, Remark, 1);
  ELSE
    UPDATE HighriseContracting.ServiceTax_Scheme s SET s.ServiceTax_Scheme = ServiceTax_Scheme,
      s.ServiceProvider_Contribution = ServiceProvider_Contribution, s.ServiceReceiver_Contribution = ServiceReceiver_Contribution,
      s.Remark = Remark
     WHERE s.ServiceTax_Scheme_ID = ServiceTax_Scheme_ID;
  END IF;
END //

-- Mode 1 invalidates the scheme (Status 0); else deletes it, unless a work order uses it.
DROP PROCEDURE IF EXISTS SP_STScheme_Delete //
CREATE PROCEDURE SP_STScheme_Delete(IN ServiceTax_Scheme_ID INT, IN UserName VARCHAR(100), IN Mode INT)
BEGIN
  IF IFNULL(Mode, 0) = 1 THEN
    UPDATE HighriseContracting.ServiceTax_Scheme s SET s.Status = 0 WHERE s.ServiceTax_Scheme_ID = ServiceTax_Scheme_ID;
  ELSE
    IF EXISTS (SELECT 1 FROM HighriseContracting.WO_Header w WHERE w.ServiceTax_Scheme_ID = ServiceTax_Scheme_ID) THEN
      SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Tax Scheme is used in Work Orders, it cannot be deleted';
    END IF;
    DELETE s FROM HighriseContracting.ServiceTax_Scheme s WHERE s.ServiceTax_Scheme_ID = ServiceTax_Scheme_ID;
  END IF;
END //

-- The accounts of a company linked to a scheme for a bill type (Type); one row changed.
DROP PROCEDURE IF EXISTS SP_Company_AccLink_InsertUpdate //
CREATE PROCEDURE SP_Company_AccLink_InsertUpdate(IN Company_no INT, IN ServiceTaxAcc_Provider INT, IN ServiceTaxAcc_Receiver INT,
  IN ServiceTaxAcc_Provision INT, IN User_name VARCHAR(100), IN Host_Name VARCHAR(100), IN ServiceTaxScheme_id INT,
  IN CessTaxAcc_Provider INT, IN HCessTaxAcc_Provider INT, IN CessTaxAcc_Receiver INT, IN HCessTaxAcc_Receiver INT,
  IN CessTaxAcc_Provision INT, IN HCessTaxAcc_Provision INT, IN Type INT, IN SBCTaxAcc_Provider INT, IN SBCTaxAcc_Receiver INT,
  IN SBCTaxAcc_Provision INT, IN KKCTaxAcc_Provider INT, IN KKCTaxAcc_Receiver INT, IN KKCTaxAcc_Provision INT)
BEGIN
  IF EXISTS (SELECT 1 FROM HighriseContracting.ServiceTaxSchemes_AccLink a
              WHERE a.Company_No = Company_no AND a.ServiceTax_Scheme_ID = ServiceTaxScheme_id AND a.Type = Type) THEN
    UPDATE HighriseContracting.ServiceTaxSchemes_AccLink a SET
      a.ServiceTaxAcc_Provider = ServiceTaxAcc_Provider, a.ServiceTaxAcc_Receiver = ServiceTaxAcc_Receiver, a.ServiceTaxAcc_Provision = ServiceTaxAcc_Provision,
      a.CessTaxAcc_Provider = CessTaxAcc_Provider, a.CessTaxAcc_Receiver = CessTaxAcc_Receiver, a.CessTaxAcc_Provision = CessTaxAcc_Provision,
      a.HCessTaxAcc_Provider = HCessTaxAcc_Provider, a.HCessTaxAcc_Receiver = HCessTaxAcc_Receiver, a.HCessTaxAcc_Provision = HCessTaxAcc_Provision,
      a.SBCTaxAcc_Provider = SBCTaxAcc_Provider, a.SBCTaxAcc_Receiver = SBCTaxAcc_Receiver, a.SBCTaxAcc_Provision = SBCTaxAcc_Provision,
      a.KKCTaxAcc_Provider = KKCTaxAcc_Provider, a.KKCTaxAcc_Receiver = KKCTaxAcc_Receiver, a.KKCTaxAcc_Provision = KKCTaxAcc_Provision,
      a.User_Name = User_name, a.Host_Name = Host_Name
     WHERE a.Company_No = Company_no AND a.ServiceTax_Scheme_ID = ServiceTaxScheme_id AND a.Type = Type;
  ELSE
    INSERT INTO HighriseContracting.ServiceTaxSchemes_AccLink (Company_No, ServiceTax_Scheme_ID, Type, ServiceTaxAcc_Provider,
      ServiceTaxAcc_Receiver, ServiceTaxAcc_Provision, CessTaxAcc_Provider, CessTaxAcc_Receiver, CessTaxAcc_Provision, HCessTaxAcc_Provider,
      HCessTaxAcc_Receiver, HCessTaxAcc_Provision, SBCTaxAcc_Provider, SBCTaxAcc_Receiver, SBCTaxAcc_Provision, KKCTaxAcc_Provider,
      KKCTaxAcc_Receiver, KKCTaxAcc_Provision, User_Name, Host_Name)
    VALUES (Company_no, ServiceTaxScheme_id, Type, ServiceTaxAcc_Provider, ServiceTaxAcc_Receiver, ServiceTaxAcc_Provision,
      CessTaxAcc_Provider, CessTaxAcc_Receiver, CessTaxAcc_Provision, HCessTaxAcc_Provider, HCessTaxAcc_Receiver, HCessTaxAcc_Provision,
      SBCTaxAcc_Provider, SBCTaxAcc_Receiver, SBCTaxAcc_Provision, KKCTaxAcc_Provider, KKCTaxAcc_Receiver, KKCTaxAcc_Provision,
      User_name, Host_Name);
  END IF;
END //

DROP PROCEDURE IF EXISTS SP_WEB_GetCompany_AccLink //
CREATE PROCEDURE SP_WEB_GetCompany_AccLink(IN Company_Id INT, IN ServiceTax_Scheme_Id INT, IN BillType INT)
BEGIN
  SELECT a.ServiceTaxAcc_Provider, a.ServiceTaxAcc_Receiver, a.ServiceTaxAcc_Provision, a.CessTaxAcc_Provider, a.CessTaxAcc_Receiver,
         a.CessTaxAcc_Provision, a.HCessTaxAcc_Provider, a.HCessTaxAcc_Receiver, a.HCessTaxAcc_Provision, a.SBCTaxAcc_Provider,
         a.SBCTaxAcc_Receiver, a.SBCTaxAcc_Provision, a.KKCTaxAcc_Provider, a.KKCTaxAcc_Receiver, a.KKCTaxAcc_Provision
    FROM ServiceTaxSchemes_AccLink a
   WHERE a.Company_No = Company_Id AND a.ServiceTax_Scheme_ID = ServiceTax_Scheme_Id AND a.Type = BillType;
END //

-- Payment-schedule templates of the organisation, a page of them (PageIndex from 0) with their stage count and
-- total percentage, then the number that match; TName filters by name.
DROP PROCEDURE IF EXISTS SP_Web_GetPSTemplate //
CREATE PROCEDURE SP_Web_GetPSTemplate(IN TName VARCHAR(200), IN PageIndex INT, IN PageSize INT, IN GUID INT)
BEGIN
  DECLARE n INT DEFAULT IF(IFNULL(PageSize, 0) > 0, PageSize, 10);
  DECLARE s INT DEFAULT IFNULL(PageIndex, 0) * n;
  SELECT t.T_Id, t.T_Name, COUNT(d.T_DETID) AS Stages, IFNULL(SUM(d.PS_Percent), 0) AS Total_Percent
    FROM PS_Template t LEFT JOIN PS_Template_Detail d ON d.T_Id = t.T_Id
   WHERE t.GUID = GUID AND (IFNULL(TName, '') = '' OR t.T_Name LIKE CONCAT('%', TName, '%'))
   GROUP BY t.T_Id, t.T_Name ORDER BY t.T_Name LIMIT s, n;
  SELECT COUNT(*) FROM PS_Template t WHERE t.GUID = GUID AND (IFNULL(TName, '') = '' OR t.T_Name LIKE CONCAT('%', TName, '%'));
END //

-- The stages of a template.
DROP PROCEDURE IF EXISTS SP_Web_GetPSTemplateDetails //
CREATE PROCEDURE SP_Web_GetPSTemplateDetails(IN T_Id INT, IN GUID INT)
BEGIN
  SELECT t.T_Id, t.T_Name, d.T_DETID, d.PS_Desc, d.PS_Percent
    FROM PS_Template t JOIN PS_Template_Detail d ON d.T_Id = t.T_Id
   WHERE t.T_Id = T_Id AND t.GUID = GUID ORDER BY d.T_DETID;
END //

-- One stage of a template: T_Id 0 adds the template (its name must be new), else renames it; T_DETID 0 adds the
-- stage, else updates it. A template's stages may not pass 100 %. Both ids come back.
DROP PROCEDURE IF EXISTS Sp_Templete_InsertUpdate //
CREATE PROCEDURE Sp_Templete_InsertUpdate(INOUT T_Id INT, IN `Desc` VARCHAR(500), IN Percent DOUBLE, IN T_Name VARCHAR(200),
  INOUT T_DETID INT, IN GUID INT, IN UserName VARCHAR(100))
BEGIN
  IF EXISTS (SELECT 1 FROM HighriseContracting.PS_Template t WHERE t.GUID = GUID AND t.T_Name = T_Name AND t.T_Id <> IFNULL(T_Id, 0)) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Template Name already exists';
  END IF;
  IF (SELECT IFNULL(SUM(d.PS_Percent), 0) FROM HighriseContracting.PS_Template_Detail d
       WHERE d.T_Id = IFNULL(T_Id, 0) AND d.T_DETID <> IFNULL(T_DETID, 0)) + IFNULL(Percent, 0) > 100 THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Total percentage of the template exceeds 100';
  END IF;
  IF IFNULL(T_Id, 0) = 0 THEN
    INSERT INTO HighriseContracting.PS_Template (GUID, T_Name) VALUES (GUID, T_Name);
    SET T_Id = LAST_INSERT_ID();
  ELSE
    UPDATE HighriseContracting.PS_Template t SET t.T_Name = T_Name WHERE t.T_Id = T_Id;
  END IF;
  IF IFNULL(T_DETID, 0) = 0 THEN
    INSERT INTO HighriseContracting.PS_Template_Detail (T_Id, PS_Desc, PS_Percent) VALUES (T_Id, `Desc`, IFNULL(Percent, 0));
    SET T_DETID = LAST_INSERT_ID();
  ELSE
    UPDATE HighriseContracting.PS_Template_Detail d SET d.PS_Desc = `Desc`, d.PS_Percent = IFNULL(Percent, 0) WHERE d.T_DETID = T_DETID;
  END IF;
END //

-- The newest template id.
DROP PROCEDURE IF EXISTS SP_Web_GetMax_TemplateID //
CREATE PROCEDURE SP_Web_GetMax_TemplateID(INOUT TempId INT)
BEGIN
  SELECT IFNULL(MAX(t.T_Id), 0) INTO TempId FROM HighriseContracting.PS_Template t;
END //

-- A template with its stages.
DROP PROCEDURE IF EXISTS Sp_PSTemp_Delete //
CREATE PROCEDURE Sp_PSTemp_Delete(IN T_Id INT, IN UserName VARCHAR(100))
BEGIN
  DELETE d FROM HighriseContracting.PS_Template_Detail d WHERE d.T_Id = T_Id;
  DELETE t FROM HighriseContracting.PS_Template t WHERE t.T_Id = T_Id;
END //

DELIMITER ;

-- Labour
USE HighriseContracting;
-- Labour: procedures and seed data in HighriseContracting.
-- Labour_Control,LRM_Header,LRM_Detail,Contractor}.sql, SyroTec.{Project,Labour,Unit}.sql, HighrisePurchase.Tax_Scheme.sql
DELIMITER //

-- labour_master.aspx lookups (LabourMasterDL, sent as text batches that name the procedure)
DROP PROCEDURE IF EXISTS HighriseContracting.SP_WEB_BLOOD_GROUP //
CREATE PROCEDURE HighriseContracting.SP_WEB_BLOOD_GROUP()
BEGIN
  SELECT b.Blood_Group FROM HighriseContracting.Blood_Group b ORDER BY b.Blood_Group;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.SP_WEB_Employee_Status //
CREATE PROCEDURE HighriseContracting.SP_WEB_Employee_Status()
BEGIN
  SELECT s.ID, s.Status FROM HighriseContracting.Employee_Status s ORDER BY s.ID;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.SP_WEB_TITLE //
CREATE PROCEDURE HighriseContracting.SP_WEB_TITLE()
BEGIN
  SELECT t.Title_ID, t.Title FROM HighriseContracting.Title t ORDER BY t.Title_ID;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.SP_WEB_LeavingReasons //
CREATE PROCEDURE HighriseContracting.SP_WEB_LeavingReasons()
BEGIN
  SELECT r.LeavingReason_No, r.LeavingReason_Name FROM HighriseContracting.Leaving_Reason r ORDER BY r.LeavingReason_No;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.SP_WEB_EmploymentTypes //
CREATE PROCEDURE HighriseContracting.SP_WEB_EmploymentTypes()
BEGIN
  SELECT t.EmpType_Id, t.Emp_Type FROM HighriseContracting.Employment_Type t ORDER BY t.EmpType_Id;
END //

-- LabourMasterDL.GetLaoburList: every labour of the organisation (the DL pages in memory; the page
-- filters on EmployeeName and sorts on Employee_No).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetAllLabour //
CREATE PROCEDURE HighriseContracting.SP_Web_GetAllLabour(IN GUID INT)
BEGIN
  SELECT e.Emp_Id, e.Employee_No,
         TRIM(CONCAT_WS(' ', NULLIF(e.Emp_FName, ''), NULLIF(e.Emp_MName, ''), NULLIF(e.Emp_LName, ''))) AS EmployeeName,
         e.Mobile1, IFNULL(s.Status, '') AS Status
  FROM HighriseContracting.Employee e
  LEFT JOIN HighriseContracting.Employee_Status s ON s.ID = e.Status
  WHERE e.GUID = GUID
  ORDER BY e.Employee_No, e.Emp_Id;
END //

-- LabourMasterDL.GetLabourDetails: one labour (integer columns never NULL: the DL converts them).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetlabourDetails //
CREATE PROCEDURE HighriseContracting.SP_Web_GetlabourDetails(IN Emp_Id INT, IN GUID INT)
BEGIN
  SELECT e.GUID, e.Emp_Id, e.Emp_FName, e.Emp_MName, e.Emp_LName, e.Title, e.Status, e.Employee_No, e.PAN_No,
         e.DOJ, e.DOL, e.Reason_Of_Leaving, e.Employment_Type, e.Biometric_RefNo, e.Emp_FatherName, e.Emp_MotherName,
         e.Gender, e.Blood_Group, e.Allergic_To, e.Emp_SpouseName, e.Identification_Marks, e.PF_NO, e.PF_DOJ, e.UAN,
         e.Aadhaar_Card_No, e.ESI_No, e.Passport_No, e.Issuin_Authority, e.Address_Permanent, e.Address_Temporary,
         e.Birth_date, e.Tel_Permanent, e.Tel_Office, e.Tel_Temporary, e.Email1, e.Email2, e.Mobile1, e.Mobile2, e.ACTC
  FROM HighriseContracting.Employee e
  WHERE e.Emp_Id = Emp_Id AND e.GUID = GUID;
END //

-- LabourMasterDL.InsertUpdateLabourMaster: Emp_Id 0 adds a labour, otherwise updates it; NewEmpId
-- returns its id. The parameters the DL always sends as constants are accepted and not kept.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_Employee_InsertUpdate //
CREATE PROCEDURE HighriseContracting.SP_Web_Employee_InsertUpdate(
  IN GUID INT, IN Emp_Id INT, IN Emp_FName VARCHAR(100), IN Emp_MName VARCHAR(100), IN Emp_LName VARCHAR(100),
  IN Title INT, IN Gender VARCHAR(10), IN Birth_date DATETIME, IN Address_Permanent VARCHAR(500),
  IN Address_Temporary VARCHAR(500), IN Tel_Permanent VARCHAR(50), IN Tel_Office VARCHAR(50), IN Tel_Temporary VARCHAR(50),
  IN Mobile1 VARCHAR(50), IN Mobile2 VARCHAR(50), IN Email1 VARCHAR(100), IN Email2 VARCHAR(100),
  IN language_Speak VARCHAR(100), IN language_Read VARCHAR(100), IN language_Write VARCHAR(100),
  IN Blood_Group VARCHAR(10), IN Allergic_To VARCHAR(100), IN Passport_No VARCHAR(50), IN Issuin_Authority VARCHAR(100),
  IN Identification_Marks VARCHAR(200), IN Handicap VARCHAR(100), IN Employment_Type INT, IN Company_Id INT,
  IN Employee_No INT, IN Status INT, IN DOJ DATETIME, IN DOL DATETIME, IN Reason_Of_Leaving INT, IN Photo VARCHAR(200),
  IN ACTC VARCHAR(20), IN Prob_Period INT, INOUT NewEmpId INT, IN Leavingreason_No VARCHAR(20),
  IN Emp_FatherName VARCHAR(100), IN DAppraisal VARCHAR(20), IN HoldDays INT, IN Confirmation_Date VARCHAR(20),
  IN AnniversaryDate VARCHAR(20), IN Emp_MotherName VARCHAR(100), IN Aadhaar_Card_No VARCHAR(20),
  IN Emp_SpouseName VARCHAR(100), IN PF_NO VARCHAR(30), IN PAN_No VARCHAR(20), IN ESI_No VARCHAR(30), IN UAN VARCHAR(20))
BEGIN
  IF IFNULL(Emp_Id, 0) = 0 THEN
    INSERT INTO HighriseContracting.Employee (GUID, Employee_No, Title, Emp_FName, Emp_MName, Emp_LName, Emp_FatherName,
      Emp_MotherName, Emp_SpouseName, Gender, Birth_date, Blood_Group, Allergic_To, Identification_Marks, Address_Permanent,
      Address_Temporary, Tel_Permanent, Tel_Office, Tel_Temporary, Mobile1, Mobile2, Email1, Email2, Passport_No,
      Issuin_Authority, PAN_No, Aadhaar_Card_No, UAN, PF_NO, ESI_No, Employment_Type, Status, DOJ, DOL, Reason_Of_Leaving, ACTC)
    VALUES (GUID, Employee_No, Title, IFNULL(Emp_FName, ''), IFNULL(Emp_MName, ''), IFNULL(Emp_LName, ''),
      IFNULL(Emp_FatherName, ''), IFNULL(Emp_MotherName, ''), IFNULL(Emp_SpouseName, ''), IFNULL(Gender, ''), Birth_date,
      IFNULL(Blood_Group, ''), IFNULL(Allergic_To, ''), IFNULL(Identification_Marks, ''), IFNULL(Address_Permanent, ''),
      IFNULL(Address_Temporary, ''), IFNULL(Tel_Permanent, ''), IFNULL(Tel_Office, ''), IFNULL(Tel_Temporary, ''),
      IFNULL(Mobile1, ''), IFNULL(Mobile2, ''), IFNULL(Email1, ''), IFNULL(Email2, ''), IFNULL(Passport_No, ''),
      IFNULL(Issuin_Authority, ''), IFNULL(PAN_No, ''), IFNULL(Aadhaar_Card_No, ''), IFNULL(UAN, ''), IFNULL(PF_NO, ''),
      IFNULL(ESI_No, ''), IFNULL(Employment_Type, 0), IFNULL(Status, 0), DOJ, DOL, IFNULL(Reason_Of_Leaving, 0), IFNULL(ACTC, ''));
    SET NewEmpId = LAST_INSERT_ID();
  ELSE
    UPDATE HighriseContracting.Employee e SET e.Employee_No = Employee_No, e.Title = Title,
      e.Emp_FName = IFNULL(Emp_FName, ''), e.Emp_MName = IFNULL(Emp_MName, ''), e.Emp_LName = IFNULL(Emp_LName, ''),
      e.Emp_FatherName = IFNULL(Emp_FatherName, ''), e.Emp_MotherName = IFNULL(Emp_MotherName, ''),
      e.Emp_SpouseName = IFNULL(Emp_SpouseName, ''), e.Gender = IFNULL(Gender, ''), e.Birth_date = Birth_date,
      e.Blood_Group = IFNULL(Blood_Group, ''), e.Allergic_To = IFNULL(Allergic_To, ''),
      e.Identification_Marks = IFNULL(Identification_Marks, ''), e.Address_Permanent = IFNULL(Address_Permanent, ''),
      e.Address_Temporary = IFNULL(Address_Temporary, ''), e.Tel_Permanent = IFNULL(Tel_Permanent, ''),
      e.Tel_Office = IFNULL(Tel_Office, ''), e.Tel_Temporary = IFNULL(Tel_Temporary, ''), e.Mobile1 = IFNULL(Mobile1, ''),
      e.Mobile2 = IFNULL(Mobile2, ''), e.Email1 = IFNULL(Email1, ''), e.Email2 = IFNULL(Email2, ''),
      e.Passport_No = IFNULL(Passport_No, ''), e.Issuin_Authority = IFNULL(Issuin_Authority, ''), e.PAN_No = IFNULL(PAN_No, ''),
      e.Aadhaar_Card_No = IFNULL(Aadhaar_Card_No, ''), e.UAN = IFNULL(UAN, ''), e.PF_NO = IFNULL(PF_NO, ''),
      e.ESI_No = IFNULL(ESI_No, ''), e.Employment_Type = IFNULL(Employment_Type, 0), e.Status = IFNULL(Status, 0),
      e.DOJ = DOJ, e.DOL = DOL, e.Reason_Of_Leaving = IFNULL(Reason_Of_Leaving, 0), e.ACTC = IFNULL(ACTC, '')
    WHERE e.Emp_Id = Emp_Id AND e.GUID = GUID;
    SET NewEmpId = Emp_Id;
  END IF;
END //

-- LabourControlDL.GetLabourControl: the lead times of labour Labour_No (a group: of it and the labours
-- under it; 0, the report's "no labour chosen": every labour) in the projects of ProjNoList ("12,15").
-- The page reads the project name as the second column, selects on projno and binds Proj_No.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetLabourControl //
CREATE PROCEDURE HighriseContracting.SP_Web_GetLabourControl(IN Labour_No INT, IN ProjNoList VARCHAR(4000), IN GUID INT)
BEGIN
  SELECT c.Labour_No, p.Projnm AS projnm, p.Projno AS projno, l.Labour_Name AS Item_Name, c.WO_LeadTime, c.Lead_Time, p.Projno AS Proj_No
  FROM HighriseContracting.Labour_Control c
  JOIN SyroTec.Project p ON p.Projno = c.Proj_No
  JOIN SyroTec.Labour l ON l.Labour_No = c.Labour_No
  JOIN SyroTec.Labour s ON (s.Labour_No = Labour_No AND l.Tree_ID LIKE CONCAT(s.Tree_ID, '%') AND l.Lib_No = s.Lib_No) OR (IFNULL(Labour_No, 0) = 0 AND s.Labour_No = l.Labour_No)
  WHERE FIND_IN_SET(c.Proj_No, REPLACE(ProjNoList, ' ', '')) > 0 AND p.GUID = GUID
  ORDER BY p.Projnm, l.Tree_ID;
END //

-- LabourControlDL.InsertUpdate_LabourControl: stores a labour's lead times (and rate) for a project.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_LabourControl_InsertUpdate //
CREATE PROCEDURE HighriseContracting.SP_Web_LabourControl_InsertUpdate(IN Labour_No INT, IN Proj_No INT, IN Mode INT,
  IN Lead_Time DOUBLE, IN WO_LeadTime DOUBLE, IN UserName VARCHAR(100), IN CompName VARCHAR(100), IN Edit_Date DATETIME, IN Rate DOUBLE)
BEGIN
  INSERT INTO HighriseContracting.Labour_Control (Labour_No, Proj_No, Lead_Time, WO_LeadTime, Rate, User_Name, Comp_Name, Edit_Date)
  VALUES (Labour_No, Proj_No, Lead_Time, WO_LeadTime, Rate, UserName, CompName, Edit_Date)
  ON DUPLICATE KEY UPDATE Lead_Time = VALUES(Lead_Time), WO_LeadTime = VALUES(WO_LeadTime), Rate = VALUES(Rate),
    User_Name = VALUES(User_Name), Comp_Name = VALUES(Comp_Name), Edit_Date = VALUES(Edit_Date);
END //

-- LabourRateMaster.aspx (RateMasterDL). Rate lists (LRM_Header) form a tree by Parent_ID under a library.
-- A list holding rate lines is not a group (Isgroup 1: no lists are added under it); a list with lists
-- under it is not a rate list (Isratelist 1: it cannot be chosen). Rate line status (Detail_Status): 2 new,
-- 1 invalid, 3 approved.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetLabourRateList //
CREATE PROCEDURE HighriseContracting.SP_Web_GetLabourRateList(IN Library_Id INT, IN parent_id INT)
BEGIN
  SELECT h.LRM_Id, h.LRM_Name,
         IF(EXISTS (SELECT 1 FROM HighriseContracting.LRM_Detail d WHERE d.LRM_Id = h.LRM_Id), 1, 0) AS Isgroup,
         IF(EXISTS (SELECT 1 FROM HighriseContracting.LRM_Header c WHERE c.Parent_ID = h.LRM_Id), 1, 0) AS Isratelist
  FROM HighriseContracting.LRM_Header h
  WHERE h.Library_Id = Library_Id AND h.Parent_ID = IFNULL(parent_id, 0)
  ORDER BY h.LRM_Name;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetMaxLRMHeaderNo //
CREATE PROCEDURE HighriseContracting.SP_Web_GetMaxLRMHeaderNo()
BEGIN
  SELECT IFNULL(MAX(h.LRM_Id), 0) AS LRM_Id FROM HighriseContracting.LRM_Header h;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetMaxLRM_DetailNo //
CREATE PROCEDURE HighriseContracting.SP_Web_GetMaxLRM_DetailNo()
BEGIN
  SELECT IFNULL(MAX(d.Detail_Id), 0) AS LRMDetail_Id FROM HighriseContracting.LRM_Detail d;
END //

-- A rate list: LRM_Id is new (added) or existing (renamed).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_LRM_Header_InsertUpdate //
CREATE PROCEDURE HighriseContracting.SP_LRM_Header_InsertUpdate(IN LRM_Id INT, IN LRM_Name VARCHAR(200), IN Creation_Date DATETIME,
  IN LRM_Status INT, IN Library_Id INT, IN Parent_ID INT, IN UserName VARCHAR(100))
BEGIN
  INSERT INTO HighriseContracting.LRM_Header (LRM_Id, LRM_Name, Creation_Date, LRM_Status, Library_Id, Parent_ID, User_Name)
  VALUES (LRM_Id, LRM_Name, Creation_Date, LRM_Status, Library_Id, Parent_ID, UserName)
  ON DUPLICATE KEY UPDATE LRM_Name = VALUES(LRM_Name), LRM_Status = VALUES(LRM_Status), User_Name = VALUES(User_Name);
END //

-- A rate line: Detail_Id 0 (a copy) or a new number adds it, an existing one updates it.
DROP PROCEDURE IF EXISTS HighriseContracting.Sp_LRM_Detail_InsertUpdate //
CREATE PROCEDURE HighriseContracting.Sp_LRM_Detail_InsertUpdate(IN LRM_Id INT, IN Labour_Id INT, IN Contractor_Id INT,
  IN Net_Rate DOUBLE, IN Discount DOUBLE, IN Credit INT, IN Detail_Status INT, IN Control_Type INT, IN Detail_Id INT,
  IN QuotationDetail_Id INT, IN UserName VARCHAR(100), IN Conversion_Factor DOUBLE, IN Unit_Commercial VARCHAR(50),
  IN LRM_Remark VARCHAR(500), IN Mat_Rate DOUBLE, IN Tax_Scheme_id INT)
BEGIN
  IF IFNULL(Detail_Id, 0) > 0 AND EXISTS (SELECT 1 FROM HighriseContracting.LRM_Detail d WHERE d.Detail_Id = Detail_Id) THEN
    UPDATE HighriseContracting.LRM_Detail d SET d.LRM_Id = LRM_Id, d.Labour_Id = Labour_Id, d.Contractor_Id = Contractor_Id,
      d.Net_Rate = Net_Rate, d.Discount = Discount, d.Credit = Credit, d.Detail_Status = Detail_Status,
      d.Control_Type = Control_Type, d.QuotationDetail_Id = QuotationDetail_Id, d.User_Name = UserName,
      d.Conversion_Factor = Conversion_Factor, d.Unit_Commercial = Unit_Commercial, d.LRM_Remark = LRM_Remark,
      d.Mat_Rate = Mat_Rate, d.Tax_Scheme_id = Tax_Scheme_id
    WHERE d.Detail_Id = Detail_Id;
  ELSE
    INSERT INTO HighriseContracting.LRM_Detail (Detail_Id, LRM_Id, Labour_Id, Contractor_Id, Net_Rate, Discount, Credit, Detail_Status,
      Control_Type, QuotationDetail_Id, User_Name, Conversion_Factor, Unit_Commercial, LRM_Remark, Mat_Rate, Tax_Scheme_id, LRMDetail_Date)
    VALUES (NULLIF(Detail_Id, 0), LRM_Id, Labour_Id, IFNULL(Contractor_Id, 0), IFNULL(Net_Rate, 0), IFNULL(Discount, 0), IFNULL(Credit, 0),
      IFNULL(Detail_Status, 2), IFNULL(Control_Type, 0), IFNULL(QuotationDetail_Id, 0), UserName, IFNULL(Conversion_Factor, 1),
      Unit_Commercial, LRM_Remark, IFNULL(Mat_Rate, 0), IFNULL(Tax_Scheme_id, 0), NOW());
  END IF;
END //

-- Sets a rate line's status (1 invalid, 3 approved).
DROP PROCEDURE IF EXISTS HighriseContracting.Sp_LRMDetailStatus_Update //
CREATE PROCEDURE HighriseContracting.Sp_LRMDetailStatus_Update(IN LRMDetail_Id INT, IN LRMDetail_Status INT, IN UserName VARCHAR(100))
BEGIN
  UPDATE HighriseContracting.LRM_Detail d SET d.Detail_Status = LRMDetail_Status, d.User_Name = UserName WHERE d.Detail_Id = LRMDetail_Id;
END //

-- The rate lines of list LRM_Id (ShowAll 1: every status, else those of Detail_Status), optionally of one
-- contractor, labour or labour category (0: all), with the columns the page's grids bind: the labour's unit,
-- the commercial unit, the contractor, the tax scheme, its head names (T1_Name..) and the taxes on rate plus
-- material rate (T1_Amt.., Total_Tax).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetLabourRateList_IdWise //
CREATE PROCEDURE HighriseContracting.SP_Web_GetLabourRateList_IdWise(IN LRM_Id INT, IN ShowAll INT, IN Detail_Status INT,
  IN contractor_Id INT, IN Labour_Id INT, IN LCat INT)
BEGIN
  SELECT l.Labour_Name, IFNULL(u.Unit_Name, '') AS Unit_Name, d.Conversion_Factor, IFNULL(cu.Unit_Name, '') AS Comm_Unit_Name,
         IFNULL(d.Unit_Commercial, 0) AS Unit_Commercial, IFNULL(c.contnm, '') AS contnm, d.Contractor_Id AS contno,
         d.Net_Rate, d.Credit, IFNULL(d.User_Name, '') AS User_Name, DATE_FORMAT(d.LRMDetail_Date, '%d/%m/%Y') AS LRMDetail_Date,
         IFNULL(d.LRM_Remark, '') AS LRM_Remark, d.Mat_Rate AS mat_rate,
         (d.Net_Rate + d.Mat_Rate) * (1 + IFNULL(s.Tax1_Per + s.Tax2_Per + s.Tax3_Per + s.Tax4_Per + s.Tax5_Per + s.Tax6_Per + s.Tax7_Per + s.Tax8_Per, 0) / 100) AS NetRate1,
         d.Detail_Status, d.Detail_Id AS LRMDetail_Id, d.Labour_Id, d.Contractor_Id AS contractor_Id, d.Discount, d.Control_Type,
         d.LRM_Id, d.QuotationDetail_Id, d.Tax_Scheme_id AS Tax_Scheme_Id, IFNULL(s.Tax_Scheme_Name, '') AS Tax_Scheme_Name,
         (d.Net_Rate + d.Mat_Rate) * IFNULL(s.Tax1_Per + s.Tax2_Per + s.Tax3_Per + s.Tax4_Per + s.Tax5_Per + s.Tax6_Per + s.Tax7_Per + s.Tax8_Per, 0) / 100 AS Total_Tax,
         (d.Net_Rate + d.Mat_Rate) * IFNULL(s.Tax1_Per, 0) / 100 AS T1_Amt, (d.Net_Rate + d.Mat_Rate) * IFNULL(s.Tax2_Per, 0) / 100 AS T2_Amt,
         (d.Net_Rate + d.Mat_Rate) * IFNULL(s.Tax3_Per, 0) / 100 AS T3_Amt, (d.Net_Rate + d.Mat_Rate) * IFNULL(s.Tax4_Per, 0) / 100 AS T4_Amt,
         (d.Net_Rate + d.Mat_Rate) * IFNULL(s.Tax5_Per, 0) / 100 AS T5_Amt, (d.Net_Rate + d.Mat_Rate) * IFNULL(s.Tax6_Per, 0) / 100 AS T6_Amt,
         (d.Net_Rate + d.Mat_Rate) * IFNULL(s.Tax7_Per, 0) / 100 AS T7_Amt, (d.Net_Rate + d.Mat_Rate) * IFNULL(s.Tax8_Per, 0) / 100 AS T8_Amt,
         IFNULL(s.TaxHeadName1, 'T1') AS T1_Name, IFNULL(s.TaxHeadName2, 'T2') AS T2_Name, IFNULL(s.TaxHeadName3, 'T3') AS T3_Name,
         IFNULL(s.TaxHeadName4, 'T4') AS T4_Name, IFNULL(s.TaxHeadName5, 'T5') AS T5_Name, IFNULL(s.TaxHeadName6, 'T6') AS T6_Name,
         IFNULL(s.TaxHeadName7, 'T7') AS T7_Name, IFNULL(s.TaxHeadName8, 'T8') AS T8_Name
  FROM HighriseContracting.LRM_Detail d
  JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_Id
  LEFT JOIN SyroTec.Unit u ON u.Unit_No = l.Unit_No
  LEFT JOIN SyroTec.Unit cu ON cu.Unit_No = d.Unit_Commercial
  LEFT JOIN HighriseContracting.Contractor c ON c.contno = d.Contractor_Id
  LEFT JOIN HighrisePurchase.Tax_Scheme s ON s.Tax_Scheme_Id = d.Tax_Scheme_id
  WHERE d.LRM_Id = LRM_Id AND (ShowAll = 1 OR d.Detail_Status = Detail_Status)
    AND (IFNULL(contractor_Id, 0) = 0 OR d.Contractor_Id = contractor_Id)
    AND (IFNULL(Labour_Id, 0) = 0 OR d.Labour_Id = Labour_Id)
    AND (IFNULL(LCat, 0) = 0 OR l.Cat1 = LCat)
  ORDER BY l.Labour_Name, d.Detail_Id;
END //

-- RateMasterDL.GetUnitDetailsLabourwise (WebMethod GetUnitDetailsLabourwise): a labour's estimate unit.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetUnitDetails_Labourwise //
CREATE PROCEDURE HighriseContracting.SP_Web_GetUnitDetails_Labourwise(IN Labour_No INT)
BEGIN
  SELECT l.Labour_No, l.Unit_No, IFNULL(u.Unit_Name, '') AS Unit_Name
  FROM SyroTec.Labour l LEFT JOIN SyroTec.Unit u ON u.Unit_No = l.Unit_No
  WHERE l.Labour_No = Labour_No;
END //

DELIMITER ;

-- LabourRateMaster.aspx shows the date a rate line was entered.
ALTER TABLE HighriseContracting.LRM_Detail ADD COLUMN IF NOT EXISTS LRMDetail_Date DATETIME NULL;

-- Seed: the labour form's lookup lists.
INSERT IGNORE INTO HighriseContracting.Blood_Group (Blood_Group) VALUES ('A+'), ('A-'), ('B+'), ('B-'), ('AB+'), ('AB-'), ('O+'), ('O-');
INSERT IGNORE INTO HighriseContracting.Employee_Status (ID, Status) VALUES (1, 'Active'), (2, 'Inactive'), (3, 'Left');
INSERT IGNORE INTO HighriseContracting.Title (Title_ID, Title) VALUES (1, 'Mr'), (2, 'Mrs'), (3, 'Ms');
INSERT IGNORE INTO HighriseContracting.Leaving_Reason (LeavingReason_No, LeavingReason_Name) VALUES (1, 'Resigned'), (2, 'Contract ended'), (3, 'Terminated');
INSERT IGNORE INTO HighriseContracting.Employment_Type (EmpType_Id, Emp_Type) VALUES (1, 'Permanent'), (2, 'Contract'), (3, 'Daily wages');

-- Labour requisition
USE HighriseContracting;
-- Labour requisition (LabourRequisition.aspx, labourrequisitionbrowse.aspx).
-- Labour_Requisition.ReqStatus_Id: 0 pending, 1 approved, 2 cancelled.
USE HighriseContracting;
DELIMITER //

-- The labour a project's WBS tasks require (SyroTec.Task_Labour) less what is already requisitioned (not cancelled),
-- for tasks whose start less the labour's lead time (Labour_Control) falls between FromDate and ToDate.
-- ViewMode 0 = by labour, 1 = by task; ExpandMode 0 = the heads, 1 = the lines of one labour (Labour_No) or one task (TaskNo).
DROP PROCEDURE IF EXISTS SP_Web_GetLabourRequisition //
CREATE PROCEDURE SP_Web_GetLabourRequisition(IN PROJNO INT, IN FromDate DATETIME, IN ToDate DATETIME, IN LabCat_Id INT, IN Labour_No INT,
  IN Task_TreeId VARCHAR(50), IN ViewMode INT, IN ExpandMode INT, IN TaskNo INT)
BEGIN
  DROP TEMPORARY TABLE IF EXISTS tmpLabReq;
  CREATE TEMPORARY TABLE tmpLabReq AS
    SELECT q.* FROM (
      SELECT l.Labour_No, l.Labour_Name, t.taskno AS Taskno, t.tasknm AS TaskNm, t.Start_dt AS start_date,
             CAST(IFNULL(lc.Lead_Time, 0) AS SIGNED) AS Lead_Time, IFNULL(u.Unit_Name, '') AS Unit_Name,
             tl.Qty_Required - IFNULL((SELECT SUM(r.Qty) FROM Labour_Requisition r WHERE r.Project_Id = t.ProjNO AND r.TaskNo = t.taskno
                                        AND r.Labour_id = l.Labour_No AND r.ReqStatus_Id <> 2), 0) AS qty
      FROM SyroTec.Task t
      JOIN SyroTec.Task_Labour tl ON tl.Task_No = t.taskno
      JOIN SyroTec.Labour l ON l.Labour_No = tl.Labour_No
      LEFT JOIN SyroTec.Unit u ON u.Unit_No = l.Unit_No
      LEFT JOIN Labour_Control lc ON lc.Labour_No = l.Labour_No AND lc.Proj_No = t.ProjNO
      WHERE t.ProjNO = PROJNO
        AND (IFNULL(Task_TreeId, '') = '' OR t.Tree_Id LIKE CONCAT(Task_TreeId, '%'))
        AND (IFNULL(LabCat_Id, 0) = 0 OR l.Cat1 = LabCat_Id)
        AND (IFNULL(Labour_No, 0) = 0 OR l.Labour_No = Labour_No)
        AND (IFNULL(TaskNo, 0) = 0 OR t.taskno = TaskNo)
        AND DATE(t.Start_dt - INTERVAL CAST(IFNULL(lc.Lead_Time, 0) AS SIGNED) DAY) BETWEEN DATE(FromDate) AND DATE(ToDate)) q
    WHERE q.qty > 0;
  IF IFNULL(ExpandMode, 0) = 1 AND IFNULL(ViewMode, 0) = 0 THEN
    SELECT a.Labour_No, a.Labour_Name, a.Taskno, a.TaskNm, a.start_date, a.Lead_Time, a.qty, a.Unit_Name,
           NULL AS Requisition_Id, '' AS Specifications, '' AS Remark
      FROM tmpLabReq a ORDER BY a.start_date, a.Taskno;
  ELSEIF IFNULL(ExpandMode, 0) = 1 THEN
    -- the page adds TaskNm itself here
    SELECT a.Labour_No, a.Labour_Name, a.Taskno, a.start_date, a.Lead_Time, a.qty, a.Unit_Name,
           NULL AS Requisition_Id, '' AS Specifications, '' AS Remark
      FROM tmpLabReq a ORDER BY a.Labour_Name, a.Labour_No;
  ELSEIF IFNULL(ViewMode, 0) = 0 THEN
    SELECT a.Labour_No, a.Labour_Name, MAX(a.Lead_Time) AS Lead_Time, SUM(a.qty) AS qty, MAX(a.Unit_Name) AS Unit_Name
      FROM tmpLabReq a GROUP BY a.Labour_No, a.Labour_Name ORDER BY a.Labour_Name, a.Labour_No;
  ELSE
    SELECT a.Taskno, a.TaskNm, MIN(a.start_date) AS start_date
      FROM tmpLabReq a GROUP BY a.Taskno, a.TaskNm ORDER BY MIN(a.start_date), a.Taskno;
  END IF;
  DROP TEMPORARY TABLE IF EXISTS tmpLabReq;
END //

-- Saves a requisition line (Requisition_Id 0 inserts, pending); gives back its id.
DROP PROCEDURE IF EXISTS Sp_Labour_Requisition_InsertUpdate //
CREATE PROCEDURE Sp_Labour_Requisition_InsertUpdate(INOUT Requisition_Id INT, IN Project_Id INT, IN TaskNo INT, IN Labour_id INT,
  IN Requisition_Date DATETIME, IN Requirement_Date DATETIME, IN Qty DOUBLE, IN Specifications VARCHAR(1000), IN Remark VARCHAR(1000), IN Priority INT)
BEGIN
  IF IFNULL(Requisition_Id, 0) = 0 THEN
    INSERT INTO Labour_Requisition (Project_Id, TaskNo, Labour_id, Requisition_Date, Requirement_Date, Qty, Specifications, Remark, Priority, ReqStatus_Id)
      VALUES (Project_Id, IFNULL(TaskNo, 0), Labour_id, Requisition_Date, Requirement_Date, Qty, Specifications, Remark, IFNULL(Priority, 0), 0);
    SET Requisition_Id = LAST_INSERT_ID();
  ELSE
    UPDATE Labour_Requisition r SET r.Qty = Qty, r.Specifications = Specifications, r.Remark = Remark, r.Requirement_Date = Requirement_Date
      WHERE r.Requisition_Id = Requisition_Id AND r.ReqStatus_Id = 0;
  END IF;
END //

-- Approves a pending requisition: Status '1' when done, '0' when it was not pending.
DROP PROCEDURE IF EXISTS Sp_LabourRequisitionApprove //
CREATE PROCEDURE Sp_LabourRequisitionApprove(IN Requisition_Id INT, IN Approval_Date DATETIME, IN Approved_Qty DOUBLE, IN Approved_by VARCHAR(100),
  IN ReqStatus_Id INT, INOUT Status VARCHAR(10))
BEGIN
  UPDATE Labour_Requisition r SET r.ReqStatus_Id = ReqStatus_Id, r.Approval_Date = Approval_Date, r.Approved_Qty = Approved_Qty, r.Approved_by = Approved_by
    WHERE r.Requisition_Id = Requisition_Id AND r.ReqStatus_Id = 0;
  SET Status = IF(ROW_COUNT() > 0, '1', '0');
END //

-- Cancels a pending requisition.
DROP PROCEDURE IF EXISTS Sp_LabourRequisitionDelete //
CREATE PROCEDURE Sp_LabourRequisitionDelete(IN Requisition_Id INT)
BEGIN
  UPDATE Labour_Requisition r SET r.ReqStatus_Id = 2 WHERE r.Requisition_Id = Requisition_Id AND r.ReqStatus_Id = 0;
END //

-- The requisitions of a project: ReqStatus_Id = the statuses shown, comma-separated (none = all); ForRequisitionDate 0 filters
-- the requisition date, 1 the requirement date; Labour_No 0 = all labour.
DROP PROCEDURE IF EXISTS SP_Web_GetLabourRequisitionBrowse //
CREATE PROCEDURE SP_Web_GetLabourRequisitionBrowse(IN Projno INT, IN ReqStatus_Id VARCHAR(50), IN ForRequisitionDate INT, IN From_Date DATETIME,
  IN To_Date DATETIME, IN Labour_No INT, IN OnlyExtra INT, IN GUID INT)
BEGIN
  SELECT r.Requisition_Id, r.Requisition_Date, r.Requirement_Date, l.Labour_No, l.Labour_Name, r.TaskNo, IFNULL(t.tasknm, '') AS Tasknm,
         r.Qty, r.Approved_Qty, IFNULL(u.Unit_Name, '') AS Unit_Name, IFNULL(r.Specifications, '') AS Specifications, IFNULL(r.Remark, '') AS Remark,
         r.ReqStatus_Id, CASE r.ReqStatus_Id WHEN 1 THEN 'Approved' WHEN 2 THEN 'Cancelled' ELSE 'Pending' END AS ReqStatus,
         r.Approval_Date, IFNULL(r.Approved_by, '') AS Approved_by
  FROM Labour_Requisition r
  JOIN SyroTec.Labour l ON l.Labour_No = r.Labour_id
  LEFT JOIN SyroTec.Unit u ON u.Unit_No = l.Unit_No
  LEFT JOIN SyroTec.Task t ON t.taskno = r.TaskNo
  WHERE r.Project_Id = Projno
    AND (IFNULL(ReqStatus_Id, '') = '' OR FIND_IN_SET(r.ReqStatus_Id, REPLACE(ReqStatus_Id, ' ', '')) > 0)
    AND (IFNULL(Labour_No, 0) = 0 OR r.Labour_id = Labour_No)
    AND DATE(IF(IFNULL(ForRequisitionDate, 0) = 1, r.Requirement_Date, r.Requisition_Date)) BETWEEN DATE(From_Date) AND DATE(To_Date)
  ORDER BY r.Requisition_Id;
END //

-- Stages the browse's requisitions for the report rpt_LabourRequisition (and its Excel export) of this user and host.
DROP PROCEDURE IF EXISTS SP_RptLabourRequisition_Insert //
CREATE PROCEDURE SP_RptLabourRequisition_Insert(IN PROJNO INT, IN ReqStatus_Id VARCHAR(50), IN ForRequisitionDate INT, IN From_Date DATETIME,
  IN To_Date DATETIME, IN Labour_No INT, IN OnlyExtra INT, IN GUID INT, IN UserName VARCHAR(100), IN HostName VARCHAR(100))
BEGIN
  DELETE s FROM Rpt_LabourRequisition s WHERE s.GUID = GUID AND s.UserName = IFNULL(UserName, '') AND s.HostName = IFNULL(HostName, '');
  INSERT INTO Rpt_LabourRequisition (Requisition_Id, Project_Id, Projnm, Labour_No, Labour_Name, TaskNo, Tasknm, Requisition_Date, Requirement_Date,
         Qty, Approved_Qty, ReqStatus, Approval_Date, Approved_by, Specifications, Remark, GUID, UserName, HostName)
  SELECT r.Requisition_Id, r.Project_Id, IFNULL(p.Projnm, ''), l.Labour_No, l.Labour_Name, r.TaskNo, IFNULL(t.tasknm, ''), r.Requisition_Date, r.Requirement_Date,
         r.Qty, r.Approved_Qty, CASE r.ReqStatus_Id WHEN 1 THEN 'Approved' WHEN 2 THEN 'Cancelled' ELSE 'Pending' END, r.Approval_Date, r.Approved_by,
         r.Specifications, r.Remark, GUID, IFNULL(UserName, ''), IFNULL(HostName, '')
  FROM Labour_Requisition r
  JOIN SyroTec.Labour l ON l.Labour_No = r.Labour_id
  LEFT JOIN SyroTec.Project p ON p.Projno = r.Project_Id
  LEFT JOIN SyroTec.Task t ON t.taskno = r.TaskNo
  WHERE r.Project_Id = PROJNO
    AND (IFNULL(ReqStatus_Id, '') = '' OR FIND_IN_SET(r.ReqStatus_Id, REPLACE(ReqStatus_Id, ' ', '')) > 0)
    AND (IFNULL(Labour_No, 0) = 0 OR r.Labour_id = Labour_No)
    AND DATE(IF(IFNULL(ForRequisitionDate, 0) = 1, r.Requirement_Date, r.Requisition_Date)) BETWEEN DATE(From_Date) AND DATE(To_Date)
  ORDER BY r.Requisition_Id;
END //

-- laboursummeryreport.aspx: the work order's value as first ordered (Original_Qty) and as now revised (Qty), for the RA-bill-wise report.
DROP PROCEDURE IF EXISTS SP_Web_GetWOOriginalValue //
CREATE PROCEDURE SP_Web_GetWOOriginalValue(IN WONo INT)
BEGIN
  SELECT IFNULL(SUM(d.Original_Qty * d.Rate), 0) AS OriginalValue FROM WO_Detail d WHERE d.WO_No = WONo;
END //

DROP PROCEDURE IF EXISTS SP_Web_GetWORevisionValue //
CREATE PROCEDURE SP_Web_GetWORevisionValue(IN WONo INT)
BEGIN
  SELECT IFNULL(SUM(d.Qty * d.Rate), 0) AS RevisionValue FROM WO_Detail d WHERE d.WO_No = WONo;
END //

DELIMITER ;

-- Enquiries and quotations
USE HighriseContracting;
-- Enquiries and quotations: procedures of HighriseContracting.
USE HighriseContracting;

-- EnquiryGeneration.aspx load: the labour a project needs (T0 one row per labour), the requisitions (T1) and the WBS
-- task requirements (T2) that make up its quantity. Tree_id limits both to a WBS branch, LCatId (0 all) to a labour
-- category; requirements by task start date, requisitions by requisition date.
DROP PROCEDURE IF EXISTS SP_Web_GetLabourEnquiryGeneration;
DELIMITER //
CREATE PROCEDURE SP_Web_GetLabourEnquiryGeneration(IN PROJNO INT, IN Tree_id VARCHAR(50), IN Labour_No INT, IN LCatId INT,
  IN RequirementFromDate DATETIME, IN RequirementToDate DATETIME, IN RequisitionFromDate DATETIME, IN RequisitionToDate DATETIME, IN GUID INT)
BEGIN
  DROP TEMPORARY TABLE IF EXISTS tmpEnqReq, tmpEnqRqn, tmpEnqLab;
  CREATE TEMPORARY TABLE tmpEnqReq AS
    SELECT tl.Labour_No AS Labour_no, t.taskno AS Task_No, t.tasknm AS Task_Name, t.Start_dt AS Start_Date, tl.Qty_Required AS Qty
    FROM SyroTec.Task t JOIN SyroTec.Task_Labour tl ON tl.Task_No = t.taskno JOIN SyroTec.Labour l ON l.Labour_No = tl.Labour_No
    WHERE t.ProjNO = PROJNO AND (IFNULL(Tree_id, '') = '' OR t.Tree_Id LIKE CONCAT(Tree_id, '%'))
      AND (IFNULL(LCatId, 0) = 0 OR l.Cat1 = LCatId) AND (IFNULL(Labour_No, 0) = 0 OR l.Labour_No = Labour_No)
      AND t.Start_dt >= DATE(RequirementFromDate) AND t.Start_dt < DATE(RequirementToDate) + INTERVAL 1 DAY;
  CREATE TEMPORARY TABLE tmpEnqRqn AS
    SELECT r.Labour_id AS Labour_no, r.Requisition_Id, r.Requisition_Date, r.Requirement_Date, r.Qty, IFNULL(r.Specifications, '') AS Specifications
    FROM Labour_Requisition r JOIN SyroTec.Labour l ON l.Labour_No = r.Labour_id LEFT JOIN SyroTec.Task t ON t.taskno = r.TaskNo
    WHERE r.Project_Id = PROJNO AND (IFNULL(Tree_id, '') = '' OR t.Tree_Id LIKE CONCAT(Tree_id, '%'))
      AND (IFNULL(LCatId, 0) = 0 OR l.Cat1 = LCatId) AND (IFNULL(Labour_No, 0) = 0 OR l.Labour_No = Labour_No)
      AND r.Requisition_Date >= DATE(RequisitionFromDate) AND r.Requisition_Date < DATE(RequisitionToDate) + INTERVAL 1 DAY;
  CREATE TEMPORARY TABLE tmpEnqLab AS
    SELECT q.Labour_no, SUM(q.ReqQty) AS Requirement_Qty, SUM(q.RqnQty) AS Requisition_Qty FROM (
      SELECT a.Labour_no, a.Qty AS ReqQty, 0 AS RqnQty FROM tmpEnqReq a
      UNION ALL SELECT b.Labour_no, 0, b.Qty FROM tmpEnqRqn b) q GROUP BY q.Labour_no;
  SELECT x.Labour_no, l.Labour_Name, 0 AS EnquiryDetail_Id, x.Requirement_Qty, x.Requisition_Qty,
         x.Requirement_Qty + x.Requisition_Qty AS Total_Qty, '' AS Specification
    FROM tmpEnqLab x JOIN SyroTec.Labour l ON l.Labour_No = x.Labour_no ORDER BY l.Labour_Name, x.Labour_no;
  SELECT b.Labour_no, b.Requisition_Id, b.Requisition_Date, b.Requirement_Date, b.Qty, b.Specifications FROM tmpEnqRqn b ORDER BY b.Requisition_Id;
  SELECT a.Labour_no, a.Task_No, a.Task_Name, a.Start_Date, a.Qty FROM tmpEnqReq a ORDER BY a.Task_No;
  DROP TEMPORARY TABLE IF EXISTS tmpEnqReq, tmpEnqRqn, tmpEnqLab;
END //
DELIMITER ;

-- Saves an enquiry header (Enquiry_Id 0 inserts); gives back its id and number (ENQ/<id> when none was typed).
DROP PROCEDURE IF EXISTS SP_Web_EnquiryHeaderWeb_InsertUpdate;
DELIMITER //
CREATE PROCEDURE SP_Web_EnquiryHeaderWeb_InsertUpdate(INOUT Enquiry_Id INT, IN Lib_Id INT, IN Project_Id INT, IN Enquiry_Date DATETIME,
  INOUT Enquiry_No VARCHAR(50), IN Expiry_Date DATETIME, IN Due_Date DATETIME, IN Status INT, IN Remark VARCHAR(1000))
BEGIN
  IF IFNULL(Enquiry_Id, 0) = 0 THEN
    INSERT INTO Enquiry_Header_Web (Lib_Id, Project_Id, Enquiry_No, Enquiry_Date, Expiry_Date, Due_Date, Status, Remark)
      VALUES (Lib_Id, Project_Id, IFNULL(Enquiry_No, ''), Enquiry_Date, Expiry_Date, Due_Date, IFNULL(Status, 0), Remark);
    SET Enquiry_Id = LAST_INSERT_ID();
    IF IFNULL(Enquiry_No, '') = '' THEN
      SET Enquiry_No = CONCAT('ENQ/', Enquiry_Id);
      UPDATE Enquiry_Header_Web h SET h.Enquiry_No = Enquiry_No WHERE h.Enquiry_Id = Enquiry_Id;
    END IF;
  ELSE
    UPDATE Enquiry_Header_Web h SET h.Lib_Id = Lib_Id, h.Project_Id = Project_Id, h.Enquiry_Date = Enquiry_Date,
      h.Enquiry_No = IF(IFNULL(Enquiry_No, '') = '', h.Enquiry_No, Enquiry_No), h.Expiry_Date = Expiry_Date, h.Due_Date = Due_Date,
      h.Status = IFNULL(Status, 0), h.Remark = Remark WHERE h.Enquiry_Id = Enquiry_Id;
    SELECT h.Enquiry_No INTO Enquiry_No FROM Enquiry_Header_Web h WHERE h.Enquiry_Id = Enquiry_Id;
  END IF;
END //
DELIMITER ;

-- Saves an enquiry line (EnquiryDetail_Id 0 inserts); gives back its id.
DROP PROCEDURE IF EXISTS SP_Web_EnquiryDetailWeb_InsertUpdate;
DELIMITER //
CREATE PROCEDURE SP_Web_EnquiryDetailWeb_InsertUpdate(IN Enquiry_Id INT, INOUT EnquiryDetail_Id INT, IN Labour_No INT, IN Qty DOUBLE, IN Specifications VARCHAR(1000))
BEGIN
  IF IFNULL(EnquiryDetail_Id, 0) = 0 THEN
    INSERT INTO Enquiry_Detail_Web (Enquiry_Id, Labour_No, Qty, Specifications) VALUES (Enquiry_Id, Labour_No, Qty, Specifications);
    SET EnquiryDetail_Id = LAST_INSERT_ID();
  ELSE
    UPDATE Enquiry_Detail_Web d SET d.Enquiry_Id = Enquiry_Id, d.Labour_No = Labour_No, d.Qty = Qty, d.Specifications = Specifications
      WHERE d.EnquiryDetail_Id = EnquiryDetail_Id;
  END IF;
END //
DELIMITER ;

-- Records one part of an enquiry line's quantity (Row_Type 0 extra, 1 requirement task, 2 requisition).
DROP PROCEDURE IF EXISTS SP_Web_EnquiryDetailLink_InsertUpdate;
DELIMITER //
CREATE PROCEDURE SP_Web_EnquiryDetailLink_InsertUpdate(IN EnquiryDetail_Id INT, IN Row_Type INT, IN Row_Id INT, IN Qty DOUBLE)
BEGIN
  INSERT INTO Enquiry_Detail_Link (EnquiryDetail_Id, Row_Type, Row_Id, Qty) VALUES (EnquiryDetail_Id, Row_Type, Row_Id, Qty)
    ON DUPLICATE KEY UPDATE Qty = VALUES(Qty);
END //
DELIMITER ;

-- EnquiryBrowse.aspx: enquiries (T0) with their lines (T1). Filters (0/'' = any): library, project, a contractor it was
-- floated to, a labour category or labour ids (comma list) among its lines, one enquiry, a WBS branch among its
-- requirement tasks; Mode 1 not yet floated, 2 floated; DateFor picks the date the range applies to (0 enquiry, 1 due,
-- 2 expiry).
DROP PROCEDURE IF EXISTS SP_Web_GetEnquiryBrowse;
DELIMITER //
CREATE PROCEDURE SP_Web_GetEnquiryBrowse(IN LibNo INT, IN Project_Id INT, IN Contractor_Id INT, IN LabourCat_Id INT, IN LabourIds VARCHAR(4000),
  IN Enquiry_Id INT, IN Tree_id VARCHAR(50), IN Mode INT, IN DateFor INT, IN From_Date DATETIME, IN To_Date DATETIME)
BEGIN
  DROP TEMPORARY TABLE IF EXISTS tmpEnqBrowse;
  CREATE TEMPORARY TABLE tmpEnqBrowse AS
    SELECT h.Enquiry_Id, h.Enquiry_No, h.Enquiry_Date, h.Due_Date, h.Expiry_Date, h.Lib_Id, h.Project_Id, IFNULL(p.Projnm, '') AS Projnm,
           IFNULL(h.Remark, '') AS Remark, h.Status,
           (SELECT COUNT(*) FROM Enquiry_Float_Web f WHERE f.Enquiry_Id = h.Enquiry_Id) AS Float_Count
    FROM Enquiry_Header_Web h LEFT JOIN SyroTec.Project p ON p.Projno = h.Project_Id
    WHERE (IFNULL(LibNo, 0) = 0 OR h.Lib_Id = LibNo) AND (IFNULL(Project_Id, 0) = 0 OR h.Project_Id = Project_Id)
      AND (IFNULL(Enquiry_Id, 0) = 0 OR h.Enquiry_Id = Enquiry_Id)
      AND (IFNULL(Contractor_Id, 0) = 0 OR EXISTS (SELECT 1 FROM Enquiry_Float_Web f WHERE f.Enquiry_Id = h.Enquiry_Id AND f.Contractor_Id = Contractor_Id))
      AND (IFNULL(LabourCat_Id, 0) = 0 OR EXISTS (SELECT 1 FROM Enquiry_Detail_Web d JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_No
                                                 WHERE d.Enquiry_Id = h.Enquiry_Id AND l.Cat1 = LabourCat_Id))
      AND (IFNULL(LabourIds, '') = '' OR EXISTS (SELECT 1 FROM Enquiry_Detail_Web d WHERE d.Enquiry_Id = h.Enquiry_Id AND FIND_IN_SET(d.Labour_No, LabourIds)))
      AND (IFNULL(Tree_id, '') = '' OR EXISTS (SELECT 1 FROM Enquiry_Detail_Web d JOIN Enquiry_Detail_Link k ON k.EnquiryDetail_Id = d.EnquiryDetail_Id AND k.Row_Type = 1
                                              JOIN SyroTec.Task t ON t.taskno = k.Row_Id WHERE d.Enquiry_Id = h.Enquiry_Id AND t.Tree_Id LIKE CONCAT(Tree_id, '%')))
      AND CASE IFNULL(DateFor, 0) WHEN 1 THEN h.Due_Date WHEN 2 THEN h.Expiry_Date ELSE h.Enquiry_Date END >= DATE(From_Date)
      AND CASE IFNULL(DateFor, 0) WHEN 1 THEN h.Due_Date WHEN 2 THEN h.Expiry_Date ELSE h.Enquiry_Date END < DATE(To_Date) + INTERVAL 1 DAY;
  SELECT b.* FROM tmpEnqBrowse b
    WHERE IFNULL(Mode, 0) = 0 OR (Mode = 1 AND b.Float_Count = 0) OR (Mode = 2 AND b.Float_Count > 0)
    ORDER BY b.Enquiry_Date DESC, b.Enquiry_Id DESC;
  SELECT d.Enquiry_Id, d.EnquiryDetail_Id, d.Labour_No, IFNULL(l.Labour_Name, '') AS Labour_Name, d.Qty, IFNULL(d.Specifications, '') AS Specifications
    FROM Enquiry_Detail_Web d JOIN tmpEnqBrowse b ON b.Enquiry_Id = d.Enquiry_Id LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_No
    ORDER BY d.Enquiry_Id, d.EnquiryDetail_Id;
  DROP TEMPORARY TABLE IF EXISTS tmpEnqBrowse;
END //
DELIMITER ;

-- EnquiryBrowse.aspx GetEnquiryNo: the enquiries of a library.
DROP PROCEDURE IF EXISTS SP_Web_GetEnquiryNos;
DELIMITER //
CREATE PROCEDURE SP_Web_GetEnquiryNos(IN Lib_No INT)
BEGIN
  SELECT h.Enquiry_Id, h.Enquiry_No FROM Enquiry_Header_Web h WHERE h.Lib_Id = Lib_No ORDER BY h.Enquiry_Id DESC;
END //
DELIMITER ;

-- EnquiryBrowse.aspx float popup: the organisation's contractors (T0; first column the record count), limited to a
-- labour category and/or one contractor, and those the enquiry is already floated to (T1).
DROP PROCEDURE IF EXISTS SP_Web_GetContractorByLabCont;
DELIMITER //
CREATE PROCEDURE SP_Web_GetContractorByLabCont(IN Enquiry_id INT, IN LabCat1_id INT, IN Contractor_Id INT, IN Contractor_type INT, IN GUID INT)
BEGIN
  DROP TEMPORARY TABLE IF EXISTS tmpEnqCont;
  CREATE TEMPORARY TABLE tmpEnqCont AS
    SELECT c.contno AS Contractor_Id, c.contnm AS Contractor_Name, IFNULL(c.mobile, '') AS Mobile, IFNULL(c.email, '') AS Email
    FROM Contractor c WHERE c.GUID = GUID AND (IFNULL(Contractor_Id, 0) = 0 OR c.contno = Contractor_Id)
      AND (IFNULL(LabCat1_id, 0) = 0 OR EXISTS (SELECT 1 FROM Contractor_Category cc WHERE cc.contno = c.contno AND cc.Category_Code = LabCat1_id));
  SELECT (SELECT COUNT(*) FROM tmpEnqCont) AS RecordCount, t.* FROM tmpEnqCont t ORDER BY t.Contractor_Name, t.Contractor_Id;
  DROP TEMPORARY TABLE IF EXISTS tmpEnqCont;
  SELECT f.Contractor_Id, f.Float_Date, f.Quote_Id FROM Enquiry_Float_Web f WHERE f.Enquiry_Id = Enquiry_id ORDER BY f.Float_Id;
END //
DELIMITER ;

-- Floats an enquiry to the contractors in Contractor_Ids (comma list; or Contractor_Id alone) not yet floated to.
DROP PROCEDURE IF EXISTS SP_Web_EnquiryFloat_Insert;
DELIMITER //
CREATE PROCEDURE SP_Web_EnquiryFloat_Insert(IN Enquiry_Id INT, IN Contractor_Id INT, IN Float_Date DATETIME, IN SMS_Sent INT, IN Email_Sent INT,
  IN Quote_Id INT, IN User_Id VARCHAR(100), IN GUID INT, IN Contractor_Ids VARCHAR(4000))
BEGIN
  DECLARE ids VARCHAR(4000) DEFAULT IF(IFNULL(Contractor_Ids, '') = '', CAST(IFNULL(Contractor_Id, 0) AS CHAR), Contractor_Ids);
  DECLARE cid INT;
  WHILE ids <> '' DO
    SET cid = CAST(TRIM(SUBSTRING_INDEX(ids, ',', 1)) AS INT);
    SET ids = IF(LOCATE(',', ids) > 0, SUBSTRING(ids, LOCATE(',', ids) + 1), '');
    IF cid <> 0 AND NOT EXISTS (SELECT 1 FROM Enquiry_Float_Web f WHERE f.Enquiry_Id = Enquiry_Id AND f.Contractor_Id = cid) THEN
      INSERT INTO Enquiry_Float_Web (Enquiry_Id, Contractor_Id, Float_Date, SMS_Sent, Email_Sent, Quote_Id, User_Id, GUID)
        VALUES (Enquiry_Id, cid, Float_Date, IFNULL(SMS_Sent, 0), IFNULL(Email_Sent, 0), IFNULL(Quote_Id, 0), User_Id, GUID);
    END IF;
  END WHILE;
END //
DELIMITER ;

-- Labour categories of a library (Category_Name, Category_Code).
DROP PROCEDURE IF EXISTS SP_Web_GetLabourCategoryList;
DELIMITER //
CREATE PROCEDURE SP_Web_GetLabourCategoryList(IN Lib_No INT)
BEGIN
  SELECT c.Category_code AS Category_Code, c.Category_name AS Category_Name FROM SyroTec.Labour_Category c WHERE c.Lib_No = Lib_No ORDER BY c.Category_name;
END //
DELIMITER ;

-- Quotation.aspx list: the enquiries of a library floated to contractors (T0 one row per enquiry and contractor) and
-- the quotations entered for them (T1). Filters (0 = any): contractor, enquiry; enquiry date in the range.
DROP PROCEDURE IF EXISTS SP_Web_GetEnquiryAndQuotationDetails;
DELIMITER //
CREATE PROCEDURE SP_Web_GetEnquiryAndQuotationDetails(IN Lib_ID INT, IN Contractor_Id INT, IN Enquiry_ID INT, IN `from` DATETIME, IN `to` DATETIME, IN GUID INT)
BEGIN
  SELECT h.Enquiry_Id, h.Enquiry_No, h.Enquiry_Date, f.Contractor_Id, IFNULL(c.contnm, '') AS Contractor_Name, f.Float_Date
    FROM Enquiry_Float_Web f JOIN Enquiry_Header_Web h ON h.Enquiry_Id = f.Enquiry_Id LEFT JOIN Contractor c ON c.contno = f.Contractor_Id
    WHERE h.Lib_Id = Lib_ID AND f.GUID = GUID AND (IFNULL(Contractor_Id, 0) = 0 OR f.Contractor_Id = Contractor_Id)
      AND (IFNULL(Enquiry_ID, 0) = 0 OR h.Enquiry_Id = Enquiry_ID)
      AND h.Enquiry_Date >= DATE(`from`) AND h.Enquiry_Date < DATE(`to`) + INTERVAL 1 DAY
    ORDER BY h.Enquiry_Id DESC, c.contnm;
  SELECT q.Enquiry_id AS Enquiry_Id, q.Contractor_Id, q.Quote_Id, q.Quote_No, q.Quote_Date, q.Valid_Till, q.Advance_Per
    FROM Cont_Quotation_Header q JOIN Enquiry_Header_Web h ON h.Enquiry_Id = q.Enquiry_id
    WHERE h.Lib_Id = Lib_ID AND q.GUID = GUID AND (IFNULL(Contractor_Id, 0) = 0 OR q.Contractor_Id = Contractor_Id)
      AND (IFNULL(Enquiry_ID, 0) = 0 OR h.Enquiry_Id = Enquiry_ID)
    ORDER BY q.Quote_Id;
END //
DELIMITER ;

-- Quotation.aspx new quotation: the enquiry's lines to be priced (rates, taxes and terms empty).
DROP PROCEDURE IF EXISTS sp_Web_GetQuotationDetails;
DELIMITER //
CREATE PROCEDURE sp_Web_GetQuotationDetails(IN EnquiryID INT, IN GUID INT)
BEGIN
  SELECT d.EnquiryDetail_Id AS EnquiryDetail_id, 0 AS QuotationDetail_ID, 0 AS Ref_Id, d.Labour_No, IFNULL(l.Labour_Name, '') AS Labour_Name,
         IFNULL(l.Unit_No, 0) AS Unit_No, d.Qty, 0 AS Rate, 0 AS Discount, 0 AS TaxScheme_Id, 0 AS Tax_Amount, 0 AS Retaintion, 0 AS PST_Id,
         IFNULL(d.Specifications, '') AS Specification, '' AS Remark, 0 AS Credit_Days
    FROM Enquiry_Detail_Web d LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_No
    WHERE d.Enquiry_Id = EnquiryID ORDER BY d.EnquiryDetail_Id;
END //
DELIMITER ;

-- Quotation.aspx existing quotation: its header (T0) and lines (T1, shaped as sp_Web_GetQuotationDetails).
DROP PROCEDURE IF EXISTS sp_Web_GetQuotationDetailsView;
DELIMITER //
CREATE PROCEDURE sp_Web_GetQuotationDetailsView(IN Quot_Id INT, IN GUID INT)
BEGIN
  SELECT q.Quote_Id, q.Quote_No, q.Quote_Date, q.Valid_Till AS Commencement_Date, q.Advance_Per, IFNULL(q.Remark, '') AS Remark,
         q.Contractor_Id, IFNULL(c.contnm, '') AS ContNm, q.Enquiry_id, IFNULL(h.Enquiry_No, '') AS Enquiry_No, q.Lib_No AS Lib_no
    FROM Cont_Quotation_Header q LEFT JOIN Contractor c ON c.contno = q.Contractor_Id LEFT JOIN Enquiry_Header_Web h ON h.Enquiry_Id = q.Enquiry_id
    WHERE q.Quote_Id = Quot_Id AND q.GUID = GUID;
  SELECT d.EnquiryDetail_Id AS EnquiryDetail_id, d.QuotationDetail_ID, d.Ref_Id, d.Labour_Id AS Labour_No, IFNULL(l.Labour_Name, '') AS Labour_Name,
         d.Unit_Id AS Unit_No, d.Qty, d.Rate, d.Discount, d.TaxScheme_Id, d.Tax_Amount, d.Retaintion, d.PST_Id,
         IFNULL(d.Specification, '') AS Specification, IFNULL(d.Remark, '') AS Remark, d.Credit_Days
    FROM Cont_Quotation_Detail d JOIN Cont_Quotation_Header q ON q.Quote_Id = d.Quote_Id LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_Id
    WHERE d.Quote_Id = Quot_Id AND q.GUID = GUID ORDER BY d.QuotationDetail_ID;
END //
DELIMITER ;

-- Saves a quotation header (Quote_Id 0 inserts; the number is QT/<id> when none was typed) and marks the float of the
-- enquiry to that contractor as quoted.
DROP PROCEDURE IF EXISTS SP_Web_ContQuotationHeaderInsert;
DELIMITER //
CREATE PROCEDURE SP_Web_ContQuotationHeaderInsert(INOUT Quote_Id INT, IN Contractor_Id INT, IN Quote_No VARCHAR(50), IN Quote_Date DATETIME,
  IN Valid_Till DATETIME, IN Completion_Date DATETIME, IN Enquiry_id INT, IN Header_Status INT, IN Advance_Per DECIMAL(18,3), IN Wo_TypeId INT,
  IN Lib_No INT, IN Remark VARCHAR(1000), IN UserName VARCHAR(100), IN CompName VARCHAR(100), IN GUID INT)
BEGIN
  IF IFNULL(Quote_Id, 0) = 0 THEN
    INSERT INTO Cont_Quotation_Header (Contractor_Id, Quote_No, Quote_Date, Valid_Till, Completion_Date, Enquiry_id, Header_Status, Advance_Per,
      Wo_TypeId, Lib_No, Remark, User_Name, Comp_Name, GUID)
      VALUES (Contractor_Id, IFNULL(Quote_No, ''), Quote_Date, Valid_Till, Completion_Date, Enquiry_id, IFNULL(Header_Status, 0), IFNULL(Advance_Per, 0),
      IFNULL(Wo_TypeId, 0), Lib_No, Remark, UserName, CompName, GUID);
    SET Quote_Id = LAST_INSERT_ID();
    IF IFNULL(Quote_No, '') = '' THEN
      UPDATE Cont_Quotation_Header q SET q.Quote_No = CONCAT('QT/', Quote_Id) WHERE q.Quote_Id = Quote_Id;
    END IF;
  ELSE
    UPDATE Cont_Quotation_Header q SET q.Contractor_Id = Contractor_Id, q.Quote_No = IF(IFNULL(Quote_No, '') = '', q.Quote_No, Quote_No),
      q.Quote_Date = Quote_Date, q.Valid_Till = Valid_Till, q.Completion_Date = Completion_Date, q.Enquiry_id = Enquiry_id,
      q.Header_Status = IFNULL(Header_Status, 0), q.Advance_Per = IFNULL(Advance_Per, 0), q.Wo_TypeId = IFNULL(Wo_TypeId, 0), q.Lib_No = Lib_No,
      q.Remark = Remark, q.User_Name = UserName, q.Comp_Name = CompName WHERE q.Quote_Id = Quote_Id;
  END IF;
  UPDATE Enquiry_Float_Web f SET f.Quote_Id = Quote_Id WHERE f.Enquiry_Id = Enquiry_id AND f.Contractor_Id = Contractor_Id AND f.Quote_Id = 0;
END //
DELIMITER ;

-- Saves a quotation line (QuotationDetail_ID 0 inserts); gives back its id.
DROP PROCEDURE IF EXISTS SP_Web_ContQuotationDetailInsert;
DELIMITER //
CREATE PROCEDURE SP_Web_ContQuotationDetailInsert(IN Quote_Id INT, IN EnquiryDetail_Id INT, IN Labour_Id INT, IN Unit_Id INT, IN Qty DECIMAL(18,3),
  IN Rate DECIMAL(18,3), IN Discount DECIMAL(18,3), IN TaxScheme_Id INT, INOUT QuotationDetail_ID INT, IN Tax_Amount DECIMAL(18,3),
  IN Retaintion DECIMAL(18,3), IN PST_Id INT, IN Detail_Status INT, IN Specification VARCHAR(1000), IN Remark VARCHAR(1000), IN Credit_Days INT,
  IN UserName VARCHAR(100), IN CompName VARCHAR(100), IN Ref_Id INT, IN Rev_Date DATETIME)
BEGIN
  IF IFNULL(QuotationDetail_ID, 0) = 0 THEN
    INSERT INTO Cont_Quotation_Detail (Quote_Id, EnquiryDetail_Id, Labour_Id, Unit_Id, Qty, Rate, Discount, TaxScheme_Id, Tax_Amount, Retaintion,
      PST_Id, Detail_Status, Specification, Remark, Credit_Days, User_Name, Comp_Name, Ref_Id, Rev_Date)
      VALUES (Quote_Id, IFNULL(EnquiryDetail_Id, 0), Labour_Id, IFNULL(Unit_Id, 0), Qty, Rate, Discount, IFNULL(TaxScheme_Id, 0), IFNULL(Tax_Amount, 0),
      IFNULL(Retaintion, 0), IFNULL(PST_Id, 0), IFNULL(Detail_Status, 0), Specification, Remark, IFNULL(Credit_Days, 0), UserName, CompName,
      IFNULL(Ref_Id, 0), Rev_Date);
    SET QuotationDetail_ID = LAST_INSERT_ID();
  ELSE
    UPDATE Cont_Quotation_Detail d SET d.Qty = Qty, d.Rate = Rate, d.Discount = Discount, d.TaxScheme_Id = IFNULL(TaxScheme_Id, 0),
      d.Tax_Amount = IFNULL(Tax_Amount, 0), d.Retaintion = IFNULL(Retaintion, 0), d.PST_Id = IFNULL(PST_Id, 0), d.Detail_Status = IFNULL(Detail_Status, 0),
      d.Specification = Specification, d.Remark = Remark, d.Credit_Days = IFNULL(Credit_Days, 0), d.User_Name = UserName, d.Comp_Name = CompName,
      d.Rev_Date = Rev_Date WHERE d.QuotationDetail_ID = QuotationDetail_ID;
  END IF;
END //
DELIMITER ;

-- Quotation.aspx GetContractorListEnqWISE: the contractors an enquiry was floated to.
DROP PROCEDURE IF EXISTS SP_Web_GetContractorListEnqWISE;
DELIMITER //
CREATE PROCEDURE SP_Web_GetContractorListEnqWISE(IN EnquiryId INT, IN GUID INT)
BEGIN
  SELECT f.Contractor_Id AS Id, IFNULL(c.contnm, '') AS Name FROM Enquiry_Float_Web f LEFT JOIN Contractor c ON c.contno = f.Contractor_Id
    WHERE f.Enquiry_Id = EnquiryId AND f.GUID = GUID ORDER BY c.contnm;
END //
DELIMITER ;

-- QuotationBrowse.aspx: the organisation's quotations of a library, by quotation date. Browsing (PageSize > 0): T0 one
-- row per quotation and revision (Quote_Id, Ref_Id), T1 their lines. Excel export (PageSize 0): T0 the lines with
-- ROW_NUM and the columns the export renames. Filters (0/'' = any): enquiry, contractor, labour category, labour ids.
DROP PROCEDURE IF EXISTS SP_Web_GetQuotationHeaderBrowse;
DELIMITER //
CREATE PROCEDURE SP_Web_GetQuotationHeaderBrowse(IN Lib_No INT, IN Enquiry_id INT, IN Contractor_Id INT, IN LabourCategory_Id INT,
  IN Labour_Id VARCHAR(4000), IN From_Date DATETIME, IN To_Date DATETIME, IN GUID INT, IN PageIndex INT, IN PageSize INT)
BEGIN
  DROP TEMPORARY TABLE IF EXISTS tmpQuoteLines;
  CREATE TEMPORARY TABLE tmpQuoteLines AS
    SELECT q.Quote_Id, d.Ref_Id, d.QuotationDetail_ID, q.Contractor_Id, IFNULL(c.contnm, '') AS ContNm, q.Quote_No, q.Quote_Date,
           IFNULL(q.Remark, '') AS Remark, IFNULL(h.Enquiry_No, '') AS Enquiry_No, IFNULL(l.Labour_Name, '') AS Labour_Name,
           d.Qty, d.Rate, d.Discount, d.Tax_Amount, d.Qty * d.Rate - d.Discount + d.Tax_Amount AS Amount, d.TaxScheme_Id,
           IFNULL(t.Tax_Scheme_Name, '') AS Tax_Scheme_Name, IFNULL(d.Specification, '') AS Specification, d.Credit_Days, IFNULL(p.T_Name, '') AS T_Name
    FROM Cont_Quotation_Header q JOIN Cont_Quotation_Detail d ON d.Quote_Id = q.Quote_Id
      LEFT JOIN Contractor c ON c.contno = q.Contractor_Id LEFT JOIN Enquiry_Header_Web h ON h.Enquiry_Id = q.Enquiry_id
      LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_Id LEFT JOIN HighrisePurchase.Tax_Scheme t ON t.Tax_Scheme_Id = d.TaxScheme_Id
      LEFT JOIN PS_Template p ON p.T_Id = d.PST_Id
    WHERE q.GUID = GUID AND (IFNULL(Lib_No, 0) = 0 OR q.Lib_No = Lib_No) AND (IFNULL(Enquiry_id, 0) = 0 OR q.Enquiry_id = Enquiry_id)
      AND (IFNULL(Contractor_Id, 0) = 0 OR q.Contractor_Id = Contractor_Id) AND (IFNULL(LabourCategory_Id, 0) = 0 OR l.Cat1 = LabourCategory_Id)
      AND (IFNULL(Labour_Id, '') = '' OR IFNULL(Labour_Id, '') = '0' OR FIND_IN_SET(d.Labour_Id, Labour_Id))
      AND q.Quote_Date >= DATE(From_Date) AND q.Quote_Date < DATE(To_Date) + INTERVAL 1 DAY;
  IF IFNULL(PageSize, 0) = 0 THEN
    SELECT ROW_NUMBER() OVER (ORDER BY x.Quote_Id, x.QuotationDetail_ID) AS ROW_NUM, x.Contractor_Id, x.TaxScheme_Id, x.Quote_Id, x.ContNm,
           x.Quote_No, x.Quote_Date, x.Remark, x.Amount, x.Qty, x.Rate, x.Tax_Amount, x.Discount, x.Tax_Scheme_Name, x.Specification,
           x.Credit_Days, x.T_Name
      FROM tmpQuoteLines x ORDER BY x.Quote_Id, x.QuotationDetail_ID;
  ELSE
    SELECT x.Quote_Id, x.Ref_Id, MIN(x.Quote_No) AS Quote_No, MIN(x.Quote_Date) AS Quote_Date, MIN(x.ContNm) AS ContNm,
           MIN(x.Enquiry_No) AS Enquiry_No, MIN(x.Remark) AS Remark, SUM(x.Amount) AS Amount
      FROM tmpQuoteLines x GROUP BY x.Quote_Id, x.Ref_Id ORDER BY x.Quote_Id DESC, x.Ref_Id;
    SELECT x.Quote_Id, x.Ref_Id, x.QuotationDetail_ID, x.Labour_Name, x.Qty, x.Rate, x.Discount, x.Tax_Scheme_Name, x.Tax_Amount, x.T_Name,
           x.Specification, x.Credit_Days, x.Amount
      FROM tmpQuoteLines x ORDER BY x.Quote_Id, x.QuotationDetail_ID;
  END IF;
  DROP TEMPORARY TABLE IF EXISTS tmpQuoteLines;
END //
DELIMITER ;

-- QuotationComparison.aspx load: the labour quoted for (T0) and the quotation lines to pick from (T1): quotations of the
-- library (0 any) and enquiry (0 any) dated in the range, of the labour categories listed ('' any); with a comparison
-- (QuotCompare_Id) the lines it holds.
DROP PROCEDURE IF EXISTS SP_Web_GetQuotDetailsForComaprison;
DELIMITER //
CREATE PROCEDURE SP_Web_GetQuotDetailsForComaprison(IN Lib_No INT, IN Enquiry_Id INT, IN LabourCategory_Ids VARCHAR(4000), IN From_Date DATETIME,
  IN To_Date DATETIME, IN QuotCompare_Id INT)
BEGIN
  DROP TEMPORARY TABLE IF EXISTS tmpCmpPick;
  CREATE TEMPORARY TABLE tmpCmpPick AS
    SELECT d.Labour_Id, IFNULL(l.Labour_Name, '') AS Labour_Name, d.QuotationDetail_ID, q.Quote_Id, q.Quote_No, q.Quote_Date, q.Contractor_Id,
           IFNULL(c.contnm, '') AS ContNm, d.Qty, d.Rate, d.Discount, d.Tax_Amount, d.Qty * d.Rate - d.Discount + d.Tax_Amount AS Amount
    FROM Cont_Quotation_Detail d JOIN Cont_Quotation_Header q ON q.Quote_Id = d.Quote_Id LEFT JOIN Contractor c ON c.contno = q.Contractor_Id
      LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_Id
    WHERE (IFNULL(QuotCompare_Id, 0) <> 0 AND d.QuotationDetail_ID IN (SELECT cd.QuotDetail_Id FROM QuotComp_Detail cd WHERE cd.QuotComp_Id = QuotCompare_Id))
       OR (IFNULL(QuotCompare_Id, 0) = 0 AND (IFNULL(Lib_No, 0) = 0 OR q.Lib_No = Lib_No) AND (IFNULL(Enquiry_Id, 0) = 0 OR q.Enquiry_id = Enquiry_Id)
           AND (IFNULL(LabourCategory_Ids, '') = '' OR FIND_IN_SET(l.Cat1, LabourCategory_Ids))
           AND q.Quote_Date >= DATE(From_Date) AND q.Quote_Date < DATE(To_Date) + INTERVAL 1 DAY);
  SELECT p.Labour_Id, MIN(p.Labour_Name) AS Labour_Name, COUNT(*) AS Quotations FROM tmpCmpPick p GROUP BY p.Labour_Id ORDER BY MIN(p.Labour_Name), p.Labour_Id;
  SELECT p.* FROM tmpCmpPick p ORDER BY p.Labour_Id, p.ContNm, p.QuotationDetail_ID;
  DROP TEMPORARY TABLE IF EXISTS tmpCmpPick;
END //
DELIMITER ;

-- QuotationComparison.aspx compare: the picked quotation lines (comma list of ids) side by side, one row per labour (T0):
-- Labour_Id, Labour_Name, Unit_Name, Est_Rate, Est_Amount, then for each of up to six contractors (by name) its id,
-- name, qty, rate, tax, amount (qty x rate), net amount and quotation line id; T1 the contractors in that order.
DROP PROCEDURE IF EXISTS SP_GetQuotationCompareDetails_QuotIDWise;
DELIMITER //
CREATE PROCEDURE SP_GetQuotationCompareDetails_QuotIDWise(IN Quotedetail_Id VARCHAR(4000), IN GUID INT)
BEGIN
  DROP TEMPORARY TABLE IF EXISTS tmpCmpLines, tmpCmpSlots;
  CREATE TEMPORARY TABLE tmpCmpLines AS
    SELECT d.QuotationDetail_ID, d.Labour_Id, q.Contractor_Id, IFNULL(c.contnm, '') AS ContNm, d.Qty, d.Rate, d.Tax_Amount,
           d.Qty * d.Rate AS Amount, d.Qty * d.Rate - d.Discount + d.Tax_Amount AS NetAmount
    FROM Cont_Quotation_Detail d JOIN Cont_Quotation_Header q ON q.Quote_Id = d.Quote_Id LEFT JOIN Contractor c ON c.contno = q.Contractor_Id
    WHERE FIND_IN_SET(d.QuotationDetail_ID, REPLACE(IFNULL(Quotedetail_Id, ''), ' ', '')) AND q.GUID = GUID;
  CREATE TEMPORARY TABLE tmpCmpSlots AS
    SELECT x.Contractor_Id, MIN(x.ContNm) AS ContNm, ROW_NUMBER() OVER (ORDER BY MIN(x.ContNm), x.Contractor_Id) AS Slot
    FROM tmpCmpLines x GROUP BY x.Contractor_Id;
  SELECT l.Labour_Id, IFNULL(MIN(lab.Labour_Name), '') AS Labour_Name, '' AS Unit_Name, 0 AS Est_Rate, 0 AS Est_Amount,
         IFNULL(MAX(CASE WHEN s.Slot = 1 THEN l.Contractor_Id END), 0) AS Contractor_Id1, IFNULL(MAX(CASE WHEN s.Slot = 1 THEN s.ContNm END), '') AS ContNm1,
         IFNULL(SUM(CASE WHEN s.Slot = 1 THEN l.Qty END), 0) AS Qty1, IFNULL(MAX(CASE WHEN s.Slot = 1 THEN l.Rate END), 0) AS Rate1,
         IFNULL(SUM(CASE WHEN s.Slot = 1 THEN l.Tax_Amount END), 0) AS TaxAmount1, IFNULL(SUM(CASE WHEN s.Slot = 1 THEN l.Amount END), 0) AS Amount1,
         IFNULL(SUM(CASE WHEN s.Slot = 1 THEN l.NetAmount END), 0) AS NetAmount1, IFNULL(MAX(CASE WHEN s.Slot = 1 THEN l.QuotationDetail_ID END), 0) AS QuotDetail_Id1,
         IFNULL(MAX(CASE WHEN s.Slot = 2 THEN l.Contractor_Id END), 0) AS Contractor_Id2, IFNULL(MAX(CASE WHEN s.Slot = 2 THEN s.ContNm END), '') AS ContNm2,
         IFNULL(SUM(CASE WHEN s.Slot = 2 THEN l.Qty END), 0) AS Qty2, IFNULL(MAX(CASE WHEN s.Slot = 2 THEN l.Rate END), 0) AS Rate2,
         IFNULL(SUM(CASE WHEN s.Slot = 2 THEN l.Tax_Amount END), 0) AS TaxAmount2, IFNULL(SUM(CASE WHEN s.Slot = 2 THEN l.Amount END), 0) AS Amount2,
         IFNULL(SUM(CASE WHEN s.Slot = 2 THEN l.NetAmount END), 0) AS NetAmount2, IFNULL(MAX(CASE WHEN s.Slot = 2 THEN l.QuotationDetail_ID END), 0) AS QuotDetail_Id2,
         IFNULL(MAX(CASE WHEN s.Slot = 3 THEN l.Contractor_Id END), 0) AS Contractor_Id3, IFNULL(MAX(CASE WHEN s.Slot = 3 THEN s.ContNm END), '') AS ContNm3,
         IFNULL(SUM(CASE WHEN s.Slot = 3 THEN l.Qty END), 0) AS Qty3, IFNULL(MAX(CASE WHEN s.Slot = 3 THEN l.Rate END), 0) AS Rate3,
         IFNULL(SUM(CASE WHEN s.Slot = 3 THEN l.Tax_Amount END), 0) AS TaxAmount3, IFNULL(SUM(CASE WHEN s.Slot = 3 THEN l.Amount END), 0) AS Amount3,
         IFNULL(SUM(CASE WHEN s.Slot = 3 THEN l.NetAmount END), 0) AS NetAmount3, IFNULL(MAX(CASE WHEN s.Slot = 3 THEN l.QuotationDetail_ID END), 0) AS QuotDetail_Id3,
         IFNULL(MAX(CASE WHEN s.Slot = 4 THEN l.Contractor_Id END), 0) AS Contractor_Id4, IFNULL(MAX(CASE WHEN s.Slot = 4 THEN s.ContNm END), '') AS ContNm4,
         IFNULL(SUM(CASE WHEN s.Slot = 4 THEN l.Qty END), 0) AS Qty4, IFNULL(MAX(CASE WHEN s.Slot = 4 THEN l.Rate END), 0) AS Rate4,
         IFNULL(SUM(CASE WHEN s.Slot = 4 THEN l.Tax_Amount END), 0) AS TaxAmount4, IFNULL(SUM(CASE WHEN s.Slot = 4 THEN l.Amount END), 0) AS Amount4,
         IFNULL(SUM(CASE WHEN s.Slot = 4 THEN l.NetAmount END), 0) AS NetAmount4, IFNULL(MAX(CASE WHEN s.Slot = 4 THEN l.QuotationDetail_ID END), 0) AS QuotDetail_Id4,
         IFNULL(MAX(CASE WHEN s.Slot = 5 THEN l.Contractor_Id END), 0) AS Contractor_Id5, IFNULL(MAX(CASE WHEN s.Slot = 5 THEN s.ContNm END), '') AS ContNm5,
         IFNULL(SUM(CASE WHEN s.Slot = 5 THEN l.Qty END), 0) AS Qty5, IFNULL(MAX(CASE WHEN s.Slot = 5 THEN l.Rate END), 0) AS Rate5,
         IFNULL(SUM(CASE WHEN s.Slot = 5 THEN l.Tax_Amount END), 0) AS TaxAmount5, IFNULL(SUM(CASE WHEN s.Slot = 5 THEN l.Amount END), 0) AS Amount5,
         IFNULL(SUM(CASE WHEN s.Slot = 5 THEN l.NetAmount END), 0) AS NetAmount5, IFNULL(MAX(CASE WHEN s.Slot = 5 THEN l.QuotationDetail_ID END), 0) AS QuotDetail_Id5,
         IFNULL(MAX(CASE WHEN s.Slot = 6 THEN l.Contractor_Id END), 0) AS Contractor_Id6, IFNULL(MAX(CASE WHEN s.Slot = 6 THEN s.ContNm END), '') AS ContNm6,
         IFNULL(SUM(CASE WHEN s.Slot = 6 THEN l.Qty END), 0) AS Qty6, IFNULL(MAX(CASE WHEN s.Slot = 6 THEN l.Rate END), 0) AS Rate6,
         IFNULL(SUM(CASE WHEN s.Slot = 6 THEN l.Tax_Amount END), 0) AS TaxAmount6, IFNULL(SUM(CASE WHEN s.Slot = 6 THEN l.Amount END), 0) AS Amount6,
         IFNULL(SUM(CASE WHEN s.Slot = 6 THEN l.NetAmount END), 0) AS NetAmount6, IFNULL(MAX(CASE WHEN s.Slot = 6 THEN l.QuotationDetail_ID END), 0) AS QuotDetail_Id6
    FROM tmpCmpLines l JOIN tmpCmpSlots s ON s.Contractor_Id = l.Contractor_Id LEFT JOIN SyroTec.Labour lab ON lab.Labour_No = l.Labour_Id
    WHERE s.Slot <= 6 GROUP BY l.Labour_Id ORDER BY MIN(lab.Labour_Name), l.Labour_Id;
  SELECT s.Contractor_Id, s.ContNm FROM tmpCmpSlots s WHERE s.Slot <= 6 ORDER BY s.Slot;
  DROP TEMPORARY TABLE IF EXISTS tmpCmpLines, tmpCmpSlots;
END //
DELIMITER ;

-- Saves a comparison header (QuotComp_Id 0 inserts); gives back its id.
DROP PROCEDURE IF EXISTS SP_Web_QuotCompHeaderInsertUpdate;
DELIMITER //
CREATE PROCEDURE SP_Web_QuotCompHeaderInsertUpdate(INOUT QuotComp_Id INT, IN Proj_Id INT, IN Compare_date DATETIME, IN Status INT, IN Remark VARCHAR(1000),
  IN User_Name VARCHAR(100), IN Comp_Name VARCHAR(100))
BEGIN
  IF IFNULL(QuotComp_Id, 0) = 0 THEN
    INSERT INTO QuotComp_Header (Proj_Id, Compare_date, Status, Remark, User_Name, Comp_Name)
      VALUES (IFNULL(Proj_Id, 0), Compare_date, IFNULL(Status, 0), Remark, User_Name, Comp_Name);
    SET QuotComp_Id = LAST_INSERT_ID();
  ELSE
    UPDATE QuotComp_Header h SET h.Proj_Id = IFNULL(Proj_Id, 0), h.Compare_date = Compare_date, h.Status = IFNULL(Status, 0), h.Remark = Remark,
      h.User_Name = User_Name, h.Comp_Name = Comp_Name WHERE h.QuotComp_Id = QuotComp_Id;
  END IF;
END //
DELIMITER ;

-- Saves one compared quotation line (QuotCompDetail_ID 0 inserts); gives back its id.
DROP PROCEDURE IF EXISTS SP_Web_QuotCompdetailsInsertUpdate;
DELIMITER //
CREATE PROCEDURE SP_Web_QuotCompdetailsInsertUpdate(IN QuotComp_Id INT, IN Contractor_Id INT, IN Labour_Id INT, IN Comparison_Qty DECIMAL(18,3),
  IN Est_Amt DECIMAL(18,3), IN QuotDetail_Id INT, INOUT QuotCompDetail_ID INT, IN Status INT, IN Approved_By VARCHAR(100), IN Approval_Date DATETIME,
  IN Revision_No INT, IN Revision_Date DATETIME, IN Token_Id INT, IN Remark VARCHAR(1000), IN User_Name VARCHAR(100), IN Comp_Name VARCHAR(100))
BEGIN
  IF IFNULL(QuotCompDetail_ID, 0) = 0 THEN
    INSERT INTO QuotComp_Detail (QuotComp_Id, Contractor_Id, Labour_Id, Comparison_Qty, Est_Amt, QuotDetail_Id, Status, Approved_By, Approval_Date,
      Revision_No, Revision_Date, Token_Id, Remark, User_Name, Comp_Name)
      VALUES (QuotComp_Id, Contractor_Id, Labour_Id, Comparison_Qty, Est_Amt, QuotDetail_Id, IFNULL(Status, 0), Approved_By, Approval_Date,
      IFNULL(Revision_No, 0), Revision_Date, IFNULL(Token_Id, 0), Remark, User_Name, Comp_Name);
    SET QuotCompDetail_ID = LAST_INSERT_ID();
  ELSE
    UPDATE QuotComp_Detail d SET d.Comparison_Qty = Comparison_Qty, d.Est_Amt = Est_Amt, d.Status = IFNULL(Status, 0), d.Remark = Remark,
      d.User_Name = User_Name, d.Comp_Name = Comp_Name WHERE d.QuotCompDetail_ID = QuotCompDetail_ID;
  END IF;
END //
DELIMITER ;

-- QuotationComparison.aspx GetQuotationNO: the comparisons of a project.
DROP PROCEDURE IF EXISTS Sp_Web_GetQuotationNoFromProject;
DELIMITER //
CREATE PROCEDURE Sp_Web_GetQuotationNoFromProject(IN Project_id INT)
BEGIN
  SELECT h.QuotComp_Id, h.Compare_date FROM QuotComp_Header h WHERE h.Proj_Id = Project_id ORDER BY h.QuotComp_Id DESC;
END //
DELIMITER ;

-- QuotationComparisonBrowse.aspx: the comparisons of a project (T0) dated in the range and their lines (T1). Filters
-- (0 any): contractor, labour, one comparison.
DROP PROCEDURE IF EXISTS SP_Web_GetQuotCompareDetailsBrowse;
DELIMITER //
CREATE PROCEDURE SP_Web_GetQuotCompareDetailsBrowse(IN Proj_Id VARCHAR(20), IN Contractor_Id INT, IN Labour_Id INT, IN QuotCompare_Id INT,
  IN From_Date DATETIME, IN To_Date DATETIME)
BEGIN
  DROP TEMPORARY TABLE IF EXISTS tmpCmpBrowse;
  CREATE TEMPORARY TABLE tmpCmpBrowse AS
    SELECT d.QuotComp_Id, d.QuotCompDetail_ID, d.Contractor_Id, IFNULL(c.contnm, '') AS ContNm, d.Labour_Id, IFNULL(l.Labour_Name, '') AS Labour_Name,
           d.Comparison_Qty, d.Est_Amt, IFNULL(qd.Rate, 0) AS Rate, IFNULL(q.Quote_No, '') AS Quote_No, d.Status,
           IF(d.Status = 1, 'Approved', 'Pending') AS Status_Text, IFNULL(d.Approved_By, '') AS Approved_By, d.Approval_Date
    FROM QuotComp_Detail d JOIN QuotComp_Header h ON h.QuotComp_Id = d.QuotComp_Id LEFT JOIN Contractor c ON c.contno = d.Contractor_Id
      LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_Id LEFT JOIN Cont_Quotation_Detail qd ON qd.QuotationDetail_ID = d.QuotDetail_Id
      LEFT JOIN Cont_Quotation_Header q ON q.Quote_Id = qd.Quote_Id
    WHERE h.Proj_Id = CAST(IFNULL(NULLIF(Proj_Id, ''), '0') AS INT) AND (IFNULL(Contractor_Id, 0) = 0 OR d.Contractor_Id = Contractor_Id)
      AND (IFNULL(Labour_Id, 0) = 0 OR d.Labour_Id = Labour_Id) AND (IFNULL(QuotCompare_Id, 0) = 0 OR h.QuotComp_Id = QuotCompare_Id)
      AND h.Compare_date >= DATE(From_Date) AND h.Compare_date < DATE(To_Date) + INTERVAL 1 DAY;
  SELECT h.QuotComp_Id, h.Proj_Id, IFNULL(p.Projnm, '') AS Projnm, h.Compare_date, IFNULL(h.Remark, '') AS Remark, IFNULL(h.User_Name, '') AS User_Name
    FROM QuotComp_Header h LEFT JOIN SyroTec.Project p ON p.Projno = h.Proj_Id
    WHERE h.QuotComp_Id IN (SELECT b.QuotComp_Id FROM tmpCmpBrowse b) ORDER BY h.QuotComp_Id DESC;
  SELECT b.* FROM tmpCmpBrowse b ORDER BY b.QuotComp_Id, b.QuotCompDetail_ID;
  DROP TEMPORARY TABLE IF EXISTS tmpCmpBrowse;
END //
DELIMITER ;

-- QuotationComparisonBrowse.aspx approve: sets a compared line's status with who approved it and when.
DROP PROCEDURE IF EXISTS SP_Web_ApproveQuotationCompare;
DELIMITER //
CREATE PROCEDURE SP_Web_ApproveQuotationCompare(IN QuotComp_Id INT, IN QuotCompDetail_ID INT, IN Status INT, IN Approved_By VARCHAR(100), IN Approval_Date DATETIME)
BEGIN
  UPDATE QuotComp_Detail d SET d.Status = Status, d.Approved_By = Approved_By, d.Approval_Date = Approval_Date
    WHERE d.QuotComp_Id = QuotComp_Id AND d.QuotCompDetail_ID = QuotCompDetail_ID;
END //
DELIMITER ;

-- Work orders
USE HighriseContracting;
-- Work orders: RaiseWorkOrder.aspx, WOTaxEdit.aspx: procedures in HighriseContracting.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
DELIMITER //

-- Labour of a project's tasks still to be ordered: one row per task and labour item, with its estimate and the
-- task's budget head (0 when it has none). Labour_no, Labcat_Id 0 = all; tree_Id = a WBS node (its subtree).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_web_GetTaskListForWorkOrder //
CREATE PROCEDURE HighriseContracting.SP_web_GetTaskListForWorkOrder(IN ProjNo INT, IN Labour_no INT, IN tree_Id VARCHAR(100), IN Labcat_Id INT)
BEGIN
  SELECT t.taskno AS Task_No, t.tasknm AS TaskNm, t.Tree_Id, l.Labour_No, l.Labour_Name, tl.Qty_Required AS Est_Qty,
         DATE_FORMAT(IFNULL(t.Start_dt, CURDATE()), '%Y-%m-%d') AS Start_Date,
         DATE_FORMAT(IFNULL(t.Finish_dt, CURDATE()), '%Y-%m-%d') AS Finish_Date,
         IFNULL((SELECT MIN(b.WB_Id) FROM SyroTec.Budget_Header b WHERE b.ProjNo = t.ProjNO AND b.TaskNo = t.taskno), 0) AS BudgetHeadId
    FROM SyroTec.Task t
    JOIN SyroTec.Task_Labour tl ON tl.Task_No = t.taskno
    JOIN SyroTec.Labour l ON l.Labour_No = tl.Labour_No
   WHERE t.ProjNO = ProjNo
     AND (IFNULL(Labour_no, 0) = 0 OR l.Labour_No = Labour_no)
     AND (IFNULL(Labcat_Id, 0) = 0 OR l.Cat1 = Labcat_Id)
     AND (IFNULL(tree_Id, '') = '' OR t.Tree_Id LIKE CONCAT(tree_Id, '%'))
   ORDER BY t.Tree_Id, t.taskno, l.Labour_Name;
END //

-- Rate lists (LRM_Header) offered in each work order line.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetLRMHeader //
CREATE PROCEDURE HighriseContracting.SP_Web_GetLRMHeader()
BEGIN
  SELECT h.LRM_Id, h.LRM_Name FROM HighriseContracting.LRM_Header h WHERE h.LRM_Status = 1 ORDER BY h.LRM_Name;
END //

-- The rates (not invalidated, Detail_Status 1) of a labour item in a library's rate lists (LRM_Id 0 = every list, contractor_id 0 = every contractor),
-- with its tax scheme's head names (TaxHeadName1..8), the taxes on one unit (T1..T8) and their sum (TotTax).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetContractorRateList //
CREATE PROCEDURE HighriseContracting.SP_Web_GetContractorRateList(IN Library_id INT, IN Labour_Id INT, IN LRM_Id INT, IN contractor_id INT)
BEGIN
  SELECT d.Detail_Id AS LRMDetail_Id, h.LRM_Id, h.LRM_Name, d.Contractor_Id, c.contnm, d.Net_Rate, d.Conversion_Factor,
         d.Unit_Commercial, d.Tax_Scheme_id AS Tax_Scheme_Id, IFNULL(s.Tax_Scheme_Name, '') AS Tax_Scheme_Name,
         IFNULL(s.TaxHeadName1, '0') AS TaxHeadName1, IFNULL(s.TaxHeadName2, '0') AS TaxHeadName2,
         IFNULL(s.TaxHeadName3, '0') AS TaxHeadName3, IFNULL(s.TaxHeadName4, '0') AS TaxHeadName4,
         IFNULL(s.TaxHeadName5, '0') AS TaxHeadName5, IFNULL(s.TaxHeadName6, '0') AS TaxHeadName6,
         IFNULL(s.TaxHeadName7, '0') AS TaxHeadName7, IFNULL(s.TaxHeadName8, '0') AS TaxHeadName8,
         d.Net_Rate * IFNULL(s.Tax1_Per, 0) / 100 AS T1, d.Net_Rate * IFNULL(s.Tax2_Per, 0) / 100 AS T2,
         d.Net_Rate * IFNULL(s.Tax3_Per, 0) / 100 AS T3, d.Net_Rate * IFNULL(s.Tax4_Per, 0) / 100 AS T4,
         d.Net_Rate * IFNULL(s.Tax5_Per, 0) / 100 AS T5, d.Net_Rate * IFNULL(s.Tax6_Per, 0) / 100 AS T6,
         d.Net_Rate * IFNULL(s.Tax7_Per, 0) / 100 AS T7, d.Net_Rate * IFNULL(s.Tax8_Per, 0) / 100 AS T8,
         d.Net_Rate * IFNULL(s.Tax1_Per + s.Tax2_Per + s.Tax3_Per + s.Tax4_Per + s.Tax5_Per + s.Tax6_Per + s.Tax7_Per + s.Tax8_Per, 0) / 100 AS TotTax
    FROM HighriseContracting.LRM_Detail d
    JOIN HighriseContracting.LRM_Header h ON h.LRM_Id = d.LRM_Id
    LEFT JOIN HighriseContracting.Contractor c ON c.contno = d.Contractor_Id
    LEFT JOIN HighrisePurchase.Tax_Scheme s ON s.Tax_Scheme_Id = d.Tax_Scheme_id
   WHERE h.Library_Id = Library_id AND d.Labour_Id = Labour_Id AND d.Detail_Status <> 1
     AND (IFNULL(LRM_Id, 0) = 0 OR d.LRM_Id = LRM_Id)
     AND (IFNULL(contractor_id, 0) = 0 OR d.Contractor_Id = contractor_id)
   ORDER BY h.LRM_Name, d.Detail_Id;
END //

-- Lines already ordered for a task's labour item (cancelled lines, status 1, left out): WoQtyTechnical is the
-- quantity in the task's unit (ordered quantity x the rate's conversion factor). Lib_No is not needed.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_Web_GetWorkOrderListTaskWise //
CREATE PROCEDURE HighriseContracting.sp_Web_GetWorkOrderListTaskWise(IN task_no INT, IN Labour_No INT, IN Lib_No INT)
BEGIN
  SELECT h.WO_No, h.WO_SrNo, DATE_FORMAT(h.Wo_Date, '%d/%m/%Y') AS Wo_Date, c.contnm, d.WODetail_Id, d.Rate,
         d.Qty AS ComQty, IFNULL(r.Conversion_Factor, 1) AS Conversion_factor,
         d.Qty * IFNULL(r.Conversion_Factor, 1) AS WoQtyTechnical, d.WODetail_Status
    FROM HighriseContracting.WO_Detail d
    JOIN HighriseContracting.WO_Header h ON h.WO_No = d.WO_No
    LEFT JOIN HighriseContracting.Contractor c ON c.contno = h.Contractor_Id
    LEFT JOIN HighriseContracting.LRM_Detail r ON r.Detail_Id = d.RMDetail_Id
   WHERE d.Task_No = task_no AND d.Labour_No = Labour_No AND d.WODetail_Status <> 1
   ORDER BY d.WODetail_Id;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetPaymentScheduleTemplateList //
CREATE PROCEDURE HighriseContracting.SP_Web_GetPaymentScheduleTemplateList(IN GUID INT)
BEGIN
  SELECT t.T_Id, t.T_Name FROM HighriseContracting.PS_Template t WHERE t.GUID = GUID ORDER BY t.T_Name;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_PSTemplateDetails //
CREATE PROCEDURE HighriseContracting.SP_Web_PSTemplateDetails(IN PS_ID INT, IN GUID INT)
BEGIN
  SELECT d.PS_Desc, d.PS_Percent AS Ps_Percent
    FROM HighriseContracting.PS_Template_Detail d JOIN HighriseContracting.PS_Template t ON t.T_Id = d.T_Id
   WHERE d.T_Id = PS_ID AND t.GUID = GUID ORDER BY d.T_DETID;
END //

-- A payment stage of a work order line: PS_Id 0 adds one, else updates it.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_PS_InsertUpdate //
CREATE PROCEDURE HighriseContracting.SP_PS_InsertUpdate(IN PS_Id INT, IN PS_Description VARCHAR(500), IN PS_Percent DOUBLE, IN WoDetail_Id INT, IN UserName VARCHAR(100))
BEGIN
  IF IFNULL(PS_Id, 0) = 0 THEN
    INSERT INTO HighriseContracting.Payment_Schedule (WoDetail_Id, PS_Description, PS_Percent, User_Name)
    VALUES (WoDetail_Id, PS_Description, PS_Percent, UserName);
  ELSE
    UPDATE HighriseContracting.Payment_Schedule p SET p.PS_Description = PS_Description, p.PS_Percent = PS_Percent, p.User_Name = UserName
     WHERE p.PS_Id = PS_Id;
  END IF;
END //

-- Work order header: WO_No 0 adds one (WO_SrNo 'WO/<project>/<n-th of the project>') and returns its number.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_WOHeader_InsertUpdate //
CREATE PROCEDURE HighriseContracting.SP_WOHeader_InsertUpdate(INOUT WO_No INT, IN Contractor_Id INT, IN Wo_Date DATETIME, IN ValidTill_Date DATETIME,
  IN Project_Id INT, IN WO_Status INT, IN Remark_Print VARCHAR(1000), IN Remark VARCHAR(1000), IN Category_id INT, IN MatAmt DOUBLE,
  IN CommencementDate DATETIME, IN CompletionDate DATETIME, IN MaxAdv DOUBLE, IN WO_Title VARCHAR(500), IN TDSAC INT, IN WOType_Id INT,
  IN MaxRet DOUBLE, IN STS_Id INT, IN WCT INT, IN WCTPer DOUBLE, IN UserName VARCHAR(100), IN State_id INT, IN PF_Empl_Per DOUBLE,
  IN PF_Empr_Per DOUBLE, IN ESI_Empl_Per DOUBLE, IN ESI_Empr_Per DOUBLE, IN Labour_Cess_OnPer DOUBLE, IN Labour_Cess_Per DOUBLE,
  IN Insurance_Cess_Per DOUBLE)
BEGIN
  IF IFNULL(WO_No, 0) = 0 THEN
    INSERT INTO HighriseContracting.WO_Header (Contractor_Id, Wo_Date, ValidTill_Date, Project_Id, WO_Status, Remark_Print, Remark,
      Category_Id, Material_Amount, Commencement_Date, Completion_Date, Max_Advance_Per, WO_Title, TDS_Account, WOType_Id, Max_Ret,
      ServiceTax_Scheme_ID, WCT_AC_No, WCT_On_Per, State_Id, PF_Empl_Per, PF_Empr_Per, ESI_Empl_Per, ESI_Empr_Per,
      Labour_Cess_OnPer, Labour_Cess_Per, Insurance_Cess_Per, User_Name)
    VALUES (Contractor_Id, Wo_Date, ValidTill_Date, Project_Id, IFNULL(WO_Status, 0), Remark_Print, Remark, IFNULL(Category_id, 0),
      IFNULL(MatAmt, 0), CommencementDate, CompletionDate, IFNULL(MaxAdv, 0), WO_Title, IFNULL(TDSAC, 0), IFNULL(WOType_Id, 0),
      IFNULL(MaxRet, 0), IFNULL(STS_Id, 0), IFNULL(WCT, 0), IFNULL(WCTPer, 0), IFNULL(State_id, 0), IFNULL(PF_Empl_Per, 0),
      IFNULL(PF_Empr_Per, 0), IFNULL(ESI_Empl_Per, 0), IFNULL(ESI_Empr_Per, 0), IFNULL(Labour_Cess_OnPer, 0),
      IFNULL(Labour_Cess_Per, 0), IFNULL(Insurance_Cess_Per, 0), UserName);
    SET WO_No = LAST_INSERT_ID();
    SET @wo_n = (SELECT COUNT(*) FROM HighriseContracting.WO_Header x WHERE x.Project_Id = Project_Id AND x.WO_No <= WO_No);
    UPDATE HighriseContracting.WO_Header h SET h.WO_SrNo = CONCAT('WO/', Project_Id, '/', @wo_n) WHERE h.WO_No = WO_No;
  ELSE
    UPDATE HighriseContracting.WO_Header h SET h.Contractor_Id = Contractor_Id, h.Wo_Date = Wo_Date, h.ValidTill_Date = ValidTill_Date,
      h.Project_Id = Project_Id, h.WO_Status = WO_Status, h.Remark_Print = Remark_Print, h.Remark = Remark, h.Category_Id = Category_id,
      h.Material_Amount = MatAmt, h.Commencement_Date = CommencementDate, h.Completion_Date = CompletionDate, h.Max_Advance_Per = MaxAdv,
      h.WO_Title = WO_Title, h.TDS_Account = TDSAC, h.WOType_Id = WOType_Id, h.Max_Ret = MaxRet, h.ServiceTax_Scheme_ID = STS_Id,
      h.WCT_AC_No = WCT, h.WCT_On_Per = WCTPer, h.State_Id = State_id, h.PF_Empl_Per = PF_Empl_Per, h.PF_Empr_Per = PF_Empr_Per,
      h.ESI_Empl_Per = ESI_Empl_Per, h.ESI_Empr_Per = ESI_Empr_Per, h.Labour_Cess_OnPer = Labour_Cess_OnPer,
      h.Labour_Cess_Per = Labour_Cess_Per, h.Insurance_Cess_Per = Insurance_Cess_Per, h.User_Name = UserName
     WHERE h.WO_No = WO_No;
  END IF;
END //

-- Work order line: WODetail_Id 0 adds one to the header's current revision (with its rate's tax scheme) and returns
-- its id; else updates it.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_WODetail_InsertUpdate //
CREATE PROCEDURE HighriseContracting.SP_WODetail_InsertUpdate(IN WO_No INT, INOUT WODetail_Id INT, IN Labour_No INT, IN Qty DECIMAL(19,4),
  IN Rate DOUBLE, IN Specifications VARCHAR(1000), IN Brand_Id INT, IN Discount DOUBLE, IN RMDetail_Id INT, IN WODetail_Status INT,
  IN Task_No INT, IN Retaintion DOUBLE, IN Work_Tax DOUBLE, IN Start_Date DATETIME, IN Completion_date DATETIME, IN STax DOUBLE,
  IN VATOnPer DOUBLE, IN STOnPer DOUBLE, IN VATONRateVar INT, IN VATONQtyVar INT, IN STONRateVar INT, IN STONQtyVar INT,
  IN UsrNm VARCHAR(100), IN CompNm VARCHAR(100), IN Web INT)
BEGIN
  IF IFNULL(WODetail_Id, 0) = 0 THEN
    INSERT INTO HighriseContracting.WO_Detail (WO_No, Labour_No, Qty, Rate, Specifications, Brand_Id, Discount, RMDetail_Id,
      WODetail_Status, Task_No, Retaintion, Work_Tax, WODetail_Date, Revision, Start_Date, Completion_Date, Original_Qty, Service_Tax,
      VAT_ON_Per, ST_ON_Per, VAT_On_RateVar, VAT_On_QtyVar, ST_On_RateVar, ST_ON_QtyVar, User_Name, Comp_Name, Web, Tax_Scheme_Id)
    SELECT WO_No, Labour_No, Qty, Rate, Specifications, IFNULL(Brand_Id, 0), IFNULL(Discount, 0), IFNULL(RMDetail_Id, 0),
      IFNULL(WODetail_Status, 2), Task_No, IFNULL(Retaintion, 0), IFNULL(Work_Tax, 0), NOW(), h.Last_Revision, Start_Date,
      Completion_date, Qty, IFNULL(STax, 0), IFNULL(VATOnPer, 0), IFNULL(STOnPer, 0), IFNULL(VATONRateVar, 1), IFNULL(VATONQtyVar, 1),
      IFNULL(STONRateVar, 1), IFNULL(STONQtyVar, 1), UsrNm, CompNm, IFNULL(Web, 0),
      IFNULL((SELECT r.Tax_Scheme_id FROM HighriseContracting.LRM_Detail r WHERE r.Detail_Id = RMDetail_Id), 0)
      FROM HighriseContracting.WO_Header h WHERE h.WO_No = WO_No;
    SET WODetail_Id = IF(ROW_COUNT() > 0, LAST_INSERT_ID(), 0);
  ELSE
    UPDATE HighriseContracting.WO_Detail d SET d.Labour_No = Labour_No, d.Qty = Qty, d.Rate = Rate, d.Specifications = Specifications,
      d.Brand_Id = Brand_Id, d.Discount = Discount, d.RMDetail_Id = RMDetail_Id, d.WODetail_Status = WODetail_Status, d.Task_No = Task_No,
      d.Retaintion = Retaintion, d.Work_Tax = Work_Tax, d.Start_Date = Start_Date, d.Completion_Date = Completion_date,
      d.Service_Tax = STax, d.VAT_ON_Per = VATOnPer, d.ST_ON_Per = STOnPer, d.User_Name = UsrNm, d.Comp_Name = CompNm
     WHERE d.WODetail_Id = WODetail_Id;
  END IF;
END //

-- A new revision of a work order: the header's revision number goes up by one.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_WOHeaderRevisionUpdate //
CREATE PROCEDURE HighriseContracting.SP_Web_WOHeaderRevisionUpdate(IN WO_No INT)
BEGIN
  UPDATE HighriseContracting.WO_Header h SET h.Last_Revision = h.Last_Revision + 1 WHERE h.WO_No = WO_No;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.SP_WOHeaderRevisions_Insert //
CREATE PROCEDURE HighriseContracting.SP_WOHeaderRevisions_Insert(IN WO_No INT, IN WORev_Date DATETIME, IN WORev_Remark VARCHAR(1000), IN UserName VARCHAR(100))
BEGIN
  INSERT INTO HighriseContracting.WOHeader_Revisions (WO_No, Revision, WORev_Date, WORev_Remark, User_Name)
  SELECT h.WO_No, h.Last_Revision, WORev_Date, WORev_Remark, UserName FROM HighriseContracting.WO_Header h WHERE h.WO_No = WO_No;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetWOSrNo //
CREATE PROCEDURE HighriseContracting.SP_Web_GetWOSrNo(IN WO_No INT)
BEGIN
  SELECT h.WO_SrNo FROM HighriseContracting.WO_Header h WHERE h.WO_No = WO_No;
END //

-- Whether the organisation sends work orders through a work flow (always one row).
DROP PROCEDURE IF EXISTS HighriseContracting.sp_Web_GetWorkFlowDetail //
CREATE PROCEDURE HighriseContracting.sp_Web_GetWorkFlowDetail(IN GUID INT)
BEGIN
  SELECT IFNULL((SELECT w.WorkFlow FROM HighriseContracting.WorkFlow_Config w WHERE w.GUID = GUID), 0) AS WorkFlow;
END //

-- Accounts of the project's company (or Company_no when given): table 0 those of its WCT TDS groups (name with 'WCT'),
-- table 1 those of its other TDS groups (name with 'TDS').
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetTDSandWCTTDSAccountList //
CREATE PROCEDURE HighriseContracting.sp_web_GetTDSandWCTTDSAccountList(IN ProjNo INT, IN Company_no INT)
BEGIN
  DECLARE comp INT DEFAULT IFNULL(NULLIF(Company_no, 0), (SELECT p.Company_No FROM SyroTec.Project p WHERE p.Projno = ProjNo));
  SELECT a.Account_NO AS account_no, a.Account_Name AS account_name FROM Accounts.Account a
    JOIN Accounts.Account_Group g ON g.Group_No = a.Group_No WHERE a.Company_No = comp AND g.Group_Name LIKE '%WCT%' ORDER BY a.Account_Name;
  SELECT a.Account_NO AS account_no, a.Account_Name AS account_name FROM Accounts.Account a
    JOIN Accounts.Account_Group g ON g.Group_No = a.Group_No WHERE a.Company_No = comp AND g.Group_Name LIKE '%TDS%' AND g.Group_Name NOT LIKE '%WCT%' ORDER BY a.Account_Name;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetWOType //
CREATE PROCEDURE HighriseContracting.SP_Web_GetWOType()
BEGIN
  SELECT t.WOType_Id, t.WOType_Name FROM HighriseContracting.WO_Type t ORDER BY t.WOType_Id;
END //

-- Service tax schemes open to a contractor: its organisation's schemes for its organisation type.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetServiceTax_SchemeList //
CREATE PROCEDURE HighriseContracting.SP_Web_GetServiceTax_SchemeList(IN Contno INT)
BEGIN
  SELECT s.ServiceTax_Scheme_ID, s.ServiceTax_Scheme, s.ServiceProvider_Contribution, s.ServiceReceiver_Contribution
    FROM HighriseContracting.ServiceTax_Scheme s
    JOIN HighriseContracting.Contractor c ON c.Organization_Type_ID = s.Organization_Type_ID AND c.GUID = s.GUID
   WHERE c.contno = Contno AND s.Status = 1 ORDER BY s.ServiceTax_Scheme;
END //

-- A contractor's work orders of a type in a project (to add lines to one).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetWOList //
CREATE PROCEDURE HighriseContracting.SP_Web_GetWOList(IN project_id INT, IN contractor_id INT, IN woType_Id INT)
BEGIN
  SELECT h.WO_No, h.WO_SrNo, h.WO_Title, h.Last_Revision FROM HighriseContracting.WO_Header h
   WHERE h.Project_Id = project_id AND h.Contractor_Id = contractor_id AND (IFNULL(woType_Id, 0) = 0 OR h.WOType_Id = woType_Id)
   ORDER BY h.WO_No;
END //

-- One work order's header.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetWOrkOrder //
CREATE PROCEDURE HighriseContracting.sp_web_GetWOrkOrder(IN WO_NO INT)
BEGIN
  SELECT h.WO_No, h.WO_SrNo, h.Contractor_Id, c.contnm, h.WOType_Id AS wotype_id, h.Project_Id, h.WO_Title,
         DATE_FORMAT(h.Wo_Date, '%d/%m/%Y') AS Wo_Date, DATE_FORMAT(h.ValidTill_Date, '%d/%m/%Y') AS ValidTill_Date,
         h.Last_Revision, h.State_Id, h.TDS_Account, h.WCT_AC_No, h.WCT_On_Per, h.ServiceTax_Scheme_ID
    FROM HighriseContracting.WO_Header h LEFT JOIN HighriseContracting.Contractor c ON c.contno = h.Contractor_Id
   WHERE h.WO_No = WO_NO;
END //

-- Work order lines for the tax edit (WO date in [FromDate, ToDate), 0 = any project/contractor/order), with the
-- rate's list, contractor, conversion factor and commercial unit, the line's tax scheme and its task's budget head.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetWOTaxEdit //
CREATE PROCEDURE HighriseContracting.SP_Web_GetWOTaxEdit(IN FromDate DATETIME, IN ToDate DATETIME, IN Project_id INT, IN Contractor_id INT, IN WO_No INT)
BEGIN
  SELECT d.WODetail_Id, h.WO_No, h.WO_SrNo, DATE_FORMAT(h.Wo_Date, '%d/%m/%Y') AS Wo_Date, c.contnm, d.Task_No, t.tasknm,
         d.Labour_No, l.Labour_Name, d.Qty, d.Rate, d.Work_Tax, d.VAT_ON_Per, d.Service_Tax, d.ST_ON_Per, d.Specifications,
         d.RMDetail_Id, IFNULL(r.LRM_Id, 0) AS LRM_Id, h.Contractor_Id, IFNULL(r.Conversion_Factor, 1) AS Conversion_Factor,
         IFNULL(r.Unit_Commercial, '') AS Unit_Commercial, d.Tax_Scheme_Id, d.WODetail_Status,
         IFNULL((SELECT MIN(b.WB_Id) FROM SyroTec.Budget_Header b WHERE b.ProjNo = h.Project_Id AND b.TaskNo = d.Task_No), 0) AS BudgetHeadId
    FROM HighriseContracting.WO_Detail d
    JOIN HighriseContracting.WO_Header h ON h.WO_No = d.WO_No
    LEFT JOIN HighriseContracting.Contractor c ON c.contno = h.Contractor_Id
    LEFT JOIN HighriseContracting.LRM_Detail r ON r.Detail_Id = d.RMDetail_Id
    LEFT JOIN SyroTec.Task t ON t.taskno = d.Task_No
    LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_No
   WHERE (FromDate IS NULL OR h.Wo_Date >= FromDate) AND (ToDate IS NULL OR h.Wo_Date < ToDate)
     AND (IFNULL(Project_id, 0) = 0 OR h.Project_Id = Project_id)
     AND (IFNULL(Contractor_id, 0) = 0 OR h.Contractor_Id = Contractor_id)
     AND (IFNULL(WO_No, 0) = 0 OR h.WO_No = WO_No)
   ORDER BY h.WO_No, d.WODetail_Id;
END //

-- A line's taxes, quantity, rate, rate line and specification edited: the earlier values go to WODetail_Trail,
-- then the line takes the new ones.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_WODetailTrail_Insert //
CREATE PROCEDURE HighriseContracting.SP_WODetailTrail_Insert(IN WODetail_Id INT, IN VAT DOUBLE, IN VATON DOUBLE, IN ST DOUBLE, IN STON DOUBLE,
  IN User_Name VARCHAR(100), IN Comp_Name VARCHAR(100), IN TrailType INT, IN Tax_Scheme_Id INT, IN Seq_No VARCHAR(50), IN Qty DECIMAL(19,4),
  IN Rate DOUBLE, IN RMDetail_Id INT, IN Specifications VARCHAR(1000), IN Web INT)
BEGIN
  INSERT INTO HighriseContracting.WODetail_Trail (WODetail_Id, TrailType, Seq_No, Qty, Rate, RMDetail_Id, Work_Tax, VAT_ON_Per, Service_Tax,
    ST_ON_Per, Tax_Scheme_Id, Specifications, User_Name, Comp_Name, Web)
  SELECT d.WODetail_Id, TrailType, Seq_No, d.Qty, d.Rate, d.RMDetail_Id, d.Work_Tax, d.VAT_ON_Per, d.Service_Tax, d.ST_ON_Per, d.Tax_Scheme_Id,
    d.Specifications, User_Name, Comp_Name, IFNULL(Web, 0)
    FROM HighriseContracting.WO_Detail d WHERE d.WODetail_Id = WODetail_Id;
  UPDATE HighriseContracting.WO_Detail d SET d.Work_Tax = VAT, d.VAT_ON_Per = VATON, d.Service_Tax = ST, d.ST_ON_Per = STON,
    d.Tax_Scheme_Id = Tax_Scheme_Id, d.Qty = Qty, d.Rate = Rate, d.RMDetail_Id = RMDetail_Id, d.Specifications = Specifications,
    d.User_Name = User_Name, d.Comp_Name = Comp_Name
   WHERE d.WODetail_Id = WODetail_Id;
END //

-- Choices for a work order's taxes and accounts (WOTaxEdit.aspx): Action WCT_OnPer the order's percentages and title,
-- TDC_Account / WCT_Account the TDS / WCT TDS accounts of the project's company, ServiceTax_Scheme the contractor's schemes.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_Get_WOSaveDDL //
CREATE PROCEDURE HighriseContracting.SP_Web_Get_WOSaveDDL(IN Action VARCHAR(50), IN WO_No INT, IN ProjNo INT, IN Contractor_ID INT)
BEGIN
  DECLARE comp INT DEFAULT (SELECT p.Company_No FROM SyroTec.Project p WHERE p.Projno = ProjNo);
  IF Action = 'WCT_OnPer' THEN
    SELECT h.WCT_On_Per, h.PF_Empl_Per AS PF_EMPL_PER, h.PF_Empr_Per AS PF_EMPR_PER, h.ESI_Empl_Per AS ESI_EMPL_PER,
           h.ESI_Empr_Per AS ESI_EMPR_PER, h.Insurance_Cess_Per AS INSURANCE_PER, h.Labour_Cess_OnPer AS LABOUR_CESS_ONPER,
           h.Labour_Cess_Per AS LABOUR_CESS_PER, IFNULL(h.WO_Title, '') AS WO_Title
      FROM HighriseContracting.WO_Header h WHERE h.WO_No = WO_No;
  ELSEIF Action = 'TDC_Account' THEN
    SELECT a.Account_NO AS account_no, a.Account_Name AS account_name FROM Accounts.Account a JOIN Accounts.Account_Group g ON g.Group_No = a.Group_No
     WHERE a.Company_No = comp AND g.Group_Name LIKE '%TDS%' AND g.Group_Name NOT LIKE '%WCT%' ORDER BY a.Account_Name;
  ELSEIF Action = 'WCT_Account' THEN
    SELECT a.Account_NO AS account_no, a.Account_Name AS account_name FROM Accounts.Account a JOIN Accounts.Account_Group g ON g.Group_No = a.Group_No
     WHERE a.Company_No = comp AND g.Group_Name LIKE '%WCT%' ORDER BY a.Account_Name;
  ELSEIF Action = 'ServiceTax_Scheme' THEN
    SELECT s.ServiceTax_Scheme_ID, s.ServiceTax_Scheme FROM HighriseContracting.ServiceTax_Scheme s
      JOIN HighriseContracting.Contractor c ON c.Organization_Type_ID = s.Organization_Type_ID AND c.GUID = s.GUID
     WHERE c.contno = Contractor_ID AND s.Status = 1 ORDER BY s.ServiceTax_Scheme;
  END IF;
END //

-- What a work order has saved for each choice of SP_Web_Get_WOSaveDDL (State its state, LABOUR_PER its percentages).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_Get_WOSaveDDL_AsPerSavedAccounts //
CREATE PROCEDURE HighriseContracting.SP_Web_Get_WOSaveDDL_AsPerSavedAccounts(IN Action VARCHAR(50), IN WO_No INT, IN ProjNo INT, IN Contractor_ID INT)
BEGIN
  IF Action = 'ServiceTax_Scheme' THEN
    SELECT h.ServiceTax_Scheme_ID FROM HighriseContracting.WO_Header h WHERE h.WO_No = WO_No;
  ELSEIF Action = 'WCT_Account' THEN
    SELECT h.WCT_AC_No AS account_no FROM HighriseContracting.WO_Header h WHERE h.WO_No = WO_No;
  ELSEIF Action = 'TDC_Account' THEN
    SELECT h.TDS_Account AS account_no FROM HighriseContracting.WO_Header h WHERE h.WO_No = WO_No;
  ELSEIF Action = 'State' THEN
    SELECT h.State_Id AS State_ID FROM HighriseContracting.WO_Header h WHERE h.WO_No = WO_No;
  ELSEIF Action = 'WCT_OnPer' THEN
    SELECT h.WCT_On_Per FROM HighriseContracting.WO_Header h WHERE h.WO_No = WO_No;
  ELSEIF Action = 'LABOUR_PER' THEN
    SELECT h.PF_Empl_Per, h.PF_Empr_Per, h.ESI_Empl_Per, h.ESI_Empr_Per, h.Labour_Cess_OnPer, h.Labour_Cess_Per, h.Insurance_Cess_Per
      FROM HighriseContracting.WO_Header h WHERE h.WO_No = WO_No;
  END IF;
END //

-- A work order's taxes, accounts, state, percentages and title saved.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_WOSaveDDL //
CREATE PROCEDURE HighriseContracting.SP_Web_WOSaveDDL(IN WO_No INT, IN ServiceTax_Scheme_ID INT, IN TDS_Account INT, IN WCT_AC_No INT,
  IN WCT_On_Per DOUBLE, IN State INT, IN PF_Empl_Per DOUBLE, IN PF_Empr_Per DOUBLE, IN ESI_Empl_Per DOUBLE, IN ESI_Empr_Per DOUBLE,
  IN Labour_Cess_OnPer DOUBLE, IN Labour_Cess_Per DOUBLE, IN Insurance_Per DOUBLE, IN WO_Title VARCHAR(500))
BEGIN
  UPDATE HighriseContracting.WO_Header h SET h.ServiceTax_Scheme_ID = ServiceTax_Scheme_ID, h.TDS_Account = TDS_Account,
    h.WCT_AC_No = WCT_AC_No, h.WCT_On_Per = WCT_On_Per, h.State_Id = State, h.PF_Empl_Per = PF_Empl_Per, h.PF_Empr_Per = PF_Empr_Per,
    h.ESI_Empl_Per = ESI_Empl_Per, h.ESI_Empr_Per = ESI_Empr_Per, h.Labour_Cess_OnPer = Labour_Cess_OnPer,
    h.Labour_Cess_Per = Labour_Cess_Per, h.Insurance_Cess_Per = Insurance_Per, h.WO_Title = WO_Title
   WHERE h.WO_No = WO_No;
END //
DELIMITER ;

-- Work order browse
USE HighriseContracting;
-- workorderbrowse.aspx, ViewWOBudgetReport.aspx: procedures in HighriseContracting.
CREATE DATABASE IF NOT EXISTS HighriseContracting;
ALTER TABLE HighriseContracting.WO_Detail ADD COLUMN IF NOT EXISTS Status_Remark VARCHAR(1000) NULL;
ALTER TABLE HighriseContracting.WO_Detail ADD COLUMN IF NOT EXISTS Status_User VARCHAR(100) NULL;
ALTER TABLE HighriseContracting.WO_Detail ADD COLUMN IF NOT EXISTS Status_Date DATETIME NULL;
DELIMITER //

-- Work order line statuses (WODetail_Status).
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetWOStatusMaster //
CREATE PROCEDURE HighriseContracting.sp_web_GetWOStatusMaster()
BEGIN
  SELECT 2 AS Status_id, 'Un-Approved' AS Status UNION ALL SELECT 0, 'Approved' UNION ALL SELECT 1, 'Cancelled'
  UNION ALL SELECT 3, 'Completed' UNION ALL SELECT 4, 'Foreclose' UNION ALL SELECT -2, 'Token';
END //

DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetWOTypeMaster //
CREATE PROCEDURE HighriseContracting.sp_web_GetWOTypeMaster()
BEGIN
  SELECT t.WOType_Id, t.WOType_Name FROM HighriseContracting.WO_Type t ORDER BY t.WOType_Id;
END //

-- Work orders dated in [FromDate, ToDate) having a line that matches the line filters (0 / -999 status / '' = any):
-- table 0 page PageIndex (0-based) of PageSize orders, table 1 their count, table 2 the page's orders' amounts.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_WEB_GetWOBrowse //
CREATE PROCEDURE HighriseContracting.SP_WEB_GetWOBrowse(IN FromDate DATETIME, IN ToDate DATETIME, IN Project_id INT, IN Contractor_id INT,
  IN Labour_No INT, IN WO_No INT, IN Revision INT, IN WOType_Id INT, IN TaskNo INT, IN WOdetail_Status INT, IN User_Name VARCHAR(100),
  IN PageIndex INT, IN PageSize INT, IN treeId VARCHAR(100))
BEGIN
  DECLARE n INT DEFAULT IFNULL(NULLIF(PageSize, 0), 100000);
  DECLARE s INT DEFAULT IFNULL(PageIndex, 0) * n;
  DROP TEMPORARY TABLE IF EXISTS wob_all;
  CREATE TEMPORARY TABLE wob_all AS
    SELECT h.WO_No FROM HighriseContracting.WO_Header h
     WHERE (FromDate IS NULL OR h.Wo_Date >= FromDate) AND (ToDate IS NULL OR h.Wo_Date < ToDate)
       AND (IFNULL(Project_id, 0) = 0 OR h.Project_Id = Project_id)
       AND (IFNULL(Contractor_id, 0) = 0 OR h.Contractor_Id = Contractor_id)
       AND (IFNULL(WO_No, 0) = 0 OR h.WO_No = WO_No)
       AND (IFNULL(WOType_Id, 0) = 0 OR h.WOType_Id = WOType_Id)
       AND (IFNULL(User_Name, '') = '' OR h.User_Name = User_Name)
       AND EXISTS (SELECT 1 FROM HighriseContracting.WO_Detail d LEFT JOIN SyroTec.Task t ON t.taskno = d.Task_No
                    WHERE d.WO_No = h.WO_No
                      AND (IFNULL(WOdetail_Status, -999) = -999 OR d.WODetail_Status = WOdetail_Status)
                      AND (IFNULL(Labour_No, 0) = 0 OR d.Labour_No = Labour_No)
                      AND (IFNULL(Revision, 0) = 0 OR d.Revision = Revision)
                      AND (IFNULL(TaskNo, 0) = 0 OR d.Task_No = TaskNo)
                      AND (IFNULL(treeId, '') = '' OR t.Tree_Id = treeId OR t.Tree_Id LIKE CONCAT(treeId, '.%')));
  DROP TEMPORARY TABLE IF EXISTS wob_page;
  CREATE TEMPORARY TABLE wob_page AS SELECT a.WO_No FROM wob_all a ORDER BY a.WO_No DESC LIMIT s, n;
  SELECT h.WO_No, h.WO_SrNo, h.Contractor_Id, IFNULL(c.contnm, '') AS contnm, IFNULL(p.Projnm, '') AS Projnm, h.Project_Id,
         IFNULL(wt.WOType_Name, '') AS WOType_Name, h.Last_Revision,
         IFNULL((SELECT ROUND(SUM(d.Qty * d.Rate), 2) FROM HighriseContracting.WO_Detail d WHERE d.WO_No = h.WO_No AND d.WODetail_Status <> 1), 0) AS WO_Amount,
         IFNULL(h.User_Name, '') AS User_Name, DATE_FORMAT(h.Wo_Date, '%d/%m/%Y') AS Wo_Date,
         DATE_FORMAT(h.ValidTill_Date, '%d/%m/%Y') AS ValidTill_Date, DATE_FORMAT(h.Commencement_Date, '%d/%m/%Y') AS Commencement_Date,
         DATE_FORMAT(h.Completion_Date, '%d/%m/%Y') AS Completion_Date, IFNULL(h.WO_Title, '') AS WO_Title, IFNULL(h.Remark, '') AS Remark
    FROM wob_page g JOIN HighriseContracting.WO_Header h ON h.WO_No = g.WO_No
    LEFT JOIN HighriseContracting.Contractor c ON c.contno = h.Contractor_Id
    LEFT JOIN SyroTec.Project p ON p.Projno = h.Project_Id
    LEFT JOIN HighriseContracting.WO_Type wt ON wt.WOType_Id = h.WOType_Id
   ORDER BY h.WO_No DESC;
  SELECT COUNT(*) AS Total FROM wob_all;
  CALL HighriseContracting.WO_Browse_Summary('wob_page');
END //

-- The amounts of the orders listed in temporary table wob_page (or wod_wo): ordered labour and material, billed labour
-- and material (RA bills), as the browse summaries show them.
DROP PROCEDURE IF EXISTS HighriseContracting.WO_Browse_Summary //
CREATE PROCEDURE HighriseContracting.WO_Browse_Summary(IN src VARCHAR(20))
BEGIN
  DROP TEMPORARY TABLE IF EXISTS wos_list;
  IF src = 'wob_page' THEN
    CREATE TEMPORARY TABLE wos_list AS SELECT g.WO_No FROM wob_page g;
  ELSE
    CREATE TEMPORARY TABLE wos_list AS SELECT g.WO_No FROM wod_wo g;
  END IF;
  SELECT h.WO_No, h.WO_SrNo,
         IFNULL((SELECT ROUND(SUM(d.Qty * d.Rate), 2) FROM HighriseContracting.WO_Detail d WHERE d.WO_No = h.WO_No AND d.WODetail_Status <> 1), 0) AS Labour_Amount,
         h.Material_Amount,
         IFNULL((SELECT ROUND(SUM(d.Qty * d.Rate), 2) FROM HighriseContracting.WO_Detail d WHERE d.WO_No = h.WO_No AND d.WODetail_Status <> 1), 0) + h.Material_Amount AS Tot_amt,
         IFNULL((SELECT SUM(b.Tot_Amt) FROM HighriseContracting.RABills b WHERE b.WO_No = h.WO_No), 0) AS LABAmt,
         IFNULL((SELECT SUM(b.Mat_Amt) FROM HighriseContracting.RABills b WHERE b.WO_No = h.WO_No), 0) AS MatAmt,
         IFNULL((SELECT SUM(b.Tot_Amt + b.Mat_Amt) FROM HighriseContracting.RABills b WHERE b.WO_No = h.WO_No), 0) AS total_bill
    FROM wos_list g JOIN HighriseContracting.WO_Header h ON h.WO_No = g.WO_No
   ORDER BY h.WO_No DESC;
END //

-- Work order lines matching the filters (as SP_WEB_GetWOBrowse; the DL pages them): table 0 every line with its task,
-- labour, taxes (TotTax: the line's tax scheme on its amount), status and budget head, table 1 the orders' amounts.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_WEB_GetWODetailBrowse //
CREATE PROCEDURE HighriseContracting.SP_WEB_GetWODetailBrowse(IN FromDate DATETIME, IN ToDate DATETIME, IN Project_id INT, IN Contractor_id INT,
  IN Labour_No INT, IN WO_No INT, IN WOdetail_Status INT, IN Revision INT, IN WOType_Id INT, IN treeId VARCHAR(100))
BEGIN
  DROP TEMPORARY TABLE IF EXISTS wod_lines;
  CREATE TEMPORARY TABLE wod_lines AS
    SELECT d.WODetail_Id, d.WO_No, h.WO_SrNo, d.Revision, IFNULL(t.tasknm, '') AS tasknm, IFNULL(l.Labour_Name, '') AS Labour_Name,
           d.Qty, d.Rate, d.Work_Tax, d.VAT_ON_Per, d.Service_Tax, d.ST_ON_Per,
           ROUND(d.Qty * d.Rate * IFNULL(ts.Tax1_Per + ts.Tax2_Per + ts.Tax3_Per + ts.Tax4_Per + ts.Tax5_Per + ts.Tax6_Per + ts.Tax7_Per + ts.Tax8_Per, 0) / 100, 2) AS TotTax,
           d.WODetail_Status,
           CASE d.WODetail_Status WHEN 0 THEN 'Approved' WHEN 1 THEN 'Cancelled' WHEN 2 THEN 'Un-Approved' WHEN -2 THEN 'Token'
                WHEN 3 THEN 'Completed' WHEN 4 THEN 'Foreclose' ELSE '' END AS Status,
           IFNULL((SELECT MIN(b.WB_Id) FROM SyroTec.Budget_Header b WHERE b.ProjNo = h.Project_Id AND b.TaskNo = d.Task_No), 0) AS BudgetHeadId,
           h.Project_Id, h.Contractor_Id
      FROM HighriseContracting.WO_Detail d
      JOIN HighriseContracting.WO_Header h ON h.WO_No = d.WO_No
      LEFT JOIN SyroTec.Task t ON t.taskno = d.Task_No
      LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_No
      LEFT JOIN HighrisePurchase.Tax_Scheme ts ON ts.Tax_Scheme_Id = d.Tax_Scheme_Id
     WHERE (FromDate IS NULL OR h.Wo_Date >= FromDate) AND (ToDate IS NULL OR h.Wo_Date < ToDate)
       AND (IFNULL(Project_id, 0) = 0 OR h.Project_Id = Project_id)
       AND (IFNULL(Contractor_id, 0) = 0 OR h.Contractor_Id = Contractor_id)
       AND (IFNULL(WO_No, 0) = 0 OR h.WO_No = WO_No)
       AND (IFNULL(WOType_Id, 0) = 0 OR h.WOType_Id = WOType_Id)
       AND (IFNULL(WOdetail_Status, -999) = -999 OR d.WODetail_Status = WOdetail_Status)
       AND (IFNULL(Labour_No, 0) = 0 OR d.Labour_No = Labour_No)
       AND (IFNULL(Revision, 0) = 0 OR d.Revision = Revision)
       AND (IFNULL(treeId, '') = '' OR t.Tree_Id = treeId OR t.Tree_Id LIKE CONCAT(treeId, '.%'));
  SELECT * FROM wod_lines ORDER BY WO_No DESC, WODetail_Id;
  DROP TEMPORARY TABLE IF EXISTS wod_wo;
  CREATE TEMPORARY TABLE wod_wo AS SELECT DISTINCT x.WO_No FROM wod_lines x;
  CALL HighriseContracting.WO_Browse_Summary('wod_wo');
END //

-- A line's status change. Approve (0) only an un-approved line (2); complete (3) and foreclose (4) only an approved
-- one; cancel (1) an un-approved or approved one. A refusal comes back in ErrorMsg and changes nothing.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_WOStatus_Update //
CREATE PROCEDURE HighriseContracting.SP_Web_WOStatus_Update(IN WODetail_Id INT, IN Status INT, IN Remark VARCHAR(1000), IN User_Name VARCHAR(100),
  IN Comp_Name VARCHAR(100), INOUT Token_Id INT, INOUT Transaction_id INT, INOUT ErrorMsg VARCHAR(100))
BEGIN
  DECLARE cur INT DEFAULT (SELECT d.WODetail_Status FROM HighriseContracting.WO_Detail d WHERE d.WODetail_Id = WODetail_Id);
  SET ErrorMsg = '';
  IF cur IS NULL THEN
    SET ErrorMsg = 'Work order line not found.';
  ELSEIF Status = 0 AND cur <> 2 THEN
    SET ErrorMsg = 'Only an un-approved line can be approved.';
  ELSEIF Status IN (3, 4) AND cur <> 0 THEN
    SET ErrorMsg = 'Only an approved line can be completed or foreclosed.';
  ELSEIF Status = 1 AND cur NOT IN (0, 2) THEN
    SET ErrorMsg = 'Only an un-approved or approved line can be cancelled.';
  ELSEIF Status NOT IN (0, 1, 3, 4) THEN
    SET ErrorMsg = 'This status cannot be set here.';
  ELSE
    UPDATE HighriseContracting.WO_Detail d
       SET d.WODetail_Status = Status, d.Status_Remark = Remark, d.Status_User = User_Name, d.Status_Date = NOW(),
           d.Approved_By = IF(Status = 0, User_Name, d.Approved_By), d.Approved_Date = IF(Status = 0, NOW(), d.Approved_Date),
           d.Comp_Name = Comp_Name
     WHERE d.WODetail_Id = WODetail_Id;
  END IF;
END //

-- The approval's work-flow record: a transaction for the order and a new token on its approved lines that have none.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_WODetail_Approve //
CREATE PROCEDURE HighriseContracting.SP_WODetail_Approve(IN User_Name VARCHAR(100), IN WO_NO INT, INOUT Token_Id INT, INOUT Transaction_id INT)
BEGIN
  SET Token_Id = (SELECT IFNULL(MAX(d.Token_Id), 0) + 1 FROM HighriseContracting.WO_Detail d);
  INSERT INTO H2kAdmin.WorkFlow_Transaction (Ref_Type, Ref_Id, Token_Id, User_Name, Trans_Date) VALUES ('WO', WO_NO, Token_Id, User_Name, NOW());
  SET Transaction_id = LAST_INSERT_ID();
  UPDATE HighriseContracting.WO_Detail d SET d.Token_Id = Token_Id WHERE d.WO_No = WO_NO AND d.WODetail_Status = 0 AND d.Token_Id = 0;
END //

-- Title, remark and dates of a work order (the browse's other details).
DROP PROCEDURE IF EXISTS HighriseContracting.Sp_WO_OtherDetail_Update //
CREATE PROCEDURE HighriseContracting.Sp_WO_OtherDetail_Update(IN Wo_no INT, IN Remark VARCHAR(1000), IN Titile VARCHAR(500), IN Wo_Date DATETIME,
  IN ValidTill_Date DATETIME, IN Commencement DATETIME, IN Completion_Date DATETIME, IN UserName VARCHAR(100))
BEGIN
  UPDATE HighriseContracting.WO_Header h SET h.Remark = Remark, h.WO_Title = Titile, h.Wo_Date = Wo_Date, h.ValidTill_Date = ValidTill_Date,
         h.Commencement_Date = Commencement, h.Completion_Date = Completion_Date, h.User_Name = UserName
   WHERE h.WO_No = Wo_no;
END //

-- One summary row of a work order staged for the user's report (the row of the same order replaced).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_Rpt_WOSummary //
CREATE PROCEDURE HighriseContracting.SP_Web_Rpt_WOSummary(IN WOS_ID INT, IN WO_NO INT, IN Project VARCHAR(200), IN ProjID INT, IN ContractNm VARCHAR(200),
  IN ContNo INT, IN LabourAmt DOUBLE, IN Material_mat DOUBLE, IN Labour_Bill DOUBLE, IN Material_Bill DOUBLE, IN Total_DN DOUBLE, IN Total_CN DOUBLE,
  IN Total_Advance DOUBLE, IN Total_Advance_Rec DOUBLE, IN Advance_Balance DOUBLE, IN UserNm VARCHAR(100), IN CompNm VARCHAR(100), IN GUID INT)
BEGIN
  DELETE FROM HighriseContracting.Rpt_WOSummary WHERE Rpt_WOSummary.WO_NO = WO_NO AND Rpt_WOSummary.UserNm <=> UserNm AND Rpt_WOSummary.GUID = GUID;
  INSERT INTO HighriseContracting.Rpt_WOSummary (WOS_ID, WO_NO, Project, ProjID, ContractNm, ContNo, LabourAmt, Material_mat, Labour_Bill,
    Material_Bill, Total_DN, Total_CN, Total_Advance, Total_Advance_Rec, Advance_Balance, UserNm, CompNm, GUID)
  VALUES (IFNULL(WOS_ID, 0), WO_NO, Project, IFNULL(ProjID, 0), ContractNm, IFNULL(ContNo, 0), IFNULL(LabourAmt, 0), IFNULL(Material_mat, 0),
    IFNULL(Labour_Bill, 0), IFNULL(Material_Bill, 0), IFNULL(Total_DN, 0), IFNULL(Total_CN, 0), IFNULL(Total_Advance, 0),
    IFNULL(Total_Advance_Rec, 0), IFNULL(Advance_Balance, 0), UserNm, CompNm, IFNULL(GUID, 0));
END //

-- A work order's position (WOHeader.Refresh reads the seven tables by position, row 0 of each): 0 header, 1 its RA bills
-- (labour billed, retention, service tax provider/receiver, WCT), 2 material billed, 3 ordered amounts (lines cancelled
-- (1) do not count), 4 material amount, 5 variations (none recorded: 0), 6 its approved vouchers not deleted: debit notes
-- (1), credit notes (2), advances (3), advance recoveries (4), retention released (5), debit notes not yet on a bill;
-- no composite material or other securities are recorded (0).
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetWorkOrderDetailsForRABILL //
CREATE PROCEDURE HighriseContracting.sp_web_GetWorkOrderDetailsForRABILL(IN WO_NO INT)
BEGIN
  SELECT h.Max_Advance_Per, h.WOType_Id FROM HighriseContracting.WO_Header h WHERE h.WO_No = WO_NO;
  SELECT IFNULL(SUM(b.Tot_Amt), 0) AS TotAmt, IFNULL(SUM(b.Ret_Amt), 0) AS RetAmt, IFNULL(SUM(b.Service_Tax), 0) AS St_Provider,
         IFNULL(SUM(b.Service_Tax_Receiver), 0) AS St_Receiver, IFNULL(SUM(b.WCT_Amt), 0) AS Work_tax, 0 AS MatComp_Amt
    FROM HighriseContracting.RABills b WHERE b.WO_No = WO_NO;
  SELECT IFNULL(SUM(b.Mat_Amt), 0) AS Amt FROM HighriseContracting.RABills b WHERE b.WO_No = WO_NO;
  SELECT IFNULL(ROUND(SUM(d.Qty * d.Rate), 2), 0) AS LabAmt,
         IFNULL(ROUND(SUM(d.Qty * d.Rate * d.Retaintion / 100), 2), 0) AS RetAmt,
         IFNULL(ROUND(SUM(d.Qty * d.Rate * d.VAT_ON_Per / 100 * d.Work_Tax / 100), 2), 0) AS WTaxAmt,
         IFNULL(ROUND(SUM(d.Qty * d.Rate * d.ST_ON_Per / 100 * d.Service_Tax / 100), 2), 0) AS ServiceTaxAmt,
         IFNULL(ROUND(SUM(IF(d.Revision = 0, d.Original_Qty * d.Rate, 0)), 0), 0) AS OriginalValue,
         IFNULL(ROUND(SUM(d.Qty * d.Rate), 0), 0) AS RevisionValue
    FROM HighriseContracting.WO_Detail d WHERE d.WO_No = WO_NO AND d.WODetail_Status <> 1;
  SELECT IFNULL((SELECT h.Material_Amount FROM HighriseContracting.WO_Header h WHERE h.WO_No = WO_NO), 0) AS MatAmt;
  SELECT 0 AS RateVarAmt, 0 AS QtyVarAmt;
  SELECT IFNULL(SUM(IF(v.CVoucher_Type = 1, v.Amount, 0)), 0) AS DebitNotes, IFNULL(SUM(IF(v.CVoucher_Type = 2, v.Amount, 0)), 0) AS CreditNotes,
         IFNULL(SUM(IF(v.CVoucher_Type = 3, v.Amount, 0)), 0) AS Advance, IFNULL(SUM(IF(v.CVoucher_Type = 4, ABS(v.Amount), 0)), 0) AS AdvanceRecovery,
         IFNULL(SUM(IF(v.CVoucher_Type = 5, ABS(v.Amount), 0)), 0) AS RetentionAmount,
         IFNULL(SUM(IF(v.CVoucher_Type = 1 AND v.RABill_Id = 0, v.Amount, 0)), 0) AS UnbilledDebitNotes, 0 AS OtherSecurities
    FROM HighriseContracting.Cont_Voucher v WHERE v.WO_No = WO_NO AND v.Is_Approved = 1 AND v.Status = 0;
END //

-- Remark headings and lines of a remark type of the organisation.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetRemarkMaster //
CREATE PROCEDURE HighriseContracting.SP_Web_GetRemarkMaster(IN Type INT, IN GUID INT)
BEGIN
  SELECT m.Header_ID, m.Header_Name, m.Parent_Id FROM HighriseContracting.Remark_Master m
   WHERE m.Type = Type AND m.GUID = GUID ORDER BY IF(m.Parent_Id = 0, m.Header_ID, m.Parent_Id), m.Parent_Id <> 0, m.Header_ID;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.SP_RemarkDetail_Delete //
CREATE PROCEDURE HighriseContracting.SP_RemarkDetail_Delete(IN Detail_ID INT, IN User_Name VARCHAR(100), IN Host_name VARCHAR(100))
BEGIN
  DELETE FROM HighriseContracting.Remark_Detail WHERE Remark_Detail.Detail_ID = Detail_ID;
END //

-- A work order's report rows (ViewWOBudgetReport.aspx, FileName WOBrowse with WONo): per task, its released budget and
-- the amount the order's lines (not cancelled) commit; the order's earlier rows replaced.
DROP PROCEDURE IF EXISTS HighriseContracting.Sp_RptWOBudget_Insert //
CREATE PROCEDURE HighriseContracting.Sp_RptWOBudget_Insert(IN WO_NO INT)
BEGIN
  DELETE FROM HighriseContracting.Rpt_WOBudget WHERE Rpt_WOBudget.WO_No = WO_NO;
  INSERT INTO HighriseContracting.Rpt_WOBudget (WO_No, Task_No, Task_Name, Budget_Amount, WO_Amount)
  SELECT d.WO_No, d.Task_No, MAX(IFNULL(t.tasknm, '')),
         IFNULL((SELECT SUM(b.Released_Budget) FROM SyroTec.Budget_Header b WHERE b.TaskNo = d.Task_No), 0),
         ROUND(SUM(d.Qty * d.Rate), 2)
    FROM HighriseContracting.WO_Detail d LEFT JOIN SyroTec.Task t ON t.taskno = d.Task_No
   WHERE d.WO_No = WO_NO AND d.WODetail_Status <> 1
   GROUP BY d.WO_No, d.Task_No;
END //

DELIMITER ;

DELIMITER //

-- ViewWOBudgetReport.aspx (FileName RABill of a bill): the retention of the work order's RA bills up to this bill.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_Get_RABillRate //
CREATE PROCEDURE HighriseContracting.SP_Web_Get_RABillRate(IN RA_BillNo INT, IN WO_No INT)
BEGIN
  SELECT IFNULL(ROUND(SUM(b.Ret_Amt)), 0) FROM HighriseContracting.RABills b WHERE b.WO_No = WO_No AND b.RA_BillNo <= RA_BillNo;
END //

-- The retention released (approved type-5 vouchers, not deleted) on the work order up to the bill's date.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_Get_SumAmtFromDate //
CREATE PROCEDURE HighriseContracting.SP_Web_Get_SumAmtFromDate(IN RA_BillNo INT, IN WO_No INT)
BEGIN
  SELECT IFNULL(ROUND(SUM(ABS(v.Amount))), 0) FROM HighriseContracting.Cont_Voucher v
   WHERE v.WO_No = WO_No AND v.CVoucher_Type = 5 AND v.Is_Approved = 1 AND v.Status = 0
     AND v.CVoucher_Date <= (SELECT b.`Date` FROM HighriseContracting.RABills b WHERE b.RA_BillNo = RA_BillNo);
END //

-- The amount of the work order's RA bills up to this bill.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_Get_TotRABILLAmt //
CREATE PROCEDURE HighriseContracting.SP_Web_Get_TotRABILLAmt(IN RA_BillNo INT, IN WO_No INT)
BEGIN
  SELECT IFNULL(ROUND(SUM(b.Tot_Amt)), 0) FROM HighriseContracting.RABills b WHERE b.WO_No = WO_No AND b.RA_BillNo <= RA_BillNo;
END //

-- Rate and quantity variations of an RA bill (none are recorded: 0).
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetRateVarAmt //
CREATE PROCEDURE HighriseContracting.sp_web_GetRateVarAmt(IN RABill_Id INT)
BEGIN
  SELECT 0 AS RateVarAmt;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetQtyVarAmt //
CREATE PROCEDURE HighriseContracting.sp_web_GetQtyVarAmt(IN RABill_Id INT)
BEGIN
  SELECT 0 AS QtyVarAmt;
END //

-- The Advance report's figures of an advance voucher: for its work order (WO) and its project (P), the ordered value
-- (lines not cancelled plus material), the balance left after RA bills, the advances given (not deleted) and the
-- advance balance after recoveries (type 4).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_Get_ContVoucherDetailsForReport //
CREATE PROCEDURE HighriseContracting.SP_Web_Get_ContVoucherDetailsForReport(IN ContVoucher_id INT)
BEGIN
  DECLARE wo INT DEFAULT 0;
  DECLARE proj INT DEFAULT 0;
  DECLARE woTot, pTot, woBill, pBill, woAdv, pAdv, woRec, pRec DOUBLE DEFAULT 0;
  SELECT v.WO_No, v.Proj_no INTO wo, proj FROM HighriseContracting.Cont_Voucher v WHERE v.CVoucher_Id = ContVoucher_id;
  SELECT IFNULL(SUM(IF(x.WO_No = wo, x.Amt, 0)), 0), IFNULL(SUM(x.Amt), 0) INTO woTot, pTot
    FROM (SELECT h.WO_No, h.Material_Amount + IFNULL((SELECT SUM(d.Qty * d.Rate) FROM HighriseContracting.WO_Detail d
                 WHERE d.WO_No = h.WO_No AND d.WODetail_Status <> 1), 0) AS Amt
            FROM HighriseContracting.WO_Header h WHERE h.Project_Id = proj) x;
  SELECT IFNULL(SUM(IF(b.WO_No = wo, b.Tot_Amt + b.Mat_Amt, 0)), 0), IFNULL(SUM(b.Tot_Amt + b.Mat_Amt), 0) INTO woBill, pBill
    FROM HighriseContracting.RABills b WHERE b.Proj_No = proj;
  SELECT IFNULL(SUM(IF(v.WO_No = wo AND v.CVoucher_Type = 3, v.Amount, 0)), 0), IFNULL(SUM(IF(v.CVoucher_Type = 3, v.Amount, 0)), 0),
         IFNULL(SUM(IF(v.WO_No = wo AND v.CVoucher_Type = 4, ABS(v.Amount), 0)), 0), IFNULL(SUM(IF(v.CVoucher_Type = 4, ABS(v.Amount), 0)), 0)
    INTO woAdv, pAdv, woRec, pRec
    FROM HighriseContracting.Cont_Voucher v WHERE v.Proj_no = proj AND v.Status = 0;
  SELECT ROUND(woTot, 2) AS WOTot, ROUND(pTot, 2) AS PTot, ROUND(woTot - woBill, 2) AS WOBal, ROUND(pTot - pBill, 2) AS PBal,
         ROUND(woAdv, 2) AS WoCompl, ROUND(pAdv, 2) AS PCompl, ROUND(woAdv - woRec, 2) AS WOAdvBal, ROUND(pAdv - pRec, 2) AS PAdvBal;
END //

-- ViewWOBudgetReport.aspx (FileName LabourControlReport): drops the user's staged labour control rows ...
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_Delete_Labour //
CREATE PROCEDURE HighriseContracting.SP_Web_Delete_Labour(IN User_Name VARCHAR(100), IN Comp_Name VARCHAR(100))
BEGIN
  DELETE FROM HighriseContracting.Rpt_LabourControl WHERE Rpt_LabourControl.User_Name <=> User_Name AND Rpt_LabourControl.Comp_Name <=> Comp_Name;
END //

-- ... and stages one row: a labour item of a project with its lead times.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_Insert_RptLabourDetails //
CREATE PROCEDURE HighriseContracting.SP_Web_Insert_RptLabourDetails(IN projNo INT, IN ProjNm VARCHAR(200), IN Labour_NO INT, IN Labour_Name VARCHAR(200),
  IN LEADTIME INT, IN POLeadTime INT, IN GetUsrName VARCHAR(100), IN GetCompName VARCHAR(100), IN GUID INT)
BEGIN
  INSERT INTO HighriseContracting.Rpt_LabourControl (ProjNo, ProjNm, Labour_No, Labour_Name, LeadTime, POLeadTime, User_Name, Comp_Name, GUID)
  VALUES (IFNULL(projNo, 0), ProjNm, IFNULL(Labour_NO, 0), Labour_Name, IFNULL(LEADTIME, 0), IFNULL(POLeadTime, 0), GetUsrName, GetCompName, IFNULL(GUID, 0));
END //

-- ViewWOBudgetReport.aspx (FileName QuotationComparison): stages the lines of a quotation comparison (its earlier rows
-- replaced) with the contractor, labour and the quoted rate of the quotation line.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_GetQuotationCompareDetails_QuotIDWisePrint //
CREATE PROCEDURE HighriseContracting.SP_GetQuotationCompareDetails_QuotIDWisePrint(IN QuotComp_Id INT)
BEGIN
  DELETE FROM HighriseContracting.TempQotationComparison WHERE TempQotationComparison.QuotComp_Id = QuotComp_Id;
  INSERT INTO HighriseContracting.TempQotationComparison (QuotComp_Id, QuotCompDetail_ID, Proj_Id, Compare_date, Contractor_Id, Contractor_Name,
    Labour_Id, Labour_Name, Comparison_Qty, Rate, Amount, Est_Amt, Status)
  SELECT h.QuotComp_Id, d.QuotCompDetail_ID, h.Proj_Id, h.Compare_date, d.Contractor_Id, c.contnm, d.Labour_Id, l.Labour_Name, d.Comparison_Qty,
         IFNULL(q.Rate, 0), ROUND(d.Comparison_Qty * IFNULL(q.Rate, 0), 3), d.Est_Amt, d.Status
    FROM HighriseContracting.QuotComp_Header h JOIN HighriseContracting.QuotComp_Detail d ON d.QuotComp_Id = h.QuotComp_Id
    LEFT JOIN HighriseContracting.Cont_Quotation_Detail q ON q.QuotationDetail_ID = d.QuotDetail_Id
    LEFT JOIN HighriseContracting.Contractor c ON c.contno = d.Contractor_Id
    LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_Id
   WHERE h.QuotComp_Id = QuotComp_Id;
END //

DELIMITER ;

DELIMITER //

-- workorderbrowse.aspx material details of a work order line: the materials (ID, Text) set on the line
-- (IsMaterialForEntireWO 2) or on its whole work order (1).
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetMaterialsForWOBrowseMaterialDetails //
CREATE PROCEDURE HighriseContracting.sp_web_GetMaterialsForWOBrowseMaterialDetails(IN WoDetail_Id INT, IN IsMaterialForEntireWO INT)
BEGIN
  SELECT DISTINCT m.Mat_No AS ID, t.Material_Name AS Text
    FROM HighriseContracting.WO_Detail d JOIN HighriseContracting.WO_Material m ON m.WO_No = d.WO_No
    JOIN SyroTec.Material t ON t.Mat_No = m.Mat_No
   WHERE d.WODetail_Id = WoDetail_Id AND m.WODetail_Id = IF(IsMaterialForEntireWO = 1, 0, d.WODetail_Id)
   ORDER BY t.Material_Name;
END //

-- The material terms of the line (or its whole work order), filtered by material and each type (0: any).
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetMaterialDetailsBrowseForWOBrowse //
CREATE PROCEDURE HighriseContracting.sp_web_GetMaterialDetailsBrowseForWOBrowse(IN Mat_No INT, IN WODetail_ID INT, IN supply_Type INT, IN Rate_Type INT,
  IN Debit_Type INT, IN DebitRate_Type INT, IN MatBill_From INT, IN IsMaterialForEntireWO INT)
BEGIN
  SELECT t.Material_Name, m.Supply_Type, m.Rate_Type, m.Debit_Type, m.DebitRate_Type, m.MatBill_From, m.Qty, m.Rate
    FROM HighriseContracting.WO_Detail d JOIN HighriseContracting.WO_Material m ON m.WO_No = d.WO_No
    JOIN SyroTec.Material t ON t.Mat_No = m.Mat_No
   WHERE d.WODetail_Id = WODetail_ID AND m.WODetail_Id = IF(IsMaterialForEntireWO = 1, 0, d.WODetail_Id)
     AND (IFNULL(Mat_No, 0) = 0 OR m.Mat_No = Mat_No) AND (IFNULL(supply_Type, 0) = 0 OR m.Supply_Type = supply_Type)
     AND (IFNULL(Rate_Type, 0) = 0 OR m.Rate_Type = Rate_Type) AND (IFNULL(Debit_Type, 0) = 0 OR m.Debit_Type = Debit_Type)
     AND (IFNULL(DebitRate_Type, 0) = 0 OR m.DebitRate_Type = DebitRate_Type) AND (IFNULL(MatBill_From, 0) = 0 OR m.MatBill_From = MatBill_From)
   ORDER BY t.Material_Name;
END //

DELIMITER ;

-- Work completion
USE HighriseContracting;
-- Work completion (WorkCompletionBrowse.aspx, measurementbook.ascx).
DELIMITER //

-- Kinds of debit and credit notes (seed).
INSERT IGNORE INTO HighriseContracting.DrCr_Type (DrCrType_Id, DrCr_Type, Option_Id) VALUES
  (1, 'Material recovery', 1), (2, 'Penalty', 1), (3, 'Other contractor claim', 1),
  (4, 'Extra work', 2), (5, 'Rate difference', 2) //

-- WCBrowseDL.GetWCBrowse: completions of the organisation's work orders, filtered; Approved 0 all / 1 approved /
-- 2 unapproved; Billed 0 unbilled / 1 billed / 2 all; T0 one page (the BL adds Amount and StatusName), T1 the total.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetWorkCompletionBrowse //
CREATE PROCEDURE HighriseContracting.SP_Web_GetWorkCompletionBrowse(IN ProjNo INT, IN LabourNo INT, IN ContractorId INT,
  IN WONO INT, IN WoRevNo INT, IN SuppId INT, IN Approved INT, IN Billed INT, IN FromDate DATETIME, IN ToDate DATETIME,
  IN PageIndex INT, IN PageSize INT, IN GUID INT)
BEGIN
  DECLARE skipRows INT DEFAULT GREATEST(IFNULL(PageIndex, 0), 0) * IFNULL(PageSize, 10);
  DROP TEMPORARY TABLE IF EXISTS wc_page;
  CREATE TEMPORARY TABLE wc_page AS
  SELECT w.WC_Id, w.WC_Date, h.WO_No, h.WO_SrNo, d.WODetail_Id, w.PS_Id, IFNULL(s.PS_Description, '') AS PS_Description,
         IFNULL(s.PS_Percent, 0) AS Ps_Percent, l.Labour_Name, IFNULL(c.contnm, '') AS Contractor, w.Exec_by,
         d.Rate, d.Qty AS WO_Qty, w.Qty_Completed AS Qty_completed,
         ROUND(d.Rate * IFNULL(s.PS_Percent, 0) / 100 * (SELECT IFNULL(SUM(x.Qty_Completed), 0) FROM HighriseContracting.Work_Completion x WHERE x.PS_Id = w.PS_Id) / NULLIF(d.Qty, 0), 4) AS Part_Rate,
         d.Qty - (SELECT IFNULL(SUM(x.Qty_Completed), 0) FROM HighriseContracting.Work_Completion x WHERE x.PS_Id = w.PS_Id) AS Balanced_Qty,
         w.Status AS status,
         w.RABill_Id, CASE WHEN w.RABill_Id > 0 THEN CAST(w.RABill_Id AS CHAR) ELSE '' END AS RABill_SrNo, IFNULL(w.Remark, '') AS Remark
  FROM HighriseContracting.Work_Completion w
  JOIN HighriseContracting.WO_Detail d ON d.WODetail_Id = w.WODetail_Id
  JOIN HighriseContracting.WO_Header h ON h.WO_No = d.WO_No
  JOIN SyroTec.Project p ON p.Projno = h.Project_Id
  LEFT JOIN HighriseContracting.Payment_Schedule s ON s.PS_Id = w.PS_Id
  LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_No
  LEFT JOIN HighriseContracting.Contractor c ON c.contno = h.Contractor_Id
  WHERE p.GUID = GUID
    AND (IFNULL(ProjNo, 0) = 0 OR h.Project_Id = ProjNo)
    AND (IFNULL(LabourNo, 0) = 0 OR d.Labour_No = LabourNo)
    AND (IFNULL(ContractorId, 0) = 0 OR h.Contractor_Id = ContractorId)
    AND (IFNULL(WONO, 0) = 0 OR h.WO_No = WONO)
    AND (IFNULL(WoRevNo, 0) = 0 OR d.Revision <= WoRevNo)
    AND (IFNULL(SuppId, 0) = 0 OR w.Exec_by = SuppId)
    AND (IFNULL(Approved, 0) = 0 OR (Approved = 1 AND w.Status = 1) OR (Approved = 2 AND w.Status <> 1))
    AND (IFNULL(Billed, 2) = 2 OR (Billed = 1 AND w.RABill_Id > 0) OR (Billed = 0 AND w.RABill_Id = 0))
    AND (FromDate IS NULL OR w.WC_Date >= DATE(FromDate))
    AND (ToDate IS NULL OR w.WC_Date < DATE(ToDate) + INTERVAL 1 DAY);
  SELECT * FROM wc_page ORDER BY WC_Date DESC, WC_Id DESC LIMIT skipRows, PageSize;
  SELECT COUNT(*) AS Total FROM wc_page;
  DROP TEMPORARY TABLE wc_page;
END //

-- WCBrowseDL.CheckRaBillIdToCheckWorkCompletion: the RA bill that took the completion (0: none); always one row.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_Web_GetRaBillIdToCheckWorkCompletion //
CREATE PROCEDURE HighriseContracting.sp_Web_GetRaBillIdToCheckWorkCompletion(IN wc_id INT)
BEGIN
  SELECT IFNULL((SELECT w.RABill_Id FROM HighriseContracting.Work_Completion w WHERE w.WC_Id = wc_id), 0) AS rabill_id;
END //

-- WCBrowseDL.GetUserRightsToApproveWC: a row when the user's role holds the approve right (process 126 of right type 14).
DROP PROCEDURE IF EXISTS HighriseContracting.Sp_Web_GetUserRightsToApproveWC //
CREATE PROCEDURE HighriseContracting.Sp_Web_GetUserRightsToApproveWC(IN Username VARCHAR(256))
BEGIN
  SELECT u.UserName, r.RightValue
  FROM AdminTool.aspnet_Users u
  JOIN AdminTool.aspnet_UsersInRoles ur ON ur.UserId = u.UserId
  JOIN AdminTool.User_Rights r ON r.RoleId = ur.RoleId
  WHERE u.UserName = Username AND r.RightType = 14 AND r.RightId = 126 AND r.RightValue <> 0;
END //

-- WCBrowseDL.WCApprove
DROP PROCEDURE IF EXISTS HighriseContracting.Sp_Web_WC_Approve //
CREATE PROCEDURE HighriseContracting.Sp_Web_WC_Approve(IN Wc_id INT)
BEGIN
  UPDATE HighriseContracting.Work_Completion w SET w.Status = 1 WHERE w.WC_Id = Wc_id;
END //

-- WCBrowseDL.WorkCompDelete: removes a completion not taken by an RA bill, with its measurements; the caller reads the
-- affected-row count of the completion's delete.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_Web_WorkComp_Delete //
CREATE PROCEDURE HighriseContracting.sp_Web_WorkComp_Delete(IN wc_id INT, IN UserName VARCHAR(100))
BEGIN
  DELETE m FROM HighriseContracting.Measurement_Book m JOIN HighriseContracting.Work_Completion w ON w.WC_Id = m.WC_Id
   WHERE m.WC_Id = wc_id AND w.RABill_Id = 0;
  DELETE w FROM HighriseContracting.Work_Completion w WHERE w.WC_Id = wc_id AND w.RABill_Id = 0;
END //

-- WCBrowseDL.PSInsertUpdate: sets a payment stage's percent (PS_Id > 0) or adds a stage to the line (PS_Id 0).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_PS_InsertUpdate //
CREATE PROCEDURE HighriseContracting.SP_Web_PS_InsertUpdate(IN PS_Id INT, IN PS_Description VARCHAR(500), IN PS_Percent DOUBLE, IN WoDetail_Id INT)
BEGIN
  IF IFNULL(PS_Id, 0) > 0 THEN
    UPDATE HighriseContracting.Payment_Schedule s
       SET s.PS_Percent = PS_Percent, s.PS_Description = IF(IFNULL(PS_Description, '') = '', s.PS_Description, PS_Description)
     WHERE s.PS_Id = PS_Id;
  ELSE
    INSERT INTO HighriseContracting.Payment_Schedule (WoDetail_Id, PS_Description, PS_Percent) VALUES (WoDetail_Id, IFNULL(PS_Description, ''), PS_Percent);
  END IF;
END //

-- WorkCompletionBrowseDL.GetDrCrType: kinds of debit (1) or credit (2) notes; column 1 is the name.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_HC_DrCrType //
CREATE PROCEDURE HighriseContracting.SP_Web_HC_DrCrType(IN Option_Id INT)
BEGIN
  SELECT t.DrCrType_Id, t.DrCr_Type FROM HighriseContracting.DrCr_Type t WHERE t.Option_Id = Option_Id ORDER BY t.DrCrType_Id;
END //

-- WorkCompletionBrowseDL.GetWorkCompletionBrowse: the debit (CV_Type 1) or credit (2) notes raised on a completion.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_HC_WorkCompletionBrowse //
CREATE PROCEDURE HighriseContracting.SP_Web_HC_WorkCompletionBrowse(IN WC_Id INT, IN CV_Type INT)
BEGIN
  SELECT v.CVoucher_Id, v.CVoucher_No, v.CVoucher_Date, v.DrCrType_Id, v.Amount, v.Narration, v.Remark, v.Is_Approved, v.WC_Id
  FROM HighriseContracting.Cont_Voucher v WHERE v.WC_Id = WC_Id AND v.CVoucher_Type = CV_Type ORDER BY v.CVoucher_Id;
END //

-- WorkCompletionBrowseDL.GetWoSrNoDetails: the work order number of a completion; always one row.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_HC_WoSrNoDetails //
CREATE PROCEDURE HighriseContracting.SP_Web_HC_WoSrNoDetails(IN WC_Id INT)
BEGIN
  SELECT IFNULL((SELECT h.WO_SrNo FROM HighriseContracting.Work_Completion w JOIN HighriseContracting.WO_Detail d ON d.WODetail_Id = w.WODetail_Id
                 JOIN HighriseContracting.WO_Header h ON h.WO_No = d.WO_No WHERE w.WC_Id = WC_Id), '') AS WO_SrNo;
END //

-- Contractor voucher insert (CVoucher_Id 0) or update; numbers vouchers per project and kind; returns the id and number.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_ContVoucher_InsertAuthority //
CREATE PROCEDURE HighriseContracting.SP_Web_ContVoucher_InsertAuthority(INOUT CVoucher_Id INT, IN CVoucher_Type INT,
  IN CVoucher_Date DATETIME, IN Cont_No INT, INOUT CVoucher_No VARCHAR(100), IN Amount DOUBLE, IN Narration VARCHAR(1000),
  IN WO_No INT, IN Is_Approved INT, IN Voucher_No INT, IN Remark VARCHAR(1000), IN ProjNo INT, IN UserNm VARCHAR(100),
  IN ExecBy INT, IN DrCrType INT, IN Ref_Id INT, IN Bank_Acc_No INT, IN raBill_id INT, IN WC_Id INT)
BEGIN
  IF IFNULL(CVoucher_Id, 0) = 0 THEN
    SET CVoucher_No = CAST((SELECT COUNT(*) + 1 FROM HighriseContracting.Cont_Voucher v WHERE v.Proj_no = IFNULL(ProjNo, 0) AND v.CVoucher_Type = CVoucher_Type) AS CHAR);
    INSERT INTO HighriseContracting.Cont_Voucher (CVoucher_Type, CVoucher_Date, Cont_No, CVoucher_No, Amount, Narration, WO_No,
      Is_Approved, Voucher_No, Remark, RABill_Id, Proj_no, User_Name, Executed_By, DrCrType_Id, Bank_Acc_No, Ref_Id, WC_Id)
    VALUES (CVoucher_Type, CVoucher_Date, IFNULL(Cont_No, 0), CVoucher_No, IFNULL(Amount, 0), Narration, IFNULL(WO_No, 0),
      IFNULL(Is_Approved, 0), IFNULL(Voucher_No, 0), Remark, IFNULL(raBill_id, 0), IFNULL(ProjNo, 0), UserNm, IFNULL(ExecBy, 0),
      IFNULL(DrCrType, 0), IFNULL(Bank_Acc_No, 0), IFNULL(Ref_Id, 0), IFNULL(WC_Id, 0));
    SET CVoucher_Id = LAST_INSERT_ID();
  ELSE
    UPDATE HighriseContracting.Cont_Voucher v SET v.CVoucher_Date = CVoucher_Date, v.Cont_No = IFNULL(Cont_No, 0), v.Amount = IFNULL(Amount, 0),
      v.Narration = Narration, v.WO_No = IFNULL(WO_No, 0), v.Remark = Remark, v.Proj_no = IFNULL(ProjNo, 0), v.User_Name = UserNm,
      v.Executed_By = IFNULL(ExecBy, 0), v.DrCrType_Id = IFNULL(DrCrType, 0), v.Bank_Acc_No = IFNULL(Bank_Acc_No, 0),
      v.Ref_Id = IFNULL(Ref_Id, 0), v.RABill_Id = IFNULL(raBill_id, 0), v.WC_Id = IFNULL(WC_Id, 0)
     WHERE v.CVoucher_Id = CVoucher_Id;
    SET CVoucher_No = (SELECT v.CVoucher_No FROM HighriseContracting.Cont_Voucher v WHERE v.CVoucher_Id = CVoucher_Id);
  END IF;
END //

-- A voucher's amount on a work order line: updates the voucher's line for that WO line and reference, else adds it.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_CVDetail_InsertUpdate //
CREATE PROCEDURE HighriseContracting.SP_CVDetail_InsertUpdate(IN CV_Id INT, IN WODetail_Id INT, IN Amount DOUBLE, IN Ref_Id INT,
  IN WC_Id INT, IN Tax_Scheme_Id INT, IN HSNSAC_Code VARCHAR(50))
BEGIN
  IF EXISTS (SELECT 1 FROM HighriseContracting.CV_Detail c WHERE c.CV_Id = CV_Id AND c.WODetail_Id = WODetail_Id AND c.Ref_Id = IFNULL(Ref_Id, 0)) THEN
    UPDATE HighriseContracting.CV_Detail c SET c.Amount = IFNULL(Amount, 0), c.WC_Id = IFNULL(WC_Id, c.WC_Id),
      c.Tax_Scheme_Id = IFNULL(Tax_Scheme_Id, c.Tax_Scheme_Id), c.HSNSAC_Code = IFNULL(HSNSAC_Code, c.HSNSAC_Code)
     WHERE c.CV_Id = CV_Id AND c.WODetail_Id = WODetail_Id AND c.Ref_Id = IFNULL(Ref_Id, 0);
  ELSE
    INSERT INTO HighriseContracting.CV_Detail (CV_Id, WODetail_Id, Amount, Ref_Id, WC_Id, Tax_Scheme_Id, HSNSAC_Code)
    VALUES (CV_Id, WODetail_Id, IFNULL(Amount, 0), IFNULL(Ref_Id, 0), IFNULL(WC_Id, 0), IFNULL(Tax_Scheme_Id, 0), HSNSAC_Code);
  END IF;
END //

-- SearchDL.GetWorkOrderListFromWODetailUC: the organisation's work orders having a line for the labour item, of a
-- project and contractor, whose number contains Wo_No (Id, Name for the pickers).
DROP PROCEDURE IF EXISTS HighriseContracting.Sp_Web_GetWorkOrderListFromWODetail //
CREATE PROCEDURE HighriseContracting.Sp_Web_GetWorkOrderListFromWODetail(IN Contractor_Id INT, IN Wo_No VARCHAR(100), IN ProjectId INT, IN LabourNo INT, IN GUID INT)
BEGIN
  SELECT DISTINCT h.WO_No AS Id, h.WO_SrNo AS Name, h.WO_No, h.WO_SrNo, h.Last_Revision
  FROM HighriseContracting.WO_Header h
  JOIN SyroTec.Project p ON p.Projno = h.Project_Id
  JOIN HighriseContracting.WO_Detail d ON d.WO_No = h.WO_No
  WHERE p.GUID = GUID AND (IFNULL(ProjectId, 0) = 0 OR h.Project_Id = ProjectId)
    AND (IFNULL(Contractor_Id, 0) = 0 OR h.Contractor_Id = Contractor_Id)
    AND (IFNULL(LabourNo, 0) = 0 OR d.Labour_No = LabourNo)
    AND (IFNULL(Wo_No, '') = '' OR h.WO_SrNo LIKE CONCAT('%', Wo_No, '%'))
  ORDER BY h.WO_No;
END //

-- WorkCompletionDL.GetTaskNameAndLabourNameForMB: task name, then the labour item's name and unit (read by position).
DROP PROCEDURE IF EXISTS HighriseContracting.sp_Web_GetTaskNameAndLabourNameForMB //
CREATE PROCEDURE HighriseContracting.sp_Web_GetTaskNameAndLabourNameForMB(IN woDetailId INT)
BEGIN
  SELECT IFNULL(t.tasknm, '') AS TaskName, IFNULL(l.Labour_Name, '') AS Labour_Name,
         IFNULL(CONCAT(' (', NULLIF(u.Unit_Name, ''), ')'), '') AS Unit
  FROM HighriseContracting.WO_Detail d
  LEFT JOIN SyroTec.Task t ON t.taskno = d.Task_No
  LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_No
  LEFT JOIN SyroTec.Unit u ON u.Unit_No = l.Unit_No
  WHERE d.WODetail_Id = woDetailId;
END //

-- WorkCompletionDL.GetTaskMeasurements: the measurement lines saved for a completion (the control's grid columns).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetWorkCompletionMeasurementBook //
CREATE PROCEDURE HighriseContracting.SP_Web_GetWorkCompletionMeasurementBook(IN WC_Id INT)
BEGIN
  SELECT m.WC_Id AS WCRowID, m.Description, m.Number, m.Length, m.Breadth, m.Depth, m.Qty, IFNULL(m.Remark, '') AS Remark, m.MB_Id
  FROM HighriseContracting.Measurement_Book m WHERE m.WC_Id = WC_Id ORDER BY m.MB_Id;
END //

-- WorkCompletionDL.SaveMeasurements: adds a measurement line (MB_Id 0) or replaces one.
DROP PROCEDURE IF EXISTS HighriseContracting.Sp_Web_MBRecord_Insert //
CREATE PROCEDURE HighriseContracting.Sp_Web_MBRecord_Insert(IN MB_Id INT, IN WC_Id INT, IN Description VARCHAR(1000), IN Number DOUBLE,
  IN Length DOUBLE, IN Breadth DOUBLE, IN Depth DOUBLE, IN Qty DOUBLE, IN Remark VARCHAR(1000), IN Status INT)
BEGIN
  IF IFNULL(MB_Id, 0) = 0 THEN
    INSERT INTO HighriseContracting.Measurement_Book (WC_Id, Description, Number, Length, Breadth, Depth, Qty, Remark, Status)
    VALUES (WC_Id, Description, IFNULL(Number, 0), IFNULL(Length, 0), IFNULL(Breadth, 0), IFNULL(Depth, 0), IFNULL(Qty, 0), Remark, IFNULL(Status, 0));
  ELSE
    UPDATE HighriseContracting.Measurement_Book m SET m.WC_Id = WC_Id, m.Description = Description, m.Number = IFNULL(Number, 0),
      m.Length = IFNULL(Length, 0), m.Breadth = IFNULL(Breadth, 0), m.Depth = IFNULL(Depth, 0), m.Qty = IFNULL(Qty, 0),
      m.Remark = Remark, m.Status = IFNULL(Status, 0)
     WHERE m.MB_Id = MB_Id;
  END IF;
END //

-- WorkCompletionDL.WorkcompInsertUpdate: adds a completion (WC_Id 0) or replaces one; returns its id.
DROP PROCEDURE IF EXISTS HighriseContracting.Sp_Web_WorkComp_InsertUpdate //
CREATE PROCEDURE HighriseContracting.Sp_Web_WorkComp_InsertUpdate(INOUT WC_Id INT, IN WODetail_Id INT, IN PS_Id INT, IN WC_Date DATETIME,
  IN Qty_Completed DOUBLE, IN Remark VARCHAR(1000), IN RABill_Id INT, IN Connectivity_Id INT, IN L DOUBLE, IN B DOUBLE, IN H DOUBLE, IN Exec_by INT)
BEGIN
  IF IFNULL(WC_Id, 0) = 0 THEN
    INSERT INTO HighriseContracting.Work_Completion (WODetail_Id, PS_Id, WC_Date, Qty_Completed, Remark, RABill_Id, Connectivity_Id, L, B, H, Exec_by)
    VALUES (WODetail_Id, PS_Id, WC_Date, IFNULL(Qty_Completed, 0), Remark, IFNULL(RABill_Id, 0), IFNULL(Connectivity_Id, 0),
            IFNULL(L, 0), IFNULL(B, 0), IFNULL(H, 0), IFNULL(Exec_by, 0));
    SET WC_Id = LAST_INSERT_ID();
  ELSE
    UPDATE HighriseContracting.Work_Completion w SET w.WODetail_Id = WODetail_Id, w.PS_Id = PS_Id, w.WC_Date = WC_Date,
      w.Qty_Completed = IFNULL(Qty_Completed, 0), w.Remark = Remark, w.RABill_Id = IFNULL(RABill_Id, 0),
      w.Connectivity_Id = IFNULL(Connectivity_Id, 0), w.L = IFNULL(L, 0), w.B = IFNULL(B, 0), w.H = IFNULL(H, 0), w.Exec_by = IFNULL(Exec_by, 0)
     WHERE w.WC_Id = WC_Id;
  END IF;
END //

DELIMITER ;

-- RA bills
USE HighriseContracting;
-- RA bills: generate, approve, browse: procedures, columns and seeds the jobs of RABillGeneration.aspx,
-- RABillApprove.aspx and RABillBrowse.aspx reach.

-- The tax amounts (T1..T8 of the line's tax scheme) and other amount an RA bill puts on a work completion.
ALTER TABLE HighriseContracting.Work_Completion ADD COLUMN IF NOT EXISTS T1_Amt DOUBLE NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS T2_Amt DOUBLE NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS T3_Amt DOUBLE NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS T4_Amt DOUBLE NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS T5_Amt DOUBLE NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS T6_Amt DOUBLE NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS T7_Amt DOUBLE NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS T8_Amt DOUBLE NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS Other_Amt DOUBLE NOT NULL DEFAULT 0;

DELIMITER //

-- The work completions of an RA bill with what the approve page computes on: rate, stage %, previous quantity,
-- retention and tax rates of the line, the tax scheme's heads and amounts (provider / receiver share).
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetRABillDetails //
CREATE PROCEDURE HighriseContracting.sp_web_GetRABillDetails(IN rabill_id INT, IN Proj_no INT, IN WO_No INT, IN GUID INT)
BEGIN
  SELECT w.WC_Id, h.Contractor_Id AS contno, h.WO_SrNo, l.Labour_Name, t.tasknm, p.PS_Description, p.PS_Percent AS Ps_Percent,
         w.Qty_Completed AS Qty_completed, d.Rate, d.Retaintion, d.Service_Tax, d.ST_ON_Per AS ST_On_Per, d.VAT_ON_Per AS VAT_On_Per,
         d.Work_Tax AS Work_tax, w.Other_Amt,
         (SELECT IFNULL(SUM(x.Qty_Completed), 0) FROM HighriseContracting.Work_Completion x
           WHERE x.WODetail_Id = w.WODetail_Id AND x.PS_Id = w.PS_Id AND x.RABill_Id > 0 AND x.RABill_Id < w.RABill_Id) AS PQTY,
         IFNULL(st.ServiceProvider_Contribution, 100) AS Per_Provider, IFNULL(st.ServiceReceiver_Contribution, 0) AS Per_Receiver,
         IFNULL(s.Tax_Scheme_Name, '') AS Tax_Scheme_Name,
         s.TaxHeadName1 AS T1_Name, s.TaxHeadName2 AS T2_Name, s.TaxHeadName3 AS T3_Name, s.TaxHeadName4 AS T4_Name,
         s.TaxHeadName5 AS T5_Name, s.TaxHeadName6 AS T6_Name, s.TaxHeadName7 AS T7_Name, s.TaxHeadName8 AS T8_Name,
         w.T1_Amt, w.T2_Amt, w.T3_Amt, w.T4_Amt, w.T5_Amt, w.T6_Amt, w.T7_Amt, w.T8_Amt,
         w.T1_Amt * (1 - IFNULL(s.Receiver_Per, 0) / 100) AS ProviderT1_Amt, w.T2_Amt * (1 - IFNULL(s.Receiver_Per, 0) / 100) AS ProviderT2_Amt, w.T3_Amt * (1 - IFNULL(s.Receiver_Per, 0) / 100) AS ProviderT3_Amt,
         w.T4_Amt * (1 - IFNULL(s.Receiver_Per, 0) / 100) AS ProviderT4_Amt, w.T5_Amt * (1 - IFNULL(s.Receiver_Per, 0) / 100) AS ProviderT5_Amt, w.T6_Amt * (1 - IFNULL(s.Receiver_Per, 0) / 100) AS ProviderT6_Amt,
         w.T7_Amt * (1 - IFNULL(s.Receiver_Per, 0) / 100) AS ProviderT7_Amt, w.T8_Amt * (1 - IFNULL(s.Receiver_Per, 0) / 100) AS ProviderT8_Amt,
         w.T1_Amt * IFNULL(s.Receiver_Per, 0) / 100 AS ReceiverT1_Amt, w.T2_Amt * IFNULL(s.Receiver_Per, 0) / 100 AS ReceiverT2_Amt, w.T3_Amt * IFNULL(s.Receiver_Per, 0) / 100 AS ReceiverT3_Amt,
         w.T4_Amt * IFNULL(s.Receiver_Per, 0) / 100 AS ReceiverT4_Amt, w.T5_Amt * IFNULL(s.Receiver_Per, 0) / 100 AS ReceiverT5_Amt, w.T6_Amt * IFNULL(s.Receiver_Per, 0) / 100 AS ReceiverT6_Amt,
         w.T7_Amt * IFNULL(s.Receiver_Per, 0) / 100 AS ReceiverT7_Amt, w.T8_Amt * IFNULL(s.Receiver_Per, 0) / 100 AS ReceiverT8_Amt,
         (w.T1_Amt + w.T2_Amt + w.T3_Amt + w.T4_Amt + w.T5_Amt + w.T6_Amt + w.T7_Amt + w.T8_Amt) * (1 - IFNULL(s.Receiver_Per, 0) / 100) AS Total_Tax
    FROM HighriseContracting.Work_Completion w
    JOIN HighriseContracting.WO_Detail d ON d.WODetail_Id = w.WODetail_Id
    JOIN HighriseContracting.WO_Header h ON h.WO_No = d.WO_No
    LEFT JOIN HighriseContracting.Payment_Schedule p ON p.PS_Id = w.PS_Id
    LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_No
    LEFT JOIN SyroTec.Task t ON t.taskno = d.Task_No
    LEFT JOIN HighriseContracting.ServiceTax_Scheme st ON st.ServiceTax_Scheme_ID = h.ServiceTax_Scheme_ID
    LEFT JOIN HighrisePurchase.Tax_Scheme s ON s.Tax_Scheme_Id = d.Tax_Scheme_Id
   WHERE w.RABill_Id = rabill_id AND (IFNULL(WO_No, 0) = 0 OR h.WO_No = WO_No)
   ORDER BY w.WC_Id;
END //

DELIMITER ;

DELIMITER //

-- RA bills of a project (and work order when given) for the approve page's list; PendingOnly: unapproved only.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetWONOAndRABillNO //
CREATE PROCEDURE HighriseContracting.sp_web_GetWONOAndRABillNO(IN proj_no INT, IN wo_no INT, IN PendingOnly INT)
BEGIN
  SELECT b.RA_BillNo, b.RABill_SrNo, b.WO_No, h.WO_SrNo, b.Is_Approved
    FROM HighriseContracting.RABills b JOIN HighriseContracting.WO_Header h ON h.WO_No = b.WO_No
   WHERE b.Proj_No = proj_no AND (IFNULL(wo_no, 0) = 0 OR b.WO_No = wo_no) AND (IFNULL(PendingOnly, 0) = 0 OR b.Is_Approved = 0)
   ORDER BY b.WO_No, b.RABill_SrNo;
END //

-- The material amount of an RA bill.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetMatAmtForRABill //
CREATE PROCEDURE HighriseContracting.sp_web_GetMatAmtForRABill(IN RABill_Id INT)
BEGIN
  SELECT IFNULL((SELECT b.Mat_Amt FROM HighriseContracting.RABills b WHERE b.RA_BillNo = RABill_Id), 0) AS MatAmt;
END //

-- The totals of an RA bill (dates as the page shows them, dd/MM/yyyy).
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetRABill //
CREATE PROCEDURE HighriseContracting.sp_web_GetRABill(IN ra_Billno INT, IN proj_no INT)
BEGIN
  SELECT b.Tot_Amt, b.Ret_Amt, b.Service_Tax, b.Service_Tax_Receiver, b.Advance_Recovery, b.Others, IFNULL(b.Remark, '') AS Remark,
         b.WCT_Amt, b.Credits, b.Debits, b.TDS_Amt, b.WCT_TDS_Amt, b.mbill_amt, b.Provider_Tax, b.Receiver_Tax, b.Is_Approved,
         IFNULL(DATE_FORMAT(b.`Date`, '%d/%m/%Y'), '') AS `Date`, IFNULL(DATE_FORMAT(b.Due_Date, '%d/%m/%Y'), '') AS Due_Date
    FROM HighriseContracting.RABills b WHERE b.RA_BillNo = ra_Billno;
END //

-- Approves an RA bill with the others, service-tax and WCT amounts and remark of the approve page; VNo = the bill's
-- voucher number (<WO number>/RA<bill number>). An approved or unknown bill sets IsError and ErrorMessage.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_webApproveRABill //
CREATE PROCEDURE HighriseContracting.sp_webApproveRABill(IN Ref INT, IN Type INT, IN projno INT, IN BillId INT, IN Oth DOUBLE,
  IN STax DOUBLE, IN VATAmt DOUBLE, IN STReceiver DOUBLE, IN Remark VARCHAR(1000), INOUT IsError BIT, INOUT ErrorMessage VARCHAR(500),
  IN UserName VARCHAR(100), INOUT VNo VARCHAR(100))
BEGIN
  DECLARE approved INT DEFAULT NULL;
  SELECT b.Is_Approved INTO approved FROM HighriseContracting.RABills b WHERE b.RA_BillNo = BillId AND b.Proj_No = projno;
  IF approved IS NULL THEN
    SET IsError = 1, ErrorMessage = 'RA Bill not found', VNo = '';
  ELSEIF approved = 1 THEN
    SET IsError = 1, ErrorMessage = 'Bill Already Approved', VNo = '';
  ELSE
    SELECT CONCAT(IFNULL(h.WO_SrNo, ''), '/RA', b.RABill_SrNo) INTO VNo
      FROM HighriseContracting.RABills b JOIN HighriseContracting.WO_Header h ON h.WO_No = b.WO_No WHERE b.RA_BillNo = BillId;
    UPDATE HighriseContracting.RABills b SET b.Is_Approved = 1, b.Others = IFNULL(Oth, 0), b.Service_Tax = IFNULL(STax, 0),
           b.WCT_Amt = IFNULL(VATAmt, 0), b.Service_Tax_Receiver = IFNULL(STReceiver, 0), b.Remark = Remark,
           b.Approved_By = UserName, b.Approved_Date = NOW(), b.Voucher_No = VNo
     WHERE b.RA_BillNo = BillId;
    SET IsError = 0, ErrorMessage = '';
  END IF;
END //

-- Records that an approved RA bill's amount is consumed from the budget.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_AddRABillBudgetConsumed //
CREATE PROCEDURE HighriseContracting.SP_AddRABillBudgetConsumed(IN Bill_Id INT, IN UserName VARCHAR(100), IN CompName VARCHAR(100))
BEGIN
  UPDATE HighriseContracting.RABills b SET b.Budget_Consumed = 1 WHERE b.RA_BillNo = Bill_Id AND b.Is_Approved = 1;
END //

DELIMITER ;

DELIMITER //

-- sp_web_GetRABills (GETRAbillNo).

-- RA bills of the browse filter into temporary table rab_sel: dates on the bill date (NULL or '', a date box left empty:
-- no limit), then bill, contractor, project,
-- labour item (a completion of the bill on it), work order, WBS node (a completion on a task under it), status
-- (1 approved, 2 unapproved, else all), work order revision (a completion on a line of that revision), executed by.
DROP PROCEDURE IF EXISTS HighriseContracting.RABill_Select //
CREATE PROCEDURE HighriseContracting.RABill_Select(IN FromDate VARCHAR(30), IN ToDate VARCHAR(30), IN RABill_No INT, IN Cont_No INT,
  IN Proj_No INT, IN labour_no INT, IN WO_No INT, IN TreeId VARCHAR(100), IN Is_Approved INT, IN Revision INT, IN ExecBy INT, IN User_Name VARCHAR(100))
BEGIN
  DROP TEMPORARY TABLE IF EXISTS rab_sel;
  CREATE TEMPORARY TABLE rab_sel AS
  SELECT b.RA_BillNo FROM HighriseContracting.RABills b
   WHERE (IFNULL(FromDate, '') = '' OR b.`Date` >= DATE(FromDate)) AND (IFNULL(ToDate, '') = '' OR b.`Date` < DATE(ToDate) + INTERVAL 1 DAY)
     AND (IFNULL(RABill_No, 0) = 0 OR b.RA_BillNo = RABill_No) AND (IFNULL(Cont_No, 0) = 0 OR b.Cont_No = Cont_No)
     AND (IFNULL(Proj_No, 0) = 0 OR b.Proj_No = Proj_No) AND (IFNULL(WO_No, 0) = 0 OR b.WO_No = WO_No)
     AND (IFNULL(Is_Approved, 0) NOT IN (1, 2) OR b.Is_Approved = IF(Is_Approved = 1, 1, 0))
     AND (IFNULL(ExecBy, 0) = 0 OR b.Exec_By = ExecBy) AND (IFNULL(User_Name, '') = '' OR b.User_Name LIKE CONCAT('%', User_Name, '%'))
     AND (IFNULL(labour_no, 0) = 0 AND IFNULL(TreeId, '') = '' AND IFNULL(Revision, 0) = 0 OR EXISTS (
          SELECT 1 FROM HighriseContracting.Work_Completion w JOIN HighriseContracting.WO_Detail d ON d.WODetail_Id = w.WODetail_Id
            LEFT JOIN SyroTec.Task t ON t.taskno = d.Task_No
           WHERE w.RABill_Id = b.RA_BillNo AND (IFNULL(labour_no, 0) = 0 OR d.Labour_No = labour_no)
             AND (IFNULL(TreeId, '') = '' OR t.Tree_Id LIKE CONCAT(TreeId, '%'))
             AND (IFNULL(Revision, 0) = 0 OR d.Revision = Revision)));
END //

-- Browse of RA bill headers, paged (PageIndex from 0; PageSize 0 all rows): the page's rows, the count, the totals per status.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetRABill_Header //
CREATE PROCEDURE HighriseContracting.SP_Web_GetRABill_Header(IN FromDate VARCHAR(30), IN ToDate VARCHAR(30), IN RABill_No INT, IN Cont_No INT,
  IN Proj_No INT, IN labour_no INT, IN WO_No INT, IN TreeId VARCHAR(100), IN Is_Approved INT, IN Revision INT, IN ExecBy INT,
  IN User_Name VARCHAR(100), IN PageIndex INT, IN PageSize INT)
BEGIN
  DECLARE n INT DEFAULT IFNULL(NULLIF(PageSize, 0), 100000);
  DECLARE s INT DEFAULT GREATEST(IFNULL(PageIndex, 0), 0) * n;
  CALL HighriseContracting.RABill_Select(FromDate, ToDate, RABill_No, Cont_No, Proj_No, labour_no, WO_No, TreeId, Is_Approved, Revision, ExecBy, User_Name);
  SELECT b.RA_BillNo, b.RABill_SrNo, DATE_FORMAT(b.`Date`, '%d/%m/%Y') AS `Date`, DATE_FORMAT(b.Due_Date, '%d/%m/%Y') AS Due_Date,
         IFNULL(b.ContBill_No, '') AS ContBill_No, b.Proj_No, p.Projnm, b.Cont_No, c.contnm, b.WO_No, h.WO_SrNo,
         b.Tot_Amt, b.Ret_Amt, b.Others, b.Debits, b.Credits, b.Advance_Recovery, b.TDS_Amt, b.Is_Approved,
         IF(b.Is_Approved = 1, 'Approved', 'UnApproved') AS Status, b.User_Name,
         ROUND(b.Tot_Amt - b.Ret_Amt - b.Others + b.Credits - b.Debits + b.Advance_Recovery + b.WCT_Amt + b.Service_Tax + b.Mat_Amt
               - b.TDS_Amt - b.WCT_TDS_Amt - b.Provider_Tax, 2) AS Net_Amt
    FROM rab_sel x JOIN HighriseContracting.RABills b ON b.RA_BillNo = x.RA_BillNo
    JOIN HighriseContracting.WO_Header h ON h.WO_No = b.WO_No
    LEFT JOIN SyroTec.Project p ON p.Projno = b.Proj_No LEFT JOIN HighriseContracting.Contractor c ON c.contno = b.Cont_No
   ORDER BY b.RA_BillNo DESC LIMIT s, n;
  SELECT COUNT(*) AS Total FROM rab_sel;
  SELECT IF(b.Is_Approved = 1, 'Approved', 'UnApproved') AS Status, COUNT(*) AS Bills, ROUND(SUM(b.Tot_Amt), 2) AS Amount,
         ROUND(SUM(b.Ret_Amt), 2) AS Retention
    FROM rab_sel x JOIN HighriseContracting.RABills b ON b.RA_BillNo = x.RA_BillNo GROUP BY b.Is_Approved ORDER BY b.Is_Approved;
  DROP TEMPORARY TABLE IF EXISTS rab_sel;
END //

-- Totals of the browse filter: ST = bill amount, totalRetension = retention.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_RABillBrowseSum //
CREATE PROCEDURE HighriseContracting.sp_web_RABillBrowseSum(IN FromDate VARCHAR(30), IN ToDate VARCHAR(30), IN rabill_id INT, IN Contno INT,
  IN project_id INT, IN labour_no INT, IN WO_No INT, IN treeId VARCHAR(100), IN Is_Approved INT, IN Revision INT, IN Executed_by INT, IN GUID INT)
BEGIN
  CALL HighriseContracting.RABill_Select(FromDate, ToDate, rabill_id, Contno, project_id, labour_no, WO_No, treeId, Is_Approved, Revision, Executed_by, '');
  SELECT IFNULL(SUM(b.Tot_Amt), 0) AS ST, IFNULL(SUM(b.Ret_Amt), 0) AS totalRetension
    FROM rab_sel x JOIN HighriseContracting.RABills b ON b.RA_BillNo = x.RA_BillNo;
  DROP TEMPORARY TABLE IF EXISTS rab_sel;
END //

-- The work completions of the filtered RA bills (all rows; the page pages them) with their tax heads and amounts.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetRABill_Details //
CREATE PROCEDURE HighriseContracting.sp_web_GetRABill_Details(IN FromDate VARCHAR(30), IN ToDate VARCHAR(30), IN RABill_No INT, IN Cont_No INT,
  IN Proj_No INT, IN Labour_No INT, IN WO_No INT, IN TreeId VARCHAR(100), IN Revision INT, IN ExecBy INT)
BEGIN
  CALL HighriseContracting.RABill_Select(FromDate, ToDate, RABill_No, Cont_No, Proj_No, Labour_No, WO_No, TreeId, 0, Revision, ExecBy, '');
  SELECT b.RA_BillNo, b.RABill_SrNo, b.`Date`, p.Projnm, c.contnm, h.WO_SrNo, l.Labour_Name, t.tasknm, ps.PS_Percent, ps.PS_Description,
         w.WC_Id, w.Qty_Completed, d.Rate, ROUND(w.Qty_Completed * d.Rate * IFNULL(ps.PS_Percent, 0) / 100, 2) AS Tot_amt,
         IFNULL(s.Tax_Scheme_Name, '') AS Tax_Scheme_Name,
         s.TaxHeadName1 AS T1_Name, s.TaxHeadName2 AS T2_Name, s.TaxHeadName3 AS T3_Name, s.TaxHeadName4 AS T4_Name,
         s.TaxHeadName5 AS T5_Name, s.TaxHeadName6 AS T6_Name, s.TaxHeadName7 AS T7_Name, s.TaxHeadName8 AS T8_Name,
         w.T1_Amt, w.T2_Amt, w.T3_Amt, w.T4_Amt, w.T5_Amt, w.T6_Amt, w.T7_Amt, w.T8_Amt,
         w.T1_Amt * (1 - IFNULL(s.Receiver_Per, 0) / 100) AS ProviderT1_Amt, w.T2_Amt * (1 - IFNULL(s.Receiver_Per, 0) / 100) AS ProviderT2_Amt,
         w.T3_Amt * (1 - IFNULL(s.Receiver_Per, 0) / 100) AS ProviderT3_Amt, w.T4_Amt * (1 - IFNULL(s.Receiver_Per, 0) / 100) AS ProviderT4_Amt,
         w.T5_Amt * (1 - IFNULL(s.Receiver_Per, 0) / 100) AS ProviderT5_Amt, w.T6_Amt * (1 - IFNULL(s.Receiver_Per, 0) / 100) AS ProviderT6_Amt,
         w.T7_Amt * (1 - IFNULL(s.Receiver_Per, 0) / 100) AS ProviderT7_Amt, w.T8_Amt * (1 - IFNULL(s.Receiver_Per, 0) / 100) AS ProviderT8_Amt,
         w.T1_Amt * IFNULL(s.Receiver_Per, 0) / 100 AS ReceiverT1_Amt, w.T2_Amt * IFNULL(s.Receiver_Per, 0) / 100 AS ReceiverT2_Amt,
         w.T3_Amt * IFNULL(s.Receiver_Per, 0) / 100 AS ReceiverT3_Amt, w.T4_Amt * IFNULL(s.Receiver_Per, 0) / 100 AS ReceiverT4_Amt,
         w.T5_Amt * IFNULL(s.Receiver_Per, 0) / 100 AS ReceiverT5_Amt, w.T6_Amt * IFNULL(s.Receiver_Per, 0) / 100 AS ReceiverT6_Amt,
         w.T7_Amt * IFNULL(s.Receiver_Per, 0) / 100 AS ReceiverT7_Amt, w.T8_Amt * IFNULL(s.Receiver_Per, 0) / 100 AS ReceiverT8_Amt,
         w.T1_Amt + w.T2_Amt + w.T3_Amt + w.T4_Amt + w.T5_Amt + w.T6_Amt + w.T7_Amt + w.T8_Amt AS Total_Tax
    FROM rab_sel x JOIN HighriseContracting.RABills b ON b.RA_BillNo = x.RA_BillNo
    JOIN HighriseContracting.Work_Completion w ON w.RABill_Id = b.RA_BillNo
    JOIN HighriseContracting.WO_Detail d ON d.WODetail_Id = w.WODetail_Id
    JOIN HighriseContracting.WO_Header h ON h.WO_No = b.WO_No
    LEFT JOIN HighriseContracting.Payment_Schedule ps ON ps.PS_Id = w.PS_Id
    LEFT JOIN SyroTec.Project p ON p.Projno = b.Proj_No LEFT JOIN HighriseContracting.Contractor c ON c.contno = b.Cont_No
    LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_No LEFT JOIN SyroTec.Task t ON t.taskno = d.Task_No
    LEFT JOIN HighrisePurchase.Tax_Scheme s ON s.Tax_Scheme_Id = d.Tax_Scheme_Id
   ORDER BY b.RA_BillNo DESC, w.WC_Id;
  DROP TEMPORARY TABLE IF EXISTS rab_sel;
END //

-- Whether a project computes taxes after debits and credits (11) or not (0 when not configured).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_web_GetConfiguraton //
CREATE PROCEDURE HighriseContracting.SP_web_GetConfiguraton(IN project_id INT)
BEGIN
  SELECT 0 AS tax_after_drcr;
END //

-- The work completions of an RA bill with what the browse page spreads the bill's other amount over budget heads with.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetRABillOtherAmountForBudget //
CREATE PROCEDURE HighriseContracting.SP_Web_GetRABillOtherAmountForBudget(IN RABill_Id INT, IN Wo_No INT, IN GUID INT)
BEGIN
  SELECT w.WC_Id, IFNULL(bh.WB_Id, 0) AS BudgetHeaderId, 0 AS Debit, 0 AS DebitQual, h.Max_Ret AS max_ret,
         (SELECT IFNULL(SUM(x.Qty_Completed), 0) FROM HighriseContracting.Work_Completion x
           WHERE x.WODetail_Id = w.WODetail_Id AND x.PS_Id = w.PS_Id AND x.RABill_Id > 0 AND x.RABill_Id < w.RABill_Id) AS Prev_Qty,
         ps.PS_Percent AS Ps_Percent, w.Qty_Completed AS Qty_completed, d.Rate, d.Retaintion, d.Service_Tax,
         IFNULL(st.ServiceProvider_Contribution, 100) AS ServiceProvider_Contribution, IFNULL(st.ServiceReceiver_Contribution, 0) AS ServiceReceiver_Contribution,
         d.ST_ON_Per AS ST_On_Per, d.ST_ON_QtyVar AS ST_On_Qtyvar, d.ST_On_RateVar AS ST_On_Ratevar,
         w.T1_Amt + w.T2_Amt + w.T3_Amt + w.T4_Amt + w.T5_Amt + w.T6_Amt + w.T7_Amt + w.T8_Amt AS TotalProvider_Tax,
         d.VAT_ON_Per AS VAT_On_Per, d.VAT_On_QtyVar AS VAT_On_qtyvar, d.VAT_On_RateVar AS VAT_On_Ratevar,
         (SELECT IFNULL(SUM(r.Ret_Amt), 0) FROM HighriseContracting.RABills r WHERE r.WO_No = h.WO_No) AS WO_Tot_Ret, d.Work_Tax AS Work_tax
    FROM HighriseContracting.Work_Completion w
    JOIN HighriseContracting.WO_Detail d ON d.WODetail_Id = w.WODetail_Id
    JOIN HighriseContracting.WO_Header h ON h.WO_No = d.WO_No
    LEFT JOIN HighriseContracting.Payment_Schedule ps ON ps.PS_Id = w.PS_Id
    LEFT JOIN HighriseContracting.ServiceTax_Scheme st ON st.ServiceTax_Scheme_ID = h.ServiceTax_Scheme_ID
    LEFT JOIN SyroTec.Budget_Header bh ON bh.ProjNo = h.Project_Id AND bh.TaskNo = d.Task_No
   WHERE w.RABill_Id = RABill_Id;
END //

-- The material amount and rate/quantity variations of a work completion (none recorded here: 0).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetMatAmount //
CREATE PROCEDURE HighriseContracting.SP_Web_GetMatAmount(IN WC_Id INT, IN user_name VARCHAR(100), IN comp_name VARCHAR(100))
BEGIN
  SELECT 0 AS Mat_Amt, 0 AS QtyVar, 0 AS RateVar;
END //

-- The vouchers an RA bill took.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetCVIdsOnRABillNo //
CREATE PROCEDURE HighriseContracting.SP_Web_GetCVIdsOnRABillNo(IN RA_BillNo INT)
BEGIN
  SELECT v.CVoucher_Id AS CV_Id FROM HighriseContracting.Cont_Voucher v WHERE v.RABill_Id = RA_BillNo AND RA_BillNo > 0;
END //

-- Deletes an unapproved RA bill: its work completions and vouchers are free again. An approved bill changes nothing.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_RABill_Delete //
CREATE PROCEDURE HighriseContracting.SP_RABill_Delete(IN Bill_Id INT, IN UserName VARCHAR(100))
BEGIN
  IF EXISTS (SELECT 1 FROM HighriseContracting.RABills b WHERE b.RA_BillNo = Bill_Id AND b.Is_Approved = 0) THEN
    UPDATE HighriseContracting.Work_Completion w SET w.RABill_Id = 0, w.T1_Amt = 0, w.T2_Amt = 0, w.T3_Amt = 0, w.T4_Amt = 0,
           w.T5_Amt = 0, w.T6_Amt = 0, w.T7_Amt = 0, w.T8_Amt = 0, w.Other_Amt = 0 WHERE w.RABill_Id = Bill_Id;
    UPDATE HighriseContracting.Cont_Voucher v SET v.RABill_Id = 0 WHERE v.RABill_Id = Bill_Id;
    DELETE FROM HighriseContracting.RABills WHERE RA_BillNo = Bill_Id;
  END IF;
END //

-- The contractor's bill number and the dates of an RA bill.
DROP PROCEDURE IF EXISTS HighriseContracting.Sp_Web_Rabills_Update //
CREATE PROCEDURE HighriseContracting.Sp_Web_Rabills_Update(IN RA_BillNo INT, IN Bill_no VARCHAR(100), IN `Date` DATETIME, IN Due_Date DATETIME)
BEGIN
  UPDATE HighriseContracting.RABills b SET b.ContBill_No = Bill_no, b.`Date` = `Date`, b.Due_Date = Due_Date
   WHERE b.RA_BillNo = RA_BillNo AND b.Is_Approved = 0;
END //

DELIMITER ;

DELIMITER //

-- Per voucher of the comma-separated list and budget head (of the tasks of its lines): the voucher's type and amount.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_Web_GetWBIDwise_Amount //
CREATE PROCEDURE HighriseContracting.sp_Web_GetWBIDwise_Amount(IN CVIds VARCHAR(4000))
BEGIN
  SELECT v.CVoucher_Type, v.CVoucher_Id, bh.WB_Id, CAST(SUM(cd.Amount) AS DECIMAL(19,4)) AS Amount
    FROM HighriseContracting.Cont_Voucher v
    JOIN HighriseContracting.CV_Detail cd ON cd.CV_Id = v.CVoucher_Id
    JOIN HighriseContracting.WO_Detail d ON d.WODetail_Id = cd.WODetail_Id
    JOIN HighriseContracting.WO_Header h ON h.WO_No = d.WO_No
    JOIN SyroTec.Budget_Header bh ON bh.ProjNo = h.Project_Id AND bh.TaskNo = d.Task_No
   WHERE FIND_IN_SET(v.CVoucher_Id, REPLACE(IFNULL(CVIds, ''), ' ', '')) > 0
   GROUP BY v.CVoucher_Type, v.CVoucher_Id, bh.WB_Id;
END //

DELIMITER ;

INSERT INTO HighriseContracting.RABill_Type (RABillType_Id, RABillType_Name, Cat_Id) VALUES (1, 'Running Bill', 0), (2, 'Final Bill', 0)
  ON DUPLICATE KEY UPDATE RABillType_Name = VALUES(RABillType_Name);

DELIMITER //

-- Approved work orders of a project and contractor (number as Name).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_WorkOrderProjectWiseAndContractorWise //
CREATE PROCEDURE HighriseContracting.SP_Web_WorkOrderProjectWiseAndContractorWise(IN Project_id INT, IN contractor_id INT, IN WONO VARCHAR(100))
BEGIN
  SELECT h.WO_No AS Id, h.WO_SrNo AS Name, h.WO_No, h.WO_SrNo, h.WOType_Id FROM HighriseContracting.WO_Header h
   WHERE h.Project_Id = Project_id AND (IFNULL(contractor_id, 0) = 0 OR h.Contractor_Id = contractor_id) AND h.Is_Approved = 1
     AND (IFNULL(WONO, '') = '' OR h.WO_SrNo LIKE CONCAT('%', WONO, '%'))
   ORDER BY h.WO_No;
END //

-- Drops the material amounts the user staged.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_RABill_mat_Delete //
CREATE PROCEDURE HighriseContracting.SP_Web_RABill_mat_Delete(IN user_name VARCHAR(100), IN comp_name VARCHAR(100))
BEGIN
  DELETE FROM HighriseContracting.RABill_Mat WHERE RABill_Mat.RABill_Id = 0 AND RABill_Mat.User_Name <=> user_name AND RABill_Mat.Comp_Name <=> comp_name;
END //

-- The staged material amount of a work completion (no variations recorded: 0).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetMatAmount //
CREATE PROCEDURE HighriseContracting.SP_Web_GetMatAmount(IN WC_Id INT, IN user_name VARCHAR(100), IN comp_name VARCHAR(100))
BEGIN
  SELECT IFNULL(SUM(m.Mat_Amt), 0) AS Mat_Amt, 0 AS QtyVar, 0 AS RateVar FROM HighriseContracting.RABill_Mat m
   WHERE m.WC_Id = WC_Id AND (m.RABill_Id > 0 OR m.User_Name <=> user_name);
END //

-- Gives the user's staged material amounts to the saved RA bill.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_RABILL_MatUpdate //
CREATE PROCEDURE HighriseContracting.SP_Web_RABILL_MatUpdate(IN RABill_Id INT, IN user_name VARCHAR(100), IN comp_name VARCHAR(100))
BEGIN
  UPDATE HighriseContracting.RABill_Mat m SET m.RABill_Id = RABill_Id WHERE m.RABill_Id = 0 AND m.User_Name <=> user_name AND m.Comp_Name <=> comp_name;
END //

-- Who executed the work order's approved work completions (the work order's contractor first).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetExecutedByList //
CREATE PROCEDURE HighriseContracting.SP_Web_GetExecutedByList(IN WO_NO INT, IN GUID INT)
BEGIN
  SELECT c.contno AS Id, c.contnm AS Name FROM HighriseContracting.Contractor c
   WHERE c.contno IN (SELECT h.Contractor_Id FROM HighriseContracting.WO_Header h WHERE h.WO_No = WO_NO
                      UNION SELECT w.Exec_by FROM HighriseContracting.Work_Completion w JOIN HighriseContracting.WO_Detail d ON d.WODetail_Id = w.WODetail_Id
                             WHERE d.WO_No = WO_NO AND w.Exec_by > 0)
   ORDER BY c.contno <> (SELECT h.Contractor_Id FROM HighriseContracting.WO_Header h WHERE h.WO_No = WO_NO), c.contnm;
END //

-- The work order's accounts and percentages (TDS, WCT, cess, insurance, PF/ESI) that the bill deducts.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetWOAcctAmountPerDetails //
CREATE PROCEDURE HighriseContracting.SP_Web_GetWOAcctAmountPerDetails(IN wo_no INT)
BEGIN
  SELECT h.TDS_Account, IFNULL(t.Tax_Per, 0) AS TDS_Per, h.WCT_AC_No, IFNULL(w.Tax_Per, 0) AS WCT_Per, h.WCT_On_Per,
         h.ServiceTax_Scheme_ID, h.Labour_Cess_OnPer, h.Labour_Cess_Per, h.Insurance_Cess_Per,
         h.PF_Empl_Per, h.PF_Empr_Per, h.ESI_Empl_Per, h.ESI_Empr_Per, h.Max_Advance_Per, h.Max_Ret, h.State_Id
    FROM HighriseContracting.WO_Header h LEFT JOIN Accounts.Account t ON t.Account_NO = h.TDS_Account
    LEFT JOIN Accounts.Account w ON w.Account_NO = h.WCT_AC_No
   WHERE h.WO_No = wo_no;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetTDSAccountDetails //
CREATE PROCEDURE HighriseContracting.SP_Web_GetTDSAccountDetails(IN account_no INT)
BEGIN
  SELECT a.Account_NO, a.Account_Name, a.Tax_Per AS TDS_Per FROM Accounts.Account a WHERE a.Account_NO = account_no;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetWCTPercent //
CREATE PROCEDURE HighriseContracting.SP_Web_GetWCTPercent(IN account_no INT, IN Company_no INT)
BEGIN
  SELECT a.Account_NO, a.Account_Name, a.Tax_Per AS WCT_Per FROM Accounts.Account a WHERE a.Account_NO = account_no;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetRABillType //
CREATE PROCEDURE HighriseContracting.SP_Web_GetRABillType(IN Cat_Id INT)
BEGIN
  SELECT t.RABillType_Id, t.RABillType_Name FROM HighriseContracting.RABill_Type t WHERE t.Cat_Id IN (0, IFNULL(Cat_Id, 0)) ORDER BY t.RABillType_Id;
END //

-- The organisation's labour with the work order's PF and ESI percentages.
DROP PROCEDURE IF EXISTS HighriseContracting.Sp_web_GetALLLabourRateAlL //
CREATE PROCEDURE HighriseContracting.Sp_web_GetALLLabourRateAlL(IN GUID INT, IN WO_NO INT)
BEGIN
  SELECT e.Emp_Id, TRIM(CONCAT(e.Emp_FName, ' ', e.Emp_LName)) AS Emp_Name, h.PF_Empl_Per AS PF_EMPL_PER, h.PF_Empr_Per AS PF_EMPR_PER,
         h.ESI_Empl_Per AS ESI_EMPL_PER, h.ESI_Empr_Per AS ESI_EMPR_PER
    FROM HighriseContracting.Employee e JOIN HighriseContracting.WO_Header h ON h.WO_No = WO_NO
   WHERE e.GUID = GUID ORDER BY e.Emp_Id;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.Sp_Web_Get_StateId_ByWO //
CREATE PROCEDURE HighriseContracting.Sp_Web_Get_StateId_ByWO(IN WO_Id INT)
BEGIN
  SELECT h.State_Id FROM HighriseContracting.WO_Header h WHERE h.WO_No = WO_Id;
END //

DELIMITER ;

DELIMITER //

-- The approved, unbilled work completions of a work order (by executor and WBS node) with the rates, previous
-- quantities, retention and tax settings the generation page computes the bill from; then the work order's
-- approved vouchers not yet billed.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetCompletionListInRABill //
CREATE PROCEDURE HighriseContracting.SP_Web_GetCompletionListInRABill(IN Tree_Id VARCHAR(100), IN WOTYPE INT, IN Executed_by INT,
  IN Wo_No INT, IN GUID INT, IN State_Id INT)
BEGIN
  SELECT w.WC_Id, w.WODetail_Id, w.PS_Id, h.Contractor_Id AS contno, h.WO_SrNo, d.Task_No, t.tasknm, l.Labour_Name, ps.PS_Description,
         ps.PS_Percent, w.Qty_Completed AS Qty_completed, d.Rate,
         (SELECT IFNULL(SUM(x.Qty_Completed), 0) FROM HighriseContracting.Work_Completion x
           WHERE x.WODetail_Id = w.WODetail_Id AND x.PS_Id = w.PS_Id AND x.RABill_Id > 0) AS Prev_Qty,
         d.Retaintion, h.Max_Ret AS max_ret,
         (SELECT IFNULL(SUM(r.Ret_Amt), 0) FROM HighriseContracting.RABills r WHERE r.WO_No = h.WO_No) AS Tot_Ret,
         d.Work_Tax AS Work_tax, d.VAT_ON_Per AS VAT_On_Per, d.VAT_On_RateVar, d.VAT_On_QtyVar,
         d.Service_Tax AS ST_Per, d.ST_ON_Per AS ST_On_Per, d.ST_On_RateVar, d.ST_ON_QtyVar AS ST_On_QtyVar,
         IFNULL(st.ServiceProvider_Contribution, 100) AS ServiceProvider_Contribution, IFNULL(st.ServiceReceiver_Contribution, 0) AS ServiceReceiver_Contribution,
         0 AS Debit, 0 AS DebitQual, 0 AS CreditQual, 0 AS TaskCredit, IFNULL(bh.WB_Id, 0) AS BudgetHeaderId,
         d.Tax_Scheme_Id, IFNULL(s.Tax_Scheme_Name, '') AS Tax_Scheme_Name,
         s.TaxHeadName1 AS T1_Name, s.TaxHeadName2 AS T2_Name, s.TaxHeadName3 AS T3_Name, s.TaxHeadName4 AS T4_Name,
         s.TaxHeadName5 AS T5_Name, s.TaxHeadName6 AS T6_Name, s.TaxHeadName7 AS T7_Name, s.TaxHeadName8 AS T8_Name,
         a.b * IFNULL(s.Tax1_Per, 0) / 100 AS T1_Amt, a.b * IFNULL(s.Tax2_Per, 0) / 100 AS T2_Amt, a.b * IFNULL(s.Tax3_Per, 0) / 100 AS T3_Amt,
         a.b * IFNULL(s.Tax4_Per, 0) / 100 AS T4_Amt, a.b * IFNULL(s.Tax5_Per, 0) / 100 AS T5_Amt, a.b * IFNULL(s.Tax6_Per, 0) / 100 AS T6_Amt,
         a.b * IFNULL(s.Tax7_Per, 0) / 100 AS T7_Amt, a.b * IFNULL(s.Tax8_Per, 0) / 100 AS T8_Amt,
         a.b * IFNULL(s.Tax1_Per, 0) / 100 * (1 - a.r) AS ProviderT1_Amt, a.b * IFNULL(s.Tax2_Per, 0) / 100 * (1 - a.r) AS ProviderT2_Amt,
         a.b * IFNULL(s.Tax3_Per, 0) / 100 * (1 - a.r) AS ProviderT3_Amt, a.b * IFNULL(s.Tax4_Per, 0) / 100 * (1 - a.r) AS ProviderT4_Amt,
         a.b * IFNULL(s.Tax5_Per, 0) / 100 * (1 - a.r) AS ProviderT5_Amt, a.b * IFNULL(s.Tax6_Per, 0) / 100 * (1 - a.r) AS ProviderT6_Amt,
         a.b * IFNULL(s.Tax7_Per, 0) / 100 * (1 - a.r) AS ProviderT7_Amt, a.b * IFNULL(s.Tax8_Per, 0) / 100 * (1 - a.r) AS ProviderT8_Amt,
         a.b * IFNULL(s.Tax1_Per, 0) / 100 * a.r AS ReceiverT1_Amt, a.b * IFNULL(s.Tax2_Per, 0) / 100 * a.r AS ReceiverT2_Amt,
         a.b * IFNULL(s.Tax3_Per, 0) / 100 * a.r AS ReceiverT3_Amt, a.b * IFNULL(s.Tax4_Per, 0) / 100 * a.r AS ReceiverT4_Amt,
         a.b * IFNULL(s.Tax5_Per, 0) / 100 * a.r AS ReceiverT5_Amt, a.b * IFNULL(s.Tax6_Per, 0) / 100 * a.r AS ReceiverT6_Amt,
         a.b * IFNULL(s.Tax7_Per, 0) / 100 * a.r AS ReceiverT7_Amt, a.b * IFNULL(s.Tax8_Per, 0) / 100 * a.r AS ReceiverT8_Amt,
         a.b * (IFNULL(s.Tax1_Per, 0) + IFNULL(s.Tax2_Per, 0) + IFNULL(s.Tax3_Per, 0) + IFNULL(s.Tax4_Per, 0) + IFNULL(s.Tax5_Per, 0)
                + IFNULL(s.Tax6_Per, 0) + IFNULL(s.Tax7_Per, 0) + IFNULL(s.Tax8_Per, 0)) / 100 * (1 - a.r) AS TotalTaxP
    FROM HighriseContracting.Work_Completion w
    JOIN HighriseContracting.WO_Detail d ON d.WODetail_Id = w.WODetail_Id
    JOIN HighriseContracting.WO_Header h ON h.WO_No = d.WO_No
    LEFT JOIN HighriseContracting.Payment_Schedule ps ON ps.PS_Id = w.PS_Id
    LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_No
    LEFT JOIN SyroTec.Task t ON t.taskno = d.Task_No
    LEFT JOIN SyroTec.Budget_Header bh ON bh.ProjNo = h.Project_Id AND bh.TaskNo = d.Task_No
    LEFT JOIN HighriseContracting.ServiceTax_Scheme st ON st.ServiceTax_Scheme_ID = h.ServiceTax_Scheme_ID
    LEFT JOIN HighrisePurchase.Tax_Scheme s ON s.Tax_Scheme_Id = d.Tax_Scheme_Id
    JOIN (SELECT x.WC_Id, x.Qty_Completed * d2.Rate * IFNULL(p2.PS_Percent, 0) / 100 AS b, IFNULL(s2.Receiver_Per, 0) / 100 AS r
            FROM HighriseContracting.Work_Completion x JOIN HighriseContracting.WO_Detail d2 ON d2.WODetail_Id = x.WODetail_Id
            LEFT JOIN HighriseContracting.Payment_Schedule p2 ON p2.PS_Id = x.PS_Id
            LEFT JOIN HighrisePurchase.Tax_Scheme s2 ON s2.Tax_Scheme_Id = d2.Tax_Scheme_Id
           WHERE d2.WO_No = Wo_No) a ON a.WC_Id = w.WC_Id
   WHERE d.WO_No = Wo_No AND w.RABill_Id = 0 AND w.Status = 1
     AND (IFNULL(Executed_by, 0) = 0 OR w.Exec_by = Executed_by)
     AND (IFNULL(Tree_Id, '') = '' OR t.Tree_Id LIKE CONCAT(Tree_Id, '%'))
   ORDER BY w.WC_Id;
  SELECT v.CVoucher_Id, v.CVoucher_No, v.CVoucher_Type, v.CVoucher_Date, v.Amount, v.Narration
    FROM HighriseContracting.Cont_Voucher v
   WHERE v.WO_No = Wo_No AND v.RABill_Id = 0 AND v.Is_Approved = 1 AND (IFNULL(Executed_by, 0) = 0 OR v.Executed_By IN (0, Executed_by))
   ORDER BY v.CVoucher_Id;
END //

-- The released budget still free on a task's budget head (0 when the task has none).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_BalanceBudgetForWOPO //
CREATE PROCEDURE HighriseContracting.SP_Web_BalanceBudgetForWOPO(IN TaskNo INT, INOUT BudgetValue DOUBLE)
BEGIN
  SET BudgetValue = IFNULL((SELECT h.Released_Budget + IFNULL((SELECT SUM(c.Amount) FROM SyroTec.Budget_Consume c WHERE c.WB_Id = h.WB_Id), 0)
                              FROM SyroTec.Budget_Header h WHERE h.TaskNo = TaskNo LIMIT 1), 0);
END //

-- The approved, unbilled vouchers of a type (1 debit notes) of a work order and executor.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetDebitAmountForWO //
CREATE PROCEDURE HighriseContracting.SP_Web_GetDebitAmountForWO(IN wo_no INT, IN WoType INT, IN executed_by INT, IN cvoucher_Type INT)
BEGIN
  SELECT IFNULL(SUM(v.Amount), 0) AS Amt FROM HighriseContracting.Cont_Voucher v
   WHERE v.WO_No = wo_no AND v.CVoucher_Type = cvoucher_Type AND v.Is_Approved = 1 AND v.RABill_Id = 0
     AND (IFNULL(executed_by, 0) = 0 OR v.Executed_By IN (0, executed_by));
END //

-- The work order's service-tax scheme.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_web_GetServicePercentage //
CREATE PROCEDURE HighriseContracting.SP_web_GetServicePercentage(IN wo_no INT, IN GUID INT)
BEGIN
  SELECT h.ServiceTax_Scheme_ID AS SERVICETAX_SCHEME_ID, IFNULL(st.ServiceProvider_Contribution, 100) AS ServiceProvider_Contribution,
         IFNULL(st.ServiceReceiver_Contribution, 0) AS ServiceReceiver_Contribution
    FROM HighriseContracting.WO_Header h LEFT JOIN HighriseContracting.ServiceTax_Scheme st ON st.ServiceTax_Scheme_ID = h.ServiceTax_Scheme_ID
   WHERE h.WO_No = wo_no;
END //

DELIMITER ;

DELIMITER //

-- Bills of the contractor already carrying the contractor's bill number.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_ValidateRABill //
CREATE PROCEDURE HighriseContracting.SP_Web_ValidateRABill(IN ContNo INT, IN ContBillNo VARCHAR(100))
BEGIN
  SELECT b.RA_BillNo, b.RABill_SrNo FROM HighriseContracting.RABills b WHERE b.Cont_No = ContNo AND b.ContBill_No = ContBillNo;
END //

-- Saves a new RA bill of a work order: RABill_SrNo = the work order's next bill number, Bill_Id = the new bill's id.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_RABill_Insert //
CREATE PROCEDURE HighriseContracting.SP_RABill_Insert(IN `date` DATETIME, IN TotAmt DOUBLE, IN RetAmt DOUBLE, IN projno INT, IN contno INT,
  IN WONO INT, IN Others DOUBLE, IN Remark VARCHAR(1000), IN CrAmt DOUBLE, IN DrAmt DOUBLE, IN AdvRec DOUBLE, IN WTCAmt DOUBLE,
  IN STaxAmt DOUBLE, IN TDSAmt DOUBLE, IN MatAmt DOUBLE, IN ExecBy INT, IN MBillAmt DOUBLE, IN ServiceFrom DATETIME, IN ServiceTo DATETIME,
  IN UserNm VARCHAR(100), IN STRecvrAmt DOUBLE, IN STRecvrPer DOUBLE, IN STSchemeId INT, IN WCTPer DOUBLE, IN WCTOnPer DOUBLE,
  IN WCTTDSAmt DOUBLE, IN RABillTypeId INT, INOUT RABill_SrNo INT, INOUT Bill_Id INT, IN Site_Inward_Date DATETIME,
  IN Office_Inward_Date DATETIME, IN ContBill_Date DATETIME, IN ContBill_no VARCHAR(100), IN Ref_no VARCHAR(100), IN DRCRNote_PostType INT,
  IN State_Id INT, IN TDSAcNo INT, IN PF_Empl_Amount DOUBLE, IN PF_Empr_Amount DOUBLE, IN ESI_Empl_Amount DOUBLE, IN ESI_Empr_Amount DOUBLE,
  IN Labour_Cess_OnPer DOUBLE, IN Labour_Cess_Per DOUBLE, IN Labour_Cess_Amount DOUBLE, IN Insurance_Per DOUBLE, IN Insurance_Amount DOUBLE,
  IN Due_Date DATETIME)
BEGIN
  SET RABill_SrNo = (SELECT IFNULL(MAX(b.RABill_SrNo), 0) + 1 FROM HighriseContracting.RABills b WHERE b.WO_No = WONO);
  INSERT INTO HighriseContracting.RABills (RABill_SrNo, `Date`, Due_Date, Proj_No, Cont_No, WO_No, Exec_By, Tot_Amt, Ret_Amt, Others, Remark,
         Credits, Debits, Advance_Recovery, WCT_Amt, Service_Tax, TDS_Amt, Mat_Amt, mbill_amt, Service_From, Service_To, Service_Tax_Receiver,
         STRecvr_Per, STScheme_Id, WCT_Per, WCT_On_Per, WCT_TDS_Amt, RABillType_Id, Site_Inward_Date, Office_Inward_Date, ContBill_Date,
         ContBill_No, Ref_No, DRCRNote_PostType, State_Id, TDS_AcNo, PF_Empl_Amount, PF_Empr_Amount, ESI_Empl_Amount, ESI_Empr_Amount,
         Labour_Cess_OnPer, Labour_Cess_Per, Labour_Cess_Amount, Insurance_Per, Insurance_Amount, User_Name)
  VALUES (RABill_SrNo, `date`, Due_Date, IFNULL(projno, 0), IFNULL(contno, 0), IFNULL(WONO, 0), IFNULL(ExecBy, 0), IFNULL(TotAmt, 0),
         IFNULL(RetAmt, 0), IFNULL(Others, 0), Remark, IFNULL(CrAmt, 0), IFNULL(DrAmt, 0), IFNULL(AdvRec, 0), IFNULL(WTCAmt, 0),
         IFNULL(STaxAmt, 0), IFNULL(TDSAmt, 0), IFNULL(MatAmt, 0), IFNULL(MBillAmt, 0), ServiceFrom, ServiceTo, IFNULL(STRecvrAmt, 0),
         IFNULL(STRecvrPer, 0), IFNULL(STSchemeId, 0), IFNULL(WCTPer, 0), IFNULL(WCTOnPer, 0), IFNULL(WCTTDSAmt, 0), IFNULL(RABillTypeId, 0),
         Site_Inward_Date, Office_Inward_Date, ContBill_Date, ContBill_no, Ref_no, IFNULL(DRCRNote_PostType, 0), IFNULL(State_Id, 0),
         IFNULL(TDSAcNo, 0), IFNULL(PF_Empl_Amount, 0), IFNULL(PF_Empr_Amount, 0), IFNULL(ESI_Empl_Amount, 0), IFNULL(ESI_Empr_Amount, 0),
         IFNULL(Labour_Cess_OnPer, 0), IFNULL(Labour_Cess_Per, 0), IFNULL(Labour_Cess_Amount, 0), IFNULL(Insurance_Per, 0),
         IFNULL(Insurance_Amount, 0), UserNm);
  SET Bill_Id = LAST_INSERT_ID();
END //

-- The vouchers of the comma-separated list that the bill takes, in order (debit notes first).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetContVoucher //
CREATE PROCEDURE HighriseContracting.SP_Web_GetContVoucher(IN GUID INT, IN WO_No INT, IN CVoucher_Id VARCHAR(4000))
BEGIN
  SELECT v.CVoucher_Id, v.Amount, v.CVoucher_Type, v.CVoucher_No FROM HighriseContracting.Cont_Voucher v
   WHERE v.WO_No = WO_No AND FIND_IN_SET(v.CVoucher_Id, REPLACE(IFNULL(CVoucher_Id, ''), ' ', '')) > 0
   ORDER BY v.CVoucher_Type, v.CVoucher_Id;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_ContVoucherUpdate //
CREATE PROCEDURE HighriseContracting.SP_Web_ContVoucherUpdate(IN RABill_Id INT, IN CVoucher_Id INT)
BEGIN
  UPDATE HighriseContracting.Cont_Voucher v SET v.RABill_Id = RABill_Id WHERE v.CVoucher_Id = CVoucher_Id;
END //

-- Drops a voucher's lines before they are split again over the bill's work completions.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_ContVoucherDelete //
CREATE PROCEDURE HighriseContracting.SP_Web_ContVoucherDelete(IN CV_Id INT)
BEGIN
  DELETE FROM HighriseContracting.CV_Detail WHERE CV_Detail.CV_Id = CV_Id;
END //

-- Puts a work completion on an RA bill with its tax amounts and other amount; WC_Id comes back when it was found.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_WorkComp_RABILLUpdate //
CREATE PROCEDURE HighriseContracting.SP_WorkComp_RABILLUpdate(INOUT WC_Id INT, IN RABill_Id INT, IN UserName VARCHAR(100),
  IN TAmt1 DOUBLE, IN TAmt2 DOUBLE, IN TAmt3 DOUBLE, IN TAmt4 DOUBLE, IN TAmt5 DOUBLE, IN TAmt6 DOUBLE, IN TAmt7 DOUBLE, IN TAmt8 DOUBLE,
  IN Other_amt DOUBLE)
BEGIN
  UPDATE HighriseContracting.Work_Completion w SET w.RABill_Id = RABill_Id, w.T1_Amt = IFNULL(TAmt1, 0), w.T2_Amt = IFNULL(TAmt2, 0),
         w.T3_Amt = IFNULL(TAmt3, 0), w.T4_Amt = IFNULL(TAmt4, 0), w.T5_Amt = IFNULL(TAmt5, 0), w.T6_Amt = IFNULL(TAmt6, 0),
         w.T7_Amt = IFNULL(TAmt7, 0), w.T8_Amt = IFNULL(TAmt8, 0), w.Other_Amt = IFNULL(Other_amt, 0)
   WHERE w.WC_Id = WC_Id AND w.RABill_Id = 0;
  IF ROW_COUNT() = 0 THEN SET WC_Id = 0; END IF;
END //

DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_RABill_PFESI_Insert //
CREATE PROCEDURE HighriseContracting.SP_Web_RABill_PFESI_Insert(IN Emp_Id INT, IN Attended_Days DECIMAL(19,4), IN From_Date DATETIME,
  IN To_Date DATETIME, IN Rate DECIMAL(19,4), IN Labour_Amount DECIMAL(19,4), IN PF_Empl_Rate DECIMAL(19,4), IN PF_Empl_Amount DECIMAL(19,4),
  IN PF_Empr_Rate DECIMAL(19,4), IN PF_Empr_Amount DECIMAL(19,4), IN ESI_Empl_Rate DECIMAL(19,4), IN ESI_Empl_Amount DECIMAL(19,4),
  IN ESI_Empr_Rate DECIMAL(19,4), IN ESI_Empr_Amount DECIMAL(19,4), IN RABill_Id INT, IN Remark VARCHAR(1000), IN Status INT, IN GUID INT,
  IN Entry_Date DATETIME, IN UserName VARCHAR(100), IN Comp_Name VARCHAR(100))
BEGIN
  INSERT INTO HighriseContracting.RABill_PFESI (RABill_Id, Emp_Id, Attended_Days, From_Date, To_Date, Rate, Labour_Amount, PF_Empl_Rate,
         PF_Empl_Amount, PF_Empr_Rate, PF_Empr_Amount, ESI_Empl_Rate, ESI_Empl_Amount, ESI_Empr_Rate, ESI_Empr_Amount, Remark, Status, GUID,
         Entry_Date, User_Name, Comp_Name)
  VALUES (IFNULL(RABill_Id, 0), IFNULL(Emp_Id, 0), IFNULL(Attended_Days, 0), From_Date, To_Date, IFNULL(Rate, 0), IFNULL(Labour_Amount, 0),
         IFNULL(PF_Empl_Rate, 0), IFNULL(PF_Empl_Amount, 0), IFNULL(PF_Empr_Rate, 0), IFNULL(PF_Empr_Amount, 0), IFNULL(ESI_Empl_Rate, 0),
         IFNULL(ESI_Empl_Amount, 0), IFNULL(ESI_Empr_Rate, 0), IFNULL(ESI_Empr_Amount, 0), Remark, IFNULL(Status, 0), IFNULL(GUID, 0),
         Entry_Date, UserName, Comp_Name);
END //

DELIMITER ;

DELIMITER //

-- Stages the lines of an RA bill for the RA bill report (the organisation's earlier staging is replaced).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_RABILLRPT //
CREATE PROCEDURE HighriseContracting.SP_RABILLRPT(IN RABILLID INT, IN WONO INT, IN GUID INT)
BEGIN
  DELETE FROM HighriseContracting.RABill_Rpt WHERE RABill_Rpt.GUID = GUID;
  INSERT INTO HighriseContracting.RABill_Rpt (GUID, RABill_Id, WO_No, WC_Id, Labour_Name, Qty, Rate, Amount)
  SELECT GUID, w.RABill_Id, d.WO_No, w.WC_Id, l.Labour_Name, w.Qty_Completed, d.Rate,
         ROUND(w.Qty_Completed * d.Rate * IFNULL(ps.PS_Percent, 0) / 100, 2)
    FROM HighriseContracting.Work_Completion w JOIN HighriseContracting.WO_Detail d ON d.WODetail_Id = w.WODetail_Id
    LEFT JOIN HighriseContracting.Payment_Schedule ps ON ps.PS_Id = w.PS_Id LEFT JOIN SyroTec.Labour l ON l.Labour_No = d.Labour_No
   WHERE w.RABill_Id = RABILLID AND d.WO_No = WONO;
END //

-- An RA bill by its id.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetRABillsNoWise //
CREATE PROCEDURE HighriseContracting.sp_web_GetRABillsNoWise(IN RA_BillNo INT)
BEGIN
  SELECT b.RA_BillNo, b.RABill_SrNo, b.WO_No, b.Proj_No, b.Cont_No, b.Tot_Amt, b.Is_Approved FROM HighriseContracting.RABills b
   WHERE b.RA_BillNo = RA_BillNo;
END //

DELIMITER ;

-- RA-bill reports
USE HighriseContracting;
-- RA-bill reports, reports by category, browse-report viewer: HighriseContracting procedures.
DELIMITER //

-- RABillDL.GetRABills (RABillReport.aspx, RABillSummeryReport.aspx): the bills of a work order, by number.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetRABills //
CREATE PROCEDURE HighriseContracting.sp_web_GetRABills(IN WONO INT)
BEGIN
  SELECT r.RA_BillNo, r.RABill_SrNo FROM HighriseContracting.RABills r WHERE r.WO_No = WONO ORDER BY r.RABill_SrNo;
END //

-- ReportsDL.WPCReport (wpcreport.aspx, ReportsbyCategory.aspx InsertWPCReport): stages the RA bill's certificate
-- row for the printing user and company (earlier rows of theirs are replaced).
DROP PROCEDURE IF EXISTS HighriseContracting.Sp_RptWPCReport //
CREATE PROCEDURE HighriseContracting.Sp_RptWPCReport(IN Projno INT, IN WO_NO INT, IN raBill_Id INT, IN UserName VARCHAR(100), IN CompName VARCHAR(100))
BEGIN
  DELETE FROM HighriseContracting.WPC_Report WHERE User_Name = IFNULL(UserName, '') AND Comp_Name = IFNULL(CompName, '');
  INSERT INTO HighriseContracting.WPC_Report (Projno, WO_No, RaBill_Id, RABill_SrNo, Tot_Amt, User_Name, Comp_Name)
  SELECT Projno, r.WO_No, r.RA_BillNo, r.RABill_SrNo, r.Tot_Amt, IFNULL(UserName, ''), IFNULL(CompName, '')
  FROM HighriseContracting.RABills r WHERE r.RA_BillNo = raBill_Id AND r.WO_No = WO_NO;
END //

-- ReportsDL.GetRABillSummery (RABillSummeryReport.aspx browse, paged by the DL): RA bills dated FromDate..ToDate
-- under the filters given (0 = any; Status 1 approved, 2 not approved). BrowseType 0 = all such bills,
-- 1 = those in no summary yet, 2 = those of summary SummId.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetRABillSummery //
CREATE PROCEDURE HighriseContracting.SP_Web_GetRABillSummery(IN FromDate DATETIME, IN ToDate DATETIME, IN ContractorNo INT, IN ProjectNo INT,
  IN ExecuteBy INT, IN Status INT, IN WO_No INT, IN RABillNo INT, IN SummId INT, IN BrowseType INT)
BEGIN
  SELECT r.RA_BillNo, r.RABill_SrNo, r.`Date` AS Bill_Date, h.WO_SrNo, c.contnm, p.Projnm, r.Tot_Amt, r.Is_Approved
  FROM HighriseContracting.RABills r
  JOIN HighriseContracting.WO_Header h ON h.WO_No = r.WO_No
  LEFT JOIN HighriseContracting.Contractor c ON c.contno = r.Cont_No
  LEFT JOIN SyroTec.Project p ON p.Projno = r.Proj_No
  WHERE DATE(r.`Date`) BETWEEN DATE(FromDate) AND DATE(ToDate)
    AND (IFNULL(ContractorNo, 0) = 0 OR r.Cont_No = ContractorNo)
    AND (IFNULL(ProjectNo, 0) = 0 OR r.Proj_No = ProjectNo)
    AND (IFNULL(ExecuteBy, 0) = 0 OR r.Exec_By = ExecuteBy)
    AND (IFNULL(Status, 0) = 0 OR (Status = 1 AND r.Is_Approved = 1) OR (Status = 2 AND r.Is_Approved = 0))
    AND (IFNULL(WO_No, 0) = 0 OR r.WO_No = WO_No)
    AND (IFNULL(RABillNo, 0) = 0 OR r.RA_BillNo = RABillNo)
    AND (IFNULL(BrowseType, 0) = 0
      OR (BrowseType = 1 AND NOT EXISTS (SELECT 1 FROM HighriseContracting.ra_Bill_Summary s WHERE s.Bill_id = r.RA_BillNo AND s.Status = 0))
      OR (BrowseType = 2 AND EXISTS (SELECT 1 FROM HighriseContracting.ra_Bill_Summary s WHERE s.Bill_id = r.RA_BillNo AND s.Status = 0 AND s.Summ_Id = SummId)))
  ORDER BY r.`Date`, r.RA_BillNo;
END //

-- ReportsDL.GetSummeryId: the summary numbers dated FromDate..ToDate.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetSummId //
CREATE PROCEDURE HighriseContracting.SP_Web_GetSummId(IN FromDate DATETIME, IN ToDate DATETIME)
BEGIN
  SELECT DISTINCT s.Summ_Id AS Summ_id FROM HighriseContracting.ra_Bill_Summary s
  WHERE s.Status = 0 AND DATE(s.Summ_Date) BETWEEN DATE(FromDate) AND DATE(ToDate) ORDER BY s.Summ_Id;
END //

-- ReportsDL.GetMaxSummId: the next summary number.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_ra_Bill_Summary_GetId //
CREATE PROCEDURE HighriseContracting.SP_ra_Bill_Summary_GetId(INOUT Summ_Id INT)
BEGIN
  SELECT IFNULL(MAX(s.Summ_Id), 0) + 1 INTO Summ_Id FROM HighriseContracting.ra_Bill_Summary s;
END //

-- ReportsDL.SaveRABillSummery: one bill into summary Summ_Id.
DROP PROCEDURE IF EXISTS HighriseContracting.Sp_ra_Bill_Summary_Insert //
CREATE PROCEDURE HighriseContracting.Sp_ra_Bill_Summary_Insert(IN Summ_Id INT, IN Bill_id INT, IN Summ_Date DATETIME, IN UserName VARCHAR(100),
  IN CompName VARCHAR(100), IN Remark VARCHAR(1000), IN Status INT)
BEGIN
  INSERT INTO HighriseContracting.ra_Bill_Summary (Summ_Id, Bill_id, Summ_Date, User_Name, Comp_Name, Remark, Status)
  VALUES (Summ_Id, Bill_id, Summ_Date, UserName, CompName, Remark, IFNULL(Status, 0));
END //

-- ContractingReportDL.ReportGroup_Get (ReportsbyCategory.aspx): the module's report groups for the organisation
-- ('0' = all organisations).
DROP PROCEDURE IF EXISTS HighriseContracting.Sp_Web_ReportGroup_Get //
CREATE PROCEDURE HighriseContracting.Sp_Web_ReportGroup_Get(IN Module_Id INT, IN OrganizationById VARCHAR(50))
BEGIN
  SELECT g.Group_Id, g.Group_Name FROM HighriseContracting.Report_Group g
  WHERE g.Module_Id = Module_Id AND (g.OrganizationById = '0' OR g.OrganizationById = OrganizationById)
  ORDER BY g.Group_Id;
END //

-- ContractingReportDL.Report_Master_Get: the reports of a group.
DROP PROCEDURE IF EXISTS HighriseContracting.Sp_Web_Report_Master_Get //
CREATE PROCEDURE HighriseContracting.Sp_Web_Report_Master_Get(IN Group_Id INT)
BEGIN
  SELECT m.Report_Id, m.Group_Id, m.Report_Name, m.Display_Name FROM HighriseContracting.Report_Master m
  WHERE m.Group_Id = Group_Id ORDER BY m.Report_Id;
END //

DELIMITER ;

-- The reports page's groups and reports (module 6): the report names the page's print and excel code knows.
INSERT IGNORE INTO HighriseContracting.Report_Group (Group_Id, Group_Name, Module_Id, OrganizationById) VALUES
  (1, 'Contractor Reports', 6, '0'), (2, 'Labour Reports', 6, '0'), (3, 'Payment Reports', 6, '0'), (4, 'RA Bill Reports', 6, '0');
INSERT IGNORE INTO HighriseContracting.Report_Master (Report_Id, Group_Id, Report_Name, Display_Name) VALUES
  (1, 1, 'Contractors_List_Category', 'Contractors List (Category wise)'),
  (2, 1, 'DateTracking', 'Date Tracking'),
  (3, 2, 'Labour_Summary', 'Labour Summary'),
  (4, 2, 'Labour_Summary_WOwise', 'Labour Summary (Work Order wise)'),
  (5, 2, 'Labour_Summary_RABillwise', 'Labour Summary (RA Bill wise)'),
  (6, 3, 'PaymentSummery', 'Payment Summary'),
  (7, 3, 'PaymentDetail', 'Payment Detail'),
  (8, 3, 'AgingDetails', 'Ageing Details'),
  (9, 3, 'AgingSummery', 'Ageing Summary'),
  (10, 4, 'MPCBill', 'MPC Bill'),
  (11, 4, 'WPCRpt', 'Work Payment Certificate');

-- Advances, debits and credits
USE HighriseContracting;
-- Advances, debits and credits (AdvanceAndDebit.aspx, advanceanddebitentry.aspx).
DELIMITER //

-- AdvanceAndDebitDL.GetAdvanceAndDebitsBrowse (paged in memory by the DL): the organisation's contractor vouchers
-- dated in [FromDate, ToDate]; 0 = any contractor / voucher type / work order / project; is_Approved 0 any,
-- 1 approved, 2 not approved, 3 deleted; UnbilledOnly 1 = not yet on an RA bill; NormalOnly 1 = not deleted.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetAdvanceAndDebitsBrowse //
CREATE PROCEDURE HighriseContracting.sp_web_GetAdvanceAndDebitsBrowse(IN FromDate DATETIME, IN ToDate DATETIME, IN cont_no INT,
  IN CVoucher_Type INT, IN wo_no INT, IN proj_no INT, IN is_Approved INT, IN UnbilledOnly INT, IN NormalOnly INT, IN GUID INT)
BEGIN
  SELECT v.CVoucher_Id, v.CVoucher_Type,
         CASE v.CVoucher_Type WHEN 1 THEN 'Debit Note' WHEN 2 THEN 'Credit Note' WHEN 3 THEN 'Advance'
           WHEN 4 THEN 'Advance Recovered' WHEN 5 THEN 'Retention Release' WHEN 6 THEN 'Other Securities'
           WHEN 7 THEN 'Payment Release Advice' WHEN 11 THEN 'Material Debit Note' WHEN 12 THEN 'Material Credit Note'
           WHEN 13 THEN 'Material Advance' WHEN 14 THEN 'Material Advance Recovery' WHEN 15 THEN 'Material Retention Release'
           WHEN 16 THEN 'Contractor Invoice' ELSE '' END AS CVoucher_TypeName,
         v.CVoucher_No, DATE_FORMAT(v.CVoucher_Date, '%d/%m/%Y') AS CVoucher_Date, v.Cont_No, IFNULL(c.contnm, '') AS contnm,
         v.WO_No, IFNULL(h.WO_SrNo, '') AS WO_SrNo, v.Proj_no, v.Amount, IFNULL(v.Narration, '') AS Narration,
         IFNULL(t.DrCr_Type, '') AS DrCr_Type, v.Is_Approved, IF(v.Is_Approved = 1, 'Approved', 'Pending') AS IsApprovedName,
         v.Status, IF(v.Status = 1, 'Deleted', IF(v.Is_Approved = 1, 'Approved', 'Pending')) AS StatusName,
         IFNULL(v.Approved_By, '') AS Approved_By, IFNULL(DATE_FORMAT(v.Approved_Date, '%d/%m/%Y'), '') AS Approved_Date,
         v.Voucher_No AS Acc_VNo, v.CVoucher_No AS AdvVNo, v.RABill_Id, 0 AS Task_No, IFNULL(v.User_Name, '') AS User_Name
    FROM HighriseContracting.Cont_Voucher v
    JOIN HighriseContracting.Contractor c ON c.contno = v.Cont_No
    LEFT JOIN HighriseContracting.WO_Header h ON h.WO_No = v.WO_No
    LEFT JOIN HighriseContracting.DrCr_Type t ON t.DrCrType_Id = v.DrCrType_Id
   WHERE c.GUID = GUID
     AND (FromDate IS NULL OR v.CVoucher_Date >= DATE(FromDate)) AND (ToDate IS NULL OR v.CVoucher_Date < DATE(ToDate) + INTERVAL 1 DAY)
     AND (IFNULL(cont_no, 0) = 0 OR v.Cont_No = cont_no) AND (IFNULL(CVoucher_Type, 0) = 0 OR v.CVoucher_Type = CVoucher_Type)
     AND (IFNULL(wo_no, 0) = 0 OR v.WO_No = wo_no) AND (IFNULL(proj_no, 0) = 0 OR v.Proj_no = proj_no)
     AND (IFNULL(is_Approved, 0) = 0 OR (is_Approved = 1 AND v.Is_Approved = 1 AND v.Status = 0)
          OR (is_Approved = 2 AND v.Is_Approved = 0 AND v.Status = 0) OR (is_Approved = 3 AND v.Status = 1))
     AND (IFNULL(UnbilledOnly, 0) = 0 OR v.RABill_Id = 0) AND (IFNULL(NormalOnly, 0) = 0 OR v.Status = 0)
   ORDER BY v.CVoucher_Date DESC, v.CVoucher_Id DESC;
END //

-- A voucher's kind, work order, contractor and project (approval checks).
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetVoucherTypeAndWOFromVoucherID //
CREATE PROCEDURE HighriseContracting.sp_web_GetVoucherTypeAndWOFromVoucherID(IN cvoucher_Id INT)
BEGIN
  SELECT v.CVoucher_Type, v.WO_No AS Wo_No, v.WO_No AS WO_NO, v.Cont_No, v.Proj_no FROM HighriseContracting.Cont_Voucher v WHERE v.CVoucher_Id = cvoucher_Id;
END //

-- Approves a pending voucher; ErrorMsg tells why not (unknown, deleted or already approved).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_ContVoucher_Approve //
CREATE PROCEDURE HighriseContracting.SP_Web_ContVoucher_Approve(IN VID INT, IN UserNm VARCHAR(100), IN CompName VARCHAR(100), INOUT ErrorMsg VARCHAR(100))
BEGIN
  SET ErrorMsg = '';
  IF NOT EXISTS (SELECT 1 FROM HighriseContracting.Cont_Voucher v WHERE v.CVoucher_Id = VID) THEN
    SET ErrorMsg = 'Voucher not found.';
  ELSEIF EXISTS (SELECT 1 FROM HighriseContracting.Cont_Voucher v WHERE v.CVoucher_Id = VID AND v.Status = 1) THEN
    SET ErrorMsg = 'Voucher is deleted.';
  ELSEIF EXISTS (SELECT 1 FROM HighriseContracting.Cont_Voucher v WHERE v.CVoucher_Id = VID AND v.Is_Approved = 1) THEN
    SET ErrorMsg = 'Voucher is already approved.';
  ELSE
    UPDATE HighriseContracting.Cont_Voucher v SET v.Is_Approved = 1, v.Approved_By = UserNm, v.Approved_Date = NOW() WHERE v.CVoucher_Id = VID;
  END IF;
END //

-- Marks a voucher not yet approved as deleted (Status 1); ErrorMsg tells why not.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_ContVoucher_Delete //
CREATE PROCEDURE HighriseContracting.SP_Web_ContVoucher_Delete(IN VID INT, IN UserName VARCHAR(100), INOUT ErrorMsg VARCHAR(100))
BEGIN
  SET ErrorMsg = '';
  IF EXISTS (SELECT 1 FROM HighriseContracting.Cont_Voucher v WHERE v.CVoucher_Id = VID AND v.Is_Approved = 1) THEN
    SET ErrorMsg = 'Voucher is already approved.';
  ELSE
    UPDATE HighriseContracting.Cont_Voucher v SET v.Status = 1, v.User_Name = UserName WHERE v.CVoucher_Id = VID AND v.Status = 0;
  END IF;
END //

-- Kinds of debit (Option_Id 1) or credit (2) notes; -1 (no such notes) gives none.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetDebitCreditType //
CREATE PROCEDURE HighriseContracting.sp_web_GetDebitCreditType(IN Option_Id INT)
BEGIN
  SELECT t.DrCrType_Id, t.DrCr_Type FROM HighriseContracting.DrCr_Type t WHERE t.Option_Id = Option_Id ORDER BY t.DrCrType_Id;
END //

-- The accounts voucher number and the voucher's own number.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetAccountVocherNoAdvanceVocherNo //
CREATE PROCEDURE HighriseContracting.sp_web_GetAccountVocherNoAdvanceVocherNo(IN CVoucher_Id INT)
BEGIN
  SELECT v.Voucher_No AS Acc_VNo, v.CVoucher_No AS AdvVNo FROM HighriseContracting.Cont_Voucher v WHERE v.CVoucher_Id = CVoucher_Id;
END //

-- Approved advances (type 3) on a work order (only advance CVoucher_Id when given).
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetADVANCE_cont_Voucher //
CREATE PROCEDURE HighriseContracting.sp_web_GetADVANCE_cont_Voucher(IN WO_NO INT, IN CVoucher_Id INT)
BEGIN
  SELECT IFNULL(SUM(v.Amount), 0) AS Adv FROM HighriseContracting.Cont_Voucher v
   WHERE v.WO_No = WO_NO AND v.CVoucher_Type = 3 AND v.Is_Approved = 1 AND v.Status = 0
     AND (IFNULL(CVoucher_Id, 0) = 0 OR v.CVoucher_Id = CVoucher_Id);
END //

-- Approved advance recoveries (type 4) on a work order (of advance Ref_Id when given), as a negative amount.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetAdvanceRecovered_cont_Voucher //
CREATE PROCEDURE HighriseContracting.sp_web_GetAdvanceRecovered_cont_Voucher(IN WO_NO INT, IN Ref_Id INT)
BEGIN
  SELECT -IFNULL(SUM(ABS(v.Amount)), 0) AS Adv FROM HighriseContracting.Cont_Voucher v
   WHERE v.WO_No = WO_NO AND v.CVoucher_Type = 4 AND v.Is_Approved = 1 AND v.Status = 0
     AND (IFNULL(Ref_Id, 0) = 0 OR v.Ref_Id = Ref_Id);
END //

-- Material the contractor supplies on the work order (the order's material amount).
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetMatAmt_Cont //
CREATE PROCEDURE HighriseContracting.sp_web_GetMatAmt_Cont(IN WO_NO INT)
BEGIN
  SELECT IFNULL((SELECT h.Material_Amount FROM HighriseContracting.WO_Header h WHERE h.WO_No = WO_NO), 0) AS Amt;
END //

-- Material registered suppliers bill on the work order (none are recorded here).
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetMatAmt_Supp //
CREATE PROCEDURE HighriseContracting.sp_web_GetMatAmt_Supp(IN WO_NO INT)
BEGIN
  SELECT 0 AS Amt;
END //

-- Whether the project counts taxes in the advance limit (not configured here: no).
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetConsider_Tax_while_Advance //
CREATE PROCEDURE HighriseContracting.sp_web_GetConsider_Tax_while_Advance(IN Project_Id INT)
BEGIN
  SELECT 0 AS Consider_Tax_while_Advance;
END //

DELIMITER ;

DELIMITER //

-- The accounts of the project's company (bank account of a voucher).
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetAccountSDetailFromProject //
CREATE PROCEDURE HighriseContracting.sp_web_GetAccountSDetailFromProject(IN ProjNo INT)
BEGIN
  SELECT a.Account_NO AS Account_No, a.Account_Name FROM Accounts.Account a JOIN SyroTec.Project p ON p.Company_No = a.Company_No
   WHERE p.Projno = ProjNo ORDER BY a.Account_Name;
END //

-- Approved RA bills of the project (of work order Wo_no and executor Executed_By when not 0).
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetApprovedRABills //
CREATE PROCEDURE HighriseContracting.sp_web_GetApprovedRABills(IN ProjNo INT, IN Wo_no INT, IN Executed_By INT)
BEGIN
  SELECT r.RA_BillNo AS ra_Billno, r.RABill_SrNo AS raBill_Srno FROM HighriseContracting.RABills r
   WHERE r.Proj_No = ProjNo AND r.Is_Approved = 1 AND (IFNULL(Wo_no, 0) = 0 OR r.WO_No = Wo_no)
     AND (IFNULL(Executed_By, 0) = 0 OR r.Exec_By = Executed_By)
   ORDER BY r.RA_BillNo;
END //

-- Billed (approved RA bills) on a work order, of an executor when not 0.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetBilledAmount_wo //
CREATE PROCEDURE HighriseContracting.sp_web_GetBilledAmount_wo(IN ProjNo INT, IN Wo_no INT, IN Executed_By INT)
BEGIN
  SELECT IFNULL(SUM(r.Tot_Amt), 0) AS Tot_Billed FROM HighriseContracting.RABills r
   WHERE r.Proj_No = ProjNo AND r.WO_No = Wo_no AND r.Is_Approved = 1 AND (IFNULL(Executed_By, 0) = 0 OR r.Exec_By = Executed_By);
END //

-- Billed by one approved RA bill.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetBilledAmount_ra //
CREATE PROCEDURE HighriseContracting.sp_web_GetBilledAmount_ra(IN ProjNo INT, IN Wo_no INT, IN ra_Billno INT)
BEGIN
  SELECT IFNULL(SUM(r.Tot_Amt), 0) AS Tot_Billed FROM HighriseContracting.RABills r
   WHERE r.Proj_No = ProjNo AND r.RA_BillNo = ra_Billno AND r.Is_Approved = 1;
END //

-- Released so far on a work order: its payment release advices (type 7, saved negative) not deleted.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetPaidAmount_wo //
CREATE PROCEDURE HighriseContracting.sp_web_GetPaidAmount_wo(IN ProjNo INT, IN Wo_no INT)
BEGIN
  SELECT IFNULL(SUM(v.Amount), 0) AS PaidAmount FROM HighriseContracting.Cont_Voucher v
   WHERE v.Proj_no = ProjNo AND v.WO_No = Wo_no AND v.CVoucher_Type = 7 AND v.Status = 0;
END //

-- Released so far against one RA bill.
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetPaidAmount_ra //
CREATE PROCEDURE HighriseContracting.sp_web_GetPaidAmount_ra(IN ProjNo INT, IN Wo_no INT, IN ra_Billno INT)
BEGIN
  SELECT IFNULL(SUM(v.Amount), 0) AS PaidAmount FROM HighriseContracting.Cont_Voucher v
   WHERE v.Proj_no = ProjNo AND v.RABill_Id = ra_Billno AND v.CVoucher_Type = 7 AND v.Status = 0;
END //

-- Approved advances of a work order (to the executor when not 0) with their balance after recoveries, named
-- "Adv.<voucher no>.Rs.<balance>" (the page reads the balance from the name's last two '.' parts).
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Get_ContVoucher_FromAccounts //
CREATE PROCEDURE HighriseContracting.SP_Get_ContVoucher_FromAccounts(IN Project_No INT, IN WO_NO INT, IN Cont_No INT)
BEGIN
  SELECT a.CVoucher_Id,
         CONCAT('Adv.', REPLACE(IFNULL(a.CVoucher_No, ''), '.', '-'), '.Rs.',
                CAST(ROUND(a.Amount - IFNULL((SELECT SUM(ABS(r.Amount)) FROM HighriseContracting.Cont_Voucher r
                  WHERE r.Ref_Id = a.CVoucher_Id AND r.CVoucher_Type = 4 AND r.Status = 0), 0), 2) AS DECIMAL(19,2))) AS CVoucher_Name
    FROM HighriseContracting.Cont_Voucher a
   WHERE a.Proj_no = Project_No AND a.WO_No = WO_NO AND a.CVoucher_Type = 3 AND a.Is_Approved = 1 AND a.Status = 0
     AND (IFNULL(Cont_No, 0) = 0 OR a.Executed_By = Cont_No OR a.Cont_No = Cont_No)
   ORDER BY a.CVoucher_Id;
END //

-- The contractor's registered suppliers (material advance to a supplier).
DROP PROCEDURE IF EXISTS HighriseContracting.sp_web_GetRegisteredSuppliers_ForMatAdv //
CREATE PROCEDURE HighriseContracting.sp_web_GetRegisteredSuppliers_ForMatAdv(IN Cont_no INT, IN GUID INT)
BEGIN
  SELECT s.suppno AS Supp_No, s.suppnm AS Supp_Name FROM HighriseContracting.Cont_Registered_Suppliers r
    JOIN HighrisePurchase.Supplier s ON s.suppno = r.Supp_No
   WHERE r.Cont_No = Cont_no AND r.Status = 1 AND s.GUID = GUID ORDER BY s.suppnm;
END //

DELIMITER ;

-- Work order browse: the retention-release voucher report
DELIMITER //

-- ViewWOBudgetReport.aspx / ViewBrowseReport.aspx (Retention Release voucher, type 5): the voucher's work order.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_Get_DataContVoucher //
CREATE PROCEDURE HighriseContracting.SP_Web_Get_DataContVoucher(IN CVoucher_Id INT)
BEGIN
  SELECT v.WO_No FROM HighriseContracting.Cont_Voucher v WHERE v.CVoucher_Id = CVoucher_Id;
END //

-- The work order's ordered value (lines not cancelled plus material), whole units.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_Get_Sum_DetailHeader //
CREATE PROCEDURE HighriseContracting.SP_Web_Get_Sum_DetailHeader(IN WO_No INT)
BEGIN
  SELECT IFNULL(ROUND(h.Material_Amount + IFNULL((SELECT SUM(d.Qty * d.Rate) FROM HighriseContracting.WO_Detail d
                WHERE d.WO_No = h.WO_No AND d.WODetail_Status <> 1), 0)), 0)
    FROM HighriseContracting.WO_Header h WHERE h.WO_No = WO_No;
END //

-- The work order's RA bills (labour plus material), whole units.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_Get_Sum_RABill //
CREATE PROCEDURE HighriseContracting.SP_Web_Get_Sum_RABill(IN WO_No INT)
BEGIN
  SELECT IFNULL(ROUND(SUM(b.Tot_Amt + b.Mat_Amt)), 0) FROM HighriseContracting.RABills b WHERE b.WO_No = WO_No;
END //

-- The amounts of the work order's vouchers of one type, not deleted, whole units.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_Get_Sum_ContVoucher //
CREATE PROCEDURE HighriseContracting.SP_Web_Get_Sum_ContVoucher(IN WO_No INT, IN CVoucher_Type INT)
BEGIN
  SELECT IFNULL(ROUND(SUM(v.Amount)), 0) FROM HighriseContracting.Cont_Voucher v
   WHERE v.WO_No = WO_No AND v.CVoucher_Type = CVoucher_Type AND v.Status = 0;
END //

DELIMITER ;

-- Reports by category: MWC bills and the approved advance amount
-- ReportsbyCategory.aspx WebMethods GetMWCBillNo and GetVoucherAmt (ReportsDL.GetMWCBills, GetVoucherAmount).
DELIMITER //

-- The MWC bills of a work order for the MWC bill list: no MWC bill table exists, so the RA bills of the work order that take
-- work completion entries (Work_Completion.RABill_Id), in the shape of the approved RA bill list.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_web_GetMWCBills //
CREATE PROCEDURE HighriseContracting.SP_web_GetMWCBills(IN WONO INT)
BEGIN
  SELECT r.RA_BillNo AS ra_Billno, r.RABill_SrNo AS raBill_Srno FROM HighriseContracting.RABills r
   WHERE r.WO_No = WONO AND EXISTS (SELECT 1 FROM HighriseContracting.Work_Completion c WHERE c.RABill_Id = r.RA_BillNo)
   ORDER BY r.RA_BillNo;
END //

-- Approved advance (sanction, type 3) voucher amount of party SuppId (Cont_No; 0: every party); NULL when none.
DROP PROCEDURE IF EXISTS HighriseContracting.SP_Web_GetVoucherAmount //
CREATE PROCEDURE HighriseContracting.SP_Web_GetVoucherAmount(IN SuppId INT)
BEGIN
  SELECT SUM(v.Amount) AS amount FROM HighriseContracting.Cont_Voucher v
   WHERE v.CVoucher_Type = 3 AND v.Is_Approved = 1 AND v.Status = 0 AND (IFNULL(SuppId, 0) = 0 OR v.Cont_No = SuppId);
END //

DELIMITER ;
