' Central shared settings for the web application, followed by a query-string cipher helper and a
' base page that enforces login and page rights. Constants holds fixed ids, paths, message texts
' and landing pages, plus shared two-column lookup tables that its shared constructor fills before
' any of them is first read. EncryptDecryptQueryString turns a string into DES-encrypted Base64,
' then swaps the Base64 characters that clash with URLs for underscore tokens; Decrypt undoes
' those swaps before decrypting. PageBase runs Secure on every page load: it rebuilds missing
' session values from the forms authentication ticket, then checks the user's right to the current
' page for module MODULE_ID.
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Security.Cryptography
Imports System.Text
Imports System.Web
Imports System.Web.Security

''' <summary>
''' Holds only constants, enums and shared tables; the shared arrays below are built once per
''' application domain by Shared Sub New.
''' </summary>
Public Class Constants
    ''' <summary>
    ''' Event and action ids looked up elsewhere by number; their meaning lives with the code that
    ''' receives them.
    ''' </summary>
    Public Const Alert_PopUp As Integer = 3
    Public Const WO_Raise_Event As Integer = 33
    Public Const Raise_Wo_forWorkflow As Integer = 133
#Region "Reports Path"
    ''' <summary>
    ''' Both paths are relative and end in a backslash, so a file name can be appended directly, as
    ''' in ReportPath &amp; "x.rpt" giving "Reports\x.rpt".
    ''' </summary>
    Public Const ReportPath As String = "Reports\"
    Public Const RootReportPath As String = "Highrise_Report\"
    ''' <summary>
    ''' Members take implicit values counting from 0, so CONTRACTOR is 0 and SaleBill is 8;
    ''' inserting a member shifts every value after it.
    ''' </summary>
    Public Enum MENU_TYPE
        CONTRACTOR
        WORKORDER
        RABILLS
        REPORT
        TOOL
        REQUISITIONS
        Enquiry
        REPORTS
        SaleBill
    End Enum

#End Region
    'Menu type ids to pick from mnu_action_GetActionScriptbyMenuType

#Region "qury String Const"


    ''' <summary>
    ''' Landing pages end in "?", so callers can append query parameters directly, as in
    ''' Landing_Page &amp; "id=5" giving "Default.aspx?id=5".
    ''' </summary>
    Public Const changePassword_Landing_Page As String = ""
    Public Const Landing_Page As String = "Default.aspx?"
#End Region

#Region "Report String Const"
    ''' <summary>
    ''' Report filter operator tokens, each padded with a space on both sides so they can be placed
    ''' between a field and a value without extra spacing.
    ''' </summary>
    Public Const RPT_EqualSing As String = " EQ "
    Public Const RPT_NotEqualSing As String = " NEQ "
    Public Const RPT_greaterSing As String = " GS "
    Public Const RPT_greaterEqualSing As String = " GES "
    Public Const RPT_lessSing As String = " LS "
    Public Const RPT_LessEqualSing As String = " LES "
#End Region
#Region "Messages"

    ''' <summary>
    ''' Lower-case message kinds, passed on as plain text to whatever shows the message.
    ''' </summary>
    Public Const MessageSuccess As String = "success"
    Public Const MessageError As String = "error"
    Public Const Messagewarning As String = "warning"
#End Region
    Public Const OrgasationLogo As Integer = 54

    Public Const ROOT_NODE_TREEID As String = "0"

    ''' <summary>
    ''' Rows shown per grid page.
    ''' </summary>
    Public Const GRID_PAGE_SIZE As Integer = 10
    'Grid pageSize

    Public Const GRID_FIRST_PAGE As Integer = 1
    'first page number of grid

    Public Const GRID_NONACTIVE_PAGES As Integer = 9
    'no of pages displayed as numeric in grid footer

    Public Const GRID_PAGEINDEX_PAGENUMBER_DIFFERENCE As Integer = 1
    'pageNo - pageIndex

    Public Const ZERO As Integer = 0
    'zero

    Public Const DEFAULT_DROPDOWN_TEXT As String = "--Select--"
    'Default Dropdown Text

    Public Const DEFAULT_DROPDOWN_VALUE As Integer = 0
    'Default Dropdown Value of dropdowns with DEFAULT_DROPDOWN_TEXT

    Public Const DEFAULT_DROPDOWN_TEXT_EMPTY As String = ""
    'Default Dropdown Text

    Public Const DEFAULT_LIB_NO As Integer = 64
    'Default library no for attachments

    Public Const APPLY1 As String = "0"
    ''' <summary>
    ''' Each APPLYn string holds a run of digits starting at 0, one digit per applied item, as in
    ''' APPLY3 being "012".
    ''' </summary>
    Public Const APPLY2 As String = "01"
    Public Const APPLY3 As String = "012"
    Public Const APPLY4 As String = "0123"
    Public Const APPLY5 As String = "01234"
    Public Const APPLY6 As String = "012345"
    Public Const APPLY7 As String = "0123456"
    Public Const APPLY8 As String = "0123457"

    ''' <summary>
    ''' Named integers for the numbers 1 through 7.
    ''' </summary>
    Public Const ONE As Integer = 1
    Public Const TWO As Integer = 2
    Public Const THREE As Integer = 3
    Public Const FOUR As Integer = 4
    Public Const FIVE As Integer = 5
    Public Const SIX As Integer = 6
    Public Const SEVEN As Integer = 7


    ''' <summary>
    ''' Explicit values are passed on as search type ids, so existing numbers must not change; new
    ''' members need a number not yet used here.
    ''' </summary>
    Public Enum SearchType As Integer
        ProjectList = 1
        MaterialList = 2
        ContractorList = 3
        ContractorListInGrid = 4
        MaterialCategoryList = 5
        VehicleNoList = 6
        IssuingStoreList = 7
        RecevingStoreList = 8
        IssuingProjectList = 9
        RecevingProjectList = 10
        SupplierList = 11
        MaterialListCategoryWise = 12
        PurchaseOrderList = 13 'Purchase Order List
        WorkOrderList = 14 'WorkOrderList
        ChallanNOList = 15
        LabourCategoryList = 16
        LabourList = 17
        AllPurchaseOrderList = 18 'All Purchase Order List
        OpenWOExecutedBy = 19
        WONOList = 20
        AllLabourList = 21
        BillNo = 22
        PendingSupplierList = 23
        CompanyList = 24
        ProjectListCompanyWise = 25
        SupplierListProjectwise = 26
        WorkOrderListFromWODetail = 27
        EquipmentList = 28
        TaskList = 29
        WBSTask = 30
        RateList = 31
        GRNNOList = 32
        AllPOList = 33
        AllStoreList = 34
        LabourListCategoryAndProjectWise = 35
        DeptLabourBillNo = 36
        ContractorListLabourwise = 37
        LabourList1 = 38
        LabourListLibraryProjectandCategoryWise = 39
        WorkOrderProjectWiseAndContractorWise = 40
        ContractorListProjectWise = 41
        LabourListCategoryAndProjectWise1 = 42
        WorkOrderListForTaxEdit = 43
        CustomerList = 44
        labourlist2 = 45
        WorkOrderListProjectWise = 46
    End Enum

    ''' <summary>
    ''' State of a popup control, with Normal as the default value 0.
    ''' </summary>
    Public Enum PopupControlState
        Normal = 0
        Active = 1
        InActive = 2
        Reset = 3
    End Enum

#Region "Module Identities "
    'Module identities
    Public Enum ModuleIdentity
        ''' <summary>
        ''' Counting from Admin_Tool = 101 gives Accounts 102, Contracting 106 and Logistic 117; MIS
        ''' is pinned to 119, so 118 is unused and PlantMachinery is 120.
        ''' </summary>
        Admin_Tool = 101
        Accounts
        Engineering
        Purchase
        Site
        Contracting
        HR
        Sales
        Marketing
        Land_and_Legal
        Leasing
        Property_Management_System
        Tender_Management
        Workflow
        Dashboard
        Digital_Marketing
        Logistic
        MIS = 119
        PlantMachinery
    End Enum

    ''' <summary>
    ''' Reference type for GST registration records: 1 for supplier, 2 for contractor.
    ''' </summary>
    Public Enum GSTRegister_RefType
        Supplier = 1
        Contractor = 2
    End Enum
#End Region

#Region "Raise RABill"
    ''' <summary>
    ''' All is 0 so a filter left at the default value selects every row; Billed and UnBilled use 1
    ''' and 2.
    ''' </summary>
    Public Enum enmBilled
        Billed = 1
        UnBilled = 2
        All = 0
    End Enum
    Public Enum enmApproved
        Approved = 1
        UnApproved = 2
        All = 0
    End Enum
#End Region
    ''' <summary>
    ''' Requisition priority from Urgent (1) to Low (4); EXTRA_REQUISITION_TYPE pairs each with its
    ''' display text.
    ''' </summary>
    Public Enum ExtraRequisition
        Urgent = 1
        High = 2
        Normal = 3
        Low = 4
    End Enum

#Region "RequisitionHeaderStatus"
    ''' <summary>
    ''' Lifecycle status ids of a requisition header, from Unapproved (1) to Deleted (5).
    ''' </summary>
    Public Enum RequisitionHeaderStatus
        Unapproved = 1
        Approved = 2
        ForceClose = 3
        Completed = 4
        Deleted = 5
    End Enum
#End Region

    ''' <summary>
    ''' DefaultPage = 100 starts the count, AdminTool is 101 and Engineering is pinned back to 103,
    ''' which is the value counting would give anyway; the rest follow like ModuleIdentity.
    ''' </summary>
    Public Enum MODULE_LIST
        DefaultPage = 100
        AdminTool
        Accounts
        Engineering = 103
        Purchase
        Site
        Contracting
        HR
        Sales
        Marketing
        LandandLegal
        Leasing
        PropertyManagementSystem
        TenderManagement
        Workflow
        Dashboard
        DigitalMarketing
        Logistic
        Tally = 116
        MIS = 119
        PlantMachinery
    End Enum

    ''' <summary>
    ''' Module id used by PageBase.Secure for every page-rights lookup; 106 is Contracting in both
    ''' ModuleIdentity and MODULE_LIST.
    ''' </summary>
    Public Const MODULE_ID As Integer = 106


#Region "Menu Type"
    'Menu type ids to pick from mnu_action_GetActionScriptbyMenuType
#End Region

#Region "GRN modes"
    ''' <summary>
    ''' Level at which a GRN process runs, held as fixed ids 2, 13 and 14.
    ''' </summary>
    Public Enum PROCESS_MODE
        ORGANISATION_LEVEL = 2
        COMPANY_LEVEL = 13
        PROJECT_LEVEL = 14
    End Enum

    ''' <summary>
    ''' Process ids are explicit and not in order, so new entries must pick an unused number rather
    ''' than rely on position.
    ''' </summary>
    Public Enum PROCESS_LIST
        CONTRACTOR_ADVANCE_VOUCHER_ADD = 213
        WOApprove = 37
        RABILL_APPROVE = 38
        WORK_COMPLETION_APPROVE = 126
        LABOUR_REQUISITION_APPROVE = 127
        WOCancel = 128
        WOCompleted = 129
        WOForeClose = 130
        CONTRACTOR_STATUS_CHANGE = 147
        CONTRACTOR_ADVANCE_APPROVE = 214
        CONTRACTOR_PAYMENT_ADVICE_ADD = 215
        CONTRACTOR_PAYMENT_ADVICE_APPROVE = 216
        CONTRACTOR_DEBIT_NOTE = 281
        CONTRACTOR_CREDIT_NOTE = 282
        CONTRACTOR_ADVANCE_RECOVERY = 283
        CONTRACTOR_RETENTION_RELEASE = 284
        CONTRACTOR_MATERIAL_CREDIT_NOTE = 285
        CONTRACTOR_MATERIAL_DEBIT_NOTE = 286
        CONTRACTOR_MATERIAL_RETENTION_RELEASE = 287
        CONTRACTOR_MATERIAL_ADVANCE = 288
        CONTRACTOR_MATERIAL_ADVANCE_RECOVERY = 289
        CONTRACTOR_INVOICE = 290
    End Enum
#End Region

#Region "Image path"
    ''' <summary>
    ''' App-relative image paths with "~" that still need resolving to a real URL or file path
    ''' before use.
    ''' </summary>
    Public Const IMGPATH_LABOUR As String = "~\Images\Labour.png"
    Public Const IMGPATH_LABOURGROUP As String = "~\Images\labour-Group.png"
    Public Const IMGPATH_MATERIAL As String = "~\Images\Material.png"
    Public Const IMGPATH_MATERIALGROUP As String = "~\Images\Material-Group.png"
    Public Const IMGPATH_EQUIPMENT As String = "~\Images\Equipments.png"
    Public Const IMGPATH_EQUIPMENTGROUP As String = "~\Images\Equipments-Group.png"
    Public Const IMGPATH_QUALITYCHECK As String = "~\Images\quality-check.png"
    Public Const IMGPATH_QUALITYCHECKGROUP As String = "~\Images\quality-check-group.png"
    Public Const IMGPATH_TASKGROUP As String = "~\Images\Task-group.png"
    Public Const IMGPATH_TASK As String = "~\Images\Task-Tentative.png"
    Public Const IMGPATH_TASK_NORMAL As String = "~\Images\Task-Normal.png"
    Public Const IMGPATH_TASK_CONFIRM As String = "~\Images\Task-Confirm.png"
    Public Const IMGPATH_TASK_STARTED As String = "~\Images\Task-Started.png"
    Public Const IMGPATH_TASK_COMPLETED As String = "~\Images\Task-Completed.png"
    ''' <summary>
    ''' Task status ids 1 to 5; IMAGEPATH_TASK_STATUSWISE maps each one to its image.
    ''' </summary>
    Public Enum enmTaskStatus
        Tentative = 1 'Tentative   
        Normal = 2 'Normal     
        Confirm = 3 'Confirm   
        Started = 4 'Started   
        Completed = 5 'completed 
    End Enum
    ''' <summary>
    ''' Filled by Shared Sub New as 5 rows of {image path, status id as text}; the shared
    ''' constructor runs before first access, so readers never see it unset.
    ''' </summary>
    Public Shared IMAGEPATH_TASK_STATUSWISE As String(,)
    Public Const IMG_TASK_TENTATIVE_TOOLTIP As String = "Status: Tentative"
    Public Const IMG_TASK_NORMAL_TOOLTIP As String = "Status: Normal"
    Public Const IMG_TASK_CONFIRM_TOOLTIP As String = "Status: Confirm"
    Public Const IMG_TASK_STARTED_TOOLTIP As String = "Status: Started"
    Public Const IMG_TASK_COMPLETED_TOOLTIP As String = "Status: Completed"

#End Region

#Region "Material Requisiton Type"
    Public Enum enmMaterialRequisition
        Material_Requisition = 1
        Easy_Requisition = 2
        Procurement_Plan = 3
    End Enum
    ''' <summary>
    ''' Rows of {display text, enmMaterialRequisition id as text}, three rows in all.
    ''' </summary>
    Public Shared MATERIAL_REQUISITION_TYPE As String(,)
#End Region

#Region "Easy Requisiton Search By"
    Public Enum enmEasyRequisition
        Name = 1
        Start_Date = 2
        Tree_Id = 3
    End Enum
    ''' <summary>
    ''' Rows of {display text, enmEasyRequisition id as text}, used as search-by choices.
    ''' </summary>
    Public Shared Easy_REQUISITION_TYPE As String(,)
#End Region

#Region "Extra Requisition Type"
    ''' <summary>
    ''' Rows of {priority text, ExtraRequisition id as text}, four rows from Urgent to Low.
    ''' </summary>
    Public Shared EXTRA_REQUISITION_TYPE As String(,)
#End Region

#Region "Material Requisiton Status"
    ''' <summary>
    ''' All = 0 works as the "no filter" choice; the other members are requisition stages 1 to 5.
    ''' </summary>
    Public Enum enmStatus
        All = 0
        Pending_For_Supplier = 1
        Pending_For_Rate_Approval = 2
        Pending_For_PO = 3
        Pending_For_Procurement = 4
        Token = 5
    End Enum

    ''' <summary>
    ''' Six rows covering every enmStatus member, All included.
    ''' </summary>
    Public Shared REQUISITION_BROWSE_DETAILS As String(,)
#End Region

#Region "Material Requisiton Status for Supplier"
    ''' <summary>
    ''' Subset of the status table with only All, Pending for PO and Pending for Procurement.
    ''' </summary>
    Public Shared REQUISITION_STATUS As String(,)
#End Region
#Region "Work Completion Status"
    ''' <summary>
    ''' The two WC tables use enm ids, while RABill_APPROVED and DebitAndAdvanced_APPROVED use -1, 1
    ''' and 0, so All and UnApproved have different ids there.
    ''' </summary>
    Public Shared WC_APPROVED As String(,)
    Public Shared WC_BILLED As String(,)
    Public Shared RABill_APPROVED As String(,)
    Public Shared DebitAndAdvanced_APPROVED As String(,)
#End Region

    ''' <summary>
    ''' Builds every shared lookup table; each is a String(,) where column 0 holds the text or path
    ''' and column 1 the id.
    ''' </summary>
    Shared Sub New()
        ' Bounds are upper indexes, so New String(4, 1) gives 5 rows by 2 columns.
        Dim ImageValue(,) As String = New String(4, 1) {}
        ImageValue(0, 0) = IMGPATH_TASK
        ' Assigning an enum to a String slot stores its numeric value, so this cell holds "1", not
        ' "Tentative".
        ImageValue(0, 1) = enmTaskStatus.Tentative
        ImageValue(1, 0) = IMGPATH_TASK_NORMAL
        ImageValue(1, 1) = enmTaskStatus.Normal
        ImageValue(2, 0) = IMGPATH_TASK_CONFIRM
        ImageValue(2, 1) = enmTaskStatus.Confirm
        ImageValue(3, 0) = IMGPATH_TASK_STARTED
        ImageValue(3, 1) = enmTaskStatus.Started
        ImageValue(4, 0) = IMGPATH_TASK_COMPLETED
        ImageValue(4, 1) = enmTaskStatus.Completed
        IMAGEPATH_TASK_STATUSWISE = ImageValue

        ' ImageValue is rebound to a new array before each table, so the arrays already stored in
        ' the shared fields are left as they were.
        ImageValue = New String(2, 1) {}
        ImageValue(0, 0) = "Material Wise Requisition"
        ImageValue(0, 1) = enmMaterialRequisition.Material_Requisition
        ImageValue(1, 0) = "Easy Requisition"
        ImageValue(1, 1) = enmMaterialRequisition.Easy_Requisition
        ImageValue(2, 0) = "Procurement Plan"
        ImageValue(2, 1) = enmMaterialRequisition.Procurement_Plan
        MATERIAL_REQUISITION_TYPE = ImageValue

        ImageValue = New String(2, 1) {}
        ImageValue(0, 0) = "Name"
        ImageValue(0, 1) = enmEasyRequisition.Name
        ImageValue(1, 0) = "Start Date"
        ImageValue(1, 1) = enmEasyRequisition.Start_Date
        ImageValue(2, 0) = "TreeID"
        ImageValue(2, 1) = enmEasyRequisition.Tree_Id
        Easy_REQUISITION_TYPE = ImageValue

        ImageValue = New String(3, 1) {}
        ImageValue(0, 0) = "Urgent"
        ImageValue(0, 1) = ExtraRequisition.Urgent
        ImageValue(1, 0) = "High"
        ImageValue(1, 1) = ExtraRequisition.High
        ImageValue(2, 0) = "Normal"
        ImageValue(2, 1) = ExtraRequisition.Normal
        ImageValue(3, 0) = "Low"
        ImageValue(3, 1) = ExtraRequisition.Low
        EXTRA_REQUISITION_TYPE = ImageValue

        ' Row index equals the enmStatus value here, so REQUISITION_BROWSE_DETAILS(3, 1) is "3"
        ' for Pending for PO.
        ImageValue = New String(5, 1) {}
        ImageValue(0, 0) = "All"
        ImageValue(0, 1) = enmStatus.All
        ImageValue(1, 0) = "Pending for Supplier"
        ImageValue(1, 1) = enmStatus.Pending_For_Supplier
        ImageValue(2, 0) = "Pending for Rate Approval"
        ImageValue(2, 1) = enmStatus.Pending_For_Rate_Approval
        ImageValue(3, 0) = "Pending for PO"
        ImageValue(3, 1) = enmStatus.Pending_For_PO
        ImageValue(4, 0) = "Pending for Procurement"
        ImageValue(4, 1) = enmStatus.Pending_For_Procurement
        ImageValue(5, 0) = "Token"
        ImageValue(5, 1) = enmStatus.Token
        REQUISITION_BROWSE_DETAILS = ImageValue

        ' Row index no longer equals the id here: row 1 holds Pending_For_PO with id "3".
        ImageValue = New String(2, 1) {}
        ImageValue(0, 0) = "All"
        ImageValue(0, 1) = enmStatus.All
        ImageValue(1, 0) = "Pending for PO"
        ImageValue(1, 1) = enmStatus.Pending_For_PO
        ImageValue(2, 0) = "Pending for Procurement"
        ImageValue(2, 1) = enmStatus.Pending_For_Procurement
        REQUISITION_STATUS = ImageValue

        ImageValue = New String(2, 1) {}
        ImageValue(0, 0) = "All"
        ImageValue(0, 1) = enmApproved.All
        ImageValue(1, 0) = "Approved"
        ImageValue(1, 1) = enmApproved.Approved
        ImageValue(2, 0) = "UnApproved"
        ImageValue(2, 1) = enmApproved.UnApproved
        WC_APPROVED = ImageValue

        ImageValue = New String(2, 1) {}
        ImageValue(0, 0) = "All"
        ImageValue(0, 1) = enmBilled.All
        ImageValue(1, 0) = "Billed"
        ImageValue(1, 1) = enmBilled.Billed
        ImageValue(2, 0) = "UnBilled"
        ImageValue(2, 1) = enmBilled.UnBilled
        WC_BILLED = ImageValue

        ' Integer literals become text, so the All row gets "-1" and UnApproved gets "0".
        ImageValue = New String(2, 1) {}
        ImageValue(0, 0) = "All"
        ImageValue(0, 1) = -1
        ImageValue(1, 0) = "Approved"
        ImageValue(1, 1) = 1
        ImageValue(2, 0) = "UnApproved"
        ImageValue(2, 1) = 0
        RABill_APPROVED = ImageValue

        ImageValue = New String(2, 1) {}
        ImageValue(0, 0) = "All"
        ImageValue(0, 1) = -1
        ImageValue(1, 0) = "Approved"
        ImageValue(1, 1) = 1
        ImageValue(2, 0) = "UnApproved"
        ImageValue(2, 1) = 0
        DebitAndAdvanced_APPROVED = ImageValue
    End Sub

#Region "Remark Type"
    ''' <summary>
    ''' Remark type ids, starting at 3 for Supplier.
    ''' </summary>
    Public Enum enmRemarkType
        Supplier = 3
        Work_Order = 4
    End Enum
#End Region

    ''' <summary>
    ''' Document type ids for attachments and workflow files; numbering jumps after 33 to 45, 74 and
    ''' 86.
    ''' </summary>
    Public Enum DocTypeID As Integer
        WOATTACHMENTS = 1
        WO_WORKFOLW = 2
        RABill_WorkFlow = 3
        PO_Attachments = 4
        PO_WORKFOLW = 5
        PBill_Approval = 6
        Contractor_Insurance = 7
        Instrument_Book = 8
        Broker_Attachments = 9
        HR_Payslip = 10
        SALES = 11
        EMPLOYEE = 12
        Employee_Task = 13
        Customer_Relation = 14
        Daily_Labour = 15
        Supplier = 16
        Requisition = 17
        Document_Inward = 18
        Engg_Equipment = 19
        Engg_Material = 20
        Engg_MSPXML = 21
        Advertisement = 22
        Engineering_Task = 23
        Requisition_Workflow = 24
        Issue_Attachment = 25
        GRN_Attachment = 26
        Customer_Portal = 27
        PMS_Owner = 28
        Account_Ledger = 29
        Voucher = 30
        Engg_Budget_Head = 31
        Engg_Budget_WorkFlow = 32
        Fixed_Asset_Item = 33
        Contractor = 45
        RABill = 74
        LabourRequisitionBrowse = 86
    End Enum
#Region "Default Approval Work Flow Files"
    ''' <summary>
    ''' Default file name stems for approval workflows, one each for PO, purchase bill, RA bill and
    ''' work order.
    ''' </summary>
    Public Const POFILENAME As String = "POApprovalWorkFlow"
    Public Const PBFILENAME As String = "PBillApprovalWorkFlow"
    Public Const RBillFILENAME As String = "RABILLWorkFlow"
    Public Const WOFILENAME As String = "WOWorkFlow"

#End Region

#Region "Collapse/ Expand Image Path "
    ''' <summary>
    ''' Images and tooltip for the expand and collapse toggles.
    ''' </summary>
    Public Const EXPAND_IMAGE_PATH As String = "~/Images/plusnew.gif"
    Public Const COLLAPSE_IMAGE_PATH As String = "~/Images/minusnew.gif"
    Public Const COLLAPSE_IMAGE_TOOLTIP As String = "Hide charge details"
#End Region

#Region "Global Variables"

    ''' <summary>
    ''' Ends in "?" like the other landing pages, so query parameters can be appended.
    ''' </summary>
    Public Const SessionTimeoutPage_Landing_Page As String = "SessionTimeout.aspx?"

    Public Const Labour_Requisition_Approve_Event As Integer = 77
    Public Const Work_Order_Change_status As Integer = 69
    Public Const Raise_RA_bill As Integer = 81

    ''' <summary>
    ''' A Shared field, so one value is seen by all requests and users in the application domain.
    ''' </summary>
    Public Shared ISTREENODESELECT As Boolean = False
#End Region
#Region "MODULE_RIGTHS_TEXT"

    Public Const MODULE_RIGTHS_TEXT As String = "You are not authorized person"

#End Region

#Region "Company level Image Logo file"

    Public Const CompanyImageLogofile As String = "Images\login-logo.PNG"

#End Region

#Region "Error Messages and numbers"
    Public Const errmsg_LOGIN_ERROR As String = "Invalid username/password."
    ''' <summary>
    ''' HTML markup written out as is when error handling itself fails.
    ''' </summary>
    Public Const errmsg_ErrorInErrorHandler As String = "<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> "
    Public Const errmsg_ErrorInErrorHandlingService As String = "Error in Error Handling Service"
    Public Const ErrorMessage As String = "Error"

#End Region

#Region "Success Messages"
    Public Const msg_RECORD_SAVED_SUCCESSFULLY As String = "Record Saved Successfully!"
    Public Const msg_RECORDS_SAVED_SUCCESSFULLY As String = "Record(s) Saved Successfully!"
    Public Const msg_RECORD_MODIFIED_SUCCESSFULLY As String = "Record Modified Successfully!"
    Public Const msg_RECORD_DELETED_SUCCESSFULLY As String = "Record Deleted Successfully!"
    Public Const msg_ENTER_DATA As String = "Please Enter Data"
    Public Const msg_RECORD_ADDED_SUCCESSFULLY As String = "Record Added Successfully!"
    Public Const msg_RECORD_APPROVED_SUCCESSFULLY As String = "Record Approved Successfully!"
    Public Const msg_DATA_UPDATED_SUCCESSFULLY As String = "Data updated successfully!"
    Public Const msg_RECORDS_GENERATED_SUCCESSFULLY As String = "Record(s) generated successfully!"
    Public Const SuccessMessage As String = "Operation done successfully!"
#End Region

#Region "Landing Pages as per Modules"
    ''' <summary>
    ''' Landing page for each module; the page is resolved relative to the module's own folder, so
    ''' the same "Default.aspx?" can point to different pages.
    ''' </summary>
    Public Const Sales_Landing_Page As String = "Default.aspx?"
    Public Const Marketing_Landing_Page As String = "Default.aspx?"
    Public Const Engineering_Landing_Page As String = "Home.aspx?"
    Public Const Purchase_Landing_Page As String = "Home.aspx?"
    Public Const Site_Landing_Page As String = "Home.aspx?"
    Public Const AdminTool_Landing_Page As String = "Home.aspx?"
    Public Const WorkFlow_Landing_Page As String = "Token_Browse.aspx?"
    Public Const Dashboard_Landing_Page As String = "overview.aspx?"
    Public Const Property_Mgt_System_LandingPage As String = "Default.aspx?"
    Public Const Contracting_Landing_Page As String = "Default.aspx?"
    Public Const Logistic_Landing_Page As String = "Default.aspx?"
    Public Const Accounts_Landing_Page As String = "Default.aspx?"
    Public Const Tender_Landing_Page As String = "MenuForms/Home.aspx?"
    Public Const MIS_Landing_Page As String = "Home/index?"
    Public Const PlantMachinery_Landing_Page As String = "Home.aspx?"

    'Landing page after Logout
    Public Const Logout_Landing_Page As String = "Login.aspx?"
#End Region


End Class

''' <summary>
''' Wraps DES encryption so values can travel in a query string; the public Encrypt and Decrypt pair
''' call the private overloads with the same fixed key.
''' </summary>
Public Class EncryptDecryptQueryString

    ''' <summary>
    ''' Set from the key text at the start of each private Encrypt or Decrypt call, so it always
    ''' holds the key of the most recent call on this instance.
    ''' </summary>
    Dim key As Byte() = {}
    ''' <summary>
    ''' Eight-byte initialisation vector shared by encryption and decryption; both sides must use
    ''' the same bytes or decrypted text will not match.
    ''' </summary>
    Dim IV As Byte() = {&H12, &H34, &H56, &H78,
                                            &H90, &HAB, &HCD, &HEF}

    ''' <summary>
    ''' Reverses the private Encrypt: Base64 text to bytes, DES decrypt with key and IV, then UTF-8
    ''' decode; any failure yields String.Empty.
    ''' </summary>
    Private Function Decrypt(ByVal stringToDecrypt As String, ByVal sEncryptionKey As String) As String
        Dim inputByteArray(stringToDecrypt.Length) As Byte
        Try
            ' DES needs exactly 8 key bytes, so the UTF-8 form of the key text must be 8 bytes
            ' long or CreateDecryptor throws and the method returns an empty string.
            key = System.Text.Encoding.UTF8.GetBytes(sEncryptionKey)
            Dim des As New DESCryptoServiceProvider()
            ' Input that is not valid Base64 throws here and ends in the empty-string result.
            inputByteArray = Convert.FromBase64String(stringToDecrypt)
            Dim ms As New System.IO.MemoryStream()
            ' In Write mode the decryptor writes plaintext into ms as cipher bytes are written to
            ' cs.
            Dim cs As New CryptoStream(ms, des.CreateDecryptor(key, IV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            ' Flushes the final block and removes padding; a wrong key or damaged text usually
            ' fails here and returns String.Empty.
            cs.FlushFinalBlock()
            Dim encoding As System.Text.Encoding = System.Text.Encoding.UTF8
            ' ms already holds the full plaintext after FlushFinalBlock.
            Return encoding.GetString(ms.ToArray())
        Catch e As Exception
            Return String.Empty
        End Try
    End Function


    ''' <summary>
    ''' Encrypts with the fixed key, then swaps characters for underscore tokens; Decrypt must undo
    ''' the same swaps before the Base64 can be decoded.
    ''' </summary>
    Public Function Encrypt(ByVal aValue As String) As String
        Dim returnValue As String
        returnValue = Encrypt(aValue, "XXXXXXXX")
        ' The backslash pairs here are literal two-character strings, since VB string literals
        ' have no escape sequences.
        returnValue = returnValue.Replace("\n", "_sn")
        returnValue = returnValue.Replace("\b", "_sb")
        returnValue = returnValue.Replace("\r", "_sr")
        returnValue = returnValue.Replace("\c", "_sc")
        returnValue = returnValue.Replace("\\", "_ss")
        returnValue = returnValue.Replace("\0", "_s0")
        returnValue = returnValue.Replace("\t", "_st")
        ' Base64 output can contain "/", "+" and "=", all of which have meaning in a URL; for
        ' example "ab+/=" becomes "ab_pp_bs_ep".
        returnValue = returnValue.Replace("/", "_bs")
        returnValue = returnValue.Replace("%", "_ps")
        returnValue = returnValue.Replace("+", "_pp")
        returnValue = returnValue.Replace("=", "_ep")
        Return returnValue

    End Function

    ''' <summary>
    ''' Turns each underscore token back into its character, then decrypts; returns String.Empty if
    ''' the result is not valid ciphertext.
    ''' </summary>
    Public Function Decrypt(ByVal aValue As String) As String

        Dim strValue As String = aValue
        ' Base64 never contains "_", so each token can only come from Encrypt's swaps, and
        ' replacing them cannot alter real Base64 characters.
        strValue = strValue.Replace("_sn", "\n")
        strValue = strValue.Replace("_sb", "\b")
        strValue = strValue.Replace("_sr", "\r")
        strValue = strValue.Replace("_sc", "\c")
        strValue = strValue.Replace("_ss", "\\")
        strValue = strValue.Replace("_s0", "\0")
        strValue = strValue.Replace("_st", "\t")
        strValue = strValue.Replace("_bs", "/")
        strValue = strValue.Replace("_ps", "%")
        strValue = strValue.Replace("_pp", "+")
        strValue = strValue.Replace("_ep", "=")
        ' Uses the same key text as Encrypt; any other key fails to decrypt and gives an empty
        ' string.
        Return Decrypt(strValue, "XXXXXXXX")
    End Function

    ''' <summary>
    ''' UTF-8 encodes the text, DES encrypts it with key and IV through a CryptoStream, and returns
    ''' the cipher bytes as Base64.
    ''' </summary>
    Private Function Encrypt(ByVal stringToEncrypt As String, ByVal SEncryptionKey As String) As String
        Try
            ' The key text must give 8 UTF-8 bytes for DES, as in the private Decrypt.
            key = System.Text.Encoding.UTF8.GetBytes(SEncryptionKey)
            Dim des As New DESCryptoServiceProvider()
            Dim inputByteArray() As Byte
            ' Output length grows with input: DES pads the bytes to a multiple of 8, and Base64
            ' then turns every 3 bytes into 4 characters.
            inputByteArray = Encoding.UTF8.GetBytes(stringToEncrypt)
            Dim ms As New System.IO.MemoryStream()
            Dim cs As New CryptoStream(ms, des.CreateEncryptor(key, IV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            cs.FlushFinalBlock()
            ' For example, a 5-byte input pads to 8 cipher bytes, which becomes 12 Base64
            ' characters ending in "=".
            Return Convert.ToBase64String(ms.ToArray())
        Catch e As Exception
            Return e.Message
        End Try
    End Function
End Class

''' <summary>
''' Base page that pages inherit so the login and rights check in Secure runs on each load.
''' </summary>
Public Class PageBase
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Overridable, so a derived page that overrides it must call MyBase.Page_Load or the security
    ''' check is skipped.
    ''' </summary>
    Protected Overridable Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)

        Secure()
    End Sub

    ''' <summary>
    ''' Two checks in order: first make sure the session holds the user's data when the forms ticket
    ''' is valid, then look up the user's right to this page for Constants.MODULE_ID and redirect if
    ''' it is denied.
    ''' </summary>
    Private Sub Secure()

        Dim oLogger As Logger = Logger.GetInstance
        Try
            Dim logged As Boolean
            Dim url As String = System.Web.HttpContext.Current.Request.RawUrl
            ' Forms authentication can outlive the session, so a valid ticket with an empty
            ' session is refilled below instead of sending the user to log in.
            If System.Web.HttpContext.Current.User.Identity.IsAuthenticated() Then
                oLogger.WriteToFile(url & " : Authenticated")
                'Call Session data from URL Authentication Ticket
                If String.IsNullOrEmpty(Session("UserId")) Then
                    ' Session values are rebuilt from the ticket's UserData, which URLMessage
                    ' parses into named parameters.
                    oLogger.WriteToFile(url & " : Session Empty : assigning from FAT")
                    ' The cast assumes forms authentication; any other identity type throws and
                    ' ends in the login redirect in the general handler.
                    Dim FormsId As FormsIdentity = CType(User.Identity, FormsIdentity)
                    Dim Ticket As FormsAuthenticationTicket = FormsId.Ticket
                    Dim UserData As String = Ticket.UserData
                    Dim oParamList As URLMessage = New URLMessage(UserData)
                    ' The second argument is the default used when a name is missing, so a ticket
                    ' without GUID stores "-1" and missing text values store "".
                    SessionManager.GUID = oParamList.GetParam("GUID", -1).ToString
                    Session("UserId") = oParamList.GetParam("UserId", "").ToString
                    Session("LogID") = oParamList.GetParam("LogID", -1).ToString
                    Session("Modules") = oParamList.GetParam("Modules", "").ToString
                    Session("LicenseKey") = oParamList.GetParam("LicenseKey", "").ToString
                    Session("Currency") = oParamList.GetParam("Currency", "").ToString
                    Session("username") = oParamList.GetParam("UserName", "").ToString
                    Session("RoleId") = oParamList.GetParam("RoleId", "").ToString
                    Session("RoleName") = oParamList.GetParam("RoleName", "").ToString
                    Session("BrowserFingerPrintKey") = oParamList.GetParam("BrowserFingerPrintKey", "").ToString
                    Session("IPAddress") = oParamList.GetParam("IPAddress", "").ToString
                    Session("MachineName") = oParamList.GetParam("MachineName", "").ToString
                    Session("Browser") = oParamList.GetParam("Browser", "").ToString
                End If
            Else
                ' Not authenticated: Services.Logout runs, and the second check below then
                ' redirects to login unless Logout has already ended the request.
                oLogger.WriteToFile(url & " : Logout - Authentication Ticket Failed")
                Services.Logout(False)
            End If

            ' Checked again because the branch above may not have ended the request; only
            ' authenticated users reach the rights lookup.
            If My.User.IsAuthenticated = True Then

                Dim UserId As String
                Dim RoleId As String
                RoleId = Session("RoleId")
                UserId = Session("UserId")

                Dim ModuleId As Integer

                ' Rights are always looked up for this one module id, whatever folder the page
                ' sits in.
                ModuleId = Constants.MODULE_ID

                Dim objRABILLBL As DataAccessLayer.RABillDL
                objRABILLBL = New DataAccessLayer.RABillDL

                ' SCRIPT_NAME is the virtual path of the running page, without query string.
                Dim path As String = HttpContext.Current.Request.ServerVariables("SCRIPT_NAME").ToString()
                Dim pageName As String
                ' Keeps the text after the last slash, so "/App/Page.aspx" gives "Page.aspx"; that
                ' file name is the key for the rights lookup.
                pageName = path.Substring(path.LastIndexOf("/") + 1)

                Dim dt As DataTable
                ' Rows describe this user's rights on the page; only the first row is used.
                dt = Services.GetPageSecurityByUserId(UserId, ModuleId, pageName)

                ' No rows means no rule for this page, and the page is shown.
                If dt.Rows.Count > 0 Then

                    ' A Right of 0 denies access; any other value lets the page load.
                    If dt.Rows(0).Item("Right") = 0 Then
                        Response.Redirect("~/AccessDenied.aspx?")
                    End If
                End If
            Else
                oLogger.WriteToFile(url & " : Secure - If My.User.IsAuthenticated Then - Else Part - ../Highrise/Login.aspx?")
                Response.Redirect("../Highrise/Login.aspx?")
            End If

        Catch threadEx As Threading.ThreadAbortException
        Catch ex As Exception
            ' Reached only for exceptions other than ThreadAbortException; the empty handler above
            ' absorbs the abort that Response.Redirect raises to end the request, so a normal
            ' redirect is not turned into a login redirect.
            oLogger.WriteToFile("PageBase : Secure - Exception../Highrise/Login.aspx?")
            Response.Redirect("../Highrise/Login.aspx?")
        End Try

    End Sub


End Class
